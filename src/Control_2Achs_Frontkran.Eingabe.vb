' Checks keyboard input for the weight and distance fields of a vehicle and crane axle-load form.
' Each accepted edit to a calculation field clears the shown results through ClearErgebnis and
' ticks CheckBoxSpeichern to mark unsaved changes. The Load handler resets that flag, fills in
' today's date and attaches tooltips. The button handler computes the remaining body/payload
' weight by subtracting the entered weights from the permitted gross weight. Before it subtracts,
' ZusaetzlicheGewichteAbfragen turns empty additional-weight fields into zero so that every value
' can be converted.
Partial Public Class Control_2Achs_Frontkran
    Inherits System.Windows.Forms.UserControl

#Region "Ereignisse für Texteingaben"
    'bei allen Textboxen: es werden nur Ziffern akzeptiert, sonst MessageBox und löschen
    ' für Textboxen in Gruppe Berechnung, bei Input Werte müssen Ergebniswerte gelöscht werden und Speicherbutton aktiv
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextZulGG.KeyPress, TextLeerVA.KeyPress, TextZulHA.KeyPress, TextLeerHA.KeyPress, TextBeschreibungGew1.KeyPress, TextBeschreibungGew2.KeyPress, TextZulVA.KeyPress, TextFahrerGewicht.KeyPress, TextAufbauLaenge.KeyPress, TextKranGewicht.KeyPress, TextAufbauGew.KeyPress, TextAufbauWB.KeyPress, TextKran_A.KeyPress, TextKran_Y.KeyPress
        ' Char comparison is by code value, so only '0' to '9' and Backspace pass. A decimal
        ' separator, minus sign or space is rejected, which limits these fields to whole numbers.
        If (e.KeyChar < CChar("0") OrElse e.KeyChar > CChar("9")) AndAlso e.KeyChar <> ControlChars.Back Then '0 bis 9 oder Backspace ok
            MessageBox.Show("Ungültge Eingabe: " & CStr(e.KeyChar), "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Replacing the key with NullChar stops the rejected character from reaching the text
            ' box.
            e.KeyChar = ControlChars.NullChar
        Else
            ' Backspace also reaches this branch, so deleting a digit also invalidates the results
            ' and marks the form as changed.
            ClearErgebnis()
            CheckBoxSpeichern.Checked = True
        End If
    End Sub
    'zum Löschen einzelner Textboxeneinträge kann die ENTF-Taste benutzt werden, sie setzt den Text auf "" , CheckBoxSpeichern auf TRUE
    ' für Textboxen in Gruppe Berechnung
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextZulGG.KeyDown, TextLeerVA.KeyDown, TextZulHA.KeyDown, TextLeerHA.KeyDown, TextBeschreibungGew1.KeyDown, TextBeschreibungGew2.KeyDown, TextZulVA.KeyDown, TextFahrerGewicht.KeyDown, TextFahrerX1.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauZ.KeyDown, TextKranGewicht.KeyDown, TextAufbauWB.KeyDown, TextAufbauGew.KeyDown, TextBeschreibung2X1.KeyDown, TextBeschreibung1X1.KeyDown, TextKran_A.KeyDown, TextKran_Y.KeyDown
        ' The Delete key raises no KeyPress event, so this KeyDown handler covers it. The key is
        ' not cancelled, so the text box still deletes normally, and the results are cleared
        ' because an input has changed.
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
        End Select
    End Sub
    ' für Textboxen Überschrift, CheckBoxSpeichern auf TRUE
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextKran.KeyDown, TextFzg.KeyDown, TextKunde.KeyDown, TextDatum.KeyDown, TextBeschreibung2.KeyDown, TextBeschreibung1.KeyDown, TextFahrerBeschreibung.KeyDown, TextAufbauArt.KeyDown
        ' The header fields are not calculation inputs, so Delete only marks the form as unsaved
        ' and leaves the results as they are.
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub
    'bei X1-Textboxen -> auch Minus erlaubt
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFahrerX1.KeyPress, TextBeschreibung2X1.KeyPress, TextBeschreibung1X1.KeyPress, TextAufbauZ.KeyPress
        ' A minus sign is allowed here because, as the tooltip explains, a centre of gravity ahead
        ' of the front axle is entered as a negative distance.
        If (e.KeyChar < CChar("0") OrElse e.KeyChar > CChar("9")) AndAlso e.KeyChar <> CChar("-") AndAlso e.KeyChar <> ControlChars.Back Then '0 bis 9 oder BackSpace oder Minus ok
            MessageBox.Show("Ungültge Eingabe: " & CStr(e.KeyChar), "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            e.KeyChar = ControlChars.NullChar
        Else
            ClearErgebnis()
            CheckBoxSpeichern.Checked = True
        End If
    End Sub

#End Region

    Private Sub Control_2Achs_Frontkran_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'initialisiert, wenn Benutzersteuerelement aktiviert wird, statt alten Werten
        ' aktuelles Datum anzeigen, Focus auf Kundeneinträge setzen
        ' SpeichernCheckBox auf Unchecked
        '==============================================
        TextDatum.Text = DateTime.Today
        ' Focus goes to the customer field so that the user can start typing there straight away.
        TextKunde.Focus()
        'alles zurücksetzen
        CheckBoxSpeichern.Checked = False
        ' This hidden text state is reset together with the save checkbox, so a newly loaded
        ' control starts out as not yet calculated and unchanged.
        TextCheckedBerechnung.Text = "FALSE"
        ' ToolTip-Hinweise
        With ToolTip1
            ' vbCr splits the tooltip text into several lines.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label22, "Schwerpunktsabstand A:" & vbCr & "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Label34, "Schwerpunktsabstand A:" & vbCr & "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." & vbCr & "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." & vbCr & "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
        End With
    End Sub

    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'automatische Berechnung der verbleibenden Nutzlast/Aufbaugewicht 
        ' zuerst müssen alle Werte eingegeben sein
        '==============================================
        Dim Flag As Boolean = False 'für Messagebox, wenn Eingabe fehlt, Button-TEXT wird angehängt
        ' Each missing field appends its name to this message. Focus is set once for each missing
        ' field, so the last missing one keeps it. For example, if the gross weight and crane
        ' weight are both empty, both are listed and the crane weight field ends up focused.
        Dim Meldung As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr
        If TextZulGG.Text = "" Then Flag = True : Meldung += "Zul. Gesamtgewicht" & vbCr : TextZulGG.Focus()
        If TextLeerGG.Text = "" Then Flag = True : Meldung += "Fahrgestell Leergewicht" & vbCr : TextLeerGG.Focus()
        If TextKranGewicht.Text = "" Then Flag = True : Meldung += "Gewicht des Krans" & vbCr : TextKranGewicht.Focus()
        If Flag Then
            MessageBox.Show(Meldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Berechnung Aufbaugewicht
        Dim AufbauGewV As Double = 0
        ' The conversions below throw on text that is not a number. ZusaetzlicheGewichteAbfragen
        ' is called inside this Try, so its own conversions are covered as well.
        Try
            ' zusätzliche Gewichte in Ergebnisbox auf 0, damit die Aufbauberechnung stimmt
            ZusaetzlicheGewichteAbfragen()
            ' The old value is kept so that the results are cleared only if the computed weight
            ' actually differs from it. An empty field counts as 0.
            If TextAufbauGew.Text <> "" Then AufbauGewV = CDbl(TextAufbauGew.Text) 'für Vergleich falls neu eingegeben wurde
            ' For example, 7490 - 4200 - 1500 - 75 - 0 - 0 gives 1715. The Double result is
            ' converted to text when it is assigned.
            TextAufbauGew.Text = CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextKranGewicht.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - CDbl(TextBeschreibungGew2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        ' A negative remainder means the leftover weight cannot be shared out. The box and the
        ' results are cleared and focus returns so the user can correct the inputs.
        If CDbl(TextAufbauGew.Text) < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & vbCr & vbCr & "Gewicht kann kein Minuswert sein!" & vbCr & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        End If
        ' If the box was empty, AufbauGewV is 0, so any non-zero result clears the results. A
        ' result equal to the old value leaves them alone.
        If AufbauGewV <> CDbl(TextAufbauGew.Text) Then ClearErgebnis() 'nur wenn neu eingegeben oder gleich 0 sind...
        TextAufbauGew.Focus()
    End Sub

    ''' <summary>
    ''' Each of the three additional-weight pairs is normalised: an empty or zero weight becomes "0"
    ''' and its X1 distance is also set to "0". OrElse keeps CDbl from being called on an empty
    ''' string. A non-numeric weight throws, and the exception reaches the caller's Catch.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        ' zusätzliche Gewichte in Ergebnisbox auf 0, damit die Aufbauberechnung stimmt
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then
            TextFahrerGewicht.Text = CStr(0)
            TextFahrerX1.Text = CStr(0)
        End If
        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then
            TextBeschreibungGew1.Text = CStr(0)
            TextBeschreibung1X1.Text = CStr(0)
        End If
        If TextBeschreibungGew2.Text = "" OrElse CDbl(TextBeschreibungGew2.Text) = 0 Then
            TextBeschreibungGew2.Text = CStr(0)
            TextBeschreibung2X1.Text = CStr(0)
        End If
    End Sub

End Class
