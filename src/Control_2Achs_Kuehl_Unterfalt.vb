' Validates keyboard input for a vehicle axle-load form and derives the weight left for body and
' payload. The key handlers divide the text boxes into three groups: free-text fields, weight
' fields that accept only digits and backspace, and position fields that also accept a minus sign.
' Any accepted edit or Delete key checks CheckBoxSpeichern, which serves as the shared "modified"
' flag. Edits in numeric fields also call ClearErgebnis so that stale results disappear. Button1
' checks the required weights, zero-fills the optional ones through ZusaetzlicheGewichteAbfragen,
' and then writes the remainder into TextAufbauGew.
Partial Public Class Control_2Achs_Kuehl_Unterfalt
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label143 As System.Windows.Forms.Label
    ''' <summary>
    ''' Tail-lift weight. It must be filled in before Button1 will calculate, and it is subtracted
    ''' from the permissible total weight.
    ''' </summary>
    Friend WithEvents TextSELLAVIOGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' Receives the text "FALSE" when the control loads.
    ''' </summary>
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox

#Region " --- TextBox - ereignissbehandlungen ---"
    ''' <summary>
    ''' Marks the form as modified before inspecting the key, so even a rejected "|" sets
    ''' CheckBoxSpeichern. Every other character is accepted in these free-text fields.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung1.KeyPress, TextKuehlGeraet.KeyPress, TextSELLAVIO.KeyPress, TextFahrerBeschreibung.KeyPress, TextAufbauArt.KeyPress, TextDatum.KeyPress, TextFzg.KeyPress, TextKunde.KeyPress
        Me.CheckBoxSpeichern.Checked = True

        Select Case e.KeyChar
            Case Is = "|"c
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                ' Setting KeyChar to Nothing (Chr(0)) stops the rejected character from reaching
                ' the text box.
                e.KeyChar = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Weight fields accept only digits and backspace, so commas, points and minus signs cannot be
    ''' typed here. Typed weights are therefore whole, non-negative numbers.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibungGew1.KeyPress, TextAufbauWB.KeyPress, TextKuehlGewicht.KeyPress, TextKuehl_A.KeyPress, TextSELLAVIOGewicht.KeyPress, TextSELLAVIO_A.KeyPress, TextLeerVA.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauGew.KeyPress, TextFahrerGewicht.KeyPress, TextZulGG.KeyPress, TextLeerHA.KeyPress, TextZulHA.KeyPress, TextZulVA.KeyPress

        Select Case e.KeyChar
            Case "0"c To "9"c, Chr(8) ' Keine eingabebeschränkung für Backspace-Taste und Zahlen 0-9
                ' Only accepted keys discard the previous result, because a rejected key leaves
                ' the value unchanged.
                ClearErgebnis()
                Me.CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                e.KeyChar = Nothing
        End Select
    End Sub

    ''' <summary>
    ''' Delete raises KeyDown but not KeyPress, so this handler is needed to flag the change and
    ''' clear results when text is removed with Delete.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBeschreibungGew1.KeyDown, TextAufbauWB.KeyDown, TextKuehlGewicht.KeyDown, TextBeschreibung1X1.KeyDown, TextKuehl_A.KeyDown, TextSELLAVIOGewicht.KeyDown, TextSELLAVIO_A.KeyDown, TextLeerVA.KeyDown, TextFahrerX1.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauZ.KeyDown, TextAufbauGew.KeyDown, TextFahrerGewicht.KeyDown, TextZulGG.KeyDown, TextLeerHA.KeyDown, TextZulHA.KeyDown, TextZulVA.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete
                ' Eingabe von diesen Textfeldern muß Ereignissprotokollierung ausgelösst werden!:
                Me.CheckBoxSpeichern.Checked = True
                ClearErgebnis()
        End Select
    End Sub

    ''' <summary>
    ''' The Delete counterpart for the free-text fields. It sets only the modified flag, because
    ''' these fields do not feed the calculation.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBeschreibung1.KeyDown, TextKuehlGeraet.KeyDown, TextSELLAVIO.KeyDown, TextFahrerBeschreibung.KeyDown, TextAufbauArt.KeyDown, TextDatum.KeyDown, TextFzg.KeyDown, TextKunde.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete
                ' Eingabe von diesen Textfeldern muß Ereignissprotokollierung ausgelösst werden!:
                Me.CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Position fields also allow "-", since the tooltip asks for a negative value when the centre
    ''' of gravity lies ahead of the front axle.
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung1X1.KeyPress, TextFahrerX1.KeyPress, TextAufbauZ.KeyPress

        Select Case e.KeyChar
            Case "0"c To "9"c, Chr(8), "-"c ' Keine eingabebeschränkung für Backspace-Taste || Zahlen 0-9 || "-"-Taste
                ClearErgebnis()
                Me.CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                e.KeyChar = Nothing
        End Select
    End Sub
#End Region

