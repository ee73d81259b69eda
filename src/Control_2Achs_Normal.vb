' Filters the keys typed into the control's text boxes, which fall into three groups: free-text
' header fields, unsigned numeric calculation fields, and fields that also accept a minus sign.
' Each accepted edit checks CheckBoxSpeichern to mark unsaved changes. Each accepted edit to a
' calculation field also calls ClearErgebnis, so no stale result stays visible after its inputs
' change. A rejected character shows an error box and is swallowed. KeyPress handlers filter typed
' characters, while separate KeyDown handlers catch the Delete key, which never arrives through
' KeyPress as a character.
Partial Public Class Control_2Achs_Normal
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label87 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label89 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents TextCheckedBerechnung As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    ''' <summary>
    ''' Wired to the header-text handlers below, so it accepts any character except the pipe, and
    ''' editing it does not clear the result.
    ''' </summary>
    Friend WithEvents TextAufbauArt As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label110 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label112 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label114 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents LabelGG As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label123 As System.Windows.Forms.Label
    Friend WithEvents Label122 As System.Windows.Forms.Label
    Friend WithEvents Label121 As System.Windows.Forms.Label
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox

#Region "Eingabe Kontrolle"
    '#################################################
    '######################ÜBERSCHRIFTEN##############
    '#################################################
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextDatum.KeyPress, TextKunde.KeyPress, TextFzg.KeyPress, TextBeschreibung1.KeyPress, TextBeschreibung2.KeyPress, TextBeschreibung3.KeyPress, TextFahrerBeschreibung.KeyPress, TextAufbauArt.KeyPress
        ' This runs before the key is checked, so even a rejected pipe marks the data as changed.
        CheckBoxSpeichern.Checked = True
        Select Case e.KeyChar
            ' The pipe is the only character refused here; letters, digits and other punctuation
            ' pass through unchanged.
            Case "|"c
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, _
                    "AXLE-LOAD 2.0 - Eingabefehler", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)
                ' Replacing the key with the null character stops the text box from inserting the
                ' rejected pipe.
                e.KeyChar = Chr(0)
        End Select

    End Sub

    ''' <summary>
    ''' Only digits and Backspace pass, so decimal points, commas and minus signs cannot be typed;
    ''' for example, typing 1,5 shows an error box for the comma and leaves 15 in the box.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextZulVA.KeyPress, TextZulHA.KeyPress, TextLeerVA.KeyPress, TextLeerHA.KeyPress, TextAufbauLaenge.KeyPress, TextAufbauWB.KeyPress, TextAufbauGew.KeyPress, TextFahrerGewicht.KeyPress, TextZulGG.KeyPress, TextBeschreibungGew1.KeyPress, TextBeschreibungGew2.KeyPress, TextBeschreibungGew3.KeyPress
        ' Hier werden nur ZAHLEN akzeptiert

        Select Case e.KeyChar
            ' Chr(Keys.Back) is the Backspace character (code 8), and it must be listed here or
            ' the user could not erase digits.
            Case "0"c To "9"c, Chr(Keys.Back)
                ' Ausnahme: Buchstaben löschen geht
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            ' This also catches control keys that arrive as KeyPress characters, such as Enter, so
            ' they too bring up the error box.
            Case Else
                'Eingabe WARNUNG
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, _
                                "AXLE-LOAD 2.0 - Eingabefehler", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                ' Nulling the character keeps the rejected key out of the text.
                e.KeyChar = Chr(0)
        End Select
    End Sub

    ''' <summary>
    ''' Delete removes text without producing a KeyPress character, so this KeyDown handler does the
    ''' clearing and change-marking that the KeyPress filters do for other keys; it covers both the
    ''' unsigned and the minus-accepting fields.
    ''' </summary>
    Private Sub EntfTasteBehandeln(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextZulVA.KeyDown, TextZulHA.KeyDown, TextLeerVA.KeyDown, TextLeerHA.KeyDown, TextAufbauLaenge.KeyDown, TextAufbauWB.KeyDown, TextAufbauGew.KeyDown, TextFahrerGewicht.KeyDown, TextAufbauZ.KeyDown, TextZulGG.KeyDown, TextBeschreibungGew1.KeyDown, TextBeschreibungGew2.KeyDown, TextBeschreibungGew3.KeyDown, TextFahrerX1.KeyDown, TextBeschreibung1X1.KeyDown, TextBeschreibung2X1.KeyDown, TextBeschreibung3X1.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
                ClearErgebnis()
        End Select
    End Sub

    ''' <summary>
    ''' Header fields do not feed the result, so Delete here only marks unsaved changes and does not
    ''' call ClearErgebnis.
    ''' </summary>
    Private Sub EntfTasteBehandelnUeberschrift(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextDatum.KeyDown, TextKunde.KeyDown, TextFzg.KeyDown, TextBeschreibung1.KeyDown, TextBeschreibung2.KeyDown, TextBeschreibung3.KeyDown, TextFahrerBeschreibung.KeyDown, TextAufbauArt.KeyDown
        Select Case e.KeyCode
            Case Keys.Delete
                CheckBoxSpeichern.Checked = True
        End Select
    End Sub

    'X1 beduetet die Achsen ZAHLEN und MINUS sind Gültige Eingaben
    Private Sub X1TextBoxEreignisseBerechnung(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextAufbauZ.KeyPress, TextBeschreibung1X1.KeyPress, TextBeschreibung2X1.KeyPress, TextBeschreibung3X1.KeyPress, TextFahrerX1.KeyPress
        Select Case e.KeyChar
            ' Every key outside digits, Backspace and minus is rejected, including decimal
            ' separators.
            Case "0"c To "9"c, Chr(Keys.Back), "-"c
                ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            Case Else
                'Eingabe WARNUNG
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, _
                                "AXLE-LOAD 2.0 - Eingabefehler", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                ' The null character replaces the rejected key, so nothing is inserted.
                e.KeyChar = Chr(0)
        End Select
    End Sub
#End Region
End Class
