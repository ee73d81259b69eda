Partial Class Control_2Achs_Sattel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ButtonStartCalc As System.Windows.Forms.Button
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungWB As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX1 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungLaenge As System.Windows.Forms.Label
    Friend WithEvents TextLeerVA As System.Windows.Forms.TextBox
    Friend WithEvents Label67 As System.Windows.Forms.Label
    Friend WithEvents Label66 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung1 As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung3X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung2X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung1X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerX1 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew3 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox
    Friend WithEvents TextDatum As System.Windows.Forms.TextBox
    Friend WithEvents TextAufbauArt As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents TextFzg As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextKunde As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelDatum As System.Windows.Forms.Label

End Class
