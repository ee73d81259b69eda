Partial Public Class Control_2Achs_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung1 As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung2X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung1X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerX1 As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextKunde As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIOGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label

    'Ereignisse für Eingabe der Überschriften
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextKunde.KeyPress, TextDatum.KeyPress, TextFzg.KeyPress, TextSELLAVIO.KeyPress, TextAufbauArt.KeyPress, TextFahrerBeschreibung.KeyPress, TextBeschreibung1.KeyPress, TextBeschreibung2.KeyPress

        'Speicherbutton aktiveren, weil sich Eingabe geändert hat
        CheckBoxSpeichern.Checked = True

        'Eingaben beschränken
        Select Case e.KeyChar
            ' Only the "|" character is refused in header texts. Every other key passes.
            Case Chr(124) 'Zeichen "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub

    'Ereignisse für Eingabe
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFahrerGewicht.KeyPress, TextBeschreibungGew1.KeyPress, TextBeschreibungGew2.KeyPress, TextSELLAVIOGewicht.KeyPress, TextAufbauWB.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauGew.KeyPress, TextZulGG.KeyPress, TextLeerHA.KeyPress, TextZulHA.KeyPress, TextLeerVA.KeyPress, TextZulVA.KeyPress, TextSELLAVIO_A.KeyPress, TextSELLAVIO_Y.KeyPress

        'Eingaben beschränken
        Select Case e.KeyChar
            ' Only backspace and digits pass, so weights and lengths are whole, non-negative
            ' numbers without a decimal separator. Control characters from Ctrl key combinations
            ' also fall into Case Else.
            Case Chr(8), Chr(48) To Chr(57) 'backspace, Ziffer
                'falls die Werte geändert wurden: Ergebnis löschen, Speicherbutton aktiviereren
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select

    End Sub

    'Ereignisse für Entf-Taste -> für Fahrgestellgewicht und alle X1 Werte
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextFahrerGewicht.KeyDown, TextBeschreibungGew1.KeyDown, TextBeschreibungGew2.KeyDown, TextFahrerX1.KeyDown, TextBeschreibung1X1.KeyDown, TextBeschreibung2X1.KeyDown, TextSELLAVIOGewicht.KeyDown, TextAufbauWB.KeyDown, TextAufbauGew.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauZ.KeyDown, TextZulGG.KeyDown, TextLeerHA.KeyDown, TextLeerVA.KeyDown, TextZulHA.KeyDown, TextZulVA.KeyDown, TextSELLAVIO_A.KeyDown, TextSELLAVIO_Y.KeyDown

        Select Case e.KeyCode

            ' The Delete key raises no KeyPress event, so deleting text is caught here to clear
            ' the results and mark the input as changed.
            Case Keys.Delete

                'falls die Werte geändert wurden: Ergebnis löschen, Speicherbutton aktiviereren
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()

        End Select

    End Sub

    'Ereignisse für Entf-Taste -> für Überschrifttexte
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextKunde.KeyDown, TextDatum.KeyDown, TextFzg.KeyDown, TextSELLAVIO.KeyDown, TextAufbauArt.KeyDown, TextFahrerBeschreibung.KeyDown, TextBeschreibung1.KeyDown, TextBeschreibung2.KeyDown

        Select Case e.KeyCode

            ' Header texts do not affect the results, so only the save flag is set here.
            Case Keys.Delete

                'Speicherbutton aktiveren, weil sich Eingabe geändert hat
                CheckBoxSpeichern.Checked = True

        End Select

    End Sub

    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress, TextBeschreibung2X1.KeyPress, TextAufbauZ.KeyPress

        'Eingaben beschränken
        Select Case e.KeyChar
            ' Minus is allowed because a centre of gravity ahead of the front axle is entered as a
            ' negative X1. It is accepted at any position in the text.
            Case Chr(8), Chr(45), Chr(48) To Chr(57) 'backspace, minus und Ziffern erlaubt
                'falls die Werte geändert wurden: Ergebnis löschen, Speicherbutton aktiviereren
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select

    End Sub

    Private Sub Control_2Achs_SELLAVIO_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Initialisierung
        TextDatum.Text = Date.Today 'Datum vorbelegen
        TextKunde.Focus() 'Dateneingabefeld fokussieren
        CheckBoxSpeichern.Checked = False 'noch nicht gespeichert, alle Häckchen aus

        TextCheckedBerechnung.Text = "FALSE" 'bedeutet: Eingaben haben sich noch nicht geändert. Berechnung wurde entweder noch nicht gestartet oder ist schon durch.

        'ToolTips belegen
        With ToolTip1

            ' Chr(13) splits the tooltip text into lines.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & Chr(13) & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")

            .SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & Chr(13) & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")

            .SetToolTip(Label22, "Schwerpunktsabstand A:" & Chr(13) & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Label34, "Schwerpunktsabstand A:" & Chr(13) & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")

            ' The tooltip allows manual entry, but TextAufbauGew still accepts only digits through
            ' the calculation KeyPress handler.
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Ladebordwand." & Chr(13) & "Kann mit Button automatisch berechnet werden" & Chr(13) & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Ladebordwand." & Chr(13) & "Kann mit Button automatisch berechnet werden" & Chr(13) & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")

        End With

    End Sub

    ''' <summary>
    ''' Fills TextAufbauGew with the permitted total weight minus the empty chassis weight, the tail
    ''' lift weight and the three extra weights. Example: 7490 - 4200 - 600 - 75 - 0 - 0 = 2615 kg.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'automatisch gezogenes Ladungsgewicht

        Dim FehlendeWerte As Boolean 'Wahrheitswert fehlender Daten
        Dim FehlendeWerteText As String

        FehlendeWerte = False
        FehlendeWerteText = "Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13)

        If TextZulGG.Text = "" Then
            FehlendeWerte = True 'Variable auf wahr setzen
            FehlendeWerteText = FehlendeWerteText & "Zul. Gesamtgewicht" & Chr(13) 'Text der fehlenden Wert hinzufügen
            ' Each missing field takes the focus in turn, so the focus ends on the last one
            ' checked. The tail lift weight wins over the chassis weight, which wins over the
            ' total weight.
            TextZulGG.Focus() 'Textbox fokusieren, wenn der fehlende Wert vorliegt
        End If
        If TextLeerGG.Text = "" Then
            FehlendeWerte = True
            FehlendeWerteText = FehlendeWerteText & "Fahrgestell Leergewicht" & Chr(13)
            TextLeerGG.Focus()
        End If
        If TextSELLAVIOGewicht.Text = "" Then
            FehlendeWerte = True
            FehlendeWerteText = FehlendeWerteText & "Gewicht Ladebordwand" & Chr(13)
            TextSELLAVIOGewicht.Focus()
        End If

        'falls fehlende Werte vorliegen: Ausgabe der Meldung, Funktion Abbrechen
        If FehlendeWerte = True Then
            MessageBox.Show(FehlendeWerteText, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Leaves before ZusaetzlicheGewichteAbfragen, so the optional fields are not filled
            ' with zeros while required values are still missing.
            Return
        End If


        'sonst: Berechnung durchführen

        'Altes Gewicht (falls ein neue berechnung durchgeführt wird)
        Dim NutzlastTemp As Double = 0 'temp. Zwischenspeicher
        Try
            Call ZusaetzlicheGewichteAbfragen() 'Fragt die ggf. fehlenden Werte von den zusätzlichen Gewichten ab, siehe Prozedur weiter unten

            If TextAufbauGew.Text <> "" Then
                ' Relies on implicit string-to-Double conversion, so a fraction is kept for the
                ' comparison below.
                NutzlastTemp = TextAufbauGew.Text
            End If

            'Gewicht berechnen und in Eingabefeld eintragen
            TextAufbauGew.Text = TextZulGG.Text - TextLeerGG.Text - TextSELLAVIOGewicht.Text - TextFahrerGewicht.Text - TextBeschreibungGew1.Text - TextBeschreibungGew2.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End Try

        'Sonderfall: negative Gewichte kann Aufbaugewicht nicht annehmen -> Entfernt vorhandener Eingaben, Fehlermeldung, Altes Gewicht löschen
        If TextAufbauGew.Text < 0 Then

            ' The negative value is shown before the field is cleared. The Return then skips the
            ' comparison with the old weight.
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) & "Gewicht kann kein Minuswert sein!" & Chr(13) & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextAufbauGew.Text = ""
            ClearErgebnis() 'Ergebnisse löschen, falls vorhanden
            TextAufbauGew.Focus() 'Fokus setzen
            Return 'Button Abbrechen

        End If

        'falls Aufbaugewicht verändert wurde: Bestehende Ergebnisse löschen
        If NutzlastTemp <> TextAufbauGew.Text Then
            ' Compares the old number with the new text numerically, so existing results stay when
            ' a repeated calculation gives the same weight. An empty field counted as 0 before, so
            ' a first result of 0 also keeps the results.
            ClearErgebnis()
        End If

        TextAufbauGew.Focus() 'Focus setzen

    End Sub

    ''' <summary>
    ''' Runs only after the three required fields have passed the check. An empty or zero extra
    ''' weight is written back as "0" together with its X1 distance, so the subtraction in the
    ''' caller never converts an empty string to a number, which would raise an exception.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()
        'Abfrage, ob fehlende Einträge bei zusätzlichen Gewichte vorliegen

        'Fahrgestellgewicht + toolstipp
        If TextFahrerGewicht.Text = "" OrElse TextFahrerGewicht.Text = 0 Then
            ' The empty test must come first: OrElse then skips the "= 0" comparison, which would
            ' otherwise try to convert an empty string to a number.
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0
        End If

        'Beschreibung 1 + tooltipp
        If TextBeschreibungGew1.Text = "" OrElse TextBeschreibungGew1.Text = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        End If

        'Beschreibung 2 + tooltipp
        If TextBeschreibungGew2.Text = "" OrElse TextBeschreibungGew2.Text = 0 Then
            TextBeschreibungGew2.Text = 0
            TextBeschreibung2X1.Text = 0
        End If

    End Sub

End Class
