' Holds the result logic for a two-axle user control. It adds the two empty-weight axle entries
' into an empty-weight total and checks that the permitted gross weight is not above the sum of
' the permitted axle loads. It also copies the description texts into the captions of the result
' table. Whenever an axle input is blank or not numeric, or the empty-weight total changes,
' ClearErgebnis resets the result labels, error icons, drawing captions and the
' TextCheckedBerechnung flag. The three handlers and AlleDatenPlausibel share state only through
' the form's controls and the four ErrorProvider fields.
Partial Public Class Control_2Achs_Kuehl_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The four ErrorProvider fields are not created in this code. ClearErgebnis uses each one to
    ''' remove icons from particular labels, and the VA provider serves two labels.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider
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
    Friend WithEvents LabelZeichnungA1 As System.Windows.Forms.Label
    Friend WithEvents TextKuehlGeraet As System.Windows.Forms.TextBox
    Friend WithEvents TextSELLAVIO As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungA2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungWB As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX1 As System.Windows.Forms.Label
    Friend WithEvents LabelProzUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungZ As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungLaenge As System.Windows.Forms.Label
    ''' <summary>
    ''' WithEvents on this field and the other text fields lets the Handles clauses below attach
    ''' their TextChanged handlers.
    ''' </summary>
    Friend WithEvents TextLeerVA As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns True unless the permitted gross weight is higher than the permitted front and rear
    ''' axle loads added together; a value equal to the sum passes. CInt throws if any of the three
    ''' boxes is blank or not a number, so the input must be numeric before this is called. Example:
    ''' VA 7000 and HA 11500 give 18500, so a GG of 19000 fails and 18500 passes.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim DatenOK As Boolean = True
        Dim Zeile As String = ""
        Dim zulVAHA As Integer
        Dim zulVA As Integer = CInt(TextZulVA.Text)
        Dim zulHA As Integer = CInt(TextZulHA.Text)
        Dim zulGG As Integer = CInt(TextZulGG.Text)

        zulVAHA = zulVA + zulHA

        If (zulGG > (zulVA + zulHA)) Then
            DatenOK = False
            ' Chr(13) breaks the message onto a second line, and the limit shown is the computed
            ' sum zulVAHA.
            Zeile = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" + Chr(13) + "der Vorder- und Hinterachse zusammen (max. " & zulVAHA & " kg)"
            MessageBox.Show(Zeile, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Focus moves to the gross weight box so the user can correct the value that failed.
            TextZulGG.Focus()
        End If

        Return DatenOK
    End Function
    ''' <summary>
    ''' Returns the result table to its empty state. Colors go back to black, value labels get the
    ''' "____" placeholder or are blanked, the calculation flag is set to "FALSE", error icons are
    ''' removed and the drawing labels get their axis names back.
    ''' </summary>
    Private Sub ClearErgebnis()
        '######################
        '### ERGEBNISTABELLE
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
        ' The text "FALSE" marks that no calculated result is currently shown.
        TextCheckedBerechnung.Text = "FALSE"
        '########################
        '### FEHLER ICONS LÖSCHEN
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")
        '############################
        '### ACHSEN & BESCHRIFTUNG
        LabelZeichnungLaenge.Text = "AL"
        ' This assignment replaces the "____" set above, so the overhang label ends up showing its
        ' caption.
        LabelZeichnungUeberhang.Text = "Überhang"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungA2.Text = "    A2"
        LabelZeichnungA1.Text = "A1"

    End Sub

    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        ' If either axle box is empty or not numeric, the total is blanked and the results are
        ' cleared.
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = "" : ClearErgebnis() : Exit Sub
        End If
        If TextLeerHA.Text = "" Then
            TextLeerGG.Text = "" : ClearErgebnis() : Exit Sub
        End If
        If Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = "" : ClearErgebnis() : Exit Sub
        End If

        Dim LeerGewicht, LeerVA, LeerHA As Long
        Dim LeerGGVorher As Long = 0
        ' The old total is read before it is overwritten, so the change test at the end can
        ' compare old and new values.
        If TextLeerGG.Text <> "" Then LeerGGVorher = TextLeerGG.Text

        ' Text is converted to Long implicitly; both texts are numeric here.
        LeerVA = TextLeerVA.Text
        LeerHA = TextLeerHA.Text
        LeerGewicht = LeerVA + LeerHA

        ' Setting TextLeerGG does not run this handler again, because the handler is wired only to
        ' the two axle boxes.
        TextLeerGG.Text = LeerGewicht
        TextLeerGG.ForeColor = Color.Black

        ' The results are cleared only when the total actually changed. Example: VA 2000 and HA
        ' 3000 give 5000; a new pair that also sums to 5000 keeps the results, while a sum of 5500
        ' clears them.
        If (LeerGGVorher <> TextLeerGG.Text) Then ClearErgebnis()
    End Sub
    ''' <summary>
    ''' Each caption is the matching description followed by a colon. An empty description leaves
    ''' only ":", which is then replaced by a default caption, so an empty TextKuehlGeraet gives
    ''' "Kühlgerät:". Text made only of spaces does not count as empty.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextKuehlGeraet.TextChanged, TextSELLAVIO.TextChanged
        Label85.Text = TextFahrerBeschreibung.Text + ":"
        Label90.Text = TextBeschreibung1.Text + ":"
        Label95.Text = TextKuehlGeraet.Text + ":"
        Label100.Text = TextSELLAVIO.Text + ":"

        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges:"
        If Label95.Text = ":" Then Label95.Text = "Kühlgerät:"
        If Label100.Text = ":" Then Label100.Text = "Ladebordwand:"
    End Sub
End Class
