' Checks the inputs of a two-axle axle-load calculation, resets its result display and keeps
' derived values and captions current while the user types. EsFehlenNochDaten checks that every
' required box is filled and shows one combined message, and AlleDatenPlausibel then checks that
' the permitted total weight does not exceed the sum of the permitted axle loads; both return a
' flag rather than throwing. ClearErgebnis puts every result label, colour, error icon and drawing
' caption back to its neutral state and sets TextCheckedBerechnung to "FALSE". The two TextChanged
' handlers share this reset: LeerGewichtRechnen calls it whenever the empty-weight total becomes
' invalid or changes, so no stale result stays visible. UpdateErgebnisTabelle mirrors the
' description boxes into the captions of the result table.
Partial Public Class Control_2Achs_Front_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One ErrorProvider per result group (front axle, rear axle, total weight, overhang);
    ''' ClearErgebnis removes the icon each one shows by calling SetError with an empty message on
    ''' the same labels.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider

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
    ''' <summary>
    ''' Y1/A1 and Y2/A2 are the width and centre of gravity of the crane and of the tail lift, and
    ''' WB is the wheelbase; EsFehlenNochDaten checks these boxes and ClearErgebnis resets their
    ''' drawing captions.
    ''' </summary>
    Friend WithEvents TextKran_Y As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungY1 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungA1 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauWB As System.Windows.Forms.TextBox
    Friend WithEvents TextKran As System.Windows.Forms.TextBox
    Friend WithEvents TextKran_A As System.Windows.Forms.TextBox
    Friend WithEvents TextSELLAVIO As System.Windows.Forms.TextBox
    Friend WithEvents TextSELLAVIO_A As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungA2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungWB As System.Windows.Forms.Label
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns True when anything is missing. Every check runs even after a failure, so the message
    ''' lists all gaps at once. Because each failing check calls Focus, the caret ends on the last
    ''' failing box in check order. For example, TextZulVA "0" and TextAufbauWB "" give two lines in
    ''' the message, and focus lands on the wheelbase box.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean

        Dim FehlendeDaten As Boolean = False
        Dim EingabeText As String = "Es fehlen noch folgende Werte für die Berechnung:" + vbCr + vbCr

        'Erste Prüfung der Daten: alle Eingabeboxen auf Vollständigkeit prüfen
        If (TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0) Then
            FehlendeDaten = True
            EingabeText = EingabeText + "zul. Achslast Vorderachse" + vbCr
            TextZulVA.Focus()
        End If

        If (TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0) Then
            FehlendeDaten = True
            EingabeText = EingabeText + "zul. Achslast Hinterachse" + vbCr
            TextZulHA.Focus()
        End If

        If (TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0) Then
            FehlendeDaten = True
            EingabeText = EingabeText + "zul. Gesamtgewicht" + vbCr
            TextZulGG.Focus()
        End If

        If (TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0) Then
            FehlendeDaten = True
            EingabeText = EingabeText + "Fahrgestell leer Vorderachse" + vbCr
            TextLeerVA.Focus()
        End If

        If (TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0) Then
            FehlendeDaten = True
            EingabeText = EingabeText + "Fahrgestell leer Hinterachse" + vbCr
            TextLeerHA.Focus()
        End If

        If (TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0) Then
            FehlendeDaten = True
            EingabeText = EingabeText + "Fahrgestell Leergewicht" + vbCr
            TextLeerGG.Focus()
        End If

        ' The body, crane and tail-lift weights, and the Z, Y and A dimensions, are only checked
        ' for emptiness, so "0" is accepted for a vehicle without that part.
        If (TextAufbauGew.Text = "") Then
            FehlendeDaten = True
            EingabeText = EingabeText + "Gewicht Nutzlast/Aufbau" + vbCr
            TextAufbauGew.Focus()
        End If

        If (TextKranGewicht.Text = "") Then
            FehlendeDaten = True
            EingabeText = EingabeText + "Gewicht des Krans" + vbCr
            TextKranGewicht.Focus()
        End If

        If (TextSELLAVIOGewicht.Text = "") Then
            FehlendeDaten = True
            EingabeText = EingabeText + "Gewicht Ladebordwand" + vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        If (TextAufbauLaenge.Text = "" OrElse CDbl(TextAufbauLaenge.Text) = 0) Then
            FehlendeDaten = True
            EingabeText = EingabeText + "AL - Aufbaulänge außen" + vbCr
            TextAufbauLaenge.Focus()
        End If

        If (TextAufbauZ.Text = "") Then
            FehlendeDaten = True
            EingabeText = EingabeText + "Z - Mitte VA bis Kranbeginn" + vbCr
            TextAufbauZ.Focus()
        End If

        If (TextKran_Y.Text = "") Then
            FehlendeDaten = True
            EingabeText = EingabeText + "Y1 - Breite des Krans" + vbCr
            TextKran_Y.Focus()
        End If

        If (TextKran_A.Text = "") Then
            FehlendeDaten = True
            EingabeText = EingabeText + "A1 - Schwerpunkt des Krans" + vbCr
            TextKran_A.Focus()
        End If

        If (TextSELLAVIO_Y.Text = "") Then
            FehlendeDaten = True
            EingabeText = EingabeText + "Y2 - Breite der Ladebordwand" + vbCr
            TextSELLAVIO_Y.Focus()
        End If

        If (TextSELLAVIO_A.Text = "") Then
            FehlendeDaten = True
            EingabeText = EingabeText + "A2 - Schwerpunkt der Ladebordwand" + vbCr
            TextSELLAVIO_A.Focus()
        End If

        If (TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0) Then
            FehlendeDaten = True
            EingabeText = EingabeText + "WB - Radstand" + vbCr
            TextAufbauWB.Focus()
        End If

        'Nach Durchlauf aller Kontrollen: Falls fehlende Daten vorhanden sind, Fehlermeldung anzeigen
        If (FehlendeDaten) Then
            MessageBox.Show(EingabeText, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return FehlendeDaten

    End Function

    ''' <summary>
    ''' Expects EsFehlenNochDaten to have passed first, because CInt on an empty box would fail.
    ''' CInt rounds decimals (banker's rounding), so "1800.5" becomes 1800. For example, VA 1800 and
    ''' HA 2000 allow a total of up to 3800. A total of 4000 shows "max. 3800 kg" and returns False,
    ''' while 3800 passes.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean

        Dim DatenOK As Boolean = True
        Dim EingabeText As String = ""
        Dim ZulGGMax, ZulGG, ZulVA, ZulHA As Integer

        ZulVA = CInt(TextZulVA.Text)
        ZulHA = CInt(TextZulHA.Text)
        ZulGG = CInt(TextZulGG.Text)
        ' Used only to show the upper limit in the error text; the comparison below adds the two
        ' loads again.
        ZulGGMax = ZulVA + ZulHA

        'Prüfung auf Plausibilität der Daten
        If (ZulGG > ZulVA + ZulHA) Then
            'Zul. Gesamtgewicht ist größer als zul. VA+HA Achslast
            DatenOK = False
            EingabeText = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" + vbCr + "der Vorder- und Hinterachse zusammen (max. " + CStr(ZulGGMax) + " kg)"
            MessageBox.Show(EingabeText, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return DatenOK

    End Function

    ''' <summary>
    ''' Must run whenever an input changes, so a result computed from old values is never shown.
    ''' Result values get the "____" placeholder, and several caption and remark labels are emptied.
    ''' </summary>
    Private Sub ClearErgebnis()

        ' Schriftfarben löschen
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

        ' Ergebnis leeren 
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

        ' Stored as the string "FALSE", not as a Boolean, so anything reading it compares text.
        TextCheckedBerechnung.Text = "FALSE"

        ' Error-Icons zurücksetzen
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        'Grafische Werte wieder auf ihren Ursprungszustand
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "Überhang"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z "
        LabelZeichnungY1.Text = "Y1"
        LabelZeichnungY2.Text = "Y2"
        LabelZeichnungA2.Text = "A2"
        LabelZeichnungA1.Text = "A1"

    End Sub

    ''' <summary>
    ''' Handles both empty-axle boxes, so the total updates as the user types in either one. Empty
    ''' or non-numeric input blanks the total and clears the results. Valid input writes VA+HA into
    ''' TextLeerGG, and the results are cleared only if that total actually changed.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged

        ' Hier wird aus dem Leergewicht der Vorder- und Hinterachse das Fahrzeug-Leergewicht berechnet

        If (TextLeerVA.Text = "") Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        If (TextLeerHA.Text = "") Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        ' IsNumeric also accepts decimals such as "12.5". CLng below rounds these to even, so 12.5
        ' counts as 12.
        If Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        Dim LeerGG As Long = 0
        ' Long is used so the sum of the two axle weights does not overflow.
        Dim LeerVA, LeerHA As Long

        ' The previous total must be read before it is overwritten below, otherwise there is
        ' nothing to compare the new sum against.
        If (TextLeerGG.Text <> "") Then
            LeerGG = CLng(TextLeerGG.Text)
        End If

        LeerVA = CLng(TextLeerVA.Text)
        LeerHA = CLng(TextLeerHA.Text)

        TextLeerGG.Text = CStr(LeerVA + LeerHA)
        TextLeerGG.ForeColor = Color.Black

        ' For example, VA 1200 and HA 900 after a previous total of 2100 leave the results in
        ' place. Changing HA to 950 gives 2150, which differs, so the results are cleared.
        If (LeerGG <> CDbl(TextLeerGG.Text)) Then
            ClearErgebnis()
        End If

    End Sub

    ''' <summary>
    ''' Captions take the box text plus ":". An empty box therefore yields exactly ":" and gets its
    ''' default caption. Text of only spaces gives " :", which does not match and keeps that form.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextKran.TextChanged, TextSELLAVIO.TextChanged

        'Datenübertragung von den Eingabebox zum Ergebnis
        Label85.Text = TextFahrerBeschreibung.Text + ":"
        Label90.Text = TextBeschreibung1.Text + ":"
        Label95.Text = TextKran.Text + ":"
        Label100.Text = TextSELLAVIO.Text + ":"

        '"Automatische" Füllung der Beschriftung, sofern die Eingabebox leer ist
        If (Label85.Text = ":") Then
            Label85.Text = "Fahrer:"
        End If

        If (Label90.Text = ":") Then
            Label90.Text = "Sonstiges:"
        End If

        If (Label95.Text = ":") Then
            Label95.Text = "Kran:"
        End If

        If (Label100.Text = ":") Then
            Label100.Text = "Ladebordwand:"
        End If

    End Sub

End Class