#Region " --- Form Load (nicht Form Activate verwenden, da Eventuell keine Reaktion beim Schliessen und erneuten Öffnen weil keine primäre Live-Instance) ---"
    ''' <summary>
    ''' Setting the date in code raises no KeyPress, and CheckBoxSpeichern is then set to False
    ''' explicitly, so a freshly loaded form starts unmodified.
    ''' </summary>
    Private Sub Control_2Achs_Kuehl_Unterfalt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Tagesdatum als Standard einsetzen:
        TextDatum.Text = DateTime.Today
        ' TextDatum receives today's date, converted implicitly to text in the current culture's
        ' format.
        TextKunde.Focus() 'Cursor in Eingabefeld "Kunde" setzen

        'Standardeinstellungen:
        Me.CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"

        'Hinweis Tooltip-texte:
        With Me.ToolTip1
            ' Chr(13) splits each tooltip into lines. Several labels share identical text so that
            ' hovering over either the caption or its field shows the same hint.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) &
                                   "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) &
                                   "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) &
                                   "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) &
                                   "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) &
                                   "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) &
                                   "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) &
                                   "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label22, "Schwerpunktsabstand A2:" & Chr(13) &
                                   "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label34, "Schwerpunktsabstand A2:" & Chr(13) &
                                   "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label141, "Schwerpunktsabstand A1:" & Chr(13) &
                                   "Abstand von Stirnwand bis Schwerpunkt Kühlgerät")
            .SetToolTip(Label143, "Schwerpunktsabstand A1:" & Chr(13) &
                                   "Abstand von Stirnwand bis Schwerpunkt Kühlgerät")
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) &
                                   "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) &
                                   "Gewicht Kühlgerät und Gewicht Ladebordwand." & Chr(13) &
                                   "Kann mit Button automatisch berechnet werden" & Chr(13) &
                                   "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) &
                                   "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & Chr(13) &
                                   "Gewicht Kühlgerät und Gewicht Ladebordwand." & Chr(13) &
                                   "Kann mit Button automatisch berechnet werden" & Chr(13) &
                                   "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
        End With
    End Sub
#End Region


#Region "Button 'Aufbaugewicht' kalkulieren:"
    ''' <summary>
    ''' Collects every missing required field into one message instead of stopping at the first.
    ''' Focus ends on the last missing field in check order.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Fehler As Boolean = False
        Dim FehlerTxT As String = "Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13)

        If TextZulGG.Text = "" Then
            Fehler = True
            FehlerTxT = FehlerTxT & "Zul. Gesamtgewicht" & Chr(13)
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            Fehler = True
            FehlerTxT = FehlerTxT & "Fahrgestell Leergewicht" & Chr(13)
            TextLeerGG.Focus()
        End If
        If TextKuehlGewicht.Text = "" Then
            Fehler = True
            FehlerTxT = FehlerTxT & "Gewicht Kühlgerät" & Chr(13)
            TextKuehlGewicht.Focus()
        End If
        If TextSELLAVIOGewicht.Text = "" Then
            Fehler = True
            FehlerTxT = FehlerTxT & "Gewicht Ladebordwand" & Chr(13)
            TextSELLAVIOGewicht.Focus()
        End If

        ' Only when all four required fields have text does the subtraction run.
        If Fehler = True Then
            MessageBox.Show(FehlerTxT, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End If

        ' Holds the previous body weight (0 if the field was empty) so that results are cleared
        ' only when the value actually changes.
        Dim AufbauGew As Double = 0 'Hilfsvariable für geändertes Aufbaugewicht
        Try
            ' Must run before the subtraction, because CDbl on an empty driver or extra-weight
            ' field would throw. This call writes 0 into those fields.
            ZusaetzlicheGewichteAbfragen()

            If TextAufbauGew.Text <> "" Then
                AufbauGew = CDbl(TextAufbauGew.Text) 'Hilfsvariable für geändertes Aufbaugewicht
            End If

            ' Example: 3500 total − 2000 empty − 300 tail lift − 75 driver − 0 extra − 150 cooling
            ' unit = 975 kg written into TextAufbauGew.
            TextAufbauGew.Text = CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextSELLAVIOGewicht.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - CDbl(TextKuehlGewicht.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Exit Sub
        End Try

        ' A negative remainder means the deductions exceed the permissible total, e.g. 3500 − 2000
        ' − 1600 = −100. The field and the results are cleared so no invalid weight stays.
        If CDbl(TextAufbauGew.Text) < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) & "Gewicht kann kein Minuswert sein!" & Chr(13) & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        Else
            ' If the recomputed value equals the previous one, e.g. 975 both times, existing
            ' results are kept.
            If AufbauGew <> (CDbl(TextAufbauGew.Text)) Then ClearErgebnis()
        End If
        TextAufbauGew.Focus()
    End Sub

    ''' <summary>
    ''' An empty or zero additional weight has its position set to 0 as well, so a weight of 0 never
    ''' carries a stray position value. Non-zero weights keep their entered positions.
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
#End Region

End Class
