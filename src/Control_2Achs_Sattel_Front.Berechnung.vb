' Computes the axle loads of a two-axle vehicle when the calculation button is clicked, and shows
' the results and warnings on this control. The click handler first clears old error icons and
' results, then stops if EsFehlenNochDaten reports empty fields or AlleDatenPlausibel rejects the
' permitted weights. It then reads every text box as a number and splits each point load over
' front and rear axle by the lever rule, weight times distance to the other axle divided by the
' wheelbase. The axle sums are compared with the permitted values, and the percentages are checked
' against limits read from settings.dat beside the executable. Any runtime error, including one
' raised inside the two check functions, lands in the handler's error block, which clears the
' results and sets TextCheckedBerechnung to "FALSE".
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Control_2Achs_Sattel_Front
    Inherits UserControl

    ''' <summary>
    ''' Bold font built lazily from Label66's font on the first run and reused on every later run,
    ''' so repeated clicks do not create a new Font each time.
    ''' </summary>
    Private fontBoldBerechnung As Font

#Region "Berechnung"

    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        ' Any runtime error from here on jumps to FehlerBlock_OnError, such as text that will not
        ' convert to a number or an error raised inside EsFehlenNochDaten or AlleDatenPlausibel.
        ' That block clears the results and marks the run as failed.
        On Error GoTo FehlerBlock_OnError

        Dim Differenz_VA, Differenz_HA, Differenz_GG, LeerGewicht_GG As Integer

        'Fehlerpanels zurücksetzen
        ErrTxtIconsVA.SetError(Label51, "")
        ' An empty message removes the icon, so warnings from a previous run do not stay on
        ' screen.
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")

        'Ergebnisfelder zurücksetzen 
        ClearErgebnis()

        'Alle Eingabefelder abarbeiten und pürfen, ob Daten fehlen
        If EsFehlenNochDaten() Then Exit Sub

        'Alle Eingabefelder auf Plausibilität prüfen
        If AlleDatenPlausibel() = False Then Exit Sub

        Dim Zul_VA_2A, Zul_HA_2A, Zul_GG_2A As Integer
        Dim Leer_VA_2A, Leer_HA_2A, Leer_GG_2A As Integer
        Dim Aufbau_W, Aufbau_L_BisVA, Aufbau_Z, Aufbau_X2, Aufbau_Y As Integer
        Dim Aufbau_A As Integer
        Dim Aufbau_X1 As Integer
        Dim Aufbau_WB, Kran_Gewicht As Integer
        Dim FahrerX_1, FahrerX_2, Sonst1_X1, Sonst1_X2, Sonst2_X1, Sonst2_X2, Kran_X1, Kran_X2 As Integer
        ' The Text values are converted to Integer implicitly. A fractional value is rounded, and
        ' non-numeric text raises an error that ends in the error block.
        Zul_VA_2A = TextZulVA.Text
        Zul_HA_2A = TextZulHA.Text
        Zul_GG_2A = TextZulGG.Text

        Leer_VA_2A = TextLeerVA.Text
        Leer_HA_2A = TextLeerHA.Text
        Leer_GG_2A = TextLeerGG.Text
        ' This copy of the entered empty weight feeds Var_GG. It is overwritten later with the sum
        ' of the two axle empty weights, but only after Var_GG is computed, so that later value is
        ' used for display only.
        LeerGewicht_GG = Leer_GG_2A

        Aufbau_W = TextAufbauGew.Text
        Aufbau_L_BisVA = TextAufbauLaenge.Text 'Bis Vorderachse
        Aufbau_WB = TextAufbauWB.Text
        Aufbau_Y = TextKran_Y.Text
        Kran_Gewicht = TextKranGewicht.Text
        Aufbau_A = TextKran_A.Text
        Aufbau_Z = TextAufbauZ.Text
        ' Lever arms of the Sattellast from the Sattelvormaß. With WB 3600 and SV 600, X1 = 3000
        ' and X2 = 3600 - 3000 = 600, so X2 always equals the entered Sattelvormaß. An SV larger
        ' than WB makes X1 negative.
        Aufbau_X1 = Aufbau_WB - Aufbau_L_BisVA
        Aufbau_X2 = Aufbau_WB - Aufbau_X1

        ZusaetzlicheGewichteAbfragen()

        'Schrift - FONT zurücksetzen
        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Label66.Font, FontStyle.Bold)
        Dim FontNeu As Font = fontBoldBerechnung

        Dim FahrerW_1, Sonst1_W_1, Sonst2_W_1, Kran_W_1 As Integer
        Dim FahrerW_2, Sonst1_W_2, Sonst2_W_2, Kran_W_2 As Integer
        Dim F_W, S1_W, S2_W, K_W As Integer
        Dim FahrerGewicht_GG, Sonst1_GG, Sonst2_GG, Kran_GG As Integer

        'Berechnen, falls zusätzliche Gewichte eingegeben wurden
        '#########################################################################
        If TextFahrerGewicht.Text > 0 Then
            F_W = CInt(TextFahrerGewicht.Text)
            FahrerX_1 = CInt(TextFahrerX1.Text)
            ' X1 is the distance from the front axle, so X2 is the arm to the rear axle. With F_W
            ' 150, X1 600 and WB 3600, X2 is 3000, the front share is 150*3000/3600 = 125 and the
            ' rear share is 25. The Double results are rounded when stored in Integer.
            FahrerX_2 = Aufbau_WB - FahrerX_1

            ' FahrerW_1 is the front axle share (X2/WB) and FahrerW_2 the rear share. As for the
            ' other weights below, _1 is front and _2 is rear, which is how they are summed into
            ' Var_VA and Var_HA.
            FahrerW_1 = (F_W * FahrerX_2) / Aufbau_WB
            FahrerW_2 = (F_W * FahrerX_1) / Aufbau_WB

            Label83.Text = FahrerW_1
            Label81.Text = FahrerW_2
            Label113.Text = F_W

            ' The full weight goes into the total, independent of how it is split over the axles.
            FahrerGewicht_GG = F_W

            ' The bracketed pair "(X1 = … mm" and "X2 = … mm)" is split across two labels. Each
            ' weight row below does the same.
            Label127.Text = "(X1 = " & FahrerX_1 & " mm"
            Label132.Text = "X2 = " & FahrerX_2 & " mm)"

        Else
            ' Zeros keep the axle sums further down unaffected when this weight is not entered,
            ' and "--- " marks the row as unused.
            FahrerW_1 = 0
            FahrerW_2 = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            FahrerGewicht_GG = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        ' Same lever-rule split as for the driver, applied to the first additional weight.
        If TextBeschreibungGew1.Text > 0 Then
            S1_W = CInt(TextBeschreibungGew1.Text)
            Sonst1_X1 = CInt(TextBeschreibung1X1.Text)
            Sonst1_X2 = Aufbau_WB - Sonst1_X1

            Sonst1_W_1 = (S1_W * Sonst1_X2) / Aufbau_WB
            Sonst1_W_2 = (S1_W * Sonst1_X1) / Aufbau_WB
            Label88.Text = Sonst1_W_1
            Label86.Text = Sonst1_W_2
            Label111.Text = S1_W
            Sonst1_GG = S1_W
            Label126.Text = "(X1 = " & Sonst1_X1 & " mm"
            Label131.Text = "X2 = " & Sonst1_X2 & " mm)"
        Else
            Sonst1_W_1 = 0
            Sonst1_W_2 = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            Sonst1_GG = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        ' Same split, applied to the second additional weight.
        If TextBeschreibungGew2.Text > 0 Then
            S2_W = CInt(TextBeschreibungGew2.Text)
            Sonst2_X1 = CInt(TextBeschreibung2X1.Text)
            Sonst2_X2 = Aufbau_WB - Sonst2_X1

            Sonst2_W_1 = (S2_W * Sonst2_X2) / Aufbau_WB
            Sonst2_W_2 = (S2_W * Sonst2_X1) / Aufbau_WB
            Label93.Text = Sonst2_W_1
            Label91.Text = Sonst2_W_2
            Label109.Text = S2_W
            Sonst2_GG = S2_W
            Label125.Text = "(X1 = " & Sonst2_X1 & " mm"
            Label130.Text = "X2 = " & Sonst2_X2 & " mm)"
        Else
            Sonst2_W_1 = 0
            Sonst2_W_2 = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            Sonst2_GG = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        If TextKranGewicht.Text > 0 Then
            K_W = CInt(TextKranGewicht.Text)
            ' The crane's arm from the front axle is Z + Y - A, with A taken off the far end of
            ' the span Z + Y. With Z 800, Y 900 and A 400, X1 is 1300. With WB 3600, X2 is 2300,
            ' and a 2000 kg crane puts 1278 kg on the front axle and 722 kg on the rear.
            Kran_X1 = CInt(Aufbau_Z + Aufbau_Y - TextKran_A.Text)
            Kran_X2 = Aufbau_WB - Kran_X1

            Kran_W_1 = (K_W * Kran_X2) / Aufbau_WB
            Kran_W_2 = (K_W * Kran_X1) / Aufbau_WB
            Label98.Text = Kran_W_1
            Label96.Text = Kran_W_2
            Label77.Text = K_W
            Kran_GG = K_W
            Label124.Text = "(X1 = " & Kran_X1 & " mm"
            Label129.Text = "X2 = " & Kran_X2 & " mm)"
        Else
            Kran_W_1 = 0
            Kran_W_2 = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            Kran_GG = 0
            Label124.Text = ""
            Label129.Text = ""
        End If
        '#########################################################################

        'Anteil des Sattelvormaßes an den Achslasten berechnen
        Dim Sattel_VA, Sattel_HA As Integer

        ' The Sattellast share plus the empty axle weight. With W 10000, X2 600, X1 3000 and WB
        ' 3600, the front gets 1666.67, rounded to 1667, and the rear gets 8333.
        Sattel_VA = ((Aufbau_W * Aufbau_X2) / Aufbau_WB) + Leer_VA_2A
        Sattel_HA = ((Aufbau_W * Aufbau_X1) / Aufbau_WB) + Leer_HA_2A

        LabelVA.Font = FontNeu
        LabelHA.Font = FontNeu
        LabelGG.Font = FontNeu

        Dim Var_VA, Var_HA, Var_GG As Integer
        ' Var_GG adds the entered total empty weight and the full point weights. It therefore
        ' equals Var_VA + Var_HA only if TextLeerGG matches the two axle empty weights and
        ' rounding leaves no remainder.
        Var_VA = Sattel_VA + FahrerW_1 + Sonst1_W_1 + Sonst2_W_1 + Kran_W_1
        Var_HA = Sattel_HA + FahrerW_2 + Sonst1_W_2 + Sonst2_W_2 + Kran_W_2
        Var_GG = LeerGewicht_GG + FahrerGewicht_GG + Sonst1_GG + Sonst2_GG + Kran_GG + Aufbau_W

        LabelVA.Text = Var_VA
        LabelHA.Text = Var_HA
        LabelGG.Text = Var_GG

        ' A positive value is reserve and a negative one is overload. For example, Zul 7100 and
        ' Var 7300 give -200.
        Differenz_VA = Zul_VA_2A - Var_VA
        Differenz_HA = Zul_HA_2A - Var_HA
        Differenz_GG = Zul_GG_2A - Var_GG

        ' Only the magnitude is shown. The sign is expressed by the text and colour set below.
        Label57.Text = System.Math.Abs(Differenz_VA)
        Label58.Text = System.Math.Abs(Differenz_HA)
        Label64.Text = System.Math.Abs(Differenz_GG)

        '*******************************************
        'GESAMTGEWICHT Differenz zulässiges Gewicht
        If Differenz_GG > 0 Then
            ' Zero difference is treated as reserve and drawn in black, like a positive one.
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf Differenz_GG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf Differenz_GG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        'VORDERACHSE Differenz zulässiges Gewicht
        If Differenz_VA > 0 Then
            ' Same reserve or overload display for the front axle, using Label57 and Label35.
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf Differenz_VA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf Differenz_VA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        'HINTERACHSE Differenz zulässiges Gewicht
        If Differenz_HA > 0 Then
            ' Same reserve or overload display for the rear axle, using Label58 and Label53.
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf Differenz_HA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf Differenz_HA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If
        '*******************************************

        'Prozentanteile an zulässigem Höchstgewicht berechnen
        Dim Prozent_VA, Prozent_HA, Prozent_GG As Double
        ' The division yields a Double rounded to one decimal, so 7300*100/7100 = 102.816 becomes
        ' 102.8. The permitted values cannot be zero here, because EsFehlenNochDaten rejects zero.
        Prozent_VA = System.Math.Round(((Var_VA * 100) / Zul_VA_2A), 1)
        Prozent_HA = System.Math.Round(((Var_HA * 100) / Zul_HA_2A), 1)
        Prozent_GG = System.Math.Round(((Var_GG * 100) / Zul_GG_2A), 1)

        LabelProzVA.Font = FontNeu
        LabelProzHA.Font = FontNeu
        Label119.Font = FontNeu

        LabelProzVA.Text = Prozent_VA
        LabelProzHA.Text = Prozent_HA
        Label119.Text = Prozent_GG

        'Leergewichte der Achsen zur Gesamtleermasse addieren
        Label78.Text = Leer_VA_2A
        Label74.Text = Leer_HA_2A
        ' Recomputed for display after Var_GG has already used the entered total. It does not
        ' change any result above.
        LeerGewicht_GG = Leer_VA_2A + Leer_HA_2A
        Label115.Text = LeerGewicht_GG

        'Sattellast Achsanteil berechnen
        Dim SattelAnteil_VA, SattelAnteil_HA As Integer
        ' The same split as Sattel_VA and Sattel_HA, without the empty weights. Each half is
        ' rounded on its own, so the sum shown in Label73 can differ from Aufbau_W. W 1 with X1 =
        ' X2 = 1800 gives 0.5 and 0.5, both rounded to 0.
        SattelAnteil_VA = (Aufbau_W * Aufbau_X2) / Aufbau_WB
        SattelAnteil_HA = (Aufbau_W * Aufbau_X1) / Aufbau_WB
        Label103.Text = SattelAnteil_VA
        Label101.Text = SattelAnteil_HA
        Label73.Text = SattelAnteil_VA + SattelAnteil_HA

        ' An empty description falls back to a default row caption. Otherwise the user's text is
        ' shown with a colon.
        If TextFahrerBeschreibung.Text = "" Then
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = TextFahrerBeschreibung.Text & ":"
        End If

        If TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges 1:"
        Else
            Label90.Text = TextBeschreibung1.Text & ":"
        End If

        If TextBeschreibung2.Text = "" Then
            Label95.Text = "Sonstiges 2:"
        Else
            Label95.Text = TextBeschreibung2.Text & ":"
        End If

        If TextKran.Text = "" Then
            Label100.Text = "Kran:"
        Else
            Label100.Text = TextKran.Text & ":"
        End If

        'Überschreitung Gesamtgewicht checken
        '###############################################################
        Dim Einstellungen As cls_PropertyBag(Of String, String)

        Einstellungen = New cls_PropertyBag(Of String, String)
        Dim Einstellungsdatei As String = System.AppDomain.CurrentDomain.BaseDirectory

        ' The settings file is expected in the application base directory. If it is missing,
        ' EinstellungenDialog is asked to write a default file there before reading.
        Einstellungsdatei &= "settings.dat"

        If Not System.IO.File.Exists(Einstellungsdatei) Then
            Dim NewSettingsFile As EinstellungenDialog
            NewSettingsFile = New EinstellungenDialog
            NewSettingsFile.ErzeugeStandardEinstellungsFile(Einstellungsdatei)
            NewSettingsFile.Dispose()
        End If

        Einstellungen.ReadContentsFromFile(Einstellungsdatei)

        'Checken ob die Vorderachslast überschritten wird
        If Einstellungen.GetValue("Boolean", "Check_VA_2A") = False Then
            ' The limit is compared as a percentage of the permitted axle load. The icon goes on
            ' Label51, right aligned.
            If Prozent_VA > Einstellungen.GetValue("Integer", "VA_2A") Then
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

        'Mindestvorderachslast checken
        If Einstellungen.GetValue("Boolean", "Check_Mind_VA_2A") = False Then
            Dim MindVA_Prozent, Mind_VA As Integer
            ' The minimum front load is a percentage of the computed total. With 25 % and Var_GG
            ' 18000, Mind_VA is 4500, and it is shown next to the maximum only when it is below
            ' the permitted front axle load.
            MindVA_Prozent = Einstellungen.GetValue("Integer", "Mind_VA_2A")
            Mind_VA = (MindVA_Prozent * Var_GG / 100)
            If Mind_VA < Zul_VA_2A Then
                Label69.Text = "(mind. " & Mind_VA & " kg | max. " & Zul_VA_2A & " kg)"
            Else
                Label69.Text = "(max. " & Zul_VA_2A & " kg)"
            End If

            Dim Prozent_MindVA As Double
            ' The front axle's share of the computed total. For example, 4000*100/18000 = 22.2,
            ' which is below a 25 % setting.
            Prozent_MindVA = System.Math.Round((((Var_VA * 100)) / Var_GG), 1)

            If Prozent_MindVA < Einstellungen.GetValue("Integer", "Mind_VA_2A") Then
                ' The underload warning is raised only when the front axle is not already above
                ' its percentage limit, so the two VA warnings are not shown together.
                If Prozent_VA < Einstellungen.GetValue("Integer", "VA_2A") Then
                    'Minimallast VA vom Systemgewicht
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ' The icon is placed left of the difference value with negative padding,
                    ' because Label51 may already carry the overload icon.
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" &
                    Prozent_MindVA & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " &
                    Einstellungen.GetValue("Integer", "Mind_VA_2A") &
                    "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    ' Appended to the reserve or overload text already in Label35, so both
                    ' statements stay visible.
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & Einstellungen.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Color.Black
                    ' Recolours black only when there is no overload, so a red set for a negative
                    ' difference is kept.
                    If Differenz_VA >= 0 Then
                        Label57.ForeColor = Color.Black
                        Label35.ForeColor = Color.Black
                    End If
                End If
            End If
        Else
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & Zul_VA_2A & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If


        If Einstellungen.GetValue("Boolean", "Check_HA_2A") = False Then
            ' A negative percentage also triggers the warning, for example when a Sattelvormaß
            ' larger than the wheelbase gives negative rear shares. The message then depends on a
            ' separate setting, Achslasten_2A, not on HA_2A.
            If Prozent_HA > Einstellungen.GetValue("Integer", "HA_2A") OrElse
                Prozent_HA < 0 Then
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If Prozent_HA > Einstellungen.GetValue("Integer", "Achslasten_2A") Then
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

        If Einstellungen.GetValue("Boolean", "Check_GG_2A") = False Then
            ' The total weight uses the same percentage check, with its icon on Label120.
            If Prozent_GG > Einstellungen.GetValue("Integer", "GG_2A") Then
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
        '###############################################################

        'HINTERACHSE max. zulässiges Gewicht
        Label68.Text = "(max. " & Zul_HA_2A & " kg)"

        'GESAMTGEWICHT max. zulässiges Gewicht
        Label117.Text = "(max. " & Zul_GG_2A & " kg)"

        '##### WICHTIGE MASSE BESCHRIFTEN (FAHRZEUGZEICHNUNG) #####
        LabelZeichnungLaenge.Text = "SV = " & Aufbau_L_BisVA
        ' These captions annotate the vehicle drawing with the values just used, so the picture
        ' matches the calculation.
        LabelZeichnungWB.Text = "WB = " & Aufbau_WB
        LabelZeichnungX1.Text = "X1 = " & Aufbau_X1
        LabelZeichnungX2.Text = "X2=" & Aufbau_X2
        LabelZeichnungZ.Text = "Z = " & Aufbau_Z
        LabelZeichnungY.Text = "Y = " & Aufbau_Y
        LabelZeichnungA.Text = "A = " & TextKran_A.Text
        ' The Sattellast row gets its bracketed X1/X2 pair split across two labels, like the
        ' weight rows.
        Label118.Text = "(X1 = " & Aufbau_X1 & " mm"
        Label128.Text = "X2 = " & Aufbau_X2 & " mm)"
        '##########################################################

        'Berechnung abgeschlossen --> Textfeld schreiben 
        TextCheckedBerechnung.Text = "TRUE"

        ' The check is true only when the event arguments are MouseEventArgs, as for a mouse click
        ' on the button. Other invocations leave CheckBoxSpeichern as it is.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then

            CheckBoxSpeichern.Checked = True

        End If
        ' Stops a successful run from falling through into the error block below.
        Exit Sub

        'Fehlerbehandlung im Fall einer Falscheingabe:
