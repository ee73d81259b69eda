' Collects the inputs for an axle-load calculation (named AXLE-LOAD in its message titles) for a
' vehicle carrying a crane: descriptive header texts, weights in kg and center-of-gravity
' distances. Key handlers filter typed characters for each group of fields. Every accepted edit in
' a calculation field sets CheckBoxSpeichern and calls ClearErgebnis, so a shown result is dropped
' once its inputs change. Load fills in the date, resets the change flags and attaches tooltips.
' Button1 derives the remaining body/payload weight from the gross, empty, extra and crane
' weights, first filling empty extra weights with 0 through ZusaetzlicheGewichteAbfragen so that
' every field in the subtraction can be parsed.
Partial Public Class Control_3Achs_Heckkran
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextBeschreibung1 As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung2X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung1X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerX1 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Holds the remaining weight for body/payload, which Button1 fills in or the user types by
    ''' hand, as its tooltip says.
    ''' </summary>
    Friend WithEvents TextAufbauGew As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew1 As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerGewicht As System.Windows.Forms.TextBox
    Friend WithEvents TextLeerGG As System.Windows.Forms.TextBox
    Friend WithEvents TextZulGG As System.Windows.Forms.TextBox
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextAufbauArt As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Set to True by every edit handler and to False on Load, so it acts as a flag that inputs
    ''' changed after the control was loaded.
    ''' </summary>
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Handles the descriptive header fields. Any key, accepted or not, sets the change flag. The
    ''' pipe character is the only one that shows an error and blanks the key. These fields do not
    ''' call ClearErgebnis.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung2.KeyPress, TextBeschreibung1.KeyPress, TextAufbauArt.KeyPress, TextKunde.KeyPress, TextFzg.KeyPress, TextDatum.KeyPress, TextFahrerBeschreibung.KeyPress, TextKran.KeyPress
        CheckBoxSpeichern.Checked = True
        Select Case e.KeyChar
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
            Case Else
                ' alles erlaubt
        End Select
    End Sub
    ''' <summary>
    ''' Typed input in weight and length fields is limited to digits and Backspace, so typing "1.5"
    ''' raises the error at the "." key. An accepted key clears the results first and then sets the
    ''' change flag.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauWB.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauGew.KeyPress, TextZulGG.KeyPress, TextZulHA2.KeyPress, TextZulHA.KeyPress, TextZulVA.KeyPress, TextLeerHA.KeyPress, TextLeerVA.KeyPress, TextKranGewicht.KeyPress, TextKran_A.KeyPress, TextKran_Y.KeyPress, TextAufbauWB2.KeyPress, TextFahrerGewicht.KeyPress, TextBeschreibungGew1.KeyPress, TextBeschreibungGew2.KeyPress
        Select Case e.KeyChar
            ' Backspace reaches KeyPress as character code 8, which is why it is listed with the
            ' digits. Delete does not reach KeyPress; see EntfTasteBehandeln.
            Case "0" To "9", Chr(Keys.Back)
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub
    ''' <summary>
    ''' Delete produces no KeyPress character, so this KeyDown handler covers it for the calculation
    ''' fields, including the X1 and TextAufbauZ fields. It clears the results just as a typed digit
    ''' would.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextAufbauWB.KeyDown, TextAufbauWB2.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauGew.KeyDown, TextAufbauZ.KeyDown, TextZulGG.KeyDown, TextZulHA2.KeyDown, TextZulHA.KeyDown, TextZulVA.KeyDown, TextLeerHA.KeyDown, TextLeerVA.KeyDown, TextKranGewicht.KeyDown, TextKran_A.KeyDown, TextKran_Y.KeyDown, TextFahrerGewicht.KeyDown, TextBeschreibungGew1.KeyDown, TextBeschreibungGew2.KeyDown, TextBeschreibung2X1.KeyDown, TextBeschreibung1X1.KeyDown, TextFahrerX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' Handles Delete the same way for the header fields, but it only sets the change flag and
    ''' leaves the results in place.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextAufbauArt.KeyDown, TextKunde.KeyDown, TextFzg.KeyDown, TextDatum.KeyDown, TextFahrerBeschreibung.KeyDown, TextBeschreibung2.KeyDown, TextBeschreibung1.KeyDown, TextKran.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
            Case Else
        End Select
    End Sub
    ''' <summary>
    ''' The distance fields (the X1 fields and TextAufbauZ) also allow "-", because a center of
    ''' gravity ahead of the front axle is entered as a negative distance, as the Label49 tooltip
    ''' explains.
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauZ.KeyPress, TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress, TextBeschreibung2X1.KeyPress
        Select Case e.KeyChar
            Case "0" To "9", Chr(Keys.Back), "-"
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub
    Private Sub Control_3Achs_Heckkran_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Date.Today is converted implicitly to text in the current culture's date format.
        TextDatum.Text = Date.Today
        TextKunde.Focus()
        CheckBoxSpeichern.Checked = False
        ' TextCheckedBerechnung is reset to the literal "FALSE" together with the checkbox, so a
        ' freshly loaded control starts in the unchanged state.
        TextCheckedBerechnung.Text = "FALSE"
        With ToolTip1
            ' vbCr breaks each tooltip into separate lines. The same text is attached to several
            ' labels and boxes, so hovering over any of them shows it.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label144, "Schwerpunktsabstand A:" & vbCr & "Abstand von Ende Aufbau bis Schwerpunkt Kran")
            .SetToolTip(Label134, "Schwerpunktsabstand A:" & vbCr & "Abstand von Ende Aufbau bis Schwerpunkt Kran")
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." & vbCr & "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." & vbCr & "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Label142, "Theoretischer Radstand:" & vbCr & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & vbCr & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Label143, "Theoretischer Radstand:" & vbCr & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & vbCr & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(LabelZeichnungWBT, "Theoretischer Radstand:" & vbCr & "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" & vbCr & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
        End With
    End Sub
    ''' <summary>
    ''' Validation collects every missing required field into one message instead of stopping at the
    ''' first. Focus is called for each missing field in check order, so the caret ends on the last
    ''' one: if both the gross weight and the crane weight are empty, focus lands on
    ''' TextKranGewicht.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Fehlermeldung As Boolean = False
        Dim FehlendeWerteText As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr
        If TextZulGG.Text = "" Then
            Fehlermeldung = True
            FehlendeWerteText = FehlendeWerteText & "Zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            Fehlermeldung = True
            FehlendeWerteText = FehlendeWerteText & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        If TextKranGewicht.Text = "" Then
            Fehlermeldung = True
            FehlendeWerteText = FehlendeWerteText & "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If
        If Fehlermeldung = True Then
            MessageBox.Show(FehlendeWerteText, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Keeps the previous weight so that results are cleared only when the new value differs.
        ' An empty field counts as 0.
        Dim Aufbaugewicht_alt As Double = 0
        Try
            ' Must run before the subtraction, because an empty extra-weight field would otherwise
            ' fail in CDbl.
            ZusaetzlicheGewichteAbfragen()
            If TextAufbauGew.Text <> "" Then Aufbaugewicht_alt = CDbl(TextAufbauGew.Text)
            ' Example: gross 26000, empty 11000, driver 75, extra weights 0 and 0, crane 4000
            ' gives 26000 − 11000 − 75 − 0 − 0 − 4000 = 10925, which is written back as text.
            TextAufbauGew.Text = CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - CDbl(TextBeschreibungGew2.Text) - CDbl(TextKranGewicht.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' A negative remainder means the subtracted weights exceed the gross weight; for example,
        ' gross 10000, empty 9000 and crane 1500 give −500. The field is then blanked and the
        ' results cleared.
        If CDbl(TextAufbauGew.Text) < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & vbCr & vbCr & "Gewicht kann kein Minuswert sein!" & vbCr & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        Else
            ' Example: if the field held 10925 and the new value is also 10925, the results stay.
            ' If the field was empty (old value 0) and the remainder is 0, the results also stay.
            If Aufbaugewicht_alt <> CDbl(TextAufbauGew.Text) Then ClearErgebnis()
            TextAufbauGew.Focus()
        End If
    End Sub
    ''' <summary>
    ''' Handles the three extra weights (driver and two described weights). An empty or zero weight
    ''' is set to 0 together with its X1 distance, so a zero load keeps no earlier position. A
    ''' non-zero weight leaves its X1 unchanged, even if X1 is empty.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        ' OrElse skips CDbl when the text is empty, where the conversion would otherwise throw.
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0
        End If
        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        End If
        If TextBeschreibungGew2.Text = "" OrElse CDbl(TextBeschreibungGew2.Text) = 0 Then
            TextBeschreibungGew2.Text = 0
            TextBeschreibung2X1.Text = 0
        End If
    End Sub
End Class
