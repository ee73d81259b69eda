' Filters keyboard input for a user control that collects vehicle weights and centre-of-gravity
' distances, and derives the weight left over for the fifth-wheel load. Header text boxes reject
' only the pipe character, weight boxes take digits and Backspace, and distance boxes also take a
' minus sign. Typing or pressing Delete in any of these boxes checks CheckBoxSpeichern. Accepted
' keys and Delete in the weight and distance boxes also call ClearErgebnis, so results shown
' earlier are dropped once an input changes. The Load handler resets the flags and sets tooltips,
' and the button handler subtracts the known weights from the permissible gross weight.
Option Explicit On
Imports System.Drawing.Drawing2D

Partial Public Class Control_2Achs_Sattel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Declaring the designer controls Friend WithEvents lets the Handles clauses in this class
    ''' attach to their events.
    ''' </summary>
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents LabelVA As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents LabelGG As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label

    ''' <summary>
    ''' Shared KeyPress handler for the free-text header and description boxes; none of them feed
    ''' ClearErgebnis, so typing here only marks the control as changed.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextKunde.KeyPress, _
    TextFzg.KeyPress, TextAufbauArt.KeyPress, TextDatum.KeyPress, TextFahrerBeschreibung.KeyPress, TextBeschreibung1.KeyPress, TextBeschreibung2.KeyPress, TextBeschreibung3.KeyPress
        ' Set before the character is checked, so even a rejected pipe marks the data as changed.
        CheckBoxSpeichern.Checked = True
        ' Zum Abfangen von Zeilenumbrüchen-------
        Select Case e.KeyChar
            ' Despite the comment above, the pipe is the only character refused here; every other
            ' key, including Enter, passes through unchanged.
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Overwriting KeyChar keeps the rejected character out of the text box after the
                ' message is shown.
                e.KeyChar = ""
        End Select
        ' --------------------------------------
    End Sub

    ''' <summary>
    ''' Shared KeyPress handler for the weight boxes; because only digits and Backspace get through,
    ''' typed weights are whole, non-negative numbers with no decimal separator or sign.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextZulVA.KeyPress, TextZulHA.KeyPress, TextZulGG.KeyPress, TextFahrerGewicht.KeyPress, TextBeschreibungGew1.KeyPress, TextBeschreibungGew2.KeyPress, TextBeschreibungGew3.KeyPress, TextAufbauWB.KeyPress, TextAufbauGew.KeyPress, _
