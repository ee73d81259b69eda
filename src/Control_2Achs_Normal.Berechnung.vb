' Computes the axle-load distribution of a two-axle vehicle from the values entered in the
' control's text boxes: the chassis, the body and up to four extra loads. It then shows the load
' on each axle, the total, the reserves and the percentages. ButtonStartCalc_Click drives the
' whole run. It clears old results and error icons, and lets EsFehlenNochDaten and
' AlleDatenPlausibel reject incomplete or contradictory input. It then splits each load between
' the front and rear axle by the lever rule over the wheelbase. Finally it reads limits from
' settings.dat in the application directory and flags violations with error providers and red
' text, leaving TextCheckedBerechnung as "TRUE" after a complete run and "FALSE" when a runtime
' error reaches the handler.
Imports System.IO

Partial Public Class Control_2Achs_Normal
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Bold font built from Label66's font on the first calculation and reused by every later run,
    ''' so repeated clicks do not create a new Font each time.
    ''' </summary>
    Private fontBoldBerechnung As Font

#Region "Berechnung"
    ''' <summary>
    ''' Each load is split with the lever rule: front share = weight × arm to the rear axle /
    ''' wheelbase, and rear share = weight × distance from the front axle / wheelbase. CInt rounds
    ''' each share on its own, half to even, so front plus rear can differ from the weight by one.
    ''' For example, 3 kg at X1 = 2000 on a 4000 mm wheelbase gives 1.5 → 2 on each axle.
    ''' </summary>
    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        ' Any runtime error jumps to NewError, so a partly filled result never stays on screen.
        ' This covers non-numeric text in CInt or CDbl, a quotient too large for Integer, and
        ' errors raised inside the called check functions.
        On Error GoTo NewError

        'Fehlermeldungen löschen
        ErrTxtIconsVA.SetError(Label51, "") 'Vorderachse
        ErrTxtIconsHA.SetError(Label52, "") 'Hinterachse
        ErrTxtIconsGG.SetError(Label120, "") 'Gesamtgewicht
        ErrTxtIconsUeberhang.SetError(Label63, "") 'Überhang

        ' Results are cleared before validation so that rejected input leaves no stale figures
        ' from an earlier run.
        ClearErgebnis()
        ' Both checks show their own message box, so the handler only has to stop here.
        If EsFehlenNochDaten() = True Then Exit Sub

        'Plausibilitätsprüfung der Daten
        If AlleDatenPlausibel() = False Then Exit Sub

        'Alle Daten zur Berechnung in temporäre Variablen übertragen
        Dim tmpZulVA As Integer = CInt(TextZulVA.Text)
        Dim tmpZulHA As Integer = CInt(TextZulHA.Text)
        Dim tmpZulGG As Integer = CInt(TextZulGG.Text)

        Dim tmpLeerVA As Integer = CInt(TextLeerVA.Text)
        Dim tmpLeerHA As Integer = CInt(TextLeerHA.Text)
        Dim tmpLeerGG As Integer = CInt(TextLeerGG.Text)

        ' The entered empty total is the value used in the total-weight subtotal; the later
        ' reassignment of this variable comes after that sum.
        Dim tmpLeer_LS_VG As Integer = tmpLeerGG

        Dim tmpAufbauGew As Integer = CInt(TextAufbauGew.Text)
        Dim tmpAufbauLaenge As Integer = CInt(TextAufbauLaenge.Text)
        Dim tmpAufbauZ As Integer
        Dim tmpAufbauWB As Integer = CInt(TextAufbauWB.Text)

        Dim tmpAufbauX1 As Integer
        Dim tmpAufbauX2 As Integer

        ' Without a body length the body has no position, so Z is forced to 0 in its text box and
        ' both lever arms are 0, and the body adds nothing to either axle. EsFehlenNochDaten
        ' refuses length 0 with a positive body weight, so the body weight is not positive here
        ' either.
        If tmpAufbauLaenge = 0 Then
            TextAufbauZ.Text = CStr(0)
            tmpAufbauZ = 0
            tmpAufbauX2 = 0
            tmpAufbauX1 = 0
        Else
            tmpAufbauZ = CInt(TextAufbauZ.Text)
            ' The body's centre of gravity lies Z + length/2 behind the front axle; X2 is its arm
            ' to the rear axle and X1 its distance from the front axle. Example: WB 4000, length
            ' 5000, Z 500 gives X2 = 4000 − 3000 = 1000 and X1 = 3000. The half length is a
            ' Double, so the result is rounded into the Integer.
            tmpAufbauX2 = tmpAufbauWB - (tmpAufbauLaenge / 2 + tmpAufbauZ)
            tmpAufbauX1 = tmpAufbauWB - tmpAufbauX2
        End If



        Dim tmpFahrerX1 As Integer
        Dim tmpFahrerX2 As Integer
        Dim tmpFahrerGew As Integer

        Dim tmplastfahrerVA As Integer
        Dim tmplastfahrerHA As Integer

        ' These position variables are shared by the three extra loads; each block below sets them
        ' before use, so no block reads another block's positions.
        Dim tmpZusatzX1 As Integer
        Dim tmpZusatzX2 As Integer
        Dim tmpZusatzGew1 As Integer
        Dim tmpZusatzGew2 As Integer
        Dim tmpZusatzGew3 As Integer

        Dim tmplastzusatzVA1 As Integer
        Dim tmplastzusatzHA1 As Integer
        Dim tmplastzusatzVA2 As Integer
        Dim tmplastzusatzHA2 As Integer
        Dim tmplastzusatzVA3 As Integer
        Dim tmplastzusatzHA3 As Integer

        ZusaetzlicheGewichteAbfragen()

        'Initialisierung aller Variablen
        Dim tmp_fahrer_1 As Integer 'Gewicht positionsbezogen
        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Label66.Font, FontStyle.Bold)
        Dim font_Bold As Font = fontBoldBerechnung

        '----------------------------------------------------------------------------------------------------------
        '+++++++++++ FAHRER +++++++++++++++
        '----------------------------------------------------------------------------------------------------------
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            tmpFahrerGew = CInt(TextFahrerGewicht.Text)
            tmpFahrerX1 = CInt(TextFahrerX1.Text)
            ' X1 is measured from the front axle, so X2 = WB − X1 is the arm to the rear axle. An
            ' X1 beyond the wheelbase makes X2 negative, and with it the front share.
            tmpFahrerX2 = tmpAufbauWB - tmpFahrerX1

            'WICHTIG: Berechnung lastverteilung hat als bezug die jeweilige positions-variable x (z.B. beim sonstigen gewicht 1)
            'daher hier eigene berechnung
            tmplastfahrerVA = (CInt((tmpFahrerGew * (tmpFahrerX2)) / tmpAufbauWB))
            ' Example: 75 kg at X1 = 1000 on WB 4000 gives front 75 × 3000 / 4000 = 56.25 → 56 and
            ' rear 18.75 → 19.
            tmplastfahrerHA = CInt((tmpFahrerGew * (tmpFahrerX1)) / tmpAufbauWB)

            Label83.Text = CStr(tmplastfahrerVA)
            Label81.Text = CStr(tmplastfahrerHA)
            Label113.Text = CStr(tmpFahrerGew)
            ' The whole weight goes into the total-weight subtotal, while the two shares feed the
            ' axle subtotals.
            tmp_fahrer_1 = tmpFahrerGew

            'X-Positionen
            Label127.Text = "(X1 = " & CStr(tmpFahrerX1) & " mm"
            Label132.Text = "X2 = " & CStr(tmpFahrerX2) & " mm)"
        Else
            ' A zero or negative weight counts as absent: both shares stay 0 and the labels show
            ' "--- ". An empty weight box fails in CDbl instead and ends in NewError.
            tmplastfahrerVA = 0
            tmplastfahrerHA = 0
            Label83.Text = "--- " & "" : Label81.Text = "--- " & ""
            Label113.Text = "--- " & "" : tmp_fahrer_1 = 0

            'X-Positionen
            Label127.Text = "" : Label132.Text = ""
        End If

        '+++++++++++ sonstiges GEWICHT 1 +++++++++++++++
        Dim tmp_zusatzgewicht_1 As Integer 'Gewicht positionsbezogen
        ' Same lever split as for the driver, with the weight from TextBeschreibungGew1 and the
        ' position from TextBeschreibung1X1.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            tmpZusatzGew1 = CInt(TextBeschreibungGew1.Text)
            tmpZusatzX1 = CInt(TextBeschreibung1X1.Text)
            tmpZusatzX2 = tmpAufbauWB - tmpZusatzX1

            'WICHTIG: Berechnung lastverteilung hat als bezug die jeweilige positions-variable x (z.B. beim sonstigen gewicht 1)
            tmplastzusatzVA1 = (CInt((tmpZusatzGew1 * tmpZusatzX2) / tmpAufbauWB))
            tmplastzusatzHA1 = CInt((tmpZusatzGew1 * tmpZusatzX1) / tmpAufbauWB)
            Label88.Text = CStr(tmplastzusatzVA1)
            Label86.Text = CStr(tmplastzusatzHA1)
            Label111.Text = CStr(tmpZusatzGew1)
            tmp_zusatzgewicht_1 = tmpZusatzGew1
            'X-Positionen
            Label126.Text = "(X1 = " & CStr(tmpZusatzX1) & " mm"
            Label131.Text = "X2 = " & CStr(tmpZusatzX2) & " mm)"
        Else
            tmplastzusatzVA1 = 0
            tmplastzusatzHA1 = 0
            Label88.Text = "--- " & "" : Label86.Text = "--- " & ""
            Label111.Text = "--- " & "" : tmp_zusatzgewicht_1 = 0

            'X-Positionen
            Label126.Text = "" : Label131.Text = ""
        End If

        '+++++++++++ sonstiges GEWICHT 2 +++++++++++++++
        Dim tmp_zusatzgewicht_2 As Integer 'Gewicht positionsbezogen
        ' Second extra load, split the same way; its shares go to Label93 and Label91.
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            tmpZusatzGew2 = CInt(TextBeschreibungGew2.Text)
            tmpZusatzX1 = CInt(TextBeschreibung2X1.Text)
            tmpZusatzX2 = tmpAufbauWB - tmpZusatzX1

            'WICHTIG: Berechnung lastverteilung hat als bezug die jeweilige positions-variable x (z.B. beim sonstigen gewicht 1)
            tmplastzusatzVA2 = (CInt((tmpZusatzGew2 * tmpZusatzX2) / tmpAufbauWB))
            tmplastzusatzHA2 = CInt((tmpZusatzGew2 * tmpZusatzX1) / tmpAufbauWB)

            Label93.Text = CStr(tmplastzusatzVA2)
            Label91.Text = CStr(tmplastzusatzHA2)
            Label109.Text = CStr(tmpZusatzGew2)
            tmp_zusatzgewicht_2 = tmpZusatzGew2

            'X-Positionen
            Label125.Text = "(X1 = " & CStr(tmpZusatzX1) & " mm"
            Label130.Text = "X2 = " & CStr(tmpZusatzX2) & " mm)"
        Else
            tmplastzusatzVA2 = 0
            tmplastzusatzHA2 = 0
            Label93.Text = "--- " & "" : Label91.Text = "--- " & ""
            Label109.Text = "--- " & "" : tmp_zusatzgewicht_2 = 0

            'X-Positionen
            Label125.Text = "" : Label130.Text = ""
        End If

        '+++++++++++ sonstiges GEWICHT 3 +++++++++++++++
        Dim tmp_zusatzgewicht_3 As Integer

        ' Third extra load, split the same way; its shares go to Label98 and Label96.
        If CDbl(TextBeschreibungGew3.Text) > 0 Then
            tmpZusatzGew3 = CInt(TextBeschreibungGew3.Text)
            tmpZusatzX1 = CInt(TextBeschreibung3X1.Text)
            tmpZusatzX2 = tmpAufbauWB - tmpZusatzX1

            'WICHTIG: Berechnung lastverteilung hat als bezug die jeweilige positions-variable x (z.B. beim sonstigen gewicht 1)
            tmplastzusatzVA3 = (CInt((tmpZusatzGew3 * tmpZusatzX2) / tmpAufbauWB))
            tmplastzusatzHA3 = CInt((tmpZusatzGew3 * tmpZusatzX1) / tmpAufbauWB)

            Label98.Text = CStr(tmplastzusatzVA3)      'VAL
            Label96.Text = CStr(tmplastzusatzHA3)     'HAL
            Label77.Text = CStr(tmpZusatzGew3)      'Gesamt
            tmp_zusatzgewicht_3 = tmpZusatzGew3

            'X-Positionen
            Label124.Text = "(X1 = " & CStr(tmpZusatzX1) & " mm"
            Label129.Text = "X2 = " & CStr(tmpZusatzX2) & " mm)"
        Else
            tmplastzusatzVA3 = 0      'VAL
            tmplastzusatzHA3 = 0      'HAL
            Label98.Text = "--- " & ""      'VAL
            Label96.Text = "--- " & ""      'HAL
            Label77.Text = "--- " & ""      'Gesamt
            tmp_zusatzgewicht_3 = 0

            'X-Positionen
            Label124.Text = ""
            Label129.Text = ""
        End If

        'Lastverteilung Leer
        '----------------------------------------------------------------------------------------------------------
        '+++++++++++ FAHRGESTELL LEER +++++++++++++++
        '----------------------------------------------------------------------------------------------------------
        Dim tmplastleerVA As Integer = CInt((tmpAufbauGew * tmpAufbauX2) / tmpAufbauWB + tmpLeerVA)   'VAl
        ' Each empty-chassis axle weight plus the body's lever-rule share; with a zero body length
        ' both arms are 0 and only the chassis value remains.
        Dim tmplastleerHA As Integer = CInt((tmpAufbauGew * tmpAufbauX1) / tmpAufbauWB + tmpLeerHA)   'HAl

        LabelVA.Font = font_Bold
        LabelHA.Font = font_Bold
        LabelGG.Font = font_Bold

        '------------------------------------------------------
        'ZWISCHENSUMME
        '------------------------------------------------------
        Dim tmpges_lastvertVA As Integer = tmplastleerVA + tmplastfahrerVA + tmplastzusatzVA1 + tmplastzusatzVA2 + tmplastzusatzVA3
        ' The axle subtotals add rounded shares, while the total below adds whole weights and the
        ' entered empty total. VA + HA can therefore differ from GG through rounding, or when the
        ' entered empty total differs from the two empty axle values.
        Dim tmpges_lastvertHA As Integer = tmplastleerHA + tmplastfahrerHA + tmplastzusatzHA1 + tmplastzusatzHA2 + tmplastzusatzHA3
        Dim tmpges_lastvertGG As Integer = tmpLeer_LS_VG + tmp_fahrer_1 + tmp_zusatzgewicht_1 + tmp_zusatzgewicht_2 + tmp_zusatzgewicht_3 + tmpAufbauGew

        LabelVA.Text = CStr(tmpges_lastvertVA)
        LabelHA.Text = CStr(tmpges_lastvertHA)
        LabelGG.Text = CStr(tmpges_lastvertGG)

        '------------------------------------------------------
        'DIFFERENZ
        '------------------------------------------------------
        Dim differenzVA As Integer = tmpZulVA - tmpges_lastvertVA
        ' A positive difference is a reserve and a negative one an overload. The labels show the
        ' absolute value, and the sign picks the wording and colour. Example: permitted 3500, load
        ' 3620 → −120, shown as "120" in red with "kg Überschreitung!".
        Dim differenzHA As Integer = tmpZulHA - tmpges_lastvertHA
        Dim differenzGG As Integer = tmpZulGG - tmpges_lastvertGG

        Label57.Text = CStr(Math.Abs(differenzVA))
        Label58.Text = CStr(Math.Abs(differenzHA))
        Label64.Text = CStr(Math.Abs(differenzGG))

        ' A difference of exactly zero counts as a reserve and stays black.
        If differenzGG > 0 Then
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf differenzGG < 0 Then
            Label64.ForeColor = System.Drawing.Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf differenzGG = 0 Then
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        ' Front axle, with the same wording and colour rule as the total above.
        If differenzVA > 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf differenzVA < 0 Then
            Label57.ForeColor = System.Drawing.Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf differenzVA = 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        ' Rear axle, with the same wording and colour rule.
        If differenzHA > 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf differenzHA < 0 Then
            Label58.ForeColor = System.Drawing.Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf differenzHA = 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        '------------------------------------------------------
        'PROZENTZAHLEN
        '------------------------------------------------------
        Dim prozentVA As Double = Math.Round((tmpges_lastvertVA * 100) / tmpZulVA, 1)
        ' Load as a percentage of the permitted value, to one decimal: 5200 of 7500 → 69.3. The
        ' divisors are nonzero because EsFehlenNochDaten refuses empty or zero permitted values.
        Dim prozentHA As Double = Math.Round((tmpges_lastvertHA * 100) / tmpZulHA, 1)
        Dim prozentGG As Double = Math.Round((tmpges_lastvertGG * 100) / tmpZulGG, 1)

        LabelProzVA.Font = font_Bold
        LabelProzHA.Font = font_Bold
        Label119.Font = font_Bold

        LabelProzVA.Text = CStr(prozentVA)
        LabelProzHA.Text = CStr(prozentHA)
        Label119.Text = CStr(prozentGG)

        '------------------------------------------------------
        'ÜBERHANG
        '------------------------------------------------------
        Dim tmpUeberhang As Integer = tmpAufbauZ + tmpAufbauLaenge - tmpAufbauWB
        ' Overhang is how far the body end, Z + length behind the front axle, reaches past the
        ' rear axle; it is negative when the body ends before the axle. Example: Z 500, length
        ' 5000, WB 4000 → 1500 mm, 37.5 % → CInt gives 38.
        Dim tmpProzUeberhang As Integer = CInt((tmpUeberhang * 100) / tmpAufbauWB)
        LabelProzUeberhang.Font = font_Bold
        LabelProzUeberhang.Text = CStr(tmpProzUeberhang)

        Label78.Text = CStr(tmpLeerVA)
        Label74.Text = CStr(tmpLeerHA)

        ' Reassigned after the total was summed, so the sum of the two empty axle values only
        ' feeds Label115, not the total weight.
        tmpLeer_LS_VG = tmpLeerVA + tmpLeerHA
        Label115.Text = CStr(tmpLeer_LS_VG)

        ' tmplastaufbauVA holds the body's front-axle share and tmplastaufbauHA its rear-axle share.
        Dim tmplastaufbauVA As Integer = CInt((tmpAufbauGew * tmpAufbauX2) / tmpAufbauWB)
        ' The same split as the body part of the loaded-chassis figures, shown here without the
        ' chassis; Label73 shows the two shares added back together.
        Dim tmplastaufbauHA As Integer = CInt((tmpAufbauGew * tmpAufbauX1) / tmpAufbauWB)

        Label103.Text = CStr(tmplastaufbauVA)
        Label101.Text = CStr(tmplastaufbauHA)
        Label73.Text = CStr(tmplastaufbauVA + tmplastaufbauHA)


        'Prüfung, ob Bezeichnung Fahrer eingegeben wurde
        If TextFahrerBeschreibung.Text = "" Then
            ' A blank description falls back to the default label text.
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = TextFahrerBeschreibung.Text & ":"
        End If

        'Prüfung, ob Bezeichnung Zusatz1 eingegeben wurde
        If TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges 1:"
        Else
            Label90.Text = TextBeschreibung1.Text & ":"
        End If

        'Prüfung, ob Bezeichnung Zusatz2 eingegeben wurde
        If TextBeschreibung2.Text = "" Then
            Label95.Text = "Sonstiges 2:"
        Else
            Label95.Text = TextBeschreibung2.Text & ":"
        End If

        'Prüfung, ob Bezeichnung Zusatz3 eingegeben wurde
        If TextBeschreibung3.Text = "" Then
            Label100.Text = "Sonstiges 3:"
        Else
            Label100.Text = TextBeschreibung3.Text & ":"
        End If

        'Berechnungen anhand der hinterlegten Fahrzeug-Daten
        Dim bag As New cls_PropertyBag(Of String, String)
        Dim FilePath As String

        ' settings.dat is looked up next to the application's base directory, not in the current
        ' working directory.
        FilePath = System.AppDomain.CurrentDomain.BaseDirectory 'Anwendungsverzeichnis abrufen bzw. festlegen
        FilePath = FilePath & "settings.dat" 'Pfad mit Datei zusammenstellen

        'Wenn noch keine Einstellungen vorhanden sind, 
        'Einstellungen erzeugen
        If System.IO.File.Exists(FilePath) = False Then
            ' A default file is written first so the reads below always find one; the dialog is
            ' only used for that and is disposed at once.
            Dim frm_Dialog As New EinstellungenDialog
            frm_Dialog.ErzeugeStandardEinstellungsFile(FilePath)
            frm_Dialog.Dispose()
        End If

        'Kontrolllesen aus Einstellungen
        bag.ReadContentsFromFile(FilePath)

        'Schlepper-Check
        Dim tmpMindVaLast As Integer
        Dim tmpMindVaProz As Integer
        Dim tmpMindVaLastProzGG As Double

        '********************************************************
        'Achslast - VA
        If Not CBool(bag.GetValue("Boolean", "Check_VA_2A")) = True Then
            ' "Not CBool(x) = True" evaluates as Not (CBool(x) = True), so this check runs only
            ' when Check_VA_2A reads False; the same pattern gates every limit check below. A
            ' front percentage above VA_2A turns the total red and puts an icon right of Label51.
            If prozentVA > CDbl(bag.GetValue("Integer", "VA_2A")) Then
                LabelVA.ForeColor = Color.Red
                ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Label51, 0)
                ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
            Else
                ' Within the limit the difference labels go black, replacing any red set from the
                ' difference sign above.
                Label57.ForeColor = Color.Black
                Label35.ForeColor = Color.Black
            End If
        Else
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        If Not CBool(bag.GetValue("Boolean", "Check_Mind_VA_2A")) = True Then
            'Berechnung der Mind-VA-Last abhängig vom prozentualen GG
            tmpMindVaProz = CInt(bag.GetValue("Integer", "Mind_VA_2A"))
            ' The minimum front load is a percentage of the current total weight: 25 % of 7000 kg
            ' → 1750 kg. The range text shows this minimum only when it is below the permitted
            ' front load.
            tmpMindVaLast = CInt(tmpMindVaProz * tmpges_lastvertGG / 100)
            If tmpMindVaLast < tmpZulVA Then
                Label69.Text = "(mind. " & tmpMindVaLast & " kg | max. " & tmpZulVA & " kg)"
            Else
                Label69.Text = "(max. " & tmpZulVA & " kg)"
            End If

            ' The actual front share of the total weight is compared with the minimum percentage,
            ' e.g. 1600 of 7000 → 22.9 %, which is under 25. The warning is raised only while the
            ' front percentage is below VA_2A; otherwise the labels are reset to black, as long as
            ' the difference is not negative.
            tmpMindVaLastProzGG = Math.Round((tmpges_lastvertVA * 100) / tmpges_lastvertGG, 1)
            If tmpMindVaLastProzGG < CDbl(bag.GetValue("Integer", "Mind_VA_2A")) Then
                If prozentVA < CDbl(bag.GetValue("Integer", "VA_2A")) Then
                    ' The icon sits left of Label57 with negative padding, apart from the Label51
                    ' icon used for the front-limit error.
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & CStr(tmpMindVaLastProzGG) & "%)" & vbCr _
                                                  & "Mindest-Vorderachslast muss mind. " & bag.GetValue("Integer", "Mind_VA_2A") _
                                                  & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    ' Appends to the reserve or overload text set earlier, e.g. "kg Reserve,
                    ' Mindest-VA-Last (25% vom GG) nicht erreicht!".
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & bag.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Color.Black
                    If differenzVA >= 0 Then
                        Label57.ForeColor = Color.Black
                        Label35.ForeColor = Color.Black
                    End If
                End If

            End If
        Else
            ' With this check switched off, only the permitted maximum is shown and the colours
            ' are reset.
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & tmpZulVA & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        '********************************************************
        'Achslast - HA
        If Not CBool(bag.GetValue("Boolean", "Check_HA_2A")) = True Then
            ' A negative rear percentage also counts as a violation; it arises when the loads' X1
            ' values are negative enough to give negative rear shares.
            If prozentHA > CDbl(bag.GetValue("Integer", "HA_2A")) OrElse prozentHA < 0 Then
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                ' The wording is chosen by comparing against the separate Achslasten_2A setting,
                ' not HA_2A.
                If prozentHA > CDbl(bag.GetValue("Integer", "Achslasten_2A")) Then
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

        'Überhang
        If Not CBool(bag.GetValue("Boolean", "Check_Ueberhang_2A")) = True Then
            ' The overhang icon was cleared at the start of the run, so it shows again only while
            ' the percentage exceeds Ueberhang_2A.
            If tmpProzUeberhang > CDbl(bag.GetValue("Integer", "Ueberhang_2A")) Then
                LabelZeichnungUeberhang.ForeColor = Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        If Not CBool(bag.GetValue("Boolean", "Check_GG_2A")) = True Then
            ' The total-weight limit check uses the same pattern; within the limit the difference
            ' labels are reset to black.
            If prozentGG > CDbl(bag.GetValue("Integer", "GG_2A")) Then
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

        'Zulässige Achslasten anzeigen
        Label68.Text = "(max. " & tmpZulHA & " kg)"
        ' The rear and total maxima are always shown; the front range text comes from the minimum
        ' check above.
        Label117.Text = "(max. " & tmpZulGG & " kg)"

        'Label für Zeichnung beschriften
        LabelZeichnungLaenge.Text = "AL = " & CStr(tmpAufbauLaenge)
        ' Drawing dimensions are in mm; X1 and X2 here are the body's centre-of-gravity arms, not
        ' those of the extra loads.
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(tmpUeberhang)
        LabelZeichnungWB.Text = "WB = " & CStr(tmpAufbauWB)
        LabelZeichnungX1.Text = "X1 = " & CStr(tmpAufbauX1)
        LabelZeichnungX2.Text = "X2 = " & CStr(tmpAufbauX2)
        LabelZeichnungZ.Text = "Z = " & CStr(tmpAufbauZ)
        Label118.Text = "(X1 = " & CStr(tmpAufbauX1) & " mm"
        Label128.Text = "X2 = " & CStr(tmpAufbauX2) & " mm)"

        'Bestätigung, dass Daten berechnet wurden
        TextCheckedBerechnung.Text = "TRUE"

        ' TextCheckedBerechnung now reads "TRUE". The save box is ticked only when e's string form
        ' equals the MouseEventArgs type name, which plain EventArgs, such as from PerformClick,
        ' does not.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString()) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If

        ' Leaving here keeps the success path from falling into the error handler.
        Exit Sub
