' Computes the axle loads of a three-axle vehicle when the calculate button is pressed, and writes
' the results into the control's labels and error icons. The click handler first clears old
' results. It stops early when EsFehlenNochDaten reports empty fields or AlleDatenPlausibel fails.
' It then reads the text boxes as whole numbers, splits the body, driver and three extra weights
' between the front axle and one theoretical rear axle by the lever rule, and compares the sums
' with the permitted loads. Limits for the percentage and overhang checks come from settings.dat
' in the application folder, which is first written with defaults when absent. Run-time errors
' during the run, including those from EsFehlenNochDaten's number conversions, land in the
' ungueltig handler, which clears the results and marks the calculation invalid.
Partial Public Class Control_3Achs_Normal
    Inherits System.Windows.Forms.UserControl

    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        ' Any later run-time error jumps to ungueltig below, such as text that CInt or CDbl cannot
        ' convert or an Integer overflow. Errors left unhandled in the called helpers end up there
        ' as well.
        On Error GoTo ungueltig


        ' An empty string removes any error icon left on these labels by a previous run, so only
        ' the checks further down can show one.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ClearErgebnis()

        ' Both guards leave without writing TextCheckedBerechnung. When data is missing,
        ' EsFehlenNochDaten has already shown its own message box.
        If EsFehlenNochDaten() Then Exit Sub
        If AlleDatenPlausibel() = False Then Exit Sub

        Dim aufbauX2 As Integer
        Dim aufbauX1 As Integer

        Dim zulHA As Integer
        Dim zulHA2 As Integer
        Dim zulHAgesamt As Integer
        Dim zulVA As Integer
        Dim zulGG As Integer

        Dim leerVA As Integer
        Dim leerHA As Integer
        Dim leerGG As Integer
        Dim leergewichtGesamt As Integer

        Dim aufbauGew As Integer
        Dim aufbauLaenge As Integer
        Dim aufbauZ As Integer

        Dim radstand As Integer

        zulHA = CInt(TextZulHA.Text)
        zulHA2 = CInt(TextZulHA2.Text)
        zulVA = CInt(TextZulVA.Text)
        ' The permitted rear load is the sum of both rear axles, because the loads below are split
        ' only between the front axle and one theoretical rear axle at radstand.
        zulHAgesamt = zulHA + zulHA2
        zulGG = CInt(TextZulGG.Text)
        leerVA = CInt(TextLeerVA.Text)
        leerHA = CInt(TextLeerHA.Text)
        leerGG = CInt(TextLeerGG.Text)
        ' leergewichtGesamt holds the entered empty chassis weight (leerGG) until the total is
        ' summed below. It is only overwritten with leerVA + leerHA further down, after the total
        ' has used it, so keep that order.
        leergewichtGesamt = leerGG
        aufbauGew = CInt(TextAufbauGew.Text)
        aufbauLaenge = CInt(TextAufbauLaenge.Text)
        radstand = CInt(TextTheoRadstand.Text)

        ' EsFehlenNochDaten accepts a zero body length only when no body weight above zero is
        ' given. The zero lever arms here therefore give the body no share on either axle, and the
        ' Z text box is reset to 0.
        If aufbauLaenge = 0 Then
            TextAufbauZ.Text = 0
            aufbauZ = 0
            aufbauX2 = 0
            aufbauX1 = 0
        Else
            'Berechnung des Abstands von der VA bzw. x1 zur 1.HA bzw. x2
            aufbauZ = CInt(TextAufbauZ.Text)
            ' This is the lever arm from the body's centre of gravity to the theoretical rear
            ' axle. With radstand 4500, AL 6000 and Z 1000, the centre lies 4000 from the front
            ' axle, so aufbauX2 = 500 and aufbauX1 = 4000. CInt rounds a .5 half-length to
            ' even.
            aufbauX2 = CInt(radstand - (aufbauLaenge / 2 + aufbauZ))
            aufbauX1 = radstand - aufbauX2
        End If


        ZusaetzlicheGewichteAbfragen()

        ' Static keeps one bold font per control instance across clicks, instead of creating a new
        ' Font on every calculation.
        Static myBold As New Font(Label66.Font, FontStyle.Bold)

        'Drawing of Fahrer
        Dim fahrergewicht As Integer
        Dim fahrergewichtEingabe As Integer
        Dim fahrerweg As Integer
        Dim fahrerX2 As Integer
        Dim fahrergewichtHA As Integer
        Dim fahrergewichtVA As Integer

        ' CDbl of an empty weight field raises an error and leads to ungueltig. Only weights above
        ' zero are distributed; otherwise both shares count as zero, the labels show dashes and
        ' the X1 box is not read at all.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            fahrergewichtEingabe = CInt(TextFahrerGewicht.Text)
            fahrerweg = CInt(TextFahrerX1.Text)
            fahrerX2 = radstand - fahrerweg
            ' Lever rule: a load at X1 behind the front axle puts W*(radstand-X1)/radstand on the
            ' front axle and W*X1/radstand on the rear. An 80 kg driver at X1 = 500 with radstand
            ' 4500 gives 71 front and 9 rear. Each part is rounded on its own, so the two can sum
            ' one off the input. An X1 beyond radstand makes the front share negative.
            fahrergewichtVA = fahrergewichtEingabe * fahrerX2 / radstand
            fahrergewichtHA = fahrergewichtEingabe * fahrerweg / radstand
            Label83.Text = fahrergewichtVA
            Label81.Text = fahrergewichtHA
            Label113.Text = fahrergewichtEingabe
            fahrergewicht = fahrergewichtEingabe

            ' The X1/X2 pair is split across two labels, with the opening parenthesis in one and
            ' the closing one in the other.
            Label127.Text = "(X1 = " & CStr(fahrerweg) & " mm"
            Label132.Text = "X2 = " & CStr(fahrerX2) & " mm)"
        Else
            fahrergewichtVA = 0
            fahrergewichtHA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            fahrergewicht = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        'Drawing of Beschreibung 1
        Dim gewicht1 As Integer
        Dim gewicht1Eingabe As Integer
        Dim weg1 As Integer
        Dim X2_1 As Integer
        Dim gewicht1HA As Integer
        Dim gewicht1VA As Integer

        ' Same lever split as for the driver. With 500 kg at X1 = 3000 and radstand 4500, the
        ' front axle gets 500*1500/4500 = 166.7, stored as 167, and the rear axle gets 333.3,
        ' stored as 333.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            gewicht1Eingabe = CInt(TextBeschreibungGew1.Text)
            weg1 = CInt(TextBeschreibung1X1.Text)
            X2_1 = radstand - weg1
            gewicht1VA = gewicht1Eingabe * X2_1 / radstand
            gewicht1HA = gewicht1Eingabe * weg1 / radstand
            Label88.Text = gewicht1VA
            Label86.Text = gewicht1HA
            Label111.Text = gewicht1Eingabe
            gewicht1 = gewicht1Eingabe
            Label126.Text = "(X1 = " & CStr(weg1) & " mm"
            Label131.Text = "X2 = " & CStr(X2_1) & " mm)"
        Else
            gewicht1VA = 0
            gewicht1HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            gewicht1 = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        'Drawing of Beschreibung 2
        Dim gewicht2 As Integer
        Dim gewicht2Eingabe As Integer
        Dim weg2 As Integer
        Dim X2_2 As Integer
        Dim gewicht2HA As Integer
        Dim gewicht2VA As Integer

        ' Second extra weight, split the same way, with its results going to Label93, Label91 and
        ' Label109.
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            gewicht2Eingabe = CInt(TextBeschreibungGew2.Text)
            weg2 = CInt(TextBeschreibung2X1.Text)
            X2_2 = radstand - weg2
            gewicht2VA = gewicht2Eingabe * X2_2 / radstand
            gewicht2HA = gewicht2Eingabe * weg2 / radstand
            Label93.Text = gewicht2VA
            Label91.Text = gewicht2HA
            Label109.Text = gewicht2Eingabe
            gewicht2 = gewicht2Eingabe
            Label125.Text = "(X1 = " & CStr(weg2) & " mm"
            Label130.Text = "X2 = " & CStr(X2_2) & " mm)"
        Else
            gewicht2VA = 0
            gewicht2HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            gewicht2 = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        'Drawing of Beschreibung 3
        Dim gewicht3 As Integer
        Dim gewicht3Eingabe As Integer
        Dim weg3 As Integer
        Dim X2_3 As Integer
        Dim gewicht3HA As Integer
        Dim gewicht3VA As Integer

        ' Third extra weight. As in the other blocks, a weight of zero or below leaves X1 unread,
        ' so its text box may then be empty or invalid without raising an error.
        If CDbl(TextBeschreibungGew3.Text) > 0 Then
            gewicht3Eingabe = CInt(TextBeschreibungGew3.Text)
            weg3 = CInt(TextBeschreibung3X1.Text)
            X2_3 = radstand - weg3
            gewicht3VA = gewicht3Eingabe * X2_3 / radstand
            gewicht3HA = gewicht3Eingabe * weg3 / radstand
            Label98.Text = gewicht3VA
            Label96.Text = gewicht3HA
            Label77.Text = gewicht3Eingabe
            gewicht3 = gewicht3Eingabe
            Label124.Text = "(X1 = " & CStr(weg3) & " mm"
            Label129.Text = "X2 = " & CStr(X2_3) & " mm)"
        Else
            gewicht3VA = 0
            gewicht3HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            gewicht3 = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        'Berechnungen
        '/////////////
        'Verteilung von aufbauGew auf die Achsen
        Dim aufbauGewVA As Integer
        ' The body's front share is the body weight times the distance from its centre to the rear
        ' axle, divided by radstand, plus the empty front axle load. With body 2000, X2 500 and
        ' radstand 4500, this adds 222 to leerVA.
        aufbauGewVA = aufbauGew * aufbauX2 / radstand + leerVA

        Dim aufbauGewHA As Integer
        ' The rear share uses X1, the distance from the front axle: 2000*4000/4500 = 1777.8,
        ' stored as 1778, plus leerHA.
        aufbauGewHA = aufbauGew * aufbauX1 / radstand + leerHA

        LabelVA.Font = myBold
        LabelHA.Font = myBold
        LabelGG.Font = myBold

        'Summenberechnung
        Dim summevorderachs As Integer
        Dim summehinterachse As Integer
        Dim summegesamtgewicht As Integer
        ' The axle sums are built from the entered empty axle loads. The total below uses the
        ' separately entered empty weight leerGG, so the total need not equal the front sum plus
        ' the rear sum.
        summevorderachs = aufbauGewVA + fahrergewichtVA + gewicht1VA + gewicht2VA + gewicht3VA
        summehinterachse = aufbauGewHA + fahrergewichtHA + gewicht1HA + gewicht2HA + gewicht3HA
        summegesamtgewicht = leergewichtGesamt + fahrergewicht + gewicht1 + gewicht2 + gewicht3 + aufbauGew

        LabelVA.Text = summevorderachs
        LabelHA.Text = summehinterachse
        LabelGG.Text = summegesamtgewicht

        'Berechnung der Differenze (Zul gewicht - Berechnetes GW)
        Dim diff_VA As Integer
        Dim diff_HA As Integer
        Dim diff_GG As Integer
        ' Permitted minus computed: a positive value is reserve and a negative one is excess.
        diff_VA = zulVA - summevorderachs
        diff_HA = zulHAgesamt - summehinterachse
        diff_GG = zulGG - summegesamtgewicht

        ' Only the magnitude is shown. The branches below colour it red with an excess text when
        ' negative, and treat zero like a positive difference as reserve in black.
        Label57.Text = Math.Abs(diff_VA)
        Label58.Text = Math.Abs(diff_HA)
        Label64.Text = Math.Abs(diff_GG)

        'Endetext für GG ändern
        If diff_GG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf diff_GG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf diff_GG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        'Endetext für VA ändern
        If diff_VA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf diff_VA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf diff_VA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        'Endetext für HA ändern
        If diff_HA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf diff_HA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf diff_HA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        'Prozentuale Diff. ausrechnen
        Dim procvorderachs As Double
        Dim prochinterachse As Double
        Dim procgesamtgewicht As Double
        ' Each load is shown as a percentage of its permitted value with one decimal, so 5400 of
        ' 7100 gives 76.1. EsFehlenNochDaten rejects an empty or zero zulVA, zulHA and zulGG.
        procvorderachs = Math.Round((summevorderachs * 100) / zulVA, 1)
        prochinterachse = Math.Round((summehinterachse * 100) / zulHAgesamt, 1)
        procgesamtgewicht = Math.Round((summegesamtgewicht * 100) / zulGG, 1)

        LabelProzVA.Font = myBold
        LabelProzHA.Font = myBold
        Label119.Font = myBold

        LabelProzVA.Text = procvorderachs
        LabelProzHA.Text = prochinterachse
        Label119.Text = procgesamtgewicht

        'Überhangberechnung
        Dim uberhang As Integer
        ' The overhang is how far the body's rear end reaches behind the theoretical rear axle. Z
        ' 1000 plus AL 6000 minus radstand 4500 gives 2500. A body ending ahead of that axle gives
        ' a negative value.
        uberhang = aufbauZ + aufbauLaenge - radstand

        'Uberhangprozent
        Dim uberhangProz As Integer
        ' The percentage is stored as an Integer, so 2500*100/4500 = 55.6 becomes 56, and the
        ' overhang limit check further down compares that rounded value.
        uberhangProz = uberhang * 100 / radstand

        LabelProzUeberhang.Font = myBold
        LabelProzUeberhang.Text = uberhangProz

        'Reifenumfang & Porportion ausrechnen
        Dim aufbauAnteilVA As Integer
        Dim aufbauAnteilHA As Integer

        Label78.Text = leerVA
        Label74.Text = leerHA
        ' From here on, leergewichtGesamt is the sum of the empty axle loads and is used only for
        ' the breakdown label. The total weight above was already built from leerGG.
        leergewichtGesamt = leerVA + leerHA
        Label115.Text = leergewichtGesamt

        ' These are the body shares without the empty axle loads, using the same products as
        ' aufbauGewVA and aufbauGewHA. Label73 adds the two rounded shares, so it can differ from
        ' aufbauGew by one.
        aufbauAnteilVA = aufbauGew * aufbauX2 / radstand
        aufbauAnteilHA = aufbauGew * aufbauX1 / radstand
        Label103.Text = aufbauAnteilVA
        Label101.Text = aufbauAnteilHA
        Label73.Text = aufbauAnteilVA + aufbauAnteilHA

        'Gewichtsbeziichnung des Beschreibung 1 - Labels
        If TextFahrerBeschreibung.Text = "" Then
            ' An empty description falls back to a fixed default caption. Otherwise the user's
            ' text is shown with a colon added.
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = Me.TextFahrerBeschreibung.Text & ":"
        End If

        'Gewichtsbeziichnung des Beschreibung 2 - Labels
        If TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges 1:"
        Else
            Label90.Text = Me.TextBeschreibung1.Text & ":"
        End If

        'Gewichtsbeziichnung des Beschreibung 3 - Labels
        If TextBeschreibung2.Text = "" Then
            Label95.Text = "Sonstiges 2:"
        Else
            Label95.Text = Me.TextBeschreibung2.Text & ":"
        End If

        'Gewichtsbeziichnung des Beschreibung 4 - Labels
        If TextBeschreibung3.Text = "" Then
            Label100.Text = "Sonstiges 3:"
        Else
            Label100.Text = Me.TextBeschreibung3.Text & ":"
        End If

        'Einstellungen aus File einlesen
        Dim sreaderSettingsFile As New cls_PropertyBag(Of String, String)
        ' The settings file sits in the application's base folder. When it is missing,
        ' EinstellungenDialog writes a default file there first, so ReadContentsFromFile has
        ' something to read.
        Dim SettingsFilePath As String = AppDomain.CurrentDomain.BaseDirectory
        SettingsFilePath = SettingsFilePath & "settings.dat"

        If IO.File.Exists(SettingsFilePath) = False Then
            Dim dialEinst As New EinstellungenDialog
            dialEinst.ErzeugeStandardEinstellungsFile(SettingsFilePath)
            dialEinst.Dispose()

        End If

        ' Each check below runs only when its Boolean setting converts to False. The matching
        ' Integer setting, here VA_3A, is the percentage of the permitted load the computed load
        ' may reach.
        sreaderSettingsFile.ReadContentsFromFile(SettingsFilePath)

        'Prüfen ob Überprüfung VA auf Überschreitung
        If CBool(sreaderSettingsFile.GetValue("Boolean", New String() {"Check_VA_3A"})) = False Then
            If procvorderachs > CDbl(sreaderSettingsFile.GetValue("Integer", New String() {"VA_3A"})) Then
                'alles rot anzeigen und fehler
                LabelVA.ForeColor = Color.Red
                Me.ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
                Me.ErrTxtIconsVA.SetIconPadding(Label51, 0)
                Me.ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
            Else
                ' Without an exceedance, this resets the difference labels to black. That
                ' overrides the red set earlier when diff_VA is negative, so red stays only for a
                ' percentage above the limit.
                Label57.ForeColor = Color.Black
                Label35.ForeColor = Color.Black
            End If
        Else
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        'Prüfen ob Überprüfung VA auf Mindestlast
        If CBool(sreaderSettingsFile.GetValue("Boolean", New String() {"Check_Mind_VA_3A"})) = False Then

            ' The minimum front load is a percentage of the computed total: with Mind_VA_3A at 25
            ' and a total of 18000 kg, it is 4500 kg. It is shown next to the maximum only when it
            ' is below zulVA.
            Dim MindestVAInZahl As Integer = CInt(sreaderSettingsFile.GetValue("Integer", New String() {"Mind_VA_3A"}))
            Dim MindestVAinF As Integer
            MindestVAinF = MindestVAInZahl * summegesamtgewicht / 100
            If MindestVAinF < zulVA Then
                Label69.Text = "(mind. " & MindestVAinF & " kg | max. " & zulVA & " kg)"
            Else
                Label69.Text = "(max. " & zulVA & " kg)"
            End If
            Dim mindestvorderlast As Double

            'Prozent ausrechn. für die mindest. Vorderachslast
            mindestvorderlast = Math.Round((summevorderachs * 100) / summegesamtgewicht, 1)

            ' mindestvorderlast is the front sum as a share of the computed total, with one
            ' decimal, so 5400 of 18000 gives 30.0. It is compared with the Mind_VA_3A percentage.
            If mindestvorderlast < CDbl(sreaderSettingsFile.GetValue("Integer", New String() {"Mind_VA_3A"})) Then
                ' The minimum warning appears only while procvorderachs is below the VA_3A limit.
                ' At or above that limit, Label69 just turns black.
                If procvorderachs < CDbl(sreaderSettingsFile.GetValue("Integer", New String() {"VA_3A"})) Then
                    'alles rot anzeigen und fehler
                    Me.ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ' This icon goes on Label57, the front difference value, rather than on
                    ' Label51, which carries the overweight icon from the same ErrorProvider.
                    Me.ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    Me.ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & mindestvorderlast & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & sreaderSettingsFile.GetValue("Integer", New String() {"Mind_VA_3A"}) & "% des jeweiligen Fahrzeuggewichtes sein")


                    'Übersteuern der Proz FARBE!
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red

                    ' The note is appended to the reserve or excess text written earlier, so that
                    ' text must already be set at this point.
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & sreaderSettingsFile.GetValue("Integer", New String() {"Mind_VA_3A"}) & "% vom GG) nicht erreicht!"

                Else
                    Label69.ForeColor = Color.Black
                End If
            End If
        Else
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & zulVA & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If


        'Prüfen ob Überprüfung HA auf Überschreitung
        If CBool(sreaderSettingsFile.GetValue("Boolean", New String() {"Check_HA_3A"})) = False Then
            ' A negative rear percentage is flagged as well as one above HA_3A.
            If prochinterachse > CDbl(sreaderSettingsFile.GetValue("Integer", New String() {"HA_3A"})) OrElse prochinterachse < 0 Then
                'alles rot anzeigen und fehler
                LabelHA.ForeColor = Color.Red
                Me.ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                Me.ErrTxtIconsHA.SetIconPadding(Label52, 0)
                ' The wording is chosen against a separate setting, Achslasten_3A. Above it, the
                ' load is reported as too high; otherwise, including the negative case, as too
                ' low.
                If prochinterachse > CDbl(sreaderSettingsFile.GetValue("Integer", New String() {"Achslasten_3A"})) Then
                    Me.ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu groß!")
                Else
                    Me.ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu niedrig!")
                End If

            Else
                Label58.ForeColor = Color.Black
                Label53.ForeColor = Color.Black
            End If
        Else
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
        End If

        'Prüfen ob Überprüfung Überhang auf Überschreitung
        If CBool(sreaderSettingsFile.GetValue("Boolean", New String() {"Check_Ueberhang_3A"})) = False Then

            ' The check compares the rounded integer overhang percentage. It has no branch that
            ' resets colours or clears the icon.
            If uberhangProz > CDbl(sreaderSettingsFile.GetValue("Integer", New String() {"Ueberhang_3A"})) Then
                'alles rot anzeigen und fehler
                LabelZeichnungUeberhang.ForeColor = Color.Red
                Me.ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                Me.ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                Me.ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        'Prüfen ob Überprüfung GG auf Überschreitung
        If CBool(sreaderSettingsFile.GetValue("Boolean", New String() {"Check_GG_3A"})) = False Then
            ' The total weight follows the same pattern against GG_3A. The reserve labels are
            ' reset to black when the limit is not exceeded or the check is switched off.
            If procgesamtgewicht > CDbl(sreaderSettingsFile.GetValue("Integer", New String() {"GG_3A"})) Then
                'alles rot anzeigen und fehler
                LabelGG.ForeColor = Color.Red
                Me.ErrTxtIconsGG.SetIconAlignment(Label120, ErrorIconAlignment.MiddleRight)
                Me.ErrTxtIconsGG.SetIconPadding(Label120, 0)
                Me.ErrTxtIconsGG.SetError(Label120, "Gesamtgewicht zu groß!")
            Else
                Label64.ForeColor = Color.Black
                Label65.ForeColor = Color.Black
            End If
        Else
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
        End If

        'Label68 mit der max. Hinterachslast aufmachen
        Label68.Text = "(max. " & CStr(zulHAgesamt) & " kg)"

        'Label117 mit dem max. Gesamtgewicht aufmachen
        Label117.Text = "(max. " & CStr(zulGG) & " kg)"

        'Zeichnungslabels aufmachen
        '---------------------------

        LabelZeichnungLaenge.Text = "AL = " & CStr(aufbauLaenge)
        ' The drawing captions repeat inputs and derived distances. WB1, WB2 and WBT are copied
        ' straight from the text boxes, not from parsed numbers.
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(uberhang)
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text

        LabelZeichnungWB2.Text = "WB2=" & Me.TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungX1.Text = "X1 = " & CStr(aufbauX1)
        LabelZeichnungX2.Text = "X2 = " & CStr(aufbauX2)
        LabelZeichnungZ.Text = "Z = " & CStr(aufbauZ)
        Label118.Text = "(X1 = " & CStr(aufbauX1) & " mm"
        Label128.Text = "X2 = " & CStr(aufbauX2) & " mm)"

        ' This is reached only after every step above succeeded. ungueltig writes FALSE instead,
        ' and the early exits do not write this field here.
        TextCheckedBerechnung.Text = "TRUE"


        'Ergebnisse speichern
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString()) = 0 Then
            Me.CheckBoxSpeichern.Checked = True
        End If
        ' Leaving here keeps the success path from running into the error handler below.
        Exit Sub


