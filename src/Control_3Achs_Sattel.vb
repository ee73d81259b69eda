' A Windows Forms user control made of text boxes, labels, a picture box, a button, a group box, a
' tooltip and a check box, each declared WithEvents so handlers can bind to them with Handles
' clauses. One shared KeyPress handler covers eight of the text boxes. Any keystroke in them ticks
' CheckBoxSpeichern, marking the control as touched. A pipe character is rejected with an error
' dialog and replaced before it reaches the text.
Partial Public Class Control_3Achs_Sattel
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents TextBeschreibung3 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung2 As System.Windows.Forms.TextBox
    Friend WithEvents TextBeschreibung1 As System.Windows.Forms.TextBox
    Friend WithEvents TextFahrerBeschreibung As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung3X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung2X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibung1X1 As System.Windows.Forms.TextBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents TextFahrerX1 As System.Windows.Forms.TextBox
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew3 As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents TextBeschreibungGew2 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauZ As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TextAufbauArt As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' Set to True by the KeyPress handler below on any key press in the eight bound text boxes;
    ''' nothing in this class ever sets it back to False.
    ''' </summary>
    Friend WithEvents CheckBoxSpeichern As System.Windows.Forms.CheckBox
    Friend WithEvents TextDatum As System.Windows.Forms.TextBox
    Friend WithEvents TextFzg As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TextKunde As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents LabelDatum As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

#Region "Handler"
#Region "Texteingaben, Kopf und Fuß"
    ''' <summary>
    ''' Bound only to the eight boxes in its Handles clause; TextBeschreibung1X1,
    ''' TextBeschreibung2X1, TextBeschreibung3X1, TextFahrerX1, TextBeschreibungGew2,
    ''' TextBeschreibungGew3, TextZulVA and TextAufbauZ get neither the flag nor the pipe check.
    ''' Adding a box to that clause gives it both.
    ''' </summary>
    Private Sub TextBoxEreignisseUeberschrft(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
        Handles TextBeschreibung3.KeyPress, TextBeschreibung2.KeyPress, TextBeschreibung1.KeyPress, TextFahrerBeschreibung.KeyPress, TextAufbauArt.KeyPress, TextDatum.KeyPress, TextFzg.KeyPress, TextKunde.KeyPress

        ' This runs before the character check, so even a rejected pipe still marks the control as
        ' touched.
        CheckBoxSpeichern.Checked = True 'Das Steuerelement ist berührt worden

        Select Case e.KeyChar
            ' The pipe is the only character this handler rejects; every other key, control keys
            ' included, passes through unchanged.
            Case "|"
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Overwriting KeyChar after the dialog swaps out the pipe before the text box
                ' handles the key press, so it never reaches the text.
                e.KeyChar = ""
        End Select


    End Sub
#End Region

#End Region
    

End Class
