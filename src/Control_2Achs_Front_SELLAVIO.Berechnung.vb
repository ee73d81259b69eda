' Computes the front and rear axle loads, gross weight, reserves and overhang of a two-axle
' vehicle carrying a body, a crane, a SELLAVIO unit, a driver and one further load, and writes the
' results into the control's labels. The click handler reads every input text box as whole
' numbers. It splits each load onto the two axles by the lever rule over the wheelbase WB, adds
' the unladen axle loads and compares the sums with the permitted values. Percentage limits are
' then read from settings.dat in the application folder, which is created with defaults when
' absent, and each enabled check colours labels red and sets error icons. Any run-time error
' during the calculation jumps to the Fehler handler, which clears the results and marks the
' calculation as not done.
Imports System.Drawing.Drawing2D
Imports System.IO

Partial Public Class Control_2Achs_Front_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Bold font for the result labels, created on the first calculation and reused on every later
    ''' click instead of being rebuilt each time.
    ''' </summary>
    Private fontBoldBerechnung As Font

    ' ####################################################################################
    ' Button zum Starten der Berechnung
    Private Sub ButtonStartCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs) _
Handles ButtonStartCalc.Click
        ' Any run-time error below, such as CInt or CDbl on non-numeric text, jumps to Fehler, so
        ' a bad input box aborts the whole calculation instead of leaving half-filled results.
        On Error GoTo Fehler


        ' Old error icons and results are cleared first, so warnings from a previous run cannot
        ' remain visible when the new values pass.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")
        ClearErgebnis()

        ' The calculation stops silently here if the validation methods report missing or
        ' implausible data; the error messages come from those methods.
        If EsFehlenNochDaten() Then Exit Sub

        If Not AlleDatenPlausibel() Then Exit Sub

        ' Variablen deklarieren
        Dim X2, X1, X2Fahrer, X1Fahrer, X2Sonstiges, X1Sonstiges, X2Kran, X1Kran, _
            X2SELLAVIO, X1SELLAVIO, GewVorne As Integer
        Dim VA1, VA2, VA3, VA4, HA1, HA2, HA3, HA4 As Integer
        Dim FahrerGesamt, SonstigesGesamt, KranGesamt, SELLAVIOGesamt As Integer

        ' Eingabe-Textboxen lesen und in die Variablen schreiben
        Dim VaZul As Integer = CInt(TextZulVA.Text)
        Dim HaZul As Integer = CInt(TextZulHA.Text)
        Dim GGZul As Integer = CInt(TextZulGG.Text)
        ' vorn Leer
        Dim LeerVA As Integer = CInt(TextLeerVA.Text)
        ' hinten Leer
        Dim LeerHA As Integer = CInt(TextLeerHA.Text)
        ' gesamt Leer
        Dim LeerGG As Integer = CInt(TextLeerGG.Text)
        ' SummeLeerGew starts as the entered total unladen weight and goes into GesamtGewicht; it
        ' is overwritten later with LeerVA + LeerHA only for display.
        Dim SummeLeerGew As Integer = LeerGG
        ' Aufbau
        Dim AufbauGew As Integer = CInt(TextAufbauGew.Text)
        Dim AufbauLaenge As Integer = CInt(TextAufbauLaenge.Text)
        Dim WB As Integer = CInt(TextAufbauWB.Text)
        Dim Kran_Y As Integer = CInt(TextKran_Y.Text)
        Dim KranGew As Integer = CInt(TextKranGewicht.Text)
        Dim Kran_A As Integer = CInt(TextKran_A.Text)
        Dim SELLAVIO_Y As Integer = CInt(TextSELLAVIO_Y.Text)
        Dim SELLAVIOGew As Integer = CInt(TextSELLAVIOGewicht.Text)
        Dim SELLAVIO_A As Integer = CInt(TextSELLAVIO_A.Text)
        Dim Aufbau_Z As Integer = CInt(TextAufbauZ.Text)

        ' X1, X2 berechnen
        X2 = CInt(WB - (AufbauLaenge / 2 + Aufbau_Z + Kran_Y))
        ' X1 is the body's centre of gravity measured from the front axle, AufbauLaenge/2 +
        ' Aufbau_Z + Kran_Y, and X2 its distance to the rear axle; e.g. WB 4000, length 3000, Z
        ' 500, Y 800 gives X1 = 2800 and X2 = 1200.
        X1 = WB - X2

        ' Called before the driver, other-load, crane and SELLAVIO text boxes are read below.
        ZusaetzlicheGewichteAbfragen()

        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Label66.Font, FontStyle.Bold)
        Dim FontBold As Font = fontBoldBerechnung

        ' Grösse und Schwerpunkt der einzelnen Gewichte in Textboxen (oben rechts) eintragen


        ' Fahrer
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            Dim FahrerGewicht As Integer = CInt(TextFahrerGewicht.Text)
            X1Fahrer = CInt(TextFahrerX1.Text)
            X2Fahrer = WB - X1Fahrer
            ' Lever rule with X1Fahrer taken from the front axle; e.g. 75 kg at X1 = 400 with WB =
            ' 4000 gives CInt(67.5) = 68 front and CInt(7.5) = 8 rear, so rounding each share
            ' separately can make the sum differ from the weight by one.
            VA1 = CInt((FahrerGewicht * X2Fahrer) / WB)  ' gibt den Vorderachsdruck durch Fahrer an
            HA1 = CInt((FahrerGewicht * X1Fahrer) / WB)  ' gibt den Hinterachsdruck durch Fahrer an
            Label83.Text = CStr(VA1)
            Label81.Text = CStr(HA1)
            Label113.Text = CStr(FahrerGewicht)
            FahrerGesamt = FahrerGewicht

            Label127.Text = "(X1 = " & CStr(X1Fahrer) & " mm"
            Label132.Text = "X2 = " & CStr(X2Fahrer) & " mm)"
        Else
            VA1 = 0
            HA1 = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            FahrerGesamt = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        ' Sonstiges
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            Dim SonstigesGewicht As Integer = CInt(TextBeschreibungGew1.Text)
            X1Sonstiges = CInt(TextBeschreibung1X1.Text)
            X2Sonstiges = WB - X1Sonstiges
            VA2 = CInt((SonstigesGewicht * X2Sonstiges) / WB)  ' gibt den Vorderachsdruck durch Sonstiges an
            HA2 = CInt((SonstigesGewicht * X1Sonstiges) / WB)  ' gibt den Hinterachsdruck durch Sonstiges an
            Label88.Text = CStr(VA2)
            Label86.Text = CStr(HA2)
            Label111.Text = CStr(SonstigesGewicht)
            SonstigesGesamt = SonstigesGewicht

            Label126.Text = "(X1 = " & CStr(X1Sonstiges) & " mm"
            Label131.Text = "X2 = " & CStr(X2Sonstiges) & " mm)"
        Else
            VA2 = 0
            HA2 = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            SonstigesGesamt = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        ' Kran
        If CDbl(TextKranGewicht.Text) > 0 Then
            Dim KranGewicht As Integer = CInt(TextKranGewicht.Text)
            ' The crane's centre lies A before the crane position Z + Y1; e.g. Z 500, Y 800, A 300
            ' gives X1Kran = 1000. The text of TextKran_A is converted to a number implicitly in
            ' this expression.
            X1Kran = CInt(Aufbau_Z + Kran_Y - TextKran_A.Text)
            X2Kran = WB - X1Kran
            VA3 = CInt((KranGewicht * X2Kran) / WB)  ' gibt den Vorderachsdruck durch Kran an
            HA3 = CInt((KranGewicht * X1Kran) / WB)  ' gibt den Hinterachsdruck durch Kran an
            Label93.Text = CStr(VA3)
            Label91.Text = CStr(HA3)
            Label109.Text = CStr(KranGewicht)
            KranGesamt = KranGewicht

            Label125.Text = "(X1 = " & CStr(X1Kran) & " mm"
            Label130.Text = "X2 = " & CStr(X2Kran) & " mm)"
        Else
            VA3 = 0
            HA3 = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            KranGesamt = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        ' SELLAVIO-hinten
        If CDbl(TextSELLAVIOGewicht.Text) > 0 Then
            Dim SELLAVIOGewicht As Integer = CInt(TextSELLAVIOGewicht.Text)
            ' The SELLAVIO unit is placed A before the rear end of the body, Z + Y1 +
            ' AufbauLaenge, so its X1 is usually larger than WB and X2 becomes negative, which
            ' lifts the front axle and loads the rear axle by more than the unit's own weight.
            X1SELLAVIO = CInt(Aufbau_Z + Kran_Y + AufbauLaenge - TextSELLAVIO_A.Text)
            X2SELLAVIO = WB - X1SELLAVIO
            VA4 = CInt((SELLAVIOGewicht * X2SELLAVIO) / WB)  ' gibt den Vorderachsdruck durch SELLAVIO an
            HA4 = CInt((SELLAVIOGewicht * X1SELLAVIO) / WB)  ' gibt den Hinterachsdruck durch SELLAVIO an
            Label98.Text = CStr(VA4)
            Label96.Text = CStr(HA4)
            Label77.Text = CStr(SELLAVIOGewicht)
            SELLAVIOGesamt = SELLAVIOGewicht

            Label124.Text = "(X1 = " & CStr(X1SELLAVIO) & " mm"
            Label129.Text = "X2 = " & CStr(X2SELLAVIO) & " mm)"
        Else
            VA4 = 0
            HA4 = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            SELLAVIOGesamt = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ' GewVorne is the front-axle load from the empty vehicle plus the body's front share.
        ' GewHinten below is the matching rear load. The actual overhang is AbsUEberhang.
        GewVorne = CInt(AufbauGew * X2 / WB + LeerVA)
        ' Example: a body of 1000 kg with X1 = 2800, X2 = 1200 and WB = 4000 adds 300 kg to the
        ' front and 700 kg to the rear.
        Dim GewHinten As Integer = CInt(AufbauGew * X1 / WB + LeerHA)

        ' Geamtgewichte in Variablen schreiben und anzeigen

        LabelVA.Font = FontBold
        LabelHA.Font = FontBold
        LabelGG.Font = FontBold

        ' Vorderachslast setzt sich aus Aufbau-vorn, Leer-vorn, Fahrer-vorn, Sonstiges-vorn, Kran-vorn und SELLAVIO-vorn zusammen
        Dim GesamtVA As Integer = GewVorne + VA1 + VA2 + VA3 + VA4
        ' Hinterachslast setzt sich aus Aufbau-hinten, Leer-hinten, Fahrer-hinten, Sonstiges-hinten, Kran-hinten und SELLAVIO-hinten zusammen
        Dim GesamtHA As Integer = GewHinten + HA1 + HA2 + HA3 + HA4
        ' Gesamtgewicht setzt sich aus Leergewicht gesamt, Knickaufbau, KranGewicht, SELLAVIOGewicht, Fahrer und Sonstiges zusammen
        Dim GesamtGewicht As Integer = SummeLeerGew + FahrerGesamt + SonstigesGesamt + KranGesamt + _
            SELLAVIOGesamt + AufbauGew

        LabelVA.Text = CStr(GesamtVA)
        LabelHA.Text = CStr(GesamtHA)
        LabelGG.Text = CStr(GesamtGewicht)

        ' Reserve errechnen
        Dim ResVA As Integer = VaZul - GesamtVA
        Dim ResHA As Integer = HaZul - GesamtHA
        Dim ResGG As Integer = GGZul - GesamtGewicht
        ' Only the amount of each reserve is shown; whether it is a reserve or an overrun is shown
        ' by the colour and text chosen just below.
        Label57.Text = CStr(Math.Abs(ResVA))
        Label58.Text = CStr(Math.Abs(ResHA))
        Label64.Text = CStr(Math.Abs(ResGG))
        ' Vorzeichenrichtige Beschriftungen
        If ResGG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf ResGG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf ResGG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If
        If ResVA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf ResVA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf ResVA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If
        If ResHA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf ResHA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf ResHA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        ' Prozentualen Anteil der Achslasten am Gesamtgewicht berechnen und anzeigen
        Dim ProzVA As Double = Math.Round(GesamtVA * 100 / VaZul, 1)
        ' These percentages are relative to the permitted load of the same axle or vehicle, not to
        ' the actual gross weight; e.g. GesamtVA 3300 against VaZul 3500 gives 94.3.
        Dim ProzHA As Double = Math.Round(GesamtHA * 100 / HaZul, 1)
        Dim ProzGG As Double = Math.Round(GesamtGewicht * 100 / GGZul, 1)

        LabelProzVA.Font = FontBold
        LabelProzHA.Font = FontBold
        Label119.Font = FontBold
        LabelProzVA.Text = CStr(ProzVA)
        LabelProzHA.Text = CStr(ProzHA)
        Label119.Text = CStr(ProzGG)

        ' Prozentualen Überhang berechnen und anzeigen
        Dim AbsUEberhang As Integer = Aufbau_Z + Kran_Y + AufbauLaenge + SELLAVIO_Y - WB
        ' Overhang is how far the rear end, including SELLAVIO_Y, reaches behind the rear axle;
        ' e.g. 500 + 800 + 3000 + 200 − 4000 = 500 mm, and 500 × 100 / 4000 = 12.5, which CInt
        ' rounds to 12.
        Dim ProzUeberhang As Integer = CInt(AbsUEberhang * 100 / WB)

        LabelProzUeberhang.Font = FontBold
        LabelProzUeberhang.Text = CStr(ProzUeberhang)


        ' Leerfahrzeugdaten anzeigen
        Label78.Text = CStr(LeerVA)
        Label74.Text = CStr(LeerHA)

        ' Only the displayed unladen sum changes here; GesamtGewicht has already been computed
        ' from LeerGG.
        SummeLeerGew = LeerVA + LeerHA
        Label115.Text = CStr(SummeLeerGew)

        ' Knickaufbaudaten anzeigen
        Dim GewVAKA As Integer = CInt(AufbauGew * X2 / WB)
        ' Same body shares as inside GewVorne and GewHinten, rounded on their own so the display
        ' shows the body alone without the unladen loads.
        Dim GewHAKA As Integer = CInt(AufbauGew * X1 / WB)
        Label103.Text = CStr(GewVAKA)
        Label101.Text = CStr(GewHAKA)
        Label73.Text = CStr(GewVAKA + GewHAKA)

        ' Andere Beschriftungen ersetzen
        If TextFahrerBeschreibung.Text = "" Then
            ' An empty description falls back to the default caption; otherwise the user's text
            ' plus a colon is used.
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = TextFahrerBeschreibung.Text & ":"
        End If
        ' Sonstiges
        If TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges:"
        Else
            Label90.Text = TextBeschreibung1.Text & ":"
        End If
        ' Kran
        If TextKran.Text = "" Then
            Label95.Text = "Kran:"
        Else
            Label95.Text = TextKran.Text & ":"
        End If
        ' SELLAVIO
        If TextSELLAVIO.Text = "" Then
            Label100.Text = "Ladebordwand:"
        Else
            Label100.Text = TextSELLAVIO.Text & ":"
        End If


        ' ####################################################################################
        '
        ' Prüfe, ob Grenzwerte überschritten sind; entsprechende Textboxen einfärben
        '
        '
        ' ####################################################################################


        Dim ds As cls_PropertyBag(Of String, String) = New cls_PropertyBag(Of String, String)
        Dim dateiname As String
        ' settings.dat is looked up in the application's base directory, not the current working
        ' directory.
        dateiname = AppDomain.CurrentDomain.BaseDirectory

