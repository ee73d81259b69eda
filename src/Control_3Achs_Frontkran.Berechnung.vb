' Computes the axle loads of a three-axle truck with a front crane when the calculate button is
' clicked. It first clears old results and stops if EsFehlenNochDaten or AlleDatenPlausibel
' rejects the input. It then splits the body, driver, two extra items and crane between the front
' axle and the rear axle pair by the lever rule over the theoretical wheelbase, adds the empty
' loads, and shows loads, reserves and percentages. Limits come from settings.dat beside the
' executable, and error providers mark any breach. A runtime error ends at L0 and sets
' TextCheckedBerechnung to FALSE, while a full run sets it to TRUE.
Partial Public Class Control_3Achs_Frontkran
    Inherits System.Windows.Forms.UserControl

    Private Sub ButtonStartCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        ' This handler covers the whole method, including exceptions that reach it from the called
        ' helpers. A failed CInt, CDbl or CBool on any text or setting, or an arithmetic overflow,
        ' therefore jumps to L0 instead of leaving half-filled results.
        On Error GoTo L0
        ' Passing an empty string removes any error icon left on these labels by the previous run,
        ' so each run starts without old warnings.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        'Ergebnisfelder leeren!!
        ClearErgebnis() 'Sub

        'Nicht alles eingetragen -> Abbruch
        If EsFehlenNochDaten() Then
            Exit Sub
        End If
        'Alle Eingaben auf logik checken!
        If Not AlleDatenPlausibel() = True Then
            Exit Sub
        End If
        Dim MaxLastHA As Integer = CInt(TextZulHA.Text)
        Dim MaxLastHA2 As Integer = CInt(TextZulHA2.Text)
        Dim MaxLastVA As Integer = CInt(TextZulVA.Text)
        ' The two rear axles are treated as one pair, so every rear share below is compared with
        ' this summed limit and never with a single axle's limit.
        Dim MaxLastHApaar As Integer = MaxLastHA + MaxLastHA2
        Dim MaxLastGG As Integer = CInt(TextZulGG.Text)
        Dim LeerVA As Integer = CInt(TextLeerVA.Text)
        Dim LeerHA As Integer = CInt(TextLeerHA.Text)
        Dim LeerGG As Integer = CInt(TextLeerGG.Text)
        Dim AufbauGew As Integer = CInt(TextAufbauGew.Text)
        Dim AufbauLaenge As Integer = CInt(TextAufbauLaenge.Text)
        Dim TheoRadstand As Integer = CInt(TextTheoRadstand.Text)
        Dim Y As Integer = CInt(TextKran_Y.Text)
        Dim X1 As Integer
        Dim X2 As Integer
        Dim Z As Integer
        ' With no body length, Z is forced to 0 and written back to the form, and X1 and X2 become
        ' 0. The body weight then reaches neither axle sum, while IstLastGG still adds AufbauGew.
        If AufbauLaenge = 0 Then
            TextAufbauZ.Text = CStr(0)
            Z = 0
            X2 = 0
            X1 = 0
        Else
            Z = CInt(TextAufbauZ.Text)
            ' This makes X1 equal Z + Y + AufbauLaenge / 2, and X2 the rest of the wheelbase.
            ' Example: TheoRadstand 4000, AufbauLaenge 3000, Z 500, Y 1000 give X2 = 4000 - (1500
            ' + 500 + 1000) = 1000 and X1 = 3000.
            X2 = CInt(TheoRadstand - ((AufbauLaenge / 2) + Z + Y))
            X1 = TheoRadstand - X2
        End If
        Dim FahrerLastVA As Integer
        Dim BB1LastVA As Integer
        Dim BB2LastVA As Integer
        Dim KranLastVA As Integer
        Dim IstLastVA As Integer
        Dim IstLastHA As Integer
        Dim IstLastGG As Integer
        ZusaetzlicheGewichteAbfragen() 'Sub

        'Ergebnisse berechnen!
        Static Font_Plus_Bold As New Font(Label66.Font, FontStyle.Bold)
        'Fahrer GEwicht verteilen und anzeigen
        Dim GeamtGewicht_Fahrer As Integer
        Dim Fahrer_X1 As Integer
        Dim Fahrer_X2 As Integer

        Dim FahrerLastHA As Integer
        Dim BB1LastHA As Integer
        Dim BB2LastHA As Integer
        Dim KranLastHA As Integer
        Dim GeamtGewicht_BB1 As Integer
        Dim BB1_X1 As Integer
        Dim BB1_X2 As Integer

        Dim GeamtGewicht_BB2 As Integer
        Dim BB2_X1 As Integer
        Dim BB2_X2 As Integer

        Dim GeamtGewicht_Kran As Integer
        Dim Kran_X1 As Integer
        Dim Kran_X2 As Integer

        Dim GewichtGG_Fahrer As Integer
        Dim GewichtGG_BB1 As Integer
        Dim GewichtGG_BB2 As Integer
        Dim GewichtGG_Kran As Integer

        ' Lever rule: each axle gets the weight times the distance to the other axle, divided by
        ' the wheelbase. Example: 150 kg at Fahrer_X1 500 on a 4000 mm wheelbase gives X2 3500,
        ' front 131.25 rounded to 131 and rear 18.75 rounded to 19. The product is Integer
        ' arithmetic, so a result beyond Integer range overflows and goes to L0.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            GeamtGewicht_Fahrer = CInt(TextFahrerGewicht.Text)
            Fahrer_X1 = CInt(TextFahrerX1.Text)
            Fahrer_X2 = TheoRadstand - Fahrer_X1
            FahrerLastVA = CInt((GeamtGewicht_Fahrer * Fahrer_X2) / TheoRadstand)
            FahrerLastHA = CInt((GeamtGewicht_Fahrer * Fahrer_X1) / TheoRadstand)

            ' Integer results are assigned to Text through implicit conversion.
            Label83.Text = FahrerLastVA
            Label81.Text = FahrerLastHA
            Label113.Text = GeamtGewicht_Fahrer
            GewichtGG_Fahrer = GeamtGewicht_Fahrer
            Label127.Text = "(X1 = " & Fahrer_X1 & " mm"
            Label132.Text = "X2 = " & Fahrer_X2 & " mm)"

        Else
            FahrerLastVA = 0
            FahrerLastHA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            GewichtGG_Fahrer = 0
            Label127.Text = ""
            Label132.Text = ""
        End If


        '------ Hier die Geräte
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            GeamtGewicht_BB1 = CInt(TextBeschreibungGew1.Text)
            BB1_X1 = CInt(TextBeschreibung1X1.Text)
            BB1_X2 = TheoRadstand - BB1_X1
            BB1LastVA = CInt((GeamtGewicht_BB1 * BB1_X2) / TheoRadstand)
            BB1LastHA = CInt((GeamtGewicht_BB1 * BB1_X1) / TheoRadstand)

            Label88.Text = BB1LastVA
            Label86.Text = BB1LastHA
            Label111.Text = GeamtGewicht_BB1
            GewichtGG_BB1 = GeamtGewicht_BB1
            Label126.Text = "(X1 = " & BB1_X1 & " mm"
            Label131.Text = "X2 = " & BB1_X2 & " mm)"

        Else
            BB1LastVA = 0
            BB1LastHA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            GewichtGG_BB1 = 0
            Label126.Text = ""
            Label131.Text = ""
        End If
        ' Same handling for the second extra item.
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            GeamtGewicht_BB2 = CInt(TextBeschreibungGew2.Text)
            BB2_X1 = CInt(TextBeschreibung2X1.Text)
            BB2_X2 = TheoRadstand - BB2_X1
            BB2LastVA = CInt((GeamtGewicht_BB2 * BB2_X2) / TheoRadstand)
            BB2LastHA = CInt((GeamtGewicht_BB2 * BB2_X1) / TheoRadstand)

            Label93.Text = BB2LastVA
            Label91.Text = BB2LastHA
            Label109.Text = GeamtGewicht_BB2
            GewichtGG_BB2 = GeamtGewicht_BB2
            Label125.Text = "(X1 = " & BB2_X1 & " mm"
            Label130.Text = "X2 = " & BB2_X2 & " mm)"

        Else
            BB2LastVA = 0
            BB2LastHA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            GewichtGG_BB2 = 0
            Label125.Text = ""
            Label130.Text = ""
        End If
        '---------- Hier der KRAN
        If CDbl(TextKranGewicht.Text) > 0 Then
            GeamtGewicht_Kran = CInt(TextKranGewicht.Text)
            ' The crane's X1 is Z + Y minus A. When A exceeds Z + Y, X1 turns negative and X2
            ' exceeds the wheelbase, so the front share exceeds the crane weight and the rear
            ' share is negative. Example: Z 500, Y 1000, A 2000, wheelbase 4000 and a 1000 kg
            ' crane give X1 -500, X2 4500, front 1125 and rear -125.
            Kran_X1 = CInt(Z + Y - CDbl(TextKran_A.Text))
            Kran_X2 = TheoRadstand - Kran_X1
            KranLastVA = CInt((GeamtGewicht_Kran * Kran_X2) / TheoRadstand)
            KranLastHA = CInt((GeamtGewicht_Kran * Kran_X1) / TheoRadstand)

            Label98.Text = KranLastVA
            Label96.Text = KranLastHA
            Label77.Text = GeamtGewicht_Kran
            GewichtGG_Kran = GeamtGewicht_Kran
            Label124.Text = "(X1 = " & Kran_X1 & " mm"
            Label129.Text = "X2 = " & Kran_X2 & " mm)"

        Else
            KranLastVA = 0
            KranLastHA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            GewichtGG_Kran = 0
            Label124.Text = ""
            Label129.Text = ""
        End If


        Dim Achse_Aufbau_X1 As Integer
        Dim Achse_Aufbau_X2 As Integer

        ' Hier wird noch das Aufbaugewicht verteilt
        Achse_Aufbau_X2 = CInt((((AufbauGew * X2) / TheoRadstand) + LeerVA))
        Achse_Aufbau_X1 = CInt((AufbauGew * X1) / TheoRadstand + LeerHA)

        ' Font_Plus_Bold is a Static local, created once from Label66's font on the first click
        ' and reused afterwards.
        LabelVA.Font = Font_Plus_Bold
        LabelHA.Font = Font_Plus_Bold
        LabelGG.Font = Font_Plus_Bold
        IstLastVA = Achse_Aufbau_X2 + FahrerLastVA + BB1LastVA + BB2LastVA + KranLastVA
        IstLastHA = Achse_Aufbau_X1 + FahrerLastHA + BB1LastHA + BB2LastHA + KranLastHA
        ' IstLastGG holds the total vehicle weight. It is built from LeerGG, not LeerVA + LeerHA,
        ' so the two axle sums need not add up to it.
        IstLastGG = LeerGG + GewichtGG_Fahrer + GewichtGG_BB1 + GewichtGG_BB2 + GewichtGG_Kran + AufbauGew
        LabelVA.Text = IstLastVA
        LabelHA.Text = IstLastHA
        LabelGG.Text = IstLastGG

        Dim IstReserveVA As Integer
        Dim IstReserveHA As Integer
        Dim IstReserveGG As Integer
        ' A negative reserve means overload. The labels show the absolute value, and the text and
        ' colour set below tell which case applies. Example: limit 8000 and load 8300 give -300,
        ' shown as 300 with "kg Überschreitung!" in red.
        IstReserveVA = MaxLastVA - IstLastVA
        IstReserveHA = MaxLastHApaar - IstLastHA
        IstReserveGG = MaxLastGG - IstLastGG
        Label57.Text = Math.Abs(IstReserveVA)
        Label58.Text = Math.Abs(IstReserveHA)
        Label64.Text = Math.Abs(IstReserveGG)

        ' Zero counts as reserve and is drawn in black, like a positive value.
        If IstReserveGG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf IstReserveGG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf IstReserveGG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If
        If IstReserveVA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf IstReserveVA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf IstReserveVA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If
        If IstReserveHA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf IstReserveHA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf IstReserveHA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If
        Dim IstProzVA As Double
        Dim IstProzHA As Double
        Dim IstProzGG As Double

        ' Percent of the permitted load, rounded to one decimal: 7200 of 8000 gives 90. A zero
        ' limit makes the Double division infinite or NaN rather than throwing.
        IstProzVA = Math.Round(((IstLastVA) * 100) / MaxLastVA, 1)

        ' The rear percentage uses the summed limit of both rear axles.
        IstProzHA = Math.Round(((IstLastHA * 100) / (MaxLastHApaar)), 1)
        IstProzGG = Math.Round(((IstLastGG) * 100) / MaxLastGG, 1)

        LabelProzVA.Font = Font_Plus_Bold
        LabelProzHA.Font = Font_Plus_Bold
        Label119.Font = Font_Plus_Bold
        LabelProzVA.Text = IstProzVA
        LabelProzHA.Text = IstProzHA
        Label119.Text = IstProzGG

        Dim Ueberhang As Integer
        Dim UeberhangProz As Integer
        ' Ueberhang is how far Z + Y + AufbauLaenge reaches past the theoretical wheelbase, and it
        ' is negative if it falls short. With the example geometry, 500 + 1000 + 3000 - 4000 = 500
        ' mm. Then 500 * 100 / 4000 = 12.5 becomes 12, because CInt rounds halves to the even
        ' number.
        Ueberhang = Z + Y + AufbauLaenge - TheoRadstand
        UeberhangProz = CInt((Ueberhang * 100) / TheoRadstand)
        LabelProzUeberhang.Font = Font_Plus_Bold
        LabelProzUeberhang.Text = UeberhangProz

        'Hier die Leergewichte unter dem Kran anzeigen und verteilen!
        Dim GesamtLeer As Integer
        Dim AufbauLastVA As Integer
        Dim AufbauLastHA As Integer
        Label78.Text = LeerVA
        Label74.Text = LeerHA
        ' This is the sum of the two empty axle loads, which need not equal the LeerGG used for
        ' the total weight.
        GesamtLeer = LeerVA + LeerHA
        Label115.Text = GesamtLeer

        ' Body weight alone, without empty axle loads. AufbauLastVA is the front share because
        ' it uses X2. The shown sum can differ from AufbauGew by 1 kg through the separate rounding.
        AufbauLastVA = CInt((AufbauGew * X2) / TheoRadstand)
        AufbauLastHA = CInt((AufbauGew * X1) / TheoRadstand)
        Label103.Text = AufbauLastVA
        Label101.Text = AufbauLastHA

        Label73.Text = AufbauLastVA + AufbauLastHA

        ' An empty description falls back to a default caption; otherwise the user's text plus a
        ' colon names the row.
        If (TextFahrerBeschreibung.Text) = "" Then
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = TextFahrerBeschreibung.Text & ":"
        End If
        If (TextBeschreibung1.Text) = "" Then
            Label90.Text = "Sonstiges 1:"
        Else : Label90.Text = TextBeschreibung1.Text & ":"
        End If
        If (TextBeschreibung2.Text) = "" Then
            Label95.Text = "Sonstiges 2:"
        Else : Label95.Text = TextBeschreibung2.Text & ":"
        End If
        If (TextKran.Text) = "" Then
            Label100.Text = "Frontkran:"
        Else : Label100.Text = TextKran.Text & ":"
        End If

        'Grenzwerte auf überschreitung prüfen und ggf. Fehlertext anzeigen! 
        Dim Einstellungen As New cls_PropertyBag(Of String, String)
        ' The settings file is looked up in the application base directory on every click, so
        ' edits to it take effect at the next calculation.
        Dim settingspath = System.AppDomain.CurrentDomain.BaseDirectory
        settingspath = settingspath & "settings.dat"
        'Eintellungen einlesen aus TB!
        If IO.File.Exists(settingspath) = False Then 'Prüfen ob es die Einstellungsdatei gibt und ggf. Standardeinstellungen erzeugen
            Dim myEDialo As New EinstellungenDialog
            myEDialo.ErzeugeStandardEinstellungsFile(settingspath)
            myEDialo.Dispose()
        End If
        Einstellungen.ReadContentsFromFile(settingspath)
        Dim Grenze_ProzCheck_VA As Boolean
        Dim Grenze_ProzCheck_HA As Boolean
        Dim Grenze_UeberhangCheck As Boolean
        Dim Grenze_ProzCheck_GG As Boolean

        'vorderachsgrenzwerte prüfen
        Grenze_ProzCheck_VA = CBool(Einstellungen.GetValue("Boolean", "Check_VA_3A")) 'ueberprüfe ob ich VA Werte überhaupt prüfen will!
        ' Each limit check runs only when its Check_ flag converts to False; a True flag skips the
        ' check and only resets colours. A front percentage above VA_3A turns LabelVA red and puts
        ' an error on Label51.
        If Not Grenze_ProzCheck_VA Then
            If IstProzVA > CDbl(Einstellungen.GetValue("Integer", "VA_3A")) Then 'Vorderachsgrenze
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

        '3c. Mindest- Vorderachslast prüfen
        Grenze_ProzCheck_VA = CBool(Einstellungen.GetValue("Boolean", "Check_Mind_VA_3A")) 'ueberprüfe ob ich VA Werte überhaupt prüfen will!
        ' Mind_VA_3A is a percentage of the current total weight. Example: 25 percent of an
        ' IstLastGG of 18000 gives 4500 kg. Because that is under an 8000 kg limit, Label69 shows
        ' both the minimum and the maximum.
        If Grenze_ProzCheck_VA = False Then
            Dim Mindest_VA_Last As Integer = CInt(Einstellungen.GetValue("Integer", "Mind_VA_3A")) 'Mindestlast von VA bezogen auf GG in %!
            Dim Mindest_VA_Last_KG As Integer = CInt((Mindest_VA_Last * IstLastGG / 100))
            If Mindest_VA_Last_KG < MaxLastVA Then
                Label69.Text = "(mind. " & Mindest_VA_Last_KG & " kg | max. " & MaxLastVA & " kg)"
            Else
                Label69.Text = "(max. " & MaxLastVA & " kg)"
            End If
            ' This is the front axle's current share of the total weight, rounded to one decimal.
            ' For example, 4000 of 18000 gives 22.2, which falls under 25.
            Dim Mindest_VA_Last_Prozent As Double = Math.Round(((IstLastVA * 100) / IstLastGG), 1)
            If Mindest_VA_Last_Prozent < CDbl(Einstellungen.GetValue("Integer", "Mind_VA_3A")) Then
                ' The minimum warning appears only while the front percentage is below the VA_3A
                ' maximum, so an overloaded front axle does not also get it. The warning appends
                ' its note to the reserve text set earlier.
                If IstProzVA < CDbl(Einstellungen.GetValue("Integer", "VA_3A")) Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & Mindest_VA_Last_Prozent & "%)" & ControlChars.Cr & "Mindest-Vorderachslast muss mind. " & Einstellungen.GetValue("Integer", "Mind_VA_3A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & Einstellungen.GetValue("Integer", "Mind_VA_3A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Color.Black
                End If
            End If
        Else
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & MaxLastVA & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        'hinterachsgrenzwerte prüfen
        Grenze_ProzCheck_HA = CBool(Einstellungen.GetValue("Boolean", "Check_HA_3A")) 'ueberprüfe ob ich HAWerte überhaupt prüfen will!
        If Not Grenze_ProzCheck_HA Then
            ' The rear pair is flagged when its percentage is above HA_3A or below zero; the crane
            ' lever can push it below zero. The wording comes from a separate comparison with the
            ' Achslasten_3A setting, reading "zu niedrig" at or below it.
            If IstProzHA > CDbl(Einstellungen.GetValue("Integer", "HA_3A")) OrElse IstProzHA < 0 Then 'Hinterechsgrenze
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If IstProzHA > CDbl(Einstellungen.GetValue("Integer", "Achslasten_3A")) Then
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

        'Überhang prüfen und Anzeigen
        Grenze_UeberhangCheck = CBool(Einstellungen.GetValue("Boolean", "Check_Ueberhang_3A")) 'Überhang überprüfn?
        ' This check has no reset branch; the error cleared at the start of the run stays cleared
        ' when the overhang is within the limit.
        If Grenze_UeberhangCheck = False Then
            If UeberhangProz > CDbl(Einstellungen.GetValue("Integer", "Ueberhang_3A")) Then 'Ueberhang
                LabelZeichnungUeberhang.ForeColor = Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        'Gesamtgewicht auf Überschreitung prüfen
        Grenze_ProzCheck_GG = CBool(Einstellungen.GetValue("Boolean", "Check_GG_3A")) 'ueberprüfe ob ich GG Wert überhaupt prüfen will!
        ' A total above GG_3A percent turns LabelGG red and puts an error on Label120.
        If Not Grenze_ProzCheck_GG Then
            If IstProzGG > CDbl(Einstellungen.GetValue("Integer", "GG_3A")) Then 'gesamtgewicht ALLES!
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

        '-----------------------------------------------------
        Label68.Text = "(max. " & MaxLastHApaar & " kg)"
        Label117.Text = "(max. " & MaxLastGG & " kg)"

        'Geometriedaten in Zeichnung übertragen
        LabelZeichnungLaenge.Text = "AL = " & AufbauLaenge
        LabelZeichnungUeberhang.Text = "Überhang = " & Ueberhang
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungY.Text = "Y = " & Y
        LabelZeichnungA.Text = "A = " & TextKran_A.Text
        LabelZeichnungX1.Text = "X1 = " & X1
        LabelZeichnungX2.Text = "X2 = " & X2
        LabelZeichnungZ.Text = "Z = " & Z
        Label118.Text = "(X1 = " & X1 & " mm"
        Label128.Text = "X2 = " & X2 & " mm)"


        ' TRUE marks a completed calculation; the error path writes FALSE.
        TextCheckedBerechnung.Text = "TRUE"

        ' ToString on the event arguments returns their type name here. A mouse click on the
        ' button therefore ticks CheckBoxSpeichern, while sources passing plain EventArgs, such as
        ' PerformClick, leave it unchanged.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then 'Speichern Button Click zB MouseEventArgs,System.Windows.Forms.MouseEventArgs
            CheckBoxSpeichern.Checked = True
        End If

        ' This stops a successful run from falling into the error handler below.
        Exit Sub
' Error path: it clears every result field, tells the user the data is invalid, and marks the
' calculation as not done.
L0:
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"

    End Sub


End Class
