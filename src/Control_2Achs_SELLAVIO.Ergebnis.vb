' Handles the result part of a two-axle load control: it checks permitted weights, resets the
' result display, keeps the empty-weight total in step with the two axle boxes, and copies
' description texts into the result table captions. Editing either empty axle weight recomputes
' the total. When the input is unusable or the total changes, LeerGewichtRechnen calls
' ClearErgebnis, so earlier results are not left beside new inputs. ClearErgebnis depends on the
' four ErrorProvider fields having been assigned before it first runs.
Option Explicit On
Option Infer Off
Option Strict On
Option Compare Binary

Partial Public Class Control_2Achs_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Error providers for the front axle, rear axle, total weight and overhang. ClearErgebnis
    ''' calls SetError on them without a null check, so each must exist before the first clear.
    ''' </summary>
    Private ErrTxtIconsVA As ErrorProvider
    Private ErrTxtIconsHA As ErrorProvider
    Private ErrTxtIconsGG As ErrorProvider
    Private ErrTxtIconsUeberhang As ErrorProvider

    Friend WithEvents LabelZeichnungWB As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX1 As System.Windows.Forms.Label
    Friend WithEvents LabelProzUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungZ As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungLaenge As System.Windows.Forms.Label
    Friend WithEvents TextLeerVA As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents LabelGG As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungY As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungA As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIO As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns False only when the permitted total weight exceeds the sum of the permitted axle
    ''' loads. For example, front 1200, rear 1500 and total 2800 fails because 2800 &gt; 2700, while
    ''' a total of exactly 2700 passes. CInt throws on text that is empty or not numeric, so the
    ''' three boxes must hold numbers before this is called.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim AlleDatenPlausibel_temp As Boolean = True
        Dim strMsg As String = ""
        Dim summe_zul_achslasten, zul_gesamtgewicht, zul_vorderachslast, zul_hinterachslast As Integer

        zul_vorderachslast = CInt(TextZulVA.Text)
        zul_hinterachslast = CInt(TextZulHA.Text)
        zul_gesamtgewicht = CInt(TextZulGG.Text)

        ' The sum is used only to report the upper bound in the message. The condition below adds
        ' the two loads again.
        summe_zul_achslasten = zul_vorderachslast + zul_hinterachslast

        ' On failure the error dialog is shown and focus moves to the total weight box so the user
        ' can correct it there.
        If (zul_gesamtgewicht > (zul_vorderachslast + zul_hinterachslast)) Then
            AlleDatenPlausibel_temp = False
            strMsg = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" + Chr(13) + "der Vorder- und Hinterachse zusammen (max. " + CStr(summe_zul_achslasten) + " kg)"
            MessageBox.Show(strMsg, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return AlleDatenPlausibel_temp
    End Function

    ''' <summary>
    ''' Resets every result label to black and to either the "____" placeholder or empty text. It
    ''' also marks the calculation flag as unset and removes all error icons.
    ''' </summary>
    Private Sub ClearErgebnis()
        LabelVA.ForeColor = Color.Black
        LabelHA.ForeColor = Color.Black
        LabelZeichnungUeberhang.ForeColor = Color.Black
        LabelProzVA.ForeColor = Color.Black
        LabelProzHA.ForeColor = Color.Black
        LabelProzUeberhang.ForeColor = Color.Black
        Label69.ForeColor = Color.Black
        Label68.ForeColor = Color.Black
        Label78.ForeColor = Color.Black
        Label74.ForeColor = Color.Black
        Label115.ForeColor = Color.Black
        Label113.ForeColor = Color.Black
        Label111.ForeColor = Color.Black
        Label109.ForeColor = Color.Black
        Label77.ForeColor = Color.Black
        Label117.ForeColor = Color.Black
        Label119.ForeColor = Color.Black
        LabelGG.ForeColor = Color.Black

        LabelVA.Text = "____"
        LabelHA.Text = "____"
        ' This placeholder is overwritten further down, so the overhang drawing label ends up
        ' showing "Überhang".
        LabelZeichnungUeberhang.Text = "____"
        LabelProzVA.Text = "____"
        Label119.Text = "____"
        LabelProzHA.Text = "____"
        LabelProzUeberhang.Text = "____"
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

        ' The check state is kept as the text "FALSE" in a text box rather than as a Boolean.
        TextCheckedBerechnung.Text = "FALSE"

        ' Passing an empty string to SetError removes the error icon from that label.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ' Puts the drawing labels back to their symbolic dimension names, replacing any values
        ' written into them.
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "Überhang"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungY.Text = "Y"
        LabelZeichnungA.Text = "A"
    End Sub

    ''' <summary>
    ''' Runs when either empty axle weight changes. The old total is read before it is overwritten,
    ''' so results are cleared only when the sum really changes. For example, with a previous total
    ''' of 2500, entering front 1100 and rear 1400 leaves the results intact. Changing front to 1200
    ''' gives 2600, which differs from 2500, so the results are cleared.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        Dim VorherigeSummeLeergewichte As Long = 0
        Dim SummeLeergewichte As Long
        Dim VA, HA As Long

        ' With either axle empty or not numeric the total is blanked and the results are cleared.
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        If TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        ' IsNumeric also accepts decimals such as "12.5", which CLng then rounds to a whole
        ' number.
        If Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        ' If the total box is empty the previous sum stays 0, so any nonzero new sum clears the
        ' results.
        If TextLeerGG.Text <> "" Then VorherigeSummeLeergewichte = CLng(TextLeerGG.Text)

        ' Both boxes hold numbers here, since other text is handled above.
        VA = CLng(TextLeerVA.Text)
        HA = CLng(TextLeerHA.Text)

        SummeLeergewichte = VA + HA

        TextLeerGG.Text = CStr(SummeLeergewichte)
        TextLeerGG.ForeColor = Color.Black

        ' The freshly written text is converted back with CDbl and compared with the Long previous
        ' total, which is widened for the comparison.
        If VorherigeSummeLeergewichte <> CDbl(TextLeerGG.Text) Then
            ClearErgebnis()
        End If
    End Sub

    ''' <summary>
    ''' Any of the four description boxes changing refreshes all four captions. Each caption is the
    ''' description followed by a colon.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextBeschreibung2.TextChanged, TextSELLAVIO.TextChanged

        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextBeschreibung2.Text & ":"
        Label100.Text = TextSELLAVIO.Text & ":"

        ' An empty description yields just ":", which is replaced by a default caption. A
        ' description made only of spaces produces " :" and keeps it.
        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges 1:"
        If Label95.Text = ":" Then Label95.Text = "Sonstiges 2:"
        If Label100.Text = ":" Then Label100.Text = "Ladebordwand:"
    End Sub

End Class