#Region "globale Einstellungen einlesen"

        dateiname = dateiname & "settings.dat"

        ' A default settings file is written first when none exists, so ReadContentsFromFile
        ' always has a file to read.
        If Not File.Exists(dateiname) Then
            ' Eine Datei mit Standardeinstellungen erzeugen, wenn noch keine Datei existiert
            Dim dlgEinst As New EinstellungenDialog
            dlgEinst.ErzeugeStandardEinstellungsFile(dateiname)
            dlgEinst.Dispose()
        End If
        '
        ' Globale Einstellungen einlesen
        ds.ReadContentsFromFile(dateiname)

        ' Ergebnisse prüfen und Textboxen entsprechend einfärben

#End Region

        ' VA_2A
        If CBool(ds.GetValue("Boolean", "Check_VA_2A")) = False _
            AndAlso ProzVA > CDbl(ds.GetValue("Integer", "VA_2A")) Then
            ' Each Check_ flag works as a switch to skip: the limit is tested only when the stored
            ' Boolean is False. The ProzVA value compared here is relative to VaZul.
            LabelVA.ForeColor = Color.Red
            ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)     ' Fehlerhinweis ausrichten
            ErrTxtIconsVA.SetIconPadding(Label51, 0)
            ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
        Else
            ' When the front-axle check passes or is skipped, the reserve labels are set back to
            ' black even if ResVA was negative; the text chosen above still reads as an overrun.
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        ' Min_VA_2A
        If CBool(ds.GetValue("Boolean", "Check_Mind_VA_2A")) = False Then
            ' The minimum front-axle load is a percentage of the actual gross weight; e.g. 25 % of
            ' 7000 kg gives 1750 kg, and the minimum is shown only while it is below VaZul.
            Dim Min_VA_in_kg As Integer = CInt(CInt(ds.GetValue("Integer", "Mind_VA_2A")) * GesamtGewicht / 100)
            If Min_VA_in_kg < VaZul Then
                Label69.Text = "(mind. " & CStr(Min_VA_in_kg) & " kg | max. " & CStr(VaZul) & " kg)"
            Else
                Label69.Text = "(max. " & CStr(VaZul) & " kg)"
            End If

            '
            ' Prozentualen Anteil der Vorderachsachslast am Gesamtgewicht berechnen und anzeigen
            '
            Dim MinProzVA As Double

            ' Unlike ProzVA, this share is taken against the actual gross weight; e.g. 3300 of
            ' 7000 kg gives 47.1 %.
            MinProzVA = Math.Round(GesamtVA * 100 / GesamtGewicht, 1)

            If MinProzVA < CDbl(ds.GetValue("Integer", "Mind_VA_2A")) Then
                ' The minimum warning is raised only while the front axle is not already flagged
                ' as too high, so the two front-axle warnings do not appear together.
                If ProzVA < CDbl(ds.GetValue("Integer", "VA_2A")) Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)     ' Fehlerhinweis ausrichten
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" _
                    & MinProzVA & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " _
                    & ds.GetValue("Integer", "Mind_VA_2A") & "% des jeweiligen " & _
            "Fahrzeuggewichtes sein"
                    )

                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    ' The minimum-load warning is appended to the reserve/overrun text already set
                    ' above, not written in its place.
                    Label35.Text &= ", Mindest-VA-Last (" & ds.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Color.Black
                    ' Black is restored only if the reserve is not negative, so a red overrun from
                    ' the reserve check stays red.
                    If ResVA >= 0 Then
                        Label57.ForeColor = Color.Black
                        Label35.ForeColor = Color.Black
                    End If
                End If
            End If

        Else    ' Mindest-VA-Last soll nicht geprüft werden
            ' With the minimum check skipped, only the maximum front-axle load is shown in
            ' Label69.
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & CStr(VaZul) & " kg)"

            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black

        End If

        ' HA_2A
        If CBool(ds.GetValue("Boolean", "Check_HA_2A")) = False _
            AndAlso (ProzHA > CDbl(ds.GetValue("Integer", "HA_2A")) _
                    OrElse ProzHA < 0) Then
            ' The rear axle is also flagged when its percentage is negative, which happens only if
            ' the summed rear load is negative.
            LabelHA.ForeColor = Color.Red
            ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)     ' Fehlerhinweis ausrichten
            ErrTxtIconsHA.SetIconPadding(Label52, 0)

            ' The message is chosen by comparing with the Achslasten_2A setting, not HA_2A: above
            ' it reads "too large", otherwise "too low".
            If ProzHA > CDbl(ds.GetValue("Integer", "Achslasten_2A")) Then
                ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu groß!")
            Else : ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu niedrig!")
            End If
        Else
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
        End If

        ' Ueberhang_2A
        If CBool(ds.GetValue("Boolean", "Check_Ueberhang_2A")) = False _
            AndAlso ProzUeberhang > CDbl(ds.GetValue("Integer", "Ueberhang_2A")) Then
            ' Only the drawing label and the icon mark the overhang; the percentage label keeps
            ' its colour.
            LabelZeichnungUeberhang.ForeColor = Color.Red
            ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)     ' Fehlerhinweis ausrichten
            ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)

            ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
        End If

        ' GG_2A
        If CBool(ds.GetValue("Boolean", "Check_GG_2A")) = False _
            AndAlso ProzGG > CDbl(ds.GetValue("Integer", "GG_2A")) Then
            ' As with the front axle, a passing check resets the gross-weight reserve labels to
            ' black.
            LabelGG.ForeColor = Color.Red
            ErrTxtIconsGG.SetIconAlignment(Label120, ErrorIconAlignment.MiddleRight)    ' Fehlerhinweis ausrichten
            ErrTxtIconsGG.SetIconPadding(Label120, 0)

            ErrTxtIconsGG.SetError(Label120, "Gesamtgewicht zu groß!")
        Else
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
        End If

        ' The rear axle and gross weight captions always show only the maximum; no minimum exists
        ' for them.
        Label68.Text = "(max. " & CStr(HaZul) & " kg)"
        Label117.Text = "(max. " & CStr(GGZul) & " kg)"

        '
        ' Erzeugen der Zeichnung
        '
        LabelZeichnungLaenge.Text = "AL = " & AufbauLaenge            ' Länge "L" angeben
        ' The drawing captions reuse the computed X1, X2 and overhang, so they always match the
        ' figures used in the checks above.
        LabelZeichnungUeberhang.Text = "Überhang = " & AbsUEberhang  ' Überhang "Y" anzeigen
        LabelZeichnungWB.Text = "WB = " & WB
        LabelZeichnungX1.Text = "X1 = " & X1
        LabelZeichnungX2.Text = "X2=" & X2
        LabelZeichnungZ.Text = "Z = " & Aufbau_Z
        LabelZeichnungY1.Text = "Y1=" & Kran_Y      ' Y1 Kran
        LabelZeichnungY2.Text = "Y2=" & SELLAVIO_Y               ' Y2 Ladebordwand
        ' A1 and A2 are shown as typed in their text boxes, not as the converted numbers.
        LabelZeichnungA2.Text = "A2 = " & TextSELLAVIO_A.Text
        LabelZeichnungA1.Text = "A1 = " & TextKran_A.Text

        Label118.Text = "(X1 = " & CStr(X1) & " mm"
        Label128.Text = "X2 = " & CStr(X2) & " mm)"

        '
        ' used by Event Change in Textboxes, so that the calculation is stopped if something's been changed
        TextCheckedBerechnung.Text = "TRUE"
        ' Save to database in case calculation is executed from FormMouseClick-Event
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString()) = 0 Then
            ' e.ToString() returns the type name of the event arguments, so a call with
            ' MouseEventArgs also ticks the save checkbox, whereas a plain button click does not.
            CheckBoxSpeichern.Checked = True
        End If


        Exit Sub

Fehler:
        ' Reached from any run-time error above; results shown so far are cleared before the
        ' message appears.
        ClearErgebnis()
        ' Ergebnisfeld löschen

        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)


        ' used by Event Change in Textboxes, so that the calculation is stopped if something's been changed
        TextCheckedBerechnung.Text = "FALSE"
    End Sub


End Class
