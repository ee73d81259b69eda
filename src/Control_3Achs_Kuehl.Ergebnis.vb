Partial Class Control_3Achs_Kuehl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' There is one ErrorProvider for each checked area, so the icons can be set and cleared
    ''' independently.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider

    Friend WithEvents LabelZeichnungX1 As System.Windows.Forms.Label
    Friend WithEvents LabelProzUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungZ As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungLaenge As System.Windows.Forms.Label
    Friend WithEvents TextLeerVA As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label


#Region "Funktionen"

    Private Function AlleDatenPlausibel() As Boolean
        ' Kein Widerspruch
        AlleDatenPlausibel = True
        Dim strErrorText As String = ""

        ' 1. Widerspruch:
        ' Wenn die zGG größer ist als die Summe der einzelnen zulässigen Achslasten dann Error
        Dim zVA, zHA, zHA2, zGG, zulgesamt As Integer
        zVA = CInt(TextZulVA.Text)
        zHA = CInt(TextZulHA.Text)
        zHA2 = CInt(TextZulHA2.Text)
        zGG = CInt(TextZulGG.Text)
        zulgesamt = zVA + zHA + zHA2
        ' The permissible gross weight must not exceed the sum of all three permissible axle
        ' loads. For example, 7100 + 11500 + 7500 = 26100, so 26000 passes and 26200 is rejected.
        ' CInt throws on an empty or non-numeric field.
        If zGG > (zVA + zHA + zHA2) Then
            AlleDatenPlausibel = False
            strErrorText = _
                "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & _
                "der Vorder- und Hinterachse zusammen (max. " & CStr(zulgesamt) & " kg)"
            MessageBox.Show(strErrorText, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Focus goes back to the gross weight field so the user corrects that value. The
            ' function then returns False.
            TextZulGG.Focus()
            Exit Function
        Else
            ' Keine weiteren Prüfergebnisse
        End If
    End Function

    ''' <summary>
    ''' This is called whenever an input that affects the results changes. It clears colours,
    ''' values, warnings and captions so that no stale result stays visible.
    ''' </summary>
    Private Sub ClearErgebnis()
        ' Farbe auf Standard setzen
        LabelVA.ForeColor = Color.Black
        LabelHA.ForeColor = Color.Black
        LabelZeichnungUeberhang.ForeColor = Color.Black
        LabelProzVA.ForeColor = Color.Black
        LabelProzHA.ForeColor = Color.Black
        LabelProzUeberhang.ForeColor = Color.Black
        Label69.ForeColor = Color.Black ' Vorlast Vorderachse in kg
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
        ' Ergebnisse rücksetzen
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
        ' This marks the shown results as not calculated. It must be reset together with the
        ' result labels.
        TextCheckedBerechnung.Text = "FALSE"
        ' An empty error text removes the ErrorProvider icon next to each label.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")
        'Beschriftungen rücksetzen
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "       Überhang"
        LabelZeichnungWB.Text = "WB1"
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungA.Text = "A"
    End Sub

    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        ' While either axle field is empty, the total stays blank and the old results are cleared.
        If TextLeerVA.Text = "" Then TextLeerGG.Text = "" : ClearErgebnis() : Exit Sub
        If TextLeerHA.Text = "" Then TextLeerGG.Text = "" : ClearErgebnis() : Exit Sub
        'Leergewicht berechnen
        Dim tempLeerGG As Integer = Nothing
        ' The old total is kept so that the results are cleared only when the sum actually
        ' changes. An empty field leaves the Integer at 0, so the first computed sum always clears
        ' them.
        If Not TextLeerGG.Text = "" Then tempLeerGG = CInt(TextLeerGG.Text)
        Dim tempLeerVA As Long
        Dim tempLeerHA As Long
        Try
            tempLeerVA = CLng(TextLeerVA.Text)
            tempLeerHA = CLng(TextLeerHA.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextLeerGG.Text = "" : ClearErgebnis() : Exit Sub
        End Try
        ' The sum is built in Long from both axle texts. For example, 6000 + 4500 = 10500 kg.
        ' Non-numeric text makes CLng throw, which leaves the total blank.
        Dim tempLeerGG2 As Long = tempLeerVA + tempLeerHA
        'letzter Schritt
        TextLeerGG.Text = CStr(tempLeerGG2)
        TextLeerGG.ForeColor = Color.Black
        'Bei Unterschied - Ergebnisse ausblenden
        If Not tempLeerGG = CDbl(TextLeerGG.Text) Then ClearErgebnis()
    End Sub

    Private Sub TheoretischenRadstandBerechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextAufbauWB2.TextChanged, TextAufbauWB.TextChanged, TextZulHA2.TextChanged, TextZulHA.TextChanged
        ' All four inputs are needed. While any of them is empty, WBT stays blank and the old
        ' results are kept.
        If TextZulHA.Text = "" Then TextTheoRadstand.Text = "" : Exit Sub
        If TextZulHA2.Text = "" Then TextTheoRadstand.Text = "" : Exit Sub
        If TextAufbauWB.Text = "" Then TextTheoRadstand.Text = "" : Exit Sub
        If TextAufbauWB2.Text = "" Then TextTheoRadstand.Text = "" : Exit Sub

        'Theoretischen Radstand und neue WBT berechnen
        Dim tempTheoRadstand As Integer = Nothing
        ' The old WBT is read before it is overwritten, so the results are cleared only when the
        ' value really changes. An empty field leaves this at 0, so the first computed value
        ' always clears them.
        If Not TextTheoRadstand.Text = "" Then tempTheoRadstand = CInt(TextTheoRadstand.Text)
        Dim tempAufbauWB As Integer
        Dim tempAufbauWB2 As Integer
        Dim tempZulHA As Integer
        Dim tempZulHA2 As Integer
        ' Text that is not a number leaves WBT blank, as an empty input does.
        Try
            tempAufbauWB = CInt(TextAufbauWB.Text)
            tempAufbauWB2 = CInt(TextAufbauWB2.Text)
            tempZulHA = CInt(TextZulHA.Text)
            tempZulHA2 = CInt(TextZulHA2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = "" : Exit Sub
        End Try
        Dim tempTheoRadstand2 As Integer
        ' The theoretical wheelbase is WB1 plus WB2 weighted by the second rear axle's share of
        ' both rear axle loads. For example, WB1 3600, WB2 1350, HA 11500 and HA2 7500 give 1350 *
        ' 7500 / 19000 = 532.9, so WBT = 4133. The "/" divides in floating point, and CInt then
        ' rounds the whole sum, with halves going to the even number. If HA + HA2 is zero, WBT
        ' stays blank.
        If tempZulHA + tempZulHA2 = 0 Then TextTheoRadstand.Text = "" : Exit Sub
        tempTheoRadstand2 = CInt((tempZulHA2 * tempAufbauWB2) / (tempZulHA + tempZulHA2) + tempAufbauWB)
        'letzter Schritt
        TextTheoRadstand.Text = CStr(tempTheoRadstand2)
        TextTheoRadstand.ForeColor = Color.Black
        'Bei Unterschied - Ergebnisse ausblenden
        If Not tempTheoRadstand = CDbl(TextTheoRadstand.Text) Then ClearErgebnis()
    End Sub

    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextKuehlGeraet.TextChanged, TextBeschreibung2.TextChanged, TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged
        ' Fahrerbeschreibung ändern
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        ' Sonstiges 1 ändern
        Label90.Text = TextBeschreibung1.Text & ":"
        ' Sonstiges 2 ändern
        Label95.Text = TextBeschreibung2.Text & ":"
        ' Kühlgerät ändern
        Label100.Text = TextKuehlGeraet.Text & ":"
        ' An empty description leaves only ":", so the default caption is used in its place.
        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges 1:"
        If Label95.Text = ":" Then Label95.Text = "Sonstiges 2:"
        If Label100.Text = ":" Then Label100.Text = "Kühlgerät:"
    End Sub

#End Region


End Class
