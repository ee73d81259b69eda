' Input form for the axle-load calculation of a three-axle chassis with a tail lift. It filters
' what may be typed into its text boxes, tracks edits through CheckBoxSpeichern, and derives the
' weight left for body and payload. Header fields accept any key except "|". Weight and distance
' fields accept only digits and backspace, and X1 distance fields also accept a minus sign. Every
' accepted key or Delete in a calculation field calls ClearErgebnis and ticks CheckBoxSpeichern,
' so each input change passes through both. Button1 checks the required weights, zero-fills the
' optional extra weights through ZusaetzlicheGewichteAbfragen, and writes gross weight minus all
' other weights into TextAufbauGew.
Partial Public Class Control_3Achs_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextLeerHA As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextZulHA As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIO_Y As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungY As System.Windows.Forms.Label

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

#Region "Ereignisse"

#Region "Eigene UseControl"

    'Tastaturereignisse behandeln:
    '===============================================
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextKunde.KeyPress, TextFzg.KeyPress, TextAufbauArt.KeyPress, TextDatum.KeyPress, TextSELLAVIO.KeyPress, TextBeschreibung2.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress
        ' This is set before the key is checked, so even a refused "|" marks the form as changed.
        CheckBoxSpeichern.Checked = True

        Select Case e.KeyChar
            ' Only the pipe character is refused here; letters, digits and punctuation all pass
            ' through unchanged.
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Replacing KeyChar with the null character keeps the refused key from being
                ' entered as typed.
                e.KeyChar = Nothing
        End Select

    End Sub

    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
                                            TextSELLAVIOGewicht.KeyPress, TextSELLAVIO_A.KeyPress, TextAufbauWB.KeyPress, _
                                            TextAufbauWB2.KeyPress, TextBeschreibungGew1.KeyPress, TextBeschreibungGew2.KeyPress, TextFahrerGewicht.KeyPress, _
                                            TextAufbauLaenge.KeyPress, TextAufbauGew.KeyPress, TextLeerVA.KeyPress, _
                                            TextZulHA2.KeyPress, TextZulGG.KeyPress, TextLeerHA.KeyPress, TextZulHA.KeyPress, _
                                            TextZulVA.KeyPress, TextSELLAVIO_Y.KeyPress
        'Nur Ziffern und BackSpace zulassen (System zieht Komma automatisch?!?)
        Select Case e.KeyChar
            ' The comma and the minus sign are not in this set, so typing alone gives whole
            ' non-negative numbers. Backspace is listed because it also arrives as a KeyPress.
            Case "0" To "9", ControlChars.Back
                ' ClearErgebnis runs on each accepted key, backspace included, so every edit to a
                ' calculation input goes through it.
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                ' Any other key, such as a letter or a comma, shows the error and is then
                ' discarded.
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Nothing

        End Select
    End Sub

    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
                                            TextBeschreibung1X1.KeyPress, TextBeschreibung2X1.KeyPress, TextFahrerX1.KeyPress, TextAufbauZ.KeyPress
        'X1 kann auch negativ werden

        'Nur Ziffern, Minus und BackSpace zulassen (System zieht Komma automatisch?!?)
        Select Case e.KeyChar
            ' These are the same rules as for the weight fields plus "-", because X1 is measured
            ' from the front axle and a centre of gravity ahead of it is entered as a negative
            ' value. The position of the minus sign is not checked here.
            Case "0" To "9", ControlChars.Back, "-"
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Nothing

        End Select
    End Sub

    ''' <summary>
    ''' Delete raises no KeyPress in Windows Forms, so KeyDown is used to give Delete the same
    ''' effect as an accepted key in the numeric and X1 fields.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextLeerHA.KeyDown, _
                                    TextSELLAVIOGewicht.KeyDown, TextSELLAVIO_A.KeyDown, TextAufbauWB.KeyDown, _
                                    TextAufbauWB2.KeyDown, TextBeschreibungGew1.KeyDown, _
                                    TextBeschreibungGew2.KeyDown, TextFahrerGewicht.KeyDown, TextZulHA2.KeyDown, _
                                    TextAufbauLaenge.KeyDown, TextAufbauGew.KeyDown, TextLeerVA.KeyDown, _
                                    TextAufbauZ.KeyDown, TextZulGG.KeyDown, TextSELLAVIO_Y.KeyDown, _
                                    TextBeschreibung2X1.KeyDown, TextBeschreibung1X1.KeyDown, TextFahrerX1.KeyDown, _
                                    TextZulHA.KeyDown, TextZulVA.KeyDown
        If e.KeyCode = Keys.Delete Then
            CheckBoxSpeichern.Checked = True
            ClearErgebnis()
        End If

    End Sub

    ''' <summary>
    ''' This is the counterpart for the header fields: Delete only marks the form as changed and
    ''' leaves ClearErgebnis alone, matching their KeyPress handler.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextKunde.KeyDown, _
                                                                          TextFzg.KeyDown, _
                                                                          TextAufbauArt.KeyDown, _
                                                                          TextDatum.KeyDown, _
                                                                          TextSELLAVIO.KeyDown, _
                                                                          TextBeschreibung2.KeyDown, _
                                                                          TextBeschreibung1.KeyDown, _
                                                                          TextFahrerBeschreibung.KeyDown
        If e.KeyCode = Keys.Delete Then CheckBoxSpeichern.Checked = True
    End Sub

