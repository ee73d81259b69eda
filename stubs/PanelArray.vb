' Stand-in for the PanelArray of the VB6 compatibility library (Microsoft.VisualBasic.Compatibility),
' which is not available here. It holds only what frmProductActivation calls: a control array of
' panels, filled by SetIndex in InitializeComponent and read by index and UBound.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Class PanelArray
        Inherits System.ComponentModel.Component
        Implements System.ComponentModel.ISupportInitialize

        Private ReadOnly panels As New System.Collections.Generic.SortedDictionary(Of Short, System.Windows.Forms.Panel)

        Public Sub New(ByVal container As System.ComponentModel.IContainer)
            container.Add(Me)
        End Sub

        Public Sub SetIndex(ByVal panel As System.Windows.Forms.Panel, ByVal index As Short)
            panels(index) = panel
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Short) As System.Windows.Forms.Panel
            Get
                Return panels(index)
            End Get
        End Property

        Public Function UBound() As Short
            Return panels.Keys.Max()
        End Function

        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
