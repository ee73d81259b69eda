' Holds the input-side logic of a user control for a two-axle vehicle's axle-load calculation: on
' load it resets the entry fields and attaches explanatory tooltips, and Button1 derives the
' weight left for body and payload from the entered weights. The button handler first checks that
' the two base weights are present, then calls ZusaetzlicheGewichteAbfragen to turn empty optional
' weights into 0 before subtracting. All arithmetic works on the TextBox strings directly, relying
' on Visual Basic's implicit string-to-Double conversion, so text that cannot be converted raises
' the exceptions the handler catches. ClearErgebnis is called whenever the body weight is rejected
' or changes, so that results from older inputs are discarded.
Partial Public Class Control_2Achs_Normal
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Puts the control into a fresh state whenever it loads; the calculation flag is kept as the
    ''' text "FALSE" in a TextBox rather than as a Boolean.
    ''' </summary>
    Private Sub Control_2Achs_Normal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextDatum.Text = Date.Today
        TextKunde.Focus()
        CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"

        ' The four X1 distance labels share the same hint, which tells users to enter a negative
        ' value when a centre of gravity lies ahead of the front axle.
        With ToolTip1

            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & vbCr & _
                        "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & vbCr & _
                        "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & vbCr & _
                        "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label43, "Schwerpunktsabstand X1:" & vbCr & _
                        "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Label37, "Zusätzliche Gewichte:" & vbCr & _
                        "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & vbCr & _
                        "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & vbCr & _
                        "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & vbCr & _
                        "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung3, "Zusätzliche Gewichte:" & vbCr & _
                        "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            ' The same hint is set on both the label and Button1 because the remaining weight can
            ' either be calculated by the button or typed in by hand.
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & _
                        "Zul. Gesamtgewicht MINUS Leergewicht und zusätzliche Gewichte." & vbCr & _
                        "Kann mit Button automatisch berechnet werden" & vbCr & _
                        "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & _
                        "Zul. Gesamtgewicht MINUS Leergewicht und zusätzliche Gewichte." & vbCr & _
                        "Kann mit Button automatisch berechnet werden" & vbCr & _
                        "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
        End With
    End Sub

    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The case where both fields are empty is checked first so that a single message lists
        ' both; focus then goes to the first missing field. Only truly empty text is caught here,
        ' and non-numeric text is left to the conversion Catch below.
        If TextZulGG.Text = "" And TextLeerGG.Text = "" Then
            MessageBox.Show("Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr & _
                            "zulässiges Gesamtgewicht" & vbCr & _
                            "Fahrgestell Leergewicht", "AXLE-LOAD 2.0 - fehlende Werte", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
            Exit Sub

        ElseIf TextZulGG.Text = "" Then
            MessageBox.Show("Es fehlt noch folgender Wert für die Berechnung:" & vbCr & vbCr & _
                            "zulässiges Gesamtgewicht", "AXLE-LOAD 2.0 - fehlender Wert", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
            Exit Sub

        ElseIf TextLeerGG.Text = "" Then
            MessageBox.Show("Es fehlt noch folgender Wert für die Berechnung:" & vbCr & vbCr & _
                            "Fahrgestell Leergewicht", "AXLE-LOAD 2.0 - fehlender Wert", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextLeerGG.Focus()
            Exit Sub

        End If

        Dim ZwErgebnisAufbauGewicht As Double = 0
        Try
            ' This must run before the subtraction, because converting an empty string to Double
            ' would throw; after the call, each optional weight field holds at least 0.
            Call ZusaetzlicheGewichteAbfragen()

            ' Keeps the old value so results are cleared only when the body weight really changes. The
            ' text is converted to Double here, so non-numeric input throws.
            If TextAufbauGew.Text <> "" Then ZwErgebnisAufbauGewicht = TextAufbauGew.Text

            ' Each operand is converted from text to Double. For example, 3500 - 2000 - 75 - 0 - 0
            ' - 0 gives 1425, which is written back as text.
            TextAufbauGew.Text = TextZulGG.Text - TextLeerGG.Text - _
                TextFahrerGewicht.Text - TextBeschreibungGew1.Text - TextBeschreibungGew2.Text - _
                TextBeschreibungGew3.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' With a total permitted weight of 2000, an empty weight of 1800 and a driver weight of
        ' 300, the result is -100, so the field is emptied and the results are cleared.
        If TextAufbauGew.Text < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & vbCr & vbCr & _
                            "Gewicht kann kein Minuswert sein!" & vbCr & _
                            "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            Call ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        End If

        ' Pressing the button again with unchanged inputs keeps the existing results. If the field
        ' was empty before, the old value is 0, so any nonzero result clears them.
        If ZwErgebnisAufbauGewicht <> TextAufbauGew.Text Then Call ClearErgebnis()

        TextAufbauGew.Focus()

    End Sub

    ''' <summary>
    ''' Turns an empty additional weight, or one that converts to zero, into 0 and also zeroes its
    ''' X1 distance, so an unused weight carries no leftover position. OrElse tests for empty text
    ''' before the numeric comparison, which would throw on "". Non-numeric text still throws
    ''' InvalidCastException, and the caller's Catch handles it.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        If TextFahrerGewicht.Text = "" OrElse TextFahrerGewicht.Text = 0 Then
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0
        End If
        If TextBeschreibungGew1.Text = "" OrElse TextBeschreibungGew1.Text = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        End If
        If TextBeschreibungGew2.Text = "" OrElse TextBeschreibungGew2.Text = 0 Then
            TextBeschreibungGew2.Text = 0
            TextBeschreibung2X1.Text = 0
        End If
        If TextBeschreibungGew3.Text = "" OrElse TextBeschreibungGew3.Text = 0 Then
            TextBeschreibungGew3.Text = 0
            TextBeschreibung3X1.Text = 0
        End If
    End Sub

End Class
