' Handles input for a user control that works out the weight left for the body or payload on a
' two-axle vehicle and the values that follow from it. A key filter on selected distance and
' weight boxes allows only digits, Backspace and minus. Every accepted key calls ClearErgebnis and
' checks CheckBoxSpeichern, so stale results are dropped and the change is flagged. The Load
' handler fills in today's date, resets the flag fields and attaches tooltips. The button computes
' permissible gross weight minus empty weight, the unit weight and three extra weights, after
' ZusaetzlicheGewichteAbfragen has turned blank extra weights into zeros.
Imports System.Math

Partial Public Class Control_2Achs_Kuehl
    Inherits System.Windows.Forms.UserControl

#Region "== Textboxeingaben überprüfen =="

    'prüft die Eingabe ob nur Zahlen oder löschen (Backspace) eingegeben wurden
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung2X1.KeyPress, _
    TextBeschreibung1X1.KeyPress, TextFahrerX1.KeyPress, TextAufbauZ.KeyPress

        ' Minus is accepted so that a centre of gravity ahead of the front axle can be entered as
        ' a negative distance, as the tooltips ask.
        Select Case e.KeyChar
            Case "0" To "9", ChrW(Keys.Back), "-"
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Assigning Nothing turns the key into the null character, so the rejected
                ' character is not inserted into the box.
                e.KeyChar = Nothing
        End Select

    End Sub

#End Region

#Region "Steuerelement - LOAD/SAVE"

    Private Sub Control_2Achs_Kuehl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The Date is converted implicitly to text in the current culture's format.
        TextDatum.Text = DateTime.Today

        TextKunde.Focus()
        ' The control starts in the unchecked state, and TextCheckedBerechnung is set to the text
        ' FALSE.
        CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"

        With ToolTip1

            ' The same tooltip text is attached to each label and to its matching input, so
            ' hovering over either one shows the help.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & vbCr & _
                                "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                                "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & vbCr & _
                                "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                                "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & vbCr & _
                                "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                                "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Label37, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(Label22, "Schwerpunktsabstand A:" & vbCr & _
                                "Abstand von der Stirnwand bis zum Schwerpunkt des Kühlgerätes")
            .SetToolTip(Label34, "Schwerpunktsabstand A:" & vbCr & _
                                "Abstand von der Stirnwand bis zum Schwerpunkt des Kühlgerätes")


            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & _
                                "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kühlgerät." & vbCr & _
                                "Kann mit Button automatisch berechnet werden" & vbCr & _
                                "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & _
                                "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kühlgerät." & vbCr & _
                                "Kann mit Button automatisch berechnet werden" & vbCr & _
                                "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")

        End With
    End Sub

#End Region

    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The flag collects every missing required field into one message. Each check moves focus,
        ' so the last missing field in check order keeps it; if both LeerGG and KuehlGewicht are
        ' empty, focus ends on KuehlGewicht.
        Dim boolEingabe As Boolean = False
        Dim meldung = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        If TextZulGG.Text = "" Then

            boolEingabe = True
            meldung = meldung & "Zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()

        End If

        If TextLeerGG.Text = "" Then

            boolEingabe = True
            meldung = meldung & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()

        End If

        If TextKuehlGewicht.Text = "" Then

            boolEingabe = True
            meldung = meldung & "Gewicht des Kühlgerätes" & vbCr
            TextKuehlGewicht.Focus()

        End If

        If boolEingabe = True Then
            MessageBox.Show(meldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim _AufVorher As Double = 0
        Try
            ' Blank extra weights must become 0 first, because CDbl on an empty string throws
            ' InvalidCastException.
            Call ZusaetzlicheGewichteAbfragen()

            If TextAufbauGew.Text <> "" Then
                ' Keeps the previous result so the code can tell later whether it changed;
                ' non-numeric old text throws here and is caught below.
                _AufVorher = TextAufbauGew.Text()
            End If

            ' Example: 7490 - 3200 - 650 - 75 - 0 - 0 gives 3565.
            TextAufbauGew.Text = CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextKuehlGewicht.Text) - CDbl(TextFahrerGewicht.Text) _
                              - CDbl(TextBeschreibungGew1.Text) - CDbl(TextBeschreibungGew2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' Only cast and overflow errors are caught here; any other exception propagates to the
            ' caller.
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' A negative remainder means the deductions are larger than the gross weight, so the field
        ' and the results are cleared.
        If CDbl(TextAufbauGew.Text) < 0 Then

            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & vbCr & vbCr & "Gewicht kann kein Minuswert sein!" & vbCr & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)

            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub

        End If

        ' Results are cleared only when the value actually changed. An empty box before the click
        ' counts as 0, so any non-zero result clears them.
        If _AufVorher <> CDbl(TextAufbauGew.Text) Then

            ClearErgebnis()

        End If

        TextAufbauGew.Focus()

    End Sub

    ''' <summary>
    ''' For each of the three extra weights, a blank or zero weight sets both the weight and its X1
    ''' distance to 0. OrElse stops CDbl from ever seeing an empty string, but other non-numeric
    ''' text still throws to the caller's Catch.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()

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
