' Works out how a set of weights splits between the front and rear axle of a two-axle vehicle,
' adds the empty chassis loads, and compares the sums with the permitted limits. The click handler
' runs in a fixed order: it resets the error markers and clears the result, stops early through
' EsFehlenNochDaten and AlleDatenPlausibel, then parses the inputs. It then computes and displays
' each row, the totals, reserves and percentages. Last, it reads threshold settings from
' settings.dat and raises error-provider warnings. Any runtime error on the way ends in one
' handler that clears the result and flags the calculation as failed.
Option Strict On
Imports System.IO

Partial Public Class Control_2Achs_Heckkran
    Inherits UserControl

    ''' <summary>
    ''' Bold result font, built on the first calculation from Label66's font and reused by every
    ''' later click.
    ''' </summary>
    Private fontBoldBerechnung As Font

    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        ' Every error from here on jumps to L0, including errors raised inside called procedures
        ' and CDbl failures inside EsFehlenNochDaten. So non-numeric text in a required field ends
        ' in the generic "invalid data" message.
        On Error GoTo L0

        Dim AchsGewichtVA, AchsGewichtHA, GW_DiffVA, GW_DiffHA, GW_Diff_GG, Ueberhang, Kran_Ueberhang_Prozent As Integer
        Dim AchsProzentVA, AchsProzentHA, GGProzent As Double

        Dim obj_Einstellungen As cls_PropertyBag(Of String, String)

        Dim Dateipfad_Einstellungen As String

        Dim Font_ergebnis As Font
        Dim FahrerPlatz_GW_ges, FahrerPlatz_Achsgewicht_VA, FahrerPlatz_Achsgewicht_HA, FahrerPlatz_x1, FahrerPlatz_x2 As Integer
        Dim Beschreibung1Platz_GW_ges, Beschreibung1Platz_Achsgewicht_VA, Beschreibung1Platz_Achsgewicht_HA, Beschreibung1Platz_x1, Beschreibung1Platz_x2 As Integer
        Dim Beschreibung2Platz_GW_ges, Beschreibung2Platz_Achsgewicht_VA, Beschreibung2Platz_Achsgewicht_HA, Beschreibung2Platz_x1, Beschreibung2Platz_x2 As Integer
        Dim KranPlatz_GW_ges, KranPlatz_Achsgewicht_VA, KranPlatz_Achsgewicht_HA, KranPlatz_x1, KranPlatz_x2 As Integer
        Dim Summe_FahrerPlatz_GG As Integer

        Dim Summe_VA As Integer
        Dim Summe_HA As Integer
        Dim Summe_GG, Summe_Beschreibung1Platz_GG, Summe_Beschreibung2Platz_GG, Summe_KranPlatz_GG As Integer

        Dim Aufbau_Achsgewicht_VA, Aufbau_Achsgewicht_HA As Integer

        'Erfasste Einstellungen:
        Dim Einstellung_Mind_VA_2A As Integer

        'Fehler zurücksetzen:
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        'Ergebnisfeld leeren:
        Call ClearErgebnis()

        'Check ob noch Textfelder leer:
        If EsFehlenNochDaten() Then Exit Sub

        'Check ob Werte in Feldern plausibel (*check vorher, kein abstürz wenn Text irgendwo eingetragen wird):
        If Not AlleDatenPlausibel() Then Exit Sub

        'Aufbaudaten:
        Dim zulVA As Integer = CInt(TextZulVA.Text)
        Dim zulHA As Integer = CInt(TextZulHA.Text)
        Dim zulGG As Integer = CInt(TextZulGG.Text)
        Dim LeerVA As Integer = CInt(TextLeerVA.Text)
        Dim LeerHA As Integer = CInt(TextLeerHA.Text)
        Dim LeerGG As Integer = CInt(TextLeerGG.Text)
        ' Keeps the entered empty total, because LeerGG is overwritten further down with LeerVA +
        ' LeerHA for display only.
        Dim LeerGG_Eingabe As Integer = LeerGG
        Dim AufbauGW As Integer = CInt(TextAufbauGew.Text)
        Dim AufbauLaenge As Integer = CInt(TextAufbauLaenge.Text)
        Dim AufbauWB As Integer = CInt(TextAufbauWB.Text)
        Dim Kran_Breite As Integer = CInt(TextKran_Y.Text)
        Dim Kran_GW As Integer = CInt(TextKranGewicht.Text)
        Dim Kran_Schwerpunkt As Integer = CInt(TextKran_A.Text)
        Dim AufbauZ As Integer = CInt(TextAufbauZ.Text)
        ' X2 is the wheelbase minus the distance from the front axle to the body's centre, so the
        ' body's centre of mass sits at X1 = Z + AL/2 behind the front axle. Example: WB 4000, AL
        ' 3000, Z 500 gives X2 = 4000 - 2000 = 2000 and X1 = 2000. AufbauLaenge / 2 is a Double,
        ' so CInt rounds odd lengths to even.
        Dim AufbauX2 As Integer = CInt(AufbauWB - ((AufbauLaenge / 2) + AufbauZ))
        Dim AufbauX1 As Integer = AufbauWB - AufbauX2

        'Sonstige Gewichte abfragen:
        Call ZusaetzlicheGewichteAbfragen()

        'Ergebnisfonts
        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Label66.Font, FontStyle.Bold)
        ' All result labels share this one Font object; it is assigned, not copied per label.
        Font_ergebnis = fontBoldBerechnung

        'Gewichte berechnen und ausgeben:
        '********************************
        'FAHRER:
        '*******
        'Gewicht und Abstände ermitteln:
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            FahrerPlatz_GW_ges = CInt(TextFahrerGewicht.Text)
            FahrerPlatz_x1 = CInt(TextFahrerX1.Text)
            FahrerPlatz_x2 = AufbauWB - FahrerPlatz_x1

            ' Lever rule over the wheelbase: the share on one axle is proportional to the distance
            ' to the other axle. Example: 150 kg at X1 1000, WB 4000 gives VA = 150*3000/4000 =
            ' 112.5 → 112 and HA = 37.5 → 38. CInt rounds halves to even, so the shares still sum
            ' to 150 here. The Integer product overflows for very large inputs and then lands in
            ' L0.
            FahrerPlatz_Achsgewicht_VA = CInt((FahrerPlatz_GW_ges * FahrerPlatz_x2) / AufbauWB)
            FahrerPlatz_Achsgewicht_HA = CInt((FahrerPlatz_GW_ges * FahrerPlatz_x1) / AufbauWB)

            'Gewichtsanteile (Achsgewicht) ausgeben:
            Label83.Text = CStr(FahrerPlatz_Achsgewicht_VA)
            Label81.Text = CStr(FahrerPlatz_Achsgewicht_HA)
            'Gesamtgewicht ausgeben:
            Label113.Text = CStr(FahrerPlatz_GW_ges)
            ' The full row weight goes into the total-weight sum; the per-axle shares are summed
            ' separately.
            Summe_FahrerPlatz_GG = FahrerPlatz_GW_ges
            'Platzierung ausgeben:
            Label127.Text = "(X1 = " & CStr(FahrerPlatz_x1) & " mm"
            Label132.Text = "X2 = " & FahrerPlatz_x2 & " mm)"
        Else
            FahrerPlatz_Achsgewicht_VA = 0
            FahrerPlatz_Achsgewicht_HA = 0

            'Gewichtsanteile (Achsgewicht) ausgeben:
            Label83.Text = "--- "
            Label81.Text = "--- "
            'Gesamtgewicht ausgeben:
            Label113.Text = "--- "
            Summe_FahrerPlatz_GG = 0
            'Platzierung ausgeben:
            Label127.Text = ""
            Label132.Text = ""
        End If

        'BESCHREIBUNG 1:
        '***************
        'Gewicht und Abstände ermitteln:
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            Beschreibung1Platz_GW_ges = CInt(TextBeschreibungGew1.Text)
            Beschreibung1Platz_x1 = CInt(TextBeschreibung1X1.Text)
            ' Same lever rule as the driver row. X1 is entered directly as the distance from the
            ' front axle.
            Beschreibung1Platz_x2 = AufbauWB - Beschreibung1Platz_x1

            Beschreibung1Platz_Achsgewicht_VA = CInt((Beschreibung1Platz_GW_ges * Beschreibung1Platz_x2) / AufbauWB)
            Beschreibung1Platz_Achsgewicht_HA = CInt((Beschreibung1Platz_GW_ges * Beschreibung1Platz_x1) / AufbauWB)

            'Gewichtsanteile (Achsgewicht) ausgeben:
            Label88.Text = CStr(Beschreibung1Platz_Achsgewicht_VA)
            Label86.Text = CStr(Beschreibung1Platz_Achsgewicht_HA)
            'Gesamtgewicht ausgeben:
            Label111.Text = CStr(Beschreibung1Platz_GW_ges)
            Summe_Beschreibung1Platz_GG = Beschreibung1Platz_GW_ges
            'Platzierung ausgeben:
            Label126.Text = "(X1 = " & CStr(Beschreibung1Platz_x1) & " mm"
            Label131.Text = "X2 = " & Beschreibung1Platz_x2 & " mm)"
        Else
            Beschreibung1Platz_Achsgewicht_VA = 0
            Beschreibung1Platz_Achsgewicht_HA = 0

            'Gewichtsanteile (Achsgewicht) ausgeben:
            Label88.Text = "--- "
            Label86.Text = "--- "
            'Gesamtgewicht ausgeben:
            Label111.Text = "--- "
            Summe_Beschreibung1Platz_GG = 0
            'Platzierung ausgeben:
            Label126.Text = ""
            Label131.Text = ""
        End If

        'BESCHREIBUNG 2:
        '***************
        'Gewicht und Abstände ermitteln:
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            Beschreibung2Platz_GW_ges = CInt(TextBeschreibungGew2.Text)
            Beschreibung2Platz_x1 = CInt(TextBeschreibung2X1.Text)
            Beschreibung2Platz_x2 = AufbauWB - Beschreibung2Platz_x1

            Beschreibung2Platz_Achsgewicht_VA = CInt((Beschreibung2Platz_GW_ges * Beschreibung2Platz_x2) / AufbauWB)
            Beschreibung2Platz_Achsgewicht_HA = CInt((Beschreibung2Platz_GW_ges * Beschreibung2Platz_x1) / AufbauWB)

            'Gewichtsanteile (Achsgewicht) ausgeben:
            Label93.Text = CStr(Beschreibung2Platz_Achsgewicht_VA)
            Label91.Text = CStr(Beschreibung2Platz_Achsgewicht_HA)
            'Gesamtgewicht ausgeben:
            Label109.Text = CStr(Beschreibung2Platz_GW_ges)
            Summe_Beschreibung2Platz_GG = Beschreibung2Platz_GW_ges
            'Platzierung ausgeben:
            Label125.Text = "(X1 = " & CStr(Beschreibung2Platz_x1) & " mm"
            Label130.Text = "X2 = " & Beschreibung2Platz_x2 & " mm)"
        Else
            Beschreibung2Platz_Achsgewicht_VA = 0
            Beschreibung2Platz_Achsgewicht_HA = 0

            'Gewichtsanteile (Achsgewicht) ausgeben:
            Label93.Text = "--- "
            Label91.Text = "--- "
            'Gesamtgewicht ausgeben:
            Label109.Text = "--- "
            Summe_Beschreibung2Platz_GG = 0
            'Platzierung ausgeben:
            Label125.Text = ""
            Label130.Text = ""
        End If

        'KRAN:
        '*****
        'Gewicht und Abstände ermitteln:
        If CDbl(TextKranGewicht.Text) > 0 Then
            KranPlatz_GW_ges = CInt(TextKranGewicht.Text)
            ' The crane's centre of mass lies A beyond the end of the body, so X1 = Z + AL + A,
            ' taken from the text field again. When this exceeds the wheelbase, X2 turns negative.
            KranPlatz_x1 = CInt(AufbauZ + AufbauLaenge + CDbl(TextKran_A.Text))
            KranPlatz_x2 = AufbauWB - KranPlatz_x1

            ' A crane behind the rear axle lifts load off the front. Example: Z 500, AL 3000, A
            ' 800, WB 4000 gives X1 4300 and X2 -300, so 1000 kg yields VA -75 and HA 1075.
            KranPlatz_Achsgewicht_VA = CInt((KranPlatz_GW_ges * KranPlatz_x2) / AufbauWB)
            KranPlatz_Achsgewicht_HA = CInt((KranPlatz_GW_ges * KranPlatz_x1) / AufbauWB)

            'Gewichtsanteile (Achsgewicht) ausgeben:
            Label98.Text = CStr(KranPlatz_Achsgewicht_VA)
            Label96.Text = CStr(KranPlatz_Achsgewicht_HA)
            'Gesamtgewicht ausgeben:
            Label77.Text = CStr(KranPlatz_GW_ges)
            Summe_KranPlatz_GG = KranPlatz_GW_ges
            'Platzierung ausgeben:
            Label124.Text = "(X1 = " & CStr(KranPlatz_x1) & " mm"
            Label129.Text = "X2 = " & KranPlatz_x2 & " mm)"
        Else
            KranPlatz_Achsgewicht_VA = 0
            KranPlatz_Achsgewicht_HA = 0

            'Gewichtsanteile (Achsgewicht) ausgeben:
            Label98.Text = "--- "
            Label96.Text = "--- "
            'Gesamtgewicht ausgeben:
            Label77.Text = "--- "
            Summe_KranPlatz_GG = 0
            'Platzierung ausgeben:
            Label124.Text = ""
            Label129.Text = ""
        End If

        'AUFBAU:
        '*******
        'Gewicht ermitteln:
        AchsGewichtVA = CInt((AufbauGW * AufbauX2 / AufbauWB) + LeerVA)
        AchsGewichtHA = CInt((AufbauGW * AufbauX1 / AufbauWB) + LeerHA)

        'Ergebnisfeld anzeigen:
        LabelVA.Font = Font_ergebnis
        LabelHA.Font = Font_ergebnis
        LabelGG.Font = Font_ergebnis

        'Aufbau einrechnen und gesamtes Achsgewicht ausgeben:
        Summe_VA = AchsGewichtVA + FahrerPlatz_Achsgewicht_VA + Beschreibung1Platz_Achsgewicht_VA + Beschreibung2Platz_Achsgewicht_VA + KranPlatz_Achsgewicht_VA
        Summe_HA = AchsGewichtHA + FahrerPlatz_Achsgewicht_HA + Beschreibung1Platz_Achsgewicht_HA + Beschreibung2Platz_Achsgewicht_HA + KranPlatz_Achsgewicht_HA
        ' The total uses the entered empty total and full row weights, not Summe_VA + Summe_HA.
        ' The two can differ through rounding of the shares and when the entered empty total
        ' differs from LeerVA + LeerHA.
        Summe_GG = LeerGG_Eingabe + Summe_FahrerPlatz_GG + Summe_Beschreibung1Platz_GG + Summe_Beschreibung2Platz_GG + Summe_KranPlatz_GG + AufbauGW

        LabelVA.Text = CStr(Summe_VA)
        LabelHA.Text = CStr(Summe_HA)
        LabelGG.Text = CStr(Summe_GG)

        'Gewichtsdifferenz berechnen und ausgeben:
        GW_DiffVA = zulVA - Summe_VA
        GW_DiffHA = zulHA - Summe_HA
        GW_Diff_GG = zulGG - Summe_GG

        ' Only the magnitude is shown; the sign is conveyed by the text and colour set below.
        Label57.Text = CStr(Math.Abs(GW_DiffVA))
        Label58.Text = CStr(Math.Abs(GW_DiffHA))
        Label64.Text = CStr(Math.Abs(GW_Diff_GG))

        'Für Textansicht: (?Negative Restbeladung?, oder Anzeige überschreitung):
        If GW_Diff_GG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf GW_Diff_GG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf GW_Diff_GG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else : Label65.Text = ""
        End If

        If GW_DiffVA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf GW_DiffVA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf GW_DiffVA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else : Label35.Text = ""
        End If

        If GW_DiffHA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf GW_DiffHA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf GW_DiffHA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else : Label53.Text = ""
        End If


        '*********************
        'Prozentwerte ausgeben:
        '*********************
        'Achslast VA:
        AchsProzentVA = Math.Round(Summe_VA * 100 / zulVA, 1)
        'Achslast HA:
        AchsProzentHA = Math.Round(Summe_HA * 100 / zulHA, 1)
        'Gesamtgewicht:
        GGProzent = Math.Round(Summe_GG * 100 / zulGG, 1)

        'Ergebnisfeld anzeigen:
        LabelProzVA.Font = Font_ergebnis
        LabelProzHA.Font = Font_ergebnis
        Label119.Font = Font_ergebnis

        ' Load as a percentage of the permitted value, rounded to one decimal. Example: 6200 of
        ' 7500 gives 82.7. The divisors are non-zero because EsFehlenNochDaten rejects empty or
        ' zero limits.
        LabelProzVA.Text = CStr(AchsProzentVA)
        LabelProzHA.Text = CStr(AchsProzentHA)
        Label119.Text = CStr(GGProzent)


        'Fahrzeugüberhang ermitteln und ausgeben:
        Ueberhang = AufbauZ + AufbauLaenge + Kran_Breite - AufbauWB
        Kran_Ueberhang_Prozent = CInt(Ueberhang * 100 / AufbauWB)

        'Ergebnisfeld anzeigen:
        LabelProzUeberhang.Font = Font_ergebnis

        LabelProzUeberhang.Text = CStr(Kran_Ueberhang_Prozent)


        '***************************
        'Feld Leergewicht ausgeben:
        '***************************
        Label78.Text = CStr(LeerVA)
        ' These empty-weight labels show the entered values, not computed shares.
        Label74.Text = CStr(LeerHA)
        ' Display only. LeerGG_Eingabe already holds the entered empty total.
        LeerGG = LeerVA + LeerHA
        Label115.Text = CStr(LeerGG)


        'Feld Aufbau/Nutzlast Gewicht ausgeben:
        'Gewichtsanteile (Achsgewicht) ausgeben:
        Aufbau_Achsgewicht_VA = CInt((AufbauGW * AufbauX2) / AufbauWB)
        Aufbau_Achsgewicht_HA = CInt((AufbauGW * AufbauX1) / AufbauWB)
        Label103.Text = CStr(Aufbau_Achsgewicht_VA)
        ' The total shown below is the sum of the two rounded shares, so it can differ from
        ' AufbauGW: a weight of 3 split 1.5/1.5 rounds to 2 + 2 = 4.
        Label101.Text = CStr(Aufbau_Achsgewicht_HA)
        'Gesamtgewicht ausgeben:
        Label73.Text = CStr(Aufbau_Achsgewicht_VA + Aufbau_Achsgewicht_HA)

        '*****************************************
        'ändert Fahrerplatz-Bezeichnung in Textbox
        '*****************************************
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


        '**************************************************************************************************
        '*******************************  E I N S T E L L U N G E N ***************************************
        '**************************************************************************************************

        'Einstellungen holen (*order spezielle abweichende Einstellungen verlieren):
        obj_Einstellungen = New cls_PropertyBag(Of String, String)

        'Einstellungen holen:
        Dateipfad_Einstellungen = AppDomain.CurrentDomain.BaseDirectory()
        ' The settings file lives next to the program and is read again on every calculation, so
        ' changed thresholds apply at the next click.
        Dateipfad_Einstellungen = System.String.Concat(Dateipfad_Einstellungen, "settings.dat")


        '#######################################################
        '##  Standard-Einstellungsdatei anlegen, falls keine  ##
        '##  vorhanden ist, und dann einlesen                 ##
        '#######################################################
        If IO.File.Exists(Dateipfad_Einstellungen) = False Then
            ' A missing file is first written with defaults through the dialog, which is disposed
            ' before the file is read, so the read below always finds a file unless writing
            ' failed.
            Dim ofrmEinstellungen As New EinstellungenDialog()
            ofrmEinstellungen.ErzeugeStandardEinstellungsFile(Dateipfad_Einstellungen)
            ofrmEinstellungen.Dispose()
        End If

        ' File or parse errors here also end in L0.
        obj_Einstellungen.ReadContentsFromFile(Dateipfad_Einstellungen)


        '*************************
        'check Vorderachslast:
        '*************************
        If Not CBool(obj_Einstellungen.GetValue("Boolean", New String() {"Check_VA_2A"})) Then
            ' The limit VA_2A is a percentage compared with AchsProzentVA, not a kilogram value.
            If AchsProzentVA > CDbl(obj_Einstellungen.GetValue("Integer", New String() {"VA_2A"})) Then
                LabelVA.ForeColor = Color.Red
                'setzt Icon vor Textfeld:
                'Setzt Icon in errorProvider, Ausrichtung rechts, Iconabstand zu Text 0, Fehlermeldung:
                ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Label51, 0)
                ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")

            Else 'muss weiß Zahl mit Hintergrund sein
                ' These resets run after the reserve colouring above. So when the percentage limit
                ' is not exceeded, the labels end black whatever the sign of GW_DiffVA.
                Label57.ForeColor = Color.Black
                Label35.ForeColor = Color.Black
            End If
        Else
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        '*************************
        'check mind. Vorderachslast:
        '*************************

        If Not CBool(obj_Einstellungen.GetValue("Boolean", New String() {"Check_Mind_VA_2A"})) Then
            ' Minimum front load is Mind_VA_2A percent of the computed total. Example: 25 % of
            ' 12000 kg gives 3000 kg.
            Dim MindeAchslast_VA As Integer

            Einstellung_Mind_VA_2A = CInt(obj_Einstellungen.GetValue("Integer", New String() {"Mind_VA_2A"}))
            MindeAchslast_VA = CInt((Einstellung_Mind_VA_2A * Summe_GG) / 100)
            ' The minimum is shown only while it is below the permitted front load; otherwise only
            ' the maximum is listed.
            If MindeAchslast_VA < zulVA Then
                Label69.Text = "(mind. " & CStr(MindeAchslast_VA) & " kg | max. " & CStr(zulVA) & " kg)"
            Else
                Label69.Text = "(max. " & CStr(zulVA) & " kg)"
            End If

            Dim AchsProzentVA_mit_aufbau As Double
            ' Front share of the whole vehicle, not of the permitted load. Example: 2800 of 12000
            ' is 23.3 %, which is below a 25 % minimum.
            AchsProzentVA_mit_aufbau = Math.Round(Summe_VA * 100 / Summe_GG, 1)
            ' The minimum warning is raised only when the front axle is also below its maximum
            ' percentage, so an overloaded axle is never also flagged as too light.
            If AchsProzentVA_mit_aufbau < CDbl(obj_Einstellungen.GetValue("Integer", New String() {"Mind_VA_2A"})) Then
                'setzt Icon vor Textfeld:
                'Setzt Icon in errorProvider, Ausrichtung links, Iconabstand zu Text -15, Fehlermeldung:
                If AchsProzentVA < CDbl(obj_Einstellungen.GetValue("Integer", New String() {"VA_2A"})) Then
                    ' The icon sits left of the value with negative padding so it overlaps toward
                    ' the number.
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & CStr(AchsProzentVA_mit_aufbau) & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & obj_Einstellungen.GetValue("Integer", New String() {"Mind_VA_2A"}) & "% des jeweiligen Fahrzeuggewichtes sein")

                    'setzt Labels rot:
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    ' Appends to the reserve or exceedance text already set above rather than
                    ' replacing it.
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & obj_Einstellungen.GetValue("Integer", New String() {"Mind_VA_2A"}) & "% vom GG) nicht erreicht!"
                Else 'muss weiß Zahl mit Hintergrund sein
                    ' Reached when the minimum is undershot but the front maximum is exceeded.
                    ' Labels turn black only if the axle is within its limit, so an exceedance
                    ' keeps its red.
                    Label69.ForeColor = Color.Black
                    If GW_DiffVA >= 0 Then
                        Label57.ForeColor = Color.Black
                        Label35.ForeColor = Color.Black
                    End If
                End If
            End If
        Else
            ' With the minimum check off, the range label falls back to the maximum alone.
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & CStr(zulVA) & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        '*************************
        'check Hinterachslast:
        '*************************
        If Not CBool(obj_Einstellungen.GetValue("Boolean", New String() {"Check_HA_2A"})) Then
            ' A negative rear percentage, from a negative rear sum, is treated as a violation just
            ' like exceeding HA_2A.
            If AchsProzentHA > CDbl(obj_Einstellungen.GetValue("Integer", New String() {"HA_2A"})) OrElse AchsProzentHA < 0 Then
                LabelHA.ForeColor = Color.Red
                'setzt Icon vor Textfeld:
                'Setzt Icon in errorProvider, Ausrichtung rechts, Iconabstand zu Text 0, Fehlermeldung:
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ' The message is chosen against Achslasten_2A, a different setting from the HA_2A
                ' that triggers the warning. Anything not above it is reported as too low.
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                'Fehlermeldung ob z.B. Achslast zu groß oder Hinterachslast zu niedrig:
                If AchsProzentHA > CDbl(obj_Einstellungen.GetValue("Integer", New String() {"Achslasten_2A"})) Then
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu groß!")
                Else
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu niedrig!")
                End If

            Else 'muss weiß Zahl mit Hintergrund sein
                Label58.ForeColor = Color.Black
                Label53.ForeColor = Color.Black
            End If
        Else
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
        End If

        '#########################
        'check Überhang Ausbreitung:
        '#########################
        If Not CBool(obj_Einstellungen.GetValue("Boolean", New String() {"Check_Ueberhang_2A"})) Then
            ' Compares the whole-number overhang percentage; this check only sets the warning and
            ' resets no colours.
            If Kran_Ueberhang_Prozent > CDbl(obj_Einstellungen.GetValue("Integer", New String() {"Ueberhang_2A"})) Then
                LabelZeichnungUeberhang.ForeColor = Color.Red
                'setzt Icon vor Textfeld:
                'Setzt Icon in errorProvider, Ausrichtung rechts, Iconabstand zu Text 0, Fehlermeldung:
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        '*************************
        'check Gesamtgewicht:
        '*************************
        If Not CBool(obj_Einstellungen.GetValue("Boolean", New String() {"Check_GG_2A"})) Then
            ' Compares the total percentage with GG_2A; within the limit, the total labels are set
            ' black again.
            If GGProzent > CDbl(obj_Einstellungen.GetValue("Integer", New String() {"GG_2A"})) Then
                LabelGG.ForeColor = Color.Red
                'setzt Icon vor Textfeld:
                'Setzt Icon in errorProvider, Ausrichtung rechts, Iconabstand zu Text 0, Fehlermeldung:
                ErrTxtIconsGG.SetIconAlignment(Label120, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsGG.SetIconPadding(Label120, 0)
                ErrTxtIconsGG.SetError(Label120, "Gesamtgewicht zu groß!")
            Else 'muss weiß Zahl mit Hintergrund sein
                Label64.ForeColor = Color.Black
                Label65.ForeColor = Color.Black
            End If
        Else
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
        End If


        '******************************
        '* Ausgabe Zulässiges Gewicht *
        '******************************
        Label68.Text = "(max. " & CStr(zulHA) & " kg)"
        ' The front range label is set in the minimum-check block; rear and total ranges are set
        ' here unconditionally.
        Label117.Text = "(max. " & CStr(zulGG) & " kg)"

        'Größen für die Zeichnung ausgeben
        LabelZeichnungLaenge.Text = "AL = " & CStr(AufbauLaenge)
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(Ueberhang)
        LabelZeichnungWB.Text = "WB = " & CStr(AufbauWB)
        LabelZeichnungX1.Text = "X1 = " & CStr(AufbauX1)
        LabelZeichnungX2.Text = "X2 = " & CStr(AufbauX2)
        LabelZeichnungZ.Text = "Z = " & CStr(AufbauZ)
        LabelZeichnungY.Text = "Y = " & CStr(Kran_Breite)
        ' A is shown as typed, not as the parsed integer.
        LabelZeichnungA.Text = "A = " & TextKran_A.Text
        Label118.Text = "(X1 = " & CStr(AufbauX1) & " mm"
        Label128.Text = "X2 = " & CStr(AufbauX2) & " mm)"

        ' Marks a completed calculation; L0 sets it back to FALSE.
        TextCheckedBerechnung.Text = "TRUE"
        ' EventArgs subclasses print their type name, so the save checkbox is ticked only when the
        ' click arrived with MouseEventArgs. Plain EventArgs, as from a call in code, leaves it
        ' unchanged.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If


        ' Keeps a successful run from falling through into the error handler.
        Exit Sub
L0:
        ' Clears any partial results written before the error, so no half-computed values stay
        ' visible.
        Call ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
    End Sub


    ''' <summary>
    ''' Returns True when any required field is missing. The caller then aborts without computing.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        Dim MsgTextFehlenWerte As String
        Dim MsgboxFehlendeWerte As Boolean

        ' All fields are checked and listed in one message instead of stopping at the first gap.
        MsgboxFehlendeWerte = False
        MsgTextFehlenWerte = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse skips CDbl on empty text. The limits, empty weights, body length and wheelbase
        ' must also be non-zero, since several serve as divisors, while body weight, crane weight,
        ' Z, Y and A only must not be empty.
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "zul. Achslast Hinterachse" & vbCr
            TextZulHA.Focus()
        End If
        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If
        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "Fahrgestell leer Hinterachse" & vbCr
            TextLeerHA.Focus()
        End If
        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        ' Zero is allowed here, so a vehicle without body weight still computes.
        If TextAufbauGew.Text = "" Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If
        If TextKranGewicht.Text = "" Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If
        If TextAufbauLaenge.Text = "" OrElse CDbl(TextAufbauLaenge.Text) = 0 Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If
        If TextAufbauZ.Text = "" Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "Z - Mitte VA bis Aufbaubeginn" & vbCr
            TextAufbauZ.Focus()
        End If
        If TextKran_Y.Text = "" Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "Y - Breite des Krans" & vbCr
            TextKran_Y.Focus()
        End If
        If TextKran_A.Text = "" Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "A - Schwerpunkt des Krans" & vbCr
            TextKran_A.Focus()
        End If
        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            MsgboxFehlendeWerte = True
            MsgTextFehlenWerte = MsgTextFehlenWerte & "WB - Radstand" & vbCr
            TextAufbauWB.Focus()
        End If

        ' Each missing field took focus in turn, so the last one in check order, the wheelbase,
        ' ends up focused.
        If MsgboxFehlendeWerte Then
            MessageBox.Show(MsgTextFehlenWerte, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return MsgboxFehlendeWerte
    End Function

End Class
