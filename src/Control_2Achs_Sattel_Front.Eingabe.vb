' Handles input for a user control that works out the weight left over for the fifth-wheel load
' (Sattellast) from weight and distance text boxes. Key handlers watch edits to the input fields:
' they check CheckBoxSpeichern, and for fields used in the calculation they also call
' ClearErgebnis. Button1 checks the required weights, fills empty optional weights with zero
' through ZusaetzlicheGewichteAbfragen, and then writes the remaining weight into TextAufbauGew.
' Load sets the start state and the explanatory tooltips.
Partial Public Class Control_2Achs_Sattel_Front
    Inherits System.Windows.Forms.UserControl


    Private Sub EntfTasteBehandeln(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextLeerHA.KeyDown, TextZulGG.KeyDown, _
    TextFahrerGewicht.KeyDown, TextAufbauZ.KeyDown, TextAufbauLaenge.KeyDown, TextBeschreibungGew2.KeyDown, TextFahrerX1.KeyDown, TextBeschreibung1X1.KeyDown, _
    TextBeschreibung2X1.KeyDown, TextLeerVA.KeyDown, TextKran_A.KeyDown, TextKran_Y.KeyDown, TextKranGewicht.KeyDown, TextBeschreibungGew1.KeyDown, TextAufbauGew.KeyDown, _
    TextZulHA.KeyDown, TextZulVA.KeyDown, TextAufbauWB.KeyDown

        ' Delete in a weight or distance field marks the form as changed and calls ClearErgebnis,
        ' the same as a typed character in the distance fields.
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
        End Select
    End Sub

    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextFzg.KeyDown, _
    TextKunde.KeyDown, TextKran.KeyDown, TextBeschreibung1.KeyDown, TextBeschreibung2.KeyDown, TextAufbauArt.KeyDown, TextFahrerBeschreibung.KeyDown, TextDatum.KeyDown
        ' These header and description fields are not used in the weight arithmetic, so Delete
        ' only marks the form as changed and leaves the results alone.
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauLaenge.KeyPress, _
     TextAufbauZ.KeyPress, TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress, TextBeschreibung2X1.KeyPress
        ' Only digits, minus and Backspace pass, so these distance fields take whole numbers only,
        ' and a decimal separator is rejected. The minus sign allows a centre of gravity ahead of
        ' the front axle, as the X1 tooltip describes.
        Select Case e.KeyChar
            Case "0"c To "9"c, "-"c, ControlChars.Back
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Replacing the rejected character with Chr(0) keeps it out of the text box.
                e.KeyChar = Chr(0)
        End Select
    End Sub

    '############################ UserControl_Load ############################
    Private Sub Control_2Achs_Sattel_Front_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CStr formats today's date in the current culture's short date format.
        TextDatum.Text = CStr(Date.Today)
        TextKunde.Focus()
        ' The form starts as unchanged, and the text box flag starts as "FALSE".
        CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"
        With ToolTip1
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                                 "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                                 "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                                 "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label22, "Schwerpunktsabstand A:" & vbCr & "Abstand von Ende Kran bis Schwerpunkt Kran")
            .SetToolTip(Label34, "Schwerpunktsabstand A:" & vbCr & "Abstand von Ende Kran bis Schwerpunkt Kran")
            .SetToolTip(Label21, "Verbleibendes Gewicht für Sattellast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." & vbCr & _
                        "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden.")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Sattellast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." & vbCr & _
                                 "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden.")
        End With
    End Sub

    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Fehler As Boolean = False
        Dim AufbauGew As Double = 0

        Dim meldung As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr
        ' All missing fields are gathered into one message. Each Focus call replaces the one
        ' before, so if both ZulGG and KranGewicht are empty, both are listed and focus ends on
        ' KranGewicht.
        If TextZulGG.Text = "" Then : Fehler = True : meldung = meldung & "Zul. Gesamtgewicht" & vbCr : TextZulGG.Focus() : End If
        If TextLeerGG.Text = "" Then : Fehler = True : meldung = meldung & "Fahrgestell Leergewicht" & vbCr : TextLeerGG.Focus() : End If
        If TextKranGewicht.Text = "" Then : Fehler = True : meldung = meldung & "Gewicht des Krans" & vbCr : TextKranGewicht.Focus() : End If
        If Fehler Then : MessageBox.Show(meldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error) : Exit Sub : End If

        Try
            ' This runs inside the Try, so non-numeric text in an optional weight field raises
            ' InvalidCastException from its CDbl and is reported by the Catch below.
            ZusaetzlicheGewichteAbfragen()

            ' The old value is kept so the results are only cleared when the new value differs. An
            ' empty field counts as 0.
            If TextAufbauGew.Text <> "" Then : AufbauGew = CDbl(TextAufbauGew.Text) : End If 'alten Wert zwischenspeichern

            ' For example, 18000 − 7000 − 1500 − 75 − 0 − 0 gives 9425. The Double is turned into
            ' text when it is assigned.
            TextAufbauGew.Text = CDbl(TextZulGG.Text) _
            - CDbl(TextLeerGG.Text) _
            - CDbl(TextKranGewicht.Text) _
            - CDbl(TextFahrerGewicht.Text) _
            - CDbl(TextBeschreibungGew1.Text) _
            - CDbl(TextBeschreibungGew2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' A negative remainder means the deductions are larger than the permitted total weight.
        ' The field is emptied and the results are cleared, so no invalid load is kept.
        If CDbl(TextAufbauGew.Text) < 0 Then
            MessageBox.Show("Sattellast: " & TextAufbauGew.Text & " kg" & vbCr & vbCr & "Gewicht kann kein Minuswert sein!" & vbCr & _
            "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        End If
        ' If the recomputed value equals the old one, for example 9425 again, the existing results
        ' stay in place.
        If AufbauGew <> CDbl(TextAufbauGew.Text) Then ClearErgebnis()
        TextAufbauGew.Focus()
    End Sub

    Private Sub ZusaetzlicheGewichteAbfragen()
        ' OrElse keeps CDbl from running on an empty string. A missing or zero weight has its X1
        ' distance set to 0 as well, so it contributes nothing, and later CDbl calls on these
        ' fields find "0" instead of empty text.
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then : TextFahrerGewicht.Text = CStr(0) : TextFahrerX1.Text = CStr(0) : End If
        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then : TextBeschreibungGew1.Text = CStr(0) : TextBeschreibung1X1.Text = CStr(0) : End If
        If TextBeschreibungGew2.Text = "" OrElse CDbl(TextBeschreibungGew2.Text) = 0 Then : TextBeschreibungGew2.Text = CStr(0) : TextBeschreibung2X1.Text = CStr(0) : End If
    End Sub

End Class