FehlerBlock_OnError:

        ' The error block clears partial results so that no mix of old and new values remains.
        ClearErgebnis()

        MessageBox.Show("Keine gültigen Daten für die Berechnung",
                      "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Stop)

        TextCheckedBerechnung.Text = "FALSE"

        Exit Sub

    End Sub

    ''' <summary>
    ''' Collects every missing input into one message instead of stopping at the first, and returns
    ''' True if any is missing. Each missing field takes the focus in turn, so the last one found
    ''' keeps it. A conversion error from CDbl goes to the caller's error block.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        Dim ret As Boolean = False
        Dim Fehlertext As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse keeps CDbl from running on an empty string. Zero counts as missing for the
        ' permitted weights, the empty weights and the wheelbase.
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            ret = True
            Fehlertext &= "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            ret = True
            Fehlertext &= "zul. Achslast Hinterachse" & vbCr
            TextZulHA.Focus()
        End If

        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            ret = True
            Fehlertext &= "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            ret = True
            Fehlertext &= "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            ret = True
            Fehlertext &= "Fahrgestell leer Hinterachse" & vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            ret = True
            Fehlertext &= "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        ' Only emptiness is checked for this and the following dimension and weight fields, so 0
        ' is accepted.
        If TextKranGewicht.Text = "" Then
            ret = True
            Fehlertext &= "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            ret = True
            Fehlertext &= "Sattellast" & vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" Then
            ret = True
            Fehlertext &= "Sattelvormaß" & vbCr
            TextAufbauLaenge.Focus()
        End If

        If TextAufbauZ.Text = "" Then
            ret = True
            Fehlertext &= "Z - Mitte VA bis Kranbeginn" & vbCr
            TextAufbauZ.Focus()
        End If

        If TextKran_Y.Text = "" Then
            ret = True
            Fehlertext &= "Y - Breite des Krans" & vbCr
            TextKran_Y.Focus()
        End If

        If TextKran_A.Text = "" Then
            ret = True
            Fehlertext &= "A - Schwerpunkt des Krans" & vbCr
            TextKran_A.Focus()
        End If

        ' A nonzero wheelbase is required, because every lever-rule split in the click handler
        ' divides by it.
        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            ret = True
            Fehlertext &= "WB - Radstand" & vbCr
            TextAufbauWB.Focus()
        End If


        If ret Then
            MessageBox.Show(Fehlertext, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If


        Return ret
    End Function

    ''' <summary>
    ''' Returns False when the permitted total exceeds the sum of the permitted axle loads. With
    ''' 7100 and 11500, a total of 19000 fails and the message shows a maximum of 18600, while a
    ''' total equal to the sum passes. A non-numeric field raises an error that goes to the caller's
    ''' error block.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim ret As Boolean = True
        Dim Fehlertext As String = ""
        Dim Zul_VA, Zul_HA, Zul_GG As Integer
        Dim Zul_Max As Integer

        Zul_VA = CInt(TextZulVA.Text)
        Zul_HA = CInt(TextZulHA.Text)
        Zul_GG = CInt(TextZulGG.Text)

        'Prüfen ob das Gesamtgewicht größer ist, als die Achslastgewichte
        Zul_Max = Zul_VA + Zul_HA
        If Zul_GG > Zul_VA + Zul_HA Then
            ret = False
            Fehlertext = "Zul. Gesamtgewicht kann nicht höher sein als die zul. " _
                & "Achslasten" & vbCr & "der Vorder- und Hinterachse zusammen " _
                & "(max. " & Zul_Max & " kg)"

            MessageBox.Show(Fehlertext, _
                          "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return ret
    End Function

#End Region

End Class
