' Filters keyboard input for the weight and distance text boxes and flags edited data as unsaved
' through CheckBoxSpeichern. When a value that feeds the calculation changes, it discards stale
' results through ClearErgebnis. On load it fills in today's date, resets the change and
' calculation flags, and attaches tooltips. The button handler derives the remaining weight as
' permitted gross weight minus empty weight minus up to four extra weights. Before that,
' ZusaetzlicheGewichteAbfragen turns blank or zero extras into 0 so every field converts. Results
' are cleared only when the derived value differs from the previous one.
Partial Public Class Control_3Achs_Sattel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' A text box used as a flag; Load writes the string "FALSE" into it before the user can edit
    ''' anything.
    ''' </summary>
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox

    '---------------------------------------------------------------------
    'Textboxen auf Zahleneingabe überprüfen
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauWB2.KeyPress, TextZulHA2.KeyPress, TextAufbauGew.KeyPress, TextBeschreibungGew1.KeyPress, TextFahrerGewicht.KeyPress, TextZulGG.KeyPress, TextLeerHA.KeyPress, TextZulHA.KeyPress, TextAufbauWB.KeyPress, TextLeerVA.KeyPress, TextBeschreibungGew3.KeyPress, TextBeschreibungGew2.KeyPress, TextZulVA.KeyPress
        '---------------------------------------------------------------------

        'globaler Ereignishandler für alle Textboxen

        'sollen nur Zahlen >= 0 eingegeben werden

        Select Case e.KeyChar
            ' Digits pass through; no decimal separator or minus sign is accepted, so a weight
            ' typed here is a whole number of zero or more.
            Case "0"c To "9"c
            ' Backspace also alters the value, so it falls through to clearing the results and
            ' setting the change flag just like a digit.
            Case ControlChars.Back
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                ' Setting KeyChar to NullChar swallows the rejected key so it never reaches the
                ' text box; Exit Sub then skips the result clearing because nothing changed.
                e.KeyChar = ControlChars.NullChar
                Exit Sub
        End Select

        'zu löschendes Ergebnis löschen
        ClearErgebnis()

        'Daten sind geändert worden --> kann gespeichert werden --> Checkbox ist True
        CheckBoxSpeichern.Checked = True

    End Sub

    '---------------------------------------------------------------------
    'per Entf-Taste Inhalt Textboxen löschen
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextAufbauWB2.KeyDown, TextZulHA2.KeyDown, TextAufbauGew.KeyDown, TextBeschreibungGew1.KeyDown, TextFahrerGewicht.KeyDown, TextZulGG.KeyDown, TextLeerHA.KeyDown, TextZulHA.KeyDown, TextAufbauWB.KeyDown, TextLeerVA.KeyDown, TextBeschreibung3X1.KeyDown, TextBeschreibung2X1.KeyDown, TextBeschreibung1X1.KeyDown, TextFahrerX1.KeyDown, TextBeschreibungGew3.KeyDown, TextBeschreibungGew2.KeyDown, TextAufbauZ.KeyDown, TextZulVA.KeyDown
        '---------------------------------------------------------------------
        Select Case e.KeyCode
            ' Delete raises KeyDown but no KeyPress, so without this handler deleting characters
            ' would neither clear the results nor mark the data as changed.
            Case Keys.Delete
                'Wert gelöscht --> kann gespeichert werden --> Checkbox ist True
                CheckBoxSpeichern.Checked = True
                'zu löschendes Ergebnis löschen
                ClearErgebnis()
        End Select

    End Sub

    '---------------------------------------------------------------------
    'per Entf-Taste Inhalt Textboxen löschen
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBeschreibung3.KeyDown, TextBeschreibung2.KeyDown, TextBeschreibung1.KeyDown, TextFahrerBeschreibung.KeyDown, TextAufbauArt.KeyDown, TextDatum.KeyDown, TextFzg.KeyDown, TextKunde.KeyDown
        '---------------------------------------------------------------------
        Select Case e.KeyCode
            ' The weight calculation shown here reads none of these boxes, so Delete only flags
            ' the data as changed and leaves existing results in place.
            Case Keys.Delete
                'Wert gelöscht --> kann gespeichert werden --> Checkbox ist True
                CheckBoxSpeichern.Checked = True
        End Select

    End Sub

    '---------------------------------------------------------------------
    'Textboxen auf Zahleneingabe überprüfen
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung3X1.KeyPress, TextBeschreibung2X1.KeyPress, TextBeschreibung1X1.KeyPress, TextFahrerX1.KeyPress, TextAufbauZ.KeyPress
        '---------------------------------------------------------------------

        'globaler Ereignishandler für alle Textboxen

        'es können auch negative Zahlen eingegeben werden, wenn der Schwerpunkt vor der VA liegt

        Select Case e.KeyChar
            ' Minus is accepted here because a centre of gravity ahead of the front axle is
            ' entered as a negative distance, for example -300; otherwise the rules match the
            ' weight handler above.
            Case "0"c To "9"c, ControlChars.Back, "-"c
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                ' As above, the swallowed key leaves the value unchanged, so results and the
                ' change flag are left alone.
                e.KeyChar = ControlChars.NullChar
                Exit Sub
        End Select

        'zu löschendes Ergebnis löschen
        ClearErgebnis()

        'Daten sind geändert worden --> kann gespeichert werden --> Checkbox ist True
        CheckBoxSpeichern.Checked = True

    End Sub

    '---------------------------------------------------------------------
    Private Sub Control_3Achs_Sattel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '---------------------------------------------------------------------

        TextDatum.Text = Date.Today
        ' Date.Today is turned into text implicitly when assigned to Text; focus then starts on
        ' TextKunde so the user can type right away.
        TextKunde.Focus()

        'nach Laden hat sich noch nichts geändert --> es gibt noch nichts zu speichern --> Checkbox ist False
        CheckBoxSpeichern.Checked = False

        'Warteschleife der Berechnung
        TextCheckedBerechnung.Text = "FALSE"

        'Tooltip
        With ToolTip1
            ' Chr(13) breaks each tooltip into lines; the same distance text, including the rule
            ' for negative values, is attached to four labels.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label43, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            ' The extra-weight explanation goes on the heading label and on each description box.
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung3, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            ' Label and button share one text because the field can be filled by Button1 or typed
            ' in by hand.
            .SetToolTip(Label21, "Verbleibendes Gewicht für Sattellast:" & Chr(13) & "Zul. Gesamtgewicht MINUS Leergewicht und zusätzliche Gewichte." & Chr(13) & "Kann mit Button automatisch berechnet werden" & Chr(13) & "oder auch manuell eigegeben werden.")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Sattellast:" & Chr(13) & "Zul. Gesamtgewicht MINUS Leergewicht und zusätzliche Gewichte." & Chr(13) & "Kann mit Button automatisch berechnet werden" & Chr(13) & "oder auch manuell eigegeben werden.")

            ' The effective wheelbase explanation is attached to two labels and to the drawing
            ' label.
            .SetToolTip(Label142, "Theoretischer Radstand:" & Chr(13) & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Label143, "Theoretischer Radstand:" & Chr(13) & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(LabelZeichnungWBT, "Theoretischer Radstand:" & Chr(13) & "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" & Chr(13) & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")

        End With

    End Sub

    '---------------------------------------------------------------------
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        '---------------------------------------------------------------------

        'ist nach Berechnung der verbleibende Platz für Ladefläche und Aufbau

        'wenn Pflichtfelder nicht ausgefüllt sind
        If TextZulGG.Text = "" And TextLeerGG.Text = "" Then
            ' Both required fields are checked together first, so a user missing both sees one
            ' message listing both instead of two prompts in turn.
            MessageBox.Show("Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13) & "zulässiges Gesamtgewicht" & Chr(13) & "Fahrgestell Leergewicht", "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            TextZulGG.Focus()
            Exit Sub
        ElseIf TextZulGG.Text = "" Then
            MessageBox.Show("Es fehlt noch folgender Wert für die Berechnung:" & Chr(13) & Chr(13) & "zulässiges Gesamtgewicht", "AXLE-LOAD 2.0 - fehlender Wert", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            TextZulGG.Focus()
            Exit Sub
        ElseIf TextLeerGG.Text = "" Then
            MessageBox.Show("Es fehlt noch folgender Wert für die Berechnung:" & Chr(13) & Chr(13) & "Fahrgestell Leergewicht", "AXLE-LOAD 2.0 - fehlender Wert", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            TextLeerGG.Focus()
            Exit Sub
        End If

        'altes Sattellast-Gewicht abfragen
        Dim alterGewicht As Double = 0
        ' Any field whose text cannot be converted to Double raises InvalidCastException, and a
        ' conversion overflow raises OverflowException; both are reported by the Catch below,
        ' while other exceptions propagate.
        Try
            'zusätzliche Gewichte abfragen
            ZusaetzlicheGewichteAbfragen()

            ' This converts the text to Double implicitly, so a fraction is kept. The old value is
            ' kept so results are cleared only when the computed weight actually changes.
            If TextAufbauGew.Text <> "" Then alterGewicht = TextAufbauGew.Text

            'Automatische Berechnung verbleibendes Gewicht:
            TextAufbauGew.Text = TextZulGG.Text - TextLeerGG.Text - TextFahrerGewicht.Text - TextBeschreibungGew1.Text - TextBeschreibungGew2.Text - TextBeschreibungGew3.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' The message does not name the field. Extras that ZusaetzlicheGewichteAbfragen had
            ' already set to 0 before the failure stay 0, and TextAufbauGew keeps its old text.
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try

        'falsche Werte
        If TextAufbauGew.Text < 0 Then
            ' The comparison converts the text back to Double. Example: permitted gross 8000,
            ' empty weight 7500 and driver 600 give -100, which is rejected here, emptied and
            ' clears the results. By contrast, 18000, 7500 and 75 give 10425 and pass.
            MessageBox.Show("Sattellast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) & "Gewicht kann kein Minuswert sein!" & Chr(13) & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        ElseIf alterGewicht <> TextAufbauGew.Text Then
            'Ergebnisse sind falsch --> löschen
            ClearErgebnis()
        End If

        ' If the field was empty before, alterGewicht stays 0, so any nonzero result clears the
        ' results while a result of exactly 0 leaves them. Focus ends on the computed field either
        ' way so it can be adjusted by hand.
        TextAufbauGew.Focus()


    End Sub

    '---------------------------------------------------------------------
    Private Sub ZusaetzlicheGewichteAbfragen()
        '---------------------------------------------------------------------

        ' wenn zusätzliche Gewichte und Schwerpunktsabstände nicht angeben werden,
        ' dann Wert auf 0 setzen

        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then
            ' OrElse tests for an empty string first, so CDbl never runs on one; nonnumeric text
            ' makes CDbl throw InvalidCastException, which the caller catches. Writing 0 into both
            ' boxes stores "0", so the caller's subtraction gets a number, and no distance is kept
            ' for a weight that is zero.
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0
        End If

        ' Each additional weight row is paired with its own X1 distance box and reset together
        ' with it.
        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        End If

        If TextBeschreibungGew2.Text = "" OrElse CDbl(TextBeschreibungGew2.Text) = 0 Then
            TextBeschreibungGew2.Text = 0
            TextBeschreibung2X1.Text = 0
        End If

        ' The last row follows the same rule; a text such as "00" counts as zero because CDbl
        ' yields 0, and it is rewritten as "0".
        If TextBeschreibungGew3.Text = "" OrElse CDbl(TextBeschreibungGew3.Text) = 0 Then
            TextBeschreibungGew3.Text = 0
            TextBeschreibung3X1.Text = 0
        End If

    End Sub

End Class
