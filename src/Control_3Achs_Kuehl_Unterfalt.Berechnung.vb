' Calculates front-axle, rear-axle and gross loads for a vehicle with two permitted rear-axle
' limits, and shows the loads, reserves, percentages and warnings on this control. The click
' handler clears old results and returns early unless EsFehlenNochDaten and AlleDatenPlausibel
' pass. It then reads the text boxes and splits the body and each optional extra weight (driver,
' other, cooling unit, tail lift) between the front axle and the theoretical rear axle by lever
' arms over the theoretical wheelbase. It adds these shares to the empty axle weights and checks
' the totals against the permitted loads and against the percentage limits in settings.dat. Any
' runtime error, such as a non-numeric field, jumps to L0, which clears the results and marks the
' calculation as failed.
Partial Public Class Control_3Achs_Kuehl_Unterfalt
    Inherits UserControl

    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        ' Every later text-to-number conversion relies on this handler; a bad entry anywhere ends
        ' the run at L0 with a message rather than an exception.
        On Error GoTo L0

        ErrTxtIconsVA.SetError(Label51, "") 'If nothing, then error symbol is invisible.
        ErrTxtIconsHA.SetError(Label52, "") 'If nothing, then error symbol is invisible.
        ErrTxtIconsGG.SetError(Label120, "") 'If nothing, then error symbol is invisible.
        ErrTxtIconsUeberhang.SetError(Label63, "") 'If nothing, then error symbol is invisible.

        ' Results are cleared before validation, so an early exit leaves an empty result area
        ' rather than stale numbers; TextCheckedBerechnung is not changed on that path.
        ClearErgebnis()
        If EsFehlenNochDaten() Then Exit Sub
        If Not AlleDatenPlausibel() Then Exit Sub

        Dim Leerpos_VA As Integer
        Dim Leerpos_HA As Integer
        Dim Leergew_GG As Integer
        Dim Leergew_VA As Integer
        Dim Leergew_HA As Integer

        Dim AufbauLaenge As Integer
        Dim Zul_HA1 As Integer
        Dim Zul_HA2 As Integer
        Dim Zul_VA As Integer
        Dim Zul_GG As Integer
        Dim HAGes As Integer
        Dim TheoRadstand As Integer
        Dim AufbauZ As Integer
        Dim X2 As Integer
        Dim X1 As Integer
        Dim Aufbaugew As Integer
        Dim VA, HA, GG As Integer
        Dim Reserve_VA, Reserve_HA, Reserve_GG As Integer
        Dim VA_Ratio, HA_Ratio, GG_Ratio As Double
        Dim ls_Ueberhang As Integer
        Dim Ueberhang_Prozent As Integer
        Dim VA_3A As Integer
        Dim VA_3A_Abs As Integer
        Dim VA_3A_Mind As Double
        Dim Aufbau_VA As Integer
        Dim Aufbau_HA As Integer

        'Zulaessige Achslast HA
        Zul_HA1 = TextZulHA.Text 'Cint
        ' Both rear-axle limits are summed into HAGes, and the rear load is later checked only
        ' against that combined figure.
        Zul_HA2 = TextZulHA2.Text
        Zul_VA = TextZulVA.Text 'Cint
        HAGes = Zul_HA1 + Zul_HA2
        Zul_GG = TextZulGG.Text 'Cint
        Leergew_VA = TextLeerVA.Text 'Cint
        Leergew_HA = TextLeerHA.Text 'Cint
        Leergew_GG = TextLeerGG.Text 'Cint
        Aufbaugew = TextAufbauGew.Text 'Cint
        AufbauLaenge = TextAufbauLaenge.Text 'Cint
        ' These implicit String-to-Integer assignments round decimal entries to whole numbers and
        ' throw on text that is not a number.
        TheoRadstand = TextTheoRadstand.Text 'Cint
        'Vom Aufbau:
        If AufbauLaenge <> 0 Then
            AufbauZ = TextAufbauZ.Text
            ' Z is measured from the front axle to the front of the body, so the body's centre
            ' sits at Z + AL/2. Here X2 is the distance from that centre to the theoretical rear
            ' axle and X1 the distance from the front axle, as for the other loads. Example: WB
            ' 4500, AL 6000, Z 1000 gives X2 = 500 and X1 = 4000.
            X2 = TheoRadstand - (AufbauLaenge / 2 + AufbauZ)
            X1 = TheoRadstand - X2
        Else
            ' Without a body length, the body has no lever arm, so its whole weight is not split
            ' here; Z is written back as 0 and also feeds the cooling-unit and overhang positions
            ' below.
            TextAufbauZ.Text = 0
            AufbauZ = 0
            X2 = 0
            X1 = 0
        End If

        ZusaetzlicheGewichteAbfragen()

        ' Static, so the bold copy of Label66's font is made on the first run and reused by later
        ' clicks on the same control.
        Static Ergebnissfont As New Font(Label66.Font, FontStyle.Bold)
        Dim Gewicht_Fahrer_aux, Beschreibung1Gew_aux, Kuehlgewicht_aux, SELLAVIO_gewicht_aux As Integer
        Dim Gewicht_Fahrer, Fahrer_x1, Fahrer_x2 As Integer
        Dim Gewicht_Beschr1, Beschr1_x1, Beschr1_x2 As Integer
        Dim Gewicht_Kuehl, Kuehl_x1, Kuehl_x2 As Integer
        Dim Gewicht_SELLAVIO, SELLAVIO_x1, SELLAVIO_x2 As Integer
        Dim Fahrer_VA, Fahrer_HA As Integer
        Dim Beschr1_VA, Beschr1_HA As Integer
        Dim Kuehl_VA, Kuehl_HA As Integer
        Dim SELLAVIO_VA, SELLAVIO_HA As Integer

        ' The same pattern applies to every extra weight: x2 = WB - x1, front share = W*x2/WB,
        ' rear share = W*x1/WB, each rounded to Integer. Example: 75 kg at x1 = 500 with WB 4500
        ' gives x2 = 4000, front 66.7 -> 67, rear 8.3 -> 8. A weight of 0 or less contributes
        ' nothing and shows dashes.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            Gewicht_Fahrer = CInt(TextFahrerGewicht.Text)
            Fahrer_x1 = CInt(TextFahrerX1.Text)
            Fahrer_x2 = TheoRadstand - Fahrer_x1
            Fahrer_VA = Gewicht_Fahrer * Fahrer_x2 / TheoRadstand
            Fahrer_HA = Gewicht_Fahrer * Fahrer_x1 / TheoRadstand
            ' Implicit Integer-to-String assignments, as for the other result labels below.
            Label83.Text = Fahrer_VA
            Label81.Text = Fahrer_HA
            Label113.Text = Gewicht_Fahrer
            Gewicht_Fahrer_aux = Gewicht_Fahrer
            Label127.Text = "(X1 = " & Fahrer_x1 & " mm"
            Label132.Text = "X2 = " & Fahrer_x2 & " mm)"
        Else
            Fahrer_VA = 0
            Fahrer_HA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            Gewicht_Fahrer_aux = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            Gewicht_Beschr1 = CInt(TextBeschreibungGew1.Text)
            Beschr1_x1 = CInt(TextBeschreibung1X1.Text)
            Beschr1_x2 = TheoRadstand - Beschr1_x1
            Beschr1_VA = Gewicht_Beschr1 * Beschr1_x2 / TheoRadstand
            Beschr1_HA = Gewicht_Beschr1 * Beschr1_x1 / TheoRadstand
            Label88.Text = Beschr1_VA
            Label86.Text = Beschr1_HA
            Label111.Text = Gewicht_Beschr1
            Beschreibung1Gew_aux = Gewicht_Beschr1
            Label126.Text = "(X1 = " & Beschr1_x1 & " mm"
            Label131.Text = "X2 = " & Beschr1_x2 & " mm)"
        Else
            Beschr1_VA = 0
            Beschr1_HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            Beschreibung1Gew_aux = 0
            Label126.Text = ""
            Label131.Text = ""
        End If


        'Kühlgewicht
        If CDbl(TextKuehlGewicht.Text) > 0 Then
            Gewicht_Kuehl = CInt(TextKuehlGewicht.Text)
            ' The cooling unit sits A mm ahead of the body front, so its distance from the front
            ' axle is Z - A. Example: Z 1000, A 200 gives x1 = 800. A negative x1 puts it ahead of
            ' the front axle, giving a front share above its weight and a negative rear share.
            Kuehl_x1 = AufbauZ - TextKuehl_A.Text 'Unterfahrschutz - KG
            Kuehl_x2 = TheoRadstand - Kuehl_x1
            Kuehl_VA = Gewicht_Kuehl * Kuehl_x2 / TheoRadstand
            Kuehl_HA = Gewicht_Kuehl * Kuehl_x1 / TheoRadstand
            Label93.Text = Kuehl_VA
            Label91.Text = Kuehl_HA
            Label109.Text = Gewicht_Kuehl
            Kuehlgewicht_aux = Gewicht_Kuehl
            Label125.Text = "(X1 = " & Kuehl_x1 & " mm"
            Label130.Text = "X2 = " & Kuehl_x2 & " mm)"
        Else
            Kuehl_VA = 0
            Kuehl_HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            Kuehlgewicht_aux = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        'Ladebordwand
        If CDbl(TextSELLAVIOGewicht.Text) > 0 Then
            Gewicht_SELLAVIO = CInt(TextSELLAVIOGewicht.Text)
            ' The tail lift is placed A mm in from the body's rear end, so x1 = Z + AL - A.
            ' Example: Z 1000, AL 6000, A 100, WB 4500 gives x1 = 6900, x2 = -2400; 500 kg then
            ' yields front -267 and rear 767, because a load behind the rear axle unloads the
            ' front.
            SELLAVIO_x1 = AufbauZ + AufbauLaenge - TextSELLAVIO_A.Text 'Unterfahrschutz + Aufbaulaenge - A
            SELLAVIO_x2 = TheoRadstand - SELLAVIO_x1
            SELLAVIO_VA = Gewicht_SELLAVIO * SELLAVIO_x2 / TheoRadstand
            SELLAVIO_HA = Gewicht_SELLAVIO * SELLAVIO_x1 / TheoRadstand
            Label98.Text = SELLAVIO_VA
            Label96.Text = SELLAVIO_HA
            Label77.Text = Gewicht_SELLAVIO
            SELLAVIO_gewicht_aux = Gewicht_SELLAVIO
            Label124.Text = "(X1 = " & SELLAVIO_x1 & " mm"
            Label129.Text = "X2 = " & SELLAVIO_x2 & " mm)"
        Else
            SELLAVIO_VA = 0
            SELLAVIO_HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            SELLAVIO_gewicht_aux = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ' Body weight split by the X1/X2 from above and added to the entered empty axle weights.
        ' Note that the front share uses X2, the distance to the rear axle.
        Leerpos_VA = Aufbaugew * X2 / TheoRadstand + Leergew_VA 'Cint
        Leerpos_HA = Aufbaugew * X1 / TheoRadstand + Leergew_HA 'Cint
        LabelVA.Font = Ergebnissfont
        LabelHA.Font = Ergebnissfont
        LabelGG.Font = Ergebnissfont

        'Berechnung der Drücke auf die einzelnen Achsen 
        VA = Leerpos_VA + Fahrer_VA + Beschr1_VA + Kuehl_VA + SELLAVIO_VA 'Cint
        HA = Leerpos_HA + Fahrer_HA + Beschr1_HA + Kuehl_HA + SELLAVIO_HA 'Cint
        ' The gross weight uses the entered empty total from TextLeerGG, not front plus rear, and
        ' adds every extra weight in full whatever its position.
        GG = Leergew_GG + Gewicht_Fahrer_aux + Beschreibung1Gew_aux + Kuehlgewicht_aux + SELLAVIO_gewicht_aux + Aufbaugew 'Cint

        LabelVA.Text = VA
        LabelHA.Text = HA
        LabelGG.Text = GG

        Reserve_VA = Zul_VA - VA
        Reserve_HA = HAGes - HA
        Reserve_GG = Zul_GG - GG

        ' Only the magnitude is shown; the text set next says whether it is a reserve or an
        ' excess. A reserve of exactly 0 counts as a reserve.
        Label57.Text = Math.Abs(Reserve_VA)
        Label58.Text = Math.Abs(Reserve_HA)
        Label64.Text = Math.Abs(Reserve_GG)

        ' The colours set here can later be reset to black by the settings checks further down.
        If Reserve_GG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve" '## "kg Reserve"
        ElseIf Reserve_GG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!" '## "kg Überschreitung!"
        ElseIf Reserve_GG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve" '## "kg Reserve"
        Else
            Label65.Text = ""
        End If

        If Reserve_VA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve" '## "kg Reserve"
        ElseIf Reserve_VA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!" '## "kg Überschreitung!"
        ElseIf Reserve_VA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve" '## "kg Reserve"
        Else
            Label35.Text = ""
        End If

        If Reserve_HA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve" '## "kg Reserve"
        ElseIf Reserve_HA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!" '## "kg Überschreitung!"
        ElseIf Reserve_HA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve" '## "kg Reserve"
        Else
            Label53.Text = ""

        End If

        ' Load as a percentage of the permitted value, to one decimal place. Example: VA 7200 with
        ' Zul_VA 8000 gives 90.0. These ratios, not the kg reserves, drive the settings checks.
        VA_Ratio = Math.Round((VA * 100) / Zul_VA, 1)
        HA_Ratio = Math.Round((HA * 100) / HAGes, 1)
        GG_Ratio = Math.Round((GG * 100) / Zul_GG, 1)
        LabelProzVA.Font = Ergebnissfont
        LabelProzHA.Font = Ergebnissfont
        Label119.Font = Ergebnissfont

        LabelProzVA.Text = VA_Ratio
        LabelProzHA.Text = HA_Ratio
        Label119.Text = GG_Ratio
        ' Rear overhang of the body behind the theoretical rear axle and its share of the
        ' wheelbase, rounded to Integer. Example: Z 1000, AL 6000, WB 4500 gives 2500 mm and 55.6
        ' -> 56 %.
        ls_Ueberhang = AufbauZ + AufbauLaenge - TheoRadstand
        Ueberhang_Prozent = (ls_Ueberhang * 100) / TheoRadstand
        LabelProzUeberhang.Font = Ergebnissfont
        LabelProzUeberhang.Text = Ueberhang_Prozent

        Label78.Text = Leergew_VA
        Label74.Text = Leergew_HA
        ' Recomputed for display only, after GG has already been formed from the entered value, so
        ' the shown empty total can differ from the one in GG.
        Leergew_GG = Leergew_VA + Leergew_HA
        Label115.Text = Leergew_GG

        ' Same body split as in Leerpos_VA and Leerpos_HA, recomputed to show the body's own
        ' contribution.
        Aufbau_VA = Aufbaugew * X2 / TheoRadstand
        Aufbau_HA = Aufbaugew * X1 / TheoRadstand
        Label103.Text = Aufbau_VA
        Label101.Text = Aufbau_HA
        Label73.Text = Aufbau_VA + Aufbau_HA

        'Beschriftungen ändern
        If TextFahrerBeschreibung.Text = "" Then Label85.Text = "Fahrer:" Else Label85.Text = TextFahrerBeschreibung.Text & ":"
        If TextBeschreibung1.Text = "" Then Label90.Text = "Sonstiges:" Else Label90.Text = TextBeschreibung1.Text & ":"
        If TextKuehlGeraet.Text = "" Then Label95.Text = "Kühlgerät:" Else Label95.Text = TextKuehlGeraet.Text & ":"
        If TextSELLAVIO.Text = "" Then Label100.Text = "Ladebordwand:" Else Label100.Text = TextSELLAVIO.Text & ":"

        ' Limits and switches come from settings.dat next to the executable; if it is missing, a
        ' default file is created through the settings dialog before reading.
        Dim Settings As New cls_PropertyBag(Of String, String) 'File content
        Dim SettingsFilePath As String = AppDomain.CurrentDomain.BaseDirectory 'File name
        SettingsFilePath &= "settings.dat"

        If IO.File.Exists(SettingsFilePath) = False Then
            Dim Einstellungsdialog As New EinstellungenDialog
            Einstellungsdialog.ErzeugeStandardEinstellungsFile(SettingsFilePath)
            Einstellungsdialog.Dispose()
        End If
        Settings.ReadContentsFromFile(SettingsFilePath)

        'Vergleich der berechneten Werte mit denen aus der Option Einstellungen
        If Settings.GetValue("Boolean", {"Check_VA_3A"}) = False Then
            ' Flags the front axle when its share of the permitted front load exceeds the VA_3A
            ' percentage; otherwise the reserve labels go back to black.
            If VA_Ratio > Settings.GetValue("Integer", {"VA_3A"}) Then 'VA>VA_erlaubt
                LabelVA.ForeColor = Color.Red
                ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Label51, 0)
                ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
            Else
                Label57.ForeColor = Color.Black
                Label35.ForeColor = Color.Black
            End If
        Else
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If
        If Settings.GetValue("Boolean", {"Check_Mind_VA_3A"}) = False Then
            ' Minimum front load as a share of the gross weight. Example: 25 % of GG 18000 gives
            ' 4500 kg, shown with the maximum only if it is below Zul_VA.
            VA_3A = Settings.GetValue("Integer", {"Mind_VA_3A"}) 'Berechnung Mindest VA 
            VA_3A_Abs = VA_3A * GG / 100
            If VA_3A_Abs < Zul_VA Then
                Label69.Text = "(mind. " & VA_3A_Abs & " kg | max. " & Zul_VA & " kg)"
            Else
                Label69.Text = "(max. " & Zul_VA & " kg)"
            End If
            ' Actual front share of the gross weight, compared with the minimum percentage.
            VA_3A_Mind = Math.Round((VA * 100) / GG, 1)
            If VA_3A_Mind < Settings.GetValue("Integer", {"Mind_VA_3A"}) Then 'Prozentanteil VA schlechter
                ' The minimum-load warning is raised only when the front axle is not already above
                ' its VA_3A limit, and it appends its text to the reserve label already set above.
                If VA_Ratio < Settings.GetValue("Integer", {"VA_3A"}) Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & VA_3A_Mind & "%)" & Chr(13) & _
                    "Mindest-Vorderachslast muss mind. " & Settings.GetValue("Integer", {"Mind_VA_3A"}) & _
                    "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    Label35.Text = Label35.Text & ", " & "Mindest-VA-Last (" & Settings.GetValue("Integer", {"Mind_VA_3A"}) & "% vom GG)" & " nicht erreicht!"
                Else
                    Label69.ForeColor = Color.Black
                End If
            End If
        Else
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & Zul_VA & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If
        If Settings.GetValue("Boolean", {"Check_HA_3A"}) = False Then
            ' A negative rear ratio, possible when loads sit ahead of the front axle, is flagged
            ' as well. The message is chosen against Achslasten_3A, a separate setting from the
            ' HA_3A limit tested here.
            If HA_Ratio > Settings.GetValue("Integer", {"HA_3A"}) OrElse HA_Ratio < 0 Then 'HA>HA_erlaubt
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If HA_Ratio > Settings.GetValue("Integer", {"Achslasten_3A"}) Then 'HA>Achslasten
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu groß!")
                Else
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu niedrig!")
                End If
            Else
                Label58.ForeColor = Color.Black
                Label53.ForeColor = Color.Black
            End If
        Else
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
        End If
        If Settings.GetValue("Boolean", {"Check_Ueberhang_3A"}) = False Then
            ' Compares the rounded overhang percentage from above with the Ueberhang_3A setting;
            ' nothing is reset when it is within the limit.
            If Ueberhang_Prozent > Settings.GetValue("Integer", {"Ueberhang_3A"}) Then 'Überhang>Überhang erlaubt
                LabelZeichnungUeberhang.ForeColor = Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!") 'Überhang ungültig
            End If
        End If
        If Settings.GetValue("Boolean", {"Check_GG_3A"}) = False Then
            ' The gross-weight check mirrors the front-axle check, using GG_Ratio against the
            ' GG_3A percentage.
            If GG_Ratio > Settings.GetValue("Integer", {"GG_3A"}) Then 'gg>gg erlaubt
                LabelGG.ForeColor = Color.Red
                ErrTxtIconsGG.SetIconAlignment(Label120, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsGG.SetIconPadding(Label120, 0)
                ErrTxtIconsGG.SetError(Label120, "Gesamtgewicht zu groß!")
            Else
                Label64.ForeColor = Color.Black
                Label65.ForeColor = Color.Black
            End If
        Else
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
        End If

        Label68.Text = "(max. " & HAGes & " kg)"

        Label117.Text = "(max. " & Zul_GG & " kg)"

        ' Drawing labels show the entered wheelbases as text and the computed body positions.
        LabelZeichnungLaenge.Text = "AL = " & AufbauLaenge
        LabelZeichnungUeberhang.Text = "Überhang = " & ls_Ueberhang
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungA2.Text = "A2 = " & TextSELLAVIO_A.Text
        LabelZeichnungA1.Text = "A1 = " & TextKuehl_A.Text
        LabelZeichnungX1.Text = "X1 = " & X1
        LabelZeichnungX2.Text = "X2 = " & X2
        LabelZeichnungZ.Text = "Z = " & AufbauZ
        Label118.Text = "(X1 = " & X1 & " mm"
        Label128.Text = "X2 = " & X2 & " mm)"
        ' Marks a completed calculation; the error handler sets FALSE.
        TextCheckedBerechnung.Text = "TRUE"
        ' Only a real mouse click passes MouseEventArgs, whose ToString is its type name. Calls
        ' that pass a plain EventArgs, such as PerformClick, leave the checkbox unchanged.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then 'Damit beim Start rechner und grafik die Auswahloptionen gesetzt sind
            CheckBoxSpeichern.Checked = True
        End If
        ' Exit before the handler label so that a successful run does not fall through into the
        ' error code.
        Exit Sub
L0:
        ' Any runtime error after the early checks lands here: partial results are cleared, the
        ' user is told the data are invalid, and the run is marked as failed.
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
    End Sub


End Class
