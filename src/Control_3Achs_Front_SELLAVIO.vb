' A user control that checks keyboard input on an axle-load form, fills in tooltips on load, and
' works out the weight left for body and payload. KeyPress handlers filter keys by field group:
' free-text fields reject "|", weight and length fields take only digits and backspace, and the X1
' fields also take a minus sign. Every accepted edit sets CheckBoxSpeichern, and any edit to a
' numeric field also calls ClearErgebnis, so stale results are dropped. KeyDown handlers cover the
' Delete key, which never raises KeyPress. Button1 runs ZusaetzlicheGewichteAbfragen first, so
' blank additional weights become 0 before the subtraction reads them.
Partial Public Class Control_3Achs_Front_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextBeschreibung1X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerX1 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextAufbauGew As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew1 As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerGewicht As System.Windows.Forms.TextBox
    Friend WithEvents TextLeerGG As System.Windows.Forms.TextBox
    Friend WithEvents TextZulGG As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungY2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungA2 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIO_Y As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIOGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label149 As System.Windows.Forms.Label
    Friend WithEvents Label150 As System.Windows.Forms.Label
    Friend WithEvents Label151 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIO As System.Windows.Forms.TextBox
    Friend WithEvents TextSELLAVIO_A As System.Windows.Forms.TextBox
    Friend WithEvents Label152 As System.Windows.Forms.Label
    Friend WithEvents Label153 As System.Windows.Forms.Label
    Friend WithEvents Label154 As System.Windows.Forms.Label
    Friend WithEvents Label155 As System.Windows.Forms.Label
    Friend WithEvents Label156 As System.Windows.Forms.Label

    ''' <summary>
    ''' CheckBoxSpeichern is set before the key is checked, so even a rejected "|" marks the form as
    ''' changed. Every other character is accepted in these description fields, and they never call
    ''' ClearErgebnis.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextKunde.KeyPress, TextDatum.KeyPress, TextFahrerBeschreibung.KeyPress, TextBeschreibung1.KeyPress, TextAufbauArt.KeyPress, TextFzg.KeyPress, TextKran.KeyPress, TextSELLAVIO.KeyPress

        CheckBoxSpeichern.Checked = True

        Select Case e.KeyChar
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Setting KeyChar to the null character cancels the keystroke, so the text box
                ' does not insert the rejected "|".
                e.KeyChar = ChrW(0)
        End Select
    End Sub
    ''' <summary>
    ''' Only the digits 0 to 9 and backspace (ChrW(8)) get through, so these fields can hold only
    ''' non-negative whole numbers typed from the keyboard. An accepted key clears the results,
    ''' because any change here makes the last calculation invalid.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextZulVA.KeyPress, TextZulHA.KeyPress, TextZulHA2.KeyPress, TextLeerVA.KeyPress, TextLeerHA.KeyPress, TextKranGewicht.KeyPress, TextKran_Y.KeyPress, TextKran_A.KeyPress, TextAufbauWB2.KeyPress, TextAufbauWB.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauGew.KeyPress, TextZulGG.KeyPress, TextBeschreibungGew1.KeyPress, TextFahrerGewicht.KeyPress, TextSELLAVIO_Y.KeyPress, TextSELLAVIOGewicht.KeyPress, TextSELLAVIO_A.KeyPress 'Neue Methode, Zahleneingabe überprüfen
        Select Case e.KeyChar
            Case "0"c To "9"c, ChrW(8)
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ChrW(0)
        End Select
    End Sub
    ''' <summary>
    ''' Delete changes the text but raises no KeyPress, so the KeyPress filters never see it. This
    ''' KeyDown handler covers all numeric fields, including the X1 fields and TextAufbauZ, and does
    ''' the same as an accepted KeyPress: it marks the form changed and clears the results.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextZulVA.KeyDown, TextZulHA.KeyDown, TextZulHA2.KeyDown, TextLeerVA.KeyDown, TextLeerHA.KeyDown, TextKranGewicht.KeyDown, TextKran_Y.KeyDown, TextKran_A.KeyDown, TextBeschreibung1X1.KeyDown, TextFahrerX1.KeyDown, TextAufbauWB2.KeyDown, TextAufbauWB.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauGew.KeyDown, TextZulGG.KeyDown, TextBeschreibungGew1.KeyDown, TextFahrerGewicht.KeyDown, TextAufbauZ.KeyDown, TextSELLAVIO_Y.KeyDown, TextSELLAVIOGewicht.KeyDown, TextSELLAVIO_A.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
        End Select
    End Sub
    ''' <summary>
    ''' The free-text fields do not feed the calculation, so Delete here only marks the form changed
    ''' and leaves the results in place.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As KeyEventArgs) Handles TextKunde.KeyDown, TextDatum.KeyDown, TextFahrerBeschreibung.KeyDown, TextBeschreibung1.KeyDown, TextAufbauArt.KeyDown, TextFzg.KeyDown, TextKran.KeyDown, TextSELLAVIO.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' These distance fields also accept "-", because a centre of gravity ahead of the front axle
    ''' is entered as a negative value, as the Label49 tooltip says.
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress, TextAufbauZ.KeyPress 'Neue Methode, Zahleneingabe überprüfen
        Select Case e.KeyChar
            Case "0"c To "9"c, ChrW(8), "-"c
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ChrW(0)
        End Select
    End Sub
    ''' <summary>
    ''' TextDatum gets today's date as text in the current culture format. CheckBoxSpeichern is
    ''' reset to False, so the freshly loaded form does not count as changed. TextCheckedBerechnung
    ''' holds its state as the string "FALSE", not as a Boolean.
    ''' </summary>
    Private Sub Control_3Achs_Front_SELLAVIO_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextDatum.Text = Date.Today
        TextKunde.Focus()
        CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"

        ' vbCr splits each tooltip into lines. A caption label and its matching text box or button
        ' get the same text, so hovering over either one shows the same help.
        With Me.ToolTip1
            .SetToolTip(Me.Label49, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Me.Label47, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Me.Label37, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextFahrerBeschreibung, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextBeschreibung1, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.Label150, "Schwerpunktsabstand A2:" & vbCr & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Me.Label152, "Schwerpunktsabstand A2:" & vbCr & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Me.Label144, "Schwerpunktsabstand A1:" & vbCr & "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Me.Label134, "Schwerpunktsabstand A1:" & vbCr & "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Me.Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & vbCr & "Gewicht Kran und Gewicht Ladebordwand." & vbCr & "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Me.Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & vbCr & "Gewicht Kran und Gewicht Ladebordwand." & vbCr & "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Me.Label142, "Theoretischer Radstand:" & vbCr & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & vbCr & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Me.Label143, "Theoretischer Radstand:" & vbCr & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & vbCr & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Me.LabelZeichnungWBT, "Theoretischer Radstand:" & vbCr & "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" & vbCr & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
        End With
    End Sub
    ''' <summary>
    ''' Works out the body/payload weight as the gross weight minus the empty weight, the two
    ''' additional weights, the crane weight and TextSELLAVIOGewicht. Results are cleared only when
    ''' the new value differs from the old one.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click 'Button Gewicht für Aufbau automatisch berechnen

        Dim MussError As Boolean = False
        Dim MussErrorText As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr
        Dim AufbauGewichtAlt As Double = 0

        ' Each check only tests for an empty field and then appends its label to the message.
        ' Focus() runs for every missing field, so the last missing field in this order keeps the
        ' focus. For example, if both TextZulGG and TextSELLAVIOGewicht are empty,
        ' TextSELLAVIOGewicht ends up focused.
        If TextZulGG.Text = "" Then
            MussError = True
            MussErrorText &= "Zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            MussError = True
            MussErrorText &= "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        If TextKranGewicht.Text = "" Then
            MussError = True
            MussErrorText &= "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If
        If TextSELLAVIOGewicht.Text = "" Then
            MussError = True
            MussErrorText &= "Gewicht Ladebordwand" & vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        ' Stops before any field is changed, so nothing is overwritten when a required value is
        ' missing.
        If MussError = True Then
            MessageBox.Show(MussErrorText, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        Try
            ' This runs first because the subtraction below converts TextFahrerGewicht and
            ' TextBeschreibungGew1 with CDbl, which would fail on an empty string.
            ZusaetzlicheGewichteAbfragen()

            ' The old value is saved before it is overwritten, so the comparison further down can
            ' tell whether the result really changed.
            If TextAufbauGew.Text = "" Then
                AufbauGewichtAlt = 0
            Else : AufbauGewichtAlt = CDbl(TextAufbauGew.Text)
            End If

            ' Example: 18000 - 9000 - 80 - 0 - 1500 - 600 = 6820. The Double result is turned into
            ' text implicitly when it is assigned to Text.
            TextAufbauGew.Text = CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - CDbl(TextKranGewicht.Text) - CDbl(TextSELLAVIOGewicht.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        ' The text is compared with 0 through implicit conversion to a number. Example: 12000 -
        ' 9000 - 0 - 0 - 2000 - 1500 = -2500, so the field is emptied, the results are cleared and
        ' the focus returns to the field for manual entry.
        If TextAufbauGew.Text < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & vbCr & vbCr & "Gewicht kann kein Minuswert sein!" & vbCr & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Return
        End If

        ' If the recalculation gives the same weight, for example when the button is pressed twice
        ' with unchanged inputs, the existing results are kept.
        If AufbauGewichtAlt <> CDbl(TextAufbauGew.Text) Then ClearErgebnis()
        TextAufbauGew.Focus()
    End Sub
    ''' <summary>
    ''' An additional weight that is blank or 0 is set to 0, and its X1 distance is set to 0 as
    ''' well, so a weight of zero never keeps an old lever arm. A non-numeric weight makes CDbl
    ''' throw here, and the Try block in the button handler catches that.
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
    End Sub

End Class
