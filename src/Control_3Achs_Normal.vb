' Filters keystrokes in the control's text boxes by field group and works out the weight left for
' body and payload. Description and header fields reject only "|", weight fields accept digits and
' Backspace, and centre-of-gravity distance fields also accept a minus. Every accepted edit sets
' CheckBoxSpeichern as the unsaved-changes flag, and edits to calculation inputs also call
' ClearErgebnis so that no stale result stays visible. Load resets both flags and attaches the
' tooltips. The Button1 handler fills empty extra weights with zero, then subtracts the weights
' from the permitted total and writes the remainder into TextAufbauGew.
Partial Public Class Control_3Achs_Normal
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' TextAufbauWB2 is wired into both the numeric KeyPress filter and the Delete handler, like
    ''' the other weight and length inputs.
    ''' </summary>
    Friend WithEvents TextAufbauWB2 As System.Windows.Forms.TextBox
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents Label140 As System.Windows.Forms.Label
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents TextTheoRadstand As System.Windows.Forms.TextBox
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label

    'Alle TextBoxEreignisse Überschrift und Beschreibungen
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung3.KeyPress, TextBeschreibung2.KeyPress, TextBeschreibung1.KeyPress, TextKunde.KeyPress, TextDatum.KeyPress, TextFahrerBeschreibung.KeyPress, TextAufbauArt.KeyPress, TextFzg.KeyPress

        'Zur Überprüfung ob Daten gespeichert werden sollen
        CheckBoxSpeichern.Checked = True

        ' Only "|" is filtered here, so any other character, letters included, is accepted in
        ' these free-text fields. The saved-changes flag is set before this check, so even a
        ' rejected "|" marks the data as changed.
        Select Case e.KeyChar
            'Die "|" soll unterdrückt werden, da Trennungszeichen für die TextDatei
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Replacing the character with Chr(0) keeps the rejected key out of the box after
                ' the message is shown.
                e.KeyChar = Chr(0)
        End Select
    End Sub


    'Alle übrigen Buchstaben unterdrücken, und löschen des Ergebnisses, wenn eine Zahl geändert wird
    'Gilt nur für Alle TextBoxEreignisse der Achsen Berechnung und Grunddaten (Gewichte)
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextZulHA2.KeyPress, TextZulHA.KeyPress, TextZulVA.KeyPress, TextLeerHA.KeyPress, TextZulGG.KeyPress, TextFahrerGewicht.KeyPress, TextBeschreibungGew1.KeyPress, TextAufbauGew.KeyPress, TextAufbauWB.KeyPress, TextAufbauLaenge.KeyPress, TextBeschreibungGew2.KeyPress, TextBeschreibungGew3.KeyPress, TextLeerVA.KeyPress, TextAufbauWB2.KeyPress
        ' Chr(48) To Chr(57) are the digits 0 to 9 and Chr(8) is Backspace. There is no decimal
        ' separator or minus, so these fields take only whole, non-negative numbers from the
        ' keyboard.
        Select Case e.KeyChar
            Case Chr(48) To Chr(57), Chr(8)
                ClearErgebnis()

                'Zur Überprüfung ob Daten gespeichert werden sollen
                CheckBoxSpeichern.Checked = True
            ' Every other character, including control characters, brings up the error box and is
            ' dropped, so neither the result nor the saved-changes flag is touched.
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub

    ''' <summary>
    ''' The Delete key raises KeyDown but no KeyPress, so it needs its own handler. Without it,
    ''' deleting digits would leave an old result on screen and would not mark the data as changed.
    ''' This list also includes the distance fields handled by X1TextBoxEreignisseBerechnung.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextZulHA2.KeyDown, TextZulHA.KeyDown, TextZulVA.KeyDown, TextLeerHA.KeyDown, TextZulGG.KeyDown, TextAufbauZ.KeyDown, TextFahrerGewicht.KeyDown, TextBeschreibungGew1.KeyDown, TextAufbauGew.KeyDown, TextAufbauWB.KeyDown, TextAufbauLaenge.KeyDown, TextBeschreibungGew2.KeyDown, TextBeschreibungGew3.KeyDown, TextLeerVA.KeyDown, TextAufbauWB2.KeyDown, TextBeschreibung3X1.KeyDown, TextBeschreibung2X1.KeyDown, TextBeschreibung1X1.KeyDown, TextFahrerX1.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                'Zur Überprüfung ob Daten gespeichert werden sollen
                CheckBoxSpeichern.Checked = True

                ClearErgebnis()
        End Select
    End Sub

    ''' <summary>
    ''' The header and description fields do not feed the calculation, so Delete here only sets the
    ''' saved-changes flag and leaves the result as it is.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBeschreibung3.KeyDown, TextBeschreibung2.KeyDown, TextBeschreibung1.KeyDown, TextKunde.KeyDown, TextDatum.KeyDown, TextFahrerBeschreibung.KeyDown, TextAufbauArt.KeyDown, TextFzg.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                'Zur Überprüfung ob Daten gespeichert werden sollen
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    'TextBox-Events für die Abstände der Schwerpunkte....
    'Gilt nur für TextBoxEreignisse der Schwerpunktsabstände
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauZ.KeyPress, TextBeschreibung1X1.KeyPress, TextFahrerX1.KeyPress, TextBeschreibung2X1.KeyPress, TextBeschreibung3X1.KeyPress

        Select Case e.KeyChar
            'Nur bei den Schwerpunktabständen ein Minuswert zugelassen (Minuswert=Schwerpunkt befindet sich vor der Vorderachse)
            Case Chr(48) To Chr(57), Chr(8), Chr(45)
                ClearErgebnis()

                'Zur Überprüfung ob Daten gespeichert werden sollen
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub
    'Formular Initialisieren
    Private Sub Control_3Achs_Normal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Assigning the Date to Text converts it through VB's implicit string conversion, which
        ' uses the current culture's date format.
        TextDatum.Text = DateTime.Today
        TextKunde.Focus()

        'Zur Überprüfung ob Daten gespeichert werden sollen
        CheckBoxSpeichern.Checked = False

        'Zur Überprüfung ob Daten berechnet werden sollen
        TextCheckedBerechnung.Text = "FALSE"

        ' Chr(13) breaks each tooltip into lines. Several captions and their input fields get the
        ' same text, so the hint shows whichever of them the mouse is over.
        With ToolTip1

            ' Labels 49, 47, 45 and 43 share the hint for the centre-of-gravity distance, which is
            ' measured from the front axle and may be negative.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) & _
                 "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
                 "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) & _
                 "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
                 "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & Chr(13) & _
                                     "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
                                     "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Label43, "Schwerpunktsabstand X1:" & Chr(13) & _
                                     "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
                                     "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) & _
                            "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) & _
                            "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) & _
                            "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & Chr(13) & _
                            "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(TextBeschreibung3, "Zusätzliche Gewichte:" & Chr(13) & _
                            "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            ' Label21 and Button1 share the text that explains ButtonAutomGewicht_Click: the
            ' remainder can be calculated or typed in by hand.
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & _
                           "Zul. Gesamtgewicht MINUS Leergewicht und zusätzliche Gewichte." & Chr(13) & _
                           "Kann mit Button automatisch berechnet werden" & Chr(13) & _
                            "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")

            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & _
                           "Zul. Gesamtgewicht MINUS Leergewicht und zusätzliche Gewichte." & Chr(13) & _
                           "Kann mit Button automatisch berechnet werden" & Chr(13) & _
                            "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")

            ' Label142, Label143 and LabelZeichnungWBT share the explanation of the theoretical
            ' wheelbase.
            .SetToolTip(Label142, "Theoretischer Radstand:" & Chr(13) & _
                                   "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) & _
                                   "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")

            .SetToolTip(Label143, "Theoretischer Radstand:" & Chr(13) & _
                                   "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) & _
                                   "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")

            .SetToolTip(LabelZeichnungWBT, "Theoretischer Radstand:" & Chr(13) & _
                                   "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" & Chr(13) & _
                                   "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")

        End With

    End Sub
    'Automatische Gewichtskalkulation
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Both-empty is checked first so that one message names both missing values. The single
        ' checks below would report only the first gap they find.
        If TextZulGG.Text = "" And TextLeerGG.Text = "" Then
            MessageBox.Show("Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13) & _
                                   "zulässiges Gesamtgewicht" & Chr(13) & "Fahrgestell Leergewicht", "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
            Exit Sub
        End If

        If TextZulGG.Text = "" Then
            MessageBox.Show("Es fehlt noch folgender Wert für die Berechnung:" & Chr(13) & Chr(13) & _
                    "zulässiges Gesamtgewicht", "AXLE-LOAD 2.0 - fehlender Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
            Exit Sub
        End If

        If TextLeerGG.Text = "" Then
            MessageBox.Show("Es fehlt noch folgender Wert für die Berechnung:" & Chr(13) & Chr(13) & _
                "Fahrgestell Leergewicht", "AXLE-LOAD 2.0 - fehlender Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextLeerGG.Focus()
            Exit Sub
        End If

        ' Nothing for a Double is 0, so an empty field counts as an old value of 0.
        Dim Altwert As Double = Nothing

        ' Running ZusaetzlicheGewichteAbfragen inside the Try means that a non-numeric extra
        ' weight, which CDbl cannot convert, is caught by the same handler as the subtraction.
        Try
            ' Empty extra weights become "0" first, so that CDbl in the subtraction below does not
            ' fail on an empty string.
            ZusaetzlicheGewichteAbfragen()

            If TextAufbauGew.Text <> "" Then
                Altwert = CDbl(TextAufbauGew.Text)
            End If

            ' The Double difference is written back as text. Example: total 7490, empty weight
            ' 3200, driver 75, weight 1 100 and the others 0 give 7490 - 3200 - 75 - 100 = 4115.
            TextAufbauGew.Text = CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - CDbl(TextBeschreibungGew2.Text) - CDbl(TextBeschreibungGew3.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' If this block is left early, TextAufbauGew keeps its old text, but any zeros already
            ' written by ZusaetzlicheGewichteAbfragen stay in place.
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' The value just written is read back. A negative remainder means the empty weight plus
        ' the extra weights exceed the permitted total; for example, 3500 - 3200 - 400 gives -100.
        If CDbl(TextAufbauGew.Text) < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) & _
                                    "Gewicht kann kein Minuswert sein!" & Chr(13) & _
                                    "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ' Blanking the field and clearing the result makes sure no calculation based on the
            ' negative remainder stays visible.
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()

            Exit Sub
        End If

        ' The result is cleared only if the remainder actually changed. Example: an old 4115
        ' recalculated as 4115 keeps the result, while an empty field counts as 0, so any nonzero
        ' remainder clears it.
        If Altwert <> CDbl(TextAufbauGew.Text) Then
            ClearErgebnis()
        End If
        TextAufbauGew.Focus()
    End Sub

    'Initialisierung der zusätzlichen Gewichte, wenn kein Wert eingegeben wurde!
    Private Sub ZusaetzlicheGewichteAbfragen()
        ' OrElse stops CDbl from being called on an empty string. A weight of zero also resets its
        ' distance to 0, so an unused extra weight carries no lever arm. Text that is not numeric
        ' makes CDbl throw, and the caller catches that. The integer 0 is stored as the text "0".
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

        ' Each of the four weight and distance pairs follows the same rule, and they are
        ' independent, so the order of the blocks does not matter.
        If TextBeschreibungGew3.Text = "" OrElse CDbl(TextBeschreibungGew3.Text) = 0 Then
            TextBeschreibungGew3.Text = 0
            TextBeschreibung3X1.Text = 0
        End If
    End Sub


End Class
