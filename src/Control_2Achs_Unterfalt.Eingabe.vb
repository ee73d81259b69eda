' Calculates the weight left for body and payload, and guards the inputs used in the axle-load
' calculation. It filters keystrokes in the X1 distance fields and TextAufbauZ. When the control
' loads, it resets the change state and sets up tooltips. Any accepted edit calls ClearErgebnis
' and sets CheckBoxSpeichern, so a stale result is discarded and the data is marked as changed. In
' the button handler, ZusaetzlicheGewichteAbfragen must run before the subtraction so that empty
' optional weights become 0 before CDbl reads them.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Control_2Achs_Unterfalt
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextKunde As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label34 As System.Windows.Forms.Label
    ''' <summary>
    ''' Serves as a changed-data flag: the load handler clears it and every accepted keypress in the
    ''' filtered fields sets it.
    ''' </summary>
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Filled on load by converting today's date to text.
    ''' </summary>
    Friend WithEvents TextDatum As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Shared key filter for the three X1 distance fields and TextAufbauZ; minus is accepted so
    ''' that a center of gravity ahead of the front axle can be entered as a negative distance.
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
   Handles TextBeschreibung2X1.KeyPress, TextBeschreibung1X1.KeyPress, TextFahrerX1.KeyPress, TextAufbauZ.KeyPress
        ' nur Zahlen, 0 bis 9 und feste Dezimalzahl und Minuszeichen
        Select Case e.KeyChar
            ' Chr(8) is backspace and Chr(45) is the minus sign; deleting a character therefore
            ' also clears the result and marks the data as changed.
            Case "0"c To "9"c, Chr(8), Chr(45)
                ' bei Veränderung des Eingabewert bisherige Berechnung löschen
                ClearErgebnis()
                ' checkbox auswählen damit erkannt werden wird, das daten geändert werden
                CheckBoxSpeichern.Checked = True
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Setting KeyChar to Nothing (Chr(0)) suppresses the rejected character, so it
                ' never reaches the text box.
                e.KeyChar = Nothing
        End Select

    End Sub

    Private Sub Control_2Achs_Unterfalt_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        TextDatum.Text = Date.Today
        TextKunde.Focus()

        ' Programmatic text assignments do not raise KeyPress, so the flag stays False until the
        ' user types in a filtered field.
        CheckBoxSpeichern.Checked = False

        ' TextCheckedBerechnung holds its state as the text "FALSE", not as a Boolean.
        TextCheckedBerechnung.Text = "FALSE"

        ' Die Tooltip anlegen und an das Form binden.
        With Me.ToolTip1
            ' The same text is attached to several labels and fields; Chr(13) breaks the tooltip
            ' into lines.
            .SetToolTip(Me.Label49, "Schwerpunktsabstand X1:" & Chr(13) _
                                    & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) _
                                    & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Me.Label47, "Schwerpunktsabstand X1:" & Chr(13) _
                                    & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) _
                                    & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Me.Label45, "Schwerpunktsabstand X1:" & Chr(13) _
                                    & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) _
                                    & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Me.Label37, "Zusätzliche Gewichte:" & Chr(13) _
                                     & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) _
                                     & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) _
                                     & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.TextBeschreibung2, "Zusätzliche Gewichte:" & Chr(13) _
                                     & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Me.Label22, "Schwerpunktsabstand A:" & Chr(13) _
                                    & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            .SetToolTip(Me.Label34, "Schwerpunktsabstand A:" & Chr(13) _
                                    & "Abstand von Ende Aufbau bis Schwerpunkt Ladebordwand")
            ' Label21 and Button1 share the text that explains the automatic remaining-weight
            ' calculation.
            .SetToolTip(Me.Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) _
                                    & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Ladebordwand." & Chr(13) _
                                    & "Kann mit Button automatisch berechnet werden" & Chr(13) _
                                    & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Me.Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) _
                                    & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Ladebordwand." & Chr(13) _
                                    & "Kann mit Button automatisch berechnet werden" & Chr(13) _
                                    & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
        End With

    End Sub


    ''' <summary>
    ''' Computes TextAufbauGew as gross weight minus empty weight, tail-lift weight and the three
    ''' optional weights, e.g. 7500 - 4000 - 500 - 75 - 0 - 0 = 2925 when only a driver weight of 75
    ''' is entered.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles Button1.Click

        ' Every required field is checked before reporting, so all missing values appear in one
        ' message.
        Dim ErrorFound As Boolean = False
        Dim Fehlermeldung As String
        Dim Aufbau_before_Berechnung As Double = 0

        ' Chr(13) oder Chr(10) sind für den Zeilenumbruch in der Meldungsbox zuständig
        Fehlermeldung = "Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13)

        ' Wurden alle Werte eingegeben??
        If TextZulGG.Text = "" Then
            ErrorFound = True
            Fehlermeldung &= "Zul. Gesamtgewicht" & Chr(13)
            ' Each missing field takes the focus in turn, so it ends on the last missing one in
            ' the order ZulGG, LeerGG, SELLAVIO.
            TextZulGG.Focus()
        End If

        If TextLeerGG.Text = "" Then
            ErrorFound = True
            Fehlermeldung &= "Fahrgestell Leergewicht" & Chr(13)
            TextLeerGG.Focus()
        End If

        If TextSELLAVIOGewicht.Text = "" Then
            ErrorFound = True
            Fehlermeldung &= "Gewicht Ladebordwand" & Chr(13)
            TextSELLAVIOGewicht.Focus()
        End If

        If ErrorFound = True Then
            ' Fehler melden
            MessageBox.Show(Fehlermeldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Non-numeric text, either here or inside ZusaetzlicheGewichteAbfragen, makes CDbl throw
        ' InvalidCastException; only that and OverflowException are caught.
        Try
            Call ZusaetzlicheGewichteAbfragen()

            ' bisheriges wert zur Kontrolle speichern
            If Not TextAufbauGew.Text = "" Then Aufbau_before_Berechnung = CDbl(TextAufbauGew.Text)

            ' verfügbare Nutzlast ermitteln
            TextAufbauGew.Text = CStr(CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextSELLAVIOGewicht.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - CDbl(TextBeschreibungGew2.Text))
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' Leaves TextAufbauGew unchanged if the failure happens before the assignment.
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' wenn Minuswert ist, ist warscheinlich mit den zusätzlichen Gewichten etwas verrutscht (zu groß?)
        If CDbl(TextAufbauGew.Text) < 0 Then
            MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & _
                            Chr(13) & "Gewicht kann kein Minuswert sein!" & Chr(13) & _
                            "(zusätzliche Gewichte zu groß?)" _
                            , "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Eingabe löschen und Focus auf Eingabefeld
            TextAufbauGew.Text = ""
            Call ClearErgebnis()
            TextAufbauGew.Focus()
            Exit Sub
        End If

        ' hat sich Wert verändert?
        If Not Aufbau_before_Berechnung = CDbl(TextAufbauGew.Text) Then
            ' ja, daher berechnung löschen
            Call ClearErgebnis()
        End If

        ' Focus ends on the computed field so the user can still overwrite it manually.
        TextAufbauGew.Focus()

    End Sub

    ''' <summary>
    ''' Treats an empty or zero optional weight as absent: the weight is set to "0" and its X1
    ''' distance is reset to "0", so a leftover distance without a weight is dropped.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()

        ' zusätzliche Gewichte prüfen und ggf Werte definieren
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then
            TextFahrerGewicht.Text = CStr(0)
            TextFahrerX1.Text = CStr(0)
        End If
        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then
            TextBeschreibungGew1.Text = CStr(0)
            TextBeschreibung1X1.Text = CStr(0)
        End If
        If TextBeschreibungGew2.Text = "" OrElse CDbl(TextBeschreibungGew2.Text) = 0 Then
            TextBeschreibungGew2.Text = CStr(0)
            TextBeschreibung2X1.Text = CStr(0)
        End If

    End Sub

End Class
