' Partial user control for a three-axle vehicle with a cooling unit and a tail lift: it checks the
' entered axle loads, weights and dimensions, derives the empty total weight and the theoretical
' wheelbase while the user types, and resets the result display. The TextChanged handlers write
' derived values back into text boxes and call ClearErgebnis only when a derived value changes, so
' shown results never belong to old inputs. EsFehlenNochDaten checks for missing or zero entries.
' AlleDatenPlausibel converts entries without catching errors, so it relies on numeric text and
' fits after that check. UpdateErgebnisTabelle keeps the result table captions in step with the
' description boxes.
Partial Public Class Control_3Achs_Kuehl_SELLAVIO
    Inherits System.Windows.Forms.UserControl

#Region "Fields"
    ''' <summary>
    ''' Each ErrorProvider is cleared in ClearErgebnis by setting an empty message on fixed labels,
    ''' which removes its icon.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider
#End Region

#Region "Private Sub / Function - Berechnung"

    ''' <summary>
    ''' Prüft, ob alle notewendigen Werte für die Berechnung vorhanden sind
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        Dim DatenFehlen As Boolean
        Dim Antwort As String
        DatenFehlen = False
        ' All missing fields are collected into one message, so the user sees every gap at once
        ' rather than one per attempt.
        Antwort = "Es fehlen noch folgende Werte für die Berechnung:" + vbCr + vbCr

        ' The OrElse short-circuit keeps "" from reaching the numeric comparison, where the string
        ' would be converted to a number and an empty string would throw. Text that is not a
        ' number also throws at this comparison.
        If TextZulVA.Text = "" OrElse TextZulVA.Text = 0 Then
            DatenFehlen = True
            Antwort = Antwort + "zul. Achslast Vorderachse" + vbCr
            ' Every failing check calls Focus, so the last missing field in this order keeps the
            ' focus, e.g. Z when both VA and Z are empty.
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse TextZulHA.Text = 0 Then
            DatenFehlen = True
            Antwort = Antwort + "zul. Achslast 1. Hinterachse" + vbCr
            TextZulHA.Focus()
        End If

        ' Only empty text is rejected here, so 0 passes for the second rear axle; the same holds
        ' below for WBT, the unit weights, A1, A2, Y, the payload weight and Z.
        If TextZulHA2.Text = "" Then
            DatenFehlen = True
            Antwort = Antwort + "zul. Achslast 2. Hinterachse" + vbCr
            TextZulHA2.Focus()
        End If

        If TextZulGG.Text = "" OrElse TextZulGG.Text = 0 Then
            DatenFehlen = True
            Antwort = Antwort + "zul. Gesamtgewicht" + vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse TextLeerVA.Text = 0 Then
            DatenFehlen = True
            Antwort = Antwort + "Fahrgestell leer Vorderachse" + vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse TextLeerHA.Text = 0 Then
            DatenFehlen = True
            Antwort = Antwort + "Fahrgestell leer Hinterachsen" + vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse TextLeerGG.Text = 0 Then
            DatenFehlen = True
            Antwort = Antwort + "Fahrgestell Leergewicht" + vbCr
            TextLeerGG.Focus()
        End If

        If TextAufbauWB.Text = "" OrElse TextAufbauWB.Text = 0 Then
            DatenFehlen = True
            Antwort = Antwort + "WB1 - Radstand von 1. - 2. Achse" + vbCr
            TextAufbauWB.Focus()
        End If

        If TextAufbauWB2.Text = "" OrElse TextAufbauWB2.Text = 0 Then
            DatenFehlen = True
            Antwort = Antwort + "WB2 - Radstand von 2. - 3. Achse" + vbCr
            TextAufbauWB2.Focus()
        End If

        If TextTheoRadstand.Text = "" Then
            DatenFehlen = True
            Antwort = Antwort + "WBT - Theoretischer Radstand" + vbCr
            TextTheoRadstand.Focus()
        End If


        If TextKuehlGewicht.Text = "" Then
            DatenFehlen = True
            Antwort = Antwort + "Gewicht Kühlgerät" + vbCr
            TextKuehlGewicht.Focus()
        End If

        If TextKuehl_A.Text = "" Then
            DatenFehlen = True
            Antwort = Antwort + "A1 - Schwerpunkt des Kühlgerätes" + vbCr
            TextKuehl_A.Focus()
        End If

        If TextSELLAVIOGewicht.Text = "" Then
            DatenFehlen = True
            Antwort = Antwort + "Gewicht Ladebordwand" + vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        If TextSELLAVIO_A.Text = "" Then
            DatenFehlen = True
            Antwort = Antwort + "A2 - Schwerpunkt der Ladebordwand" + vbCr
            TextSELLAVIO_A.Focus()
        End If

        If TextSELLAVIO_Y.Text = "" Then
            DatenFehlen = True
            Antwort = Antwort + "Y - Breite der Ladebordwand" + vbCr
            TextSELLAVIO_Y.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            DatenFehlen = True
            Antwort = Antwort + "Gewicht Nutzlast/Aufbau" + vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" OrElse TextAufbauLaenge.Text = 0 Then
            DatenFehlen = True
            Antwort = Antwort + "AL - Aufbaulänge außen" + vbCr
            TextAufbauLaenge.Focus()
        End If

        If TextAufbauZ.Text = "" Then
            DatenFehlen = True
            Antwort = Antwort + "Z - Mitte VA bis Aufbaubeginn" + vbCr
            TextAufbauZ.Focus()
        End If

        ' Returns True when anything is missing; the message box appears only in that case.
        If DatenFehlen Then
            MessageBox.Show(Antwort, _
                            "AXLE-LOAD 2.0 - fehlende Werte", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return DatenFehlen

    End Function

    ''' <summary>
    ''' Prüft, ob die Werte sinnvoll belegt sind (auf größer 0 geprüft in getrenntem Check)
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim Antwort As String
        Dim DatenPlausibel As Boolean
        DatenPlausibel = True
        Antwort = ""

        Dim ZulaessigeVA, ZulaessigeHA1, ZulaessigeHA2, ZulaessigeGG As Integer
        Dim ZulaessigeSumme As Integer

        ' Implicit String-to-Integer conversion; text that is not a whole number throws here and
        ' nothing in this function catches it.
        ZulaessigeVA = TextZulVA.Text
        ZulaessigeHA1 = TextZulHA.Text
        ZulaessigeHA2 = TextZulHA2.Text
        ZulaessigeGG = TextZulGG.Text
        ZulaessigeSumme = ZulaessigeVA + ZulaessigeHA1 + ZulaessigeHA2

        ' Equal is allowed, only a larger total fails. Example: VA 7100, HA1 11500, HA2 11500 sum
        ' to 30100, so GG 32000 gives False and the message shows 30100 kg.
        If ZulaessigeGG > (ZulaessigeVA + ZulaessigeHA1 + ZulaessigeHA2) Then
            DatenPlausibel = False
            ' ZulaessigeSumme holds the same sum as the condition above and is only used in this
            ' message.
            Antwort = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" + vbCr + "der Vorder- und Hinterachse zusammen (max. " + CStr(ZulaessigeSumme) + " kg)"
            MessageBox.Show(Antwort, _
                            "AXLE-LOAD 2.0 - Daten nicht plausibel", _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If
        Return DatenPlausibel
    End Function


    ''' <summary>
    ''' die Ergebnisse werden zurückgesetzt
    ''' </summary>
    Private Sub ClearErgebnis()
        ' Result labels go back to black, since result colouring may have changed them.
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

        ' Value labels get the "____" placeholder, while text-only labels are emptied.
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
        ' The flag box is set back to FALSE, so the computed state is reset together with the
        ' display.
        TextCheckedBerechnung.Text = "FALSE"

        ' An empty error string removes the ErrorProvider icon from the label.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ' The drawing labels fall back to their letter symbols in place of measured values.
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "       Überhang"
        LabelZeichnungWB.Text = "WB1"
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungA2.Text = "A2"
        LabelZeichnungA1.Text = "A1"
        LabelZeichnungY.Text = "Y"
    End Sub

