Partial Public Class Control_3Achs_Kuehl_Unterfalt
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label40 As System.Windows.Forms.Label

    Friend WithEvents Label38 As System.Windows.Forms.Label

    Friend WithEvents Label41 As System.Windows.Forms.Label

    Friend WithEvents Label37 As System.Windows.Forms.Label

    Friend WithEvents Label36 As System.Windows.Forms.Label

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox

    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox

    Friend WithEvents TextDatum As System.Windows.Forms.TextBox

    Friend WithEvents TextFzg As System.Windows.Forms.TextBox

    Friend WithEvents Label3 As System.Windows.Forms.Label

    Friend WithEvents TextKunde As System.Windows.Forms.TextBox

    Friend WithEvents Label2 As System.Windows.Forms.Label

    Friend WithEvents LabelDatum As System.Windows.Forms.Label

    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

    '''<summary>Ist für TextBox von nicht-Berechnungs-Feldern (Kunde, Kennung, Datum, Beschreibung Aufbau etc). Zeigt bei Betätigen von Buchstabentasten oder Enter im Textfeld an, dass Fzg. gespeichert werden kann. Wenn Eingabe in Feld gelöscht wird, gibt es ebenfalls Anzeige, dass gespeichert werden kann.</summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextKunde.KeyPress, TextDatum.KeyPress, TextFzg.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress, TextKuehlGeraet.KeyPress, TextSELLAVIO.KeyPress, TextAufbauArt.KeyPress
        ' This is set before the check, so even a rejected "|" marks the vehicle as unsaved.
        CheckBoxSpeichern.Checked = True
        Select Case e.KeyChar
            ' "|" is the only character refused in these free-text fields. Every other key passes.
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)  'Das Zeichen wird aus dem Buffer entfernt und der Eingabefokus bleibt in der Textbox.
        End Select
    End Sub

    ''' <summary>Ist für TextBox von Berechnungs-Feldern ohne X1-Entfernung. Sind nur Zahlen und Löschtaste erlaubt.</summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextZulGG.KeyPress, TextZulHA2.KeyPress, TextZulVA.KeyPress, TextZulHA.KeyPress, TextLeerVA.KeyPress, TextLeerHA.KeyPress, TextKuehl_A.KeyPress, TextKuehlGewicht.KeyPress, TextAufbauWB.KeyPress, TextAufbauWB2.KeyPress, TextAufbauGew.KeyPress, TextFahrerGewicht.KeyPress, TextBeschreibungGew1.KeyPress, TextSELLAVIOGewicht.KeyPress, TextSELLAVIO_A.KeyPress, TextAufbauLaenge.KeyPress
        Select Case e.KeyChar
            ' Only single digits and backspace get through. Letters, spaces, decimal separators
            ' and minus signs are refused in these weight and distance fields.
            Case "0" To "9"
            Case Chr(8)
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)  'Das Zeichen wird aus dem Buffer entfernt und der Eingabefokus bleibt in der Textbox.
                Exit Sub                'Sub verlassen, damit Textbox nicht geleert wird.
        End Select
        ' Every accepted key changes an input of the calculation, so the shown results no longer
        ' apply.
        ClearErgebnis()             'Ergebnisfelder der Berechnung löschen
        CheckBoxSpeichern.Checked = True
    End Sub

    ''' <summary>Entfernt beim Betätigen der Entf-Taste die Berechnungsergebnisse (ClearErgebnisse-Sub), da diese nicht mehr zutreffen können.</summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextZulGG.KeyDown, TextZulHA2.KeyDown, TextZulVA.KeyDown, TextZulHA.KeyDown, TextLeerVA.KeyDown, TextLeerHA.KeyDown, TextKuehl_A.KeyDown, TextKuehlGewicht.KeyDown, TextAufbauZ.KeyDown, TextAufbauWB.KeyDown, TextAufbauWB2.KeyDown, TextAufbauGew.KeyDown, TextAufbauLaenge.KeyDown, TextFahrerGewicht.KeyDown, TextBeschreibungGew1.KeyDown, TextSELLAVIOGewicht.KeyDown, TextSELLAVIO_A.KeyDown, TextBeschreibung1X1.KeyDown, TextFahrerX1.KeyDown
        Select Case e.KeyCode
            ' The Delete key raises no KeyPress event, so it is caught here in KeyDown. 46 is the
            ' key code of Delete.
            Case 46                      'Entf-Taste
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()         'Ergebnisfelder der Berechnung löschen
        End Select
    End Sub

    '''<summary>Ist für TextBox von nicht-Berechnungs-Feldern (Kunde, Kennung, Datum, Beschreibung Aufbau etc). Die Eingabe wird ebenfalls wie bei den Sonderzeichen der EntfTasteBehandeln-Sub abgefangen.</summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextKunde.KeyDown, TextDatum.KeyDown, TextFzg.KeyDown, TextSELLAVIO.KeyDown, TextBeschreibung1.KeyDown, TextFahrerBeschreibung.KeyDown, TextKuehlGeraet.KeyDown, TextAufbauArt.KeyDown
        Select Case e.KeyCode
            ' Only marks the change. These fields do not feed the calculation, so the results stay
            ' as they are.
            Case 46
                CheckBoxSpeichern.Checked = True
                'Falls Eingabe direkt über Löschtaste geleert wird => speichern ermöglichen.
        End Select
    End Sub

    ''' <summary>Ist für Schwerpunktsabstände X1. Zusätzlich ist noch das "-" nach oben erlaubt.</summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauZ.KeyPress, TextBeschreibung1X1.KeyPress, TextFahrerX1.KeyPress
        Select Case e.KeyChar
            Case "0" To "9"
            Case Chr(8)
            ' The minus sign is accepted at any place in the text. It is meant for centres of
            ' gravity in front of the front axle, which are entered as negative values.
            Case "-"
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)  'Das Zeichen wird aus dem Buffer entfernt und der Eingabefokus bleibt in der Textbox.
                Exit Sub            'Sub verlassen, damit Textbox nicht geleert wird.
        End Select
        ClearErgebnis()             'Ergebnisfelder der Berechnung löschen
        CheckBoxSpeichern.Checked = True
    End Sub


    Private Sub Control_3Achs_Kuehl_Unterfalt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The date is turned into text using the current culture format.
        TextDatum.Text = Today
        TextKunde.Focus()
        'Kontrollkästchen zunächst nicht markieren,da beim Start keine Speicherung notwendig, 
        'alle Speicheroperationen laufen über dieses Kästchen.
        CheckBoxSpeichern.Checked = False
        TextCheckedBerechnung.Text = "FALSE"        'Dieses Textfeld geht auf TRUE, wenn die Benutzereingaben plausibel von der Berechung geprüft wurden und nur wenn es TRUE ist, werden die Daten gespeichert (wichtig beim Laden).
        '*************************************************************************************************************************************************************
        With ToolTip1
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & vbCr & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & vbCr & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & vbCr & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label134, "Schwerpunktsabstand A2:" & vbCr & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label144, "Schwerpunktsabstand A2:" & vbCr & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label44, "Schwerpunktsabstand A1:" & vbCr & "Abstand von Stirnwand bis Schwerpunkt Kühlgerät")
            .SetToolTip(Label149, "Schwerpunktsabstand A1:" & vbCr & "Abstand von Stirnwand bis Schwerpunkt Kühlgerät")

            ' The same text is given to the label and the button, so the user sees the formula
            ' wherever the pointer rests.
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & vbCr & _
                        "Gewicht Kühlgerät und Gewicht Ladebordwand." & vbCr & "Kann mit Button automatisch berechnet werden" & vbCr & _
                        "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & vbCr & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte," & vbCr & _
                        "Gewicht Kühlgerät und Gewicht Ladebordwand." & vbCr & "Kann mit Button automatisch berechnet werden" & vbCr & _
                        "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Label142, "Theoretischer Radstand:" & vbCr & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & vbCr & _
                        "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Label143, "Theoretischer Radstand:" & vbCr & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & vbCr & _
                        "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(LabelZeichnungWBT, "Theoretischer Radstand:" & vbCr & "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" & vbCr & _
            "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")

        End With

    End Sub

    ''' <summary>Button "automatisches Gewicht" wird u. a. für die Aufbaugewichtsversion gebraucht. Dort muss nicht mehr das ganze Fahrzeug (Kühllahrgestell) angegeben werden, sondern nur noch bis nach dem Fahrgestell-Anbau. Deswegen gibt es die Checkbox nicht grundsätzlich (alle Eingaben der Masse müssen minus Aufbaumasse eingegeben werden), sondern nur bis zu selbigen des FG-Anbaus. Der Button hat also gleich zwei Funktionen: Erleichterung der Berechnung (automatische Aufbaumasse) und Vereinfachung / Übersichtlichkeit der Form.</summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim Fehler As Boolean = False
        Dim Nachricht As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr
        ' Each empty required field adds a line to the message and takes the focus. The focus
        ' therefore ends on the last missing field in this order. If gross weight and tail-lift
        ' weight are both missing, it lands on TextSELLAVIOGewicht.
        If TextZulGG.Text = "" Then
            Fehler = True
            Nachricht = Nachricht & "Zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            Fehler = True
            Nachricht = Nachricht & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        If TextKuehlGewicht.Text = "" Then
            Fehler = True
            Nachricht = Nachricht & "Gewicht Kühlgerät" & vbCr
            TextKuehlGewicht.Focus()
        End If
        If TextSELLAVIOGewicht.Text = "" Then
            Fehler = True
            Nachricht = Nachricht & "Gewicht Ladebordwand" & vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        ' Stops before anything is written. No field is changed when values are missing.
        If Fehler = True Then
            MessageBox.Show(Nachricht, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If


        ' Keeps the weight from before the recalculation, so that the results are cleared only if
        ' it changes.
        Dim AufbauGewichtAlt As Double = 0

        Try
            ' This must run before the subtraction. It turns empty extra-weight fields into 0, because
            ' an empty text cannot be converted to a number.
            ZusaetzlicheGewichteAbfragen()

            If TextAufbauGew.Text <> "" Then
                ' The text is converted to Double, so a fraction is kept for the comparison below.
                AufbauGewichtAlt = TextAufbauGew.Text
            End If

            ' The text values are converted to numbers for the subtraction and the result is written
            ' back as text. For example, 26000 - 9000 - 75 - 0 - 800 - 1200 gives 14925. An empty
            ' weight field fails this conversion, which is why the required fields are checked first
            ' and the extra weights are filled before this line.
            TextAufbauGew.Text = TextZulGG.Text - TextLeerGG.Text - TextFahrerGewicht.Text - TextBeschreibungGew1.Text - TextSELLAVIOGewicht.Text - TextKuehlGewicht.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' The text is compared as a number. For example, 10000 - 9000 - 500 - 300 - 200 - 100
        ' gives -100, which is rejected. The field and the old results are cleared, so a negative
        ' remaining weight never stays on the form.
        If TextAufbauGew.Text < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & vbCr & vbCr & "Gewicht kann kein Minuswert sein!" & vbCr & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis()                    'Ergebnisfelder löschen
            TextAufbauGew.Focus()
            Exit Sub
        End If

        ' The old value counts as 0 when the field was empty. Results are kept only when the new
        ' remaining weight equals the old one.
        If AufbauGewichtAlt <> TextAufbauGew.Text Then          'Werte sind ungleich, also ist eine neue Berechnung nötig => alte Werte löschen
            ClearErgebnis()                                     'Ergebnisfelder löschen
        End If

        TextAufbauGew.Focus()
    End Sub

    Private Sub ZusaetzlicheGewichteAbfragen()
        ' OrElse stops after the empty-text test, so an empty field is never compared with 0 as a
        ' number. A zero or empty weight also sets its X1 distance to 0, so an unused entry gives
        ' no lever arm.
        If TextFahrerGewicht.Text = "" OrElse TextFahrerGewicht.Text = 0 Then
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0
        End If
        If TextBeschreibungGew1.Text = "" OrElse TextBeschreibungGew1.Text = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        End If
    End Sub

End Class
