' Computes how the loads of a two-axle chassis with a body, a crane, a tailgate, a driver and one
' extra load are shared between the front and rear axle, and writes results, reserves and limit
' warnings into the control's labels. The click handler first clears old error icons and results
' and lets EsFehlenNochDaten and a plausibility check stop the run; only then does it read every
' input as an integer. Each load is split between the two axles by the lever rule over the
' wheelbase, added to the empty chassis axle loads, and compared with the permitted values in
' kilograms and in percent. Limits, and the switches that turn the warnings on or off, come from
' settings.dat beside the executable, which is created with defaults when it is missing. Any
' runtime error in the handler, or in the functions it calls, lands in one handler that clears the
' results and marks the calculation as not done.
Partial Public Class Control_2Achs_Front_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Bold variant of Label66's font, created on the first calculation and reused on every later
    ''' click so that each run does not allocate a new Font.
    ''' </summary>
    Private fontBoldBerechnung As Font

    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click

        ' Any runtime error from here on jumps to zeigefehler, including failed CInt/CDbl
        ' conversions of non-numeric text, Integer overflow, division by zero and errors raised in
        ' called functions that have no handler of their own.
        On Error GoTo zeigefehler

        ' Error icons from the previous run are cleared first, because the limit checks further
        ' down only set icons and never remove them.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ClearErgebnis()

        ' Both guards leave TextCheckedBerechnung as it was; only a full run sets it to TRUE and
        ' only the error handler sets it to FALSE.
        If EsFehlenNochDaten() = True Then
            Exit Sub
        End If

        If AlleDatenPlausibel() = False Then
            Exit Sub
        End If

        ''Eingabewerte holen
        Dim ZulVA As Integer                = CInt(TextZulVA.Text)
        Dim ZulHA As Integer                = CInt(TextZulHA.Text)
        Dim ZulGG As Integer                = CInt(TextZulGG.Text)
        Dim LeerVA As Integer               = CInt(TextLeerVA.Text)
        Dim LeerHA As Integer               = CInt(TextLeerHA.Text)
        Dim LeerGG As Integer               = CInt(TextLeerGG.Text)
        ' The total weight below uses the entered empty weight LeerGG; GewichtFahrgestell is
        ' overwritten with LeerVA + LeerHA only for display, after SummeGG has already been taken.
        Dim GewichtFahrgestell As Integer   = LeerGG
        Dim AufbauGew As Integer            = CInt(TextAufbauGew.Text)
        Dim AufbauLaenge As Integer         = CInt(TextAufbauLaenge.Text)
        Dim AufbauWB As Integer             = CInt(TextAufbauWB.Text)
        Dim KranY As Integer                = CInt(TextKran_Y.Text)
        Dim KranGewicht As Integer          = CInt(TextKranGewicht.Text)
        Dim KranA As Integer                = CInt(TextKran_A.Text)
        Dim SELLAVIOGewicht As Integer           = CInt(TextSELLAVIOGewicht.Text)
        Dim SELLAVIO_A As Integer                = CInt(TextSELLAVIO_A.Text)
        Dim AufbauZ As Integer              = CInt(TextAufbauZ.Text)

        ''X2 (Aufbaumitte bis Mitte Hinterachse) und X1 (Mitte Vorderachse bis Aufbaumitte) berechnen
        Dim AufbauX2 As Integer = AufbauWB - (AufbauLaenge / 2 + AufbauZ + KranY)
        ' X2 is the wheelbase minus the body centre's position from the front axle (Z + Y + half
        ' the length). Example: WB 4500, AL 5000, Z 300, Y 700 gives X2 = 4500 - 3500 = 1000 and
        ' X1 = 3500. AL / 2 is a Double, so X2 is rounded when it is converted to Integer.
        Dim AufbauX1 As Integer = AufbauWB - AufbauX2

        ''Fahrer checken
        ZusaetzlicheGewichteAbfragen()

        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Label66.Font, FontStyle.Bold)
        Dim FontBold As Font = fontBoldBerechnung

        ''Fahrergewicht verteilen/berechnen
        Dim FahrerGewicht As Integer
        Dim FahrerX1 As Integer
        Dim FahrerX2 As Integer
        Dim FahrerVA As Integer
        Dim FahrerHA As Integer

        ' Lever rule: a load at distance X1 behind the front axle puts W*X2/WB on the front axle
        ' and W*X1/WB on the rear. Example: 80 kg at X1 = 900 with WB 4500 gives X2 = 3600, VA =
        ' 64 and HA = 16. A weight of zero or below skips the split and shows placeholders
        ' instead.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            ''Daten holen
            FahrerGewicht = CInt(TextFahrerGewicht.Text)
            FahrerX1 = CInt(TextFahrerX1.Text)
            FahrerX2 = AufbauWB - FahrerX1
            ''Berechnung
            FahrerVA = CInt((FahrerGewicht * FahrerX2) / AufbauWB)
            FahrerHA = CInt((FahrerGewicht * FahrerX1) / AufbauWB)
            ''Labels füllen
            Label83.Text = CStr(FahrerVA)
            Label81.Text = CStr(FahrerHA)
            Label113.Text = CStr(FahrerGewicht)
            ''Gewichtsverteilung im Diagramm/Zeichnung
            Label127.Text = "(X1 = " & CStr(FahrerX1) & " mm"
            Label132.Text = "X2 = " & CStr(FahrerX2) & " mm)"
        Else
            ''Berechnung
            FahrerVA = Nothing
            FahrerHA = Nothing
            ''Labels füllen
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            ''Grafik
            Label127.Text = ""
            Label132.Text = ""
        End If

        ''Sonstiges1 checken
        Dim Sonst1Gew As Integer
        Dim Sonst1_X1 As Integer
        Dim Sonst1_X2 As Integer
        Dim Sonst1VA As Integer
        Dim Sonst1HA As Integer

        ' Same lever-rule split for the free extra load, with its X1 entered directly as the
        ' distance from the front axle.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            ''Eingabewerte holen
            Sonst1Gew = CInt(TextBeschreibungGew1.Text)
            Sonst1_X1 = CInt(TextBeschreibung1X1.Text)
            Sonst1_X2 = AufbauWB - Sonst1_X1
            ''Berechnung
            Sonst1VA = CInt((Sonst1Gew * Sonst1_X2) / AufbauWB)
            Sonst1HA = CInt((Sonst1Gew * Sonst1_X1) / AufbauWB)
            ''Labels ausgeben
            Label88.Text = CStr(Sonst1VA)
            Label86.Text = CStr(Sonst1HA)
            Label111.Text = CStr(Sonst1Gew)
            ''Grafik
            Label126.Text = "(X1 = " & CStr(Sonst1_X1) & " mm"
            Label131.Text = "X2 = " & CStr(Sonst1_X2) & " mm)"
        Else
            Sonst1VA = Nothing
            Sonst1HA = Nothing
            ''Labels löschen
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            ''Grafik löschen
            Label126.Text = ""
            Label131.Text = ""
        End If

        ''Kran laden
        Dim KranGew As Integer
        Dim KranX1 As Integer
        Dim KranX2 As Integer
        Dim KranVA As Integer
        Dim KranHA As Integer

        ''Kran checken
        If CDbl(TextKranGewicht.Text) > 0 Then
            ''Eingabewerte holen
            KranGew = CInt(TextKranGewicht.Text)
            ' The crane's centre of gravity lies A1 forward of the end of its mounting space Z +
            ' Y. Example: Z 300, Y 700, A1 400 gives X1 = 600; with WB 4500 and 1000 kg, X2 =
            ' 3900, VA = 867 and HA = 133.
            KranX1 = CType(AufbauZ + KranY - CDbl(TextKran_A.Text), Integer)
            KranX2 = AufbauWB - KranX1
            ''Berechnung
            KranVA = CInt((KranGew * KranX2) / AufbauWB)
            KranHA = CInt((KranGew * KranX1) / AufbauWB)
            ''Labels ausgeben
            Label93.Text = CStr(KranVA)
            Label91.Text = CStr(KranHA)
            Label109.Text = CStr(KranGew)
            ''Grafik
            Label125.Text = "(X1 = " & CStr(KranX1) & " mm"
            Label130.Text = "X2 = " & CStr(KranX2) & " mm)"
        Else
            ''Berechnung
            KranVA = Nothing
            KranHA = Nothing
            ''Labels löschen
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            ''Grafik
            Label125.Text = ""
            Label130.Text = ""
        End If

        ''Ladebordwand checken
        Dim SELLAVIOGew As Integer
        Dim SELLAVIO_X1 As Integer
        Dim SELLAVIO_X2 As Integer
        Dim LBWVA As Integer
        Dim LBWHA As Integer

        If CDbl(TextSELLAVIOGewicht.Text) > 0 Then
            ''Eingabewerte holen
            SELLAVIOGew = CInt(TextSELLAVIOGewicht.Text)
            ' The tailgate sits A2 forward of the body's rear end (Z + Y + AL), so it normally
            ' lies behind the rear axle and X2 turns negative. Example: 300 + 700 + 5000 - 200 =
            ' 5800 and X2 = -1300; 500 kg then gives VA = -144 and HA = 644, which relieves the
            ' front axle.
            SELLAVIO_X1 = CType(AufbauZ + KranY + AufbauLaenge - CDbl(TextSELLAVIO_A.Text), Integer)
            SELLAVIO_X2 = AufbauWB - SELLAVIO_X1
            ''Berechnung
            LBWVA = CInt((SELLAVIOGew * SELLAVIO_X2) / AufbauWB)
            LBWHA = CInt((SELLAVIOGew * SELLAVIO_X1) / AufbauWB)
            ''Labels ausgeben
            Label98.Text = CStr(LBWVA)
            Label96.Text = CStr(LBWHA)
            Label77.Text = CStr(SELLAVIOGew)
            ''Grafik
            Label124.Text = "(X1 = " & CStr(SELLAVIO_X1) & " mm"
            Label129.Text = "X2 = " & CStr(SELLAVIO_X2) & " mm)"
        Else
            ''Berechnung
            LBWVA = Nothing
            LBWHA = Nothing
            ''Labels löschen
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            ''Grafik
            Label124.Text = ""
            Label129.Text = ""
        End If

        ''Nutzlastverteilung berechnen 
        Dim AufbauVA As Integer = CInt((AufbauGew * AufbauX2) / AufbauWB + LeerVA)
        Dim AufbauHA As Integer = CInt((AufbauGew * AufbauX1) / AufbauWB + LeerHA)

        ''Einzelgewichte addieren
        LabelVA.Font = FontBold
        LabelHA.Font = FontBold
        LabelGG.Font = FontBold

        ' The axle sums add shares that were each rounded separately, while SummeGG adds whole
        ' weights, so SummeVA + SummeHA can differ from SummeGG by a few kilograms.
        Dim SummeVA As Integer      = AufbauVA + FahrerVA + Sonst1VA + KranVA + LBWVA
        Dim SummeHA As Integer      = AufbauHA + FahrerHA + Sonst1HA + KranHA + LBWHA
        Dim SummeGG As Integer      = GewichtFahrgestell + FahrerGewicht + Sonst1Gew + KranGew + SELLAVIOGew + AufbauGew

        LabelVA.Text = CStr(SummeVA)
        LabelHA.Text = CStr(SummeHA)
        LabelGG.Text = CStr(SummeGG)

        ''Rest ausrechnen
        Dim DiffVA, DiffHA, DiffGG As Integer
        ' A positive difference is reserve and a negative one is overload against the permitted
        ' value.
        DiffVA = ZulVA - SummeVA
        DiffHA = ZulHA - SummeHA
        DiffGG = ZulGG - SummeGG

        ' Math.Abs hides the sign; the blocks below show it through the text, with "Reserve" in
        ' black for zero or positive values and "Überschreitung!" in red for negative ones.
        Label57.Text = CStr(Math.Abs(DiffVA))
        Label58.Text = CStr(Math.Abs(DiffHA))
        Label64.Text = CStr(Math.Abs(DiffGG))

        ''Überschreitung checken
        If DiffGG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf DiffGG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf DiffGG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        If DiffVA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf DiffVA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf DiffVA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        If DiffHA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf DiffHA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf DiffHA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        ''Prozent ausrechnen
        Dim ProzVA As Double = Math.Round(SummeVA * 100 / ZulVA, 1)
        Dim ProzHA As Double = Math.Round(SummeHA * 100 / ZulHA, 1)
        Dim ProzGG As Double = Math.Round(SummeGG * 100 / ZulGG, 1)

        LabelProzVA.Font = FontBold
        LabelProzHA.Font = FontBold
        Label119.Font = FontBold

        LabelProzVA.Text = CStr(ProzVA)
        LabelProzHA.Text = CStr(ProzHA)
        Label119.Text = CStr(ProzGG)

        ''Überhang ausrechnen und ausgeben
        Dim AufbauUeberhang As Integer = AufbauZ + KranY + AufbauLaenge - AufbauWB
        ' Overhang is how far the body end reaches behind the rear axle, taken relative to the
        ' wheelbase. Example: 300 + 700 + 5000 - 4500 = 1500 mm, and 1500*100/4500 = 33.3, shown
        ' as 33.
        Dim ProzUeberhang As Integer = CInt((AufbauUeberhang * 100) / AufbauWB)

        LabelProzUeberhang.Font = FontBold
        LabelProzUeberhang.Text = CStr(ProzUeberhang)

        ''Fahrgestell summieren
        Label78.Text = CStr(LeerVA)
        Label74.Text = CStr(LeerHA)
        ' Only for the chassis row of the table; SummeGG above already used LeerGG.
        GewichtFahrgestell = LeerVA + LeerHA
        Label115.Text = CStr(GewichtFahrgestell)

        ''Nutzlastverteilung Labels füllen
        Dim NutzlastVA As Integer = CInt((AufbauGew * AufbauX2) / AufbauWB)
        Dim NutzlastHA As Integer = CInt((AufbauGew * AufbauX1) / AufbauWB)
        Label103.Text = CStr(NutzlastVA)
        Label101.Text = CStr(NutzlastHA)
        Label73.Text = CStr(NutzlastVA + NutzlastHA)

        ''Gewichte verteilen, daher Eingabefenstereinstellen        
        If TextFahrerBeschreibung.Text = "" Then
            ' Each row caption is the user's description followed by a colon, or a fixed caption
            ' when the description is empty.
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = TextFahrerBeschreibung.Text & ":"
        End If

        If TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges:"
        Else
            Label90.Text = TextBeschreibung1.Text & ":"
        End If

        If TextKran.Text = "" Then
            Label95.Text = "Kran:"
        Else
            Label95.Text = TextKran.Text & ":"
        End If

        If TextSELLAVIO.Text = "" Then
            Label100.Text = "Ladebordwand:"
        Else
            Label100.Text = TextSELLAVIO.Text & ":"
        End If

        ''LimitCheck
        Dim settings As New cls_PropertyBag(Of String, String)  ''"settings.dat" einlesen (oder erzeugen)
        ' settings.dat is looked up in the application base directory; when it is missing,
        ' EinstellungenDialog writes a default file there before ReadContentsFromFile reads it.
        Dim SettingsFile As String = AppDomain.CurrentDomain.BaseDirectory()
        SettingsFile += "settings.dat"

        If IO.File.Exists(SettingsFile) = False Then
            Dim myEinstellungsDialog As New EinstellungenDialog
            myEinstellungsDialog.ErzeugeStandardEinstellungsFile(SettingsFile)
            myEinstellungsDialog.Dispose()
        End If

        settings.ReadContentsFromFile(SettingsFile)

        ''vorher initialisieren
        Dim VA_MIND_P As Integer

        ''Vorderachsbetrachtung
        If settings.GetValue("Boolean", "Check_VA_2A") = False Then
            ' Each Check_ flag turns its limit on when False; when True the check is skipped and
            ' the colours are set back to black. Going above the front-axle percentage VA_2A turns
            ' LabelVA red and puts an icon next to Label51.
            If ProzVA > settings.GetValue("Integer", "VA_2A") Then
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

        If settings.GetValue("Boolean", "Check_Mind_VA_2A") = False Then
            ' The minimum front-axle load is a percentage of the actual total weight. Example: 25
            ' % of 12000 kg is 3000 kg; the minimum is shown beside the maximum only when it is
            ' below ZulVA.
            VA_MIND_P = CInt(settings.GetValue("Integer", "Mind_VA_2A"))

            Dim VA_MIND_KG As Integer = CInt((VA_MIND_P * SummeGG) / 100)

            If VA_MIND_KG < ZulVA Then
                Label69.Text = "(mind. " & CStr(VA_MIND_KG) & " kg | max. " & CStr(ZulVA) & " kg)"
            Else
                Label69.Text = "(max. " & CStr(ZulVA) & " kg)"
            End If

            ' Actual front share of the total weight, to one decimal, compared with the same
            ' Mind_VA_2A percentage.
            Dim Mind_VA_Ist As Double = Math.Round(SummeVA * 100 / SummeGG, 1)

            If Mind_VA_Ist < settings.GetValue("Integer", "Mind_VA_2A") Then
                ' The minimum-load warning is raised only while the front axle is below its own
                ' upper limit. Otherwise the upper-limit warning stands, and the reserve colours
                ' go back to black only if the front axle is not overloaded in kilograms.
                If ProzVA < settings.GetValue("Integer", "VA_2A") Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & CStr(Mind_VA_Ist) & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & settings.GetValue("Integer", "Mind_VA_2A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    ' The note is appended to the reserve or overload text set earlier, so that
                    ' text must be written before this block runs.
                    Label35.Text &= ", Mindest-VA-Last (" & settings.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"
                Else   ''Rückstellen, falls VA-Limit greift
                    Label69.ForeColor = Color.Black
                    If DiffVA >= 0 Then
                        Label57.ForeColor = Color.Black
                        Label35.ForeColor = Color.Black
                    End If
                End If
            End If
        Else     ''Rückstellen, falls Check_Mind_VA_2A = true
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & CStr(ZulVA) & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        ''Hinterachsbetrachtung
        If settings.GetValue("Boolean", "Check_HA_2A") = False Then
            ' A negative rear percentage also raises the red warning. The message text is chosen
            ' by comparing ProzHA with the separate Achslasten_2A value: above it the message
            ' reads too large, otherwise too low.
            If ProzHA > settings.GetValue("Integer", "HA_2A") OrElse ProzHA < 0 Then
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If ProzHA > settings.GetValue("Integer", "Achslasten_2A") Then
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

        If settings.GetValue("Boolean", "Check_Ueberhang_2A") = False Then
            ' Only the overhang percentage is checked; the label turns red and gets an icon at
            ' Label63 when it exceeds Ueberhang_2A.
            If ProzUeberhang > settings.GetValue("Integer", "Ueberhang_2A") Then
                LabelZeichnungUeberhang.ForeColor = Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        ''Gesamtgewicht-Check
        If settings.GetValue("Boolean", "Check_GG_2A") = False Then
            ' Total weight in percent of the permitted total, checked against GG_2A in the same
            ' way as the front axle.
            If ProzGG > settings.GetValue("Integer", "GG_2A") Then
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

        ''max. zGG / ZHA ausrechnen und einfügen
        Label68.Text = "(max. " & CStr(ZulHA) & " kg)"
        Label117.Text = "(max. " & CStr(ZulGG) & " kg)"

        ''Zeichnung Text geben
        LabelZeichnungLaenge.Text = "AL = " & CStr(AufbauLaenge)
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(AufbauUeberhang)
        LabelZeichnungWB.Text = "WB = " & CStr(AufbauWB)
        LabelZeichnungX1.Text = "X1 = " & CStr(AufbauX1)
        LabelZeichnungX2.Text = "X2=" & CStr(AufbauX2)
        LabelZeichnungZ.Text = "Z = " & CStr(AufbauZ)
        LabelZeichnungY.Text = "Y = " & CStr(KranY)
        ' A1 and A2 are shown as typed, not as converted integers.
        LabelZeichnungA2.Text = "A2 = " & TextSELLAVIO_A.Text
        LabelZeichnungA1.Text = "A1 = " & TextKran_A.Text
        Label118.Text = "(X1 = " & CStr(AufbauX1) & " mm"
        Label128.Text = "X2 = " & CStr(AufbauX2) & " mm)"

        ''falls erfolgreich, checkbox zulassen
        TextCheckedBerechnung.Text = "TRUE"
        'When the button is clicked with the mouse:
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If

        ' Keeps the successful path out of the error handler below.
        Exit Sub
zeigefehler:
        ' Results are cleared so that no partial figures from the failed run stay visible.
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
    End Sub

    ''' <summary>
    ''' Returns True when a required input is missing and shows one message that lists every missing
    ''' field. Permitted loads, empty weights, body length and wheelbase must be non-empty and
    ''' nonzero. The body, crane and tailgate weights and the Z, Y, A1 and A2 distances only need to
    ''' be non-empty, since zero is valid there. OrElse keeps CDbl from running on an empty string;
    ''' non-numeric text still makes CDbl fail, and the caller's error handler catches that.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean

        Dim DatenFehlen As Boolean = False
        Dim meldung As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ''Fahrgestelldaten checken
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            DatenFehlen = True
            meldung += "zul. Achslast Vorderachse" + vbCr
            ' Focus moves for every missing field, so the last missing one in check order keeps
            ' the focus, with WB checked last.
            TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            DatenFehlen = True
            meldung += "zul. Achslast Hinterachse" + vbCr
            TextZulHA.Focus()
        End If
        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            DatenFehlen = True
            meldung += "zul. Gesamtgewicht" + vbCr
            TextZulGG.Focus()
        End If
        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            DatenFehlen = True
            meldung += "Fahrgestell leer Vorderachse" + vbCr
            TextLeerVA.Focus()
        End If
        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            DatenFehlen = True
            meldung += "Fahrgestell leer Hinterachse" + vbCr
            TextLeerHA.Focus()
        End If
        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            DatenFehlen = True
            meldung += "Fahrgestell Leergewicht" + vbCr
            TextLeerGG.Focus()
        End If
        ''Aufbaudaten checken
        If TextAufbauGew.Text = "" Then
            DatenFehlen = True
            meldung += "Gewicht Nutzlast/Aufbau" + vbCr
            TextAufbauGew.Focus()
        End If

        ''Kranbodywerte checken
        If TextKranGewicht.Text = "" Then
            DatenFehlen = True
            meldung += "Gewicht des Krans" + vbCr
            TextKranGewicht.Focus()
        End If
        If TextSELLAVIOGewicht.Text = "" Then
            DatenFehlen = True
            meldung += "Gewicht Ladebordwand" + vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        If TextAufbauLaenge.Text = "" OrElse CDbl(TextAufbauLaenge.Text) = 0 Then
            DatenFehlen = True
            meldung += "AL - Aufbaulänge außen" + vbCr
            TextAufbauLaenge.Focus()
        End If
        If TextAufbauZ.Text = "" Then
            DatenFehlen = True
            meldung += "Z - Mitte VA bis Kranbeginn" + vbCr
            TextAufbauZ.Focus()
        End If
        If TextKran_Y.Text = "" Then
            DatenFehlen = True
            meldung += "Y - Breite des Krans" + vbCr
            TextKran_Y.Focus()
        End If
        If TextKran_A.Text = "" Then
            DatenFehlen = True
            meldung += "A1 - Schwerpunkt des Krans" + vbCr
            TextKran_A.Focus()
        End If
        If TextSELLAVIO_A.Text = "" Then
            DatenFehlen = True
            meldung += "A2 - Schwerpunkt der Ladebordwand" + vbCr
            TextSELLAVIO_A.Focus()
        End If
        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            DatenFehlen = True
            meldung += "WB - Radstand" + vbCr
            TextAufbauWB.Focus()
        End If

        ' One message box collects all missing fields instead of stopping at the first one.
        If DatenFehlen = True Then
            MessageBox.Show(meldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return DatenFehlen

    End Function


End Class
