Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Control_2Achs_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    Private fontBoldBerechnung As Font

    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object,
                                      ByVal e As System.EventArgs) Handles ButtonStartCalc.Click

        ' kurzer ON ERROR GOTO Handler um ungültige Daten abzufangen
        On Error GoTo Handler
        Dim iHA_2A_d As Integer         ' berechnete Gewichtsreserve HA
        Dim iVA_2A_d As Integer         ' berechnete Gewichtsreserve VA
        Dim iGG_2A_d As Integer         ' berechnete Gewichtsreserve Gesamtgewicht
        '
        Dim VA_2A_d As Double           ' resultierende Achslast VA (berechnet / max)---(Prozent)
        Dim HA_2A_d As Double           ' resultierende Achslast HA (berechnet / max)---(Prozent)
        Dim G_2A_d As Double            ' resultierendes Gesamtgewicht (berechnet / max)---(Prozent)
        Dim Ueberhang_2A_d As Integer   ' Überhang

        Dim VA_2A As Integer
        Dim HA_2A As Integer
        Dim GG_2A As Integer
        Dim Ueberhang_2A As Integer
        Dim L_2A_GG As Integer
        Dim Fahrer_G_2A, Sonst1_G_2A, Sonst2_G_2A, SELLAVIO_G_2A As Integer
        Dim Aufbau_2A_VA, AufbauLeer_2A_VA As Integer
        Dim Aufbau_2A_HA, AufbauLeer_2A_HA As Integer
        Dim VA_2A_Prozent As Double
        Dim Fettschrift_2A As Drawing.Font

        ' Fehlerprovider abwischen
        Me.ErrTxtIconsVA.SetError(Me.Label51, "")
        ' An empty message removes the icon, so warnings from the previous run are gone even when
        ' the method exits early.
        Me.ErrTxtIconsHA.SetError(Me.Label52, "")
        Me.ErrTxtIconsGG.SetError(Me.Label120, "")
        Me.ErrTxtIconsUeberhang.SetError(Me.Label63, "")

        ' Ausgabefelder löschen
        ClearErgebnis()

        ' Sind alle GUI Felder befüllt? Wenn nein: Nachkontrolle nicht durchführen
        If Me.EsFehlenNochDaten() Then Exit Sub

        ' Sind alle GUI-Eingaben plausibel?
        If Not AlleDatenPlausibel() Then Exit Sub

        Dim zZulVA, zZulHA, zZulGG As Integer              ' zulässige Lasten     
        Dim xLeerVA, zLeerHA As Integer                    ' Lasten bei leerem Fahrgestell
        Dim zLeerGG As Integer                             ' Gesamtgewicht Fahrgestell leer
        Dim zAufbauGew As Integer                          ' Gewicht Aufbau + Nutzlast
        Dim iAufbauLaenge, xAufbauWB As Integer           ' Maße Aufbau: Länge außen und Radstand
        Dim xSELLAVIO_Y, xLBWgeW, xSELLAVIO_A As Integer          ' Maße SELLAVIO: Breite, Gewicht, A
        Dim iAufbauZ As Integer                            ' Abstand Mitte Vorderachse bis Beginn Aufbau
        Dim iX1_2A, iX2_2A As Integer                      ' interne Berechnungswerte

        ' CInt rounds fractional text to whole units and raises an error on text it cannot
        ' convert.
        zZulVA = CInt(Me.TextZulVA.Text)
        zZulHA = CInt(Me.TextZulHA.Text)
        zZulGG = CInt(Me.TextZulGG.Text)

        xLeerVA = CInt(Me.TextLeerVA.Text)
        zLeerHA = CInt(Me.TextLeerHA.Text)
        zLeerGG = CInt(Me.TextLeerGG.Text)

        zAufbauGew = CInt(Me.TextAufbauGew.Text)
        iAufbauLaenge = CInt(Me.TextAufbauLaenge.Text)
        xAufbauWB = CInt(Me.TextAufbauWB.Text)
        xSELLAVIO_Y = CInt(Me.TextSELLAVIO_Y.Text)
        xLBWgeW = CInt(Me.TextSELLAVIOGewicht.Text)
        xSELLAVIO_A = CInt(Me.TextSELLAVIO_A.Text)
        iAufbauZ = CInt(Me.TextAufbauZ.Text)

        ' X2 und X1 hier ermitteln
        iX2_2A = CInt(xAufbauWB - (iAufbauLaenge / 2 + iAufbauZ))
        ' iX2_2A is the distance from the body centre (Z + AL/2) to the rear axle, and iX1_2A is
        ' the distance from the front axle to that centre. Example: WB 4000, AL 6000, Z 500 give
        ' iX2_2A = 500 and iX1_2A = 3500. iX2_2A is negative when the body centre lies behind the
        ' rear axle.
        iX1_2A = xAufbauWB - iX2_2A

        ' Optionale Gewichte abfragen
        ZusaetzlicheGewichteAbfragen()

        ' Jetzt Berechnung der Achslasten
        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Drawing.Font(Me.Label66.Font, FontStyle.Bold)
        Fettschrift_2A = fontBoldBerechnung

        ' Fahrer
        Dim FW_2A, FX1_2A, FX2_2A, Sonst1_FW_2A, Sonst1_FX1_2A, Sonst1_FX2_2A As Integer
        Dim Sonst2_FW_2A, Sonst2_FX1_2A, Sonst2_FX2_2A, SELLAVIO_FW_2A, SELLAVIO_FX1_2A, SELLAVIO_FX2_2A As Integer
        Dim FW_LX_2A_VA, FW_LX_2A_HA, Sonst1_LX_2A_VA, Sonst1_LX_2A_HA As Integer
        Dim Sonst2_LX_2A_VA, Sonst2_LX_2A_HA, SELLAVIO_LX_2A_VA, SELLAVIO_LX_2A_HA As Integer

        ' Comparing the text with 0 converts it first. An empty or non-numeric field raises an
        ' error that jumps to Handler. A value of 0 skips this load and shows "---".
        If Me.TextFahrerGewicht.Text > 0 Then
            FW_2A = CInt(Me.TextFahrerGewicht.Text)
            FX1_2A = CInt(Me.TextFahrerX1.Text)
            FX2_2A = xAufbauWB - FX1_2A
            ' X2 is the distance from the load to the rear axle, so W * X2 / WB is the share the
            ' front axle carries. It is kept in the _VA variable and summed into VA_2A. Example:
            ' 75 kg at X1 = 500 mm with WB = 4000 mm gives X2 = 3500, front 65.6 → 66 kg and rear
            ' 9.4 → 9 kg. Each share is rounded on its own, so the two can differ from the weight
            ' by 1 kg.
            FW_LX_2A_VA = CInt(FW_2A * FX2_2A / xAufbauWB)
            FW_LX_2A_HA = CInt(FW_2A * FX1_2A / xAufbauWB)

            Label83.Text = CStr(FW_LX_2A_VA)
            Label81.Text = CStr(FW_LX_2A_HA)
            Label113.Text = CStr(FW_2A)
            Fahrer_G_2A = FW_2A
            Label127.Text = "(X1 = " & FX1_2A & " mm"
            Label132.Text = "X2 = " & FX2_2A & " mm)"

        Else
            FW_LX_2A_VA = 0
            FW_LX_2A_HA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            Fahrer_G_2A = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        If Me.TextBeschreibungGew1.Text > 0 Then 'Gewicht sonstiges 1
            Sonst1_FW_2A = CInt(Me.TextBeschreibungGew1.Text)
            Sonst1_FX1_2A = CInt(Me.TextBeschreibung1X1.Text)
            Sonst1_FX2_2A = xAufbauWB - Sonst1_FX1_2A
            Sonst1_LX_2A_VA = CInt(Sonst1_FW_2A * Sonst1_FX2_2A / xAufbauWB)
            Sonst1_LX_2A_HA = CInt(Sonst1_FW_2A * Sonst1_FX1_2A / xAufbauWB)

            Label88.Text = CStr(Sonst1_LX_2A_VA)
            Label86.Text = CStr(Sonst1_LX_2A_HA)
            Label111.Text = CStr(Sonst1_FW_2A)
            Sonst1_G_2A = Sonst1_FW_2A
            Label126.Text = "(X1 = " & Sonst1_FX1_2A & " mm"
            Label131.Text = "X2 = " & Sonst1_FX2_2A & " mm)"
        Else
            Sonst1_LX_2A_VA = 0
            Sonst1_LX_2A_HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            Sonst1_G_2A = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        If Me.TextBeschreibungGew2.Text > 0 Then 'Gewicht sonstiges 2
            Sonst2_FW_2A = CInt(Me.TextBeschreibungGew2.Text)
            Sonst2_FX1_2A = CInt(Me.TextBeschreibung2X1.Text)
            Sonst2_FX2_2A = xAufbauWB - Sonst2_FX1_2A
            Sonst2_LX_2A_VA = CInt(Sonst2_FW_2A * Sonst2_FX2_2A / xAufbauWB)
            Sonst2_LX_2A_HA = CInt(Sonst2_FW_2A * Sonst2_FX1_2A / xAufbauWB)

            Label93.Text = CStr(Sonst2_LX_2A_VA)
            Label91.Text = CStr(Sonst2_LX_2A_HA)
            Label109.Text = CStr(Sonst2_FW_2A)
            Sonst2_G_2A = Sonst2_FW_2A
            Label125.Text = "(X1 = " & Sonst2_FX1_2A & " mm"
            Label130.Text = "X2 = " & Sonst2_FX2_2A & " mm)"
        Else
            Sonst2_LX_2A_VA = 0
            Sonst2_LX_2A_HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            Sonst2_G_2A = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        If Me.TextSELLAVIOGewicht.Text > 0 Then
            SELLAVIO_FW_2A = CInt(Me.TextSELLAVIOGewicht.Text)
            ' The tail lift's centre of gravity sits A before the body end, so X1 = Z + AL - A
            ' usually exceeds WB and X2 turns negative. The lift then takes load off the front
            ' axle and the rear axle carries more than the lift weighs. Example: Z 500, AL 6000, A
            ' 200, WB 4000 and 500 kg give X1 6300, X2 -2300, front -288 kg and rear 788 kg.
            SELLAVIO_FX1_2A = CInt(iAufbauZ + iAufbauLaenge - Me.TextSELLAVIO_A.Text)
            SELLAVIO_FX2_2A = xAufbauWB - SELLAVIO_FX1_2A
            SELLAVIO_LX_2A_VA = CInt(SELLAVIO_FW_2A * SELLAVIO_FX2_2A / xAufbauWB)
            SELLAVIO_LX_2A_HA = CInt(SELLAVIO_FW_2A * SELLAVIO_FX1_2A / xAufbauWB)

            Label98.Text = CStr(SELLAVIO_LX_2A_VA)
            Label96.Text = CStr(SELLAVIO_LX_2A_HA)
            Label77.Text = CStr(SELLAVIO_FW_2A)
            SELLAVIO_G_2A = SELLAVIO_FW_2A
            Label124.Text = "(X1 = " & SELLAVIO_FX1_2A & " mm"
            Label129.Text = "X2 = " & SELLAVIO_FX2_2A & " mm)"
        Else
            SELLAVIO_LX_2A_VA = 0
            SELLAVIO_LX_2A_HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            SELLAVIO_G_2A = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ' The body weight is split by the lever rule and added to the empty chassis load. With
        ' 2000 kg and the values above, the front gets 2000 * 500 / 4000 = 250 kg on top of
        ' xLeerVA, and the rear gets 1750 kg on top of zLeerHA.
        AufbauLeer_2A_VA = CInt(zAufbauGew * iX2_2A /
        xAufbauWB + xLeerVA)
        AufbauLeer_2A_HA = CInt(zAufbauGew * iX1_2A /
        xAufbauWB + zLeerHA)


        'Berechnung Label Prozente
        LabelVA.Font = Fettschrift_2A
        LabelHA.Font = Fettschrift_2A
        LabelGG.Font = Fettschrift_2A
        ' Alle voneinander getrennt addieren
        VA_2A = AufbauLeer_2A_VA + FW_LX_2A_VA + Sonst1_LX_2A_VA + Sonst2_LX_2A_VA + SELLAVIO_LX_2A_VA
        ' The front total above adds the *_LX_2A_VA shares and this rear total adds the *_LX_2A_HA
        ' shares. Each pair was computed with the opposite lever arm, so swapping either sum would
        ' put every extra load on the wrong axle.
        HA_2A = AufbauLeer_2A_HA + FW_LX_2A_HA + Sonst1_LX_2A_HA + Sonst2_LX_2A_HA + SELLAVIO_LX_2A_HA
        ' The total uses the entered empty weight TextLeerGG, not xLeerVA + zLeerHA, so it can
        ' differ from VA_2A + HA_2A when those inputs disagree.
        GG_2A = zLeerGG + Fahrer_G_2A + Sonst1_G_2A + Sonst2_G_2A + SELLAVIO_G_2A + zAufbauGew
        LabelVA.Text = CStr(VA_2A)
        LabelHA.Text = CStr(HA_2A)
        LabelGG.Text = CStr(GG_2A)

        'Gewichtsreserve aktuell berechenen
        iVA_2A_d = zZulVA - VA_2A
        ' A negative difference means the permissible load is exceeded.
        iHA_2A_d = zZulHA - HA_2A
        iGG_2A_d = zZulGG - GG_2A


        ' Ausgabe der Werte in Label: Gewichtsreserve
        Label57.Text = CStr(System.Math.Abs(iVA_2A_d))
        ' Reserves are shown as magnitudes. Whether a figure is a reserve or an excess is carried
        ' only by the colour and the text set below.
        Label58.Text = CStr(System.Math.Abs(iHA_2A_d))
        Label64.Text = CStr(System.Math.Abs(iGG_2A_d))


        ' Gewicht reicht ?
        If iGG_2A_d > 0 Then

            ' A reserve of exactly zero is treated like a positive one (black, "kg Reserve"); only
            ' a negative value turns red.
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
            Label65.Text = "kg Reserve"


        Else
            If iGG_2A_d < 0 Then ' Zu schwer?

                Label64.ForeColor = System.Drawing.Color.Red
                Label65.ForeColor = System.Drawing.Color.Red
                Label65.Text = "kg Überschreitung!"


            Else                ' Gewicht passt genau...
                Label64.ForeColor = System.Drawing.Color.Black
                Label65.ForeColor = System.Drawing.Color.Black

                Label65.Text = "kg Reserve"


            End If
        End If

        ' Reserve (vorne)
        If iVA_2A_d > 0 Then ' noch Gewicht vorhanden ?

            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black

            Label35.Text = "kg Reserve"


        Else
            If iVA_2A_d < 0 Then    ' zu viel Gewicht ?
                Label57.ForeColor = System.Drawing.Color.Red
                Label35.ForeColor = System.Drawing.Color.Red

                Label35.Text = "kg Überschreitung!"


            Else                  ' Gewicht passt genau...
                Label57.ForeColor = System.Drawing.Color.Black
                Label35.ForeColor = System.Drawing.Color.Black
                Label35.Text = "kg Reserve"


            End If
        End If


        ' Reserve (hinten)
        If iHA_2A_d > 0 Then

            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black

            Label53.Text = "kg Reserve"


        Else
            If iHA_2A_d < 0 Then
                Label58.ForeColor = System.Drawing.Color.Red
                Label53.ForeColor = System.Drawing.Color.Red

                Label53.Text = "kg Überschreitung!"


            Else
                Label58.ForeColor = System.Drawing.Color.Black
                Label53.ForeColor = System.Drawing.Color.Black

                Label53.Text = "kg Reserve"


            End If
        End If

        ' Berechne prozentualen Anteil der nutzbaren Achslast und geben ihn auch aus
        VA_2A_d = System.Math.Round(VA_2A * 100 / zZulVA, 1)
        ' The divisors cannot be zero, because EsFehlenNochDaten rejects 0 for the permissible
        ' loads. Math.Round keeps one decimal with ties to even, e.g. 6200 * 100 / 7500 = 82.67 →
        ' 82.7.
        HA_2A_d = System.Math.Round(HA_2A * 100 / zZulHA, 1)
        G_2A_d = System.Math.Round(GG_2A * 100 / zZulGG, 1)


        LabelProzVA.Font = Fettschrift_2A
        LabelProzHA.Font = Fettschrift_2A
        Label119.Font = Fettschrift_2A
        LabelProzVA.Text = CStr(VA_2A_d)
        LabelProzHA.Text = CStr(HA_2A_d)
        Label119.Text = CStr(G_2A_d)

        ' Rechne prozentualen Anteil des Überhangs am Radstand aus
        Ueberhang_2A_d = iAufbauZ + iAufbauLaenge + xSELLAVIO_Y - xAufbauWB
        ' The overhang runs from the rear axle to the end of the tail lift (Z + AL + Y - WB) and
        ' is stored as a whole-number percentage of WB. Example: 500 + 6000 + 300 - 4000 = 2800
        ' mm, and 2800 * 100 / 4000 = 70 %.
        Ueberhang_2A = System.Math.Round(Ueberhang_2A_d * 100 / xAufbauWB)
        LabelProzUeberhang.Font = Fettschrift_2A
        LabelProzUeberhang.Text = CStr(Ueberhang_2A)

        ' Aufbereitung Zahlen für txt     
        Label78.Text = CStr(xLeerVA)
        Label74.Text = CStr(zLeerHA)
        ' Sum of the two empty axle loads; the total weight uses TextLeerGG instead.
        L_2A_GG = xLeerVA + zLeerHA
        Label115.Text = CStr(L_2A_GG)
        ' This is the body share alone, without the empty chassis load, for the breakdown. It is
        ' rounded separately, so it can differ by 1 kg from AufbauLeer_2A_VA minus xLeerVA.
        Aufbau_2A_VA = CInt(zAufbauGew * iX2_2A / xAufbauWB)
        Aufbau_2A_HA = CInt(zAufbauGew * iX1_2A / xAufbauWB)
        Label103.Text = CStr(Aufbau_2A_VA)
        Label101.Text = CStr(Aufbau_2A_HA)
        Label73.Text = CStr(Aufbau_2A_VA + Aufbau_2A_HA)

        ' Beschreibung aufbereiten
        If Me.TextFahrerBeschreibung.Text = "" Then
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = Me.TextFahrerBeschreibung.Text + ":"
        End If

        If Me.TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges 1:"
        Else
            Label90.Text = Me.TextBeschreibung1.Text + ":"
        End If

        If Me.TextBeschreibung2.Text = "" Then
            Label95.Text = "Sonstiges 2:"
        Else
            Label95.Text = Me.TextBeschreibung2.Text + ":"
        End If

        If Me.TextSELLAVIO.Text = "" Then
            Label100.Text = "Ladebordwand:"
        Else
            Label100.Text = Me.TextSELLAVIO.Text + ":"
        End If



        ' *********************************************************************************************
        ' Überprüfung der Einstellungen
        ' *********************************************************************************************



        Dim CheckPBag As New cls_PropertyBag(Of String, String) ' zum speichern und auslesen - rein betriebsintern

        ' The settings file lives next to the executable. If it is missing, a default file is
        ' written first, so the read below always finds a file.
        Dim SettingsFileVar As String = System.AppDomain.CurrentDomain.BaseDirectory
        SettingsFileVar = SettingsFileVar & "settings.dat"
        If Not System.IO.File.Exists(SettingsFileVar) Then

            Dim d1 As New EinstellungenDialog
            d1.ErzeugeStandardEinstellungsFile(SettingsFileVar)
            d1.Dispose()
        End If


        CheckPBag.ReadContentsFromFile(SettingsFileVar)

        Dim ListValue As Integer

        ' Each check runs only when its Check_* setting is False; True switches it off and resets
        ' the colours instead. The limits are percentages of the permissible load, compared with
        ' VA_2A_d and the like, not with kilograms.
        If Not CBool(CheckPBag.GetValue("Boolean", "Check_VA_2A")) Then

            ' Vorderachse - Maximale Last
            If VA_2A_d > CheckPBag.GetValue("Integer", "VA_2A") Then

                ' Rot färben
                Me.LabelVA.ForeColor = System.Drawing.Color.Red

                Me.ErrTxtIconsVA.SetIconAlignment(Me.Label51, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
                Me.ErrTxtIconsVA.SetIconPadding(Me.Label51, 0)
                Me.ErrTxtIconsVA.SetError(Me.Label51, ("Vorderachslast zu groß!"))
            Else

                ' Keine Überschreitung
                Me.Label57.ForeColor = System.Drawing.Color.Black
                Me.Label35.ForeColor = System.Drawing.Color.Black
            End If
        Else

            ' Keine Überschreitung
            Me.Label57.ForeColor = System.Drawing.Color.Black
            Me.Label35.ForeColor = System.Drawing.Color.Black
        End If


        ' Mind_VA_2A is a percentage of the current total weight, not of the permissible one.
        ' ListValueAbs converts it to kilograms for display only, e.g. 25 % of 7500 kg gives 1875
        ' kg. The check itself compares VA_2A_Prozent.
        If Not CBool(CheckPBag.GetValue("Boolean", "Check_Mind_VA_2A")) Then


            ' Vorderachse - Mindest-Last: Prozentangabe
            ListValue = CheckPBag.GetValue("Integer", "Mind_VA_2A")


            ' Absoluten Wert berechnen
            Dim ListValueAbs As Integer
            ' Es wird der absolute Mind-Wert angezeigt!
            ListValueAbs = ListValue * GG_2A / 100

            ' The minimum is shown only while it is below the permissible front load; otherwise
            ' only the maximum appears.
            If ListValueAbs < zZulVA Then
                Me.Label69.Text = "(mind. " & ListValueAbs & " kg | max. " & zZulVA & " kg)"
            Else : Me.Label69.Text = "(max. " & zZulVA & " kg)"
            End If


            ' Hier wird der wirkliche Mindest-Wert überprüft 
            VA_2A_Prozent = System.Math.Round(VA_2A * 100 / GG_2A, 1)

            ' Rot färben
            If VA_2A_Prozent < CheckPBag.GetValue("Integer", "Mind_VA_2A") Then ' Unterschreitung
                ' The minimum warning is raised only while the front load is also below its
                ' maximum percentage. A share exactly equal to the minimum passes.
                If VA_2A_d < CheckPBag.GetValue("Integer", "VA_2A") Then ' Maximale Grenze nicht überschritten

                    Me.ErrTxtIconsVA.SetIconAlignment(Me.Label57, System.Windows.Forms.ErrorIconAlignment.MiddleLeft)
                    Me.ErrTxtIconsVA.SetIconPadding(Me.Label57, -15)

                    Me.ErrTxtIconsVA.SetError(Me.Label57,
                                              "Mindest-Vorderachslast unterschritten! (" & VA_2A_Prozent &
                                              "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & CheckPBag.GetValue("Integer", "Mind_VA_2A") &
                                              "% des jeweiligen Fahrzeuggewichtes sein")
                    Me.Label57.ForeColor = System.Drawing.Color.Red
                    Me.Label35.ForeColor = System.Drawing.Color.Red
                    Me.Label35.Text = Me.Label35.Text & ", Mindest-VA-Last (" & CheckPBag.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"
                Else
                    'Rot zurückfärben
                    Me.Label69.ForeColor = System.Drawing.Color.Black
                    If iVA_2A_d >= 0 Then
                        Me.Label57.ForeColor = System.Drawing.Color.Black
                        Me.Label35.ForeColor = System.Drawing.Color.Black
                    End If
                End If
            End If
        Else
            'Rot zurückfärben
            Me.Label69.ForeColor = System.Drawing.Color.Black
            Me.Label69.Text = "(max. " & zZulVA & " kg)"
            Me.Label57.ForeColor = System.Drawing.Color.Black
            Me.Label35.ForeColor = System.Drawing.Color.Black

        End If


        ' A negative rear-axle percentage is flagged as well as one above the limit.
        If Not CBool(CheckPBag.GetValue("Boolean", "Check_HA_2A")) Then

            ' Nur Maximale Last
            If HA_2A_d > CheckPBag.GetValue("Integer", "HA_2A") OrElse HA_2A_d < 0 Then ' Maximale Grenze überschritten

                Me.LabelHA.ForeColor = System.Drawing.Color.Red

                Me.ErrTxtIconsHA.SetIconAlignment(Me.Label52, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
                Me.ErrTxtIconsHA.SetIconPadding(Me.Label52, 0)

                If HA_2A_d > CheckPBag.GetValue("Integer", "Achslasten_2A") Then
                    Me.ErrTxtIconsHA.SetError(Me.Label52, "Hinterachslast zu groß!")
                Else
                    Me.ErrTxtIconsHA.SetError(Me.Label52, "Hinterachslast zu niedrig!")
                End If

            Else ' Rot zurückfärben
                Me.Label58.ForeColor = System.Drawing.Color.Black
                Me.Label53.ForeColor = System.Drawing.Color.Black
            End If
        Else 'Rot zurückfärben 
            Me.Label58.ForeColor = System.Drawing.Color.Black
            Me.Label53.ForeColor = System.Drawing.Color.Black
        End If

        If Not CBool(CheckPBag.GetValue("Boolean", "Check_Ueberhang_2A")) Then
            ' The comparison uses the rounded whole percentage, so 70.4 % counts as 70.
            If Ueberhang_2A > CheckPBag.GetValue("Integer", "Ueberhang_2A") Then
                Me.LabelZeichnungUeberhang.ForeColor = System.Drawing.Color.Red
                Me.ErrTxtIconsUeberhang.SetIconAlignment(Me.Label63,
                                                         System.Windows.Forms.ErrorIconAlignment.MiddleRight)
                Me.ErrTxtIconsUeberhang.SetIconPadding(Me.Label63, 0)
                Me.ErrTxtIconsUeberhang.SetError(Me.Label63, ("Überhang zu gross!"))
            End If
        End If

        ' Gesamtgewicht muss beachtet werden
        If Not CBool(CheckPBag.GetValue("Boolean", "Check_GG_2A")) Then ' Keine Überprüfung des Gesamtgewichts? 

            If G_2A_d > CheckPBag.GetValue("Integer", "GG_2A") Then ' Maximale Grenze überschritten

                Me.LabelGG.ForeColor = System.Drawing.Color.Red

                Me.ErrTxtIconsGG.SetIconAlignment(Me.Label120, System.Windows.Forms.ErrorIconAlignment.MiddleRight)
                Me.ErrTxtIconsGG.SetIconPadding(Me.Label120, 0)
                Me.ErrTxtIconsGG.SetError(Me.Label120, ("Gesamtgewicht zu groß!"))
            Else 'Rot zurückfärben
                Me.Label64.ForeColor = System.Drawing.Color.Black
                Me.Label65.ForeColor = System.Drawing.Color.Black
            End If

        Else 'Rot zurückfärben
            Me.Label64.ForeColor = System.Drawing.Color.Black
            Me.Label65.ForeColor = System.Drawing.Color.Black
        End If

        Me.Label68.Text = "(max. " & zZulHA & " kg)"
        Me.Label117.Text = "(max. " & zZulGG & " kg)"
        ' Beschriftung der Achswerte und anderer Maße im Zeichnungs-Label
        Me.LabelZeichnungLaenge.Text = "AL = " & iAufbauLaenge
        Me.LabelZeichnungUeberhang.Text = "Überhang = " & Ueberhang_2A_d
        Me.LabelZeichnungWB.Text = "WB = " & xAufbauWB
        ' On the drawing, X1 is the front axle to body centre (iX1_2A) and X2 is the body centre
        ' to rear axle (iX2_2A).
        Me.LabelZeichnungX1.Text = "X1 = " & iX1_2A
        Me.LabelZeichnungX2.Text = "X2 = " & iX2_2A
        Me.LabelZeichnungZ.Text = "Z = " & iAufbauZ
        Me.LabelZeichnungY.Text = "Y = " & xSELLAVIO_Y
        Me.LabelZeichnungA.Text = "A = " & Me.TextSELLAVIO_A.Text
        Me.Label118.Text = "(X1 = " & iX1_2A & " mm"
        Me.Label128.Text = "X2 = " & iX2_2A & " mm)"

        ' Merker setzen, daß eine erfolgreiche Berechnung erfolgt ist
        Me.TextCheckedBerechnung.Text = "TRUE"
        'Hier noch den Speichern-Button aktivieren
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            ' Only a mouse click delivers MouseEventArgs, so recalculations started by keyboard or
            ' from code leave the save checkbox unchanged.
            Me.CheckBoxSpeichern.Checked = True
        End If
        ' Without this exit the successful path would fall into Handler, clear the results and set
        ' the flag to FALSE.
        Exit Sub


        ' FEHLERHANDLING-------------------------------------------------------------------
Handler:
        ' Any runtime error lands here, in this method or in the helpers it calls. Examples are a
        ' failed CInt/CDbl conversion or an Integer overflow in a weight × distance product. The
        ' results are cleared and TextCheckedBerechnung marks the calculation as failed.
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung",
        "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.TextCheckedBerechnung.Text = "FALSE"

    End Sub ' ende ButtonStartCalc_Click

    ''' <summary>
    ''' Returns True if any required field is missing. All missing fields are listed in one message,
    ''' and focus ends on the last one found, because each Focus call replaces the previous one.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        ' Stellt fest, ob das Formular vollständig ausgefüllt wurde;
        ' wenn nein, kann das Programm keine sinnvolle Nacherechnung
        ' durchführen

        ' Return-Variable definieren und vorbelegen mit "False"
        Dim retVal As Boolean = False
        ' String vorbelegen, das als Fehlerhinweis ausgegeben wird
        Dim sFehlertext As String = "Es fehlen noch folgende " &
        "Werte für die Berechnung:" & vbCr & vbCr

        Dim sNumVal As String

        sNumVal = Me.TextZulVA.Text

        ' Zero is rejected for the permissible loads, the empty loads, AL and WB; the permissible
        ' loads and WB later serve as divisors. CDbl raises an error on non-numeric text, which
        ' ends in the caller's Handler.
        If sNumVal = "" OrElse CDbl(sNumVal) = 0 Then
            retVal = True
            sFehlertext = sFehlertext & "zul. Achslast " &
            "Vorderachse" & vbCr
            ' Focus setzen
            Me.TextZulVA.Focus()
        End If

        sNumVal = Me.TextZulHA.Text

        If sNumVal = "" OrElse CDbl(sNumVal) = 0 Then
            retVal = True
            sFehlertext = sFehlertext & "zul. Achslast " &
            "Hinterachse" & vbCr
            ' Focus setzen
            Me.TextZulHA.Focus()
        End If

        sNumVal = Me.TextZulGG.Text

        If sNumVal = "" OrElse CDbl(sNumVal) = 0 Then
            retVal = True
            sFehlertext = sFehlertext & "zul. Gesamtgewicht" & vbCr
            ' Focus setzen
            Me.TextZulGG.Focus()
        End If

        sNumVal = Me.TextLeerVA.Text

        If sNumVal = "" OrElse CDbl(sNumVal) = 0 Then
            retVal = True
            sFehlertext = sFehlertext & "Fahrgestell leer Vorderachse" & vbCr
            ' Focus setzen
            Me.TextLeerVA.Focus()
        End If

        sNumVal = Me.TextLeerHA.Text

        If sNumVal = "" OrElse CDbl(sNumVal) = 0 Then
            retVal = True
            sFehlertext = sFehlertext & "Fahrgestell leer Hinterachse" & vbCr
            ' Focus setzen
            Me.TextLeerHA.Focus()
        End If

        sNumVal = Me.TextLeerGG.Text

        If sNumVal = "" OrElse CDbl(sNumVal) = 0 Then
            retVal = True
            sFehlertext = sFehlertext & "Fahrgestell Leergewicht" & vbCr
            ' Focus setzen
            Me.TextLeerGG.Focus()
        End If

        sNumVal = Me.TextAufbauGew.Text

        ' Only empty text is refused here; 0 is accepted.
        If sNumVal = "" Then
            retVal = True
            sFehlertext = sFehlertext & "Gewicht Nutzlast/Aufbau" & vbCr
            ' Focus setzen
            Me.TextAufbauGew.Focus()
        End If

        sNumVal = Me.TextSELLAVIOGewicht.Text

        If sNumVal = "" Then
            retVal = True
            sFehlertext = sFehlertext & "Gewicht Ladebordwand" & vbCr
            ' Focus setzen
            Me.TextSELLAVIOGewicht.Focus()
        End If

        sNumVal = Me.TextAufbauLaenge.Text

        If sNumVal = "" OrElse CDbl(sNumVal) = 0 Then
            retVal = True
            sFehlertext = sFehlertext & "AL - Aufbaulänge außen" & vbCr
            ' Focus setzen
            Me.TextAufbauLaenge.Focus()
        End If

        sNumVal = Me.TextAufbauZ.Text

        ' Abfrage "0" auskommentiert, da in Einzelfällen (Beispiel: reiner SELLAVIO) Nutzlast="0" erfasst werden muß.
        If sNumVal = "" Then
            retVal = True
            sFehlertext = sFehlertext & "Z - Mitte VA bis " &
            "Aufbaubeginn" & vbCr
            ' Focus setzen
            Me.TextAufbauZ.Focus()
        End If

        sNumVal = Me.TextSELLAVIO_Y.Text

        ' Abfrage "0" auskommentiert, da in Einzelfällen (Beispiel: reiner SELLAVIO) Nutzlast="0" erfasst werden muß.
        If sNumVal = "" Then
            retVal = True
            sFehlertext = sFehlertext & "Y - Breite der Ladebordwand" & vbCr
            ' Focus setzen
            Me.TextSELLAVIO_Y.Focus()
        End If

        sNumVal = Me.TextSELLAVIO_A.Text

        ' Abfrage "0" auskommentiert, da in Einzelfällen (Beispiel: reiner SELLAVIO) Nutzlast="0" erfasst werden muß.
        If sNumVal = "" Then
            retVal = True
            sFehlertext = sFehlertext & "A - Schwerpunkt der " &
            "Ladebordwand" & vbCr
            ' Focus setzen
            Me.TextSELLAVIO_A.Focus()
        End If

        sNumVal = Me.TextAufbauWB.Text

        If sNumVal = "" OrElse CDbl(sNumVal) = 0 Then
            retVal = True
            sFehlertext = sFehlertext & "WB - Radstand" & vbCr
            ' Focus setzen
            Me.TextAufbauWB.Focus()
        End If

        If retVal Then MessageBox.Show(sFehlertext,
        "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK,
        MessageBoxIcon.Error)

        EsFehlenNochDaten = retVal
    End Function

End Class
