' A WinForms user control for entering axle-load data filters keystrokes in its text boxes and
' computes the weight left for the body and payload. Description fields reject only the pipe
' character, weight and dimension fields accept only digits, and the X1 centre-of-gravity fields
' also accept a minus sign. Every accepted edit, including the Delete key, sets CheckBoxSpeichern
' as a changed-data flag. Edits to numeric fields also call ClearErgebnis so that stale results
' are discarded. Button1 first has ZusaetzlicheGewichteAbfragen turn blank extra weights into 0,
' then subtracts all known weights from the permitted total and writes the rest into
' TextAufbauGew.
Partial Public Class Control_3Achs_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Set to the string "FALSE" when the control loads, so it acts as a text flag rather than as
    ''' user input.
    ''' </summary>
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung2 As System.Windows.Forms.TextBox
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
    ''' Acts as the changed-data flag: each edit handler here sets it, and only the Load handler
    ''' clears it.
    ''' </summary>
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox
    Friend WithEvents TextDatum As System.Windows.Forms.TextBox
    Friend WithEvents TextKunde As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextSELLAVIOGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents Label135 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIO As System.Windows.Forms.TextBox
    Friend WithEvents TextSELLAVIO_A As System.Windows.Forms.TextBox
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents Label146 As System.Windows.Forms.Label
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents Label148 As System.Windows.Forms.Label

    ''' <summary>
    ''' Sets the changed flag before checking the key, so even a rejected pipe character marks the
    ''' form as changed; results are not cleared because these fields hold no numbers.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung2.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress, TextAufbauArt.KeyPress, TextDatum.KeyPress, TextFzg.KeyPress, TextKunde.KeyPress, TextSELLAVIO.KeyPress
        'Save-Speicher setzten
        CheckBoxSpeichern.Checked = True

        'Texteingabe prüfen
        Dim tasteZeichen As Char = e.KeyChar


        If tasteZeichen = "|" Then
            MessageBox.Show("Ungültge Eingabe: " + e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Overwriting KeyChar with an empty value keeps the pipe out of the text box after the
            ' error message.
            e.KeyChar = ""
        End If


    End Sub

    ''' <summary>
    ''' Only digits and Backspace pass, so these fields can hold only non-negative whole numbers;
    ''' there is no decimal separator and no minus sign.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextSELLAVIOGewicht.KeyPress, TextBeschreibungGew1.KeyPress, TextBeschreibungGew2.KeyPress, TextFahrerGewicht.KeyPress, TextAufbauGew.KeyPress, TextZulGG.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauWB.KeyPress, TextAufbauWB2.KeyPress, TextZulHA.KeyPress, TextZulHA2.KeyPress, TextZulVA.KeyPress, TextLeerHA.KeyPress, TextLeerVA.KeyPress, TextSELLAVIO_A.KeyPress

        Dim tasteZeichen As Char = e.KeyChar

        If tasteZeichen >= "0"c AndAlso tasteZeichen <= "9"c Then
        ElseIf tasteZeichen = Chr(Keys.Back) Then
        Else
            MessageBox.Show("Ungültge Eingabe: " + e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.KeyChar = ""
            ' Leaving early on a rejected key keeps the current results and the changed flag as
            ' they were.
            Exit Sub
        End If

        ClearErgebnis()
        'Umstellungen welche beim Ändern von Werten nötig sind
        CheckBoxSpeichern.Checked = True


    End Sub

    ''' <summary>
    ''' Delete changes text without raising KeyPress, so it is caught here on KeyDown; it is treated
    ''' like any other numeric edit and also clears results.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextSELLAVIOGewicht.KeyDown, TextBeschreibungGew1.KeyDown, TextBeschreibungGew2.KeyDown, TextFahrerGewicht.KeyDown, TextAufbauGew.KeyDown, TextZulGG.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauWB.KeyDown, TextAufbauWB2.KeyDown, TextBeschreibung1X1.KeyDown, TextFahrerX1.KeyDown, TextBeschreibung2X1.KeyDown, TextZulHA.KeyDown, TextZulHA2.KeyDown, TextLeerHA.KeyDown, TextZulVA.KeyDown, TextLeerVA.KeyDown, TextAufbauZ.KeyDown, TextSELLAVIO_A.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
        End Select

    End Sub

    ''' <summary>
    ''' Delete in a description field only marks the form as changed, matching the KeyPress handler
    ''' for the same fields.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBeschreibung2.KeyDown, TextBeschreibung1.KeyDown, TextFahrerBeschreibung.KeyDown, TextAufbauArt.KeyDown, TextDatum.KeyDown, TextFzg.KeyDown, TextKunde.KeyDown, TextSELLAVIO.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select

    End Sub

    ''' <summary>
    ''' The minus sign is allowed because, as the tooltips say, a centre of gravity ahead of the
    ''' front axle is entered as a negative X1 distance.
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress, TextBeschreibung2X1.KeyPress, TextAufbauZ.KeyPress

        Dim tasteZeichen As Char = e.KeyChar

        If tasteZeichen >= "0"c AndAlso tasteZeichen <= "9"c Then
        ElseIf tasteZeichen = Chr(Keys.Back) Then
        ElseIf tasteZeichen = "-"c Then
        Else
            MessageBox.Show("Ungültge Eingabe: " + e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.KeyChar = ""
            Exit Sub
        End If
        ClearErgebnis()

        'Umstellungen welche beim Ändern von Werten nötig sind
        CheckBoxSpeichern.Checked = True


    End Sub

    Private Sub Control_3Achs_Unterfalt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The date is implicitly converted to text in the current culture's short date format.
        TextDatum.Text = Date.Today
        TextKunde.Focus()
        ' Resetting the flag after the startup assignments means a freshly loaded form does not
        ' count as changed; setting Text in code raises no KeyPress.
        CheckBoxSpeichern.Checked = False

        '===Textboxen setzten===
        TextCheckedBerechnung.Text = "FALSE"

        '===ToolTipps zuordnen===
        With ToolTip1
            ' The same X1 explanation is attached to each of the three X1 labels, one for each
            ' extra weight row.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" + ControlChars.Cr + "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" + ControlChars.Cr + _
                        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" + ControlChars.Cr + "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" + ControlChars.Cr + _
                        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" + ControlChars.Cr + "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" + ControlChars.Cr + _
                        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")


            .SetToolTip(Label37, "Zusätzliche Gewichte:" + ControlChars.Cr + "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" + ControlChars.Cr + "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" + ControlChars.Cr + "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" + ControlChars.Cr + "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(Label134, "Schwerpunktsabstand A:" + ControlChars.Cr + "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label144, "Schwerpunktsabstand A:" + ControlChars.Cr + "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")


            ' The remaining-weight tooltip appears on both the label and Button1, and it notes
            ' that the value may also be typed in by hand.
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" + ControlChars.Cr + "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Ladebordwand." + ControlChars.Cr + _
"Kann mit Button automatisch berechnet werden" + ControlChars.Cr + "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")


            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" + ControlChars.Cr + "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Ladebordwand." + ControlChars.Cr + _
            "Kann mit Button automatisch berechnet werden" + ControlChars.Cr + "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")

            .SetToolTip(Label142, "Theoretischer Radstand:" + ControlChars.Cr + "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" + ControlChars.Cr + _
                        "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")

            .SetToolTip(Label143, "Theoretischer Radstand:" + ControlChars.Cr + "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" + ControlChars.Cr + _
                                   "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")

            .SetToolTip(LabelZeichnungWBT, "Theoretischer Radstand:" + ControlChars.Cr + "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" + ControlChars.Cr + _
                                   "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
        End With


    End Sub

    ''' <summary>
    ''' Computes the body and payload weight only when the three required fields are filled in; the
    ''' extra weights are optional and default to 0.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim fehlendeWerte As Boolean = False
        Dim meldung As String = "Es fehlen noch folgende Werte für die Berechnung:" + ControlChars.Cr + ControlChars.Cr

        'Bei fehlenden Werten, den Focus setzten und Return
        If TextZulGG.Text = "" Then
            fehlendeWerte = True
            meldung += "Zul. Gesamtgewicht" + ControlChars.Cr
            ' Each missing field takes the focus in turn, so the last missing one keeps it; for
            ' example, with TextZulGG and TextSELLAVIOGewicht empty, the focus ends on
            ' TextSELLAVIOGewicht.
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            fehlendeWerte = True
            meldung += "Fahrgestell Leergewicht" + ControlChars.Cr
            TextLeerGG.Focus()
        End If
        If TextSELLAVIOGewicht.Text = "" Then
            fehlendeWerte = True
            meldung += "Gewicht Ladebordwand" + ControlChars.Cr
            TextSELLAVIOGewicht.Focus()
        End If
        If fehlendeWerte = True Then
            MessageBox.Show(meldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim aufbauGewicht As Double = 0
        Try
            ' Called inside the Try, so non-numeric text in an extra-weight field raises its
            ' conversion error here and reaches the Catch below.
            ZusaetzlicheGewichteAbfragen()

            ' The remainder is permitted total minus empty chassis, driver, both extra weights and
            ' tail lift. For example, 26000 - 10000 - 75 - 200 - 0 - 800 = 14925 kg.
            'Prüfen ob sich Aufbaugewicht geändert hat
            If Not TextAufbauGew.Text = "" Then
                ' Keeps the old value for the comparison at the end; an empty box leaves it at 0,
                ' so a computed result of exactly 0 would not clear results.
                aufbauGewicht = TextAufbauGew.Text
            End If

            'Aufbaugewicht berechnen
            TextAufbauGew.Text = TextZulGG.Text - TextLeerGG.Text - TextFahrerGewicht.Text - TextBeschreibungGew1.Text - TextBeschreibungGew2.Text - TextSELLAVIOGewicht.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'Prüfen ob Aufbaugewicht unter Null (zu groß)
        If TextAufbauGew.Text < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " + TextAufbauGew.Text + " kg" + ControlChars.Cr + _
                            ControlChars.Cr + "Gewicht kann kein Minuswert sein!" + ControlChars.Cr + "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        End If

        'Wichtig: Alte Werte wieder löschen
        If aufbauGewicht <> TextAufbauGew.Text Then
            ClearErgebnis()
        End If

        TextAufbauGew.Focus()

    End Sub

    ''' <summary>
    ''' Fills blank or zero extra weights so that the subtraction in ButtonAutomGewicht_Click always
    ''' has numeric operands.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()

        'Bei keinem Wert, wird Automatisch 0 eigetragen
        'Fahrer
        If TextFahrerGewicht.Text = "" OrElse TextFahrerGewicht.Text = 0 Then
            TextFahrerGewicht.Text = 0
            ' A zero weight also gets a zero X1 distance, so an unused row has no effect on the
            ' results; rows with a non-zero weight keep X1 as entered.
            TextFahrerX1.Text = 0
        End If

        'Zusätziches Gewicht 1
        If TextBeschreibungGew1.Text = "" OrElse TextBeschreibungGew1.Text = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        End If

        'Zusätziches Gewicht 2
        If TextBeschreibungGew2.Text = "" OrElse TextBeschreibungGew2.Text = 0 Then
            TextBeschreibungGew2.Text = 0
            TextBeschreibung2X1.Text = 0
        End If



    End Sub

End Class
