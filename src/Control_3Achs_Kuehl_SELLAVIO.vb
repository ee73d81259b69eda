' Handles keyboard input, startup and the automatic remaining-weight calculation for an axle-load
' form that includes a cooling unit and a tail lift. KeyPress handlers filter what may be typed:
' header text fields reject only the pipe character, weight and dimension fields accept digits and
' backspace, and the X1 position fields also accept a minus sign. KeyDown handlers catch the
' Delete key, because Delete raises no KeyPress event. Each keystroke in a header field, each
' accepted keystroke in a numeric field and each Delete sets CheckBoxSpeichern. Edits to numeric
' fields also call ClearErgebnis, so earlier results are discarded once an input changes. Load
' unchecks that box after filling the date, and Button1 subtracts the known weights from the
' permitted gross weight to fill TextAufbauGew.
Partial Public Class Control_3Achs_Kuehl_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextAufbauArt As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox
    Friend WithEvents LabelZeichnungA1 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents TextKuehlGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TextKuehlGeraet As System.Windows.Forms.TextBox
    Friend WithEvents TextKuehl_A As System.Windows.Forms.TextBox
    Friend WithEvents Label149 As System.Windows.Forms.Label
    Friend WithEvents Label150 As System.Windows.Forms.Label
    Friend WithEvents Label151 As System.Windows.Forms.Label
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents Label153 As System.Windows.Forms.Label


