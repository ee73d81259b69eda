' Lets the user enter the weights and centre-of-gravity distances for a three-axle tractor unit
' with a crane, and checks that input keystroke by keystroke. Weight fields accept only digits and
' backspace. Distance fields also accept a minus sign. Description fields reject only the pipe
' character. Every accepted edit sets CheckBoxSpeichern, and edits to number fields also call
' ClearErgebnis. Button1 works out the weight left for the fifth-wheel load: it first fills empty
' additional-weight fields with zero, then subtracts every known weight from the permitted gross
' weight.
Partial Public Class Control_3Achs_Sattel_Front
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label82 As System.Windows.Forms.Label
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
    Friend WithEvents Label43 As System.Windows.Forms.Label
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
    ''' <summary>
    ''' Filled once in the Load handler, which attaches multi-line hints to labels, text boxes and
    ''' Button1.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Set to True by every key handler below and reset to False on load, so it records that the
    ''' user has changed something since the control opened.
    ''' </summary>
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox
    Friend WithEvents TextDatum As System.Windows.Forms.TextBox
    Friend WithEvents TextKunde As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Handles the free-text heading fields. CheckBoxSpeichern is set before the character is
    ''' checked, so a rejected "|" still marks the control as changed.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauArt.KeyPress, _
        TextFzg.KeyPress, TextKunde.KeyPress, TextDatum.KeyPress, TextBeschreibung1.KeyPress, _
        TextFahrerBeschreibung.KeyPress, TextKran.KeyPress, TextBeschreibung2.KeyPress
        CheckBoxSpeichern.Checked = True
        Select Case e.KeyChar
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, _
                                "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Setting KeyChar to Chr(0) makes the TextBox drop the typed character, so "|"
                ' never reaches the text.
                e.KeyChar = Chr(0)
            Case Else
                'nix
        End Select
    End Sub

    ''' <summary>
    ''' Handles weight and axle-load fields, which take only unsigned whole numbers. Minus signs,
    ''' decimal separators and spaces are all rejected with a message box.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextZulGG.KeyPress, TextLeerHA.KeyPress, _
        TextAufbauGew.KeyPress, TextZulHA.KeyPress, TextKranGewicht.KeyPress, _
        TextKran_A.KeyPress, TextKran_Y.KeyPress, TextAufbauWB.KeyPress, _
        TextBeschreibungGew1.KeyPress, TextBeschreibungGew2.KeyPress, _
        TextAufbauWB2.KeyPress, TextZulHA2.KeyPress, _
        TextFahrerGewicht.KeyPress, TextZulVA.KeyPress, _
        TextLeerVA.KeyPress
        Select Case e.KeyChar
            ' Chr(08) is backspace. Without this case, deleting a digit with backspace would be
            ' refused.
            Case "0" To "9", Chr(08) 'zahl oder Backspace
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, _
                                "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub

    ''' <summary>
    ''' The Delete key raises KeyDown but no KeyPress, so the KeyPress handlers never see it. This
    ''' handler gives Delete the same effect as an accepted keystroke in the number fields.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBeschreibung1X1.KeyDown, _
        TextBeschreibung2X1.KeyDown, TextFahrerX1.KeyDown, TextAufbauZ.KeyDown, _
        TextAufbauLaenge.KeyDown, TextZulGG.KeyDown, TextLeerHA.KeyDown, _
        TextAufbauGew.KeyDown, TextKranGewicht.KeyDown, TextKran_A.KeyDown, _
        TextKran_Y.KeyDown, TextAufbauWB.KeyDown, TextBeschreibungGew1.KeyDown, _
        TextBeschreibungGew2.KeyDown, TextAufbauWB2.KeyDown, _
        TextZulHA2.KeyDown, TextFahrerGewicht.KeyDown, TextZulVA.KeyDown, _
        TextZulHA.KeyDown, TextLeerVA.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
            Case Else
                'nix
        End Select
    End Sub

    ''' <summary>
    ''' Same handling of Delete for the heading text fields, but without calling ClearErgebnis,
    ''' because those fields are not used in the calculation.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextAufbauArt.KeyDown, _
        TextFzg.KeyDown, TextKunde.KeyDown, TextDatum.KeyDown, TextBeschreibung1.KeyDown, _
        TextFahrerBeschreibung.KeyDown, TextKran.KeyDown, TextBeschreibung2.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
            Case Else
                'nix
        End Select
    End Sub

    ''' <summary>
    ''' Distance (X1) fields also accept Chr(45), a minus sign, because a centre of gravity ahead of
    ''' the front axle is entered as a negative value. The check is per keystroke, so a minus can be
    ''' typed at any position in the text.
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBeschreibung1X1.KeyPress, _
        TextBeschreibung2X1.KeyPress, TextFahrerX1.KeyPress, TextAufbauZ.KeyPress, TextAufbauLaenge.KeyPress

        Select Case e.KeyChar
            Case "0" To "9", Chr(08), Chr(45) 'zahl, Backspace oder -
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, _
                                "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub

    Private Sub Control_3Achs_Sattel_Front_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Date.Today is converted implicitly to text in the current culture's short date format.
        TextDatum.Text = Date.Today
        TextKunde.Focus()
        ' Clears the changed flag after start-up, so opening the control alone does not count as a
        ' change.
        CheckBoxSpeichern.Checked = False
        ' The calculation state is kept as the string "FALSE" in a text box, not as a Boolean.
        TextCheckedBerechnung.Text = "FALSE"

        With ToolTip1
            ' Chr(13) starts a new line inside the tooltip text. The same X1 hint is attached to
            ' each of the three distance labels.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" + Chr(13) + "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" + Chr(13) + _
                                                                     "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" + Chr(13) + "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" + Chr(13) + _
                                                                     "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" + Chr(13) + "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" + Chr(13) + _
                                                                     "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" + Chr(13) + "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" + Chr(13) + "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" + Chr(13) + "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" + Chr(13) + "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label144, "Schwerpunktsabstand A:" + Chr(13) + "Abstand von Ende Kran bis Schwerpunkt Kran")
            .SetToolTip(Label134, "Schwerpunktsabstand A:" + Chr(13) + "Abstand von Ende Kran bis Schwerpunkt Kran")
            .SetToolTip(Label21, "Verbleibendes Gewicht für Sattellast:" + Chr(13) + "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." + Chr(13) + _
                                                                            "Kann mit Button automatisch berechnet werden" + Chr(13) + "oder auch manuell eigegeben werden.")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Sattellast:" + Chr(13) + "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." + Chr(13) + _
                                                                            "Kann mit Button automatisch berechnet werden" + Chr(13) + "oder auch manuell eigegeben werden.")
            .SetToolTip(Label142, "Theoretischer Radstand:" + Chr(13) + "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" + Chr(13) + _
                                                               "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Label143, "Theoretischer Radstand:" + Chr(13) + "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" + Chr(13) + _
                                                               "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(LabelZeichnungWBT, "Theoretischer Radstand:" + Chr(13) + "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" + Chr(13) + _
                                                               "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
        End With
    End Sub

    ''' <summary>
    ''' Checks the three required fields in a fixed order. Each empty field adds a line to the
    ''' message and takes focus, so focus ends on the last missing field in that order. For example,
    ''' if both the gross weight and the crane weight are empty, focus ends on TextKranGewicht.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim fehlermeldung As Boolean = False
        Dim meldungstext As String = "Es fehlen noch folgende Werte für die Berechnung:" + Chr(13) + Chr(13)
        ' Holds the previous fifth-wheel load, so ClearErgebnis runs only when the computed value
        ' actually differs from it. It stays 0 if the field was empty.
        Dim ueberprufung As Double = 0

        If TextZulGG.Text = "" Then
            fehlermeldung = True
            meldungstext += "Zul. Gesamtgewicht" + Chr(13)
            TextZulGG.Focus()
        End If

        If TextLeerGG.Text = "" Then
            fehlermeldung = True
            meldungstext += "Fahrgestell Leergewicht" + Chr(13)
            TextLeerGG.Focus()
        End If

        If TextKranGewicht.Text = "" Then
            fehlermeldung = True
            meldungstext += "Gewicht des Krans" + Chr(13)
            TextKranGewicht.Focus()
        End If

        If fehlermeldung = True Then
            MessageBox.Show(meldungstext, _
                            "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' ZusaetzlicheGewichteAbfragen sits inside the Try, so a non-numeric additional weight
            ' is caught by the same handler as the subtraction.
            Try
                'Überprüfung ob die Textboxen für die zusätzlichen Gewichte Eingaben haben sonst auf 0 setzen:
                ZusaetzlicheGewichteAbfragen()
                If TextAufbauGew.Text <> "" Then
                    ' Implicit String-to-Double conversion. Non-numeric text here also throws
                    ' InvalidCastException and is caught below.
                    ueberprufung = TextAufbauGew.Text
                End If
                ' Worked example: gross weight 18000, empty weight 7000, driver 75, the two extra
                ' weights 0 and 0, crane 1500, giving 18000 − 7000 − 75 − 0 − 0 − 1500 = 9425.
                TextAufbauGew.Text = CStr(CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) _
                                           - CDbl(TextFahrerGewicht.Text) _
                                           - CDbl(TextBeschreibungGew1.Text) _
                                           - CDbl(TextBeschreibungGew2.Text) _
                                           - CDbl(TextKranGewicht.Text))
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' A negative result means the subtracted weights exceed the permitted gross weight.
            ' For example, 18000 − 7000 − 12000 = −1000. The field is then emptied and focused so
            ' the value can be corrected or typed in by hand.
            If CDbl(TextAufbauGew.Text) < 0 Then
                MessageBox.Show("Sattellast: " & TextAufbauGew.Text & " kg" + Chr(13) + Chr(13) + "Gewicht kann kein Minuswert sein!" + Chr(13) + "(zusätzliche Gewichte zu groß?)", _
                                "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
                TextAufbauGew.Text = ""
                ClearErgebnis()
                TextAufbauGew.Focus()
            Else
                ' If the newly computed load is the same as the old one, earlier results are left
                ' in place.
                If ueberprufung <> CDbl(TextAufbauGew.Text) Then
                    ClearErgebnis()
                Else
                    'nix
                End If
                TextAufbauGew.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Must run before the subtraction in ButtonAutomGewicht_Click, because CDbl cannot convert an
    ''' empty field. An empty or zero weight is written as "0", and its X1 distance is set to "0" as
    ''' well, so a missing weight also has no lever arm. Weights that are not zero keep their X1
    ''' value unchanged.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        ' OrElse skips the CDbl call when the text is empty, which would otherwise throw.
        ' Assigning the integer 0 to Text stores the string "0".
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0
        Else
        End If
        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        Else
        End If
        If TextBeschreibungGew2.Text = "" OrElse CDbl(TextBeschreibungGew2.Text) = 0 Then
            TextBeschreibungGew2.Text = 0
            TextBeschreibung2X1.Text = 0
        Else
        End If
    End Sub

End Class
