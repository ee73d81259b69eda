' Computes and checks axle loads for a vehicle with one front axle and two rear axles, in response
' to the calculate button. Each load (body, driver, two described extras and crane) is split onto
' front and rear axle by the lever rule over the theoretical wheelbase and added to the entered
' empty axle weights. The totals are shown with reserve or exceedance and with percentages of the
' limits. They are then checked against percentage limits read from settings.dat next to the
' executable. Input is first validated by EsFehlenNochDaten and AlleDatenPlausibel. Any runtime
' error jumps to ErrHand, which clears the results and sets TextCheckedBerechnung to FALSE, while
' a full run sets it to TRUE.
Partial Public Class Control_3Achs_Heckkran
    Inherits UserControl

#Region "Code"
    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        On Error GoTo ErrHand
        Dim VA As Integer
        Dim HA As Integer
        Dim GG As Integer
        Dim Shortfall_HA As Integer
        Dim Shortfall_VA As Integer
        Dim Shortfall_GG As Integer
        Dim property_bag_cfg As cls_PropertyBag(Of String, String)
        Dim HA_Proz As Double
        Dim VA_Proz As Double
        Dim GG_Proz As Double

        Dim Fahrer_HA As Integer 'Lastverteilungen
        Dim Beschreibung1_HA As Integer
        Dim Beschreibung2_VA As Integer
        Dim Beschreibung2_HA As Integer
        Dim Fahrer_VA As Integer
        Dim Beschreibung1_VA As Integer
        Dim Kran_VA As Integer
        Dim Kran_HA As Integer
        Dim Basis_VA As Integer
        Dim Basis_HA As Integer
        Dim Aufbau_VA As Integer
        Dim Aufbau_HA As Integer
        Dim FahrerAnteil As Integer
        Dim Beschreibung1Anteil As Integer
        Dim Beschreibung2Anteil As Integer
        Dim KranAnteil As Integer

        Dim VA_Proz_Red As Double
        ' Static, so the bold font is built once from Label66.Font on the first run and reused by
        ' later clicks instead of allocating a new Font each time.
        Static fontNew As Font

        Dim L As Integer
        Dim ueb As Integer
        Dim Aufbau_Z As Integer
        Dim X1 As Integer
        Dim X2 As Integer
        Dim Theo_Radstand As Integer
        Dim Zul_HA_allg As Integer
        Dim Zul_HA_allg2 As Integer
        Dim Zul_VA_allg As Integer
        Dim Zul_HA As Integer
        Dim Zul_GG As Integer
        Dim Leer_VA As Integer
        Dim Leer_HA As Integer
        Dim Leer_GG As Integer
        Dim LeerGesamt As Integer
        Dim Y As Integer
        Dim Aufbau_Gew As Integer

        ' Setting an empty error text removes any icon left by a previous run, so only the current
        ' checks can show warnings.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ClearErgebnis()
        If EsFehlenNochDaten() = True Then Exit Sub
        If AlleDatenPlausibel() = False Then Exit Sub

        Zul_HA_allg = CInt(TextZulHA.Text)
        Zul_HA_allg2 = CInt(TextZulHA2.Text)
        Zul_VA_allg = CInt(TextZulVA.Text)
        ' Both rear axles share one rear-axle limit, the sum of the two entered values, used for
        ' Shortfall_HA, HA_Proz and the max caption.
        Zul_HA = Zul_HA_allg + Zul_HA_allg2
        Zul_GG = CInt(TextZulGG.Text)
        Leer_VA = CInt(TextLeerVA.Text)
        Leer_HA = CInt(TextLeerHA.Text)
        Leer_GG = CInt(TextLeerGG.Text)
        ' LeerGesamt holds the entered empty gross weight only until GG is computed; it is
        ' overwritten later with the axle sum.
        LeerGesamt = Leer_GG
        Aufbau_Gew = CInt(TextAufbauGew.Text)
        L = CInt(TextAufbauLaenge.Text)
        Theo_Radstand = CInt(TextTheoRadstand.Text)
        Y = CInt(TextKran_Y.Text)

        ' A body length of zero zeroes Z in the text box and both lever arms, so Aufbau_Gew then
        ' adds nothing to either axle.
        If L = 0 Then
            TextAufbauZ.Text = CStr(0)
            Aufbau_Z = 0
            X2 = 0
            X1 = 0
        Else
            Aufbau_Z = CInt(TextAufbauZ.Text)
            ' X1 ends up as Z + L/2, the body's centre distance from the front axle, and X2 as the
            ' rest of the wheelbase. Example: WB 4000, L 5000, Z 500 gives X2 = 1000 and X1 =
            ' 3000, so 25% of the body weight goes to the front axle.
            X2 = CInt(Theo_Radstand - (L / 2 + Aufbau_Z))
            X1 = Theo_Radstand - X2
        End If

        ' Called before the optional weight boxes below are read.
        ZusaetzlicheGewichteAbfragen()

        If fontNew Is Nothing Then fontNew = New Font(Label66.Font, FontStyle.Bold)

        Dim FahrerGewicht As Integer
        Dim FahrerX1 As Integer
        Dim FahrerX2 As Integer
        ' Only a weight above zero is distributed; zero or negative shows "---" and contributes
        ' nothing. Example: 200 kg at X1 = 1000 on WB 4000 gives X2 = 3000, front 150 kg, rear 50
        ' kg. A negative X1 makes the rear share negative and the front share exceed the weight.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            FahrerGewicht = CInt(TextFahrerGewicht.Text)
            FahrerX1 = CInt(TextFahrerX1.Text)
            FahrerX2 = Theo_Radstand - FahrerX1
            Fahrer_VA = CInt(FahrerGewicht * FahrerX2 / Theo_Radstand)
            Fahrer_HA = CInt(FahrerGewicht * FahrerX1 / Theo_Radstand)
            Label83.Text = CStr(Fahrer_VA)
            Label81.Text = CStr(Fahrer_HA)
            Label113.Text = CStr(FahrerGewicht)
            FahrerAnteil = FahrerGewicht
            Label127.Text = "(X1 = " & CStr(FahrerX1) & " mm"
            Label132.Text = "X2 = " & CStr(FahrerX2) & " mm)"
        Else
            Fahrer_VA = 0
            Fahrer_HA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            FahrerAnteil = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        Dim BeschreibungGew1 As Integer
        Dim Beschreibung1X1 As Integer
        Dim Beschreibung1X2 As Integer
        ' Same lever rule as the driver block, with its own X1 measured from the front axle.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            BeschreibungGew1 = CInt(TextBeschreibungGew1.Text)
            Beschreibung1X1 = CInt(TextBeschreibung1X1.Text)
            Beschreibung1X2 = Theo_Radstand - Beschreibung1X1
            Beschreibung1_VA = CInt(BeschreibungGew1 * Beschreibung1X2 / Theo_Radstand)
            Beschreibung1_HA = CInt(BeschreibungGew1 * Beschreibung1X1 / Theo_Radstand)
            Label88.Text = CStr(Beschreibung1_VA)
            Label86.Text = CStr(Beschreibung1_HA)
            Label111.Text = CStr(BeschreibungGew1)
            Beschreibung1Anteil = BeschreibungGew1
            Label126.Text = "(X1 = " & CStr(Beschreibung1X1) & " mm"
            Label131.Text = "X2 = " & CStr(Beschreibung1X2) & " mm)"
        Else
            Beschreibung1_VA = 0
            Beschreibung1_HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            Beschreibung1Anteil = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        Dim BeschreibungGew2 As Integer
        Dim Beschreibung2X1 As Integer
        Dim Beschreibung2X2 As Integer
        ' Same lever rule again for the second described weight.
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            BeschreibungGew2 = CInt(TextBeschreibungGew2.Text)
            Beschreibung2X1 = CInt(TextBeschreibung2X1.Text)
            Beschreibung2X2 = Theo_Radstand - Beschreibung2X1
            Beschreibung2_VA = CInt(BeschreibungGew2 * Beschreibung2X2 / Theo_Radstand)
            Beschreibung2_HA = CInt(BeschreibungGew2 * Beschreibung2X1 / Theo_Radstand)
            Label93.Text = CStr(Beschreibung2_VA)
            Label91.Text = CStr(Beschreibung2_HA)
            Label109.Text = CStr(BeschreibungGew2)
            Beschreibung2Anteil = BeschreibungGew2
            Label125.Text = "(X1 = " & CStr(Beschreibung2X1) & " mm"
            Label130.Text = "X2 = " & CStr(Beschreibung2X2) & " mm)"
        Else
            Beschreibung2_VA = 0
            Beschreibung2_HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            Beschreibung2Anteil = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        Dim KranGewicht As Integer
        Dim Kran_X1 As Integer
        Dim Kran_X2 As Integer
        If CDbl(TextKranGewicht.Text) > 0 Then
            KranGewicht = CInt(TextKranGewicht.Text)
            ' The crane sits A beyond the body end. Example: Z 500, L 5000, A 200 gives X1 = 5700;
            ' on WB 4000, X2 = -1700, so the front share is negative (it unloads the front axle)
            ' and the rear share is 1.425 times the crane weight.
            Kran_X1 = CInt(Aufbau_Z + L + (CDbl(TextKran_A.Text)))

            Kran_X2 = Theo_Radstand - Kran_X1
            Kran_VA = CInt(KranGewicht * Kran_X2 / Theo_Radstand)
            Kran_HA = CInt(KranGewicht * Kran_X1 / Theo_Radstand)
            Label98.Text = CStr(Kran_VA)
            Label96.Text = CStr(Kran_HA)
            Label77.Text = CStr(KranGewicht)
            KranAnteil = KranGewicht
            Label124.Text = "(X1 = " & CStr(Kran_X1) & " mm"
            Label129.Text = "X2 = " & CStr(Kran_X2) & " mm)"
        Else
            Kran_VA = 0
            Kran_HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            KranAnteil = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ' Base loads are the body share plus the empty axle weight, rounded once after adding.
        Basis_VA = CInt(Aufbau_Gew * X2 / Theo_Radstand + Leer_VA)
        Basis_HA = CInt(Aufbau_Gew * X1 / Theo_Radstand + Leer_HA)

        LabelVA.Font = fontNew
        LabelHA.Font = fontNew
        LabelGG.Font = fontNew

        ' Each share is rounded on its own, so VA + HA can differ by a few kg from GG even when L
        ' > 0.
        VA = Basis_VA + Fahrer_VA + Beschreibung1_VA + Beschreibung2_VA + Kran_VA
        HA = Basis_HA + Fahrer_HA + Beschreibung1_HA + Beschreibung2_HA + Kran_HA
        ' GG must be computed while LeerGesamt still holds the entered empty gross weight,
        ' because LeerGesamt is reused below for the axle sum. The body weight is added here even
        ' when L = 0, where it reaches neither axle.
        GG = LeerGesamt + FahrerAnteil + Beschreibung1Anteil + Beschreibung2Anteil + KranAnteil + Aufbau_Gew

        LabelVA.Text = CStr(VA)
        LabelHA.Text = CStr(HA)
        LabelGG.Text = CStr(GG)

        ' Positive means reserve and negative means exceedance. The labels show the absolute
        ' amount, and colour and text carry the sign.
        Shortfall_VA = Zul_VA_allg - VA
        Shortfall_HA = Zul_HA - HA
        Shortfall_GG = Zul_GG - GG

        Label57.Text = CStr(Math.Abs(Shortfall_VA))
        Label58.Text = CStr(Math.Abs(Shortfall_HA))
        Label64.Text = CStr(Math.Abs(Shortfall_GG))
        ' Zero counts as reserve, shown in black like a positive value.
        If Shortfall_GG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf Shortfall_GG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf Shortfall_GG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If
        If Shortfall_VA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf Shortfall_VA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf Shortfall_VA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If
        If Shortfall_HA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf Shortfall_HA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf Shortfall_HA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        'Prozente berechnen

        VA_Proz = Math.Round(VA * 100 / Zul_VA_allg, 1)
        ' Percent of each limit, rounded to one decimal. Example: HA 14250 against Zul_HA 19000
        ' gives 75.0. The products VA * 100 etc. are Integer and overflow into ErrHand for very
        ' large loads. A zero limit gives an infinite or NaN Double here rather than an error.
        HA_Proz = Math.Round(HA * 100 / Zul_HA, 1)
        GG_Proz = Math.Round(GG * 100 / Zul_GG, 1)

        LabelProzVA.Font = fontNew
        LabelProzHA.Font = fontNew
        Label119.Font = fontNew

        LabelProzVA.Text = CStr(VA_Proz)
        LabelProzHA.Text = CStr(HA_Proz)
        Label119.Text = CStr(GG_Proz)

        ' Overhang is how far the rear end (body end plus Y) reaches past the theoretical rear
        ' axle, as a whole percent of the wheelbase. Example: Z 500, L 5000, Y 800, WB 4000 gives
        ' 2300 mm; 57.5 becomes 58 through CInt's round-half-to-even.
        ueb = Aufbau_Z + L + Y - Theo_Radstand
        Dim ueb_proz As Integer = CInt(ueb * 100 / Theo_Radstand)
        LabelProzUeberhang.Font = fontNew
        LabelProzUeberhang.Text = CStr(ueb_proz)

        Label78.Text = CStr(Leer_VA)
        Label74.Text = CStr(Leer_HA)
        ' LeerGesamt is reused here for display. This axle sum can differ from the entered Leer_GG
        ' used in GG.
        LeerGesamt = Leer_VA + Leer_HA
        Label115.Text = CStr(LeerGesamt)
        ' Same body split as in Basis_VA/Basis_HA, but rounded without the empty weights added.
        ' With half-way values, displayed body share plus empty weight can differ by one from the
        ' base load.
        Aufbau_VA = CInt(Aufbau_Gew * X2 / Theo_Radstand)
        Aufbau_HA = CInt(Aufbau_Gew * X1 / Theo_Radstand)
        Label103.Text = CStr(Aufbau_VA)
        Label101.Text = CStr(Aufbau_HA)
        Label73.Text = CStr(Aufbau_VA + Aufbau_HA)

        ' An empty description falls back to the default caption; otherwise the user's text gets a
        ' trailing colon.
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
            Label100.Text = "Heckkran:"
        Else
            Label100.Text = TextKran.Text & ":"
        End If

        '------------------------------------------------------------------------------
        '---Einstellungen laden !
        '------------------------------------------------------------------------------
        property_bag_cfg = New cls_PropertyBag(Of String, String)
        ' Settings are reread on every click, so edits to settings.dat take effect on the next
        ' calculation. A missing file is first created with defaults by a temporary dialog, which
        ' is disposed right after.
        Dim strBasePath As String = System.AppDomain.CurrentDomain.BaseDirectory
        strBasePath &= "settings.dat"
        If IO.File.Exists(strBasePath) = False Then
            Dim einstellungen As New EinstellungenDialog
            einstellungen.ErzeugeStandardEinstellungsFile(strBasePath)
            einstellungen.Dispose()
        End If
        property_bag_cfg.ReadContentsFromFile(strBasePath)

        '-------------------------------------------------------------------
        ' prüfen der Vorderachslast
        '-------------------------------------------------------------------
        If CBool(property_bag_cfg.GetValue("Boolean", New String() {"Check_VA_3A"})) = False Then
            ' A check runs only while its Check_ flag reads False. Within the limit, the reserve
            ' labels are set black, which also replaces red set by the shortfall block when VA_3A
            ' is above 100.
            If VA_Proz > CDbl(property_bag_cfg.GetValue("Integer", New String() {"VA_3A"})) Then
                LabelVA.ForeColor = Color.Red
                ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Label51, 0)
                ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
            Else
                Label57.ForeColor = Color.Black
                Label35.ForeColor = Color.Black
            End If
        Else
            ' With the check switched off, the reserve labels are forced black regardless of the
            ' shortfall sign.
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If
        '-------------------------------------------------------------------------------------------------

        '-------------------------------------------------------------------
        ' prüfen der Mindest-Vorderachslast
        '-------------------------------------------------------------------
        If CBool(property_bag_cfg.GetValue("Boolean", New String() {"Check_Mind_VA_3A"})) = False Then


            ' The minimum front load is a percentage of the actual gross weight. Example: 25% of
            ' GG 26000 gives 6500 kg, shown as a range with the maximum only while it stays below
            ' the front limit.
            Dim VA_Mind_Proz As Integer = CInt(property_bag_cfg.GetValue("Integer", New String() {"Mind_VA_3A"}))
            Dim wert As Integer = CInt((VA_Mind_Proz * GG) / 100.0)
            If wert < Zul_VA_allg Then
                Label69.Text = "(mind. " & CStr(wert) & " kg" & " | max. " & CStr(Zul_VA_allg) & " kg)"
            Else
                Label69.Text = "(max. " & CStr(Zul_VA_allg) & " kg)"
            End If

            ' Front-axle share of the actual gross weight, not of the permitted one; this is what
            ' the minimum rule compares.
            VA_Proz_Red = Math.Round(VA * 100 / GG, 1)

            If VA_Proz_Red < CDbl(property_bag_cfg.GetValue("Integer", New String() {"Mind_VA_3A"})) Then

                ' The minimum warning is raised only while VA_Proz is also under VA_3A, so an
                ' overloaded front axle shows just the overload icon. The note is appended to
                ' Label35's existing reserve or exceedance text.
                If VA_Proz < CDbl(property_bag_cfg.GetValue("Integer", New String() {"VA_3A"})) Then


                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & CStr(VA_Proz_Red) & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & property_bag_cfg.GetValue("Integer", New String() {"Mind_VA_3A"}) & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & property_bag_cfg.GetValue("Integer", New String() {"Mind_VA_3A"}) & "% vom GG) nicht erreicht!"
                Else
                    ' Only the caption colour is reset here; the range text set above stays.
                    Label69.ForeColor = Color.Black
                End If
            End If
        Else
            ' With the minimum check off, the caption falls back to the maximum alone and the
            ' reserve labels are forced black.
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & CStr(Zul_VA_allg) & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If
        '-------------------------------------------------------------------------------------------------

        '-------------------------------------------------------------------
        ' prüfen der Hinterachslast
        '-------------------------------------------------------------------
        If CBool(property_bag_cfg.GetValue("Boolean", New String() {"Check_HA_3A"})) = False Then

            ' Flags a rear load above HA_3A or a negative one, which can come from a large
            ' negative crane or body lever. The message is chosen against Achslasten_3A, so a
            ' value above HA_3A that does not exceed Achslasten_3A gets the "too low" text.
            If HA_Proz > CDbl(property_bag_cfg.GetValue("Integer", New String() {"HA_3A"})) OrElse HA_Proz < 0 Then
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If HA_Proz > CDbl(property_bag_cfg.GetValue("Integer", New String() {"Achslasten_3A"})) Then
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
        '-------------------------------------------------------------------------------------------------

        '-------------------------------------------------------------------
        ' prüfen des Überhanges
        '-------------------------------------------------------------------
        If CBool(property_bag_cfg.GetValue("Boolean", New String() {"Check_Ueberhang_3A"})) = False Then
            If ueb_proz > CDbl(property_bag_cfg.GetValue("Integer", New String() {"Ueberhang_3A"})) Then
                LabelZeichnungUeberhang.ForeColor = Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If
        '-------------------------------------------------------------------------------------------------

        '-------------------------------------------------------------------
        ' prüfen des Gesamtgewichtes
        '-------------------------------------------------------------------
        If CBool(property_bag_cfg.GetValue("Boolean", New String() {"Check_GG_3A"})) = False Then


            ' Same pattern as the front-axle check, using GG_Proz against GG_3A; the within-limit
            ' branch blackens the GG reserve labels.
            If GG_Proz > CDbl(property_bag_cfg.GetValue("Integer", New String() {"GG_3A"})) Then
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
        ' Captions and drawing annotations are written after all checks. WB1, WB2 and WBT are
        ' echoed as raw text, not as parsed numbers.
        Label68.Text = "(max. " & CStr(Zul_HA) & " kg)"
        Label117.Text = "(max. " & CStr(Zul_GG) & " kg)"
        LabelZeichnungLaenge.Text = "AL = " & CStr(L)
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(ueb)
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungY.Text = "Y = " & CStr(Y)
        LabelZeichnungA.Text = "A = " & TextKran_A.Text
        LabelZeichnungX1.Text = "X1 = " & CStr(X1)
        LabelZeichnungX2.Text = "X2 = " & CStr(X2)
        LabelZeichnungZ.Text = "Z = " & CStr(Aufbau_Z)
        Label118.Text = "(X1 = " & CStr(X1) & " mm"
        Label128.Text = "X2 = " & CStr(X2) & " mm)"

        ' Marks the current results as computed; ErrHand writes FALSE instead.
        TextCheckedBerechnung.Text = "TRUE"
        ' e.ToString gives the argument's type name. The save box is ticked only when the click
        ' came with MouseEventArgs, not when the handler runs with plain EventArgs.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If
        ' Leaves before the handler so a successful run does not fall into ErrHand.
        Exit Sub
ErrHand:
        ' Shared exit for every runtime error above: results are cleared and a generic
        ' invalid-data message is shown, whichever step failed.
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
    End Sub
#End Region

End Class
