' Guards keyboard input for a user control whose text boxes take weights, lengths and descriptive
' text. Two groups of handlers share the work: free-text boxes refuse only the pipe character,
' while numeric boxes accept only the digits 0 to 9 and backspace. In free-text boxes every
' keystroke ticks CheckBoxSpeichern, and in numeric boxes only accepted keys do. Accepted keys in
' numeric boxes also call ClearErgebnis. The Delete key is caught separately in KeyDown handlers,
' because it raises no KeyPress event.
Partial Public Class Control_2Achs_Kuehl
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauLaenge As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauWB As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauZ As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauGew As System.Windows.Forms.TextBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew1 As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TextLeerGG As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TextZulGG As System.Windows.Forms.TextBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TextLeerHA As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TextZulHA As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextAufbauArt As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Code in this class only ever sets this box to True, on keystrokes and Delete presses in the
    ''' watched boxes. No handler here clears it.
    ''' </summary>
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox
    Friend WithEvents TextDatum As System.Windows.Forms.TextBox
    Friend WithEvents TextFzg As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextKunde As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelDatum As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

#Region "Überschrift KeyUpEvents"

    ' Abfangroutinen für falsche Zeichen ''''''''''''''''''''''''''''''''''''''
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
         TextKuehlGeraet.KeyPress, _
         TextBeschreibung2.KeyPress, _
         TextBeschreibung1.KeyPress, _
         TextFahrerBeschreibung.KeyPress, _
         TextAufbauArt.KeyPress, _
         TextDatum.KeyPress, _
         TextFzg.KeyPress, _
         TextKunde.KeyPress

        ' The box is ticked before the character is checked, so even a refused pipe marks the
        ' control as changed.
        CheckBoxSpeichern.Checked = True

        Select Case e.KeyChar
            ' The pipe is the only character refused here. Letters, digits, spaces and punctuation
            ' all pass unchanged.
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Overwriting KeyChar stops the pipe from reaching the box. e.Handled is left
                ' untouched.
                e.KeyChar = ""
            Case Else
        End Select '
    End Sub

    ''' <summary>
    ''' This handler is needed beside the KeyPress handler because Delete is not a character key and
    ''' never raises KeyPress. Without it, removing text with Delete would leave the checkbox
    ''' unticked.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
         TextKuehlGeraet.KeyDown, _
         TextBeschreibung2.KeyDown, _
         TextBeschreibung1.KeyDown, _
         TextFahrerBeschreibung.KeyDown, _
         TextAufbauArt.KeyDown, _
         TextDatum.KeyDown, _
         TextFzg.KeyDown, _
         TextKunde.KeyDown
        ' Only Delete is acted on. Backspace arrives through KeyPress and passes the handler above
        ' like any other character.
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

#End Region

#Region "TextBox Routinen"
    ''' <summary>
    ''' Limits the numeric boxes to unsigned whole numbers. A minus sign, comma or decimal point is
    ''' refused, so typing "12,5" leaves "125" in the box and shows an error message for the comma.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _
        TextKuehlGewicht.KeyPress, _
        TextFahrerGewicht.KeyPress, _
        TextLeerHA.KeyPress, _
        TextZulHA.KeyPress, _
        TextLeerVA.KeyPress, _
        TextZulVA.KeyPress, _
        TextZulGG.KeyPress, _
        TextKuehl_A.KeyPress, _
        TextAufbauGew.KeyPress, _
        TextAufbauWB.KeyPress, _
        TextAufbauLaenge.KeyPress, _
        TextBeschreibungGew1.KeyPress, _
        TextBeschreibungGew2.KeyPress

        Select Case e.KeyChar
            ' Digits fall through to the shared steps after the Select, which call ClearErgebnis
            ' and tick the checkbox.
            Case "0" To "9"
            ' Backspace (character code 8) is allowed so the user can still erase, and like a
            ' digit it leads to ClearErgebnis.
            Case ChrW(8)
               'Rücktaste war gedrückt
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
                ' Leaving early means a refused key neither calls ClearErgebnis nor ticks the
                ' checkbox, unlike in the free-text handler.
                Exit Sub
        End Select
        ClearErgebnis()

        CheckBoxSpeichern.Checked = True
    End Sub

    ''' <summary>
    ''' Covers more boxes than the numeric KeyPress handler. TextAufbauZ and the three X1 boxes get
    ''' Delete handling here but no character filtering from this class.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        TextKuehlGewicht.KeyDown, _
        TextFahrerGewicht.KeyDown, _
        TextLeerHA.KeyDown, _
        TextZulHA.KeyDown, _
        TextLeerVA.KeyDown, _
        TextZulVA.KeyDown, _
        TextZulGG.KeyDown, _
        TextKuehl_A.KeyDown, _
        TextAufbauGew.KeyDown, _
        TextAufbauWB.KeyDown, _
        TextAufbauLaenge.KeyDown, _
        TextAufbauZ.KeyDown, _
        TextBeschreibungGew1.KeyDown, _
        TextBeschreibungGew2.KeyDown, _
        TextBeschreibung2X1.KeyDown, _
        TextBeschreibung1X1.KeyDown, _
        TextFahrerX1.KeyDown

        Select Case e.KeyCode
            Case Keys.Delete

                CheckBoxSpeichern.Checked = True
                ' Delete changes the value without raising KeyPress, so ClearErgebnis is called
                ' here too, matching what a typed digit or backspace does.
                ClearErgebnis()
        End Select
    End Sub
#End Region

End Class
