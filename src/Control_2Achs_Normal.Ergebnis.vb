' Part of a user control that keeps a result table and drawing captions in step with the inputs.
' Editing the front or rear empty-weight field makes LeerGewichtRechnen sum them into the total
' field. A blank or non-numeric entry, or a changed total, calls ClearErgebnis, which resets every
' result label, error icon and caption. The four ErrorProvider fields must be assigned before
' ClearErgebnis runs, since it calls SetError on each. The description fields are mirrored into
' the result table's row captions.
Partial Public Class Control_2Achs_Normal
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One provider per result group, so each group's icon can be set or cleared on its own.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider

    ''' <summary>
    ''' Restores the unevaluated state: result labels show "____" or nothing, colours go back to
    ''' black, and the drawing labels get their default captions.
    ''' </summary>
    Private Sub ClearErgebnis()

        'Textfarben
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

        'Texte

        LabelVA.Text = "____"
        LabelHA.Text = "____"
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

        ' The check flag is kept as text, so the reset writes the string "FALSE".
        TextCheckedBerechnung.Text = "FALSE"

        'Error Icons zurücksetzen
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        LabelZeichnungLaenge.Text = "AL"
        ' This overwrites the "____" set above, so the drawing caption always ends as "Überhang".
        LabelZeichnungUeberhang.Text = "Überhang"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"

    End Sub

    ''' <summary>
    ''' Runs on every keystroke in either field, so half-typed or deleted input must leave the total
    ''' blank and the results cleared.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged

        'Sonderfall - Inhalt wird gelöscht
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        ElseIf TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        ElseIf Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        Dim dGesamtgewicht As Long
        Dim dLeerVA, dLeerHa As Long
        ' Holds the previous total, or 0 when the total field was empty.
        Dim checkpoint As Long = 0 'nur zum checken, ob sich der Inhalt der Textbox verändert hat

        If Not TextLeerGG.Text = "" Then
            checkpoint = CLng(TextLeerGG.Text)
        End If
        ' Both texts are numeric here.
        dLeerVA = CLng(TextLeerVA.Text)
        dLeerHa = CLng(TextLeerHA.Text)

        dGesamtgewicht = dLeerVA + dLeerHa
        ' The Long is converted implicitly to text.
        TextLeerGG.Text = dGesamtgewicht
        TextLeerGG.ForeColor = Color.Black
        'wenn textbox verändert, Label berechnungen löschen
        If Not checkpoint = TextLeerGG.Text Then
            Call ClearErgebnis()
        End If

    End Sub

    ''' <summary>
    ''' Each caption is its description plus ":"; an empty description leaves just ":", which is
    ''' replaced by a default name.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
     TextBeschreibung1.TextChanged, TextBeschreibung2.TextChanged, _
     TextBeschreibung3.TextChanged, TextFahrerBeschreibung.TextChanged

        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextBeschreibung2.Text & ":"
        Label100.Text = TextBeschreibung3.Text & ":"

        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges 1:"
        If Label95.Text = ":" Then Label95.Text = "Sonstiges 2:"
        If Label100.Text = ":" Then Label100.Text = "Sonstiges 3:"

    End Sub

End Class
