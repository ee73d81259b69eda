' Collects vehicle, crane and additional-weight data for an axle-load calculation and derives the
' weight left for body and payload. KeyPress handlers filter what may be typed into heading,
' integer and signed-distance text boxes, and KeyDown handlers treat Delete the same way. Any edit
' ticks CheckBoxSpeichern, and an edit to a field that feeds the calculation also calls
' ClearErgebnis. Load fills today's date, resets the check box and attaches multi-line tooltips.
' The Button1 click checks the required weights and runs ZusaetzlicheGewichteAbfragen first, so
' empty additional weights become 0 before CDbl subtracts them.
Partial Public Class Control_3Achs_Frontkran
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox
    Friend WithEvents LabelDatum As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextDatum As System.Windows.Forms.TextBox
    Friend WithEvents TextFzg As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextKunde As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew2 As System.Windows.Forms.TextBox
    Friend WithEvents TextLeerGG As System.Windows.Forms.TextBox
    Friend WithEvents TextZulGG As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents TextAufbauGew As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew1 As System.Windows.Forms.TextBox
    Friend WithEvents Label144 As System.Windows.Forms.Label
    Friend WithEvents Label143 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TextKranGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label134 As System.Windows.Forms.Label

    'Schreiblogik ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    'TextBoxen
#Region "Allgemeine Eingabeüberprüfung"
    'Überprüfung der Benutzereingaben


    '########################################## BLOCK 1 ###################################

#Region "1.1 ÜBERSCHRIFTEN: -> jedes Zeichen erlaubt   "

    'Erlaubte Eingaben:
    ' jedes Zeichen erlaubt
    'TextBox("Datum") 
    'TextBox("Kunde") 
    'TextBox("Fzg") 

    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextDatum.KeyPress, TextKunde.KeyPress, TextFzg.KeyPress, TextAufbauArt.KeyPress, TextKran.KeyPress, TextBeschreibung1.KeyPress, TextBeschreibung2.KeyPress, TextFahrerBeschreibung.KeyPress
        ' Any key ticks the check box, rejected or not, because it is set before the character is
        ' tested.
        CheckBoxSpeichern.Checked = True
        Select Case e.KeyChar
            ' The pipe character is the only one refused here; letters, digits and all other
            ' punctuation pass through unchanged.
            Case "|"
                System.Windows.Forms.MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Setting KeyChar to Chr(0) stops the TextBox from inserting the rejected
                ' character.
                e.KeyChar = Chr(0)
        End Select
    End Sub
#End Region


