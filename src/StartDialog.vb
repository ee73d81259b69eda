''' <summary>
''' A dialog for choosing between two variants (RadioButton_2A and RadioButton_3A) plus a set of
''' option checkboxes, with a preview picture of the choice. Each checkbox handler clears the
''' options that may not be combined with it and bolds the ticked control through SetzeSchrift. It
''' then redraws the preview by calling Setze2ABilder or Setze3ABilder for the active radio button.
''' The preview routines copy the Image of another picture box on the form into PictureBox_LKW's
''' background. SetBerechnungsArt turns the current ticks into a numeric code, and OK and Cancel
''' only set DialogResult and close.
''' </summary>
Public Class StartDialog

    ''' <summary>
    ''' Fonts made by SetzeSchrift, keyed by the control that uses them, so each can be disposed
    ''' when it is replaced; fonts the controls had beforehand are never entered here and so are
    ''' never disposed by this class.
    ''' </summary>
    Private ReadOnly eigeneSchriften As New Dictionary(Of Control, Font)

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
                                ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Setting DialogResult before Close lets the caller tell OK from Cancel.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                                    ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub StartDialog_Load(ByVal sender As Object, _
                                 ByVal e As System.EventArgs) Handles MyBase.Load
        ' Setting this raises RadioButton_2A's CheckedChanged when the value changes, which bolds
        ' it and draws the first 2A preview, so the dialog opens with 2A selected.
        RadioButton_2A.Checked = True
    End Sub

    ''' <summary>
    ''' Gives a control a copy of its current font in the given style. The new font is assigned
    ''' before the old one is disposed, so the control never holds a disposed font; only a font this
    ''' method made earlier for the same control is disposed, found through eigeneSchriften, and the
    ''' new one takes its place there.
    ''' </summary>
    Private Sub SetzeSchrift(ByVal ctrl As Control, ByVal stil As FontStyle)
        Dim alt As Font = Nothing
        Dim neu As New Font(ctrl.Font, stil)
        ctrl.Font = neu
        If eigeneSchriften.TryGetValue(ctrl, alt) Then alt.Dispose()
        eigeneSchriften(ctrl) = neu
    End Sub

    ''' <summary>
    ''' Maps the selection to a code: 0 to 11 under 2A and 12 to 23 under 3A, where each 3A code is
    ''' the matching 2A code plus 12. The If/ElseIf order decides combined options, with SELLAVIO
    ''' and Unterfalt tested first. Example: 2A with Sattel and Frontkran fails the SELLAVIO,
    ''' Unterfalt and Heckkran tests, enters the Frontkran branch, finds Sattel and returns 11; the
    ''' same ticks under 3A return 23. With neither radio button checked no Return runs and the
    ''' function yields the Integer default 0.
    ''' </summary>
    Public Function SetBerechnungsArt() As Integer
        If RadioButton_2A.Checked Then
            If Check_SELLAVIO.Checked Then
                If Check_Kuehlgeraet.Checked Then
                    Return 6
                Else
                    If Check_Frontkran.Checked Then
                        Return 8
                    Else
                        Return 1
                    End If
                End If
            ElseIf Check_Unterfalt.Checked Then
                If Check_Kuehlgeraet.Checked Then
                    Return 7
                Else
                    If Check_Frontkran.Checked Then
                        Return 9
                    Else
                        Return 2
                    End If
                End If
            ElseIf Check_Heckkran.Checked Then
                Return 3
            ElseIf Check_Frontkran.Checked Then
                If Check_SELLAVIO.Checked Then
                    Return 8
                ElseIf Check_Unterfalt.Checked Then
                    Return 9
                ElseIf Check_Sattel.Checked Then
                    Return 11
                Else
                    Return 4
                End If
            ElseIf Check_Sattel.Checked Then
                If Check_Frontkran.Checked Then
                    Return 11
                Else
                    Return 10
                End If
            ElseIf Check_Kuehlgeraet.Checked Then
                If Check_SELLAVIO.Checked Then
                    Return 6
                ElseIf Check_Unterfalt.Checked Then
                    Return 7
                Else
                    Return 5
                End If
            Else
                ' No option ticked gives the plain 2A code; its 3A counterpart is 12.
                Return (0)
            End If
        ElseIf RadioButton_3A.Checked Then
            If Check_SELLAVIO.Checked Then
                If Check_Kuehlgeraet.Checked Then
                    Return 18
                Else
                    If Check_Frontkran.Checked Then
                        Return 20
                    Else
                        Return 13
                    End If
                End If
            ElseIf Check_Unterfalt.Checked Then
                If Check_Kuehlgeraet.Checked Then
                    Return 19
                Else
                    If Check_Frontkran.Checked Then
                        Return 21
                    Else
                        Return 14
                    End If
                End If
            ElseIf Check_Heckkran.Checked Then
                Return 15
            ElseIf Check_Frontkran.Checked Then
                If Check_SELLAVIO.Checked Then
                    Return 20
                ElseIf Check_Unterfalt.Checked Then
                    Return 21
                ElseIf Check_Sattel.Checked Then
                    Return 23
                Else
                    Return 16
                End If
            ElseIf Check_Sattel.Checked Then
                If Check_Frontkran.Checked Then
                    Return 23
                Else
                    Return 22
                End If
            ElseIf Check_Kuehlgeraet.Checked Then
                If Check_SELLAVIO.Checked Then
                    Return 18
                ElseIf Check_Unterfalt.Checked Then
                    Return 19
                Else
                    Return 17
                End If
            Else
                Return (12)
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs both when 2A becomes checked and when it is cleared, so the font follows the state and
    ''' the 2A preview is redrawn either way; when the selection moves to 3A, RadioButton_3A_Changed
    ''' also runs and draws the 3A preview.
    ''' </summary>
    Private Sub RadioButton_2A_Changed(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles RadioButton_2A.CheckedChanged
        If RadioButton_2A.Checked Then
            SetzeSchrift(RadioButton_2A, FontStyle.Bold)
        Else
            SetzeSchrift(RadioButton_2A, FontStyle.Regular)
        End If
        Setze2ABilder()
    End Sub

    Private Sub RadioButton_3A_Changed(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles RadioButton_3A.CheckedChanged
        If RadioButton_3A.Checked Then
            SetzeSchrift(RadioButton_3A, FontStyle.Bold)
        Else
            SetzeSchrift(RadioButton_3A, FontStyle.Regular)
        End If
        Setze3ABilder()
    End Sub

    ''' <summary>
    ''' Each option handler follows one pattern: bold the box and clear the options that may not be
    ''' combined with it, or unbold it when cleared, then redraw the preview for the active radio
    ''' button. Clearing another box raises that box's own CheckedChanged if it was ticked, which
    ''' unbolds it and redraws once more before this handler's final redraw. Kuehlgeraet excludes
    ''' Frontkran, Heckkran and Sattel, leaving SELLAVIO or Unterfalt as partners.
    ''' </summary>
    Private Sub Check_Kuehlgeraet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check_Kuehlgeraet.CheckedChanged
        If Check_Kuehlgeraet.Checked = True Then
            SetzeSchrift(Check_Kuehlgeraet, FontStyle.Bold)
            Check_Frontkran.Checked() = False
            Check_Heckkran.Checked() = False
            Check_Sattel.Checked() = False
        Else
            SetzeSchrift(Check_Kuehlgeraet, FontStyle.Regular)
        End If
        If RadioButton_2A.Checked Then
            Setze2ABilder()
        ElseIf RadioButton_3A.Checked Then
            Setze3ABilder()
        End If
    End Sub

    ''' <summary>
    ''' SELLAVIO and Unterfalt exclude each other, and both exclude Heckkran and Sattel; SELLAVIO
    ''' may still go with Kuehlgeraet or Frontkran.
    ''' </summary>
    Private Sub Check_SELLAVIO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check_SELLAVIO.CheckedChanged
        If Check_SELLAVIO.Checked = True Then
            SetzeSchrift(Check_SELLAVIO, FontStyle.Bold)
            Check_Unterfalt.Checked() = False
            Check_Heckkran.Checked() = False
            Check_Sattel.Checked() = False
        Else
            SetzeSchrift(Check_SELLAVIO, FontStyle.Regular)
        End If
        If RadioButton_2A.Checked Then
            Setze2ABilder()
        ElseIf RadioButton_3A.Checked Then
            Setze3ABilder()
        End If
    End Sub

    Private Sub Check_Unterfalt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check_Unterfalt.CheckedChanged
        If Check_Unterfalt.Checked = True Then
            SetzeSchrift(Check_Unterfalt, FontStyle.Bold)
            Check_SELLAVIO.Checked() = False
            Check_Heckkran.Checked() = False
            Check_Sattel.Checked() = False
        Else
            SetzeSchrift(Check_Unterfalt, FontStyle.Regular)
        End If
        If RadioButton_2A.Checked Then
            Setze2ABilder()
        ElseIf RadioButton_3A.Checked Then
            Setze3ABilder()
        End If
    End Sub

    ''' <summary>
    ''' Heckkran clears every other option, so it is only ever ticked alone, which matches the
    ''' single code 3 or 15 in SetBerechnungsArt.
    ''' </summary>
    Private Sub Check_Heckkran_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check_Heckkran.CheckedChanged
        If Check_Heckkran.Checked = True Then
            SetzeSchrift(Check_Heckkran, FontStyle.Bold)
            Check_Unterfalt.Checked() = False
            Check_SELLAVIO.Checked() = False
            Check_Kuehlgeraet.Checked() = False
            Check_Frontkran.Checked() = False
            Check_Sattel.Checked() = False
        Else
            SetzeSchrift(Check_Heckkran, FontStyle.Regular)
        End If
        If RadioButton_2A.Checked Then
            Setze2ABilder()
        ElseIf RadioButton_3A.Checked Then
            Setze3ABilder()
        End If
    End Sub

    ''' <summary>
    ''' Frontkran excludes only Kuehlgeraet and Heckkran, so it can join SELLAVIO, Unterfalt or
    ''' Sattel, each with its own preview and code.
    ''' </summary>
    Private Sub Check_Frontkran_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check_Frontkran.CheckedChanged
        If Check_Frontkran.Checked = True Then
            SetzeSchrift(Check_Frontkran, FontStyle.Bold)
            Check_Kuehlgeraet.Checked() = False
            Check_Heckkran.Checked() = False
        Else
            SetzeSchrift(Check_Frontkran, FontStyle.Regular)
        End If
        If RadioButton_2A.Checked Then
            Setze2ABilder()
        ElseIf RadioButton_3A.Checked Then
            Setze3ABilder()
        End If
    End Sub

    ''' <summary>
    ''' Sattel leaves Frontkran as its only possible partner.
    ''' </summary>
    Private Sub Check_Sattel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check_Sattel.CheckedChanged
        If Check_Sattel.Checked = True Then
            SetzeSchrift(Check_Sattel, FontStyle.Bold)
            Check_Kuehlgeraet.Checked() = False
            Check_Heckkran.Checked() = False
            Check_Unterfalt.Checked() = False
            Check_SELLAVIO.Checked() = False
            Check_Kuehlgeraet.Checked() = False
        Else
            SetzeSchrift(Check_Sattel, FontStyle.Regular)
        End If
        If RadioButton_2A.Checked Then
            Setze2ABilder()
        ElseIf RadioButton_3A.Checked Then
            Setze3ABilder()
        End If
    End Sub

    ''' <summary>
    ''' Shows the 2A preview. The blocks run in order and a later assignment overwrites an earlier
    ''' one; bild records whether any option was ticked, so the base image is used otherwise.
    ''' Example: SELLAVIO with Kuehlgeraet sets 2ALBW_K in the first block, and the SELLAVIO block
    ''' leaves it because Kuehlgeraet is ticked.
    ''' </summary>
    Private Sub Setze2ABilder()

        ' Hidden while its position, size and image change, and shown again at the end.
        Me.PictureBox_LKW.Visible = False

        Dim bild As Boolean = False
        Me.PictureBox_LKW.Location = New Point(15, 35)
        Me.PictureBox_LKW.Width = 290
        Me.PictureBox_LKW.Height = 131

        If Me.Check_Kuehlgeraet.Checked Then
            bild = True
            If Me.Check_SELLAVIO.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2ALBW_K.Image
            ElseIf Me.Check_Unterfalt.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2AUnterfalt_K.Image
            Else
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2A_K.Image
            End If
        End If
        If Me.Check_SELLAVIO.Checked Then
            bild = True
            ' The plain SELLAVIO image applies only when neither the Kuehlgeraet block nor the
            ' Frontkran block sets a combined image.
            If (Not Me.Check_Kuehlgeraet.Checked) And (Not Me.Check_Frontkran.Checked) Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2ALBW.Image
            End If
        End If
        If Me.Check_Unterfalt.Checked Then
            bild = True
            If (Not Me.Check_Kuehlgeraet.Checked) And (Not Me.Check_Frontkran.Checked) Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2AUnterfalt.Image
            End If
        End If
        If Me.Check_Heckkran.Checked Then
            bild = True
            Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2AHeckkran.Image
        End If
        ' Frontkran combinations pick their own image; Sattel and Frontkran together give
        ' 2ASattel_Front, and the Sattel block below keeps it because Frontkran is ticked.
        If Me.Check_Frontkran.Checked Then
            bild = True
            If Me.Check_SELLAVIO.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2AFront_SELLAVIO.Image
            ElseIf Me.Check_Unterfalt.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2AFront_Unterfalt.Image
            ElseIf Me.Check_Sattel.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2ASattel_Front.Image
            Else
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2AFrontkran.Image
            End If
        End If
        If Me.Check_Sattel.Checked Then
            bild = True
            If Not Me.Check_Frontkran.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2ASattel.Image
            End If
        End If
        ' Reached with no option ticked, for example right after switching variants with every box
        ' clear.
        If bild = False Then
            Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_2A_Basis.Image
        End If

        Me.PictureBox_LKW.Visible = True

    End Sub

    ''' <summary>
    ''' Same selection logic as Setze2ABilder with the 3A images; the box sits at y 26 and is 148
    ''' pixels tall instead of 35 and 131.
    ''' </summary>
    Private Sub Setze3ABilder()

        Me.PictureBox_LKW.Visible = False

        Dim bild As Boolean = False
        Me.PictureBox_LKW.Location = New Point(15, 26)
        Me.PictureBox_LKW.Width = 290
        Me.PictureBox_LKW.Height = 148

        If Me.Check_Kuehlgeraet.Checked Then
            bild = True
            If Me.Check_SELLAVIO.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3ALBW_K.Image
            ElseIf Me.Check_Unterfalt.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3AUnterfalt_K.Image
            Else
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3A_K.Image
            End If
        End If
        If Me.Check_SELLAVIO.Checked Then
            bild = True
            If (Not Me.Check_Kuehlgeraet.Checked) And (Not Me.Check_Frontkran.Checked) Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3ALBW.Image
            End If
        End If
        If Me.Check_Unterfalt.Checked Then
            bild = True
            If (Not Me.Check_Kuehlgeraet.Checked) And (Not Me.Check_Frontkran.Checked) Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3AUnterfalt.Image
            End If
        End If
        ' Heckkran is always ticked alone, so its image needs no combined case.
        If Me.Check_Heckkran.Checked Then
            bild = True
            Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3AHeckkran.Image
        End If
        If Me.Check_Frontkran.Checked Then
            bild = True
            If Me.Check_SELLAVIO.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3AFront_SELLAVIO.Image
            ElseIf Me.Check_Unterfalt.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3AFront_Unterfalt.Image
            ElseIf Me.Check_Sattel.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3ASattel_Front.Image
            Else
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3AFrontkran.Image
            End If
        End If
        If Me.Check_Sattel.Checked Then
            bild = True
            If Not Me.Check_Frontkran.Checked Then
                Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3ASattel.Image
            End If
        End If
        ' Falls back to the 3A base image when bild stayed False, meaning no option block ran.
        If bild = False Then
            Me.PictureBox_LKW.BackgroundImage = Me.PictureBox_3A_Basis.Image
        End If

        Me.PictureBox_LKW.Visible = True

    End Sub


End Class