TextLeerVA.KeyPress, TextLeerHA.KeyPress
        '  -------------Nur Zahlenwerte 0 bis 9 eingeben
        Select Case e.KeyChar
            ' Each accepted key first clears the results, because any edit to a weight makes an
            ' earlier calculation stale.
            Case "0" To "9", ChrW(Keys.Back)
                '  --------- Ergebnis löschen wenn Wert im TextBox geändert wird---------------
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            ' Every other key, including minus, comma and period, is refused with a message and
            ' discarded.
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
        '  ------------------------

    End Sub

    ''' <summary>
    ''' The Delete key raises KeyDown but not KeyPress, so without this handler deleting digits in a
    ''' weight or distance box would leave old results on screen and the save flag unset.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBeschreibungGew1.KeyDown, TextZulGG.KeyDown, TextFahrerGewicht.KeyDown, _
    TextZulVA.KeyDown, TextZulHA.KeyDown, TextBeschreibungGew2.KeyDown, TextBeschreibungGew3.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauGew.KeyDown, TextAufbauWB.KeyDown, TextLeerVA.KeyDown, TextLeerHA.KeyDown, TextFahrerX1.KeyDown, TextBeschreibung1X1.KeyDown, TextBeschreibung2X1.KeyDown, _
     TextBeschreibung3X1.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
        End Select
    End Sub

    ''' <summary>
    ''' Counterpart for the header boxes: Delete only marks the data as changed, matching their
    ''' KeyPress handler, which never clears results.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextKunde.KeyDown, _
    TextFzg.KeyDown, TextAufbauArt.KeyDown, TextDatum.KeyDown, TextFahrerBeschreibung.KeyDown, TextBeschreibung1.KeyDown, TextBeschreibung2.KeyDown, TextBeschreibung3.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub


    ''' <summary>
    ''' KeyPress handler for the distance (X1) boxes; it differs from the weight handler only in
    ''' also accepting "-".
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauLaenge.KeyPress, TextBeschreibung1X1.KeyPress, TextBeschreibung2X1.KeyPress, TextFahrerX1.KeyPress, TextBeschreibung3X1.KeyPress

        '  ------------- Nur Zahlenwerte und Minus eingeben
        Select Case e.KeyChar
            ' A minus sign is allowed because, per the tooltip set in Load, a centre of gravity
            ' ahead of the front axle is entered as a negative distance; the sign is accepted at
            ' any position and any number of times.
            Case "0" To "9", ChrW(Keys.Back), "-"
                '  --------- Ergebnisse löschen wenn Wert im TextBox geändert wird---------------
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
        '  ------------------------

    End Sub

    ''' <summary>
    ''' Initial state on load: today's date is filled in, and only afterwards are the flags reset,
    ''' so the control starts out as unchanged and not yet calculated.
    ''' </summary>
    Private Sub Control_2Achs_Sattel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A programmatic Text assignment raises no KeyPress, so this does not check
        ' CheckBoxSpeichern.
        TextDatum.Text = Date.Today
        TextKunde.Focus()
        CheckBoxSpeichern.Checked = False
        ' The calculation flag is kept as the string "FALSE" in a text box rather than as a
        ' Boolean.
        TextCheckedBerechnung.Text = "FALSE"

        ' Chr(13) separates the tooltip lines; this text tells the user that X1 is measured from
        ' the centre of the front axle to the centre of the weight, negative when the weight sits
        ' ahead of that axle.
        ToolTip1.SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
        ToolTip1.SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
        ToolTip1.SetToolTip(Label45, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
        ToolTip1.SetToolTip(Label43, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & _
        "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

        ' The same hint about additional weights (driver, tank, toolboxes) is attached both to the
        ' label and to each description box.
        ToolTip1.SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
        ToolTip1.SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
        ToolTip1.SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
        ToolTip1.SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
        ToolTip1.SetToolTip(TextBeschreibung3, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

        ' Label21 and Button1 share one tooltip explaining that the remaining fifth-wheel weight
        ' can come from the button or be typed by hand.
        ToolTip1.SetToolTip(Label21, "Verbleibendes Gewicht für Sattellast:" & Chr(13) & "Zul. Gesamtgewicht MINUS Leergewicht und zusätzliche Gewichte." & Chr(13) & _
        "Kann mit Button automatisch berechnet werden" & Chr(13) & "oder auch manuell eigegeben werden.")
        ToolTip1.SetToolTip(Button1, "Verbleibendes Gewicht für Sattellast:" & Chr(13) & "Zul. Gesamtgewicht MINUS Leergewicht und zusätzliche Gewichte." & Chr(13) & _
        "Kann mit Button automatisch berechnet werden" & Chr(13) & "oder auch manuell eigegeben werden.")
    End Sub

    ''' <summary>
    ''' Computes the remaining weight as the permissible gross weight minus the empty weight, the
    ''' driver weight and the three extra weights, then writes it into TextAufbauGew.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Both-empty case is tested first, so the user gets one message naming both fields instead
        ' of two messages in a row.
        If TextZulGG.Text = "" And TextLeerGG.Text = "" Then
            MessageBox.Show("Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13) & "zulässiges Gesamtgewicht" & Chr(13) & _
            "Fahrgestell Leergewicht", "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
            Exit Sub
        End If
        If TextZulGG.Text = "" Then
            MessageBox.Show("Es fehlt noch folgender Wert für die Berechnung:" & Chr(13) & Chr(13) & "zulässiges Gesamtgewicht", _
                             "AXLE-LOAD 2.0 - fehlender Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
            Exit Sub
        End If
        If TextLeerGG.Text = "" Then
            MessageBox.Show("Es fehlt noch folgender Wert für die Berechnung:" & Chr(13) & Chr(13) & "Fahrgestell Leergewicht", _
                             "AXLE-LOAD 2.0 - fehlender Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextLeerGG.Focus()
            Exit Sub
        End If

        ' Holds the previous value of TextAufbauGew; it stays 0 when that box is empty, so an
        ' empty box and a result of 0 count as unchanged.
        Dim AufbauGewAlt# = 0
        Try
            ZusaetzlicheGewichteAbfragen()

            ' The old value is read before the box is overwritten; if it cannot be parsed, the
            ' Catch exits with the box untouched.
            If TextAufbauGew.Text <> "" Then AufbauGewAlt# = CDbl(TextAufbauGew.Text)

            ' Example: 18000 - 7000 - 75 - 300 - 0 - 0 gives "10625". CDbl on an empty or
            ' non-numeric box throws InvalidCastException, which the Catch below turns into a
            ' message.
            TextAufbauGew.Text = CStr(CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - _
                                         CDbl(TextBeschreibungGew2.Text) - CDbl(TextBeschreibungGew3.Text))
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' Only cast and overflow errors are caught here; any other exception propagates to the
            ' caller.
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' Re-parses the text just written to check the sign; for example 18000 - 7000 - 12000 =
        ' -1000 is rejected, and the box and results are cleared.
        If CDbl(TextAufbauGew.Text) < 0 Then
            MessageBox.Show("Sattellast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) & "Gewicht kann kein Minuswert sein!" & Chr(13) & "(zusätzliche Gewichte zu groß?)", _
                             "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        End If
        ' Results are cleared only when the value actually changed, so recomputing the same 10625
        ' keeps an existing calculation on screen.
        If AufbauGewAlt# <> CDbl(TextAufbauGew.Text) Then ClearErgebnis()
        ' Focus moves to the computed field so the user can adjust the value by hand, as the
        ' tooltip allows.
        TextAufbauGew.Focus()
    End Sub

End Class