#Region "1.2 Positive Ganzzahlen mit Funktion Clear Ergebnis"
    ''' <summary>
    ''' Shared by the weight and plain distance fields. Only digits and backspace pass, so no
    ''' decimal separator or sign can be typed, and typed values are non-negative whole numbers.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
            TextZulHA2.KeyPress, TextZulHA.KeyPress, TextZulVA.KeyPress, TextLeerHA.KeyPress, TextLeerVA.KeyPress, TextZulGG.KeyPress, TextAufbauWB.KeyPress, _
            TextAufbauWB2.KeyPress, TextAufbauGew.KeyPress, TextAufbauLaenge.KeyPress, TextBeschreibungGew1.KeyPress, TextFahrerGewicht.KeyPress, TextBeschreibungGew2.KeyPress, _
             TextKran_Y.KeyPress, TextKran_A.KeyPress, TextKranGewicht.KeyPress
        Select Case e.KeyChar
            ' Chr(8) is backspace, which arrives as a KeyPress character. It must be let through
            ' so entries can be corrected, and it clears the result just as a digit does.
            Case "0" To "9", Chr(8)
                Call ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                ' Letters, spaces, separators and signs all end here with an error box, and the
                ' character is then suppressed.
                System.Windows.Forms.MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub
#End Region

#Region "1.3: Entferntaste: Speicher auf neues Projekt"
    ''' <summary>
    ''' Delete produces no KeyPress character, so it is caught on KeyDown and given the same effect
    ''' as a typed digit. The X1 and Z fields are included here alongside the integer fields.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextZulHA2.KeyDown, TextZulHA.KeyDown, TextZulVA.KeyDown, TextLeerHA.KeyDown, TextLeerVA.KeyDown, TextZulGG.KeyDown, TextAufbauWB.KeyDown, _
        TextAufbauWB2.KeyDown, TextAufbauGew.KeyDown, TextAufbauLaenge.KeyDown, TextBeschreibungGew1.KeyDown, TextFahrerGewicht.KeyDown, TextBeschreibungGew2.KeyDown, _
         TextKran_Y.KeyDown, TextKran_A.KeyDown, TextKranGewicht.KeyDown, TextBeschreibung1X1.KeyDown, TextBeschreibung2X1.KeyDown, TextFahrerX1.KeyDown, TextAufbauZ.KeyDown
        If e.KeyCode = Keys.Delete Then
            CheckBoxSpeichern.Checked = True
            Call ClearErgebnis()
        End If
    End Sub

    ''' <summary>
    ''' Heading fields are not used in the weight subtraction, so Delete only marks the input as
    ''' changed and leaves the result alone.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextFahrerBeschreibung.KeyDown, TextDatum.KeyDown, TextKunde.KeyDown, TextFzg.KeyDown, TextAufbauArt.KeyDown, TextKran.KeyDown, TextBeschreibung1.KeyDown, TextBeschreibung2.KeyDown
        If e.KeyCode = Keys.Delete Then
            CheckBoxSpeichern.Checked = True
        End If
    End Sub
#End Region
    '########################################## BLOCK 3 ###################################
#Region "Positive Ganzzahlen + '-' in X1 mit Funktion Clear Ergebnis"
    ''' <summary>
    ''' Same as the integer handler, but it also admits a minus sign, because the X1 tooltip asks
    ''' for a negative distance when the centre of gravity lies ahead of the front axle.
    ''' </summary>
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextFahrerX1.KeyPress, TextBeschreibung1X1.KeyPress, TextBeschreibung2X1.KeyPress, TextAufbauZ.KeyPress
        Select Case e.KeyChar
            Case "0" To "9", Chr(8), "-"
                Call ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                System.Windows.Forms.MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = Chr(0)
        End Select
    End Sub
#End Region
#End Region
    '########################################## BLOCK 4 ###################################


    Private Sub Control_3Achs_Frontkran_Load(ByVal sender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The Date becomes text through VB's implicit conversion in the current culture. Today has
        ' a zero time part, so only the date appears.
        TextDatum.Text = DateTime.Today
        TextKunde.Focus()
        CheckBoxSpeichern.Checked = False ' Verhindert Speichern der Eingabe
        TextCheckedBerechnung.Text = "FALSE"

        'zusätzliche Informationen anzeigen, Tooltipps
        With ToolTip1
            ' Chr(13) splits the tooltip into lines. The same X1 explanation is attached to
            ' Label49, Label47 and Label45.
            .SetToolTip(Label49, "Schwerpunktsabstand X1:" & Chr(13) _
                        & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) _
                        & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label47, "Schwerpunktsabstand X1:" & Chr(13) _
                        & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) _
                        & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            .SetToolTip(Label45, "Schwerpunktsabstand X1:" & Chr(13) _
                        & "Abstand von Mitte Vorderachse bis zur Mitte des jeweiligen Schwerpunkts" & Chr(13) _
                        & "Wenn der Schwerpunkt VOR der Vorderachse befindet: Minuswert eingeben")
            ' The additional-weight hint goes on the label and on each of the three description
            ' boxes, so it shows wherever the user hovers.
            .SetToolTip(Label37, "Zusätzliche Gewichte:" & Chr(13) _
                        & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextFahrerBeschreibung, "Zusätzliche Gewichte:" & Chr(13) _
                        & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung1, "Zusätzliche Gewichte:" & Chr(13) _
                        & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(TextBeschreibung2, "Zusätzliche Gewichte:" & Chr(13) _
                        & "Zum Beispiel für Fahrer, Tank, Werkzeugkästen etc.")
            .SetToolTip(Label144, "Schwerpunktsabstand A:" & Chr(13) _
                        & "Abstand von Stirnwand bis Schwerpunkt Kran")
            .SetToolTip(Label134, "Schwerpunktsabstand A:" & Chr(13) _
                         & "Abstand von Stirnwand bis Schwerpunkt Kran")
            ' The remaining-weight text is attached to both Label21 and Button1 and describes the
            ' subtraction ButtonAutomGewicht_Click performs.
            .SetToolTip(Label21, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) _
                        & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." & Chr(13) _
                        & "Kann mit Button automatisch berechnet werden" & Chr(13) _
                        & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Button1, "Verbleibendes Gewicht für Aufbau/Nutzlast:" & Chr(13) _
                        & "Zul. Gesamtgewicht MINUS Leergewicht, zusätzliche Gewichte und Kran." & Chr(13) _
                        & "Kann mit Button automatisch berechnet werden" & Chr(13) _
                        & "oder auch manuell eigegeben werden (z. Bsp. für Berechnung nur mit Aufbaugewicht)")
            .SetToolTip(Label142, "Theoretischer Radstand:" & Chr(13) _
                        & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) _
                        & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(Label143, "Theoretischer Radstand:" & Chr(13) _
                       & "Hilfsgröße zur Erstellung einer Achslastberechnung. Sie ist abhängig" & Chr(13) _
                       & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
            .SetToolTip(LabelZeichnungWBT, "Theoretischer Radstand:" & Chr(13) _
                        & "Hilfsgröße zur Erstellung der Achslastberechnung. Sie ist abhängig" & Chr(13) _
                        & "von Anzahl, Anordnung, Abstand und zul. Lasten der einzelnen Achsen.")
        End With
    End Sub


#Region "ButtonAutomGewicht"
    ''' <summary>
    ''' Subtracts the empty weight, the three additional weights and the crane weight from the
    ''' permissible gross weight. Example: 26000 - 11000 - 75 - 0 - 0 - 3500 gives 11425 in
    ''' TextAufbauGew.
    ''' </summary>
    Private Sub ButtonAutomGewicht_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        'Pflichtwerte prüfen
        Dim boolWerteFehlen As Boolean = False
        Dim Msgtext As String = "Es fehlen noch folgende Werte für die Berechnung:" & Chr(13) & Chr(13)
        ' Each missing field appends its name and takes focus. When several are missing, the last
        ' one checked keeps focus: crane weight over empty weight, and empty weight over gross
        ' weight.
        If TextZulGG.Text = "" Then
            boolWerteFehlen = True
            Msgtext = Msgtext & "Zul. Gesamtgewicht" & Chr(13)
            TextZulGG.Focus()
        End If
        If TextLeerGG.Text = "" Then
            boolWerteFehlen = True
            Msgtext = Msgtext & "Fahrgestell Leergewicht" & Chr(13)
            TextLeerGG.Focus()
        End If
        If TextKranGewicht.Text = "" Then
            boolWerteFehlen = True
            Msgtext = Msgtext & "Gewicht des Krans" & Chr(13)
            TextKranGewicht.Focus()
        End If
        ' All missing names are reported in one box, and nothing is computed.
        If boolWerteFehlen = True Then
            System.Windows.Forms.MessageBox.Show(Msgtext, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' Stays 0 when the field was empty, so an empty field followed by a result of 0 counts as
        ' unchanged.
        Dim Aufbaugewicht_davor As Double = 0
        Try
            ' Called inside the Try, so a non-numeric additional weight that makes CDbl throw
            ' inside that routine is caught by the same filter.
            Call ZusaetzlicheGewichteAbfragen()
            'alten Wert zwischenspeichern, um Veränderung festzustellen
            If TextAufbauGew.Text <> "" Then
                ' The text is converted implicitly to Double here, so a fraction is kept for the
                ' compare below against the new value.
                Aufbaugewicht_davor = TextAufbauGew.Text
            End If
            'Gewichtsberechnung
            TextAufbauGew.Text = CDbl(TextZulGG.Text) - CDbl(TextLeerGG.Text) - CDbl(TextFahrerGewicht.Text) - CDbl(TextBeschreibungGew1.Text) - CDbl(TextBeschreibungGew2.Text) - CDbl(TextKranGewicht.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            ' Only cast and overflow errors land here, for example a weight text CDbl cannot read.
            ' Because the exception comes before the assignment, TextAufbauGew keeps its previous
            ' text.
            MessageBox.Show("Ungültge Eingabe in einem Gewichtsfeld.", "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        'Überprüfung auf Fehler Aufbaugewicht
        If CDbl(TextAufbauGew.Text) < 0 Then
            ' Example: gross 18000, empty 11000, no extras and crane 8000 give -1000. The message
            ' shows -1000 kg and the result is wiped.
            System.Windows.Forms.MessageBox.Show("Gewicht Aufbau/Nutzlast: " & TextAufbauGew.Text & " kg" & Chr(13) & Chr(13) _
                                                 & "Gewicht kann kein Minuswert sein!" & Chr(13) _
                                                 & "(zusätzliche Gewichte zu groß?)", "AXLE-LOAD 2.0 - falscher Wert", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Emptying the field means the next click starts again with Aufbaugewicht_davor at 0.
            TextAufbauGew.Text = ""
            Call ClearErgebnis()        'bei falschen Wert darf keine Berechnung durchgeführt werden
            TextAufbauGew.Focus()
            Exit Sub
        End If

        ' Compares numbers, not text. For example, 11425 before and after leaves the results
        ' untouched, while any other value triggers ClearErgebnis.
        If Aufbaugewicht_davor <> CDbl(TextAufbauGew.Text) Then
            Call ClearErgebnis()        'Aufbaugewicht hat sich geändert -> löschen, da neu berechnet werden muss
        End If
        ' Focus ends on the result field, which the tooltip says may also be edited by hand.
        TextAufbauGew.Focus()
    End Sub

    'häufig benötigte Gewichte sollen nicht immer wieder durch Abfragen eingegeben werden
    'Kontrolle der Gewichte auf leer und Wert=0 (Logik: für negative und positive Werte)
    Private Sub ZusaetzlicheGewichteAbfragen()
        ' OrElse short-circuits, so CDbl never sees an empty string. A non-empty text that is not
        ' a number still reaches CDbl and throws to the caller's Try.
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then
            ' Assigning the integer 0 stores the text 0. The matching X1 distance is zeroed too,
            ' so both fields of an unused weight read as numbers later.
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0
        End If
        ' Same rule for the first described weight and its X1 distance.
        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        End If
        ' Same rule for the second described weight and its X1 distance.
        If TextBeschreibungGew2.Text = "" OrElse CDbl(TextBeschreibungGew2.Text) = 0 Then
            TextBeschreibungGew2.Text = 0
            TextBeschreibung2X1.Text = 0
        End If
    End Sub
#End Region
End Class
