' Input handling and the remaining-payload helper for a two-axle truck with a rear-mounted crane.
' KeyPress handlers filter what can be typed. Header fields only block the pipe character. Weight
' and distance fields accept digits and Backspace, and the X1 and Z distances also accept a minus
' sign. Every accepted edit sets CheckBoxSpeichern and calls ClearErgebnis so stale results
' disappear. Button1 subtracts all known weights from the permitted gross weight to fill
' TextAufbauGew. Before that it calls ZusaetzlicheGewichteAbfragen, which writes 0 into blank
' extra-weight fields so the implicit string-to-number subtraction has a value for every operand.
Imports System.Drawing.Color

Partial Public Class Control_2Achs_Heckkran
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextBeschreibung2X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung1X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerX1 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew2 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextAufbauGew As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew1 As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerGewicht As System.Windows.Forms.TextBox
    Friend WithEvents TextLeerGG As System.Windows.Forms.TextBox
    Friend WithEvents TextZulGG As System.Windows.Forms.TextBox
End Class

#Region "Eingabe validierung"
Partial Public Class Control_2Achs_Heckkran
    ''' <summary>
    ''' CheckBoxSpeichern is set before the key is inspected, so even a rejected pipe marks the form
    ''' as changed; every other character, letters included, passes unchanged.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextDatum.KeyPress, TextFzg.KeyPress, TextKunde.KeyPress, TextKran.KeyPress, TextBeschreibung2.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress, TextAufbauArt.KeyPress
        'CheckBoxSpeichern abfragen ob Eingabe erfolgte
        CheckBoxSpeichern.Checked = True

        Select Case e.KeyChar

            'Gross- und Kleinschreibung möglich
            Case "|"c
                MessageBox.Show("Ungültge Eingabe: " & CStr(e.KeyChar), "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Replacing the character with Chr(0) cancels it, so the pipe never reaches the
                ' text box.
                e.KeyChar = Chr(0)
        End Select
    End Sub
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextKranGewicht.KeyPress, TextKran_Y.KeyPress, TextKran_A.KeyPress, TextLeerVA.KeyPress, TextBeschreibungGew2.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauWB.KeyPress, TextAufbauGew.KeyPress, TextBeschreibungGew1.KeyPress, TextFahrerGewicht.KeyPress, TextZulGG.KeyPress, TextLeerHA.KeyPress, TextZulHA.KeyPress, TextZulVA.KeyPress
        ' Neither a decimal separator nor a minus sign is accepted here, so these fields can only
        ' hold non-negative whole numbers, e.g. 7490.
        Select Case e.KeyChar
            'Nur Zahlen und Backspace zulassen
            Case "0"c To "9"c, Chr(Keys.Back)
                'Ergebnis löschen
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & CStr(e.KeyChar), "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub
    ''' <summary>
    ''' The Delete key produces no KeyPress character, so deletions are caught on KeyDown to keep
    ''' the save flag and result clearing in step with the KeyPress handlers.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextKranGewicht.KeyDown, TextKran_Y.KeyDown, TextKran_A.KeyDown, TextLeerVA.KeyDown, TextBeschreibung2X1.KeyDown, TextBeschreibung1X1.KeyDown, TextFahrerX1.KeyDown, TextBeschreibungGew2.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauWB.KeyDown, TextAufbauZ.KeyDown, TextAufbauGew.KeyDown, TextBeschreibungGew1.KeyDown, TextFahrerGewicht.KeyDown, TextZulGG.KeyDown, TextLeerHA.KeyDown, TextZulHA.KeyDown, TextZulVA.KeyDown
        Select Case e.KeyCode
            'Entf-Taste: Checkbox aktivieren
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                'Ergebnisfelder leeren
                ClearErgebnis()
        End Select
    End Sub
    'Entf-Taste: Checkbox aktivieren für Überschrift
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextDatum.KeyDown, TextFzg.KeyDown, TextKunde.KeyDown, TextKran.KeyDown, TextBeschreibung2.KeyDown, TextBeschreibung1.KeyDown, TextFahrerBeschreibung.KeyDown, TextAufbauArt.KeyDown
        ' Header fields do not feed the calculation, so Delete only marks the form as changed and
        ' leaves results alone.
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub
    ''' <summary>
    ''' These distances are measured from the front axle and may be negative when the centre of
    ''' gravity lies ahead of it, as the Label45/47/49 tooltips tell the user; Backspace, digits and
    ''' minus all clear the results.
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung2X1.KeyPress, TextBeschreibung1X1.KeyPress, TextFahrerX1.KeyPress, TextAufbauZ.KeyPress
        Select Case e.KeyChar
            'Nur Zahlen ,Minuszeichen und Backspace zulassen
            Case "0"c To "9"c, Chr(Keys.Back)
                'Ergebnis löschen
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case "-"c
                'Ergebnis löschen
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & CStr(e.KeyChar), "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub
End Class
#End Region

