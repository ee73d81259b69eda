' Declares the controls of a Windows Forms user control and a key-press filter shared by several
' of its text boxes. The fields hold labels, text boxes, group boxes, a panel and a tooltip. Each
' keystroke in a text box named in the filter's Handles list first marks the save check box as
' checked. The typed character is then tested, and a vertical bar is refused with a stop message
' before it reaches the text. Other characters pass through unchanged.
Imports System.windows.Forms.Keys
Imports System.Math

Partial Public Class Control_2Achs_Frontkran
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' These fields are declared WithEvents, so methods can subscribe to their events through
    ''' Handles clauses, as the key-press filter below does for TextKran.
    ''' </summary>
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents LabelHA As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label72 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label76 As System.Windows.Forms.Label
    Friend WithEvents Label84 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label107 As System.Windows.Forms.Label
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
    Friend WithEvents Label116 As System.Windows.Forms.Label
    Friend WithEvents Label94 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents LabelGG As System.Windows.Forms.Label
    Friend WithEvents Label92 As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label99 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label97 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label105 As System.Windows.Forms.Label
    Friend WithEvents Label104 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label102 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label106 As System.Windows.Forms.Label
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label70 As System.Windows.Forms.Label
    Friend WithEvents Label108 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextKranGewicht, TextKran_Y and TextKran_A are not in the filter's Handles list. Typing into
    ''' them neither checks the save box nor blocks the vertical bar.
    ''' </summary>
    Friend WithEvents TextKranGewicht As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label137 As System.Windows.Forms.Label
    Friend WithEvents TextKran_Y As System.Windows.Forms.TextBox
    Friend WithEvents Label138 As System.Windows.Forms.Label
    Friend WithEvents Label139 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    ''' <summary>
    ''' TextKran is the only field declared here that the key-press filter handles. A keystroke in
    ''' it runs the same save-flag and character test as the other listed boxes.
    ''' </summary>
    Friend WithEvents TextKran As System.Windows.Forms.TextBox
    Friend WithEvents TextKran_A As System.Windows.Forms.TextBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    '***************************************************************************
    'Überschriften
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextKunde.KeyPress, TextAufbauArt.KeyPress, TextFzg.KeyPress, TextDatum.KeyPress, TextBeschreibung1.KeyPress, TextBeschreibung2.KeyPress, TextFahrerBeschreibung.KeyPress, TextKran.KeyPress
        ' This runs before the character test. Even a rejected vertical bar or a key that changes
        ' nothing leaves the save box checked, and nothing in this handler ever clears it.
        CheckBoxSpeichern.Checked = True
        ' Only the character carried by KeyPress is tested. Keys that produce no character, such
        ' as Delete, do not reach this handler, and text pasted in as a whole is not examined.
        Select Case e.KeyChar
            Case ChrW(124) 'senkrechter Balken
                MessageBox.Show("Ungültge Eingabe: " & (e.KeyChar), "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                ' MessageBox.Show is modal, so this runs after the user dismisses the message.
                ' Replacing the key with the null character stops the text box from inserting the
                ' bar, while e.Handled stays false.
                e.KeyChar = ChrW(0)
            ' Every other character, including control characters such as Backspace, is left as
            ' typed.
            Case Else
        End Select
    End Sub

End Class
