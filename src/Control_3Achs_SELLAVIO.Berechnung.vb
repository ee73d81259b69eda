' Computes, on a button click, the axle loads of a vehicle with one front and two rear axle
' permits that carries a body, up to three extra items and a SELLAVIO unit, and shows them against
' the permitted limits. The handler reads the vehicle and body data from text boxes and splits
' each weight between front and rear by the lever rule over the theoretical wheelbase WBT. It then
' writes totals, reserves, percentages and overhang into result labels. Limit checks read
' thresholds from settings.dat, creating a default file if none exists, and mark breaches with red
' text and ErrorProvider icons. ClearErgebnis, EsFehlenNochDaten and AlleDatenPlausibel run first
' and gate the calculation, while any runtime error jumps to Fehler.
Partial Public Class Control_3Achs_SELLAVIO
    Inherits UserControl

    Private Sub ButtonStartCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        ' A failing CInt or CDbl on a blank or non-numeric box, or an overflow, jumps to Fehler;
        ' there is no Resume, so the handler ends there.
        On Error GoTo Fehler

        Dim Zul_Vorderachslast As Integer
        Dim Zul_Hinterachslast As Integer
        Dim Zul_Gesamtgewicht As Integer

        Dim NeueVorderAchsLast As Integer
        Dim NeueHinterAchsLast As Integer
        Dim NeuesGesamtGewicht As Integer

        Dim DiffVorderAchslast As Integer
        Dim DiffHinterAchslast As Integer
        Dim DiffGesamtgewicht As Integer

        Dim AL As Integer
        Dim WBT As Integer
        Dim Y As Integer 'SELLAVIO-Überhang Y
        Dim X1 As Integer
        Dim X2 As Integer
        Dim Z As Integer ' Abstand WBT zu Laengstraeger

        Dim FahrerGewichtVA As Integer
        Dim FahrerGewichtHA As Integer
        Dim Besch1GewichtVA As Integer
        Dim Besch1GewichtHA As Integer
        Dim Besch2GewichtVA As Integer
        Dim Besch2GewichtHA As Integer
        Dim SELLAVIOGewichtVA As Integer
        Dim SELLAVIOGewichtHA As Integer
        Dim AufbauGewichtVA As Integer
        Dim AufbauGewichtHA As Integer


        Dim LeergewichtSumme As Integer
        Dim LeergewichtVA As Integer
        Dim LeergewichtHA As Integer
        Dim Ueberhang As Integer
        Dim ProzUeberhang As Integer


        Dim MindVAProzent As Integer
        Dim MindVAThreshold As Integer
        Dim Prozentueller_Anteil_Mind_VA As Double
        Dim AufbauGewichtX1 As Integer
        Dim AufbauGewichtX2 As Integer

        Dim Prozentueller_Anteil_VA As Double
        Dim Prozentueller_Anteil_HA As Double
        Dim Prozentueller_Anteil_GG As Double

        Static BoldFont As Font
        Dim AufbauGewicht As Integer
        Dim tempstr_path_and_filename As String
        Dim SettingsDiag_When_Needed As EinstellungenDialog
        Dim FahrerGewichtGG As Integer
        Dim Besch1GewichtGG As Integer
        Dim Besch2GewichtGG As Integer
        Dim SELLAVIOGewichtGG As Integer

        ' The error texts of Label51, Label52, Label120 and Label63 are emptied first, since the
        ' checks below only ever set them.
        ErrTxtIconsVA.SetError(Me.Label51, "")
        ErrTxtIconsHA.SetError(Me.Label52, "")
        ErrTxtIconsGG.SetError(Me.Label120, "")
        ErrTxtIconsUeberhang.SetError(Me.Label63, "")


        Call ClearErgebnis()
        ' When either gate fails the calculation stops silently; only the error path below shows a
        ' message.
        If EsFehlenNochDaten() = True Then Exit Sub

        If AlleDatenPlausibel() = False Then
            Exit Sub
        End If

        ' The permitted rear load is the sum of the two rear-axle fields, so every rear check
        ' treats both axles as one group.
        Zul_Hinterachslast = CInt(TextZulHA.Text) + CInt(TextZulHA2.Text)
        Zul_Vorderachslast = CInt(TextZulVA.Text)
        Zul_Gesamtgewicht = CInt(TextZulGG.Text)
        LeergewichtVA = CInt(TextLeerVA.Text)
        LeergewichtHA = CInt(TextLeerHA.Text)
        LeergewichtSumme = CInt(TextLeerGG.Text)
        AufbauGewicht = CInt(TextAufbauGew.Text)
        AL = CInt(TextAufbauLaenge.Text)
        WBT = CInt(TextTheoRadstand.Text)
        Y = CInt(TextSELLAVIO_Y.Text)
        ' With no body length the body position is zeroed and written back to TextAufbauZ, so the
        ' body gets no lever arm and the SELLAVIO position below also uses Z = 0.
        If AL = 0 Then
            TextAufbauZ.Text = CStr(0)
            Z = 0
            X2 = 0
            X1 = 0
        Else
            Z = CInt(TextAufbauZ.Text)
            ' X2 runs from the body centre (Z plus half the length) to the rear axle, and X1 is
            ' the rest of WBT; e.g. WBT 4000, AL 3000, Z 500 gives X2 = 4000 - (1500 + 500) = 2000
            ' and X1 = 2000. AL / 2 is floating point, so for an odd AL, CInt rounds the .5 to the
            ' even neighbour.
            X2 = CInt(WBT - (AL / 2 + Z))
            X1 = WBT - X2
        End If

        Call ZusaetzlicheGewichteAbfragen()

        ' Static keeps one bold font per control instance across clicks, built from Label66's font
        ' on the first run and reused for every result label.
        If BoldFont Is Nothing Then BoldFont = New Font(Label66.Font, System.Drawing.FontStyle.Bold)

        ' Each extra weight is split by the lever rule, with X1 measured from the front axle:
        ' front share = weight × X2 / WBT, rear share = weight × X1 / WBT. E.g. 75 kg at X1 = 500
        ' on WBT 4000 gives X2 = 3500, front CInt(65.625) = 66, rear CInt(9.375) = 9. Each share
        ' is rounded separately, so front plus rear can differ by 1 kg from the weight counted in
        ' the total. A zero or negative weight contributes nothing and shows dashes.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            Dim tempint_FahrerGewicht As Integer
            Dim tempint_FahrerX1 As Integer
            Dim tempint_FahrerX2 As Integer
            tempint_FahrerGewicht = CInt(TextFahrerGewicht.Text)
            tempint_FahrerX1 = CInt(TextFahrerX1.Text)
            tempint_FahrerX2 = WBT - tempint_FahrerX1
            FahrerGewichtVA = CInt(tempint_FahrerGewicht * tempint_FahrerX2 / WBT) ' Anteil des Gewichts, der der VA zugeordnet wird
            FahrerGewichtHA = CInt(tempint_FahrerGewicht * tempint_FahrerX1 / WBT)
            Label83.Text = FahrerGewichtVA
            Label81.Text = FahrerGewichtHA
            Label113.Text = tempint_FahrerGewicht
            FahrerGewichtGG = tempint_FahrerGewicht
            Label127.Text = "(X1 = " & tempint_FahrerX1 & " mm"
            Label132.Text = "X2 = " & tempint_FahrerX2 & " mm)"
        Else
            FahrerGewichtVA = 0
            FahrerGewichtHA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            FahrerGewichtGG = 0
            Label127.Text = ""
            Label132.Text = ""
        End If


        ' Same split as the driver block, for the first described item and its own X1 box.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            Dim tempint_Besch1Gewicht As Integer
            Dim tempint_Besch1X1 As Integer
            Dim tempint_Besch1X2 As Integer
            tempint_Besch1Gewicht = CInt(TextBeschreibungGew1.Text)
            tempint_Besch1X1 = CInt(TextBeschreibung1X1.Text)
            tempint_Besch1X2 = WBT - tempint_Besch1X1
            Besch1GewichtVA = CInt(tempint_Besch1Gewicht * tempint_Besch1X2 / WBT)
            Besch1GewichtHA = CInt(tempint_Besch1Gewicht * tempint_Besch1X1 / WBT)
            Label88.Text = Besch1GewichtVA
            Label86.Text = Besch1GewichtHA
            Label111.Text = tempint_Besch1Gewicht
            Besch1GewichtGG = tempint_Besch1Gewicht
            Label126.Text = "(X1 = " & tempint_Besch1X1 & " mm"
            Label131.Text = "X2 = " & tempint_Besch1X2 & " mm)"
        Else
            Besch1GewichtVA = 0
            Besch1GewichtHA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            Besch1GewichtGG = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        ' Same split again for the second described item.
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            Dim tempint_Besch2Gewicht As Integer
            Dim tempint_Besch2X1 As Integer
            Dim tempint_Besch2X2 As Integer
            tempint_Besch2Gewicht = CInt(TextBeschreibungGew2.Text)
            tempint_Besch2X1 = CInt(TextBeschreibung2X1.Text)
            tempint_Besch2X2 = WBT - tempint_Besch2X1
            Besch2GewichtVA = CInt(tempint_Besch2Gewicht * tempint_Besch2X2 / WBT)
            Besch2GewichtHA = CInt(tempint_Besch2Gewicht * tempint_Besch2X1 / WBT)
            Label93.Text = Besch2GewichtVA
            Label91.Text = Besch2GewichtHA
            Label109.Text = tempint_Besch2Gewicht
            Besch2GewichtGG = tempint_Besch2Gewicht
            Label125.Text = "(X1 = " & tempint_Besch2X1 & " mm"
            Label130.Text = "X2 = " & tempint_Besch2X2 & " mm)"
        Else
            Besch2GewichtVA = 0
            Besch2GewichtHA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            Besch2GewichtGG = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        If CDbl(TextSELLAVIOGewicht.Text) > 0 Then
            Dim tempint_SELLAVIOGewicht As Integer
            Dim tempint_LBWX1 As Integer
            Dim tempint_LBWX2 As Integer
            tempint_SELLAVIOGewicht = CInt(TextSELLAVIOGewicht.Text)
            ' The SELLAVIO position is derived, not entered: its distance from the front axle is Z
            ' + AL - A. Past the rear axle X2 turns negative and the unit lifts load off the
            ' front; e.g. Z 500, AL 4200, A 300, WBT 4000 gives X1 = 4400 and X2 = -400, so 500 kg
            ' splits into -50 kg front and 550 kg rear.
            tempint_LBWX1 = CInt(Z + AL - CDbl(TextSELLAVIO_A.Text))
            tempint_LBWX2 = WBT - tempint_LBWX1
            SELLAVIOGewichtVA = CInt(tempint_SELLAVIOGewicht * tempint_LBWX2 / WBT)
            SELLAVIOGewichtHA = CInt(tempint_SELLAVIOGewicht * tempint_LBWX1 / WBT)
            Label98.Text = SELLAVIOGewichtVA
            Label96.Text = SELLAVIOGewichtHA
            Label77.Text = tempint_SELLAVIOGewicht
            SELLAVIOGewichtGG = tempint_SELLAVIOGewicht
            Label124.Text = "(X1 = " & tempint_LBWX1 & " mm"
            Label129.Text = "X2 = " & tempint_LBWX2 & " mm)"
        Else
            SELLAVIOGewichtVA = 0
            SELLAVIOGewichtHA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            SELLAVIOGewichtGG = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ' The axle empty weights are folded in here, so AufbauGewichtVA/HA are not the body shares
        ' alone; the body-only shares are recomputed for display further down.
        AufbauGewichtVA = CInt(AufbauGewicht * X2 / WBT + LeergewichtVA)
        AufbauGewichtHA = CInt(AufbauGewicht * X1 / WBT + LeergewichtHA)
        LabelVA.Font = BoldFont
        LabelHA.Font = BoldFont
        LabelGG.Font = BoldFont

        NeueVorderAchsLast = AufbauGewichtVA + FahrerGewichtVA + Besch1GewichtVA + Besch2GewichtVA + SELLAVIOGewichtVA
        NeueHinterAchsLast = AufbauGewichtHA + FahrerGewichtHA + Besch1GewichtHA + Besch2GewichtHA + SELLAVIOGewichtHA
        ' The gross weight uses the entered empty total from TextLeerGG and the full item weights,
        ' not the rounded axle shares, so it need not equal front plus rear.
        NeuesGesamtGewicht = LeergewichtSumme + FahrerGewichtGG + Besch1GewichtGG + Besch2GewichtGG + SELLAVIOGewichtGG + AufbauGewicht
        LabelVA.Text = CStr(NeueVorderAchsLast)
        LabelHA.Text = CStr(NeueHinterAchsLast)
        LabelGG.Text = CStr(NeuesGesamtGewicht)

        ' A positive difference is reserve and a negative one is overload; the labels show only
        ' the magnitude, and the sign drives the text and colour.
        DiffVorderAchslast = Zul_Vorderachslast - NeueVorderAchsLast
        DiffHinterAchslast = Zul_Hinterachslast - NeueHinterAchsLast
        DiffGesamtgewicht = Zul_Gesamtgewicht - NeuesGesamtGewicht

        Label57.Text = CStr(Math.Abs(DiffVorderAchslast))
        Label58.Text = CStr(Math.Abs(DiffHinterAchslast))
        Label64.Text = CStr(Math.Abs(DiffGesamtgewicht))
        ' These colours are provisional: the settings branches further down can set Label64/65,
        ' Label57/35 and Label58/53 back to black.
        If DiffGesamtgewicht > 0 Then
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
            Label65.Text = "kg Reserve"
        ElseIf DiffGesamtgewicht < 0 Then
            Label64.ForeColor = System.Drawing.Color.Red
            Label65.ForeColor = System.Drawing.Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf DiffGesamtgewicht = 0 Then
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        If DiffVorderAchslast > 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
            Label35.Text = "kg Reserve"
        ElseIf DiffVorderAchslast < 0 Then
            Label57.ForeColor = System.Drawing.Color.Red
            Label35.ForeColor = System.Drawing.Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf DiffVorderAchslast = 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        If DiffHinterAchslast > 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
            Label53.Text = "kg Reserve"
        ElseIf DiffHinterAchslast < 0 Then
            Label58.ForeColor = System.Drawing.Color.Red
            Label53.ForeColor = System.Drawing.Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf DiffHinterAchslast = 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        ' Each load is taken as a percentage of its permitted value, rounded to one decimal; e.g.
        ' 2150 of 2000 kg gives 107.5. The product × 100 is computed in Integer before the
        ' division, so an overflow there ends in the error handler.
        Prozentueller_Anteil_VA = Math.Round(NeueVorderAchsLast * 100 / Zul_Vorderachslast, 1)
        Prozentueller_Anteil_HA = Math.Round(NeueHinterAchsLast * 100 / Zul_Hinterachslast, 1)
        Prozentueller_Anteil_GG = Math.Round(NeuesGesamtGewicht * 100 / Zul_Gesamtgewicht, 1)

        LabelProzVA.Font = BoldFont
        LabelProzHA.Font = BoldFont
        Label119.Font = BoldFont

        LabelProzVA.Text = CStr(Prozentueller_Anteil_VA)
        LabelProzHA.Text = CStr(Prozentueller_Anteil_HA)
        Label119.Text = CStr(Prozentueller_Anteil_GG)

        ' The overhang is how far the body end plus the SELLAVIO overhang Y reaches behind the
        ' rear axle, and its percentage is relative to WBT; e.g. Z 500, AL 4200, Y 300, WBT 4000
        ' gives 1000 mm and 25 %.
        Ueberhang = Z + AL + Y - WBT
        ProzUeberhang = CInt(Ueberhang * 100 / WBT)

        LabelProzUeberhang.Font = BoldFont
        LabelProzUeberhang.Text = CStr(ProzUeberhang)

        Label78.Text = CStr(LeergewichtVA)
        Label74.Text = CStr(LeergewichtHA)
        ' LeergewichtSumme is overwritten only after the gross weight was computed, so the
        ' displayed empty total is front plus rear, while the gross weight used TextLeerGG.
        LeergewichtSumme = LeergewichtVA + LeergewichtHA
        Label115.Text = CStr(LeergewichtSumme)

        ' These are the body-only shares without empty weight; because each is rounded on its own,
        ' their sum can differ from AufbauGewicht.
        AufbauGewichtX2 = CInt(AufbauGewicht * X2 / WBT)
        AufbauGewichtX1 = CInt(AufbauGewicht * X1 / WBT)
        Label103.Text = CStr(AufbauGewichtX2)
        Label101.Text = CStr(AufbauGewichtX1)
        Label73.Text = CStr(AufbauGewichtX2 + AufbauGewichtX1)


        ' Die Label zu Eingabefeldern mehrerer Formulare geben den (ganzen) Namen der entsprechenden Eingabefelder wieder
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
        If TextSELLAVIO.Text = "" Then
            Label100.Text = "Ladebordwand:"
        Else
            Label100.Text = TextSELLAVIO.Text & ":"
        End If


        Dim EinstellungsListe As New cls_PropertyBag(Of String, String)
        'Einstellungen laden
        tempstr_path_and_filename = AppDomain.CurrentDomain.BaseDirectory
        tempstr_path_and_filename = tempstr_path_and_filename & "settings.dat"
        If IO.File.Exists(tempstr_path_and_filename) = False Then  ' Wenn es keine Einstellungsdatei gibt
            SettingsDiag_When_Needed = New EinstellungenDialog
            SettingsDiag_When_Needed.ErzeugeStandardEinstellungsFile(tempstr_path_and_filename) ' Lege sie hiermit an
            SettingsDiag_When_Needed.Dispose()
        End If
        EinstellungsListe.ReadContentsFromFile(tempstr_path_and_filename)


        ' Each Check_* flag turns its test off when True: a limit is applied only while its flag
        ' reads False, and the off branch resets the reserve colours to black.
        If EinstellungsListe.GetValue("Boolean", "Check_VA_3A") = False Then
            ' Above VA_3A the total label turns red and Label51 gets the icon, while
            ' Label57/Label35 keep the colours from the difference check; within the limit they go
            ' black.
            If Prozentueller_Anteil_VA > EinstellungsListe.GetValue("Integer", "VA_3A") Then
                LabelVA.ForeColor = System.Drawing.Color.Red
                ErrTxtIconsVA.SetIconAlignment(Me.Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Me.Label51, 0)
                ErrTxtIconsVA.SetError(Me.Label51, "Vorderachslast zu groß!")
            Else
                Label57.ForeColor = System.Drawing.Color.Black
                Label35.ForeColor = System.Drawing.Color.Black
            End If
        Else
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
        End If

        If EinstellungsListe.GetValue("Boolean", "Check_Mind_VA_3A") = False Then
            ' The minimum front load is a percentage of the new gross weight; e.g. 25 % of 7000 kg
            ' is 1750 kg. The hint shows it beside the maximum only while it is below the
            ' permitted front load.
            MindVAProzent = CInt(EinstellungsListe.GetValue("Integer", "Mind_VA_3A"))
            MindVAThreshold = CInt(MindVAProzent * NeuesGesamtGewicht / 100)
            If MindVAThreshold < Zul_Vorderachslast Then
                Label69.Text = "(mind. " & CStr(MindVAThreshold) & " kg | max. " & CStr(Zul_Vorderachslast) & " kg)"
            Else
                Label69.Text = "(max. " & CStr(Zul_Vorderachslast) & " kg)"
            End If
            ' This percentage is the front load's share of the new gross weight, not of the
            ' permitted load; e.g. 1600 of 7000 kg is 22.9 %, which is below 25 % and raises the
            ' warning.
            Prozentueller_Anteil_Mind_VA = Math.Round(NeueVorderAchsLast * 100 / NeuesGesamtGewicht, 1)
            If Prozentueller_Anteil_Mind_VA < EinstellungsListe.GetValue("Integer", "Mind_VA_3A") Then
                ' The minimum-load warning appears only while the front-axle percentage is
                ' strictly below VA_3A. At or above VA_3A the Else branch keeps the overload colours.
                If Prozentueller_Anteil_VA < EinstellungsListe.GetValue("Integer", "VA_3A") Then
                    ErrTxtIconsVA.SetIconAlignment(Me.Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Me.Label57, -15)
                    ErrTxtIconsVA.SetError(Me.Label57, "Mindest-Vorderachslast unterschritten! (" & Prozentueller_Anteil_Mind_VA & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & EinstellungsListe.GetValue("Integer", "Mind_VA_3A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = System.Drawing.Color.Red
                    Label35.ForeColor = System.Drawing.Color.Red
                    ' The warning is appended to the reserve or overload text from the difference
                    ' check instead of replacing it.
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & EinstellungsListe.GetValue("Integer", "Mind_VA_3A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = System.Drawing.Color.Black
                End If
            End If
        Else
            ' With the minimum check off, the hint shows only the maximum, and the front reserve
            ' colours go black even if the difference check had made them red.
            Label69.ForeColor = System.Drawing.Color.Black
            Label69.Text = "(max. " & CStr(Zul_Vorderachslast) & " kg)"
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
        End If

        If EinstellungsListe.GetValue("Boolean", "Check_HA_3A") = False Then
            ' A negative rear percentage is flagged as a breach just like one above HA_3A.
            If Prozentueller_Anteil_HA > EinstellungsListe.GetValue("Integer", "HA_3A") OrElse Prozentueller_Anteil_HA < 0 Then
                LabelHA.ForeColor = System.Drawing.Color.Red
                ErrTxtIconsHA.SetIconAlignment(Me.Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Me.Label52, 0)
                ' The wording is chosen against Achslasten_3A, a key separate from the HA_3A used
                ' in the breach test; at or below it the text reads "too low".
                If Prozentueller_Anteil_HA > EinstellungsListe.GetValue("Integer", "Achslasten_3A") Then
                    ErrTxtIconsHA.SetError(Me.Label52, "Hinterachslast zu groß!")
                Else
                    ErrTxtIconsHA.SetError(Me.Label52, "Hinterachslast zu niedrig!")
                End If
            Else
                Label58.ForeColor = System.Drawing.Color.Black
                Label53.ForeColor = System.Drawing.Color.Black
            End If
        Else
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
        End If

        If EinstellungsListe.GetValue("Boolean", "Check_Ueberhang_3A") = False Then
            ' Only the breach path exists here; this handler has no branch that resets
            ' LabelZeichnungUeberhang's colour.
            If ProzUeberhang > EinstellungsListe.GetValue("Integer", "Ueberhang_3A") Then
                LabelZeichnungUeberhang.ForeColor = System.Drawing.Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Me.Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Me.Label63, 0)
                ErrTxtIconsUeberhang.SetError(Me.Label63, "Überhang zu gross!")
            End If
        End If

        ' Gross weight follows the same pattern against GG_3A, and within the limit Label64/65 go
        ' black.
        If EinstellungsListe.GetValue("Boolean", "Check_GG_3A") = False Then
            If Prozentueller_Anteil_GG > EinstellungsListe.GetValue("Integer", "GG_3A") Then
                LabelGG.ForeColor = System.Drawing.Color.Red
                ErrTxtIconsGG.SetIconAlignment(Me.Label120, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsGG.SetIconPadding(Me.Label120, 0)
                ErrTxtIconsGG.SetError(Me.Label120, "Gesamtgewicht zu groß!")
            Else
                Label64.ForeColor = System.Drawing.Color.Black
                Label65.ForeColor = System.Drawing.Color.Black
            End If
        Else
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
        End If

        ' The rear and gross hints show only the maximum; the front hint was already written by
        ' the minimum-load branch.
        Label68.Text = "(max. " & CStr(Zul_Hinterachslast) & " kg)"
        Label117.Text = "(max. " & CStr(Zul_Gesamtgewicht) & " kg)"

        LabelZeichnungLaenge.Text = "AL = " & CStr(AL)
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(Ueberhang)
        ' WB1, WB2, WBT and A are copied as raw text, while the other drawing labels show
        ' converted or derived numbers.
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungY.Text = "Y = " & CStr(Y)
        LabelZeichnungA.Text = "A = " & TextSELLAVIO_A.Text
        LabelZeichnungX1.Text = "X1 = " & CStr(X1)
        LabelZeichnungX2.Text = "X2 = " & CStr(X2)
        LabelZeichnungZ.Text = "Z = " & CStr(Z)
        Label118.Text = "(X1 = " & CStr(X1) & " mm"
        Label128.Text = "X2 = " & CStr(X2) & " mm)"

        ' TRUE marks a completed calculation; the error path sets FALSE.
        Me.TextCheckedBerechnung.Text = "TRUE"
        ' Only a real mouse click passes MouseEventArgs, whose ToString gives its full type name.
        ' Triggers such as PerformClick or the keyboard pass plain EventArgs and leave
        ' CheckBoxSpeichern untouched.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString()) = 0 Then
            Me.CheckBoxSpeichern.Checked = True
        End If

        ' The handler leaves before the label, so the success path never runs the error handler.
        Exit Sub

        ' Fehlerbehandlung
Fehler:
        ' The error path runs ClearErgebnis, shows a message and sets TextCheckedBerechnung to
        ' FALSE, unlike the silent exits of the gate checks.
        Call ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.TextCheckedBerechnung.Text = "FALSE"
    End Sub


End Class
