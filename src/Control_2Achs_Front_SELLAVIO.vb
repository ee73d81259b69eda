' A data-entry control for vehicle weights and centres of gravity, covering the vehicle, driver,
' an extra weight, a crane and a tail lift. Key handlers filter what may be typed: header text
' fields reject "|", while numeric fields take only digits and backspace, and the X1 fields also
' take "-". Every accepted edit, and every Delete key, sets CheckBoxSpeichern; in fields that feed
' the calculation it also calls ClearErgebnis so stale results disappear. Button1 derives the
' remaining body/payload weight by subtraction, after ZusaetzlicheGewichteAbfragen has put zero
' into any empty optional weight. Option Strict Off matters here, because the arithmetic on Text
' values relies on implicit string-to-Double conversion.
Option Strict Off
Option Explicit On

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Drawing.Drawing2D

Partial Public Class Control_2Achs_Front_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextKunde As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelDatum As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents LabelZeichnungY2 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIO_Y As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label148 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung1X1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibungGew1 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung1 As System.Windows.Forms.TextBox
    Friend WithEvents TextKranGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label141 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIOGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    ''' <summary>
    ''' Load sets this to the text "FALSE"; nothing else shown writes to it.
    ''' </summary>
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Works as a changed-since-save flag: every key handler sets it to True and Load resets it to
    ''' False.
    ''' </summary>
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox
    Friend WithEvents TextDatum As System.Windows.Forms.TextBox


    ' das KeyPress-Ereignis von allen Textboxen verweist auf die schon vorhandene Prozedur:
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextKunde.KeyPress, TextAufbauArt.KeyPress, TextFahrerBeschreibung.KeyPress, TextKran.KeyPress, TextFzg.KeyPress, TextBeschreibung1.KeyPress, TextDatum.KeyPress, TextSELLAVIO.KeyPress
        ' This is set before the key is checked, so even a rejected "|" marks the control as
        ' changed.
        CheckBoxSpeichern.Checked = True
        Select Case e.KeyChar
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Setting KeyChar to Chr(0) cancels the keystroke, so the character never reaches
                ' the text box.
                e.KeyChar = Chr(0) 'Reset the key
            ' Every other character passes unchanged in these free-text fields.
            Case Else

        End Select

    End Sub

    ' das KeyPress-Ereignis für die Berechnung von allen Textboxen verweist auf die schon vorhandene Prozedur:
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextLeerVA.KeyPress, TextAufbauLaenge.KeyPress, TextFahrerGewicht.KeyPress, TextZulGG.KeyPress, TextLeerHA.KeyPress, TextKran_Y.KeyPress, TextBeschreibungGew1.KeyPress, TextZulVA.KeyPress, TextZulHA.KeyPress, TextKranGewicht.KeyPress, TextKran_A.KeyPress, TextSELLAVIO_A.KeyPress, TextSELLAVIOGewicht.KeyPress, TextAufbauWB.KeyPress, TextAufbauGew.KeyPress, TextSELLAVIO_Y.KeyPress

        Select Case e.KeyChar

            ' The string range "0" To "9" matches single digit characters, and Chr(Keys.Back) is
            ' the backspace character. No decimal separator or minus sign is accepted, so these
            ' fields can only be typed as non-negative whole numbers.
            Case "0" To "9", Chr(Keys.Back) '0-9 & Backspace

                'zurücksetzen aller abhängigen Textboxen

                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            ' Every other character, including control characters other than backspace, shows the
            ' error box and is then discarded.
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0) 'Reset the key
        End Select

    End Sub

    ' das Keydown-Ereignis für die Berechnung von allen Textboxen verweist auf die schon vorhandene Prozedur:
    Private Sub EntfTasteBehandeln(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextLeerVA.KeyDown, TextKran_Y.KeyDown, TextBeschreibung1X1.KeyDown, TextBeschreibungGew1.KeyDown, TextZulVA.KeyDown, TextZulHA.KeyDown, TextKranGewicht.KeyDown, TextKran_A.KeyDown, TextSELLAVIO_A.KeyDown, TextSELLAVIOGewicht.KeyDown, TextAufbauWB.KeyDown, TextLeerHA.KeyDown, TextFahrerX1.KeyDown, TextFahrerGewicht.KeyDown, TextZulGG.KeyDown, TextAufbauZ.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauGew.KeyDown, TextSELLAVIO_Y.KeyDown

        ' Delete raises KeyDown but no KeyPress, so the filters above never see it. It is handled
        ' here so that deleted text still clears the dependent results.
        Select Case e.KeyCode

            Case Keys.Delete

                CheckBoxSpeichern.Checked = True
                'zurücksetzen aller abhängigen Textboxen
                ClearErgebnis()

        End Select

    End Sub

    ' das Keydown-Ereignis für die Berechnung von allen Textboxen verweist auf die schon vorhandene Sub:
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextKunde.KeyDown, TextAufbauArt.KeyDown, TextFahrerBeschreibung.KeyDown, TextKran.KeyDown, TextFzg.KeyDown, TextBeschreibung1.KeyDown, TextDatum.KeyDown, TextSELLAVIO.KeyDown

        ' Header fields do not feed the calculation, so Delete only marks the control as changed
        ' and leaves the results alone.
        Select Case e.KeyCode

            Case Keys.Delete

                CheckBoxSpeichern.Checked = True

        End Select


    End Sub


    ' das KeyPress-Ereignis für die Berechnung von allen Textboxen mit X1 Eingabe, verweist auf die schon vorhandene Prozedur:
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress, TextAufbauZ.KeyPress

        Select Case e.KeyChar

            ' "-" is allowed here because, as the tooltip text says, a centre of gravity in front
            ' of the front axle is entered as a negative X1.
            Case "0" To "9", Chr(Keys.Back), "-"  '0-9 & - & Backspace

                'zurücksetzen aller abhängigen Textboxen
                ClearErgebnis()

                CheckBoxSpeichern.Checked = True

            Case Else

                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0) 'Reset the key

        End Select

    End Sub

    ''' <summary>
    ''' Runs once when the control loads and sets the starting state before the user types anything.
    ''' </summary>
    Private Sub Control_2Achs_Front_SELLAVIO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Datum wird eingefügt
        TextDatum.Text = Date.Today

        'Positionieren des Cursors in TextKunde
        TextKunde.Focus()

        ' Resets the changed flag so the freshly loaded control starts as unchanged.
        CheckBoxSpeichern.Checked = False

        TextCheckedBerechnung.Text = "FALSE"


        'Definition der Tooltips:
        With ToolTip1

            ' Chr(13) gives a line break inside the tooltip text; Label49 and Label47 share the
            ' same X1 explanation.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) & _
                        "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
                        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) & _
                        "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
                        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            ' The same extra-weight hint is attached to its label and to the description text box.
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            ' Label22 and Label34 both explain A2, and Label141 and Label143 both explain A1.
            .SetToolTip(Label22, "Schwerpunktsabstand A2:" & Chr(13) & _
                        "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label34, "Schwerpunktsabstand A2:" & Chr(13) & _
                        "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label141, "Schwerpunktsabstand A1:" & Chr(13) & _
                        "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Label143, "Schwerpunktsabstand A1:" & Chr(13) & _
                        "Abstand von Stirnwand bis Schwerpunkt Kran")

            ' The same explanation appears on Label21 and on Button1, which performs the automatic
            ' calculation.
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

    ' Gewicht Aufbau durch Formel ermitteln: Gesamtgewicht - Fahrgestell Leergewicht - Gewicht Ladebordwand - Fahrergewicht - 2 Gewichte aus Liste -Kran
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Check gathers all missing required fields so one message can list them together, rather
        ' than stopping at the first.
        Dim Check As Boolean = False
        'Fehlt einer der Werte für die Berechnung, kann das Gewicht nicht ermittelt werden
        Dim Fehlermeldung As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' Only emptiness is checked here; text that is not a number is caught later by the Catch.
        If TextZulGG.Text = "" Then
            Check = True
            Fehlermeldung = Fehlermeldung & "Zul. Gesamtgewicht" & vbCr
            ' Each missing field takes the focus in turn, so the last missing one in this order
            ' keeps it. If only Zul. Gesamtgewicht and Kran are empty, the message lists both and
            ' focus ends on TextKranGewicht.
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            Check = True
            Fehlermeldung = Fehlermeldung & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        If TextKranGewicht.Text = "" Then
            Check = True
            Fehlermeldung = Fehlermeldung & "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If

        If TextSELLAVIOGewicht.Text = "" Then
            Check = True
            Fehlermeldung = Fehlermeldung & "Gewicht Ladebordwand" & vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        If Check = True Then
            MessageBox.Show(Fehlermeldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'wenn noch nicht ausgefüllt, dann gleich 0 setzen, damit überschrieben werden kann
        Dim AufbauGewAlt As Double = 0
        ' ZusaetzlicheGewichteAbfragen sits inside the Try because its CDbl calls can throw on
        ' text that is not a number.
        Try
            'Zusatzgewichte ÜBERPRÜFEN
            ZusaetzlicheGewichteAbfragen()

            ' The old body weight is kept so that results are cleared only when the value actually
            ' changes. The next line subtracts Text values that are implicitly converted to
            ' Double. For example, 3500 - 2100 - 150 - 75 - 0 - 400 gives 775. The driver and
            ' extra weights are non-empty at that point because the previous call filled them with
            ' zero.
            If TextAufbauGew.Text <> "" Then AufbauGewAlt = CDbl(TextAufbauGew.Text)

            'GEWICHT Aufbau: Gesamtgewicht - Fahrgestell Leergewicht - Gewicht Ladebordwand - Fahrergewicht - 2 Gewichte aus Liste -Kran
            TextAufbauGew.Text = TextZulGG.Text - TextLeerGG.Text - TextSELLAVIOGewicht.Text - TextFahrerGewicht.Text - TextBeschreibungGew1.Text - TextKranGewicht.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' Only conversion and overflow errors are caught here; any other exception propagates
            ' to the caller.
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'WENN falscher Wert abfangen
        'MessageBox WENN negativ Gewicht zu groß
        If (CDbl(TextAufbauGew.Text) < 0) Then

            ' A negative result means the subtracted weights exceed the permitted total. For
            ' example, 3500 - 3000 - 500 - 75 - 0 - 400 gives -475, and that case ends up here.
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) & "Gewicht kann kein Minuswert sein!" _
                & Chr(13) & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)

            ' The invalid weight is removed and the results are cleared, so no calculation can run
            ' on a negative body weight.
            TextAufbauGew.Text = ""
            'Ergebniszellen leeren:
            ClearErgebnis()
            'Neueingabe wird gesetzt
            TextAufbauGew.Focus()
            ' If the result is not negative, the ElseIf that follows clears the results only when
            ' the new weight differs from AufbauGewAlt. Recomputing the same value keeps the
            ' existing results.
            Exit Sub

        ElseIf AufbauGewAlt <> CDbl(TextAufbauGew.Text) Then 'Wenn Werte geändert wurden, dann Ergebnis löschen

            'Ergebniszellen leeren:
            ClearErgebnis()

        End If

        'Focus zurücksetzen weil Palette Flickert bei Click
        TextAufbauGew.Focus()


    End Sub

    ''' <summary>
    ''' Called by the button handler before subtracting, so empty optional weights become zero
    ''' instead of failing the conversion.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        'wenn noch nicht ausgefüllt, dann je nach Gewicht eine 0 reinmachen. Wird sonst nicht ausgefüllt, kann nicht berechnet werden
        'So kann die Box leer bleiben.
        'Die 0 wird zum Berechnen weitergegeben
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then

            ' The Integer 0 is implicitly converted to the text "0". The X1 distance is zeroed as
            ' well, because with no weight its position has no effect.
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0

        End If

        ' The extra weight gets the same treatment: empty or zero sets both its weight and its X1
        ' to "0".
        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then

            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0

        End If

    End Sub

End Class