#End Region

#Region "Private Sub - Leergewicht berechnen"

    ''' <summary>
    ''' errechnen des Leergewichts aus den Leer-Achslasten
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        ' An empty axle value clears the total and the results.
        If TextLeerVA.Text = "" Then
            ' Unlike the numeric path below, an empty axle box clears the results every time,
            ' without comparing with the old total.
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If
        If TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        ' WertOrigin keeps the previous total so results are cleared only when the total really
        ' changes.
        Dim WertOrigin As Integer = 0

        If TextLeerGG.Text <> "" Then
            WertOrigin = CInt(TextLeerGG.Text)
        End If

        ' Long keeps the sum of two values that each fit in an Integer from overflowing.
        Dim LeerVA, LeerHA, LeerGG As Long
        ' Both boxes must hold numeric text or the assignment throws, which leaves the total
        ' empty. Example: 4200 + 3800 gives 8000.
        Try
            LeerVA = TextLeerVA.Text
            LeerHA = TextLeerHA.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End Try
        LeerGG = LeerVA + LeerHA

        TextLeerGG.Text = CStr(LeerGG)
        TextLeerGG.ForeColor = Color.Black

        ' Example: the total was 8000 and the inputs 4100 and 3900 give 8000 again, so the results
        ' stay; 4100 and 4000 give 8100 and clear them.
        If WertOrigin <> CDbl(TextLeerGG.Text) Then
            ClearErgebnis()
        End If

    End Sub
