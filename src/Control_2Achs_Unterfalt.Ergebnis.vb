' Totals a vehicle's empty weight from its front- and rear-axle values and resets the displayed
' results whenever inputs make them stale. Edits to the two axle boxes run LeerGewichtRechnen,
' which writes the sum into TextLeerGG. It calls ClearErgebnis when an input is empty or not
' numeric, or when the new sum differs from the total already shown. ClearErgebnis returns the
' result labels to black placeholder text, sets TextCheckedBerechnung to "FALSE" and removes the
' icons of the four ErrorProvider fields. Edits to the description boxes run
' UpdateErgebnisTabelle, which copies them into the captions of the result table.
Partial Public Class Control_2Achs_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Separate error providers, so each can show or drop its icon on its own labels; ClearErgebnis
    ''' removes their icons by passing an empty message to SetError.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider
    ''' <summary>
    ''' Labels of the result table; ClearErgebnis empties many of them or sets a placeholder, and
    ''' UpdateErgebnisTabelle writes the row captions Label85, Label90 and Label95.
    ''' </summary>
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents LabelVA As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents LabelHA As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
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
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label

    ''' <summary>
    ''' Undoes the visible traces of an earlier calculation so no stale value stays on screen after
    ''' an input changes; it touches only display controls and TextCheckedBerechnung, not the input
    ''' boxes.
    ''' </summary>
    Private Sub ClearErgebnis()
        ' Schriftfarbe zurücksetzen

        LabelVA.ForeColor = System.Drawing.Color.Black
        LabelHA.ForeColor = System.Drawing.Color.Black
        LabelZeichnungUeberhang.ForeColor = System.Drawing.Color.Black
        LabelProzVA.ForeColor = System.Drawing.Color.Black
        LabelProzHA.ForeColor = System.Drawing.Color.Black
        LabelProzUeberhang.ForeColor = System.Drawing.Color.Black

        Label69.ForeColor = System.Drawing.Color.Black 'min AL
        Label68.ForeColor = System.Drawing.Color.Black 'max AL
        Label78.ForeColor = System.Drawing.Color.Black 'SELLAVIO min
        Label74.ForeColor = System.Drawing.Color.Black 'SELLAVIO max
        Label115.ForeColor = System.Drawing.Color.Black '1 min
        Label113.ForeColor = System.Drawing.Color.Black '1 max
        Label111.ForeColor = System.Drawing.Color.Black '2 min
        Label109.ForeColor = System.Drawing.Color.Black '2 max
        Label77.ForeColor = System.Drawing.Color.Black 'AF min
        Label117.ForeColor = System.Drawing.Color.Black 'AF max
        Label119.ForeColor = System.Drawing.Color.Black 'AF / AL max
        LabelGG.ForeColor = System.Drawing.Color.Black

        ' Value labels get "____" as a visible placeholder, while labels such as Label69, Label68
        ' and the Label124 to Label132 group are emptied instead.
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

        ' Results are flagged as unchecked by writing the text "FALSE" into this control rather
        ' than into a Boolean field.
        TextCheckedBerechnung.Text = "FALSE"

        'Icons zurücksetzen
        ErrTxtIconsVA.SetError(Label51, "")
        ' An empty message removes the icon an ErrorProvider shows beside that control;
        ' ErrTxtIconsVA is cleared on both Label51 and Label57.
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        'Zeichnungsbeschreibung zurücksetzen
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "Überhang"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungA.Text = "    A"
    End Sub

    ''' <summary>
    ''' Runs on each keystroke in either axle box, so it must cope with half-typed input such as an
    ''' empty box.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        'Leergewicht automatisch aus Vorder- und Hinterachse berechnen
        If TextLeerVA.Text = "" Then
            'Leergewicht ist nun ungenau -> "Löschen"
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        If TextLeerHA.Text = "" Then
            'Leergewicht ist nun ungenau -> "Löschen"
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        If Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        ' Long holds whole units only; for example, VA 1200 and HA 850 give GG 2050.
        Dim GG As Long
        Dim TempGG As Long = 0
        Dim VA As Long
        Dim HA As Long

        ' The old total must be read before it is overwritten below, in the same Long range it
        ' was computed in.
        If TextLeerGG.Text <> "" Then
            TempGG = CLng(TextLeerGG.Text)
        End If

        ' Both texts are numeric here. A number with decimals is rounded to a whole number.
        VA = CLng(TextLeerVA.Text)
        HA = CLng(TextLeerHA.Text)

        GG = VA + HA
        TextLeerGG.Text = CStr(GG)
        TextLeerGG.ForeColor = System.Drawing.Color.Black


        ' TextLeerGG now holds the new sum, so this compares the old total with the new one. With
        ' "2050" shown before and the same sum now, the results stay. A change such as 2050 to
        ' 2100 clears them. An empty total counts as 0, so a first sum of 0 leaves the results
        ' untouched.
        If TempGG <> CDbl(TextLeerGG.Text) Then
            'Wert wurde geändert durch den User oder andere
            ClearErgebnis()
        End If

    End Sub

    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextSELLAVIO.TextChanged, TextBeschreibung2.TextChanged, TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged

        ' Each caption takes the user's description plus a colon; a caption of just ":" means the
        ' description was empty, and the default name replaces it.
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextBeschreibung2.Text & ":"
        Label100.Text = TextSELLAVIO.Text & ":"

        ' Only an empty description falls back to the default; a description made of spaces keeps
        ' those spaces before the colon.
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
            Label100.Text = "Ladebordwand:"
        End If

    End Sub

End Class
