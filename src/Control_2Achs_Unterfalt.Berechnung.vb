' Computes the front-axle, rear-axle and total loads of a two-axle vehicle from the entered
' chassis, body and extra weights, and writes the results, reserves and percentages into the
' control's labels. The click handler clears earlier error icons and results first. It then
' requires EsFehlenNochDaten to report nothing missing and AlleDatenPlausibel to pass before it
' reads any value. Each weight is split between the axles by a lever rule over the wheelbase and
' summed. The sums are compared with the permitted loads and then checked against limits read from
' settings.dat. Any runtime error in this chain jumps to a single handler, which clears the
' results and marks the calculation as not done.
Option Strict Off
Option Explicit On

Imports System.IO


Partial Public Class Control_2Achs_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Bold font built once from Label66's font on the first calculation and reused by every later
    ''' run for the sum and percentage labels.
    ''' </summary>
    Private fontBoldBerechnung As Font

#Region "Button Click Events"

    ''' <summary>
    ''' Also called by the save button. The handler tells its two callers apart only by the runtime
    ''' type name of e, which is checked at the end.
    ''' </summary>
    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click

        'aufruf durch speichern button: e.ToString() liefert System.Windows.Forms.MouseEventArgs

        'aufruf durch berechnen button: e.ToString() liefert System.EventArgs

        On Error GoTo Fehler


        'Lösch evtl. vorhandene VA/HA-Fehleranzeigen!
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ' ClearErgebnis runs before validation, so it also runs when a missing or implausible
        ' value ends the handler early.
        Call ClearErgebnis()

        ' Berechnung kann nur durchgeführt werden, wenn alle Felder ausgefüllt sind
        '--------------------------------------------------
        If EsFehlenNochDaten() Then
            Exit Sub
        End If
        If AlleDatenPlausibel() = False Then
            Exit Sub
        End If

        Dim iZulHA As Integer
        Dim iZulVA As Integer
        Dim iZulGG As Integer

        Dim iLeerVA As Integer
        Dim iLeerHA As Integer
        Dim iLeerGG As Integer

        Dim sumGG As Integer ' hier ist nur Ladegewicht von den Koeffizienten abhängig
        Dim sumHA As Integer 'hier ist alles von den Koeffizienten abhängig
        Dim sumVA As Integer ' hier ist alles von den Koeffizienten abhängig

        ' Validation has already rejected empty or zero entries here. CInt rounds a decimal entry
        ' to a whole kilogram.
        iZulVA = CInt(TextZulVA.Text)
        iZulHA = CInt(TextZulHA.Text)
        iZulGG = CInt(TextZulGG.Text)

        iLeerVA = CInt(TextLeerVA.Text)
        iLeerHA = CInt(TextLeerHA.Text)
        iLeerGG = CInt(TextLeerGG.Text)

        Dim sumLeer As Integer

        ' sumLeer starts as the entered empty total and feeds sumGG below. It is reassigned to VA
        ' plus HA only after sumGG is computed, so the total weight uses TextLeerGG and not the
        ' axle sum.
        sumLeer = iLeerGG

        Dim AufbauGew As Integer
        Dim AufbauLaenge As Integer
        Dim AufbauWB As Integer
        Dim SELLAVIOGewicht As Integer
        Dim SELLAVIOLaenge As Integer
        Dim VAtoAufbau As Integer
        Dim AufbauX1 As Integer
        Dim AufbauX2 As Integer

        AufbauGew = CInt(TextAufbauGew.Text)
        AufbauLaenge = CInt(TextAufbauLaenge.Text)
        AufbauWB = CInt(TextAufbauWB.Text)
        SELLAVIOGewicht = CInt(TextSELLAVIOGewicht.Text)
        SELLAVIOLaenge = CInt(TextSELLAVIO_A.Text)
        VAtoAufbau = CInt(TextAufbauZ.Text)


        ' The body's centre of gravity is taken at half the body length. X1 is its distance behind
        ' the front axle and X2 its distance ahead of the rear axle. Example: WB 4000, AL 6000, Z
        ' 500 gives X2 = 4000 − 3500 = 500 and X1 = 3500.
        AufbauX2 = CInt(AufbauWB - (AufbauLaenge / 2 + VAtoAufbau))
        AufbauX1 = AufbauWB - AufbauX2


        ZusaetzlicheGewichteAbfragen()

        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Label66.Font, FontStyle.Bold)
        Dim bFont As Font = fontBoldBerechnung

        ' Berechnung der Gewichtsverteilung der Anbauten.
        '------------------------------------------------
        Dim Fahrer As Integer
        Dim Fahrer_VA As Integer
        Dim Fahrer_HA As Integer
        Dim Fahrer_X1 As Integer
        Dim Fahrer_X2 As Integer
        Dim Fahrer_GG As Integer

        Dim Sonstiges1 As Integer
        Dim Sonstiges1_VA As Integer
        Dim Sonstiges1_HA As Integer
        Dim Sonstiges1_X1 As Integer
        Dim Sonstiges1_X2 As Integer
        Dim Sonstiges1_GG As Integer

        Dim Sonstiges2 As Integer
        Dim Sonstiges2_VA As Integer
        Dim Sonstiges2_HA As Integer
        Dim Sonstiges2_X1 As Integer
        Dim Sonstiges2_X2 As Integer
        Dim Sonstiges2_GG As Integer

        Dim SELLAVIO As Integer
        Dim SELLAVIO_VA As Integer
        Dim SELLAVIO_HA As Integer
        Dim SELLAVIO_X1 As Integer
        Dim SELLAVIO_X2 As Integer
        Dim SELLAVIO_GG As Integer

        ' Each extra weight follows the same pattern. With X1 its distance behind the front axle,
        ' the front axle takes weight·X2/WB and the rear axle weight·X1/WB. Example: 75 kg at X1
        ' 500 with WB 4000 gives X2 3500, VA CInt(65.625) = 66 and HA CInt(9.375) = 9. A zero or
        ' negative weight shows "--- " and contributes nothing.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            Fahrer = CInt(TextFahrerGewicht.Text)
            Fahrer_X1 = CInt(TextFahrerX1.Text)
            Fahrer_X2 = AufbauWB - Fahrer_X1
            ' Both shares are rounded separately, and CInt rounds halves to even, so their sum can
            ' miss the weight by one. Example: 5 kg at X1 2000 with WB 4000 gives 2 and 2.
            Fahrer_VA = CInt((Fahrer * Fahrer_X2) / AufbauWB)
            Fahrer_HA = CInt((Fahrer * Fahrer_X1) / AufbauWB)
            Label83.Text = CStr(Fahrer_VA)
            Label81.Text = CStr(Fahrer_HA)
            Label113.Text = CStr(Fahrer)
            Fahrer_GG = Fahrer
            Label127.Text = "(X1 = " & CStr(Fahrer_X1) & " mm"
            Label132.Text = "X2 = " & CStr(Fahrer_X2) & " mm)"
        Else
            Fahrer_VA = 0
            Fahrer_HA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            Fahrer_GG = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        ' Same lever split as for the driver, fed by the first free weight and its own X1 entry.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            Sonstiges1 = CInt(TextBeschreibungGew1.Text)
            Sonstiges1_X1 = CInt(TextBeschreibung1X1.Text)
            Sonstiges1_X2 = AufbauWB - Sonstiges1_X1
            Sonstiges1_VA = CInt((Sonstiges1 * Sonstiges1_X2) / AufbauWB)
            Sonstiges1_HA = CInt((Sonstiges1 * Sonstiges1_X1) / AufbauWB)
            Label88.Text = CStr(Sonstiges1_VA)
            Label86.Text = CStr(Sonstiges1_HA)
            Label111.Text = CStr(Sonstiges1)
            Sonstiges1_GG = Sonstiges1
            Label126.Text = "(X1 = " & CStr(Sonstiges1_X1) & " mm"
            Label131.Text = "X2 = " & CStr(Sonstiges1_X2) & " mm)"
        Else
            Sonstiges1_VA = 0
            Sonstiges1_HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            Sonstiges1_GG = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        ' Same lever split again, for the second free weight.
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            Sonstiges2 = CInt(TextBeschreibungGew2.Text)
            Sonstiges2_X1 = CInt(TextBeschreibung2X1.Text)
            Sonstiges2_X2 = AufbauWB - Sonstiges2_X1
            Sonstiges2_VA = CInt((Sonstiges2 * Sonstiges2_X2) / AufbauWB)
            Sonstiges2_HA = CInt((Sonstiges2 * Sonstiges2_X1) / AufbauWB)
            Label93.Text = CStr(Sonstiges2_VA)
            Label91.Text = CStr(Sonstiges2_HA)
            Label109.Text = CStr(Sonstiges2)
            Sonstiges2_GG = Sonstiges2
            Label125.Text = "(X1 = " & CStr(Sonstiges2_X1) & " mm"
            Label130.Text = "X2 = " & CStr(Sonstiges2_X2) & " mm)"
        Else
            Sonstiges2_VA = 0
            Sonstiges2_HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            Sonstiges2_GG = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        ' The tail lift's X1 is measured from the body's rear end: Z + AL minus A. A is taken
        ' straight from the text box and converted implicitly because Option Strict is Off.
        If CDbl(TextSELLAVIOGewicht.Text) > 0 Then
            SELLAVIO = CInt(TextSELLAVIOGewicht.Text)
            SELLAVIO_X1 = CInt((VAtoAufbau + AufbauLaenge) - TextSELLAVIO_A.Text)
            ' X1 can exceed WB. X2 and the front share then turn negative, which unloads the front
            ' axle. Example: Z 500, AL 6000, A 300, WB 4000 and 500 kg give X1 6200, X2 −2200, VA
            ' −275 and HA 775.
            SELLAVIO_X2 = AufbauWB - SELLAVIO_X1
            SELLAVIO_VA = CInt((SELLAVIO * SELLAVIO_X2) / AufbauWB)
            SELLAVIO_HA = CInt((SELLAVIO * SELLAVIO_X1) / AufbauWB)
            Label98.Text = CStr(SELLAVIO_VA)
            Label96.Text = CStr(SELLAVIO_HA)
            Label77.Text = CStr(SELLAVIO)
            SELLAVIO_GG = SELLAVIO
            Label124.Text = "(X1 = " & CStr(SELLAVIO_X1) & " mm"
            Label129.Text = "X2 = " & CStr(SELLAVIO_X2) & " mm)"
        Else
            SELLAVIO_VA = 0
            SELLAVIO_HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            SELLAVIO_GG = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ' hier für das Gewicht des Aufbaus die Koeffizienten berechnen ( kgG * X1/X2)

        Dim AufbauGew_VA As Integer
        ' These body values already include the empty chassis axle loads, so every other summand
        ' in sumVA and sumHA is only an added share. Example: 2000 kg body, X2 500, WB 4000, empty
        ' VA 2500 gives 250 + 2500 = 2750.
        AufbauGew_VA = CInt((AufbauGew * AufbauX2) / AufbauWB + iLeerVA)
        Dim AufbauGew_HA As Integer
        AufbauGew_HA = CInt((AufbauGew * AufbauX1) / AufbauWB + iLeerHA)

        LabelVA.Font = bFont
        LabelHA.Font = bFont
        LabelGG.Font = bFont

        sumVA = AufbauGew_VA + Fahrer_VA + Sonstiges1_VA + Sonstiges2_VA + SELLAVIO_VA
        sumHA = AufbauGew_HA + Fahrer_HA + Sonstiges1_HA + Sonstiges2_HA + SELLAVIO_HA
        ' The total adds each extra weight in full rather than its rounded axle shares, and it
        ' uses the entered empty total. sumGG can therefore differ from sumVA + sumHA.
        sumGG = sumLeer + Fahrer_GG + Sonstiges1_GG + Sonstiges2_GG + SELLAVIO_GG + AufbauGew
        LabelVA.Text = CStr(sumVA)
        LabelHA.Text = CStr(sumHA)
        LabelGG.Text = CStr(sumGG)


        ' Restgewichte:
        Dim resVA As Integer
        Dim resHA As Integer
        Dim resGG As Integer

        ' A positive residual means reserve and a negative one means overload. The labels show the
        ' absolute value, and the sign is carried by the text and colour set below. The settings
        ' checks further down may recolour these labels.
        resVA = iZulVA - sumVA
        resHA = iZulHA - sumHA
        resGG = iZulGG - sumGG

        Label57.Text = CStr(System.Math.Abs(resVA))
        Label58.Text = CStr(System.Math.Abs(resHA))
        Label64.Text = CStr(System.Math.Abs(resGG))

        If resGG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf resGG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf resGG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        If resVA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf resVA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf resVA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        If resHA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf resHA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf resHA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        Dim AchslastProzVA As Double
        Dim AchslastProzHA As Double
        Dim AchslastProzGG As Double

        ' Load as a percentage of the permitted value, rounded to one decimal: 3100 of 3500 kg
        ' gives 88.6. EsFehlenNochDaten rejected zero permitted values, so each divisor here is
        ' nonzero.
        AchslastProzVA = Math.Round(sumVA * 100 / iZulVA, 1)
        AchslastProzHA = Math.Round(sumHA * 100 / iZulHA, 1)
        AchslastProzGG = Math.Round(sumGG * 100 / iZulGG, 1)

        LabelProzVA.Font = bFont
        LabelProzHA.Font = bFont
        Label119.Font = bFont

        LabelProzVA.Text = CStr(AchslastProzVA)
        LabelProzHA.Text = CStr(AchslastProzHA)
        Label119.Text = CStr(AchslastProzGG)

        ' Überhang berechnen und die Koeffizienten...........
        Dim Ueberh As Integer
        ' The overhang is the body's reach behind the rear axle: 500 + 6000 − 4000 = 2500 mm. As a
        ' share of WB 4000 this is CInt(62.5) = 62, because CInt rounds halves to even.
        Ueberh = (VAtoAufbau + AufbauLaenge - AufbauWB)
        Dim ProzUeberhang As Integer
        ProzUeberhang = CInt((Ueberh * 100) / AufbauWB)

        LabelProzUeberhang.Font = bFont
        LabelProzUeberhang.Text = CStr(ProzUeberhang)

        ' Leergewicht VA/HA

        Label78.Text = CStr(iLeerVA)
        Label74.Text = CStr(iLeerHA)
        ' Reassigned only for display; sumGG above has already used the earlier value.
        sumLeer = iLeerVA + iLeerHA


        Label115.Text = CStr(sumLeer)

        Dim AufbauAnteilVA As Integer
        Dim AufbauAnteilHA As Integer

        ' Body share alone, without the empty axle loads that AufbauGew_VA and AufbauGew_HA
        ' include, for the breakdown rows.
        AufbauAnteilVA = CInt((AufbauGew * AufbauX2) / AufbauWB)
        AufbauAnteilHA = CInt((AufbauGew * AufbauX1) / AufbauWB)

        Label103.Text = CStr(AufbauAnteilVA)
        Label101.Text = CStr(AufbauAnteilHA)
        Label73.Text = CStr(AufbauAnteilVA + AufbauAnteilHA)

        'Labels anpassen auf eingegebene Beschreibungstexte...
        If TextFahrerBeschreibung.Text = "" Then
            ' Row captions fall back to fixed names when the user left the description empty.
            Label85.Text = "Fahrer" & ":"
        Else
            Label85.Text = TextFahrerBeschreibung.Text & ":"
        End If

        If TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges 1" & ":"
        Else
            Label90.Text = TextBeschreibung1.Text & ":"
        End If

        If TextBeschreibung2.Text = "" Then
            Label95.Text = "Sonstiges 2" & ":"
        Else
            Label95.Text = TextBeschreibung2.Text & ":"
        End If

        If TextSELLAVIO.Text = "" Then
            Label100.Text = "Ladebordwand" & ":"
        Else
            Label100.Text = TextSELLAVIO.Text & ":"
        End If


        'Anpassen berechnetes Überschreiten-Gewicht an "Settings"-Einstellungen:...

        Dim oStg As New cls_PropertyBag(Of String, String)
        ' Settings are read again on every calculation from settings.dat in the application's base
        ' directory. A missing file is first handed to
        ' EinstellungenDialog.ErzeugeStandardEinstellungsFile, and the dialog is disposed right
        ' after.
        Dim sSettingsfile As String = System.AppDomain.CurrentDomain.BaseDirectory
        sSettingsfile = sSettingsfile & "settings.dat"

        If System.IO.File.Exists(sSettingsfile) = False Then
            'die Datei wurde nicht gefunden: die Datei standardmäßig anlegen damit geladen werden kann
            Dim oDiag As New EinstellungenDialog
            oDiag.ErzeugeStandardEinstellungsFile(sSettingsfile)
            oDiag.Dispose()
        End If
        oStg.ReadContentsFromFile(sSettingsfile)

        ' Überlast in rot darstellen: AABER: alles nur unter BerücksichTigung von Gesamtgewichtsakzeptanz!

        'Einschränkung evtl. akzeptiert

        If oStg.GetValue("Boolean", "Check_VA_2A") = False Then

            ' Each Check_ flag reads False when its limit applies. A set flag skips the limit and
            ' sets the reserve labels to black, overriding the colouring from the residual step.
            ' Here the limit is a percentage of the permitted front load and is compared with
            ' AchslastProzVA.
            If AchslastProzVA > CDbl(oStg.GetValue("Integer", "VA_2A")) Then

                LabelVA.ForeColor = Color.Red

                ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Label51, 0)
                ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
            Else
                ' Within the limit the reserve labels turn black even when resVA was negative, so
                ' the settings check decides their final colour.
                Label57.ForeColor = Color.Black
                Label35.ForeColor = Color.Black
            End If
        Else
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        If oStg.GetValue("Boolean", "Check_Mind_VA_2A") = False Then

            ' The minimum front load in kilograms is a percentage of the computed total; for
            ' example, 25 % of 7000 kg is 1750 kg. It is shown beside the maximum only while it
            ' stays below the permitted front load.
            Dim Mind_VA As Integer = CInt(oStg.GetValue("Integer", "Mind_VA_2A"))
            Dim Mind_VA_kg As Integer = CInt(Mind_VA * sumGG / 100)

            If Mind_VA_kg < iZulVA Then
                Label69.Text = "(mind. " & CStr(Mind_VA_kg) & " kg | max. " & CStr(iZulVA) & " kg)"
            Else
                Label69.Text = "(max. " & CStr(iZulVA) & " kg)"
            End If

            ' Reelles verhältnis der Vorderlast zu dem Gesamtgewicht
            Dim VA_ProzGG As Double = Math.Round(sumVA * 100 / sumGG, 1)

            ' Two conditions must both hold for the minimum warning. The actual front share of the
            ' total falls short of the minimum, and the front load is below its maximum
            ' percentage. A front load at or above its maximum never gets the too-light message.
            If VA_ProzGG < CDbl(oStg.GetValue("Integer", "Mind_VA_2A")) Then
                ' wenn die "Grenzlast (SUM VA) eingefügt wurde und OHNE die Restlast gerechnet wurde. 
                ' nun mit Reslast
                If AchslastProzVA < CDbl(oStg.GetValue("Integer", "VA_2A")) Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)

                    ' The error icon sits left of the residual label with negative padding. The
                    ' appended text keeps the earlier "kg Reserve" or overload wording in front of
                    ' it.
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & VA_ProzGG & "%)" & vbCr _
                    & "Mindest-Vorderachslast muss mind. " & oStg.GetValue("Integer", "Mind_VA_2A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red

                    Label35.Text &= _
                    ", Mindest-VA-Last (" & _
                        oStg.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Color.Black
                    ' Red from a negative residual is kept; black is restored only when there is
                    ' reserve.
                    If resVA >= 0 Then
                        Label57.ForeColor = Color.Black
                        Label35.ForeColor = Color.Black
                    End If
                End If
            End If
        Else
            ' With the minimum check switched off, only the maximum is shown and the reserve
            ' labels return to black.
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & CStr(iZulVA) & " kg)"

            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If


        If oStg.GetValue("Boolean", "Check_HA_2A") = False Then
            ' A negative rear percentage is flagged as well as one above the limit. It is possible
            ' when entered X1 values place weights ahead of the front axle.
            If AchslastProzHA > CDbl(oStg.GetValue("Integer", "HA_2A")) OrElse _
                         AchslastProzHA < 0 Then
                LabelHA.ForeColor = Color.Red

                ' The message is chosen by a separate threshold, Achslasten_2A. Above it the load
                ' counts as too large; otherwise, including the negative case, it counts as too
                ' low.
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)

                ' Zusatzbedingung: Achslastenempfehlung

                If AchslastProzHA > CDbl(oStg.GetValue("Integer", "Achslasten_2A")) Then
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

        If oStg.GetValue("Boolean", "Check_Ueberhang_2A") = False Then
            ' Only an overhang above the limit changes anything here; within the limit no colour
            ' or icon is set.
            If ProzUeberhang > CDbl(oStg.GetValue("Integer", "Ueberhang_2A")) Then
                LabelZeichnungUeberhang.ForeColor = Color.Red

                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)

                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        If oStg.GetValue("Boolean", "Check_GG_2A") = False Then
            ' Same pattern for the total: red sum label and error icon above the limit, otherwise
            ' the reserve labels return to black.
            If AchslastProzGG > CDbl(oStg.GetValue("Integer", "GG_2A")) Then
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

        ' The HA and total captions are rewritten on every successful run; the front caption was
        ' already set in the minimum-load block.
        Label68.Text = "(max. " & CStr(iZulHA) & " kg)"
        Label117.Text = "(max. " & CStr(iZulGG) & " kg)"

        ' Maße fürs Bild eintragen
        '----------------------------------------------
        LabelZeichnungLaenge.Text = "AL = " & CStr(AufbauLaenge)
        ' The drawing labels repeat the computed geometry. A is copied as the entered text, not
        ' reformatted.
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(Ueberh)
        LabelZeichnungWB.Text = "WB = " & CStr(AufbauWB)
        LabelZeichnungX1.Text = "X1 = " & CStr(AufbauX1)
        LabelZeichnungX2.Text = "X2 = " & CStr(AufbauX2)
        LabelZeichnungZ.Text = "Z = " & CStr(VAtoAufbau)
        LabelZeichnungA.Text = "A = " & TextSELLAVIO_A.Text


        Label118.Text = "(X1 = " & CStr(AufbauX1) & " mm"
        Label128.Text = "X2 = " & CStr(AufbauX2) & " mm)"

        ' den booleschen flag setzen
        TextCheckedBerechnung.Text = "TRUE"

        'mouseeventargs-typ entspricht "speichern" button
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString()) = 0 Then
            ' Only a call carrying MouseEventArgs, as from the save button, ticks
            ' CheckBoxSpeichern; a plain Berechnen click leaves it unchanged.
            CheckBoxSpeichern.Checked = True
        End If
        ' Exit Sub stops a successful run from falling into the error label below.
        Exit Sub

