' Filters and reacts to keyboard input in the text fields of a three-axle refrigerated-vehicle
' input control, and calculates the weight left for body and payload. Description fields only
' block the "|" character. Numeric fields accept digits and backspace, and the X1 position fields
' also accept a minus sign. Any accepted change sets CheckBoxSpeichern, and numeric changes also
' call ClearErgebnis, so earlier results are reset before recalculation. The button handler first
' checks the required fields, then normalises the extra weights through
' ZusaetzlicheGewichteAbfragen, and only then subtracts every weight from the permitted gross
' weight.
Partial Public Class Control_3Achs_Kuehl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextBeschreibung2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung1 As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerBeschreibung As System.Windows.Forms.TextBox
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
    Friend WithEvents TextLeerHA As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextZulHA As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox


    ' ******************************************************************************************************************************************
    ' ******************************************************************************************************************************************
    ' ******************************************************************************************************************************************


    'Eingaben von Ziffern, Backspace und entferne Behandeln:

    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextKunde.KeyPress, TextFzg.KeyPress, TextKuehlGeraet.KeyPress, TextAufbauArt.KeyPress, TextDatum.KeyPress, TextBeschreibung2.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress

        ' The save flag is set before the character is checked, so even a rejected "|" marks the
        ' control as changed.
        CheckBoxSpeichern.Checked = True

        ' Any character other than "|" passes through, including letters, digits and punctuation,
        ' because these fields hold free text.
        Select Case e.KeyChar
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Weight and length fields allow no decimal separator and no minus sign, so only whole
    ''' non-negative numbers can be typed. For example, in "1,5" the comma is rejected.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextZulGG.KeyPress, TextFahrerGewicht.KeyPress, TextBeschreibungGew1.KeyPress, TextAufbauGew.KeyPress, TextAufbauLaenge.KeyPress, TextBeschreibungGew2.KeyPress, TextLeerVA.KeyPress, TextZulHA2.KeyPress, TextKuehl_A.KeyPress, TextAufbauWB.KeyPress, TextAufbauWB2.KeyPress, TextKuehlGewicht.KeyPress, TextLeerHA.KeyPress, TextZulHA.KeyPress, TextZulVA.KeyPress


        Select Case e.KeyChar
            Case "0" To "9"

            ' Backspace must be listed explicitly, otherwise deleting a digit would fall into Case
            ' Else and show the error box.
            Case vbBack

            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
                ' Leaving here skips ClearErgebnis and the save flag, so a rejected key changes
                ' neither the results nor the changed state.
                Exit Sub
        End Select

        Call ClearErgebnis()
        CheckBoxSpeichern.Checked = True
    End Sub

    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFahrerX1.KeyPress, TextBeschreibung2X1.KeyPress, TextBeschreibung1X1.KeyPress, TextAufbauZ.KeyPress
        'wie TextBoxEreignisseBerechnung. Nur zusätzlich Minuszeichen erlaubt

        Select Case e.KeyChar
            ' The minus sign lets a centre of gravity in front of the front axle be entered as a
            ' negative distance, as the X1 tooltips describe.
            Case "0" To "9", vbBack, "-"

            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
                Exit Sub
        End Select

        Call ClearErgebnis()
        CheckBoxSpeichern.Checked = True
    End Sub

    ''' <summary>
    ''' The Delete key raises no KeyPress event in Windows Forms, so these KeyDown handlers catch
    ''' it. Without them, deleting text in a numeric field would leave old results and the save flag
    ''' untouched.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextFahrerGewicht.KeyDown, TextFahrerX1.KeyDown, TextBeschreibungGew1.KeyDown, TextBeschreibung1X1.KeyDown, TextBeschreibungGew2.KeyDown, TextBeschreibung2X1.KeyDown, TextAufbauGew.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauZ.KeyDown, TextZulGG.KeyDown, TextLeerVA.KeyDown, TextZulHA2.KeyDown, TextKuehl_A.KeyDown, TextAufbauWB.KeyDown, TextAufbauWB2.KeyDown, TextKuehlGewicht.KeyDown, TextLeerHA.KeyDown, TextZulHA.KeyDown, TextZulVA.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                Call ClearErgebnis()
        End Select
    End Sub

    ''' <summary>
    ''' Header and description fields have no results depending on them, so Delete only marks the
    ''' control as changed here.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextFahrerBeschreibung.KeyDown, TextAufbauArt.KeyDown, TextDatum.KeyDown, TextFzg.KeyDown, TextKunde.KeyDown, TextKuehlGeraet.KeyDown, TextBeschreibung2.KeyDown, TextBeschreibung1.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    ' ******************************************************************************************************************************************
    ' ******************************************************************************************************************************************
    ' ******************************************************************************************************************************************

    Private Sub Control_3Achs_Kuehl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Assigning Date.Today to Text converts the date to a string with the current culture's
        ' settings.
        TextDatum.Text = Date.Today
        TextKunde.Focus()
        ' The save flag and the calculation flag are reset after the date is filled in. Setting
        ' Text in code raises no KeyPress, so a freshly loaded control starts as unchanged and not
        ' calculated.
        Me.CheckBoxSpeichern.Checked = False
        Me.TextCheckedBerechnung.Text = "FALSE"

        With Me.ToolTip1

            ' Chr(13) splits the tooltip text into lines. The same text is attached to all three
            ' X1 labels so every extra weight row explains negative values.
            .SetToolTip(Me.Label49, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Me.Label47, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Me.Label45, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Me.Label37, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextBeschreibung2, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(Me.Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kühlgerät." & Chr(13) & "Kann mit Button automatisch berechnet werden" & Chr(13) & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Me.Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kühlgerät." & Chr(13) & "Kann mit Button automatisch berechnet werden" & Chr(13) & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")

            .SetToolTip(Me.Label142, "Theoretischer Radstand:" & Chr(13) & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Me.Label143, "Theoretischer Radstand:" & Chr(13) & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Me.LabelZeichnungWBT, "Theoretischer Radstand:" & Chr(13) & "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" & Chr(13) & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")


        End With
    End Sub

    ''' <summary>
    ''' This handler calculates the body/payload weight as permitted gross weight minus empty
    ''' weight, the three extra weights and the cooling unit weight.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Dim leer As Boolean = False
        Dim TextLeer As String = "Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13)
        ' A previously empty body weight counts as 0. If the new result is also 0, the comparison
        ' at the end finds no change and results are not cleared.
        Dim Aufbaugewicht_alt As Double = 0


        ' All three required fields are checked before reporting, so one message lists every
        ' missing value. Each missing field takes the focus in turn, so the last missing one keeps
        ' it. For example, if gross weight and cooling weight are both empty, the focus ends on
        ' the cooling weight.
        If Me.TextZulGG.Text = "" Then
            leer = True
            TextLeer = TextLeer & "Zul. Gesamtgewicht" & Chr(13)
            Me.TextZulGG.Focus()
        End If


        ' TextLeerGG is in none of the KeyPress handler lists, so its text is not filtered while
        ' typing. A non-numeric value there is only caught by the Try block below.
        If Me.TextLeerGG.Text = "" Then
            leer = True
            TextLeer = TextLeer & "Fahrgestell Leergewicht" & Chr(13)
            Me.TextLeerGG.Focus()
        End If

        'UEBERPRUEFEN OB KUEHLGEWICHT EINGEGEBEN?

        If TextKuehlGewicht.Text = "" Then
            leer = True
            TextLeer = TextLeer & "Gewicht des Kühlgerätes" & Chr(13)
            Me.TextKuehlGewicht.Focus()
        End If

        If leer = True Then
            MessageBox.Show(TextLeer, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            ' The normalisation runs inside Try because its CDbl calls throw on non-numeric extra
            ' weights. It must come before the subtraction so empty extra weights already read
            ' "0".
            Call ZusaetzlicheGewichteAbfragen()

            If Me.TextAufbauGew.Text <> "" Then
                Aufbaugewicht_alt = CDbl(Me.TextAufbauGew.Text)
            End If

            ' The result is a Double written back as text. For example, 26000 - 9000 - 75 - 0 - 0
            ' - 700 gives "16225".
            Me.TextAufbauGew.Text = CDbl(Me.TextZulGG.Text) - CDbl(Me.TextLeerGG.Text) - CDbl(Me.TextFahrerGewicht.Text) - CDbl(Me.TextBeschreibungGew1.Text) - CDbl(Me.TextBeschreibungGew2.Text) - CDbl(Me.TextKuehlGewicht.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' A negative remainder is rejected, and the field and results are cleared so no negative
        ' body weight stays in place. For example, 7500 - 7000 - 300 - 0 - 0 - 400 gives -200.
        If CDbl(Me.TextAufbauGew.Text) < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) & "Gewicht kann kein Minuswert sein!" & Chr(13) & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.TextAufbauGew.Text = ""
            Call ClearErgebnis()
            Me.TextAufbauGew.Focus()
            Exit Sub
        End If

        ' Results are cleared only when the value actually changed, so pressing the button again
        ' with the same inputs keeps existing results.
        If Aufbaugewicht_alt <> CDbl(Me.TextAufbauGew.Text) Then
            Call ClearErgebnis()
        End If

        Me.TextAufbauGew.Focus()

    End Sub

    ''' <summary>
    ''' Turns each extra weight that is empty or zero into 0 and sets its X1 distance to 0 too, so
    ''' the subtraction always gets numbers and a weightless row carries no lever arm. A non-zero
    ''' weight keeps its X1 as entered, even an empty one.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()

        ' OrElse makes sure CDbl is not called on an empty string. A non-numeric text still throws
        ' here, and the caller catches it.
        If Me.TextFahrerGewicht.Text = "" OrElse CDbl(Me.TextFahrerGewicht.Text) = 0 Then
            ' The integer 0 is converted implicitly, so the field shows "0".
            Me.TextFahrerGewicht.Text = 0
            Me.TextFahrerX1.Text = 0
        End If

        If Me.TextBeschreibungGew1.Text = "" OrElse CDbl(Me.TextBeschreibungGew1.Text) = 0 Then
            Me.TextBeschreibungGew1.Text = 0
            Me.TextBeschreibung1X1.Text = 0
        End If

        If Me.TextBeschreibungGew2.Text = "" OrElse CDbl(Me.TextBeschreibungGew2.Text) = 0 Then
            Me.TextBeschreibungGew2.Text = 0
            Me.TextBeschreibung2X1.Text = 0
        End If

    End Sub


    ' ******************************************************************************************************************************************
    ' ******************************************************************************************************************************************
    ' ******************************************************************************************************************************************

End Class
