' A Windows Forms user control that lays out labels, text boxes, a group box, a picture box, a
' button and a check box, and checks typing through two shared KeyPress handlers. Free-text fields
' accept any key except the pipe character. Numeric fields accept only digits and backspace. Every
' accepted key leaves CheckBoxSpeichern checked, and in numeric fields ClearErgebnis runs first.
Partial Public Class Control_2Achs_Sattel_Front
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextBeschreibung2X1 As TextBox
    Friend WithEvents Label45 As Label
    Friend WithEvents Label46 As Label
    Friend WithEvents TextBeschreibung1X1 As TextBox
    Friend WithEvents Label47 As Label
    Friend WithEvents TextFahrerX1 As TextBox
    Friend WithEvents Label49 As Label
    Friend WithEvents Label39 As Label
    Friend WithEvents Label40 As Label
    Friend WithEvents Label38 As Label
    Friend WithEvents Label41 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label32 As Label
    Friend WithEvents TextBeschreibungGew2 As TextBox
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Label30 As Label
    Friend WithEvents TextAufbauLaenge As TextBox
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents TextAufbauZ As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents TextFahrerGewicht As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents TextLeerGG As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents TextZulGG As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents TextLeerHA As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents TextZulHA As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents TextZulVA As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents TextAufbauArt As TextBox
    Friend WithEvents Label60 As Label
    Friend WithEvents Label1 As Label
    ''' <summary>
    ''' Both KeyPress handlers check this box when a field is edited, and neither handler ever
    ''' unchecks it.
    ''' </summary>
    Friend WithEvents CheckBoxSpeichern As CheckBox
    Friend WithEvents TextDatum As TextBox
    Friend WithEvents TextFzg As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents TextKunde As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents LabelDatum As Label
    Friend WithEvents Label43 As Label

    ''' <summary>
    ''' Handles the descriptive text fields, where the pipe character is the only key rejected.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(sender As Object, e As KeyPressEventArgs) Handles TextFzg.KeyPress, TextDatum.KeyPress, TextAufbauArt.KeyPress, TextKunde.KeyPress, TextKran.KeyPress, TextBeschreibung2.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress
        ' This is set before the key is tested, so even a rejected pipe keystroke leaves the box
        ' checked.
        CheckBoxSpeichern.Checked = True

        Select Case e.KeyChar
            ' Chr(124) is the pipe character. On a match, an error box names the key and the key
            ' character is overwritten.
            Case Chr(124)
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub

    ''' <summary>
    ''' Handles the weight and dimension fields. Each accepted key first runs ClearErgebnis and then
    ''' checks CheckBoxSpeichern.
    ''' </summary>
    Private Sub TextBoxEreignisseBerechnung(sender As Object, e As KeyPressEventArgs) Handles TextZulVA.KeyPress, TextZulHA.KeyPress, TextBeschreibungGew2.KeyPress, TextAufbauGew.KeyPress, TextLeerHA.KeyPress, TextZulGG.KeyPress, TextKran_A.KeyPress, TextFahrerGewicht.KeyPress, TextKran_Y.KeyPress, TextBeschreibungGew1.KeyPress, TextKranGewicht.KeyPress, TextLeerVA.KeyPress, TextAufbauWB.KeyPress
        Select Case e.KeyChar
            ' Chr(8) is backspace, so digits can still be deleted. A minus sign, comma or point
            ' falls to Case Else, so only whole non-negative numbers can be typed. For example,
            ' typing "12,5" is stopped at the comma.
            Case "0" To "9", Chr(8)
                Call ClearErgebnis()
                CheckBoxSpeichern.Checked = True
            ' Rejected keys neither call ClearErgebnis nor check CheckBoxSpeichern.
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                e.KeyChar = ""
        End Select
    End Sub
End Class
