' Partial class of a Windows Forms user control that keeps its result display in step with the
' inputs. A change to TextLeerVA or TextLeerHA sums them into TextLeerGG. Blank or non-numeric
' input, or a changed total, calls ClearErgebnis. ClearErgebnis returns every result label, the
' calculation flag text, the error icons and the drawing captions to their defaults. Separately,
' four description boxes feed the captions of the result table.
Partial Public Class Control_2Achs_Sattel_Front
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' ClearErgebnis calls SetError on all three providers, so each must be assigned before it
    ''' first runs.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider

    ''' <summary>
    ''' Resets colours first, then sets each result label to the "____" placeholder or to empty
    ''' text.
    ''' </summary>
    Private Sub ClearErgebnis()

        LabelVA.ForeColor = Drawing.Color.Black
        LabelHA.ForeColor = Drawing.Color.Black
        LabelProzVA.ForeColor = Drawing.Color.Black
        LabelProzHA.ForeColor = Drawing.Color.Black
        Label69.ForeColor = Drawing.Color.Black
        Label68.ForeColor = Drawing.Color.Black
        Label78.ForeColor = Drawing.Color.Black
        Label74.ForeColor = Drawing.Color.Black

        Label115.ForeColor = Drawing.Color.Black
        Label113.ForeColor = Drawing.Color.Black
        Label111.ForeColor = Drawing.Color.Black
        Label109.ForeColor = Drawing.Color.Black
        Label77.ForeColor = Drawing.Color.Black
        Label117.ForeColor = Drawing.Color.Black
        Label119.ForeColor = Drawing.Color.Black
        LabelGG.ForeColor = Drawing.Color.Black

        LabelVA.Text = "____"
        LabelHA.Text = "____"
        LabelProzVA.Text = "____"
        Label119.Text = "____"
        LabelProzHA.Text = "____"
        Label69.Text = ""
        Label117.Text = ""
        Label68.Text = ""
        Label78.Text = "____"
        Label74.Text = "____"
        Label115.Text = "____"
        Label113.Text = "____"
        Label111.Text = "____"
        Label109.Text = "____"
        Label77.Text = "____"
        LabelGG.Text = "____"

        Label103.Text = "____"
        Label101.Text = "____"
        Label73.Text = "____"
        Label83.Text = "____"
        Label113.Text = "____"
        Label81.Text = "____"
        Label86.Text = "____"
        Label88.Text = "____"
        Label93.Text = "____"
        Label91.Text = "____"
        Label98.Text = "____"
        Label96.Text = "____"

        Label57.Text = ""
        Label35.Text = ""
        Label64.Text = ""
        Label65.Text = ""
        Label58.Text = ""
        Label53.Text = ""
        Label127.Text = ""
        Label132.Text = ""
        Label126.Text = ""
        Label131.Text = ""
        Label125.Text = ""
        Label130.Text = ""
        Label124.Text = ""
        Label129.Text = ""
        Label118.Text = ""
        Label128.Text = ""

        ' Sets the flag text back to "FALSE" whenever results are wiped.
        TextCheckedBerechnung.Text = "FALSE"

        ' Passing an empty message to SetError removes that provider's icon from the label.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")

        ' Restores the drawing labels to their plain letter captions, replacing any dimension
        ' values shown there.
        LabelZeichnungLaenge.Text = "SV"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z "
        LabelZeichnungY.Text = "Y"
        LabelZeichnungA.Text = "A"
    End Sub

    ''' <summary>
    ''' Runs on every keystroke in either box, so half-typed or partly deleted input is normal and
    ''' goes through the blank and numeric checks before any arithmetic.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        ' Blanking the total on this path also resets the results.
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Return
        End If
        If TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Return
        End If
        If Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Return
        End If

        Dim tmp_GG As Long
        Dim LeerHA As Long
        Dim LeerVA As Long
        Dim old_GG As Long

        ' A blank total counts as 0, so the first valid sum clears the results unless it is itself
        ' 0.
        old_GG = 0
        If Not TextLeerGG.Text = "" Then
            ' The previous total is read back in the same Long range it was computed in.
            old_GG = CLng(TextLeerGG.Text)
        End If

        ' Both texts are numeric here; CLng rounds any fraction to a whole value.
        LeerVA = CLng(TextLeerVA.Text)
        LeerHA = CLng(TextLeerHA.Text)
        tmp_GG = LeerVA + LeerHA

        TextLeerGG.Text = CStr(tmp_GG)
        TextLeerGG.ForeColor = Drawing.Color.Black

        ' Results are cleared only when the total actually moves. For example, with HA 4500,
        ' changing VA from 3000 to 3500 moves the total from 7500 to 8000 and clears. Retyping VA
        ' as 3000 leaves 7500 and keeps the results.
        If old_GG <> CDbl(TextLeerGG.Text) Then
            ClearErgebnis()
        End If


    End Sub

    ''' <summary>
    ''' Copies each description into its result-table caption with a trailing colon.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextBeschreibung2.TextChanged, TextKran.TextChanged

        Label85.Text = TextFahrerBeschreibung.Text + ":"
        Label90.Text = TextBeschreibung1.Text + ":"
        Label95.Text = TextBeschreibung2.Text + ":"
        Label100.Text = TextKran.Text + ":"

        ' An empty description leaves only ":", so the fixed default caption is used instead.
        If Label85.Text = ":" Then : Label85.Text = "Fahrer:" : End If
        If Label90.Text = ":" Then : Label90.Text = "Sonstiges 1:" : End If
        If Label95.Text = ":" Then : Label95.Text = "Sonstiges 2:" : End If
        If Label100.Text = ":" Then : Label100.Text = "Kran:" : End If

    End Sub


End Class