#Region "TextBox- und Serverereignisse"


    ''' <summary>
    ''' Free-text header fields accept any character except the pipe. CheckBoxSpeichern is set
    ''' before the character is checked, so even a rejected pipe marks the form as edited. Header
    ''' edits do not call ClearErgebnis, because they feed no calculation.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextKunde.KeyPress, TextDatum.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress, TextSELLAVIO.KeyPress, TextFzg.KeyPress, TextAufbauArt.KeyPress, TextKuehlGeraet.KeyPress
        CheckBoxSpeichern.Checked = True
        Select Case e.KeyChar
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Overwrites the pipe in the event args so the typed character is discarded.
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Weight and length fields accept only digits and backspace (Chr(8)). Signs, commas, points
    ''' and spaces are rejected, so typed values stay whole non-negative numbers. Every accepted key
    ''' clears the results, because the old results no longer match the inputs.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextSELLAVIOGewicht.KeyPress, TextBeschreibungGew1.KeyPress, TextAufbauGew.KeyPress, TextKuehlGewicht.KeyPress, TextKuehl_A.KeyPress, TextFahrerGewicht.KeyPress, TextZulVA.KeyPress, TextLeerVA.KeyPress, TextZulHA2.KeyPress, TextZulHA.KeyPress, TextLeerHA.KeyPress, TextAufbauWB2.KeyPress, TextAufbauWB.KeyPress, TextAufbauLaenge.KeyPress, TextSELLAVIO_A.KeyPress, TextSELLAVIO_Y.KeyPress, TextZulGG.KeyPress
        Select Case e.KeyChar
            Case "0" To "9", Chr(8)
                Call ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Delete produces no KeyPress, so it would bypass the handlers above. This KeyDown handler
    ''' keeps the results cleared and the save flag set when characters are deleted. The list also
    ''' covers the three X1 position boxes.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextKuehlGewicht.KeyDown, TextKuehl_A.KeyDown, TextSELLAVIOGewicht.KeyDown, TextBeschreibungGew1.KeyDown, TextAufbauGew.KeyDown, TextFahrerGewicht.KeyDown, TextZulVA.KeyDown, TextLeerVA.KeyDown, TextZulHA2.KeyDown, TextZulHA.KeyDown, TextLeerHA.KeyDown, TextAufbauWB2.KeyDown, TextAufbauWB.KeyDown, TextAufbauLaenge.KeyDown, TextSELLAVIO_A.KeyDown, TextSELLAVIO_Y.KeyDown, TextAufbauZ.KeyDown, TextZulGG.KeyDown, TextFahrerX1.KeyDown, TextBeschreibung1X1.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                Call ClearErgebnis()
        End Select
    End Sub

    ''' <summary>
    ''' Delete in a header field only marks the form as edited. The results stay, since header text
    ''' is not used in the calculation.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextKunde.KeyDown, TextDatum.KeyDown, TextBeschreibung1.KeyDown, TextFahrerBeschreibung.KeyDown, TextSELLAVIO.KeyDown, TextFzg.KeyDown, TextAufbauArt.KeyDown, TextKuehlGeraet.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' The X1 boxes also allow a minus sign. Per the tooltip, a centre of gravity ahead of the
    ''' front axle is entered as a negative distance. The minus is accepted at any position in the
    ''' text, not only as the first character.
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauZ.KeyPress, TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress
        Select Case e.KeyChar
            Case "0" To "9", Chr(8), "-"
                Call ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Filling TextDatum happens before CheckBoxSpeichern is reset. A freshly loaded form therefore
    ''' starts unchecked, even though the date field already holds text.
    ''' </summary>
    Private Sub Control_3Achs_Kuehl_SELLAVIO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextDatum.Text = DateTime.Today
        TextKunde.Focus()
        CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"

        ' Chr(13) breaks each tooltip into lines. The same text goes on a label and its matching
        ' input or button, so hovering over either one shows the explanation.
        With ToolTip1
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) & _
                "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
                "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) & _
                "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
                "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) & _
                "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) & _
                "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) & _
                "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label134, "Schwerpunktsabstand A2:" & Chr(13) & _
                "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label144, "Schwerpunktsabstand A2:" & Chr(13) & _
                "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label44, "Schwerpunktsabstand A1:" & Chr(13) & _
                "Abstand von Stirnwand bis Schwerpunkt Kühlgerät")
            .SetToolTip(Label149, "Schwerpunktsabstand A1:" & Chr(13) & _
                "Abstand von Stirnwand bis Schwerpunkt Kühlgerät")
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & _
                "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) & _
                "Gewicht Kühlgerät und Gewicht Ladebordwand." & Chr(13) & _
                "Kann mit Button automatisch berechnet werden" & Chr(13) & _
                "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & _
                "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) & _
                "Gewicht Kühlgerät und Gewicht Ladebordwand." & Chr(13) & _
                "Kann mit Button automatisch berechnet werden" & Chr(13) & _
                "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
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

    ''' <summary>
    ''' Fills TextAufbauGew with the permitted gross weight minus the chassis empty weight, the
    ''' driver weight, the additional weight, the tail-lift weight and the cooling-unit weight.
    ''' Example: 7490 − 3500 − 75 − 0 − 400 − 350 = 3165.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Fehler As Boolean = False
        Dim Meldung As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' Each Select Case True acts as an independent If, so every missing field is added to the
        ' message. Focus is set at each step, so it ends on the last missing field in this order.
        ' Example: if TextZulGG and TextSELLAVIOGewicht are both empty, both are listed and focus
        ' lands on TextSELLAVIOGewicht.
        Select Case True
            Case TextZulGG.Text = ""
                Fehler = True
                Meldung &= "Zul. Gesamtgewicht" & vbCr
                TextZulGG.Focus()
        End Select
        Select Case True
            Case TextLeerGG.Text = ""
                Fehler = True
                Meldung &= "Fahrgestell Leergewicht" & vbCr
                TextLeerGG.Focus()
        End Select
        Select Case True
            Case TextKuehlGewicht.Text = ""
                Fehler = True
                Meldung &= "Gewicht Kühlgerät" & vbCr
                TextKuehlGewicht.Focus()
        End Select
        Select Case True
            Case TextSELLAVIOGewicht.Text = ""
                Fehler = True
                Meldung &= "Gewicht Ladebordwand" & vbCr
                TextSELLAVIOGewicht.Focus()
        End Select
        If Fehler = True Then
            MessageBox.Show(Meldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim Gewicht As Double = 0
        Try
            ' Driver and additional weights may be left empty; they are normalised to 0 first. An
            ' empty string would otherwise throw InvalidCastException in the subtraction below.
            Call ZusaetzlicheGewichteAbfragen()
            ' Remembers the previous value (empty counts as 0), so the results are cleared only
            ' when the calculated value actually changes.
            If TextAufbauGew.Text <> "" Then Gewicht = TextAufbauGew.Text
            ' String operands are converted to Double by late binding. Non-numeric text raises
            ' InvalidCastException and a huge value raises OverflowException. Both are caught
            ' below.
            TextAufbauGew.Text = TextZulGG.Text - TextLeerGG.Text - TextFahrerGewicht.Text - TextBeschreibungGew1.Text - TextSELLAVIOGewicht.Text - TextKuehlGewicht.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try


        ' A negative remainder means the other weights exceed the permitted gross weight. The
        ' field is emptied and the results are cleared so the negative value cannot be used.
        If TextAufbauGew.Text < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) _
                            & "Gewicht kann kein Minuswert sein!" & Chr(13) & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
        Else
            ' Example: the field held 3165 and the recalculation gives 3165 again, so the existing
            ' results are kept. If the field was empty and the result is 0, nothing is cleared
            ' either.
            If Gewicht <> TextAufbauGew.Text Then
                ClearErgebnis()
            End If
            TextAufbauGew.Focus()
        End If
    End Sub

    ''' <summary>
    ''' An empty or zero weight is set to 0 and its X1 distance is also set to 0, so a weightless
    ''' entry carries no lever arm. OrElse skips the numeric comparison for empty text, which would
    ''' throw. Non-numeric text still throws here, and the caller's Try catches it.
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
    End Sub

#End Region
End Class
