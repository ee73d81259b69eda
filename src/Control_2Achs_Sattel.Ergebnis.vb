' Resets and fills the result area of this user control. Editing either axle empty-weight box
' recomputes TextLeerGG as the sum of both. When that sum changes, or an input is empty or not
' numeric, ClearErgebnis puts the result labels back to placeholder text in black and resets the
' calculated flag, error icons and drawing captions. Editing a description box copies its text,
' plus a colon, into the matching result table heading.
Imports System.Math
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class Control_2Achs_Sattel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' ClearErgebnis calls SetError on all three providers, so each must be assigned before it
    ''' first runs, or the call fails on Nothing.
    ''' </summary>
    Private ErrTxtIconsVA As ErrorProvider
    Private ErrTxtIconsHA As ErrorProvider
    Private ErrTxtIconsGG As ErrorProvider


    ''' <summary>
    ''' Colours are reset first, then texts: most result labels get an underscore placeholder, while
    ''' the others are emptied.
    ''' </summary>
    Private Sub ClearErgebnis()
        'Schriftfarbe normal
        LabelVA.ForeColor = Color.Black
        LabelHA.ForeColor = Color.Black
        LabelProzVA.ForeColor = Color.Black
        LabelProzHA.ForeColor = Color.Black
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

        ' The calculated state is kept as the text FALSE in this box.
        TextCheckedBerechnung.Text = "FALSE"

        ' An empty message removes the error icon shown beside that label.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")

        ' The drawing dimension labels go back to their letter captions.
        LabelZeichnungLaenge.Text = "SV"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
    End Sub

    ''' <summary>
    ''' Runs on each keystroke in either axle box, so partial or empty input is normal here and only
    ''' clears the total.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        ' Both axle weights must be filled in with numbers. Otherwise the total is emptied and
        ' the results are cleared.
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

        If Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        Dim LeerVA As Long
        Dim LeerHA As Long
        Dim LeerGG As Long
        Dim AlteBerechHatGGWert As Long = 0


        ' The previous total is kept so the results are cleared only when the sum really changes.
        ' For example, with 4000 and 3000 the total is 7000, and changing 4000 to 4500 gives 7500,
        ' which differs and clears the results.
        If TextLeerGG.Text <> "" Then
            AlteBerechHatGGWert = CLng(TextLeerGG.Text)
        End If

        ' Both texts are numeric here.
        LeerVA = CLng(TextLeerVA.Text)
        LeerHA = CLng(TextLeerHA.Text)
        LeerGG = LeerVA + LeerHA

        TextLeerGG.Text = CStr(LeerGG)
        TextLeerGG.ForeColor = Color.Black

        If AlteBerechHatGGWert <> TextLeerGG.Text Then
            ClearErgebnis()
        End If

    End Sub

    ''' <summary>
    ''' An empty description leaves only a colon, which is then replaced by a fixed default heading.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As EventArgs) Handles TextBeschreibung3.TextChanged, TextBeschreibung2.TextChanged, TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextBeschreibung2.Text & ":"
        Label100.Text = TextBeschreibung3.Text & ":"
        If Label85.Text = ":" Then
            Label85.Text = "Fahrer:"
        End If
        If Label90.Text = ":" Then
            Label90.Text = "Sonstiges 1:"
        End If
        If Label95.Text = ":" Then
            Label95.Text = "Sonstiges 2:"
        End If
        If Label100.Text = ":" Then
            Label100.Text = "Sonstiges 3:"
        End If
    End Sub

End Class
