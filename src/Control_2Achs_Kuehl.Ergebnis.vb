' Handles the result side of this user control: it resets every result label, the error icons and
' the drawing captions, sums the two axle entry boxes into the total weight box, and renames the
' result table rows after the user's description fields. LeerGewichtRechnen runs on each text
' change of TextLeerVA or TextLeerHA. It calls ClearErgebnis when the inputs become unusable or
' when the computed total differs from what TextLeerGG held before. ClearErgebnis also writes
' "FALSE" into TextCheckedBerechnung, which marks any earlier calculation as no longer valid.
' UpdateErgebnisTabelle does not depend on the weights and reacts only to the four description
' boxes.
Partial Public Class Control_2Achs_Kuehl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Four separate error providers let the icons on the VA, HA, GG and Ueberhang labels be
    ''' cleared one by one; ClearErgebnis empties each of them by setting an empty message.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' Result labels filled elsewhere; ClearErgebnis puts each one back to "____" or an empty text
    ''' and to black, so no other ForeColor outlives the results it belonged to.
    ''' </summary>
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents LabelProzHA As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents LabelProzVA As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents LabelVA As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents LabelHA As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents LabelGG As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label

    Private Sub ClearErgebnis()
        'Setze alle Ergebnisse zurück
        LabelVA.ForeColor = Color.Black
        LabelHA.ForeColor = Color.Black
        LabelZeichnungUeberhang.ForeColor = Color.Black
        LabelProzVA.ForeColor = Color.Black
        LabelProzHA.ForeColor = Color.Black
        LabelProzUeberhang.ForeColor = Color.Black
        Label69.ForeColor = Color.Black
        Label68.ForeColor = Color.Black
        Label78.ForeColor = Color.Black
        Label74.ForeColor = Color.Black
        Label115.ForeColor = Color.Black
        Label113.ForeColor = Color.Black
        Label111.ForeColor = Color.Black
        Label109.ForeColor = Color.Black
        Label77.ForeColor = Color.Black
        Label117.ForeColor = Color.Black
        Label119.ForeColor = Color.Black
        LabelGG.ForeColor = Color.Black
        ' LabelZeichnungUeberhang gets "____" here but is set to "Überhang" again near the end, so
        ' the later caption is what shows after a reset.
        LabelVA.Text = "____"
        LabelHA.Text = "____"
        LabelZeichnungUeberhang.Text = "____"
        LabelProzVA.Text = "____"
        Label119.Text = "____"
        LabelProzHA.Text = "____"
        LabelProzUeberhang.Text = "____"
        Label69.Text = ""
        Label117.Text = ""
        Label68.Text = ""
        Label78.Text = "____"
        Label74.Text = "____"
        Label115.Text = "____"
        Label113.Text = "____"
        Label111.Text = "____"
        Label109.Text = "____"
        Label77.Text = "____"
        LabelGG.Text = "____"
        Label103.Text = "____"
        Label101.Text = "____"
        Label73.Text = "____"
        Label83.Text = "____"
        Label113.Text = "____"
        Label81.Text = "____"
        Label86.Text = "____"
        Label88.Text = "____"
        Label93.Text = "____"
        Label91.Text = "____"
        Label98.Text = "____"
        Label96.Text = "____"
        Label57.Text = ""
        Label35.Text = ""
        Label64.Text = ""
        Label65.Text = ""
        Label58.Text = ""
        Label53.Text = ""
        Label127.Text = ""
        Label132.Text = ""
        Label126.Text = ""
        Label131.Text = ""
        Label125.Text = ""
        Label130.Text = ""
        Label124.Text = ""
        Label129.Text = ""
        Label118.Text = ""
        Label128.Text = ""

        'Checked immer auf FALSE setzen, da die Ergebnisse nicht mehr stimmen
        'FALSE wird bei der Bereichsabfrage als "kein Kurvenfahrtanhanger" gewertet.
        'Wenn ein Kurvenfahrtanhanger zu erkennen ist, dann wird dies an diesem Punkt unterbunden
        TextCheckedBerechnung.Text = "FALSE"

        'RIP Error Icons
        ErrTxtIconsVA.SetError(Label51, "")
        ' SetError with an empty string removes the icon next to that label; Label57 has its icon
        ' through ErrTxtIconsVA, so it is cleared through that provider as well.
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        'Abziehbild zurücksetzen
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "Überhang"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungA.Text = "    A"
    End Sub

    ''' <summary>
    ''' Fires on every keystroke in either box, so intermediate input such as an empty box during
    ''' editing is expected and is caught by the guards below.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        'Die Achslasten werden addiert und anschließend wird das Benutzergewicht überschrieben.
        If TextLeerVA.Text = "" Then
            ' With either axle box empty or not numeric, the total is blanked and the results are
            ' cleared.
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub 'wenn VA zurückgesetzt wird
        ElseIf TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub 'wenn HA zurückgesetzt wird
        ElseIf Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        Else
            'Ich kann mein GG auch hier so berchnen und habe somit auch einen vergleich, um zu sehen ob das von Benutzer eingeben GG stimmt oder nicht
            Dim Gcalc As Long
            Dim InitGG As Long = 0
            ' The previous total is captured before it is overwritten, so the test at the end can
            ' tell whether the sum really changed; CLng here expects TextLeerGG to hold a number.
            If TextLeerGG.Text <> "" Then InitGG = CLng(TextLeerGG.Text)
            ' Both texts are numeric here.
            Dim VA As Long = CLng(TextLeerVA.Text)
            Dim HA As Long = CLng(TextLeerHA.Text)
            ' Example: VA 1200 and HA 1800 give 3000, which is written back into TextLeerGG in
            ' black and overwrites whatever the user typed there.
            Gcalc = VA + HA
            TextLeerGG.Text = CStr(Gcalc)
            TextLeerGG.ForeColor = Color.Black
            ' Results are discarded only when the total changes: if TextLeerGG already read 3000
            ' they stay, and if it read 2900 or was empty (counted as 0), ClearErgebnis runs.
            If InitGG <> CDbl(TextLeerGG.Text) Then ClearErgebnis()
        End If

    End Sub

    ''' <summary>
    ''' Bezeichnungen in den Ergebnis-Labels anpassen
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextKuehlGeraet.TextChanged, TextBeschreibung2.TextChanged, TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged
        ' Each row heading is the user's description plus a colon. An empty description leaves
        ' just ":", which the checks below replace with a default heading. For example, an empty
        ' TextBeschreibung1 gives "Sonstiges 1:", while "Palette" gives "Palette:".
        Label85.Text = TextFahrerBeschreibung.Text + ":"
        Label90.Text = TextBeschreibung1.Text + ":"
        Label95.Text = TextBeschreibung2.Text + ":"
        Label100.Text = TextKuehlGeraet.Text + ":"
        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges 1:"
        If Label95.Text = ":" Then Label95.Text = "Sonstiges 2:"
        If Label100.Text = ":" Then Label100.Text = "Kühlgerät:"
    End Sub

End Class
