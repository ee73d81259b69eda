' Computes the axle loads of a two-axle vehicle carrying a body and a cooling unit. It reads
' permitted and empty loads, body geometry and optional extra weights (driver, two equipment
' items, cooler) from text boxes. Each weight is split onto the front (VA) and rear (HA) axle by
' the lever rule over the wheelbase WB, and the shares are summed with the empty loads. It then
' shows reserve or excess and percent of the permitted load, and flags limit breaches using
' thresholds read from settings.dat. The click handler runs EsFehlenNochDaten and
' AlleDatenPlausibel as gates before any conversion, and sets TextCheckedBerechnung to "TRUE" on
' success or "FALSE" in its error handler.
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts

Imports System.Drawing.Text
Partial Public Class Control_2Achs_Kuehl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Bold font built from Label66's font on the first calculation and kept for later clicks, so
    ''' each run reuses the same Font object instead of creating a new one.
    ''' </summary>
    Private fontBoldBerechnung As Font

    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click

        ' Unstructured handler: a failed CInt/CDbl here or inside the called gate functions (which
        ' have no handler of their own) jumps to ErrorHandler, which clears the results and shows
        ' the invalid-data message.
        On Error GoTo ErrorHandler

        ' Error icons from the previous run are cleared first, because the limit checks further
        ' down only set them when a limit is broken and never remove them.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        Call ClearErgebnis()

        ' The presence check must run before any CInt below, since empty text would otherwise
        ' raise an error; it shows its own message listing every missing field.
        If EsFehlenNochDaten() = True Then Exit Sub

        ' Runs only after all required fields are known to be present, because it converts the
        ' permitted loads with CInt.
        If AlleDatenPlausibel() = False Then Exit Sub

        Dim intZulVA, intZulHA, intZulGG As Integer
        Dim intLeerVA, intLeerHA, intLeerGG As Integer
        Dim intAufbauGewicht, intAufbauLaenge, intWB As Integer
        Dim intKuehlGewicht, intKuehl_A As Integer
        Dim intBeschreibungGew1, intBeschreibung1X1, intBeschreibung1X2 As Integer
        Dim intBeschreibung1GewVA, intBeschreibung1GewHA As Integer
        Dim intBeschreibungGew2, intBeschreibung2X1, intBeschreibung2X2 As Integer
        Dim intBeschreibung2GewVA, intBeschreibung2GewHA As Integer
        Dim intKuehlGewHA, intKuehlGewVA As Integer
        Dim intFahrerGewicht, intFahrerX1, intFahrerX2, intFahrerGewHA, intFahrerGewVA As Integer
        Dim intKuehl_X1, intKuehl_X2 As Integer
        Dim intLasterhoehung, intLasterhoehungHA, intAufbauZ, intAufbauX2, intAufbauX1 As Integer
        Dim intLadeGG, intLadeVA, intLadeHA As Integer
        Dim intAufbauGewHA, intAufbauGewVA As Integer
        Dim fontBoldLabels As System.Drawing.Font
        Dim intZulrestVA, intZulrestHA, intZulrestGG As Integer
        Dim dProzVAvomGG As Double
        Dim dLadeProzVA, dLadeProzHA, dLadeProzGG As Double
        Dim intUeberhang, intProzUeberhang As Integer
        Dim intMindVA, intMindestLadeGew_VA As Integer

        '****AXLES
        intZulVA = CInt(TextZulVA.Text)
        intZulHA = CInt(TextZulHA.Text)
        intZulGG = CInt(TextZulGG.Text)

        intLeerVA = CInt(TextLeerVA.Text)
        intLeerHA = CInt(TextLeerHA.Text)
        intLeerGG = CInt(TextLeerGG.Text)

        '****BUILD-UP
        intAufbauGewicht = CInt(TextAufbauGew.Text)
        intAufbauLaenge = CInt(TextAufbauLaenge.Text)
        intWB = CInt(TextAufbauWB.Text)

        '****COOL-UNIT
        intKuehlGewicht = CInt(TextKuehlGewicht.Text)
        intKuehl_A = CInt(TextKuehl_A.Text)

        '****CALCULATION
        intAufbauZ = CInt(TextAufbauZ.Text)
        ' Lever arms of the body's centre: X1 = Z + AL/2 is its distance from the front axle and
        ' X2 = WB - X1 its distance to the rear axle. For example, WB 4000, AL 6000, Z 500 gives
        ' X1 3500 and X2 500. AL / 2 is a floating division, so CInt rounds the result.
        intAufbauX2 = CInt(intWB - (intAufbauLaenge / 2 + intAufbauZ))
        intAufbauX1 = intWB - intAufbauX2

        Call ZusaetzlicheGewichteAbfragen()

        'Bold font for results and remain data
        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New System.Drawing.Font(Label66.Font, FontStyle.Bold)
        fontBoldLabels = fontBoldBerechnung

        ' Driver weight
        Dim intWertGewFahrer As Integer
        ' Lever rule: X1 is the distance from the front axle, the front share is weight * X2 / WB
        ' and the rear share is weight * X1 / WB. For example, 150 kg at X1 800 with WB 4000 gives
        ' X2 3200, VA 120 and HA 30. Each share is rounded on its own, so VA + HA can differ from
        ' the weight by 1 kg. An X1 beyond WB makes X2 and the front share negative.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            intFahrerGewicht = CInt(TextFahrerGewicht.Text)
            intFahrerX1 = CInt(TextFahrerX1.Text)
            intFahrerX2 = intWB - intFahrerX1
            intFahrerGewVA = CInt(intFahrerGewicht * intFahrerX2 / intWB)
            intFahrerGewHA = CInt(intFahrerGewicht * intFahrerX1 / intWB)

            'RESULTS on screen
            Label83.Text = CStr(intFahrerGewVA)
            Label81.Text = CStr(intFahrerGewHA)
            Label113.Text = CStr(intFahrerGewicht)

            intWertGewFahrer = intFahrerGewicht

            Label127.Text = "(X1 = " & CStr(intFahrerX1) & " mm"
            Label132.Text = "X2 = " & CStr(intFahrerX2) & " mm)"
        Else

            ' A zero or negative weight contributes nothing to either axle, and the result cells
            ' show dashes instead of numbers.
            intFahrerGewVA = 0
            intFahrerGewHA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "

            intWertGewFahrer = 0

            Label127.Text = ""
            Label132.Text = ""

        End If

        ' Equipment 1 weight
        Dim intWertFahrzeugequipment1 As Integer
        ' Same lever-rule split as the driver weight, using the first equipment item's own X1.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            intBeschreibungGew1 = CInt(TextBeschreibungGew1.Text)
            intBeschreibung1X1 = CInt(TextBeschreibung1X1.Text)
            intBeschreibung1X2 = intWB - intBeschreibung1X1
            intBeschreibung1GewVA = CInt(intBeschreibungGew1 * intBeschreibung1X2 / intWB)
            intBeschreibung1GewHA = CInt(intBeschreibungGew1 * intBeschreibung1X1 / intWB)

            'RESULTS on screen
            Label88.Text = CStr(intBeschreibung1GewVA)
            Label86.Text = CStr(intBeschreibung1GewHA)
            Label111.Text = CStr(intBeschreibungGew1)

            intWertFahrzeugequipment1 = intBeschreibungGew1

            Label126.Text = "(X1 = " & CStr(intBeschreibung1X1) & " mm"
            Label131.Text = "X2 = " & CStr(intBeschreibung1X2) & " mm)"
        Else

            intBeschreibung1GewVA = 0
            intBeschreibung1GewHA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            intWertFahrzeugequipment1 = 0

            Label126.Text = ""
            Label131.Text = ""

        End If

        ' Equipment 2 weight
        Dim intWertFahrzeugequipment2 As Integer
        ' Same lever-rule split for the second equipment item.
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            intBeschreibungGew2 = CInt(TextBeschreibungGew2.Text)
            intBeschreibung2X1 = CInt(TextBeschreibung2X1.Text)
            intBeschreibung2X2 = intWB - intBeschreibung2X1
            intBeschreibung2GewVA = CInt(intBeschreibungGew2 * intBeschreibung2X2 / intWB)
            intBeschreibung2GewHA = CInt(intBeschreibungGew2 * intBeschreibung2X1 / intWB)

            'RESULTS on screen
            Label93.Text = CStr(intBeschreibung2GewVA)
            Label91.Text = CStr(intBeschreibung2GewHA)
            Label109.Text = CStr(intBeschreibungGew2)

            intWertFahrzeugequipment2 = intBeschreibungGew2

            Label125.Text = "(X1 = " & CStr(intBeschreibung2X1) & " mm"
            Label130.Text = "X2 = " & CStr(intBeschreibung2X2) & " mm)"
        Else

            intBeschreibung2GewVA = 0
            intBeschreibung2GewHA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            intWertFahrzeugequipment2 = 0

            Label125.Text = ""
            Label130.Text = ""

        End If

        ' Cooler
        Dim intWertKuehleinheit As Integer
        ' The cooler's position is derived rather than entered: X1 = Z - A, with A measured
        ' forward from the start of the body. For example, Z 500 and A 300 give X1 200. If A
        ' exceeds Z, X1 turns negative, the front share exceeds the cooler weight and the rear
        ' share becomes negative.
        If CDbl(TextKuehlGewicht.Text) > 0 Then
            intKuehlGewicht = CInt(TextKuehlGewicht.Text)
            intKuehl_X1 = CInt(intAufbauZ - CDbl(TextKuehl_A.Text))
            intKuehl_X2 = intWB - intKuehl_X1

            intKuehlGewVA = CInt(intKuehlGewicht * intKuehl_X2 / intWB)
            intKuehlGewHA = CInt(intKuehlGewicht * intKuehl_X1 / intWB)
            'RESULTS on screen
            Label98.Text = CStr(intKuehlGewVA)
            Label96.Text = CStr(intKuehlGewHA)
            Label77.Text = CStr(intKuehlGewicht)

            intWertKuehleinheit = intKuehlGewicht

            Label124.Text = "(X1 = " & CStr(intKuehl_X1) & " mm"
            Label129.Text = "X2 = " & CStr(intKuehl_X2) & " mm)"
        Else

            intKuehlGewVA = 0
            intKuehlGewHA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "

            intWertKuehleinheit = 0

            Label124.Text = ""
            Label129.Text = ""

        End If

        ' The front- and rear-axle bases are the body's lever share plus the empty chassis load on
        ' that axle. With the example body of 2000 kg, this adds 250 kg at the front and 1750 kg
        ' at the rear.
        intLasterhoehung = CInt(intAufbauGewicht * intAufbauX2 / intWB + intLeerVA)
        intLasterhoehungHA = CInt(intAufbauGewicht * intAufbauX1 / intWB + intLeerHA)

        LabelVA.Font = fontBoldLabels
        LabelHA.Font = fontBoldLabels
        LabelGG.Font = fontBoldLabels

        ' The loaded axle values add the rounded per-axle shares of every item. Items switched off
        ' above add 0, because their shares were set to zero.
        intLadeVA = intLasterhoehung + intFahrerGewVA + intBeschreibung1GewVA + intBeschreibung2GewVA + intKuehlGewVA
        intLadeHA = intLasterhoehungHA + intFahrerGewHA + intBeschreibung1GewHA + intBeschreibung2GewHA + intKuehlGewHA
        ' The loaded total is built from the entered empty total plus the whole item weights, not
        ' from VA + HA. It can therefore differ from the axle sum, by rounding or when the entered
        ' empty total is not LeerVA + LeerHA.
        intLadeGG = intLeerGG + intWertGewFahrer + intWertFahrzeugequipment1 + intWertFahrzeugequipment2 + intWertKuehleinheit + intAufbauGewicht

        'RESULTS on screen
        LabelVA.Text = CStr(intLadeVA)
        LabelHA.Text = CStr(intLadeHA)
        LabelGG.Text = CStr(intLadeGG)

        ' A positive remainder is a reserve and a negative one an excess. Only the magnitude is
        ' displayed, and the text label next to it says which of the two applies.
        intZulrestVA = intZulVA - intLadeVA
        intZulrestHA = intZulHA - intLadeHA
        intZulrestGG = intZulGG - intLadeGG

        Label57.Text = CStr(Math.Abs(intZulrestVA))
        Label58.Text = CStr(Math.Abs(intZulrestHA))
        Label64.Text = CStr(Math.Abs(intZulrestGG))

        ' Zero counts as a reserve, so the value is shown in black with the reserve text.
        If intZulrestGG > 0 Then
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
            Label65.Text = "kg Reserve"
        ElseIf intZulrestGG < 0 Then
            Label64.ForeColor = System.Drawing.Color.Red
            Label65.ForeColor = System.Drawing.Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf intZulrestGG = 0 Then
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        If intZulrestVA > 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
            Label35.Text = "kg Reserve"
        ElseIf intZulrestVA < 0 Then
            Label57.ForeColor = System.Drawing.Color.Red
            Label35.ForeColor = System.Drawing.Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf intZulrestVA = 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        If intZulrestHA > 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
            Label53.Text = "kg Reserve"
        ElseIf intZulrestHA < 0 Then
            Label58.ForeColor = System.Drawing.Color.Red
            Label53.ForeColor = System.Drawing.Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf intZulrestHA = 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        ' Load as a percentage of the permitted value, rounded to one decimal; 7200 kg of 7500 kg
        ' gives 96.0. The limit checks below compare these percentages against the settings
        ' thresholds.
        dLadeProzVA = Math.Round(intLadeVA * 100 / intZulVA, 1)
        dLadeProzHA = Math.Round(intLadeHA * 100 / intZulHA, 1)
        dLadeProzGG = Math.Round(intLadeGG * 100 / intZulGG, 1)

        'RESULTS on screen
        LabelProzVA.Font = fontBoldLabels
        LabelProzHA.Font = fontBoldLabels
        Label119.Font = fontBoldLabels

        LabelProzVA.Text = CStr(dLadeProzVA)
        LabelProzHA.Text = CStr(dLadeProzHA)
        Label119.Text = CStr(dLadeProzGG)

        ' Overhang is how far the body extends beyond the rear axle: Z + AL - WB. With 500 + 6000
        ' - 4000 = 2500 mm, the percentage is 2500 * 100 / 4000 = 62.5, which CInt rounds to 62
        ' (banker's rounding).
        intUeberhang = intAufbauZ + intAufbauLaenge - intWB
        intProzUeberhang = CInt(intUeberhang * 100 / intWB)

        'RESULTS on screen
        LabelProzUeberhang.Font = fontBoldLabels
        LabelProzUeberhang.Text = CStr(intProzUeberhang)

        Label78.Text = CStr(intLeerVA)
        Label74.Text = CStr(intLeerHA)
        ' Recomputed only after intLadeGG has been summed, so this value feeds just the breakdown
        ' display; the loaded total above still used the entered empty weight.
        intLeerGG = intLeerVA + intLeerHA
        Label115.Text = CStr(intLeerGG)

        ' Body shares without the empty loads, for the breakdown table. Their displayed sum can
        ' differ from the body weight by 1 kg because each share is rounded separately.
        intAufbauGewVA = CInt(intAufbauGewicht * intAufbauX2 / intWB)
        intAufbauGewHA = CInt(intAufbauGewicht * intAufbauX1 / intWB)

        Label103.Text = CStr(intAufbauGewVA)
        Label101.Text = CStr(intAufbauGewHA)
        Label73.Text = CStr(intAufbauGewVA + intAufbauGewHA)

        ' An empty description falls back to a default caption; otherwise the user's text becomes
        ' the row caption with a trailing colon.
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

        If TextKuehlGeraet.Text = "" Then
            Label100.Text = "Kühlgerät:"
        Else
            Label100.Text = TextKuehlGeraet.Text & ":"
        End If

        'Check if the data is between the limit values
        Dim bag As cls_PropertyBag(Of String, String) = New cls_PropertyBag(Of String, String)

        ' The settings file is expected in the application's base directory.
        Dim strAppPath As String = System.AppDomain.CurrentDomain.BaseDirectory
        strAppPath &= "settings.dat"

        ' Check if config file exist if not create it!
        If Not System.IO.File.Exists(strAppPath) = True Then
            Dim dialogSettings As EinstellungenDialog
            dialogSettings = New EinstellungenDialog

            dialogSettings.ErzeugeStandardEinstellungsFile(strAppPath)
            dialogSettings.Dispose()
        End If

        'Read the configuration data
        bag.ReadContentsFromFile(strAppPath)

        'Check if there is a limit for the front axle (VA)
        'and if the calculated value is higher than the limit

        'Apply colors to cells from ZULÄSSIGE Achslasten
        If CBool(bag.GetValue("Boolean", "Check_VA_2A")) = False Then
            ' Above the threshold, the loaded front-axle value turns red and an icon appears
            ' beside Label51. Within it, the reserve labels are set back to black.
            If dLadeProzVA > CDbl(bag.GetValue("Integer", "VA_2A")) Then

                'Make Label RED
                LabelVA.ForeColor = System.Drawing.Color.Red
                'Add error provider to the same label
                ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Label51, 0)
                ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
            Else
                Label57.ForeColor = System.Drawing.Color.Black
                Label35.ForeColor = System.Drawing.Color.Black
            End If
        Else
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
        End If

        'If there is a mind value for VA
        'Check if the weight minimum is higher than the effectively load...

        If CBool(bag.GetValue("Boolean", "Check_Mind_VA_2A")) = False Then

            'Calculate the minimum permitted value using the "Mind_VA_2A" coefficient (%) and the
            ' "Total Weigth" (GG)
            intMindVA = CInt(bag.GetValue("Integer", "Mind_VA_2A"))
            ' The minimum front load is Mind_VA_2A percent of the loaded total: 25 % of 11000 kg
            ' gives 2750 kg.
            intMindestLadeGew_VA = CInt(intMindVA * intLadeGG / 100)

            ' The minimum is shown in the limit caption only while it lies below the permitted
            ' front-axle load; otherwise only the maximum is shown.
            If intMindestLadeGew_VA < intZulVA Then
                Label69.Text = "(mind. " & CStr(intMindestLadeGew_VA) & " kg | max. " & CStr(intZulVA) & " kg)"
            Else
                Label69.Text = "(max. " & CStr(intZulVA) & " kg)"
            End If

            ' Front axle's share of the loaded total in percent, which is then tested against the
            ' same Mind_VA_2A percentage.
            dProzVAvomGG = Math.Round(intLadeVA * 100 / intLadeGG, 1)
            If dProzVAvomGG < CDbl(bag.GetValue("Integer", "Mind_VA_2A")) Then

                ' A shortfall is flagged only while the front axle is strictly below the VA_2A
                ' threshold. Above it, the front axle has already been marked as too heavy.
                If dLadeProzVA < CDbl(bag.GetValue("Integer", "VA_2A")) Then
                    'Add error provider to the same label
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, _
                    "Mindest-Vorderachslast unterschritten! (" & CStr(dProzVAvomGG) & "%)" & vbCr & _
                    "Mindest-Vorderachslast muss mind. " & bag.GetValue("Integer", "Mind_VA_2A") & "% des jeweiligen Fahrzeuggewichtes sein")

                    'Make Labels RED
                    Label57.ForeColor = System.Drawing.Color.Red

                    ' The shortfall notice is appended to whatever reserve or excess text Label35
                    ' already holds.
                    Label35.ForeColor = System.Drawing.Color.Red

                    'Report error..
                    Label35.Text &= ", Mindest-VA-Last (" & bag.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"

                Else
                    ' Without a shortfall, the reserve labels go back to black only when there is
                    ' no excess, so red set earlier for an overload stays red.
                    Label69.ForeColor = System.Drawing.Color.Black
                    If intZulrestVA >= 0 Then
                        Label57.ForeColor = System.Drawing.Color.Black
                        Label35.ForeColor = System.Drawing.Color.Black
                    End If
                End If
            End If
        Else
            ' With the minimum check off, the caption shows only the maximum and the front reserve
            ' labels are reset to black.
            Label69.ForeColor = System.Drawing.Color.Black
            Label69.Text = "(max. " & CStr(intZulVA) & " kg)"
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
        End If
        'Check if there is a limit for the hind axle (HA)
        'and if the calculated value is higher than the limit
        'Apply colors to cells from ZULÄSSIGE Achslasten
        If CBool(bag.GetValue("Boolean", "Check_HA_2A")) = False Then
            ' The rear axle is flagged when its percentage exceeds HA_2A or is negative. It can
            ' turn negative when negative lever shares outweigh the positive ones.
            If dLadeProzHA > CDbl(bag.GetValue("Integer", "HA_2A")) OrElse dLadeProzHA < 0.0 Then

                'Label for Cell Information
                LabelHA.ForeColor = System.Drawing.Color.Red
                'Add error provider to the same label
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)

                ' The tooltip text is chosen by comparing against the Achslasten_2A setting: above
                ' it reads too large, otherwise too low.
                If dLadeProzHA > CDbl(bag.GetValue("Integer", "Achslasten_2A")) Then
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu groß!")
                Else
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu niedrig!")
                End If
            Else
                'Label for normal cells:
                Label58.ForeColor = System.Drawing.Color.Black
                Label53.ForeColor = System.Drawing.Color.Black
            End If
        Else
            'Label for normal cells:
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
        End If

        'Check if there is a limit for the overhang and if the calculated value is higher than the limit
        'Apply colors to cells from ZULÄSSIGE Achslasten
        If CBool(bag.GetValue("Boolean", "Check_Ueberhang_2A")) = False Then
            ' The overhang check compares the integer overhang percentage from above, and only
            ' marks a breach; it has no branch that resets colours.
            If intProzUeberhang > CDbl(bag.GetValue("Integer", "Ueberhang_2A")) Then

                'Make Labels RED
                LabelZeichnungUeberhang.ForeColor = System.Drawing.Color.Red
                'Add error provider to the same label
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight) 'Place the errorprovider icon in the desired location of label
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        'Check if there is a limit for the Total Weight (GG) and if the calculated value is higher than the limit
        'Apply colors to cells from ZULÄSSIGE Achslasten
        If CBool(bag.GetValue("Boolean", "Check_GG_2A")) = False Then
            ' Same pattern for the total weight: a percentage above GG_2A turns LabelGG red with
            ' an icon, otherwise the total reserve labels go black.
            If dLadeProzGG > CDbl(bag.GetValue("Integer", "GG_2A")) Then
                'Label for Value in the Cell of Results
                LabelGG.ForeColor = System.Drawing.Color.Red
                'Add error provider to the same label
                ErrTxtIconsGG.SetIconAlignment(Label120, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsGG.SetIconPadding(Label120, 0)
                ErrTxtIconsGG.SetError(Label120, "Gesamtgewicht zu groß!")
            Else
                'Label for normal cells:
                Label64.ForeColor = System.Drawing.Color.Black
                Label65.ForeColor = System.Drawing.Color.Black
            End If
        Else
            'Label for normal cells:
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
        End If

        'limit values to label:
        Label68.Text = "(max. " & CStr(intZulHA) & " kg)"
        Label117.Text = "(max. " & CStr(intZulGG) & " kg)"

        'data to label drawing
        LabelZeichnungLaenge.Text = "AL = " & CStr(intAufbauLaenge)
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(intUeberhang)
        LabelZeichnungWB.Text = "WB = " & CStr(intWB)
        LabelZeichnungX1.Text = "X1 = " & CStr(intAufbauX1)
        LabelZeichnungX2.Text = "X2 = " & CStr(intAufbauX2)
        LabelZeichnungZ.Text = "Z = " & CStr(intAufbauZ)
        LabelZeichnungA.Text = "A = " & TextKuehl_A.Text

        Label118.Text = "(X1 = " & CStr(intAufbauX1) & " mm"
        Label128.Text = "X2 = " & CStr(intAufbauX2) & " mm)"

        ' Marks a completed calculation; ErrorHandler writes "FALSE" on failure.
        Me.TextCheckedBerechnung.Text = "TRUE"

        ' The save box is ticked only when the click arrived as a MouseEventArgs. Calls that pass
        ' plain EventArgs, such as PerformClick or the keyboard, leave it unchanged.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            Me.CheckBoxSpeichern.Checked = True
        End If

        Exit Sub

ErrorHandler:

        ' Results are cleared again, so nothing from a half-finished run stays on screen after an
        ' error.
        Call ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Me.TextCheckedBerechnung.Text = "FALSE"

    End Sub

    ''' <summary>
    ''' Gathers every missing required input into one message instead of stopping at the first, and
    ''' returns True if any is missing. Zero counts as missing for the permitted and empty loads, AL
    ''' and WB, but is accepted for body weight, cooler weight, Z and A. Focus ends on the last
    ''' failing field in check order. Non-numeric text makes CDbl raise, which the caller's error
    ''' handler catches.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean


        Dim boolFehlendeWerte As Boolean = False
        Dim message As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse short-circuits, so CDbl is never called on empty text.
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            boolFehlendeWerte = True
            message &= "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            boolFehlendeWerte = True
            message &= "zul. Achslast Hinterachse" & vbCr
            TextZulHA.Focus()
        End If

        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            boolFehlendeWerte = True
            message &= "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            boolFehlendeWerte = True
            message &= "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            boolFehlendeWerte = True
            message &= "Fahrgestell leer Hinterachse" & vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            boolFehlendeWerte = True
            message &= "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            boolFehlendeWerte = True
            message &= "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If

        If TextKuehlGewicht.Text = "" Then
            boolFehlendeWerte = True
            message &= "Gewicht des Kühlgerätes" & vbCr
            TextKuehlGewicht.Focus()
        End If

        If TextAufbauLaenge.Text = "" OrElse CDbl(TextAufbauLaenge.Text) = 0 Then
            boolFehlendeWerte = True
            message &= "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If

        If TextAufbauZ.Text = "" Then
            boolFehlendeWerte = True
            message &= "Z - Mitte VA bis Aufbaubeginn" & vbCr
            TextAufbauZ.Focus()
        End If

        If TextKuehl_A.Text = "" Then
            boolFehlendeWerte = True
            message &= "A - Schwerpunkt des Kühlgerätes" & vbCr
            TextKuehl_A.Focus()
        End If

        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            boolFehlendeWerte = True
            message &= "WB - Radstand" & vbCr
            TextAufbauWB.Focus()
        End If

        ' The message box appears once, and only if at least one value was missing.
        If boolFehlendeWerte = True Then
            MessageBox.Show(message, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return boolFehlendeWerte

    End Function

    ''' <summary>
    ''' Rejects a permitted total that is higher than the sum of both permitted axle loads; an equal
    ''' total is accepted. For example, axle limits of 7500 and 11500 allow at most 19000, so an
    ''' entry of 20000 returns False after showing the limit.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean

        Dim boolAlleDatenPlausibel As Boolean = True
        Dim message As String = ""
        Dim intZulSumme, intZulVA, intZulHA, intZulGG As Integer

        intZulVA = CInt(TextZulVA.Text)
        intZulHA = CInt(TextZulHA.Text)

        intZulGG = CInt(TextZulGG.Text)
        intZulSumme = intZulVA + intZulHA

        ' Only this one relation is checked; the individual values have already been confirmed
        ' present and non-zero by EsFehlenNochDaten.
        If intZulGG > intZulVA + intZulHA Then
            boolAlleDatenPlausibel = False
            message = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr _
            & "der Vorder- und Hinterachse zusammen (max. " & CStr(intZulSumme) & " kg)"
            MessageBox.Show(message, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return boolAlleDatenPlausibel

    End Function

End Class
