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

    ' Reference input of shared/NOTES.md: text box (without "Text") and value.
    Const Referenzeingabe As String = "ZulVA 7100 ZulHA 11500 ZulHA2 11500 ZulGG 18000 LeerVA 4500 LeerHA 2000 " &
        "AufbauWB 4500 AufbauWB2 1350 AufbauGew 3000 AufbauLaenge 5000 AufbauZ 700 FahrerGewicht 75 FahrerX1 500 " &
        "SELLAVIOGewicht 300 SELLAVIO_A 200 SELLAVIO_Y 300 KuehlGewicht 200 Kuehl_A 100 KranGewicht 500 Kran_A 400 Kran_Y 300"

    ' Types the reference input; boxes a type lacks are skipped, the empty rows count as 0.
    Sub Eingeben(ByVal Rechnung As Control)
        Dim w = Referenzeingabe.Split(" "c)
        For i = 0 To w.Length - 1 Step 2
            For Each t In Rechnung.Controls.Find("Text" & w(i), True) : t.Text = w(i + 1) : Next
        Next
    End Sub

    ' A new tab of the type (0 to 23), made as the start dialog's OK makes it (ErzeugeNeueTabPage),
    ' with the reference input typed and BERECHNEN pressed (no message may appear).
    Function Berechnet(ByVal Art As Integer) As Control
        Dim Fenster = Hauptfenster()
        GetType(Achslast).GetMethod("ErzeugeNeueTabPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Fenster, {Art})
        Dim Rechnung = Fenster.RegisterKarte.SelectedTab.Controls(0)
        Eingeben(Rechnung)
        Using d As New Dialoge(Sub(f) f.DialogResult = DialogResult.OK)
            CType(Rechnung.Controls.Find("ButtonStartCalc", True)(0), Button).PerformClick()
            Assert.Empty(d.Gesehen)
        End Using
        Return Rechnung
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
