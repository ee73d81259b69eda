' Validates keyboard input for a vehicle load form and computes the weight remaining for body and
' payload on a button click. Text-field handlers split into two groups. Free-text fields reject
' only '|'. Numeric fields accept digits and Backspace, and distance fields also accept '-'. Each
' accepted edit checks CheckBoxSpeichern, and numeric edits also call ClearErgebnis so stale
' results go away. The button first checks the required weights, then defaults the optional extra
' weights to 0 through ZusaetzlicheGewichteAbfragen, then subtracts every known weight from the
' permitted total.
Partial Public Class Control_2Achs_Kuehl_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' Set to the string "FALSE" on load; no other use of it appears here.
    ''' </summary>
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung1 As System.Windows.Forms.TextBox
    Friend WithEvents TextKuehl_A As System.Windows.Forms.TextBox
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label145 As System.Windows.Forms.Label
    Friend WithEvents Label146 As System.Windows.Forms.Label
    Friend WithEvents Label147 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungA1 As System.Windows.Forms.Label

#Region "KeyPess EventHandler Überschrift"
    ''' <summary>
    ''' Shared KeyPress handler for the descriptive fields. Every key counts as a change, even one
    ''' that is then rejected.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextDatum.KeyPress, TextKunde.KeyPress, TextFzg.KeyPress, TextSELLAVIO.KeyPress, TextAufbauArt.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress, TextKuehlGeraet.KeyPress
        CheckBoxSpeichern.Checked = True
        With e
            Select Case .KeyChar
                ' '|' is the only character refused here. Any other text is accepted unchanged.
                Case Convert.ToChar("|")
                    MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Replacing the character with Chr(0) keeps it from being inserted into the
                    ' TextBox.
                    .KeyChar = Chr(0)
            End Select
        End With
    End Sub
#End Region

#Region "KeyPress EventHandler Berechnung"
    ''' <summary>
    ''' KeyPress filter for weight and length fields. Only unsigned integers can be typed, because
    ''' no decimal separator or sign is accepted.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextZulGG.KeyPress, TextLeerHA.KeyPress, TextZulHA.KeyPress, TextZulVA.KeyPress, TextLeerVA.KeyPress, TextSELLAVIOGewicht.KeyPress, TextSELLAVIO_Y.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauWB.KeyPress, TextBeschreibungGew1.KeyPress, TextAufbauGew.KeyPress, TextFahrerGewicht.KeyPress, TextKuehlGewicht.KeyPress, TextSELLAVIO_A.KeyPress, TextKuehl_A.KeyPress

        With e
            Select Case .KeyChar
                ' Convert.ToChar(Keys.D0) through Keys.D9 yield '0' to '9', and Keys.Back yields
                ' the backspace character (8). So typing and backspacing are the only accepted
                ' edits.
                Case Convert.ToChar(Keys.D0), Convert.ToChar(Keys.D1), Convert.ToChar(Keys.D2), Convert.ToChar(Keys.D3), Convert.ToChar(Keys.D4), Convert.ToChar(Keys.D5), Convert.ToChar(Keys.D6), Convert.ToChar(Keys.D7), Convert.ToChar(Keys.D8), Convert.ToChar(Keys.D9), Convert.ToChar(Keys.Back)
                    ClearErgebnis()
                    CheckBoxSpeichern.Checked = True
                Case Else
                    MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .KeyChar = Chr(0)
            End Select
        End With
    End Sub
#End Region

#Region "KeyDown EventHandler Designer Berechnung"
    ''' <summary>
    ''' Delete is not delivered through KeyPress, so it is caught on KeyDown. Deleting in a numeric
    ''' field is treated like any other numeric edit: the form is marked changed and the results are
    ''' cleared.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextZulGG.KeyDown, TextLeerHA.KeyDown, TextZulHA.KeyDown, TextZulVA.KeyDown, TextLeerVA.KeyDown, TextSELLAVIOGewicht.KeyDown, TextSELLAVIO_Y.KeyDown, TextSELLAVIO_A.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauWB.KeyDown, TextAufbauZ.KeyDown, TextBeschreibung1X1.KeyDown, TextBeschreibungGew1.KeyDown, TextAufbauGew.KeyDown, TextFahrerX1.KeyDown, TextFahrerGewicht.KeyDown, TextKuehlGewicht.KeyDown, TextKuehl_A.KeyDown
        With e
            Select Case .KeyCode
                Case Keys.Delete
                    CheckBoxSpeichern.Checked = True
                    ClearErgebnis()
            End Select
        End With
    End Sub
#End Region

#Region "KeyDown EventHandler Designer Uberschrift"
    ''' <summary>
    ''' Delete in a descriptive field marks the form changed but leaves the results, because these
    ''' fields do not feed the calculation.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextDatum.KeyDown, TextKunde.KeyDown, TextFzg.KeyDown, TextSELLAVIO.KeyDown, TextAufbauArt.KeyDown, TextBeschreibung1.KeyDown, TextFahrerBeschreibung.KeyDown, TextKuehlGeraet.KeyDown
        With e
            Select Case .KeyCode
                Case Keys.Delete
                    CheckBoxSpeichern.Checked = True
            End Select
        End With
    End Sub