#End Region

#Region "Private Sub - Theoretischen Radstand berechnen"

    ''' <summary>
    ''' Berechnen des Theoretischen Radstands
    ''' </summary>
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                Handles TextZulHA.TextChanged, TextAufbauWB.TextChanged, TextAufbauWB2.TextChanged, TextZulHA2.TextChanged
        ' Any empty input empties WBT, but unlike LeerGewichtRechnen the results are not cleared
        ' on this path.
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

        ' As in LeerGewichtRechnen, the old WBT is kept so results are cleared only on a real
        ' change.
        Dim WertOrigin As Integer = 0

        If TextTheoRadstand.Text <> "" Then
            WertOrigin = CInt(TextTheoRadstand.Text)
        End If

        Dim TheoRadstand As Double

        Dim ZulHA1, ZulHA2 As Integer
        Dim WB1, WB2 As Integer
        ' Text that is not a number leaves WBT empty, as an empty input does.
        Try
            WB1 = TextAufbauWB.Text
            WB2 = TextAufbauWB2.Text
            ZulHA1 = TextZulHA.Text
            ZulHA2 = TextZulHA2.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = ""
            Exit Sub
        End Try

        ' WBT = WB1 + WB2 × HA2 / (HA1 + HA2), so WB2 is split in proportion to the two rear axle
        ' loads. Example: WB1 3600, WB2 1350, HA1 11500, HA2 11500 gives 3600 + 675 = 4275. The
        ' product before "/" is Integer arithmetic and the division makes it Double. If HA1 + HA2
        ' is 0, WBT stays empty.
        If ZulHA1 + ZulHA2 = 0 Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        ' With HA2 equal to 0 the formula gives WBT = WB1, e.g. WB1 3600 gives 3600.
        TheoRadstand = ZulHA2 * WB2 / (ZulHA1 + ZulHA2) + WB1

        ' CInt rounds to the nearest whole number. Example: WB1 3600, WB2 1350, HA1 11500, HA2
        ' 9500 gives 12825000 / 21000 = 610.71, plus 3600 = 4210.71, shown as 4211.
        TextTheoRadstand.Text = CStr(CInt(TheoRadstand))
        TextTheoRadstand.ForeColor = Color.Black

        ' The comparison uses the rounded value just written, so a change smaller than the
        ' rounding does not clear the results.
        If WertOrigin <> CDbl(TextTheoRadstand.Text) Then
            ClearErgebnis()
        End If

    End Sub
#End Region

#Region "Update Ergebnis Tabelle"

    ''' <summary>
    ''' Ändern der Textinhalte der Ergebnis-Tabelle, um leere Beschreibungen mit einem Standardtext zu überschreiben
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged, TextSELLAVIO.TextChanged, TextKuehlGeraet.TextChanged

        ' Each caption is the description plus a colon, so an empty description leaves just ":",
        ' which the checks below replace with a default.
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextKuehlGeraet.Text & ":"
        Label100.Text = TextSELLAVIO.Text & ":"
        ' Example: an empty driver description gives "Fahrer:"; "Beifahrer" gives "Beifahrer:".
        If Label85.Text = ":" Then
            Label85.Text = "Fahrer:"
        End If
        If Label90.Text = ":" Then
            Label90.Text = "Sonstiges:"
        End If
        If Label95.Text = ":" Then
            Label95.Text = "Kühlgerät:"
        End If
        If Label100.Text = ":" Then
            Label100.Text = "Ladebordwand:"
        End If

    End Sub
#End Region

End Class
