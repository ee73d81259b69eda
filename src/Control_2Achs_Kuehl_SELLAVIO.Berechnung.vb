' Computes front-axle, rear-axle and total loads for a two-axle vehicle carrying a body, a driver,
' an extra item, a cooling unit and a tail lift, and shows them on the control's labels. The click
' handler first clears old results and error icons, then rejects the input through
' EsFehlenNochDaten and AlleDatenPlausibel, and only then converts the text fields. Each weight is
' split between the axles by the lever rule over the wheelbase, and the shares are summed with the
' empty chassis loads and compared with the permitted loads. Limits read from settings.dat then
' add red text and ErrorProvider icons. TextCheckedBerechnung records whether the last run
' finished ("TRUE") or failed ("FALSE").
Imports System.IO

Partial Public Class Control_2Achs_Kuehl_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Created on the first calculation from Label66's font and reused on later clicks, so a new
    ''' Font is not built on every click.
    ''' </summary>
    Private fontBoldBerechnung As Font

#Region "Voraussetzung für die Berechnung prüfen"


    '***************************************************************************************************************
    '*************************************************** BUTTON HANDLER ********************************************
    '***************************************************************************************************************


    Private Sub ButtonStartCalc_Click _
    (ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click

        'Falls keine gültigen Daten: Sprung zum Fehleranfang:
        On Error GoTo BerechnenFehlerAnfang

        ' Key/value store filled from settings.dat once the results are written; it supplies the
        ' percentage limits and the switches that turn each check off.
        Dim PropBag As cls_PropertyBag(Of String, String)
        Dim BagFile As String
        ' The # suffix makes these four Doubles; they hold percentages rounded to one decimal.
        Dim XVaPr#, XHaPr#, XGGPr#, XVaGGPr#

        ' Die drei Fahrzeug-Gewichtswerte der Eingabemaske
        Dim ZulVAKraft, ZulHAKraft, ZulFZGewicht As Integer

        ' Empty chassis loads; they are added to the body's axle shares, so every result includes
        ' the chassis.
        Dim LeerVAKraft, LeerHAKraft, LeerFZGewicht As Integer

        ' Starts as the entered empty weight for the total; it is later overwritten with LeerVA +
        ' LeerHA only for display in Label115.
        Dim Fahrgest_Gewicht As Integer

        Dim AufbauGew As Integer
        Dim WB_Radstand As Integer

        ' AL_Aufbaulänge, SELLAVIO-Breite, Z, X1, X2
        Dim AL_Gesamt, Y_SELLAVIO_Breite_Sp, Z_VA_Sp, X1_vorne_Sp, X2_hinten_Sp As Integer

        ' A1 und A2
        Dim A1_Quer_Sp, A2_Quer_Sp As Integer

        ' Gewichte der Einzelkomponenten
        Dim Gew_Fahrer, Gew_Behaelter, Gew_Kuehl, Gew_SELLAVIO As Integer

        ' Last auf VA und HA je einzeln
        Dim Last_Fahrer_VA, Last_Fahrer_HA,
            Last_Behaelter_VA, Last_Behaelter_HA,
            Last_Kuehl_VA, Last_Kuehl_HA,
            Last_SELLAVIO_VA, Last_SELLAVIO_HA As Integer

        ' Body share on each axle plus the empty chassis load on that axle.
        Dim Last_Aufbau_VA, Last_Aufbau_HA As Integer

        ' Lagersummen für VA und HA + Gesamtgewicht
        Dim Ergebnis_LS_VA, Ergebnis_LS_HA, Ergebnis_LS_GG As Integer

        ' Permitted minus computed load; a negative value means overload.
        Dim Ergebnis_Re_VA, Ergebnis_Re_HA, Ergebnis_Re_GG As Integer

        ' Rear overhang in mm and as a whole-number percentage of the wheelbase.
        Dim ErgebnisMasseUeberhang, ErgebnisProzUeberhang As Integer

        Dim Aufbau_GewichtHA, Aufbau_GewichtVA As Integer

        ' Minimum front-axle load in kg, derived from a percentage of the total weight taken from
        ' the settings.
        Dim MindGew_VA, MindGew_VA_Prozent As Integer

        'Setzt +Refresht alle Labels, die in die ErrorProvider-Tooltips geschrieben werden
        ErrTxtIconsVA.SetError(Me.Label51, "")
        ' Clearing every error text first removes icons left by an earlier run, because the checks
        ' further down only set errors and never remove them.
        ErrTxtIconsHA.SetError(Me.Label52, "")
        ErrTxtIconsGG.SetError(Me.Label120, "")
        ErrTxtIconsUeberhang.SetError(Me.Label63, "")


        ' Results are cleared before validation, so a rejected input never leaves old figures on
        ' screen.
        ClearErgebnis()


        ' EsFehlenNochDaten has already shown its own message, so the handler just stops here.
        If EsFehlenNochDaten() = True Then Exit Sub


        If AlleDatenPlausibel() = False Then Exit Sub

        '================Berechnunsdaten===================
        'zul. Achslast Vorderachse
        ZulVAKraft = CInt(TextZulVA.Text)
        'zul. Achslast Hinterachse
        ZulHAKraft = CInt(TextZulHA.Text)
        'Fahrzeuggewicht
        ZulFZGewicht = CInt(TextZulGG.Text)


        ' CInt on non-numeric text raises an error that the On Error handler turns into the "Keine
        ' gültigen Daten" message.
        LeerVAKraft = CInt(TextLeerVA.Text)
        LeerHAKraft = CInt(TextLeerHA.Text)

        LeerFZGewicht = CInt(TextLeerGG.Text)
        ' The total weight below uses the entered empty weight, not LeerVA + LeerHA.
        Fahrgest_Gewicht = LeerFZGewicht


        AufbauGew = CInt(TextAufbauGew.Text)

        AL_Gesamt = CInt(TextAufbauLaenge.Text)
        WB_Radstand = CInt(TextAufbauWB.Text)

        Y_SELLAVIO_Breite_Sp = CInt(TextSELLAVIO_Y.Text)
        ' A2_Quer_Sp and A1_Quer_Sp are filled here but not read again in this handler; the
        ' drawing labels take A1 and A2 directly from the text boxes.
        A2_Quer_Sp = CInt(TextSELLAVIOGewicht.Text)
        A1_Quer_Sp = CInt(TextSELLAVIO_A.Text)

        Z_VA_Sp = CInt(TextAufbauZ.Text)


        ' The body's centre of gravity is taken as its middle, Z + AL/2 behind the front axle, and
        ' X2 is its distance to the rear axle. With WB 4000, AL 6000 and Z 500, X2 = 500. The
        ' Double result is rounded when stored in the Integer.
        X2_hinten_Sp = WB_Radstand - (AL_Gesamt / 2 + Z_VA_Sp)

        ' X1 + X2 always equals WB; with the example above X1 = 4000 - 500 = 3500, the distance
        ' from the front axle to the body's centre.
        X1_vorne_Sp = WB_Radstand - X2_hinten_Sp


        ' Runs after the base values are read and before the component weights below are compared
        ' with zero.
        ZusaetzlicheGewichteAbfragen()

        'Labels auf VIEW sollen Bold geschrieben werden
        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Me.Label66.Font, FontStyle.Bold)
        ' All result labels share this one cached bold font.
        Dim FontBold As Font = fontBoldBerechnung


        'Gewicht Fahrer
        If Me.TextFahrerGewicht.Text > 0 Then

            ' Lever rule: the front axle carries weight × X2 / WB and the rear axle weight × X1 /
            ' WB, with X1 measured from the front axle. With 80 kg, X1 500 and WB 4000: X2 3500,
            ' VA 70 kg, HA 10 kg.
            Dim XGew1_Fahrer As Integer = Me.TextFahrerGewicht.Text
            Dim XFahrer1 As Integer = Me.TextFahrerX1.Text
            Dim XFahrer2 As Integer = WB_Radstand - XFahrer1

            ' CInt rounds halves to the even number, so a 0.5 share can go either way; VA + HA
            ' still usually equals the weight.
            Last_Fahrer_VA = CInt(XGew1_Fahrer * XFahrer2 / WB_Radstand)
            Last_Fahrer_HA = CInt(XGew1_Fahrer * XFahrer1 / WB_Radstand)

            Me.Label83.Text = Last_Fahrer_VA
            Me.Label81.Text = Last_Fahrer_HA

            Me.Label113.Text = XGew1_Fahrer

            Gew_Fahrer = XGew1_Fahrer

            'Schwerpunkte eintragen:
            Me.Label127.Text = "(X1 = " & XFahrer1 & " mm"
            Me.Label132.Text = "X2 = " & XFahrer2 & " mm)"

        Else  'wenn kein Wert:

            ' With no weight the loads are zero, so the sums below are unaffected and the labels
            ' show "--- ".
            Last_Fahrer_VA = 0
            Last_Fahrer_HA = 0
            Me.Label83.Text = "--- "
            Me.Label81.Text = "--- "

            Me.Label113.Text = "--- "

            Gew_Fahrer = 0

            Me.Label127.Text = ""
            Me.Label132.Text = ""

        End If
        ' ********* ENDE - FAHRER ***************

        'Beschreibungs-Feld1

        If Me.TextBeschreibungGew1.Text > 0 Then

            ' Same lever rule as the driver, with X1 read directly from its text box.
            Dim XGew1_Beschr1 As Integer = Me.TextBeschreibungGew1.Text

            Dim XBeschreibung1_1 As Integer = Me.TextBeschreibung1X1.Text
            Dim XBeschreibung1_2 As Integer = WB_Radstand - XBeschreibung1_1

            Last_Behaelter_VA = CInt((XGew1_Beschr1 * XBeschreibung1_2) / WB_Radstand)

            Last_Behaelter_HA = CInt((XGew1_Beschr1 * XBeschreibung1_1) / WB_Radstand)

            Me.Label88.Text = Last_Behaelter_VA
            Me.Label86.Text = Last_Behaelter_HA

            Me.Label111.Text = XGew1_Beschr1

            Gew_Behaelter = XGew1_Beschr1

            'Schwerpunkte eintragen:
            Me.Label126.Text = "(X1 = " & XBeschreibung1_1 & " mm"
            Me.Label131.Text = "X2 = " & XBeschreibung1_2 & " mm)"

        Else  'wenn kein Wert:

            Last_Behaelter_VA = 0
            Last_Behaelter_HA = 0
            Me.Label88.Text = "--- "
            Me.Label86.Text = "--- "

            Me.Label111.Text = "--- "

            Gew_Behaelter = 0

            Me.Label126.Text = ""
            Me.Label131.Text = ""

        End If

        '******************************** ENDE - BESCHREIBUNG1 ***************************
        '**********************************************************************************
        'Gewicht Kühlgerät
        If Me.TextKuehlGewicht.Text > 0 Then

            Dim _KuehlGew As Integer = Me.TextKuehlGewicht.Text

            ' A1 is measured forward from the body's start, so X1 = Z - A1; with Z 500 and A1 300,
            ' X1 = 200. If A1 exceeds Z, X1 turns negative, the unit sits ahead of the front axle,
            ' and the rear-axle share becomes negative.
            Dim Kuehl1 As Integer = Z_VA_Sp - Me.TextKuehl_A.Text
            Dim Kuehl2 As Integer = WB_Radstand - Kuehl1

            Last_Kuehl_VA = CInt((_KuehlGew * Kuehl2) / WB_Radstand)

            Last_Kuehl_HA = CInt((_KuehlGew * Kuehl1) / WB_Radstand)

            Me.Label93.Text = Last_Kuehl_VA
            Me.Label91.Text = Last_Kuehl_HA

            Me.Label109.Text = _KuehlGew

            Gew_Kuehl = _KuehlGew

            'Schwerpunkte eintragen:
            Me.Label125.Text = "(X1 = " & Kuehl1 & " mm"
            Me.Label130.Text = "X2 = " & Kuehl2 & " mm)"

        Else    'wenn kein Wert:
            Last_Kuehl_VA = 0
            Last_Kuehl_HA = 0
            Me.Label93.Text = "--- "
            Me.Label91.Text = "--- "
            Me.Label109.Text = "--- "

            Gew_Kuehl = 0

            Me.Label125.Text = ""
            Me.Label130.Text = ""

        End If 'ENDE - Kühlgerät

        '******************************** Ladebordwand ***************************

        If Me.TextSELLAVIOGewicht.Text > 0 Then

            Dim LadeBord_GEW As Integer = Me.TextSELLAVIOGewicht.Text

            ' A2 is measured forward from the body's rear end, so X1 = Z + AL - A2. With Z 500, AL
            ' 6000, A2 200 and WB 4000: X1 6300 and X2 -2300, so 400 kg gives VA -230 and HA 630,
            ' lightening the front axle.
            Dim LadeBord_X1 As Integer = Z_VA_Sp + AL_Gesamt - Me.TextSELLAVIO_A.Text
            Dim LadeBord_X2 As Integer = WB_Radstand - LadeBord_X1

            Last_SELLAVIO_VA = CInt((LadeBord_GEW * LadeBord_X2) / WB_Radstand)

            Last_SELLAVIO_HA = CInt((LadeBord_GEW * LadeBord_X1) / WB_Radstand)

            Me.Label98.Text = Last_SELLAVIO_VA
            Me.Label96.Text = Last_SELLAVIO_HA

            Me.Label77.Text = LadeBord_GEW

            Gew_SELLAVIO = LadeBord_GEW


            'Schwerpunkte eintragen:
            Me.Label124.Text = "(X1 = " & LadeBord_X1 & " mm"
            Me.Label129.Text = "X2 = " & LadeBord_X2 & " mm)"

        Else    'wenn kein Wert:
            Last_SELLAVIO_VA = 0
            Last_SELLAVIO_HA = 0
            Me.Label98.Text = "--- "
            Me.Label96.Text = "--- "
            Me.Label77.Text = "--- "

            Gew_SELLAVIO = 0

            Me.Label124.Text = ""
            Me.Label129.Text = ""


        End If 'ENDE - Ladebordwand


        '================Berechnung für VA, HA und GG =================

        Last_Aufbau_VA = ((AufbauGew * X2_hinten_Sp) / WB_Radstand) _
                    + LeerVAKraft

        ' With AufbauGew 2000, X2 500, X1 3500 and WB 4000 the body adds 250 kg to the front and
        ' 1750 kg to the rear, each on top of the empty axle load.
        Last_Aufbau_HA = ((AufbauGew * X1_vorne_Sp) / WB_Radstand) + LeerHAKraft

        Me.LabelVA.Font = FontBold
        Me.LabelHA.Font = FontBold
        Me.LabelGG.Font = FontBold

        Ergebnis_LS_VA = Last_Aufbau_VA + Last_Fahrer_VA + Last_Behaelter_VA + Last_Kuehl_VA + Last_SELLAVIO_VA

        Ergebnis_LS_HA = Last_Aufbau_HA + Last_Fahrer_HA + Last_Behaelter_HA + Last_Kuehl_HA + Last_SELLAVIO_HA

        ' The total adds whole weights, not axle shares, so it does not depend on any lever arm.
        Ergebnis_LS_GG = Fahrgest_Gewicht + Gew_Fahrer + Gew_Behaelter + Gew_Kuehl + Gew_SELLAVIO + AufbauGew

        Me.LabelVA.Text = Ergebnis_LS_VA
        Me.LabelHA.Text = Ergebnis_LS_HA
        Me.LabelGG.Text = Ergebnis_LS_GG

        ' Positive means reserve; e.g. permitted 3000 and computed 3200 give -200.
        Ergebnis_Re_VA = ZulVAKraft - Ergebnis_LS_VA
        Ergebnis_Re_HA = ZulHAKraft - Ergebnis_LS_HA
        Ergebnis_Re_GG = ZulFZGewicht - Ergebnis_LS_GG

        ' Only the magnitude is shown; the sign shows up in the colour and in the "Reserve" or
        ' "Überschreitung" text set below.
        Me.Label57.Text = Math.Abs(Ergebnis_Re_VA)
        Me.Label58.Text = Math.Abs(Ergebnis_Re_HA)
        Me.Label64.Text = Math.Abs(Ergebnis_Re_GG)

        If Ergebnis_Re_GG > 0 Then
            Me.Label64.ForeColor = Color.Black
            Me.Label65.ForeColor = Color.Black
            Me.Label65.Text = "kg Reserve"
        ElseIf Ergebnis_Re_GG < 0 Then
            Me.Label64.ForeColor = Color.Red
            Me.Label65.ForeColor = Color.Red
            Me.Label65.Text = "kg Überschreitung!"
        ElseIf Ergebnis_Re_GG = 0 Then
            Me.Label64.ForeColor = Color.Black
            Me.Label65.ForeColor = Color.Black
            Me.Label65.Text = "kg Reserve"
        Else
            Me.Label65.Text = ""
        End If

        If Ergebnis_Re_VA > 0 Then
            Me.Label57.ForeColor = Color.Black
            Me.Label35.ForeColor = Color.Black
            Me.Label35.Text = "kg Reserve"
        ElseIf Ergebnis_Re_VA < 0 Then
            Me.Label57.ForeColor = Color.Red
            Me.Label35.ForeColor = Color.Red
            Me.Label35.Text = "kg Überschreitung!"
        ElseIf Ergebnis_Re_VA = 0 Then
            Me.Label57.ForeColor = Color.Black
            Me.Label35.ForeColor = Color.Black
            Me.Label35.Text = "kg Reserve"
        Else
            Me.Label35.Text = ""
        End If

        If Ergebnis_Re_HA > 0 Then
            Me.Label58.ForeColor = Color.Black
            Me.Label53.ForeColor = Color.Black
            Me.Label53.Text = "kg Reserve"
        ElseIf Ergebnis_Re_HA < 0 Then
            Me.Label58.ForeColor = Color.Red
            Me.Label53.ForeColor = Color.Red
            Me.Label53.Text = "kg Überschreitung!"
        ElseIf Ergebnis_Re_HA = 0 Then
            Me.Label58.ForeColor = Color.Black
            Me.Label53.ForeColor = Color.Black
            Me.Label53.Text = "kg Reserve"
        Else
            Me.Label53.Text = ""
        End If

        ' The divisors cannot be zero here because EsFehlenNochDaten rejects 0 for all three
        ' permitted values. 3200 × 100 / 3000 gives 106.7.
        XVaPr = Math.Round(Ergebnis_LS_VA * 100 / ZulVAKraft, 1)
        XHaPr = Math.Round(Ergebnis_LS_HA * 100 / ZulHAKraft, 1)
        XGGPr = Math.Round(Ergebnis_LS_GG * 100 / ZulFZGewicht, 1)

        Me.LabelProzVA.Font = FontBold
        Me.LabelProzHA.Font = FontBold
        Me.Label119.Font = FontBold

        Me.LabelProzVA.Text = XVaPr
        Me.LabelProzHA.Text = XHaPr
        Me.Label119.Text = XGGPr

        '============================Gesamtfahrzeug-Überhang
        ErgebnisMasseUeberhang = Z_VA_Sp + AL_Gesamt + Y_SELLAVIO_Breite_Sp - WB_Radstand
        ' With Z 500, AL 6000, Y 300 and WB 4000 the overhang is 2800 mm, which is 70 %; the
        ' result is rounded when stored in the Integer.
        ErgebnisProzUeberhang = (ErgebnisMasseUeberhang * 100) / WB_Radstand

        Me.LabelProzUeberhang.Font = FontBold
        Me.LabelProzUeberhang.Text = ErgebnisProzUeberhang

        Me.Label78.Text = LeerVAKraft
        Me.Label74.Text = LeerHAKraft
        ' Only Label115 uses this new value; the total was already computed from the entered empty
        ' weight.
        Fahrgest_Gewicht = LeerVAKraft + LeerHAKraft
        Me.Label115.Text = Fahrgest_Gewicht

        Aufbau_GewichtVA = (AufbauGew * X2_hinten_Sp) / WB_Radstand
        ' Body shares without the chassis loads, for display. Each is rounded on its own, so
        ' Label73 can differ from AufbauGew: 1001 kg over equal arms gives 500.5, rounded to 500
        ' twice, shown as 1000.
        Aufbau_GewichtHA = (AufbauGew * X1_vorne_Sp) / WB_Radstand

        Me.Label103.Text = Aufbau_GewichtVA
        Me.Label101.Text = Aufbau_GewichtHA
        Me.Label73.Text = Aufbau_GewichtVA + Aufbau_GewichtHA

        ' An empty description falls back to a default caption; each caption ends with a colon.
        If Me.TextFahrerBeschreibung.Text = "" Then
            Me.Label85.Text = "Fahrer:"
        Else
            Me.Label85.Text = Me.TextFahrerBeschreibung.Text & ":"
        End If

        If Me.TextBeschreibung1.Text = "" Then
            Me.Label90.Text = "Sonstiges:"
        Else
            Me.Label90.Text = Me.TextBeschreibung1.Text & ":"
        End If

        If Me.TextKuehlGeraet.Text = "" Then
            Me.Label95.Text = "Kühlgerät:"
        Else
            Me.Label95.Text = Me.TextKuehlGeraet.Text & ":"
        End If

        If Me.TextSELLAVIO.Text = "" Then
            Me.Label100.Text = "Ladebordwand:"
        Else
            Me.Label100.Text = Me.TextSELLAVIO.Text & ":"
        End If

        '================Einstellungen laden===================
        PropBag = New cls_PropertyBag(Of String, String)
        BagFile = AppDomain.CurrentDomain.BaseDirectory
        BagFile &= "settings.dat"

        ' A missing settings file is first created with the dialog's default contents, so
        ' ReadContentsFromFile always has a file to read.
        If Not File.Exists(BagFile) Then
            Dim Einstellungen As New EinstellungenDialog
            Einstellungen.ErzeugeStandardEinstellungsFile(BagFile)
            Einstellungen.Dispose()
        End If

        PropBag.ReadContentsFromFile(BagFile)

        'Vorderachslast
        If Not CBool(PropBag.GetValue("Boolean", "Check_VA_2A")) Then
            If XVaPr > CDbl(PropBag.GetValue("Integer", "VA_2A")) Then
                Me.LabelVA.ForeColor = Color.Red
                ErrTxtIconsVA.SetIconAlignment(Me.Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Me.Label51, 0)
                ErrTxtIconsVA.SetError(Me.Label51, "Vorderachslast zu groß!")
            Else
                Me.Label57.ForeColor = Color.Black
                Me.Label35.ForeColor = Color.Black
            End If
        Else
            Me.Label57.ForeColor = Color.Black
            Me.Label35.ForeColor = Color.Black
        End If

        'Mindest-Vorderachslast
        If Not CBool(PropBag.GetValue("Boolean", "Check_Mind_VA_2A")) Then
            MindGew_VA_Prozent = CInt(PropBag.GetValue("Integer", "Mind_VA_2A"))
            ' E.g. 25 % of a 7000 kg total gives a minimum of 1750 kg; it is shown only while it
            ' is below the permitted front-axle load.
            MindGew_VA = MindGew_VA_Prozent * Ergebnis_LS_GG / 100

            If MindGew_VA < ZulVAKraft Then
                Me.Label69.Text = "(mind. " & MindGew_VA & " kg | max. " & ZulVAKraft & " kg)"
            Else
                Me.Label69.Text = "(max. " & ZulVAKraft & " kg)"
            End If

            ' Front-axle share of the computed total weight, compared with the same minimum
            ' percentage.
            XVaGGPr = Math.Round(Ergebnis_LS_VA * 100 / Ergebnis_LS_GG, 1)

            If XVaGGPr < CDbl(PropBag.GetValue("Integer", "Mind_VA_2A")) Then
                ' The shortfall is reported only while the front axle is under its own percentage
                ' limit.
                If XVaPr < CDbl(PropBag.GetValue("Integer", "VA_2A")) Then
                    ErrTxtIconsVA.SetIconAlignment(Me.Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Me.Label57, -15)
                    ErrTxtIconsVA.SetError(Me.Label57, "Mindest-Vorderachslast unterschritten! (" & XVaGGPr & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & PropBag.GetValue("Integer", "Mind_VA_2A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Me.Label57.ForeColor = Color.Red
                    Me.Label35.ForeColor = Color.Red
                    ' Appended to the reserve/overload text written earlier, so this text depends
                    ' on the first pass having set it.
                    Me.Label35.Text &= ", Mindest-VA-Last (" & PropBag.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"
                Else
                    Me.Label69.ForeColor = Color.Black
                    If Ergebnis_Re_VA >= 0 Then
                        Me.Label57.ForeColor = Color.Black
                        Me.Label35.ForeColor = Color.Black
                    End If
                End If
            End If
        Else
            Me.Label69.ForeColor = Color.Black
            Me.Label69.Text = "(max. " & ZulVAKraft & " kg)"
            Me.Label57.ForeColor = Color.Black
            Me.Label35.ForeColor = Color.Black
        End If

        'Hinterachslast
        If Not CBool(PropBag.GetValue("Boolean", "Check_HA_2A")) Then
            If XHaPr > CDbl(PropBag.GetValue("Integer", "HA_2A")) OrElse XHaPr < 0 Then
                Me.LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Me.Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Me.Label52, 0)
                If XHaPr > CDbl(PropBag.GetValue("Integer", "Achslasten_2A")) Then
                    ErrTxtIconsHA.SetError(Me.Label52, "Hinterachslast zu groß!")
                Else
                    ErrTxtIconsHA.SetError(Me.Label52, "Hinterachslast zu niedrig!")
                End If
            Else
                Me.Label58.ForeColor = Color.Black
                Me.Label53.ForeColor = Color.Black
            End If
        Else
            Me.Label58.ForeColor = Color.Black
            Me.Label53.ForeColor = Color.Black
        End If

        'Überhang
        If Not CBool(PropBag.GetValue("Boolean", "Check_Ueberhang_2A")) Then
            If ErgebnisProzUeberhang > CDbl(PropBag.GetValue("Integer", "Ueberhang_2A")) Then
                Me.LabelZeichnungUeberhang.ForeColor = Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Me.Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Me.Label63, 0)
                ErrTxtIconsUeberhang.SetError(Me.Label63, "Überhang zu gross!")
            End If
        End If

        'Gesamtgewicht
        If Not CBool(PropBag.GetValue("Boolean", "Check_GG_2A")) Then
            If XGGPr > CDbl(PropBag.GetValue("Integer", "GG_2A")) Then
                Me.LabelGG.ForeColor = Color.Red
                ErrTxtIconsGG.SetIconAlignment(Me.Label120, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsGG.SetIconPadding(Me.Label120, 0)
                ErrTxtIconsGG.SetError(Me.Label120, "Gesamtgewicht zu groß!")
            Else
                Me.Label64.ForeColor = Color.Black
                Me.Label65.ForeColor = Color.Black
            End If
        Else
            Me.Label64.ForeColor = Color.Black
            Me.Label65.ForeColor = Color.Black
        End If

        Me.Label68.Text = "(max. " & ZulHAKraft & " kg)"
        Me.Label117.Text = "(max. " & ZulFZGewicht & " kg)"

        '*************************************Zeichnungsvariablen bereitstellen
        Me.LabelZeichnungLaenge.Text = "AL = " & CStr(AL_Gesamt)

        Me.LabelZeichnungUeberhang.Text = "Überhang = " & CStr(ErgebnisMasseUeberhang)

        Me.LabelZeichnungWB.Text = "WB = " & CStr(WB_Radstand)
        Me.LabelZeichnungX1.Text = "X1 = " & CStr(X1_vorne_Sp)
        Me.LabelZeichnungX2.Text = "X2 = " & CStr(X2_hinten_Sp)

        Me.LabelZeichnungZ.Text = "Z = " & CStr(Z_VA_Sp)

        Me.LabelZeichnungY.Text = "Y = " & CStr(Y_SELLAVIO_Breite_Sp)

        Me.LabelZeichnungA2.Text = "A2 = " & TextSELLAVIO_A.Text

        Me.LabelZeichnungA1.Text = "A1 = " & TextKuehl_A.Text

        Me.Label118.Text = "(X1 = " & CStr(X1_vorne_Sp) & " mm"
        Me.Label128.Text = "X2 = " & CStr(X2_hinten_Sp) & " mm)"


        ' Marks a finished calculation; the error handler sets "FALSE" instead.
        Me.TextCheckedBerechnung.Text = "TRUE"

        ' Clicking the button with the mouse passes MouseEventArgs, whose ToString gives this type
        ' name; a call with plain EventArgs leaves the save checkbox as it is.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then CheckBoxSpeichern.Checked = True

        ' Ends a successful run so control does not fall through into the error handler.
        Exit Sub


        'Fehlerbehandlung Berechnungs-Routine:

BerechnenFehlerAnfang:

        ' Any runtime error in the handler or the functions it calls ends up here, with partly
        ' written results cleared.
        ClearErgebnis()

        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Me.TextCheckedBerechnung.Text = "FALSE"
    End Sub

#End Region




    '***************************************************************************************************************

    Private Function EsFehlenNochDaten() As Boolean
        'Ist was nicht angegeben wurden?

        Dim FehlerStatus As Boolean = False
        ' Every missing field is added to one message, so the user sees all gaps at once rather
        ' than one per click.
        Dim Ausgabe As String = _
        "Es fehlen noch folgende Werte für die Berechnung:" _
        & vbCr & vbCr

        ' Zero is rejected for the permitted loads, the empty loads, AL and WB, because the
        ' calculation divides by the permitted loads and WB; the component weights, Z, Y, A1 and
        ' A2 may be zero but not empty. OrElse keeps the numeric comparison away from empty text.
        If Me.TextZulVA.Text = "" OrElse Me.TextZulVA.Text = 0 Then
            FehlerStatus = True
            Ausgabe &= "zul. Achslast Vorderachse" & vbCr
            ' Focus moves on each missing field, so it ends on the last one found in this order.
            Me.TextZulVA.Focus()
        End If

        If Me.TextZulHA.Text = "" OrElse Me.TextZulHA.Text = 0 Then
            FehlerStatus = True
            Ausgabe &= "zul. Achslast Hinterachse" & vbCr
            Me.TextZulHA.Focus()
        End If

        If Me.TextZulGG.Text = "" OrElse Me.TextZulGG.Text = 0 Then
            FehlerStatus = True
            Ausgabe &= "zul. Gesamtgewicht" & vbCr
            Me.TextZulGG.Focus()
        End If

        If Me.TextLeerVA.Text = "" OrElse Me.TextLeerVA.Text = 0 Then
            FehlerStatus = True
            Ausgabe &= "Fahrgestell leer Vorderachse" & vbCr
            Me.TextLeerVA.Focus()
        End If

        If Me.TextLeerHA.Text = "" OrElse Me.TextLeerHA.Text = 0 Then
            FehlerStatus = True
            Ausgabe &= "Fahrgestell leer Hinterachse" & vbCr
            Me.TextLeerHA.Focus()
        End If

        If Me.TextLeerGG.Text = "" OrElse Me.TextLeerGG.Text = 0 Then
            FehlerStatus = True
            Ausgabe &= "Fahrgestell Leergewicht" & vbCr
            Me.TextLeerGG.Focus()
        End If

        If Me.TextAufbauGew.Text = "" Then
            FehlerStatus = True
            Ausgabe &= "Gewicht Nutzlast/Aufbau" & vbCr
            Me.TextAufbauGew.Focus()
        End If

        If Me.TextKuehlGewicht.Text = "" Then
            FehlerStatus = True
            Ausgabe &= "Gewicht Kühlgerät" & vbCr
            Me.TextKuehlGewicht.Focus()
        End If

        If Me.TextSELLAVIOGewicht.Text = "" Then
            FehlerStatus = True
            Ausgabe &= "Gewicht Ladebordwand" & vbCr
            Me.TextSELLAVIOGewicht.Focus()
        End If

        If Me.TextAufbauLaenge.Text = "" OrElse Me.TextAufbauLaenge.Text = 0 Then
            FehlerStatus = True
            Ausgabe &= "AL - Aufbaulänge außen" & vbCr
            Me.TextAufbauLaenge.Focus()
        End If

        If Me.TextAufbauZ.Text = "" Then
            FehlerStatus = True
            Ausgabe &= "Z - Mitte VA bis Aufbaubeginn" & vbCr
            Me.TextAufbauZ.Focus()
        End If

        If Me.TextSELLAVIO_Y.Text = "" Then
            FehlerStatus = True
            Ausgabe &= "Y - Breite der Ladebordwand" & vbCr
            Me.TextSELLAVIO_Y.Focus()
        End If


        If Me.TextKuehl_A.Text = "" Then
            FehlerStatus = True
            Ausgabe &= "A1 - Schwerpunkt des Kühlgerätes" & vbCr
            Me.TextKuehl_A.Focus()
        End If


        If Me.TextSELLAVIO_A.Text = "" Then
            FehlerStatus = True
            Ausgabe &= "A2 - Schwerpunkt der Ladebordwand" & vbCr
            Me.TextSELLAVIO_A.Focus()
        End If


        If Me.TextAufbauWB.Text = "" OrElse Me.TextAufbauWB.Text = 0 Then
            FehlerStatus = True
            Ausgabe &= "WB - Radstand" & vbCr
            Me.TextAufbauWB.Focus()
        End If


        If FehlerStatus = True Then MessageBox.Show(Ausgabe, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' True means something is missing; the caller then stops without calculating.
        Return FehlerStatus
    End Function

End Class
