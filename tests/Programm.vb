''' <summary>
''' Test helpers: the program's main window, opened through its own start path (trial dialog,
''' "Weiter"), and an answerer for the modal dialogs that the program's code opens.
''' </summary>
Friend Module Programm

    ''' <summary>
    ''' Shows the main window as the program does. Its Load opens the trial dialog modally; the
    ''' answerer clicks "Weiter" there, which runs the trial check.
    ''' </summary>
    Function Hauptfenster() As Achslast
        If Not Achslastberechnung.My.MyProject.Forms.Achslast.Visible Then
            Using New Dialoge(Sub(f) If TypeOf f Is frmStartUpTrial Then CType(f, frmStartUpTrial).cmdGoOnTrial.PerformClick())
                Achslastberechnung.My.MyProject.Forms.Achslast.Show()
            End Using
        End If
        Assert.False(Achslastberechnung.My.MyProject.Forms.Achslast.GESPERRT)
        Return Achslastberechnung.My.MyProject.Forms.Achslast
    End Function

End Module

''' <summary>
''' While it lives, a timer hands every open modal dialog to the given answer; dialogs it leaves
''' open are closed after a second, so that no test waits for a person. Seen lists each dialog's
''' title and message.
''' </summary>
Friend Class Dialoge
    Implements IDisposable

    Private WithEvents Takt As New Timer With {.Interval = 50, .Enabled = True}
    Private ReadOnly Antwort As Action(Of Form)
    Private ReadOnly Offen As New Dictionary(Of Form, Integer)
    Public ReadOnly Gesehen As New List(Of String)

    Public Sub New(ByVal Antwort As Action(Of Form))
        Me.Antwort = Antwort
    End Sub

    Private Sub Takt_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Takt.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
            If Not Offen.ContainsKey(f) Then
                Offen(f) = 0
                ' Mono's MessageBox draws its text itself and keeps it in a private field.
                Dim Feld = f.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
                Gesehen.Add(f.Text & ": " & If(Feld Is Nothing, "", CStr(Feld.GetValue(f))))
                Antwort(f)
            Else
                Offen(f) += 1
                If Offen(f) = 20 Then f.DialogResult = DialogResult.Cancel
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Takt.Dispose()
    End Sub

End Class
