Partial Public Class Control_2Achs_Front_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' WithEvents on these control fields lets the Handles clauses further down attach the shared
    ''' key handlers to them by name.
    ''' </summary>
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIOGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerX1 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button

    Friend WithEvents LabelZeichnungY As System.Windows.Forms.Label
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents TextKran_Y As System.Windows.Forms.TextBox
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label

#Region " TextBox Event-Handler"
    ' TextBox Ereignisse bei der Überschrifts-Eingabe
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TextKunde.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress, TextDatum.KeyPress, TextFzg.KeyPress, TextKran.KeyPress, TextSELLAVIO.KeyPress, TextAufbauArt.KeyPress
        ' Any keystroke in a heading field marks the form as having unsaved changes, even a
        ' character that is then rejected below.
        CheckBoxSpeichern.Checked = True
        Select Case e.KeyChar
            ' The pipe is the only character refused in free-text fields; every other character
            ' passes through unchanged.
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Replacing the key character with Chr(0) stops the pipe from being inserted into
                ' the text box.
                e.KeyChar = Chr(0)
        End Select
    End Sub

    ' TextBox Ereignisse bei der Zahlen-Eingabe
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TextAufbauGew.KeyPress, TextKranGewicht.KeyPress, TextFahrerGewicht.KeyPress, TextBeschreibungGew1.KeyPress, TextZulGG.KeyPress, TextKran_A.KeyPress, TextSELLAVIOGewicht.KeyPress, TextSELLAVIO_A.KeyPress, TextLeerVA.KeyPress, TextLeerHA.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauWB.KeyPress, TextZulHA.KeyPress, TextZulVA.KeyPress, TextKran_Y.KeyPress
        Select Case e.KeyChar
            ' Only digits and Backspace (Chr(8)) are accepted, so these weight and length fields
            ' can hold only non-negative whole numbers typed from the keyboard; a decimal
            ' separator or minus sign is rejected.
            Case "0" To "9", Chr(8)
                ' A changed input makes any earlier result stale, so the result is cleared before
                ' the new character lands.
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub

    ' TextBox Ereignisse bei der Entf-Taste
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles TextKranGewicht.KeyDown, TextAufbauGew.KeyDown, TextFahrerGewicht.KeyDown, TextBeschreibungGew1.KeyDown, TextFahrerX1.KeyDown, TextBeschreibung1X1.KeyDown, TextZulGG.KeyDown, TextSELLAVIOGewicht.KeyDown, TextKran_A.KeyDown, TextSELLAVIO_A.KeyDown, TextLeerVA.KeyDown, TextLeerHA.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauWB.KeyDown, TextZulHA.KeyDown, TextZulVA.KeyDown, TextAufbauZ.KeyDown, TextKran_Y.KeyDown
        ' Delete produces no KeyPress character, so it is caught here on KeyDown to give the same
        ' stale-result and unsaved-change handling as typed digits.
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
        End Select
    End Sub

    ' TextBox Ereignisse bei der Entf-Taste
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
    Handles TextKunde.KeyDown, TextBeschreibung1.KeyDown, TextFahrerBeschreibung.KeyDown, TextDatum.KeyDown, TextFzg.KeyDown, TextKran.KeyDown, TextSELLAVIO.KeyDown, TextAufbauArt.KeyDown
        ' Heading fields carry no calculation input, so Delete here only marks unsaved changes and
        ' leaves the result alone.
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    ' TextBox Ereignisse bei der X1-Eingabe
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
    Handles TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress, TextAufbauZ.KeyPress
        Select Case e.KeyChar
            ' The centre-of-gravity distances also accept a minus sign, because a centre of
            ' gravity ahead of the front axle is entered as a negative value.
            Case "0" To "9", Chr(8), "-"
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub
#End Region