#Region "2-Achs Heckkran Berechnungen"
Partial Public Class Control_2Achs_Heckkran

    ''' <summary>
    ''' TextDatum is filled through its Text property, which raises no KeyPress, so
    ''' CheckBoxSpeichern is reset to False afterwards and a fresh control starts as unchanged.
    ''' </summary>
    Private Sub Control_2Achs_Heckkran_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'TextBoxen ausfüllen
        TextDatum.Text = Date.Today
        TextKunde.Focus()
        CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"
        'ToolTip1
        With ToolTip1

            ' Each explanation is attached to the label and, for the extra weights and Button1, to
            ' the matching input as well, so hovering either shows the same text.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label22, "Schwerpunktsabstand A:" & vbCr & "Abstand von Ende Aufbau bis Schwerpunkt Kran")
            .SetToolTip(Label34, "Schwerpunktsabstand A:" & vbCr & "Abstand von Ende Aufbau bis Schwerpunkt Kran")
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht minus Leergewicht, zusätzliche Gewichte und Kran." & vbCr &
                        "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht minus Leergewicht, zusätzliche Gewichte und Kran." & vbCr &
                        "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
        End With
    End Sub

    ''' <summary>
    ''' Checks run in the order gross, empty, crane and each moves focus, so with several values
    ''' missing the focus ends on the last one, e.g. TextKranGewicht when all three are blank.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim ErrorCheck As Boolean = False
        Dim ErrorString As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        If TextZulGG.Text = "" Then
            ErrorCheck = True
            ErrorString &= "Zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            ErrorCheck = True
            ErrorString &= "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        If TextKranGewicht.Text = "" Then
            ErrorCheck = True
            ErrorString &= "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If

        If ErrorCheck = True Then
            MessageBox.Show(ErrorString, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' Holds the payload value shown before recalculation (0 if blank) so results are only
            ' cleared when the computed value actually differs.
            Dim AufbauGewaltValue As Double = 0
            Try
                ' Must run before the subtraction: a blank extra-weight field would otherwise fail
                ' string-to-Double conversion and end in the InvalidCastException branch.
                Me.ZusaetzlicheGewichteAbfragen()
                If Not TextAufbauGew.Text = "" Then
                    AufbauGewaltValue = TextAufbauGew.Text
                End If

                ' Each Text operand is converted to Double by the subtraction and the result is
                ' written back as text. Example: 7490 - 4200 - 1800 - 75 - 0 - 0 gives 1415.
                TextAufbauGew.Text = _
                TextZulGG.Text - _
                TextLeerGG.Text - _
                TextKranGewicht.Text - _
                TextFahrerGewicht.Text - _
                TextBeschreibungGew1.Text - _
                TextBeschreibungGew2.Text
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' A negative result means the fixed and extra weights exceed the permitted gross
            ' weight, e.g. 7490 - 4200 - 3500 gives -210, so the field is emptied instead of
            ' keeping an impossible payload.
            If TextAufbauGew.Text < 0 Then
                MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & vbCr & vbCr & "Gewicht kann kein Minuswert sein!" & vbCr & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TextAufbauGew.Text = ""
                ClearErgebnis()
                TextAufbauGew.Focus()
            Else
                ' Recalculating to the same number, e.g. 1415 again, keeps existing results; any
                ' change clears them.
                If Not AufbauGewaltValue = TextAufbauGew.Text Then
                    ClearErgebnis()
                End If
                TextAufbauGew.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' A blank or zero extra weight also zeroes its X1 distance, so an unused weight row carries
    ''' consistent values into later steps regardless of what distance was typed. OrElse stops at
    ''' the blank test, so an empty string is never compared with 0.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        'Standartwert 0 eintragen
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
    End Sub

End Class
#End Region
