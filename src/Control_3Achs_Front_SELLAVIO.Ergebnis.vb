' Input checks and derived values for a load calculation of a three-axle vehicle carrying a crane,
' a tail lift and a body, shown in a Windows Forms user control. TextChanged handlers add the
' front and rear empty weights into the total empty weight and compute the theoretical wheelbase
' WBT; whenever either derived value changes, ClearErgebnis resets every result label, formula
' label, error icon and drawing caption, and sets TextCheckedBerechnung to "FALSE".
' EsFehlenNochDaten reports empty required boxes, and AlleDatenPlausibel compares the permitted
' total weight with the sum of the axle limits. AlleDatenPlausibel converts its boxes with CInt,
' so it can only run once those boxes hold numbers. UpdateErgebnisTabelle keeps the captions of
' the result table in step with the description boxes.
Partial Public Class Control_3Achs_Front_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One error provider per result area. ClearErgebnis removes their icons from Label51 and
    ''' Label57 (front axle), Label52 (rear axle), Label120 (total weight) and Label63 (overhang).
    ''' </summary>
    Dim ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Dim ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Dim ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Dim ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider

    ''' <summary>
    ''' Body length AL and distance Z. EsFehlenNochDaten requires both; a zero counts as missing for
    ''' AL but is accepted for Z.
    ''' </summary>
    Friend WithEvents TextAufbauLaenge As System.Windows.Forms.TextBox
    Friend WithEvents TextAufbauZ As System.Windows.Forms.TextBox
    Friend WithEvents TextLeerHA As System.Windows.Forms.TextBox
    Friend WithEvents TextZulHA As System.Windows.Forms.TextBox
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents LabelGG As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label

    Private Function EsFehlenNochDaten() As Boolean
        'Rückgabe von false bedeudet, alle eingaben sind ok, Berechnung
        'kann weitergehen
        Dim blnWerteFehlen As Boolean = False
        ' vbCr separates the lines, so the message box lists each missing value on its own line
        ' under the heading.
        Dim strWerteFehlen As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse stops at an empty box, so empty text never reaches the comparison with 0. That
        ' comparison reads the text as a number, so a box showing 0 also counts as missing.
        If TextZulVA.Text = "" OrElse TextZulVA.Text = 0 Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "zul. Achslast Vorderachse" & vbCr
            ' Every missing box takes the focus in turn, so focus ends on the last missing box in
            ' this order. If only the front axle and the total weight are missing, focus ends on
            ' the total weight box.
            TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse TextZulHA.Text = 0 Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "zul. Achslast 1. Hinterachse" & vbCr
            TextZulHA.Focus()
        End If
        ' The second rear axle limit is only tested for empty text, so 0 is accepted here.
        If TextZulHA2.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "zul. Achslast 2. Hinterachse" & vbCr
            TextZulHA2.Focus()
        End If
        If TextZulGG.Text = "" OrElse TextZulGG.Text = 0 Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerVA.Text = "" OrElse TextLeerVA.Text = 0 Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If
        If TextLeerHA.Text = "" OrElse TextLeerHA.Text = 0 Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If
        If TextLeerGG.Text = "" OrElse TextLeerGG.Text = 0 Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        If TextAufbauWB.Text = "" OrElse TextAufbauWB.Text = 0 Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If
        If TextAufbauWB2.Text = "" OrElse TextAufbauWB2.Text = 0 Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If
        ' WBT is filled in by TheoretischenRadstandBerechnen, so it is empty whenever any of its
        ' four inputs is empty or not a number.
        If TextTheoRadstand.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If
        'Kran
        If TextKranGewicht.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If
        If TextKran_A.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "A1 - Schwerpunkt des Krans" & vbCr
            TextKran_A.Focus()
        End If
        If TextKran_Y.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "Y1 - Breite des Krans" & vbCr
            TextKran_Y.Focus()
        End If
        'Ladebordwand
        If TextSELLAVIOGewicht.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "Gewicht Ladebordwand" & vbCr
            TextSELLAVIOGewicht.Focus()
        End If
        If TextSELLAVIO_Y.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "Y2 - Breite der Ladebordwand" & vbCr
            TextSELLAVIO_Y.Focus()
        End If
        If TextSELLAVIO_A.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "A2 - Schwerpunkt der Ladebordwand" & vbCr
            TextSELLAVIO_A.Focus()
        End If
        'zusätzliches Gewicht (Aufbau) 
        If TextAufbauGew.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If
        If TextAufbauLaenge.Text = "" OrElse TextAufbauLaenge.Text = 0 Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If
        If TextAufbauZ.Text = "" Then
            blnWerteFehlen = True
            strWerteFehlen = strWerteFehlen & "Z - Mitte VA bis Kranbeginn" & vbCr
            TextAufbauZ.Focus()
        End If
        ' The message box appears at most once, listing everything that is missing.
        If blnWerteFehlen = True Then
            'Es fehlen Daten
            MessageBox.Show(strWerteFehlen, "AXLE-LOAD 2.0 - fehlende Werte", _
                            MessageBoxButtons.OK, MessageBoxIcon.Stop)
        End If
        ' True means values are missing, the opposite sense of AlleDatenPlausibel, where True
        ' means the check passed.
        Return blnWerteFehlen
    End Function
    Private Function AlleDatenPlausibel() As Boolean
        'Rückgabe von true bedeudet, alle eingaben sind ok, Berechnung
        'kann weitergehen, false bei nicht plausiblen werten
        Dim blnWerteOK As Boolean = True
        Dim strFehlerMeldung As String = ""
        Dim intZulGG, intHA, intZulHA2, intZulVA As Integer
        ' CInt needs numeric text in all four boxes. CInt rounds a decimal entry to the nearest
        ' whole number.
        intZulVA = CInt(TextZulVA.Text)
        intHA = CInt(TextZulHA.Text)
        intZulHA2 = CInt(TextZulHA2.Text)
        intZulGG = CInt(TextZulGG.Text)
        ' The sum is kept in tmp so that the message can quote the highest permitted total weight.
        Dim tmp As Integer = intZulVA + intHA + intZulHA2
        ' Equality passes. With a front axle of 7500 and rear axles of 9500 each, the limit is
        ' 26500: a total of 26500 is accepted and 27000 is rejected.
        If intZulGG > intZulVA + intHA + intZulHA2 Then
            blnWerteOK = False
            strFehlerMeldung = "Zul. Gesamtgewicht kann nicht höher sein " & _
                                                      "als die zul. Achslasten" & vbCr & _
                                                      "der Vorder- und Hinterachse zusammen " & _
                                                      "(max. " & tmp & " kg)"
            System.Windows.Forms.MessageBox.Show(strFehlerMeldung, _
              "AXLE-LOAD 2.0 - Daten nicht plausibel", _
              System.Windows.Forms.MessageBoxButtons.OK, _
              System.Windows.Forms.MessageBoxIcon.Stop)
            TextZulGG.Focus()
        End If
        Return blnWerteOK
    End Function

    ''' <summary>
    ''' Called by both derived-value handlers when their result changes, so no result from earlier
    ''' inputs stays on screen.
    ''' </summary>
    Private Sub ClearErgebnis()
        'Ergebniswerte löschen
        'Farbe clearen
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
        'Ergebniswerte löschen
        'Text & Zahlenwerte löschen
        LabelVA.Text = "____"
        LabelHA.Text = "____"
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
        'Ergebniswerte löschen
        'Formulas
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
        'Formulas
        'Header
        TextCheckedBerechnung.Text = "FALSE"
        ' Setting an empty error text removes the ErrorProvider icon beside the label.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")
        ' The drawing labels get back their symbol names, replacing any values written into them.
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "       Überhang"
        LabelZeichnungWB.Text = "WB1"
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z "
        LabelZeichnungA1.Text = "A1"
        LabelZeichnungA2.Text = "A2"
        LabelZeichnungY1.Text = "Y1"
        LabelZeichnungY2.Text = "Y2"

    End Sub
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, _
                       ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, _
                       TextLeerHA.TextChanged
        ' An empty front or rear empty weight clears both the total and the results, so no partial
        ' total is shown.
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
        Dim intOldLeer As Integer = 0
        ' The previous total is read before it is overwritten, so the results are cleared only
        ' when the value really changes.
        If TextLeerGG.Text <> "" Then
            intOldLeer = CInt(TextLeerGG.Text)
        End If
        Dim lngTmpLeerVA As Long
        Dim lngTmpLeerHA As Long
        ' Text that is not a number leaves the total empty, as an empty box does.
        Try
            lngTmpLeerVA = CLng(TextLeerVA.Text)
            lngTmpLeerHA = CLng(TextLeerHA.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End Try
        ' The sum is done in Long.
        Dim lngLeerGG As Long = lngTmpLeerVA + lngTmpLeerHA
        TextLeerGG.Text = CStr(lngLeerGG)
        'Status des Feldes gg und Label wieder auf normal
        TextLeerGG.ForeColor = Color.Black
        'prüfen ob noch neu berechnet werden soll
        If intOldLeer <> TextLeerGG.Text Then
            'ja, dann vorige Ergebniswerte löschen
            ClearErgebnis()
        End If
    End Sub
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As System.Object, _
                   ByVal e As System.EventArgs) Handles TextAufbauWB.TextChanged, _
                   TextAufbauWB2.TextChanged, TextZulHA.TextChanged, TextZulHA2.TextChanged
        ' Any empty input empties WBT and returns. Unlike the empty-weight handler, it does not
        ' clear the results here.
        If TextZulHA.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        If TextZulHA2.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        If TextAufbauWB.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        If TextAufbauWB2.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        ' The old WBT is taken before recalculation so that an unchanged value keeps the results.
        Dim intOldWBT As Integer = 0
        If TextTheoRadstand.Text <> "" Then
            intOldWBT = CInt(TextTheoRadstand.Text)
        End If
        Dim inWB1 As Integer
        Dim inWB2 As Integer
        'Theo. Radstand ausrechnen
        Dim intWBT As Integer
        Dim inZulHA1 As Integer
        Dim inZulHA2 As Integer
        ' Text that is not a number leaves WBT empty, as an empty box does.
        Try
            inWB1 = CInt(TextAufbauWB.Text)
            inWB2 = CInt(TextAufbauWB2.Text)
            inZulHA1 = CInt(TextZulHA.Text)
            inZulHA2 = CInt(TextZulHA2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = ""
            Exit Sub
        End Try
        ' Example: WB1 3500, WB2 1350, HA1 9500, HA2 9500 gives 3500 + 675 = 4175. "/" works in
        ' Double and CInt rounds to the nearest whole number, halves to even. If HA1 + HA2 is 0,
        ' WBT stays empty.
        If inZulHA1 + inZulHA2 = 0 Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        ' WB1 plus the part of WB2 matching the second rear axle's share of the summed rear axle
        ' limits. With equal rear axle limits, WBT lies halfway along WB2.
        intWBT = CInt(((inZulHA2 * inWB2) / (inZulHA1 + inZulHA2)) + inWB1)
        TextTheoRadstand.Text = CStr(intWBT)
        ' The black colour resets any highlight on the WBT box.
        TextTheoRadstand.ForeColor = Color.Black
        'prüfen ob noch neu berechnet werden soll
        If intOldWBT <> TextTheoRadstand.Text Then
            'ja, dann vorige Ergebniswerte löschen
            ClearErgebnis()
        End If
    End Sub
    ''' <summary>
    ''' Runs whenever one of the four description boxes changes and rewrites all four table
    ''' captions, not only the one that changed.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, _
                       ByVal e As System.EventArgs) Handles TextSELLAVIO.TextChanged, _
                       TextFahrerBeschreibung.TextChanged, TextKran.TextChanged, _
                       TextBeschreibung1.TextChanged
        ' A description is shown with a colon added, so "Heckkran" becomes "Heckkran:".
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextKran.Text & ":"
        Label100.Text = TextSELLAVIO.Text & ":"
        ' An empty description leaves only ":", which is replaced by the default caption for that
        ' row.
        If Label85.Text = ":" Then
            Label85.Text = "Fahrer:"
        End If
        If Label90.Text = ":" Then
            Label90.Text = "Sonstiges:"
        End If
        If Label95.Text = ":" Then
            Label95.Text = "Kran:"
        End If
        If Label100.Text = ":" Then
            Label100.Text = "Ladebordwand:"
        End If

    End Sub
End Class