#Region " Ready2Start "
    Private Sub Control_2Achs_Front_Unterfalt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Assigning the Date from Today to Text converts it to a string in the current culture's
        ' date format.
        TextDatum.Text = Today    ' aktuelles Datum
        TextKunde.Focus()         ' Fokus auf 1. Textbox
        ' The form starts unmodified; the key handlers set this box back to True on the first
        ' edit.
        CheckBoxSpeichern.Checked = False  ' Checkbox Speichern Deaktivieren
        ' The result state is kept as the string "FALSE" in a text box rather than as a Boolean.
        TextCheckedBerechnung.Text = "FALSE" ' Berechnung ist nicht durchgeführt

        ' Chr(13) inside each tooltip text breaks it onto separate lines.
        With ToolTip1
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label22, "Schwerpunktsabstand A2:" & Chr(13) & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label34, "Schwerpunktsabstand A2:" & Chr(13) & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label141, "Schwerpunktsabstand A1:" & Chr(13) & "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Label143, "Schwerpunktsabstand A1:" & Chr(13) & "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & _
            "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) & _
            "Gewicht Kran und Gewicht Ladebordwand." & Chr(13) & _
            "Kann mit Button automatisch berechnet werden" & Chr(13) & _
            "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & _
            "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) & _
            "Gewicht Kran und Gewicht Ladebordwand." & Chr(13) & _
            "Kann mit Button automatisch berechnet werden" & Chr(13) & _
            "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Computes the weight left for body and payload from the permitted gross weight, then reports
    ''' a negative result instead of keeping it.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fehler As Boolean = False
        ' Each missing field appends its own line to this message, so the user sees every gap at
        ' once.
        Dim meldung As String = "Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13)

        ' Fehlerabfrage
        If TextZulGG.Text = "" Then
            fehler = True
            meldung = meldung & "Zul. Gesamtgewicht" & Chr(13)
            ' Focus moves at each failed check, so it finally rests on the last missing field in
            ' check order; if only TextZulGG and TextSELLAVIOGewicht are empty, both are listed
            ' and focus ends on TextSELLAVIOGewicht.
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            fehler = True
            meldung = meldung & "Fahrgestell Leergewicht" & Chr(13)
            TextLeerGG.Focus()
        End If
        If TextKranGewicht.Text = "" Then
            fehler = True
            meldung = meldung & "Gewicht des Krans" & Chr(13)
            TextKranGewicht.Focus()
        End If
        If TextSELLAVIOGewicht.Text = "" Then
            fehler = True
            meldung = meldung & "Gewicht Ladebordwand" & Chr(13)
            TextSELLAVIOGewicht.Focus()
        End If

        ' Nothing is computed while any required field is empty.
        If fehler Then
            ' Fehlermeldung ausgeben
            MessageBox.Show(meldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The previous body weight is kept so the result is cleared only when the computed
            ' value actually differs; an empty field counts as 0.
            Dim altesGew As Double = 0
            ' With 7490 permitted, 4200 unladen, 650 tail lift, 150 driver, 0 extra and 1200
            ' crane, the body weight becomes 7490 - 4200 - 650 - 150 - 0 - 1200 = 1290.
            Try
                ' This must run before the subtraction, because it turns empty additional-weight
                ' fields into "0" that CDbl can convert.
                ZusaetzlicheGewichteAbfragen()  ' Abfrage ob zusätzliche Gewichte belegt sind
                If TextAufbauGew.Text <> "" Then altesGew = CDbl(TextAufbauGew.Text)

                ' Gewichtsberechnung
                TextAufbauGew.Text = CStr(CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextSELLAVIOGewicht.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - CDbl(TextKranGewicht.Text))
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                ' CDbl on a non-numeric string raises InvalidCastException; the method then leaves
                ' without changing the body weight, though the additional-weight fields may
                ' already have been set to 0.
                MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' Required weights larger than the permitted gross weight give a negative remainder;
            ' for example, 5000 permitted against 5200 of fixed weights yields -200 and this
            ' error.
            If CDbl(TextAufbauGew.Text) < 0 Then
                MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) & _
                 "Gewicht kann kein Minuswert sein!" & Chr(13) & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", _
                 MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The negative value is discarded so it cannot feed a later calculation.
                TextAufbauGew.Text = ""  'Feld zurücksetzen
                ClearErgebnis()          'Chart löschen
                TextAufbauGew.Focus()
            Else
                ' Pressing the button again with unchanged inputs gives the same value, for
                ' example 1290 again, and then the existing result stays.
                If altesGew <> CDbl(TextAufbauGew.Text) Then ClearErgebnis()
                TextAufbauGew.Focus()
            End If
        End If
    End Sub

    ' Abfrage ob zusätzliche Gewichte belegt sind
    Private Sub ZusaetzlicheGewichteAbfragen()
        ' OrElse skips CDbl when the field is empty; a non-empty, non-numeric value throws here
        ' and is caught by the caller's Try block.
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then
            ' A weight of zero makes its position irrelevant, so the matching X1 distance is reset
            ' to 0 along with the weight.
            TextFahrerGewicht.Text = CStr(0)  ' Fahrergewicht
            TextFahrerX1.Text = CStr(0)       ' Schwerpunktsabstand X1
        End If

        ' The second additional weight follows the same rule: when it is empty or zero, both its
        ' weight and its X1 distance become 0.
        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then
            TextBeschreibungGew1.Text = CStr(0)      ' Beschreibung1 Gewicht
            TextBeschreibung1X1.Text = CStr(0)       ' Beschreibung1 X1
        End If
    End Sub
End Class