ungueltig:
        ' This is entered for any run-time error after On Error. The partial results are cleared
        ' so that no half-computed values stay visible.
        ClearErgebnis()

        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"

    End Sub

    ''' <summary>
    ''' Collects every missing required field into one message, shows it once and returns True if
    ''' anything is missing. Each missing field takes the focus in turn, so the last one in this
    ''' order keeps it. CDbl on non-numeric text raises an error here, which the caller's On Error
    ''' sends to ungueltig.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        Dim EsFehlenDaten As Boolean = False
        ' The checks below use OrElse, so an empty text never reaches CDbl. The first fields are
        ' also rejected when their value is zero.
        Dim fehlendeDatenText As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr
        'Prüfen ob alle relevante Daten eingegeben wurden:

        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "zul. Achslast Vorderachse" & vbCr
            Me.TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "zul. Achslast 1. Hinterachse" & vbCr
            Me.TextZulHA.Focus()
        End If

        ' The second rear axle may be zero; only an empty field counts as missing. The same holds
        ' below for radstand, body weight, body length and Z.
        If TextZulHA2.Text = "" Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "zul. Achslast 2. Hinterachse" & vbCr
            Me.TextZulHA2.Focus()
        End If

        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "zul. Gesamtgewicht" & vbCr
            Me.TextZulGG.Focus()
        End If
        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If
        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If
        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then

            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If

        If TextAufbauWB2.Text = "" OrElse CDbl(TextAufbauWB2.Text) = 0 Then

            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If


        If TextTheoRadstand.Text = "" Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        ElseIf CDbl(TextAufbauLaenge.Text) = 0 AndAlso (TextAufbauGew.Text <> "" AndAlso CInt(TextAufbauGew.Text) > 0) Then
            ' A zero body length counts as missing only when a body weight above zero is given.
            ' This case moves no focus.
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "AL - Aufbaulänge außen (kann nicht 0 sein, wenn bei Nutzlast/Aufbau ein Gewicht angegeben wird)" & vbCr
        End If

        If TextAufbauZ.Text = "" Then
            EsFehlenDaten = True
            fehlendeDatenText = fehlendeDatenText + "Z - Mitte VA bis Aufbaubeginn" & vbCr
            TextAufbauZ.Focus()
        End If


        ' One message box lists all missing fields at once, in check order.
        If EsFehlenDaten = True Then
            MessageBox.Show(fehlendeDatenText, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return EsFehlenDaten
    End Function

End Class
