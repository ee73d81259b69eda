' Computes the axle loads of a three-axle vehicle when the calculate button is used, and shows
' them on the control. After the inputs pass the presence and plausibility checks, the body weight
' and up to four optional extra weights are split between the front and rear axles by the lever
' rule over the theoretical wheelbase. The shares are added to the empty axle weights and compared
' with the permitted loads, and the limits read from settings.dat then raise error icons and red
' text. The drawing labels are updated last. Any runtime error jumps to one handler that clears
' the results and marks the run as failed.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Windows.Forms
Imports System.IO

Partial Public Class Control_3Achs_Front_Unterfalt
    Inherits System.Windows.Forms.UserControl

#Region "Berechnung_ButtonStartCalc_Click"

    ''' <summary>
    ''' Implicit conversions under Option Strict Off read the text boxes straight into Integers, and
    ''' every "/" yields a Double that is rounded back to Integer on assignment. Any text that
    ''' cannot be converted raises an error, and so does a zero wheelbase, whose NaN or infinite
    ''' quotient cannot become an Integer; both end at L0.
    ''' </summary>
    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click

        On Error GoTo L0

        Dim typ As String
        ' e.ToString gives the runtime type name of the event args. It is compared at the end to
        ' tell a real mouse click, which passes MouseEventArgs, from a keyboard or programmatic
        ' click, which passes plain EventArgs.
        typ = e.ToString

        ' Error Provider Icons löschen
        ErrTxtIconsVA.SetError(Label51, "")
        ' Error icons from an earlier run are removed first; otherwise a limit that is no longer
        ' exceeded would keep its icon.
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ' Eventuelle Fehleranzeigen löschen
        ClearErgebnis()

        ' Check benötigte Daten
        If EsFehlenNochDaten() = True Then
            ' The result labels were already cleared, so an early exit leaves an empty result
            ' rather than stale numbers.
            Exit Sub
        End If

        ' Check Daten Plausibilität
        If AlleDatenPlausibel() = False Then
            Exit Sub
        End If

        Dim tmp_Zul_VA_3A As Integer
        Dim tmp_Zul_HA_3A As Integer
        Dim tmp_Zul_HA2_3A As Integer
        Dim tmp_Zul_HA_3A_ges As Integer
        Dim tmp_Zul_GG_3A As Integer

        Dim tmp_SELLAVIOGewicht As Integer
        Dim tmp_SELLAVIO_A As Integer

        Dim tmp_LeerGewicht_VA_3A As Integer
        Dim tmp_LeerGewicht_HA_3A As Integer
        Dim tmp_LeerGewicht_VA1 As Integer
        Dim tmp_LeerGewicht_HA As Integer
        Dim tmp_LeerGewicht_GG As Integer
        Dim tmp_AufbauGewicht As Integer

        Dim tmp_AufbauLaenge_3A As Integer
        Dim tmp_WB As Integer

        Dim tmp_AufbauZ As Integer
        Dim tmp_AufbauX1 As Integer
        Dim tmp_AufbauX2 As Integer

        Dim tmp_Kran_Y As Integer
        Dim tmp_SELLAVIO_Anbau_Ende As Integer

        Dim tmp_Fahrer_Gewicht As Integer
        Dim tmp_Fahrer_X1 As Integer
        Dim tmp_Fahrer_X2 As Integer
        Dim tmp_Fahrer_VA As Integer
        Dim tmp_Fahrer_HA As Integer

        Dim tmp_Beschreibung1_VA As Integer
        Dim tmp_Beschreibung1_HA As Integer
        Dim tmp_Beschreibung1_X1 As Integer
        Dim tmp_Beschreibung1_X2 As Integer
        Dim tmp_Beschreibung1_Gewicht As Integer

        Dim tmp_Kran_X1 As Integer
        Dim tmp_Kran_X2 As Integer
        Dim tmp_Kran_VA As Integer
        Dim tmp_Kran_HA As Integer
        Dim tmp_Kran_Gewicht As Integer

        Dim tmp_LBWA2_X1 As Integer
        Dim tmp_LBWA2_X2 As Integer
        Dim tmp_LBWA2_VA As Integer
        Dim tmp_LBWA2_HA As Integer

        Dim tmp_Last_VA_3A As Integer
        Dim tmp_Last_VA_3A_Check As Double
        Dim tmp_Last_HA_3A As Integer
        Dim tmp_Last_HA_3A_Check As Double
        Dim tmp_Last_GG_3A As Integer
        Dim tmp_Last_GG_3A_Check As Double

        Dim tmp_Reserve_VA_3A As Integer
        Dim tmp_Reserve_HA_3A As Integer
        Dim tmp_Reserve_GG_3A As Integer

        Dim tmp_PB_Ueberhang_mm As Integer
        Dim tmp_PB_Ueberhang_Prozent As Integer

        Dim tmp_Aufbau_VA_3A As Integer
        Dim tmp_Aufbau_HA_3A As Integer

        Dim tmp_Min_VA_3A As Double

        'Eingabewerte einlesen
        tmp_Zul_HA_3A = TextZulHA.Text
        tmp_Zul_HA2_3A = TextZulHA2.Text
        tmp_Zul_VA_3A = TextZulVA.Text
        ' The rear permitted load is the sum of both rear axles, and the rear reserve, percentage
        ' and max label all use this sum.
        tmp_Zul_HA_3A_ges = tmp_Zul_HA_3A + tmp_Zul_HA2_3A
        tmp_Zul_GG_3A = TextZulGG.Text
        tmp_LeerGewicht_VA_3A = TextLeerVA.Text
        tmp_LeerGewicht_HA_3A = TextLeerHA.Text
        tmp_LeerGewicht_GG = TextLeerGG.Text
        tmp_AufbauGewicht = TextAufbauGew.Text
        tmp_AufbauLaenge_3A = TextAufbauLaenge.Text
        tmp_WB = TextTheoRadstand.Text
        tmp_Kran_Y = TextKran_Y.Text
        tmp_SELLAVIOGewicht = TextSELLAVIOGewicht.Text
        tmp_SELLAVIO_A = TextSELLAVIO_A.Text

        ' With zero body length, Z is also forced to 0 in its text box and both lever arms become
        ' 0. The body weight then adds nothing to either axle share but is still counted in the
        ' total weight.
        If tmp_AufbauLaenge_3A = 0 Then
            TextAufbauZ.Text = 0
            tmp_AufbauZ = 0
            tmp_AufbauX2 = 0
            tmp_AufbauX1 = 0
        Else
            tmp_AufbauZ = TextAufbauZ.Text
            ' X1 is the distance from the front axle to the body centre, Z + Y + AL/2, and X2 is
            ' the rest of the wheelbase. Example: WB 4000, AL 6000, Z 500, Y 300 gives X2 = 4000 -
            ' 3800 = 200 and X1 = 3800.
            tmp_AufbauX2 = tmp_WB - (tmp_AufbauLaenge_3A / 2 + tmp_AufbauZ + tmp_Kran_Y)
            tmp_AufbauX1 = tmp_WB - tmp_AufbauX2
        End If

        'Einträge der optional veränderbaren RichTextBoxen für die Plausibilität übernehmen/ einlesen
        ZusaetzlicheGewichteAbfragen()


        ' The Static local is built once per control instance from Label66's font and reused on
        ' later runs instead of creating a new Font each click.
        Static BoldFont As New Drawing.Font(Label66.Font, FontStyle.Bold)

        If CDbl(TextFahrerGewicht.Text) > 0 Then
            tmp_Fahrer_Gewicht = TextFahrerGewicht.Text
            tmp_Fahrer_X1 = TextFahrerX1.Text
            tmp_Fahrer_X2 = tmp_WB - tmp_Fahrer_X1
            ' Front share = weight × X2 / WB, rear share = weight × X1 / WB. Each is rounded on
            ' its own with banker's rounding. Example: 75 kg, X1 400, WB 4000 gives 67.5 → 68 and
            ' 7.5 → 8, so the shown shares can differ from the weight by 1 kg.
            tmp_Fahrer_VA = tmp_Fahrer_Gewicht * tmp_Fahrer_X2 / tmp_WB
            tmp_Fahrer_HA = tmp_Fahrer_Gewicht * tmp_Fahrer_X1 / tmp_WB
            Label83.Text = tmp_Fahrer_VA
            Label81.Text = tmp_Fahrer_HA
            Label113.Text = tmp_Fahrer_Gewicht

            Label127.Text = "(X1 = " & tmp_Fahrer_X1 & " mm"
            Label132.Text = "X2 = " & tmp_Fahrer_X2 & " mm)"
        Else
            tmp_Fahrer_VA = 0
            tmp_Fahrer_HA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            Label127.Text = ""
            Label132.Text = ""
        End If

        ' Same lever-rule split as for the driver, with the position taken directly from the X1
        ' box.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            tmp_Beschreibung1_Gewicht = TextBeschreibungGew1.Text
            tmp_Beschreibung1_X1 = TextBeschreibung1X1.Text
            tmp_Beschreibung1_X2 = tmp_WB - tmp_Beschreibung1_X1
            tmp_Beschreibung1_VA = tmp_Beschreibung1_Gewicht * tmp_Beschreibung1_X2 / tmp_WB
            tmp_Beschreibung1_HA = tmp_Beschreibung1_Gewicht * tmp_Beschreibung1_X1 / tmp_WB
            Label88.Text = tmp_Beschreibung1_VA
            Label86.Text = tmp_Beschreibung1_HA
            Label111.Text = tmp_Beschreibung1_Gewicht

            Label126.Text = "(X1 = " & tmp_Beschreibung1_X1 & " mm"
            Label131.Text = "X2 = " & tmp_Beschreibung1_X2 & " mm)"
        Else
            tmp_Beschreibung1_VA = 0
            tmp_Beschreibung1_HA = 0

            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "

            Label126.Text = ""
            Label131.Text = ""

        End If

        'Kran auf Unterfahrt
        If CDbl(TextKranGewicht.Text) > 0 Then
            tmp_Kran_Gewicht = TextKranGewicht.Text
            ' The crane sits at the front edge of the body, Z + Y, moved forward by A1. Example: Z
            ' 500, Y 300, A1 200 gives X1 = 600. With WB 4000 this leaves X2 = 3400, so 1000 kg
            ' puts 850 kg on the front axle.
            tmp_Kran_X1 = tmp_AufbauZ + tmp_Kran_Y - TextKran_A.Text
            tmp_Kran_X2 = tmp_WB - tmp_Kran_X1
            tmp_Kran_VA = tmp_Kran_Gewicht * tmp_Kran_X2 / tmp_WB
            tmp_Kran_HA = tmp_Kran_Gewicht * tmp_Kran_X1 / tmp_WB
            Label93.Text = tmp_Kran_VA
            Label91.Text = tmp_Kran_HA
            Label109.Text = tmp_Kran_Gewicht

            Label125.Text = "(X1 = " & tmp_Kran_X1 & " mm"
            Label130.Text = "X2 = " & tmp_Kran_X2 & " mm)"
        Else
            tmp_Kran_VA = 0
            tmp_Kran_HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            Label125.Text = ""
            Label130.Text = ""
        End If

        If CDbl(TextSELLAVIOGewicht.Text) > 0 Then
            tmp_SELLAVIOGewicht = TextSELLAVIOGewicht.Text
            ' This weight is placed from the rear end of the body, Z + Y + AL, so X1 can exceed
            ' the wheelbase. Example: end 6800, A2 200, WB 4000 gives X1 6600 and X2 -2600. A 500
            ' kg weight then gives a front share of -325 kg and a rear share of 825 kg, which
            ' lightens the front axle.
            tmp_SELLAVIO_Anbau_Ende = tmp_AufbauZ + tmp_Kran_Y + tmp_AufbauLaenge_3A
            tmp_LBWA2_X1 = tmp_SELLAVIO_Anbau_Ende - TextSELLAVIO_A.Text
            tmp_LBWA2_X2 = tmp_WB - tmp_LBWA2_X1
            tmp_LBWA2_VA = tmp_SELLAVIOGewicht * tmp_LBWA2_X2 / tmp_WB
            tmp_LBWA2_HA = tmp_SELLAVIOGewicht * tmp_LBWA2_X1 / tmp_WB
            Label98.Text = tmp_LBWA2_VA
            Label96.Text = tmp_LBWA2_HA
            Label77.Text = tmp_SELLAVIOGewicht

            Label124.Text = "(X1 = " & tmp_LBWA2_X1 & " mm"
            Label129.Text = "X2 = " & tmp_LBWA2_X2 & " mm)"
        Else
            tmp_LBWA2_VA = 0
            tmp_LBWA2_HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            ' Zeroing matters because tmp_SELLAVIOGewicht was already read from the text box and is
            ' added to the total weight. A zero or negative entry would otherwise still count. The
            ' other extra weights are only assigned when positive, so they stay 0.
            tmp_SELLAVIOGewicht = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ' Empty axle weights from the input plus the body's lever-rule shares, using the X1/X2
        ' found above.
        tmp_LeerGewicht_VA1 = tmp_AufbauGewicht * tmp_AufbauX2 / tmp_WB + tmp_LeerGewicht_VA_3A
        tmp_LeerGewicht_HA = tmp_AufbauGewicht * tmp_AufbauX1 / tmp_WB + tmp_LeerGewicht_HA_3A

        'Labels zum Aufrunden formattieren
        LabelVA.Font = BoldFont
        LabelHA.Font = BoldFont
        LabelGG.Font = BoldFont

        'Leergewicht für Gesamtgewicht aufaddieren
        tmp_Last_VA_3A = tmp_LeerGewicht_VA1 + tmp_Fahrer_VA + tmp_Beschreibung1_VA + tmp_Kran_VA + tmp_LBWA2_VA
        tmp_Last_HA_3A = tmp_LeerGewicht_HA + tmp_Fahrer_HA + tmp_Beschreibung1_HA + tmp_Kran_HA + tmp_LBWA2_HA
        ' The total adds every weight in full, independent of position. It uses the empty total
        ' from TextLeerGG, because that variable is not overwritten until further down.
        tmp_Last_GG_3A = tmp_LeerGewicht_GG + tmp_Fahrer_Gewicht + tmp_Beschreibung1_Gewicht + tmp_Kran_Gewicht + tmp_SELLAVIOGewicht + tmp_AufbauGewicht

        ' AUSGABE
        LabelVA.Text = tmp_Last_VA_3A
        LabelHA.Text = tmp_Last_HA_3A
        LabelGG.Text = tmp_Last_GG_3A

        tmp_Reserve_VA_3A = tmp_Zul_VA_3A - tmp_Last_VA_3A
        ' The reserve labels show the absolute value, and the sign is shown only through the
        ' colour and the "Reserve" or "Überschreitung" text set below.
        Label57.Text = Math.Abs(tmp_Reserve_VA_3A)
        tmp_Reserve_HA_3A = tmp_Zul_HA_3A_ges - tmp_Last_HA_3A
        Label58.Text = Math.Abs(tmp_Reserve_HA_3A)
        tmp_Reserve_GG_3A = tmp_Zul_GG_3A - tmp_Last_GG_3A
        Label64.Text = Math.Abs(tmp_Reserve_GG_3A)


        ' The same three-way colouring is repeated for the total, front and rear reserves. A
        ' reserve of exactly zero counts as a reserve.
        If tmp_Reserve_GG_3A > 0 Then
            Label64.ForeColor = Drawing.Color.Black
            Label65.ForeColor = Drawing.Color.Black
            Label65.Text = "kg Reserve"
        ElseIf tmp_Reserve_GG_3A < 0 Then
            Label64.ForeColor = Drawing.Color.Red
            Label65.ForeColor = Drawing.Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf tmp_Reserve_GG_3A = 0 Then
            Label64.ForeColor = Drawing.Color.Black
            Label65.ForeColor = Drawing.Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""

        End If

        If tmp_Reserve_VA_3A > 0 Then
            Label57.ForeColor = Drawing.Color.Black
            Label35.ForeColor = Drawing.Color.Black
            Label35.Text = "kg Reserve"
        ElseIf tmp_Reserve_VA_3A < 0 Then
            Label57.ForeColor = Drawing.Color.Red
            Label35.ForeColor = Drawing.Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf tmp_Reserve_VA_3A = 0 Then
            Label57.ForeColor = Drawing.Color.Black
            Label35.ForeColor = Drawing.Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        If tmp_Reserve_HA_3A > 0 Then
            Label58.ForeColor = Drawing.Color.Black
            Label53.ForeColor = Drawing.Color.Black
            Label53.Text = "kg Reserve"
        ElseIf tmp_Reserve_HA_3A < 0 Then
            Label58.ForeColor = Drawing.Color.Red
            Label53.ForeColor = Drawing.Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf tmp_Reserve_HA_3A = 0 Then
            Label58.ForeColor = Drawing.Color.Black
            Label53.ForeColor = Drawing.Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        'Prozentanzeige
        tmp_Last_VA_3A_Check = Math.Round(tmp_Last_VA_3A * 100 / tmp_Zul_VA_3A, 1)
        tmp_Last_HA_3A_Check = Math.Round(tmp_Last_HA_3A * 100 / tmp_Zul_HA_3A_ges, 1)
        tmp_Last_GG_3A_Check = Math.Round(tmp_Last_GG_3A * 100 / tmp_Zul_GG_3A, 1)

        LabelProzVA.Font = BoldFont
        LabelProzHA.Font = BoldFont
        Label119.Font = BoldFont

        LabelProzVA.Text = tmp_Last_VA_3A_Check
        LabelProzHA.Text = tmp_Last_HA_3A_Check
        Label119.Text = tmp_Last_GG_3A_Check

        'Überhang berechnen
        tmp_PB_Ueberhang_mm = tmp_AufbauZ + tmp_Kran_Y + tmp_AufbauLaenge_3A - tmp_WB
        ' Overhang is how far the body end lies behind the theoretical wheelbase. Example: 6800 -
        ' 4000 = 2800 mm, and 2800 × 100 / 4000 = 70 %.
        tmp_PB_Ueberhang_Prozent = tmp_PB_Ueberhang_mm * 100 / tmp_WB

        'Überhang ausgeben
        LabelProzUeberhang.Font = BoldFont
        LabelProzUeberhang.Text = tmp_PB_Ueberhang_Prozent

        Label78.Text = tmp_LeerGewicht_VA_3A
        Label74.Text = tmp_LeerGewicht_HA_3A
        ' The variable is reassigned only after the total at 249 was computed, so the shown empty
        ' total is front plus rear, while the total load used the separately entered value.
        tmp_LeerGewicht_GG = tmp_LeerGewicht_VA_3A + tmp_LeerGewicht_HA_3A
        Label115.Text = tmp_LeerGewicht_GG


        ' The same body shares as in the empty-weight sums above, computed again for the breakdown
        ' labels. Their sum can differ from the body weight by rounding.
        tmp_Aufbau_VA_3A = tmp_AufbauGewicht * tmp_AufbauX2 / tmp_WB
        tmp_Aufbau_HA_3A = tmp_AufbauGewicht * tmp_AufbauX1 / tmp_WB
        Label103.Text = tmp_Aufbau_VA_3A
        Label101.Text = tmp_Aufbau_HA_3A
        Label73.Text = tmp_Aufbau_VA_3A + tmp_Aufbau_HA_3A


        'SonderBezeichnungen der Zusatzgewichte für den Ausdruck
        If TextFahrerBeschreibung.Text = "" Then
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

        'Einstellungen lesen
        Dim TempEinstellungen As New cls_PropertyBag(Of String, String)
        Dim strPfad As String

        'Pfad des Settings-Files ermitteln
        strPfad = AppDomain.CurrentDomain.BaseDirectory
        ' The settings file is expected next to the executable. If it is missing, a default file
        ' is written through a temporary dialog instance, which is then disposed, before the file
        ' is read.
        strPfad &= "settings.dat"
        'File vorhanden?
        If File.Exists(strPfad) = False Then
            'Nein: Standard-File erzeugen 
            Dim tmp_Einstellungen As New EinstellungenDialog
            tmp_Einstellungen.ErzeugeStandardEinstellungsFile(strPfad)
            tmp_Einstellungen.Dispose()
        End If
        TempEinstellungen.ReadContentsFromFile(strPfad)

        'PRÜFGRENZE VORDERACHSLAST - VORDERACHSLAST
        If Not TempEinstellungen.GetValue("Boolean", "Check_VA_3A") = True Then
            ' The limit is a percentage of the permitted front load. When it holds or is switched
            ' off, the reserve text is reset to black even if it was turned red above. So red
            ' stays only when the configured limit is exceeded.
            If tmp_Last_VA_3A_Check > TempEinstellungen.GetValue("Integer", "VA_3A") Then
                LabelVA.ForeColor = Drawing.Color.Red
                ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Label51, 0)
                ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
            Else
                Label57.ForeColor = Drawing.Color.Black
                Label35.ForeColor = Drawing.Color.Black
            End If
        Else
            Label57.ForeColor = Drawing.Color.Black
            Label35.ForeColor = Drawing.Color.Black
        End If

        'Mindestüberfahrtslast-Vorderachslast
        If Not TempEinstellungen.GetValue("Boolean", "Check_Mind_VA_3A") = True Then

            Dim tmp_Mind_VA_Prozent As Integer
            Dim tmp_Mindest_Vorderachslast As Integer
            tmp_Mind_VA_Prozent = TempEinstellungen.GetValue("Integer", "Mind_VA_3A")
            ' Required minimum front load as a share of the total weight. Example: 25 % of 20000
            ' kg gives 5000 kg. The min/max range is shown only when the minimum is below the
            ' permitted front load.
            tmp_Mindest_Vorderachslast = tmp_Mind_VA_Prozent * tmp_Last_GG_3A / 100

            If tmp_Mindest_Vorderachslast < tmp_Zul_VA_3A Then
                Label69.Text = "(mind. " & tmp_Mindest_Vorderachslast & " kg | max. " & tmp_Zul_VA_3A & " kg)"
            Else
                Label69.Text = "(max. " & tmp_Zul_VA_3A & " kg)"
            End If

            ' The actual front share of the total weight. Example: 4500 of 20000 kg gives 22.5 %,
            ' which is below a 25 % minimum.
            tmp_Min_VA_3A = Math.Round(tmp_Last_VA_3A * 100 / tmp_Last_GG_3A, 1)
            If tmp_Min_VA_3A < TempEinstellungen.GetValue("Integer", "Mind_VA_3A") Then
                ' The minimum warning is raised only while the front load is still under its upper
                ' limit. The text is appended to the reserve text set above, so it follows "kg
                ' Reserve" or "kg Überschreitung!".
                If tmp_Last_VA_3A_Check < TempEinstellungen.GetValue("Integer", "VA_3A") Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & tmp_Min_VA_3A & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & TempEinstellungen.GetValue("Integer", "Mind_VA_3A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Drawing.Color.Red
                    Label35.ForeColor = Drawing.Color.Red
                    Label35.Text &= ", Mindest-VA-Last (" & TempEinstellungen.GetValue("Integer", "Mind_VA_3A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Drawing.Color.Black
                End If
            End If
        Else
            Label69.ForeColor = Drawing.Color.Black
            Label69.Text = "(max. " & tmp_Zul_VA_3A & " kg)"
            Label57.ForeColor = Drawing.Color.Black
            Label35.ForeColor = Drawing.Color.Black
        End If

        'PRÜFGRENZE Hinterachslast - Hinterachslast
        If Not TempEinstellungen.GetValue("Boolean", "Check_HA_3A") = True Then
            ' The rear check also trips on a negative percentage. The message wording is decided
            ' by a separate comparison against the "Achslasten_3A" setting, not against "HA_3A".
            If tmp_Last_HA_3A_Check > TempEinstellungen.GetValue("Integer", "HA_3A") OrElse tmp_Last_HA_3A_Check < 0 Then
                LabelHA.ForeColor = Drawing.Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If tmp_Last_HA_3A_Check > TempEinstellungen.GetValue("Integer", "Achslasten_3A") Then
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu groß!")
                Else
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu niedrig!")
                End If
            Else
                Label58.ForeColor = Drawing.Color.Black
                Label53.ForeColor = Drawing.Color.Black
            End If
        Else
            Label58.ForeColor = Drawing.Color.Black
            Label53.ForeColor = Drawing.Color.Black
        End If

        'PRÜFGRENZE Ueberhang
        If Not TempEinstellungen.GetValue("Boolean", "Check_Ueberhang_3A") = True Then
            ' Only the drawing label is turned red here. No branch resets its colour on a later
            ' run.
            If tmp_PB_Ueberhang_Prozent > TempEinstellungen.GetValue("Integer", "Ueberhang_3A") Then
                LabelZeichnungUeberhang.ForeColor = Drawing.Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        'PRÜFGRENZE Gesamtgewicht - Gesamtgewicht
        If Not TempEinstellungen.GetValue("Boolean", "Check_GG_3A") = True Then
            ' Same pattern as the front check: passing or switching off the check resets the total
            ' reserve text to black.
            If tmp_Last_GG_3A_Check > TempEinstellungen.GetValue("Integer", "GG_3A") Then
                LabelGG.ForeColor = Drawing.Color.Red
                ErrTxtIconsGG.SetIconAlignment(Label120, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsGG.SetIconPadding(Label120, 0)
                ErrTxtIconsGG.SetError(Label120, "Gesamtgewicht zu groß!")
            Else
                Label64.ForeColor = Drawing.Color.Black
                Label65.ForeColor = Drawing.Color.Black
            End If
        Else
            Label64.ForeColor = Drawing.Color.Black
            Label65.ForeColor = Drawing.Color.Black
        End If

        Label68.Text = "(max. " & tmp_Zul_HA_3A_ges & " kg)"
        Label117.Text = "(max. " & tmp_Zul_GG_3A & " kg)"

        'Zeichnung an den Berechnungsports anpassen
        LabelZeichnungLaenge.Text = "AL = " & tmp_AufbauLaenge_3A
        ' The drawing labels echo the computed lever arms and overhang, while WB1, WB2, A1 and A2
        ' are copied from the input boxes as typed.
        LabelZeichnungUeberhang.Text = "Überhang = " & tmp_PB_Ueberhang_mm
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungY.Text = "Y=" & tmp_Kran_Y
        LabelZeichnungA2.Text = "A2 = " & TextSELLAVIO_A.Text
        LabelZeichnungA1.Text = "A1 = " & TextKran_A.Text
        LabelZeichnungX1.Text = "X1 = " & tmp_AufbauX1
        LabelZeichnungX2.Text = "X2 = " & tmp_AufbauX2
        LabelZeichnungZ.Text = "Z = " & tmp_AufbauZ
        Label118.Text = "(X1 = " & tmp_AufbauX1 & " mm"
        Label128.Text = "X2 = " & tmp_AufbauX2 & " mm)"

        'Für den Fall das Berechnung fehlerfrei abläuft,
        'für die Zugriff im Testmodus
        TextCheckedBerechnung.Text = "TRUE"

        'checken ob es sich um Mausclick handelt
        If typ = "System.Windows.Forms.MouseEventArgs" Then
            CheckBoxSpeichern.Checked = True
        End If

        ' Leaves before the handler; without it a successful run would fall into L0 and wipe the
        ' results.
        Exit Sub
L0:
        ' The failure may happen midway, after some labels were written, so the results are
        ' cleared to avoid showing a partial calculation.
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
        Exit Sub

    End Sub

#End Region

End Class
