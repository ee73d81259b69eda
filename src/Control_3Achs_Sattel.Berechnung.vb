' Runs the axle-load calculation for a three-axle vehicle carrying a Sattellast when the start
' button is clicked. It checks the entered values, then splits the Sattellast and up to four extra
' loads between the front axle and the combined rear axles by lever arms over the theoretical
' wheelbase. It writes loads, reserves and utilisation percentages into labels. EsFehlenNochDaten
' and AlleDatenPlausibel run first and stop the calculation when they report a problem. Warning
' limits and their on/off switches are read from settings.dat beside the executable, which is
' created with defaults when absent. Any runtime error in the click handler jumps to ErrHandler
' and sets TextCheckedBerechnung to FALSE, while a complete run sets it to TRUE.
Option Strict On

Imports System.Drawing.Printing
Imports System.IO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports PdfSharp
Imports PdfSharp.Charting
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Partial Public Class Control_3Achs_Sattel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Errors from the called check functions propagate here too, so a non-numeric entry anywhere
    ''' ends in ErrHandler rather than an unhandled exception.
    ''' </summary>
    Private Sub ButtonStartCalc_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonStartCalc.Click
        On Error GoTo ErrHandler

        ' An empty message removes any error icon left on these labels by a previous run, before
        ' new icons may be set further down.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")

        ' Called before the checks, so it also runs when the checks below abort the calculation.
        ClearErgebnis()

        ' The missing-value check must come first because AlleDatenPlausibel converts the limit
        ' boxes with CInt, and an empty box there would raise a conversion error.
        If EsFehlenNochDaten() = True Then
            Exit Sub
        End If
        If AlleDatenPlausibel() = False Then
            Exit Sub
        End If

        'Daten abrufen und AS-Verteilung der jeweiligen Aufbau- bzw. Achsgewichte berechnen:

        Dim intZulHA, intZulHA2 As Integer
        intZulHA = CInt(TextZulHA.Text)
        ' The second rear axle limit is only checked for being empty, so a zero here is accepted
        ' and the rear limit is simply intZulHA.
        intZulHA2 = CInt(TextZulHA2.Text)
        Dim intZulVA As Integer = CInt(TextZulVA.Text)

        Dim intZulHATotal As Integer = intZulHA + intZulHA2

        Dim intZulGG As Integer = CInt(TextZulGG.Text)

        Dim intLeerVA As Integer = CInt(TextLeerVA.Text)
        Dim intLeerHA As Integer = CInt(TextLeerHA.Text)
        Dim intLeerGG_total As Integer = CInt(TextLeerGG.Text)

        Dim intSattellast As Integer = CInt(TextAufbauGew.Text)
        Dim intSattelvormass As Integer = CInt(TextAufbauZ.Text)
        Dim intTheoRadstand As Integer = CInt(TextTheoRadstand.Text)

        Dim intWB_real As Integer = CInt(TextAufbauWB.Text)
        Dim intWB_real2 As Integer = CInt(TextAufbauWB2.Text)
        ' Worked example: WB1 3500, WB2 1300 and Sattelvormass 1000 give X1 = 3800; with WBT 4000,
        ' X2 = 200. If X1 exceeds WBT, X2 turns negative and the front share of the Sattellast
        ' becomes negative.
        Dim intX1 As Integer = intWB_real + intWB_real2 - intSattelvormass
        Dim intX2 As Integer = intTheoRadstand - intX1

        Dim intAsSattel_HA, intAsSattel_VA As Integer


        'Berechnung der zusätzlichen Gewichte:
        ZusaetzlicheGewichteAbfragen()

        ' Static, so the bold font is built on the first click of this control instance and reused
        ' on later clicks instead of being created each time.
        Static LabelBoldFont As New System.Drawing.Font(Label66.Font, FontStyle.Bold)

        'Fahrer:
        Dim intFahrAs_HA, intFahrAs_VA, intFahrGewicht, intFahrX1, _
            intFahrX2, intFahrGewicht_Zeichnung As Integer
        ' CDbl of an empty box raises a conversion error that lands in ErrHandler, so optional
        ' weight boxes must hold a number such as 0 to count as unused.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            intFahrGewicht = CInt(TextFahrerGewicht.Text)
            intFahrX1 = CInt(TextFahrerX1.Text)
            ' Lever rule: the front share uses the distance to the rear (X2) and the rear share
            ' the distance to the front (X1). Weight 80 at X1 1000 with WBT 4000 gives front
            ' 80*3000/4000 = 60 and rear 80*1000/4000 = 20.
            intFahrX2 = intTheoRadstand - intFahrX1

            ' CInt rounds each share on its own, ties to even, so the two shares can differ from
            ' the weight by 1 kg. The _VA share goes into the front axle total, the _HA share
            ' into the rear axle total.
            intFahrAs_VA = CInt((intFahrGewicht * intFahrX2) / intTheoRadstand)
            intFahrAs_HA = CInt((intFahrGewicht * intFahrX1) / intTheoRadstand)

            Label83.Text = CStr(intFahrAs_VA)
            Label81.Text = CStr(intFahrAs_HA)

            Label113.Text = CStr(intFahrGewicht)
            ' The full weight is kept separately so that it can be added to the total weight; in
            ' the Else branch it stays 0 and adds nothing.
            intFahrGewicht_Zeichnung = intFahrGewicht
            Label127.Text = "(X1 = " & intFahrX1 & " mm"
            Label132.Text = "X2 = " & intFahrX2 & " mm)"

        Else
            ' With no driver weight both shares are zero, so the axle sums below are unaffected,
            ' and the labels show dashes instead of numbers.
            intFahrAs_VA = 0
            intFahrAs_HA = 0

            Label83.Text = "--- "
            Label81.Text = "--- "

            Label113.Text = "--- "
            intFahrGewicht_Zeichnung = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        'Sonstiges 1:
        Dim intBeschrGew1_AS_HA, intBeschrGew1_AS_VA, intBeschrGew1Gew, intBeschrGew1X1, _
            intBeschrGew1X2, intBeschrGew1_Zeichnung As Integer
        ' Same split as for the driver: the front share from X2, the rear share from X1, each
        ' rounded on its own.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            intBeschrGew1Gew = CInt(TextBeschreibungGew1.Text)
            intBeschrGew1X1 = CInt(TextBeschreibung1X1.Text)
            intBeschrGew1X2 = intTheoRadstand - intBeschrGew1X1

            intBeschrGew1_AS_VA = CInt((intBeschrGew1Gew * intBeschrGew1X2) / intTheoRadstand)
            intBeschrGew1_AS_HA = CInt((intBeschrGew1Gew * intBeschrGew1X1) / intTheoRadstand)

            Label88.Text = CStr(intBeschrGew1_AS_VA)
            Label86.Text = CStr(intBeschrGew1_AS_HA)

            Label111.Text = CStr(intBeschrGew1Gew)
            intBeschrGew1_Zeichnung = intBeschrGew1Gew
            Label126.Text = "(X1 = " & intBeschrGew1X1 & " mm"
            Label131.Text = "X2 = " & intBeschrGew1X2 & " mm)"
        Else
            intBeschrGew1_AS_VA = 0
            intBeschrGew1_AS_HA = 0

            Label88.Text = "--- "
            Label86.Text = "--- "

            Label111.Text = "--- "
            intBeschrGew1_Zeichnung = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        'Sonstiges 2:
        Dim intBeschrGew2_AS_HA, intBeschrGew2_AS_VA, intBeschrGew2Gew, intBeschrGew2X1, _
            intBeschrGew2X2, intBeschrGew2_Zeichnung As Integer
        ' Second extra load, handled exactly like the first, with its own set of labels.
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            intBeschrGew2Gew = CInt(TextBeschreibungGew2.Text)
            intBeschrGew2X1 = CInt(TextBeschreibung2X1.Text)
            intBeschrGew2X2 = intTheoRadstand - intBeschrGew2X1

            intBeschrGew2_AS_VA = CInt((intBeschrGew2Gew * intBeschrGew2X2) / intTheoRadstand)
            intBeschrGew2_AS_HA = CInt((intBeschrGew2Gew * intBeschrGew2X1) / intTheoRadstand)

            Label93.Text = CStr(intBeschrGew2_AS_VA)
            Label91.Text = CStr(intBeschrGew2_AS_HA)

            Label109.Text = CStr(intBeschrGew2Gew)
            intBeschrGew2_Zeichnung = intBeschrGew2Gew
            Label125.Text = "(X1 = " & intBeschrGew2X1 & " mm"
            Label130.Text = "X2 = " & intBeschrGew2X2 & " mm)"
        Else
            intBeschrGew2_AS_VA = 0
            intBeschrGew2_AS_HA = 0

            Label93.Text = "--- "
            Label91.Text = "--- "

            Label109.Text = "--- "
            intBeschrGew2_Zeichnung = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        'Sonstiges 3:
        Dim intBeschrGew3_AS_HA, intBeschrGew3_AS_VA, intBeschrGew3Gew, intBeschrGew3X1, _
            intBeschrGew3X2, intBeschrGew3_Zeichnung As Integer
        ' Third extra load, handled like the others; its full weight also feeds the total weight
        ' below.
        If CDbl(TextBeschreibungGew3.Text) > 0 Then
            intBeschrGew3Gew = CInt(TextBeschreibungGew3.Text)
            intBeschrGew3X1 = CInt(TextBeschreibung3X1.Text)
            intBeschrGew3X2 = intTheoRadstand - intBeschrGew3X1

            intBeschrGew3_AS_VA = CInt((intBeschrGew3Gew * intBeschrGew3X2) / intTheoRadstand)
            intBeschrGew3_AS_HA = CInt((intBeschrGew3Gew * intBeschrGew3X1) / intTheoRadstand)

            Label98.Text = CStr(intBeschrGew3_AS_VA)
            Label96.Text = CStr(intBeschrGew3_AS_HA)

            Label77.Text = CStr(intBeschrGew3Gew)
            intBeschrGew3_Zeichnung = intBeschrGew3Gew
            Label124.Text = "(X1 = " & intBeschrGew3X1 & " mm"
            Label129.Text = "X2 = " & intBeschrGew3X2 & " mm)"
        Else
            intBeschrGew3_AS_VA = 0
            intBeschrGew3_AS_HA = 0

            Label98.Text = "--- "
            Label96.Text = "--- "

            Label77.Text = "--- "
            intBeschrGew3_Zeichnung = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        'Berechnung Achslasten Aufbau (HL Aufbau + AS leer):
        intAsSattel_VA = CInt((intSattellast * intX2) / intTheoRadstand + intLeerVA)
        intAsSattel_HA = CInt((intSattellast * intX1) / intTheoRadstand + intLeerHA)

        LabelVA.Font = LabelBoldFont
        LabelHA.Font = LabelBoldFont
        LabelGG.Font = LabelBoldFont

        'Berechnung Achslasten total:
        Dim intAsVA As Integer = intAsSattel_VA + intFahrAs_VA + intBeschrGew1_AS_VA + intBeschrGew2_AS_VA + intBeschrGew3_AS_VA
        Dim intAsHA As Integer = intAsSattel_HA + intFahrAs_HA + intBeschrGew1_AS_HA + intBeschrGew2_AS_HA + intBeschrGew3_AS_HA
        ' The total uses the entered unladen total from TextLeerGG, not the sum of the unladen
        ' axle loads, plus the full weight of every active extra load and the Sattellast.
        Dim intGG As Integer = intLeerGG_total + intFahrGewicht_Zeichnung + intBeschrGew1_Zeichnung + intBeschrGew2_Zeichnung + intBeschrGew3_Zeichnung + intSattellast

        LabelVA.Text = CStr(intAsVA)
        LabelHA.Text = CStr(intAsHA)
        LabelGG.Text = CStr(intGG)

        'Berechnung Abweichungen:
        Dim intAbweichVA As Integer = intZulVA - intAsVA
        ' Positive means reserve and negative means overload; the rear limit is the sum of both
        ' rear axles.
        Dim intAbweichHA As Integer = intZulHATotal - intAsHA
        Dim intAbweichGG As Integer = intZulGG - intGG

        ' Only the magnitude is shown; the sign is shown through the label text and colour chosen
        ' in the blocks below.
        Label57.Text = CStr(Math.Abs(intAbweichVA))
        Label58.Text = CStr(Math.Abs(intAbweichHA))
        Label64.Text = CStr(Math.Abs(intAbweichGG))

        ' Zero counts as reserve and is shown in black, the same as a positive value; only a
        ' negative deviation turns red.
        If intAbweichGG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf intAbweichGG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf intAbweichGG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If
        If intAbweichVA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf intAbweichVA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf intAbweichVA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If
        If intAbweichHA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf intAbweichHA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf intAbweichHA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        'Auslastung in Prozent berechnen und darstellen:
        Dim dblAuslastung_VA, dblAuslastung_HA As Double
        ' The / operator yields a Double, so the percentage keeps its decimal: 7200 kg on a 7500
        ' kg limit gives 96.0. The three limits are nonzero only where EsFehlenNochDaten enforced
        ' it.
        dblAuslastung_VA = Math.Round(intAsVA * 100 / intZulVA, 1)
        dblAuslastung_HA = Math.Round(intAsHA * 100 / CDbl(intZulHATotal), 1)
        Dim dblAuslastung_GG As Double = Math.Round(intGG * 100 / CDbl(intZulGG), 1)

        LabelProzVA.Font = LabelBoldFont
        LabelProzHA.Font = LabelBoldFont
        Label119.Font = LabelBoldFont

        LabelProzVA.Text = CStr(dblAuslastung_VA)
        LabelProzHA.Text = CStr(dblAuslastung_HA)
        Label119.Text = CStr(dblAuslastung_GG)

        Label78.Text = CStr(intLeerVA)
        Label74.Text = CStr(intLeerHA)
        ' From here the variable holds VA + HA for display, so Label115 can differ from the
        ' entered TextLeerGG value that already went into intGG above.
        intLeerGG_total = intLeerVA + intLeerHA
        Label115.Text = CStr(intLeerGG_total)

        Dim intSattel_VA, intSattel_HA As Integer
        ' The Sattellast share alone, without unladen loads. Because each side is rounded
        ' separately, Label73 can differ from the Sattellast by 1 kg.
        intSattel_VA = CInt((intSattellast * intX2) / intTheoRadstand)
        intSattel_HA = CInt((intSattellast * intX1) / intTheoRadstand)


        Label103.Text = CStr(intSattel_VA)
        Label101.Text = CStr(intSattel_HA)
        Label73.Text = CStr(intSattel_VA + intSattel_HA)


        ' An empty description falls back to a default caption; otherwise the user's text gets a
        ' trailing colon.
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
        If TextBeschreibung3.Text = "" Then
            Label100.Text = "Sonstiges 3:"
        Else
            Label100.Text = TextBeschreibung3.Text & ":"
        End If

        'Grenzlasten aus der Einstellungsdatei abrufen und ggf. einpflegen:
        Dim gp As New cls_PropertyBag(Of String, String)
        Dim datenTxtPfad As String

        'Pfad zur Einstellungsdatei holen:
        datenTxtPfad = AppDomain.CurrentDomain.BaseDirectory
        ' BaseDirectory ends with a path separator, so the file name is appended directly.
        datenTxtPfad += "settings.dat"

        'Standard settings.dat generieren, falls nicht vorhanden:
        Dim oEDlg As EinstellungenDialog
        ' A default settings file is written through the dialog when absent, and the dialog is
        ' disposed at once because only its file-writing method is needed.
        If File.Exists(datenTxtPfad) = False Then
            oEDlg = New EinstellungenDialog()
            oEDlg.ErzeugeStandardEinstellungsFile(datenTxtPfad)
            oEDlg.Dispose()
        End If
        gp.ReadContentsFromFile(datenTxtPfad)

        'Bei Berechnung VA zu groß
        If CBool(gp.GetValue("Boolean", "Check_VA_3A")) = False Then
            ' The limit is a percentage of the permitted load, e.g. a VA_3A of 100 flags 101.2 %
            ' utilisation. When the check passes, the colours are reset to black, so this setting,
            ' not the sign of the reserve, decides the final colour.
            If dblAuslastung_VA > CDbl(gp.GetValue("Integer", "VA_3A")) Then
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
        'Bei Berechnung Mindestlast VA unterschritten:
        If CBool(gp.GetValue("Boolean", "Check_Mind_VA_3A")) = False Then
            ' The minimum front load is a percentage of the computed total weight: 25 % of 18000
            ' kg gives 4500 kg. It is shown next to the maximum only while it stays below the
            ' permitted front load.
            Dim intMindVA As Integer = CInt(gp.GetValue("Integer", "Mind_VA_3A"))
            Dim intMindVALast As Integer = CInt(intMindVA * intGG / 100)

            If intMindVALast < intZulVA Then
                Label69.Text = "(mind. " & intMindVALast & " kg | max. " & intZulVA & " kg)"
            Else
                Label69.Text = "(max. " & intZulVA & " kg)"
            End If

            Dim dblAnteil_VA As Double
            ' Share of the total weight that rests on the front axle, compared directly with the
            ' same Mind_VA_3A percentage.
            dblAnteil_VA = Math.Round(intAsVA * 100 / CDbl(intGG), 1)
            If dblAnteil_VA < CDbl(gp.GetValue("Integer", "Mind_VA_3A")) Then
                ' The minimum warning is shown only while the front axle is under its maximum
                ' limit, so a front axle flagged as too heavy never also gets the too-light
                ' message.
                If dblAuslastung_VA < CDbl(gp.GetValue("Integer", "VA_3A")) Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & dblAnteil_VA & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & gp.GetValue("Integer", "Mind_VA_3A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    ' Appends to the "kg Reserve" or "kg Überschreitung!" text set above rather
                    ' than replacing it.
                    Label35.Text &= ", Mindest-VA-Last (" & gp.GetValue("Integer", "Mind_VA_3A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Color.Black
                End If
            End If
        Else
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & intZulVA & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        'Bei Berechnung HA zu groß:
        If CBool(gp.GetValue("Boolean", "Check_HA_3A")) = False Then
            ' A negative utilisation is flagged as well as one above HA_3A. The message text is
            ' then chosen by comparing against the separate Achslasten_3A setting.
            If dblAuslastung_HA > CDbl(gp.GetValue("Integer", "HA_3A")) OrElse dblAuslastung_HA < 0 Then
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If dblAuslastung_HA > CDbl(gp.GetValue("Integer", "Achslasten_3A")) Then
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
        'Bei Berechnung GG zu groß:
        If CBool(gp.GetValue("Boolean", "Check_GG_3A")) = False Then
            ' Same scheme as the axle checks, with GG_3A as the limit and only the upper bound
            ' tested.
            If dblAuslastung_GG > CDbl(gp.GetValue("Integer", "GG_3A")) Then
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

        'Ausgabe der errechneten Daten in Zeichnung:
        Label68.Text = "(max. " & intZulHATotal & " kg)"
        Label117.Text = "(max. " & intZulGG & " kg)"
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungX1.Text = "X1 = " & intX1
        LabelZeichnungX2.Text = "X2 = " & intX2
        LabelZeichnungLaenge.Text = "SV = " & intSattelvormass
        Label118.Text = "(X1 = " & intX1 & " mm"
        Label128.Text = "X2 = " & intX2 & " mm)"


        ' Reached only when every step above ran without error; ErrHandler sets FALSE instead.
        TextCheckedBerechnung.Text = "TRUE"

        ' A real mouse click passes MouseEventArgs, whose ToString returns its type name, so only
        ' that ticks the save box. A programmatic click passing plain EventArgs leaves it
        ' unchanged.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If

        Exit Sub
' Any conversion, overflow or other runtime error in this handler lands here. It clears the
' results, informs the user and marks the calculation as not done.
ErrHandler:
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", _
                        MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
    End Sub

    ''' <summary>
    ''' Returns True and shows one message listing every missing value. Each failing box takes focus
    ''' in turn, so the last one in this order keeps it.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        'überprüfen, ob alle festen Daten vollständig sind:
        Dim bolDatenFehlen As Boolean = False
        Dim strBoxText As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse keeps CDbl from running on empty text. Non-numeric text still raises a conversion
        ' error that reaches the caller's ErrHandler.
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            bolDatenFehlen = True
            strBoxText &= "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            bolDatenFehlen = True
            strBoxText &= "zul. Achslast 1. Hinterachse" & vbCr
            TextZulHA.Focus()
        End If
        ' Unlike the first rear axle, only emptiness is tested here, so a zero second rear axle
        ' limit is accepted.
        If TextZulHA2.Text = "" Then
            bolDatenFehlen = True
            strBoxText &= "zul. Achslast 2. Hinterachse" & vbCr
            TextZulHA2.Focus()
        End If
        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            bolDatenFehlen = True
            strBoxText &= "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            bolDatenFehlen = True
            strBoxText &= "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If
        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            bolDatenFehlen = True
            strBoxText &= "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If
        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            bolDatenFehlen = True
            strBoxText &= "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            bolDatenFehlen = True
            strBoxText &= "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If
        If TextAufbauWB2.Text = "" OrElse CDbl(TextAufbauWB2.Text) = 0 Then
            bolDatenFehlen = True
            strBoxText &= "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If
        ' Only emptiness is tested for WBT, Sattellast and Sattelvormass, so zero values pass this
        ' check.
        If TextTheoRadstand.Text = "" Then
            bolDatenFehlen = True
            strBoxText &= "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If
        If TextAufbauGew.Text = "" Then
            bolDatenFehlen = True
            strBoxText &= "Sattellast" & vbCr
            TextAufbauGew.Focus()
        End If
        If TextAufbauZ.Text = "" Then
            bolDatenFehlen = True
            strBoxText &= "Sattelvormaß" & vbCr
            TextAufbauZ.Focus()
        End If

        If bolDatenFehlen = True Then
            MessageBox.Show(strBoxText, "AXLE-LOAD 2.0 - fehlende Werte", _
                MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns False and shows a message when the permitted total weight exceeds the sum of the
    ''' three permitted axle loads. Equality is allowed.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim bolCheckComplete As Boolean = True
        Dim strMeldung As String = ""
        'Wenn zul. gesamtgewicht größer als zul. achslasten zusammen, dann Meldung ausgeben:

        Dim intZulGG, intZulTotal, intZulHA, intZulHA2 As Integer

        Dim intZulVA As Integer = CInt(TextZulVA.Text)
        intZulHA = CInt(TextZulHA.Text)
        intZulHA2 = CInt(TextZulHA2.Text)
        intZulGG = CInt(TextZulGG.Text)
        intZulTotal = intZulVA + intZulHA + intZulHA2

        ' Example: 7500 + 11500 + 11500 = 30500, so a permitted total of 32000 is rejected, while
        ' 30500 passes.
        If intZulGG > intZulVA + intZulHA + intZulHA2 Then
            bolCheckComplete = False
            strMeldung = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr _
                      & "der Vorder- und Hinterachse zusammen (max. " & intZulTotal & " kg)"
            MessageBox.Show(strMeldung, "AXLE-LOAD 2.0 - Daten nicht plausibel", _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return bolCheckComplete
    End Function

End Class