Fehler:
        ' Reached from any runtime error after On Error. This includes failed conversions inside
        ' the validation functions and CInt overflow on an out-of-range value.
        Call ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)

        ' The result flag is a text box value: "TRUE" after a full run and "FALSE" here. An early
        ' exit through the validation checks leaves it unchanged.
        TextCheckedBerechnung.Text = "FALSE"

    End Sub

    ''' <summary>
    ''' Checks every required entry and collects all gaps in one message instead of stopping at the
    ''' first. Body weight, tail-lift weight, Z and A may be zero, so they are only checked for
    ''' emptiness; the others must also be nonzero. Each gap calls Focus, so the last failing field
    ''' in check order keeps the focus.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        'Checkt, ob alle Textboxen für die Berechnung ausgefüllt sind.
        'Liefert TRUE, falls mindesten eine Textbox leer ist und gibt diese aus

        Dim DatenFehlen As Boolean = False
        Dim TextAllMissingData As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse keeps CDbl from running on an empty text. Non-numeric text still throws, and the
        ' caller's error handler deals with it.
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "zul. Achslast Hinterachse" & vbCr
            TextZulHA.Focus()
        End If
        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If
        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "Fahrgestell leer Hinterachse" & vbCr
            TextLeerHA.Focus()
        End If
        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        If TextAufbauGew.Text = "" Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If
        If TextSELLAVIOGewicht.Text = "" Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "Gewicht Ladebordwand" & vbCr
            TextSELLAVIOGewicht.Focus()
        End If
        If TextAufbauLaenge.Text = "" OrElse CDbl(TextAufbauLaenge.Text) = 0 Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If
        If TextAufbauZ.Text = "" Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "Z - Mitte VA bis Aufbaubeginn" & vbCr
            TextAufbauZ.Focus()
        End If
        If TextSELLAVIO_A.Text = "" Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "A - Schwerpunkt der Ladebordwand" & vbCr
            TextSELLAVIO_A.Focus()
        End If

        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            DatenFehlen = True
            TextAllMissingData = TextAllMissingData & "WB - Radstand" & vbCr
            TextAufbauWB.Focus()
        End If

        If DatenFehlen = True Then
            MessageBox.Show(TextAllMissingData, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return DatenFehlen

    End Function

    ''' <summary>
    ''' Only checks that the permitted total does not exceed the sum of the permitted axle loads.
    ''' Example: 3500 + 5000 allows at most 8500, so 9000 is rejected, the message names 8500 and
    ''' focus moves to the total field.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        'Checkt, ob die eingetragenen Messwerte plausibel sind.
        'Z.B. Gesamtgewicht max. Summe der Achslasten, ...

        Dim bResult As Boolean = True
        Dim sMessage As String = ""
        Dim iZulGG As Integer
        Dim iZulVA, iZulHA As Integer
        Dim iZulGGMax As Integer
        iZulVA = CInt(TextZulVA.Text)
        iZulHA = CInt(TextZulHA.Text)
        iZulGG = CInt(TextZulGG.Text)
        iZulGGMax = iZulVA + iZulHA

        If iZulGG > (iZulVA + iZulHA) Then
            bResult = False
            sMessage = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & _
                "der Vorder- und Hinterachse zusammen (max. " & CStr(iZulGGMax) & " kg)"
            MessageBox.Show(sMessage, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return bResult

    End Function


#End Region

End Class
