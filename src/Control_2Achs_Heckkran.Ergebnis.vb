' Keeps the result display of this user control consistent with its weight inputs.
' AlleDatenPlausibel checks that the permitted gross weight does not exceed the two permitted axle
' loads combined. ClearErgebnis puts every result label, error icon and drawing caption back into
' its blank state. LeerGewichtRechnen sums the two unladen axle weights on each edit and calls
' ClearErgebnis when an input becomes unusable or the total changes. UpdateErgebnisTabelle mirrors
' four description boxes into the captions of the result table.
Partial Public Class Control_2Achs_Heckkran
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each provider shows error icons next to result labels. ClearErgebnis removes the icons from
    ''' the labels it knows about.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider
    Friend WithEvents TextLeerHA As System.Windows.Forms.TextBox
    Friend WithEvents TextZulHA As System.Windows.Forms.TextBox
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox

#Region "Streckenlasten checken"

    ''' <summary>
    ''' Returns True unless the gross weight is above the sum of the two permitted axle loads.
    ''' Equality is allowed: with 7500 and 11500 the maximum is 19000, so 19000 passes and 19500
    ''' fails. All three boxes must hold text that CInt can convert, otherwise the conversion throws
    ''' before any check.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim Resultat As Boolean = True
        Dim Meldung As String = ""
        Dim ZulVa As Integer
        Dim ZulHA As Integer
        Dim ZulGG As Integer
        Dim max_gg As Integer

        ZulVa = CInt(TextZulVA.Text)
        ZulHA = CInt(TextZulHA.Text)
        ZulGG = CInt(TextZulGG.Text)

        max_gg = ZulVa + ZulHA

        If ZulGG > ZulVa + ZulHA Then
            Resultat = False
            Meldung = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & "der Vorder- und Hinterachse zusammen (max. " & max_gg & " kg)"
            MessageBox.Show(Meldung, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Focus goes back to the gross weight box so the user can correct the value the
            ' message refers to.
            TextZulGG.Focus()
        End If

        Return Resultat
    End Function
#End Region

#Region "Einrichtungen"

    ''' <summary>
    ''' Called whenever the inputs become unusable or the unladen total changes, so no stale result
    ''' stays visible. Value labels get the "____" placeholder, note labels are emptied, and all
    ''' listed labels go back to black.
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

        ' Writes the text "FALSE" into TextCheckedBerechnung as part of the reset.
        TextCheckedBerechnung.Text = "FALSE"

        ' Setting an empty error string removes the ErrorProvider icon from that label.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ' Puts the letter captions back on the drawing labels.
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "Überhang"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungY.Text = "Y"
        LabelZeichnungA.Text = "A"
    End Sub

#End Region

#Region "Leergewicht rechnen"

    ''' <summary>
    ''' Runs on every edit of either unladen axle box. An empty or non-numeric entry blanks the
    ''' total and the results. Otherwise the total is rewritten, and the results are cleared only if
    ''' the total changed. For example, editing 3200 to 3300 with 2100 on the other axle turns 5300
    ''' into 5400 and clears them.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        Dim LeerGG, LeerVa, leerHa As Long
        Dim LeerGGAlt As Long

        'Prüfung der Eingabe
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

        ' IsNumeric also accepts decimal text, and CLng below then rounds it to a whole number.
        If Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        LeerGGAlt = 0

        ' This must be read before TextLeerGG is rewritten below. When the total is empty,
        ' LeerGGAlt stays 0, so the first computed total other than 0 clears the results.
        If TextLeerGG.Text <> "" Then
            LeerGGAlt = CLng(TextLeerGG.Text)
        End If

        ' Both texts are numeric here. Adding as Long keeps large entries from overflowing.
        LeerVa = CLng(TextLeerVA.Text)
        leerHa = CLng(TextLeerHA.Text)
        LeerGG = LeerVa + leerHa
        TextLeerGG.Text = CStr(LeerGG)
        TextLeerGG.ForeColor = Color.Black
        ' The new total is compared as a Double with the total read before the rewrite, so
        ' retyping the same value leaves the results in place.
        If LeerGGAlt <> CDbl(TextLeerGG.Text) Then
            ClearErgebnis()
        End If
    End Sub

#End Region

#Region "Ergebnis Tabelle"
    ''' <summary>
    ''' Fires when any of the four description boxes changes. An empty box leaves only ":", which is
    ''' then replaced by a default caption: an empty crane box yields "Kran:", while "XY" yields
    ''' "XY:".
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As EventArgs) Handles TextKran.TextChanged, TextBeschreibung2.TextChanged, TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged
        Label85.Text = TextFahrerBeschreibung.Text + ":"
        Label90.Text = TextBeschreibung1.Text + ":"
        Label95.Text = TextBeschreibung2.Text + ":"
        Label100.Text = TextKran.Text + ":"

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
            Label100.Text = "Kran:"
        End If
    End Sub

#End Region

End Class