NewError:
        ' Clears partial results, reports the failure and marks the calculation as not done.
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
    End Sub

#Region "Plausibilitätsprüfung"
    ''' <summary>
    ''' Returns True when anything is missing, after one message box that lists every missing item.
    ''' Empty or zero permitted loads, empty axle weights and the wheelbase count as missing; the
    ''' body weight and Z may be 0 but not empty. Each failing box takes focus in turn, so the last
    ''' failing box in check order keeps it.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        Dim tempBool As Boolean = False
        Dim fehlermeldung As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr
        Dim nutzlast_aufbau As String = "Bei Nutzlast/Aufbau wurde ein " & vbCr & vbCr

        ' OrElse skips CDbl for empty text. Non-numeric text still raises an error here, and with
        ' no handler in this function it reaches the caller's NewError.
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            tempBool = True
            fehlermeldung = fehlermeldung & "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            tempBool = True
            fehlermeldung = fehlermeldung & "zul. Achslast Hinterachse" & vbCr
            TextZulHA.Focus()
        End If
        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            tempBool = True
            fehlermeldung = fehlermeldung & "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            tempBool = True
            fehlermeldung = fehlermeldung & "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            tempBool = True
            fehlermeldung = fehlermeldung & "Fahrgestell leer Hinterachse" & vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            tempBool = True
            fehlermeldung = fehlermeldung & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            tempBool = True
            fehlermeldung = fehlermeldung & "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" Then
            tempBool = True
            fehlermeldung = fehlermeldung & "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        ElseIf CDbl(TextAufbauLaenge.Text) = 0 Then
            ' Length 0 is refused only when the body weight holds a positive number; an empty
            ' length is always reported as missing.
            If (TextAufbauGew.Text = "") = False Then
                If CInt(TextAufbauGew.Text) > 0 Then
                    tempBool = True
                    fehlermeldung = fehlermeldung & "AL - Aufbaulänge außen (kann nicht 0 sein, wenn bei Nutzlast/Aufbau ein Gewicht angegeben wird)" & vbCr
                End If
            End If
        End If

        If TextAufbauZ.Text = "" Then
            tempBool = True
            fehlermeldung = fehlermeldung & "Z - Mitte VA bis Aufbaubeginn" & vbCr
            TextAufbauZ.Focus()
        End If
        ' The wheelbase is the divisor of every lever split and of the overhang percentage, so 0
        ' is refused.
        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            tempBool = True
            fehlermeldung = fehlermeldung & "WB - Radstand" & vbCr
            TextAufbauWB.Focus()
        End If

        If tempBool Then
            MessageBox.Show(fehlermeldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return tempBool
    End Function

    ''' <summary>
    ''' Checks that the permitted total does not exceed the two permitted axle loads added together,
    ''' and shows a message and focuses the total box when it does. It is called only after
    ''' EsFehlenNochDaten, so the three boxes hold nonzero numbers.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim tempBool As Boolean = True
        Dim fehlermeldung As String = ""

        'Plausibilitätsprüfung, ob zul. Gesamtgewicht - zul. VA/ HA
        Dim tempZulVa As Integer = CInt(TextZulVA.Text)
        Dim tempZulHa As Integer = CInt(TextZulHA.Text)
        Dim tempZulGg As Integer = CInt(TextZulGG.Text)

        Dim tempHoechstZul As Integer = tempZulVa + tempZulHa

        ' Example: front 3500 and rear 4500 allow at most 8000; a total of 8500 is rejected and
        ' 8000 passes.
        If tempZulGg > tempZulVa + tempZulHa Then
            tempBool = False
            fehlermeldung = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & "der Vorder- und Hinterachse zusammen " & "(max. " & CStr(tempHoechstZul) & " kg)"
            MessageBox.Show(fehlermeldung, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        'Ergebnis zurückgeben
        Return tempBool
    End Function
#End Region

#End Region

End Class