#End Region

    'Sonstige Ereignisse
    '===============================================
    Private Sub Control_3Achs_SELLAVIO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Assigning a Date to Text converts it to a string in the current culture's date format.
        TextDatum.Text = Date.Today
        TextKunde.Focus()
        ' The flag is reset after the assignment above. The handlers here react only to key
        ' events, so text set in code does not tick it.
        CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"    'Muss am Ende des Ladevorgangs auf TRUE gesetzt werden

        'Infotexte:
        With ToolTip1
            ' vbCr separates the tooltip lines; the same three-line X1 text is attached to each of
            ' the three X1 labels.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & vbCr & _
                                     "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                                     "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & vbCr & _
                                     "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                                     "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & vbCr & _
                                     "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & _
                                     "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Label37, "Zusätzliche Gewichte:" & vbCr & _
                                         "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            ' The extra-weight hint is set on the caption label and on each description box, so it
            ' appears on any of those fields.
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & vbCr & _
                         "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & vbCr & _
                                            "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & vbCr & _
                                            "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(Label144, "Schwerpunktsabstand A:" & vbCr & _
                                        "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label134, "Schwerpunktsabstand A:" & vbCr & _
                                        "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")

            ' Label21 and Button1 share one text because TextAufbauGew can be filled by the button
            ' or typed by hand.
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & _
                                            "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Ladebordwand." & vbCr & _
                                            "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & _
                                 "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Ladebordwand." & vbCr & _
                                 "Kann mit Button automatisch berechnet werden" & vbCr & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")

            .SetToolTip(Label142, "Theoretischer Radstand:" & vbCr & _
                                        "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & vbCr & _
                                        "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Label143, "Theoretischer Radstand:" & vbCr & _
                                        "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & vbCr & _
                                        "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(LabelZeichnungWBT, "Theoretischer Radstand:" & vbCr & _
                                           "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" & vbCr & _
                                           "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")

        End With
    End Sub

    'Ereignisse: Buttonclick
    '==============================================
    Private Sub ButtonAutomGewicht_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Prüfen, ob alle Gewichte da sind
        Dim EtwasFehlt As Boolean = False
        ' Each missing field name is appended on its own line under this heading, so one message
        ' lists all of them.
        Dim FehlendeWerteText As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' EtwasFehlt becomes True as soon as one value is missing. Each missing field takes the
        ' focus in turn, so the last one found (Ladebordwand before Leergewicht before
        ' Gesamtgewicht) keeps it.
        If TextZulGG.Text = "" Then
            EtwasFehlt = True
            FehlendeWerteText = FehlendeWerteText & "Zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            EtwasFehlt = True
            FehlendeWerteText = FehlendeWerteText & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        ' Only these three weights are required. The optional extra weights are zero-filled later
        ' instead of being reported.
        If TextSELLAVIOGewicht.Text = "" Then
            EtwasFehlt = True
            FehlendeWerteText = FehlendeWerteText & "Gewicht Ladebordwand" & vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        'Errorbox
        If EtwasFehlt = True Then
            ' Leaving before any arithmetic means TextAufbauGew is not touched when a required
            ' weight is missing.
            MessageBox.Show(FehlendeWerteText, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        'Soll nur berechnet werden wenn der Wert neu ist
        Dim AlterAufbauwert As Double = 0
        ' The Try also covers the zero-filling, so a non-numeric extra weight that fails
        ' conversion there gets the same message. Exception types other than the two listed are
        ' not caught.
        Try
            'Falls andere Werte nicht gefüllt sind:
            ZusaetzlicheGewichteAbfragen()

            ' The previous body weight is kept, fraction included, so the results are cleared only
            ' when the new value differs.
            If TextAufbauGew.Text <> "" Then AlterAufbauwert = TextAufbauGew.Text

            ' Each string is converted to Double by VB's implicit conversion, and the Double
            ' result is written back as text. Example: 26000 - 11000 - 75 - 0 - 0 - 1200 gives
            ' 13725.
            TextAufbauGew.Text = TextZulGG.Text - TextLeerGG.Text - TextFahrerGewicht.Text _
                                 - TextBeschreibungGew1.Text - TextBeschreibungGew2.Text _
                                 - TextSELLAVIOGewicht.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' The text is converted to a number for this comparison. Example: 7500 - 6000 - 75 - 200 -
        ' 0 - 1500 = -275, which ends up here.
        If TextAufbauGew.Text < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & _
                            vbCr & vbCr & "Gewicht kann kein Minuswert sein!" & vbCr & _
                            "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)

            TextAufbauGew.Text = "" 'Mit Korrekten Werten neu berechnen
            ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        End If

        ' An empty previous value counts as 0, so a new remainder of 0 does not call
        ' ClearErgebnis. Example: 13725 both before and after also leaves it uncalled.
        If AlterAufbauwert <> TextAufbauGew.Text Then ClearErgebnis()  'Alles gleich, dann nicht berechnen

        ' Focus ends on the computed field whether or not the value changed.
        TextAufbauGew.Focus()
    End Sub

    ''' <summary>
    ''' This is called before the subtraction so each extra weight field holds a number. The empty
    ''' check comes first because OrElse then skips comparing "" with 0, a conversion that would
    ''' fail.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        If TextFahrerGewicht.Text = "" OrElse TextFahrerGewicht.Text = 0 Then
            ' When a weight is empty or zero, its X1 distance is forced to 0 as well, so a lever
            ' arm with no weight on it is discarded.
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

#End Region

End Class