#End Region

#Region "KeyPress EventHandler Berechnung X1"
    ''' <summary>
    ''' KeyPress filter for the X1 and Z distance fields. Unlike the weight fields, these accept
    ''' '-', because a centre of gravity ahead of the front axle is entered as a negative value (see
    ''' the Label49 tooltip).
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress, TextAufbauZ.KeyPress

        With e
            Select Case .KeyChar
                Case Convert.ToChar(Keys.D0), Convert.ToChar(Keys.D1), Convert.ToChar(Keys.D2), Convert.ToChar(Keys.D3), Convert.ToChar(Keys.D4), Convert.ToChar(Keys.D5), Convert.ToChar(Keys.D6), Convert.ToChar(Keys.D7), Convert.ToChar(Keys.D8), Convert.ToChar(Keys.D9), Convert.ToChar(Keys.Back)
                    ClearErgebnis()
                    CheckBoxSpeichern.Checked = True
                ' '-' is accepted at any cursor position, because only the single key is checked,
                ' not the resulting text.
                Case Convert.ToChar("-")
                    ClearErgebnis()
                    CheckBoxSpeichern.Checked = True
                Case Else
                    MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    .KeyChar = Chr(0)
            End Select
        End With
    End Sub
#End Region

#Region "Load-Procedure"
    ''' <summary>
    ''' Initial state of the control. The date is written in code, which fires no KeyPress, and
    ''' CheckBoxSpeichern is reset afterwards, so a freshly loaded form starts unchecked.
    ''' </summary>
    Private Sub Control_2Achs_Kuehl_SELLAVIO_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Datum vom Computer holen
        Me.TextDatum.Text = Date.Today
        Me.TextKunde.Focus()
        Me.CheckBoxSpeichern.Checked = False
        Me.TextCheckedBerechnung.Text = "FALSE"

        'Tooltuips
        With Me.ToolTip1
            ' Chr(13) separates the tooltip lines. The same text is attached to both the caption
            ' label and its partner control.
            .SetToolTip(Me.Label49, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Me.Label47, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Me.Label37, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")


            .SetToolTip(Me.Label22, "Schwerpunktsabstand A2:" & Chr(13) & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Me.Label34, "Schwerpunktsabstand A2:" & Chr(13) & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")

            .SetToolTip(Me.Label141, "Schwerpunktsabstand A1:" & Chr(13) & "Abstand von Stirnwand bis Schwerpunkt Kühlgerät")
            .SetToolTip(Me.Label143, "Schwerpunktsabstand A1:" & Chr(13) & "Abstand von Stirnwand bis Schwerpunkt Kühlgerät")

            ' Explains that TextAufbauGew can be filled by Button1 or typed by hand, which is why
            ' the click handler compares old and new values.
            .SetToolTip(Me.Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) _
                        & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) _
                        & "Gewicht Kühlgerät und Gewicht Ladebordwand." & Chr(13) _
                        & "Kann mit Button automatisch berechnet werden" & Chr(13) _
                        & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Me.Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) _
                        & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) _
                        & "Gewicht Kühlgerät und Gewicht Ladebordwand." & Chr(13) _
                        & "Kann mit Button automatisch berechnet werden" & Chr(13) _
                        & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
        End With
    End Sub
