' Filters keystrokes in the control's text boxes, flags the form as changed through
' CheckBoxSpeichern, and works out the weight left for body and payload. The Handles clauses sort
' the boxes into groups: description boxes accept any character but one, weight boxes accept only
' digits and backspace, and X1 distance boxes also accept a minus sign. Any accepted edit to a
' number calls ClearErgebnis, so earlier results are dropped once their inputs change. Load fills
' in today's date, resets the change flag and attaches tooltips. Button1 requires four weights,
' lets ZusaetzlicheGewichteAbfragen turn blank optional weights into zero, and then subtracts
' every weight from the permitted total.
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Control_3Achs_Front_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The controls are declared WithEvents so that the Handles clauses below can bind their
    ''' KeyPress, KeyDown and Click events to the shared handlers.
    ''' </summary>
    Friend WithEvents TextAufbauZ As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextLeerGG As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextZulGG As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextDatum As System.Windows.Forms.TextBox
    Friend WithEvents TextFzg As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextKunde As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label134 As System.Windows.Forms.Label
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung1X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew1 As System.Windows.Forms.TextBox
    Friend WithEvents TextSELLAVIOGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label150 As System.Windows.Forms.Label
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents TextKranGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label142 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungWBT As System.Windows.Forms.Label
    ''' <summary>
    ''' Set to the text "FALSE" on load; nothing else in this class changes it.
    ''' </summary>
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerX1 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Filled either by Button1's subtraction or by hand, and validated as a non-negative number
    ''' when computed.
    ''' </summary>
    Friend WithEvents TextAufbauGew As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label

    'Eröffnung bestimmter Textboxen zur Aufnahme von Text (keine Zahlen!)
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFzg.KeyPress, TextKunde.KeyPress, TextDatum.KeyPress, TextBeschreibung1.KeyPress, TextKran.KeyPress, TextSELLAVIO.KeyPress, TextAufbauArt.KeyPress, TextFahrerBeschreibung.KeyPress
        ' The change flag is set before the character is checked, so even a rejected keystroke
        ' marks the form as modified.
        CheckBoxSpeichern.Checked = True
        Select Case e.KeyChar
            ' Only this single character is refused in description fields; everything else,
            ' including digits and letters, passes through.
            Case Chr(&H7C)
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar & "", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Replacing KeyChar with Chr(0) makes the TextBox discard the keystroke.
                e.KeyChar = Chr(0)
        End Select
    End Sub

    'Eröffnung aller Textboxen zur Aufnahme von Zahlenwerte (Berechnung)
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextLeerHA.KeyPress, TextLeerVA.KeyPress, TextZulHA.KeyPress, TextZulHA2.KeyPress, TextZulVA.KeyPress, TextKran_A.KeyPress, TextKranGewicht.KeyPress, TextSELLAVIOGewicht.KeyPress, TextSELLAVIO_A.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauGew.KeyPress, TextAufbauWB.KeyPress, TextAufbauWB2.KeyPress, TextBeschreibungGew1.KeyPress, TextKran_Y.KeyPress, TextFahrerGewicht.KeyPress, TextZulGG.KeyPress
        Select Case e.KeyChar
            ' Only the digits 0 to 9 and backspace are accepted, so weights and lengths can't be
            ' typed with a sign or a decimal separator.
            Case Chr(48) To Chr(57), vbBack
                ' Any accepted edit invalidates previous results, because they were computed from
                ' the old value.
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar & "", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Rejected characters are swallowed after the message, and the change flag and
                ' results stay as they were.
                e.KeyChar = Chr(0)
        End Select
    End Sub

    'ErgebnisClear bei Clear-Taste
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextLeerVA.KeyDown, TextLeerHA.KeyDown, TextKranGewicht.KeyDown, TextKran_Y.KeyDown, TextBeschreibung1X1.KeyDown, TextBeschreibungGew1.KeyDown, TextKran_A.KeyDown, TextSELLAVIO_A.KeyDown, TextSELLAVIOGewicht.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauGew.KeyDown, TextAufbauWB.KeyDown, TextAufbauWB2.KeyDown, TextZulHA.KeyDown, TextZulHA2.KeyDown, TextZulVA.KeyDown, TextAufbauZ.KeyDown, TextFahrerGewicht.KeyDown, TextZulGG.KeyDown, TextFahrerX1.KeyDown
        ' Delete is handled in KeyDown because it is not a character key and raises no KeyPress,
        ' so the numeric handler above never sees it.
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ' Deleting characters changes the value just as typing does, so results are
                ' cleared here too.
                ClearErgebnis()
        End Select
    End Sub

    'Nur CheckBoxSpeichern.Checked = True.. keine Ergebnis neue Berechnung
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBeschreibung1.KeyDown, TextSELLAVIO.KeyDown, TextKran.KeyDown, TextAufbauArt.KeyDown, TextFahrerBeschreibung.KeyDown, TextKunde.KeyDown, TextDatum.KeyDown, TextFzg.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                ' Description fields don't feed the calculation, so Delete only marks the form as
                ' changed and keeps the results.
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    'Eröffnung bestimmter Textboxen für "X1-Werte" (hier ist "-" erlaubt)
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung1X1.KeyPress, TextFahrerX1.KeyPress, TextAufbauZ.KeyPress
        Select Case e.KeyChar
            ' The minus sign is allowed here because the X1 tooltips ask for a negative distance
            ' when the centre of gravity lies ahead of the front axle; its position in the text
            ' isn't checked.
            Case Chr(48) To Chr(57), vbBack, "-"
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar & "", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub

    'Ladevorgang des Usercontrol
    Private Sub Control_3Achs_Front_Unterfalt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The Date is implicitly converted with CStr, which leaves out the midnight time part, so
        ' only the date appears in the current culture's format.
        TextDatum.Text = Date.Today
        TextKunde.Focus()

        'Ereigniss beim eintragen eines TextboxInhalts auf True setzen
        CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"

        'ToolTip-Text für Texte anzeigen lassen, wenn Maus länger als 1sek auf dem Text verweilt
        With ToolTip1
            ' Label49 and Label47 share one tooltip, as do the other label pairs below, so the
            ' help text appears on both captions of the same input.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) _
                        & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) _
                        & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) _
            & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) _
            & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) _
                        & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) _
                        & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) _
                        & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label150, "Schwerpunktsabstand A2:" & Chr(13) _
                        & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label152, "Schwerpunktsabstand A2:" & Chr(13) _
                        & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label144, "Schwerpunktsabstand A1:" & Chr(13) _
                        & "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Label134, "Schwerpunktsabstand A1:" & Chr(13) _
                        & "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) _
                        & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) _
                        & "Gewicht Kran und Gewicht Ladebordwand." & Chr(13) _
                        & "Kann mit Button automatisch berechnet werden" & Chr(13) _
                        & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) _
                        & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) _
                        & "Gewicht Kran und Gewicht Ladebordwand." & Chr(13) _
                        & "Kann mit Button automatisch berechnet werden" & Chr(13) _
                        & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Label142, "Theoretischer Radstand:" & Chr(13) _
                        & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) _
                        & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Label143, "Theoretischer Radstand:" & Chr(13) _
                        & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) _
                        & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(LabelZeichnungWBT, "Theoretischer Radstand:" & Chr(13) _
                        & "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" & Chr(13) _
                        & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
        End With
    End Sub

    'Neuberechnung Aufbaugewicht solange zusätzliche Gewichte angepasst werden
    Private Sub ButtonAutomGewicht_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' FehlendeWerte collects every missing field before a single message is shown, instead of
        ' stopping at the first one.
        Dim FehlendeWerte As Boolean = False
        Dim FehlendeWerteCode As String = "Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13)

        If TextZulGG.Text = "" Then
            FehlendeWerte = True
            FehlendeWerteCode = FehlendeWerteCode & "Zul. Gesamtgewicht" & Chr(13)
            ' Each missing field takes focus in turn, so the last missing one in this order keeps
            ' it; with total weight and crane weight both empty, the focus ends on
            ' TextKranGewicht.
            TextZulGG.Focus()
        End If

        If TextLeerGG.Text = "" Then
            FehlendeWerte = True
            FehlendeWerteCode = FehlendeWerteCode & "Fahrgestell Leergewicht" & Chr(13)
            TextLeerGG.Focus()
        End If

        If TextKranGewicht.Text = "" Then
            FehlendeWerte = True
            FehlendeWerteCode = FehlendeWerteCode & "Gewicht des Krans" & Chr(13)
            TextKranGewicht.Focus()
        End If

        ' The driver and extra weights aren't required here; ZusaetzlicheGewichteAbfragen
        ' substitutes zero for them when they are blank.
        If TextSELLAVIOGewicht.Text = "" Then
            FehlendeWerte = True
            FehlendeWerteCode = FehlendeWerteCode & "Gewicht Ladebordwand" & Chr(13)
            TextSELLAVIOGewicht.Focus()
        End If

        If FehlendeWerte = True Then
            MessageBox.Show(FehlendeWerteCode, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else

            ' Holds the previous remaining weight for the comparison below; a blank field counts
            ' as 0.
            Dim AufbauGewichtAlt As Double = 0
            Try
                'Ist im Feld zusätzliche Gewichte nur "" bzw. 0 eingegeben, hole Fahrer und Gewicht Fahrer und setze auf 0 da nicht "" erlaubt
                ZusaetzlicheGewichteAbfragen()

                If Not TextAufbauGew.Text = "" Then
                    AufbauGewichtAlt = CDbl(TextAufbauGew.Text)
                End If

                ' Example: 18000 total minus 9000 empty, 75 driver, 0 extra, 1200 crane and 800
                ' tail lift gives 6925, which is assigned to the text box as a number converted to
                ' text.
                TextAufbauGew.Text = CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - _
                    CDbl(TextKranGewicht.Text) - CDbl(TextSELLAVIOGewicht.Text)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' Reads back the text that was just written, so this check applies to the computed
            ' value.
            If CDbl(TextAufbauGew.Text) < 0 Then
                MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) _
                            & "Gewicht kann kein Minuswert sein!" & Chr(13) _
                            & "(zusätzliche Gewichte zu groß?)", _
                            "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' A negative result is not kept; the field is emptied and the results cleared so
                ' that no calculation rests on it.
                TextAufbauGew.Text = ""
                ClearErgebnis()
                TextAufbauGew.Focus()
                Exit Sub
            Else
                ' The value from before the recalculation is compared with the new text, so
                ' results are cleared only when the remaining weight actually changed. Pressing
                ' the button again with unchanged inputs keeps the results.
                If Not AufbauGewichtAlt = TextAufbauGew.Text Then
                    ' Because an empty field was taken as 0, a new result of exactly 0 after an
                    ' empty field also leaves the results untouched.
                    ClearErgebnis()
                End If

            End If

            ' Focus moves to the result field on success, so the user can adjust the value by
            ' hand.
            TextAufbauGew.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Makes the optional driver and extra weights safe for the subtraction by replacing a blank or
    ''' zero weight with 0.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        ' OrElse keeps CDbl from running on an empty string; a non-numeric entry still throws and
        ' is caught by the caller's Try.
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then
            TextFahrerGewicht.Text = Convert.ToString(0)
            ' With no weight, the lever arm X1 is set to 0 as well, so both stay consistent; a
            ' non-zero weight keeps its X1 exactly as typed.
            TextFahrerX1.Text = Convert.ToString(0)
        End If

        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then
            ' Same rule for the extra weight: a blank or zero weight also zeroes its X1 distance
            ' in TextBeschreibung1X1.
            TextBeschreibungGew1.Text = Convert.ToString(0)
            TextBeschreibung1X1.Text = Convert.ToString(0)
        End If
    End Sub
End Class
