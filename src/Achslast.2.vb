Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

End Class