#End Region

#Region "Button AUTOMATISCHE GEWICHTE HOLEN und BERECHNEN"
    ''' <summary>
    ''' Computes TextAufbauGew as the permitted total minus chassis empty weight, tail-lift, driver,
    ''' extra and cooling-unit weights. Example: 7490 - 3500 - 400 - 80 - 0 - 250 = 3260.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim Fehler As Boolean = False
        Dim Meldung As String = "Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13)

        ' Each missing field appends a line and takes focus. Because the checks run in sequence,
        ' focus ends on the last missing field in this order, e.g. TextSELLAVIOGewicht when all
        ' four are empty.
        If TextZulGG.Text = "" Then
            Fehler = True
            Meldung = Meldung & "Zul. Gesamtgewicht" & Chr(13)
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            Fehler = True
            Meldung = Meldung & "Fahrgestell Leergewicht" & Chr(13)
            TextLeerGG.Focus()
        End If
        If TextKuehlGewicht.Text = "" Then
            Fehler = True
            Meldung = Meldung & "Gewicht Kühlgerät" & Chr(13)
            TextKuehlGewicht.Focus()
        End If
        If TextSELLAVIOGewicht.Text = "" Then
            Fehler = True
            Meldung = Meldung & "Gewicht Ladebordwand" & Chr(13)
            TextSELLAVIOGewicht.Focus()
        End If

        ' All missing fields are reported in one message before anything is calculated or changed.
        If Fehler = True Then
            MessageBox.Show(Meldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Holds the previous result so the results are cleared only when the value actually
        ' changes. An empty field counts as 0, so a new result of 0 after an empty field does not
        ' clear them.
        Dim AufbauGewAlt As Double = 0
        ' The text fields are converted implicitly to Double. Non-numeric or out-of-range text
        ' raises InvalidCastException or OverflowException, which is turned into a single error
        ' message.
        Try
            '.....zusätzliche Gewichte und Schwerpunkte vom Fahrer und allgemeine Gewichtsbeschreibung abfragen
            ZusaetzlicheGewichteAbfragen()

            If TextAufbauGew.Text <> "" Then
                AufbauGewAlt = TextAufbauGew.Text
            End If

            ' The subtraction converts each Text to Double, and the Double result is written back
            ' as text. The optional weights are already "0" if they were empty.
            TextAufbauGew.Text = TextZulGG.Text - TextLeerGG.Text - TextSELLAVIOGewicht.Text - TextFahrerGewicht.Text - TextBeschreibungGew1.Text - TextKuehlGewicht.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Example of a rejected result: 7490 - 3500 - 400 - 80 - 3000 - 800 = -290. The field is
        ' emptied and the results are cleared rather than showing a negative weight.
        If TextAufbauGew.Text < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & _
                            Chr(13) & Chr(13) & "Gewicht kann kein Minuswert sein!" & Chr(13) & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        End If

        ' Comparing the Double with the field text converts the text back to a number, so only a
        ' numeric change clears the results.
        If AufbauGewAlt <> TextAufbauGew.Text Then
            ClearErgebnis()
        End If

        ' Focus ends on the result field so the user can check or overwrite it.
        TextAufbauGew.Focus()

    End Sub
#End Region

#Region "Pürfung ob Fahrergewichte vorhanden und ggf. Werte auf 0 setzten für anderen Formeln"
    ''' <summary>
    ''' Runs inside the caller's Try. A non-numeric optional weight makes the comparison with 0
    ''' throw InvalidCastException, which the caller reports.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        ' Test ob Fahrergewichte eingegeben wurden
        If TextFahrerGewicht.Text = "" OrElse TextFahrerGewicht.Text = 0 Then
            ' An empty or zero weight also zeroes its X1 distance, so the later formulas get
            ' numbers. A non-zero weight leaves its X1 field as entered. OrElse tests for ""
            ' first, so an empty string is never converted to a number.
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0
        End If
        ' Same rule for the second extra weight and its TextBeschreibung1X1 distance.
        If TextBeschreibungGew1.Text = "" OrElse TextBeschreibungGew1.Text = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        End If
    End Sub
#End Region

End Class
