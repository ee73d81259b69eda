' Works out the axle loads of a vehicle with a front axle and a rear axle pair when a body, an
' optional crane and a tail-lift part are fitted, and shows the results in the control's labels.
' The click handler reads the vehicle data and each extra load with its position from the text
' boxes. It splits every load between the front axle and the rear axle pair by the lever rule over
' the theoretical wheelbase, then adds the shares to the empty axle loads. It compares the sums
' with the permitted values and with the percentage limits read from settings.dat, and sets
' colours, texts and error icons to match. Any runtime error during the run jumps to one handler,
' which clears the results and marks the calculation as not checked.
Partial Class Control_3Achs_Front_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Runs the whole calculation on each click. The labels are filled in a fixed order: the
    ''' lever-rule shares first, then the totals, the reserves and the percentages, and last the
    ''' limit checks, which may turn earlier results red again.
    ''' </summary>
    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click

        ' Any failed conversion or overflow from here on, such as text that is not a number, or a
        ' division by a zero wheelbase being stored in an Integer, jumps to
        ' ungueltige_eingabedaten instead of throwing.
        On Error GoTo ungueltige_eingabedaten

        ' Empty texts remove the error icons left from the last run, so only icons set in this run
        ' stay visible.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")
        ClearErgebnis()

        If EsFehlenNochDaten() Then
            ' Zeichnung noch nicht aktualisieren: 
            Exit Sub
        End If

        ' Stops without showing results when AlleDatenPlausibel reports False. The results were
        ' already cleared above.
        If AlleDatenPlausibel() = False Then Exit Sub

        ' Grundlagen-Daten:
        Dim A As Integer
        Dim x1 As Integer
        Dim x2 As Integer
        Dim THA As Integer
        Dim THA_2 As Integer
        Dim VA_zul As Integer
        Dim GG_zul As Integer
        Dim THG_zul As Integer
        Dim L_VA As Integer
        Dim L_HA As Integer
        Dim L_GG As Integer
        Dim L_GG_Eingabe As Integer
        Dim AL As Integer
        Dim AG As Integer
        Dim AufbauGewicht As Integer
        Dim AufbauZ As Integer
        Dim dZtheo As Integer
        Dim Y1 As Integer
        Dim Y2 As Integer
        Dim SELLAVIO_Gewicht As Integer
        Dim FB_VA As Integer
        Dim Kran_VA As Integer
        Dim Beschreibung_VA As Integer

        Dim FB_HA As Integer
        Dim FB_GG As Integer
        Dim Beschreibung_HA As Integer
        Dim Beschreibung_GG As Integer
        Dim Kran_HA As Integer
        Dim Kran_GG As Integer
        Dim SELLAVIO_HA As Integer
        Dim SELLAVIO_GG As Integer

        ' Ergebnis-Variablen:
        Dim Fahrzeug_VA_Gewicht As Integer
        Dim Fahrzeug_HA_Gewicht As Integer
        Dim Fahrzeug_GG_Gewicht As Integer
        Dim Reserve_VA As Integer
        Dim Reserve_HA As Integer
        Dim Reserve_GG As Integer
        Dim Prozent_VA As Double
        Dim Prozent_HA As Double
        Dim Prozent_GG As Double
        Dim Ueberhang As Integer
        Dim Prozent_Ueberhang As Integer

        Dim Prozent_Min_VA As Double

        Dim Aufbau_VA As Integer
        Dim Aufbau_HA As Integer

        ' Static, so the bold font is made on the first run and kept for later clicks on this
        ' control instance.
        Static x_font As Font

        ' Fahrzeug-Daten:
        THA = CInt(TextZulHA.Text)
        THA_2 = CInt(TextZulHA2.Text)
        VA_zul = CInt(TextZulVA.Text)
        ' The permitted load of the rear group is the sum of both rear axles. Each reserve and
        ' percentage for the rear side is measured against this value.
        THG_zul = THA + THA_2
        GG_zul = CInt(TextZulGG.Text)
        L_VA = CInt(TextLeerVA.Text)
        L_HA = CInt(TextLeerHA.Text)
        L_GG = CInt(TextLeerGG.Text)
        ' L_GG is reassigned further down to L_VA + L_HA for display, so the entered total empty
        ' weight is kept here for the total-weight sum.
        L_GG_Eingabe = L_GG

        AufbauGewicht = CInt(TextAufbauGew.Text)
        A = CInt(TextAufbauLaenge.Text)
        dZtheo = CInt(TextTheoRadstand.Text)
        Y1 = CInt(TextKran_Y.Text)      ' = Schürzenspielraum bei Kran
        Y2 = CInt(TextSELLAVIO_Y.Text)       ' = Wandstärke der SELLAVIO
        SELLAVIO_Gewicht = CInt(TextSELLAVIOGewicht.Text)   ' = SELLAVIO-Gewicht
        AL = CInt(TextSELLAVIO_A.Text)       ' AL bei 3 Achs: Abstand Ladebordwand bis zur Deichselaufstandsfläche

        ' With no body length the body gets no axle share, but AufbauGewicht is still added to the
        ' total weight.
        If A = 0 Then
            TextAufbauZ.Text = CStr(0)
            AufbauZ = 0
            x2 = 0
            x1 = 0
        Else
            AufbauZ = CInt(TextAufbauZ.Text)
            ' x1 ends up as the distance from the front axle to the body centre (A/2 + AufbauZ +
            ' Y1), and x2 is the rest of the wheelbase. Example: dZtheo 4000, A 5000, AufbauZ 500,
            ' Y1 100 give x2 = 900 and x1 = 3100.
            x2 = dZtheo - (A / 2 + AufbauZ + Y1)
            x1 = dZtheo - x2
        End If

        ' 2) Hauptgruppen: Fahrer


        ZusaetzlicheGewichteAbfragen()


        ' Schriftart ändern:
        If x_font Is Nothing Then x_font = New Font(Label66.Font, FontStyle.Bold)

        Dim FB_gew As Integer
        Dim FB_X1 As Integer
        Dim FB_X2 As Integer
        Dim Beschreibung_gew As Integer
        Dim Beschreibung_X1 As Integer
        Dim Beschreibung_X2 As Integer
        Dim Kran_gew As Integer
        Dim Kran_X1 As Integer
        Dim Kran_X2 As Integer
        Dim SELLAVIO_gew As Integer
        Dim SELLAVIO_X1 As Integer
        Dim SELLAVIO_X2 As Integer

        ' Fahrer
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            FB_gew = CInt(TextFahrerGewicht.Text)
            FB_X1 = CInt(TextFahrerX1.Text)
            FB_X2 = dZtheo - FB_X1
            ' Example: weight 80, dZtheo 4000, X1 1000 give X2 3000, 60 kg on the front and 20 kg
            ' on the rear. Each Double quotient is rounded when it is stored in an Integer, so the
            ' two shares can differ from the weight by a kilogram.
            FB_VA = FB_gew * FB_X2 / dZtheo
            FB_HA = FB_gew * FB_X1 / dZtheo
            Label83.Text = CStr(FB_VA)
            Label81.Text = CStr(FB_HA)
            Label113.Text = CStr(FB_gew)
            FB_GG = FB_gew
            Label127.Text = "(X1 = " & CStr(FB_X1) & " mm"
            Label132.Text = "X2 = " & CStr(FB_X2) & " mm)"
        Else
            FB_VA = 0
            FB_HA = 0
            Label83.Text = "---" & " "
            Label81.Text = "---" & " "
            Label113.Text = "---" & " "
            FB_GG = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        ' Beschreibung 1
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            Beschreibung_gew = CInt(TextBeschreibungGew1.Text)
            Beschreibung_X1 = CInt(TextBeschreibung1X1.Text)
            Beschreibung_X2 = dZtheo - Beschreibung_X1
            Beschreibung_VA = Beschreibung_gew * Beschreibung_X2 / dZtheo
            Beschreibung_HA = Beschreibung_gew * Beschreibung_X1 / dZtheo
            Label88.Text = CStr(Beschreibung_VA)
            Label86.Text = CStr(Beschreibung_HA)
            Label111.Text = CStr(Beschreibung_gew)
            Beschreibung_GG = Beschreibung_gew
            Label126.Text = "(X1 = " & CStr(Beschreibung_X1) & " mm"
            Label131.Text = "X2 = " & CStr(Beschreibung_X2) & " mm)"
        Else
            Beschreibung_VA = 0
            Beschreibung_HA = 0
            Label88.Text = "---" & " "
            Label86.Text = "---" & " "
            Label111.Text = "---" & " "
            Beschreibung_GG = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        ' Kran
        If CDbl(TextKranGewicht.Text) > 0 Then
            Kran_gew = CInt(TextKranGewicht.Text)
            ' The crane position comes from AufbauZ + Y1 less the A1 value in TextKran_A.
            Kran_X1 = AufbauZ + Y1 - CDbl(TextKran_A.Text)

            Kran_X2 = dZtheo - Kran_X1
            Kran_VA = Kran_gew * Kran_X2 / dZtheo
            Kran_HA = Kran_gew * Kran_X1 / dZtheo
            Label93.Text = CStr(Kran_VA)
            Label91.Text = CStr(Kran_HA)
            Label109.Text = CStr(Kran_gew)
            Kran_GG = Kran_gew
            Label125.Text = "(X1 = " & CStr(Kran_X1) & " mm"
            Label130.Text = "X2 = " & CStr(Kran_X2) & " mm)"
        Else
            Kran_VA = 0
            Kran_HA = 0
            Label93.Text = "---" & " "
            Label91.Text = "---" & " "
            Label109.Text = "---" & " "
            Kran_GG = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        ' SELLAVIO
        If CDbl(TextSELLAVIOGewicht.Text) > 0 Then
            SELLAVIO_gew = CInt(TextSELLAVIOGewicht.Text)
            ' The tail-lift position is the end of the body (AufbauZ + Y1 + A) less the A2 value
            ' in TextSELLAVIO_A. A result larger than dZtheo makes X2 negative, which gives a
            ' negative front share and lifts the front axle.
            SELLAVIO_X1 = AufbauZ + Y1 + A - CDbl(TextSELLAVIO_A.Text)
            SELLAVIO_X2 = dZtheo - SELLAVIO_X1
            ' From here SELLAVIO_Gewicht holds the front-axle share, not the weight read earlier.
            ' The front sum below adds it under that name.
            SELLAVIO_Gewicht = SELLAVIO_gew * SELLAVIO_X2 / dZtheo
            SELLAVIO_HA = SELLAVIO_gew * SELLAVIO_X1 / dZtheo
            Label98.Text = CStr(SELLAVIO_Gewicht)
            Label96.Text = CStr(SELLAVIO_HA)
            Label77.Text = CStr(SELLAVIO_gew)
            SELLAVIO_GG = SELLAVIO_gew
            Label124.Text = "(X1 = " & CStr(SELLAVIO_X1) & " mm"
            Label129.Text = "X2 = " & CStr(SELLAVIO_X2) & " mm)"
        Else
            SELLAVIO_Gewicht = 0
            SELLAVIO_HA = 0
            Label98.Text = "---" & " "
            Label96.Text = "---" & " "
            Label77.Text = "---" & " "
            SELLAVIO_GG = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ' 3) Zusammenfassung in Hauptgruppen und Output:

        AG = AufbauGewicht * x2 / dZtheo + L_VA ' Aufbau-Eigengewicht
        ' From here on AL holds the rear share of the body plus the empty rear axle load. The
        ' value read from TextSELLAVIO_A earlier is no longer in it.
        AL = AufbauGewicht * x1 / dZtheo + L_HA

        ' Only the font of these labels is changed, so x_font must already exist. It is created
        ' above, before any load is handled.
        LabelVA.Font = x_font
        LabelHA.Font = x_font
        LabelGG.Font = x_font

        ' Fahrzeuggewicht mit Kranlast:
        Fahrzeug_VA_Gewicht = AG + FB_VA + Beschreibung_VA + Kran_VA + SELLAVIO_Gewicht
        ' The rear sum starts from AL, which at this point holds the rear share of the body plus
        ' the empty rear axle load.
        Fahrzeug_HA_Gewicht = AL + FB_HA + Beschreibung_HA + Kran_HA + SELLAVIO_HA
        ' The total adds the entered total empty weight, not L_VA + L_HA, plus every load at its
        ' full weight and the whole body weight.
        Fahrzeug_GG_Gewicht = L_GG_Eingabe _
                              + FB_GG + Beschreibung_GG + Kran_GG + SELLAVIO_GG _
                              + AufbauGewicht

        LabelVA.Text = CStr(Fahrzeug_VA_Gewicht)
        LabelHA.Text = CStr(Fahrzeug_HA_Gewicht)
        LabelGG.Text = CStr(Fahrzeug_GG_Gewicht)

        ' A positive reserve means room is left and a negative one means the limit is exceeded.
        ' The labels show only the absolute value, and the sign is shown by the colour and text
        ' set below.
        Reserve_VA = VA_zul - Fahrzeug_VA_Gewicht
        Reserve_HA = THG_zul - Fahrzeug_HA_Gewicht
        Reserve_GG = GG_zul - Fahrzeug_GG_Gewicht

        Label57.Text = CStr(Math.Abs(Reserve_VA))
        Label58.Text = CStr(Math.Abs(Reserve_HA))
        Label64.Text = CStr(Math.Abs(Reserve_GG))
        ' Farben/Texte:
        ' Gesamtgew:
        If Reserve_GG > 0 Then
            ' A reserve of exactly zero is shown the same way as a positive reserve, in black with
            ' "kg Reserve".
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf Reserve_GG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf Reserve_GG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else ' WARUM?????
            Label65.Text = ""
        End If
        ' VA:
        If Reserve_VA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf Reserve_VA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf Reserve_VA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else ' WARUM?????
            Label35.Text = ""
        End If
        ' HA:
        If Reserve_HA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf Reserve_HA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf Reserve_HA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else ' WARUM?????
            Label53.Text = ""
        End If

        ' The percentages of the permitted values are rounded to one decimal. Example: 6850 kg
        ' against 7500 kg gives 91.3. These values, not the raw kilograms, are compared with the
        ' limits from settings.dat.
        Prozent_VA = Math.Round(Fahrzeug_VA_Gewicht * 100 / VA_zul, 1)
        Prozent_HA = Math.Round(Fahrzeug_HA_Gewicht * 100 / THG_zul, 1)
        Prozent_GG = Math.Round(Fahrzeug_GG_Gewicht * 100 / GG_zul, 1)

        LabelProzVA.Font = x_font
        LabelProzHA.Font = x_font
        Label119.Font = x_font
        LabelProzVA.Text = CStr(Prozent_VA)
        LabelProzHA.Text = CStr(Prozent_HA)
        Label119.Text = CStr(Prozent_GG)

        ' Überhang:
        Ueberhang = AufbauZ + Y1 + A + Y2 - dZtheo
        ' Overhang is how far the body's end, including the tail-lift part, reaches behind the
        ' theoretical wheelbase. Example: 500 + 100 + 5000 + 50 - 4000 = 1650 mm, and
        ' 1650*100/4000 = 41.25, stored as the Integer 41.
        Prozent_Ueberhang = Ueberhang * 100 / dZtheo
        LabelProzUeberhang.Font = x_font
        LabelProzUeberhang.Text = CStr(Prozent_Ueberhang)

        ' theoretischer Reserve:

        Label78.Text = CStr(L_VA)         ' Eigengewicht der Achse
        Label74.Text = CStr(L_HA)         ' Eigengewicht der Achse
        ' Display only: the empty total shown here is the sum of the two axles. The total-weight
        ' result above used the entered value instead.
        L_GG = L_VA + L_HA        ' Eigengewicht der Achse
        Label115.Text = CStr(L_GG)        ' Eigengewicht der Achse
        ' The body shares are worked out again with the same formula as AG and AL, but without the
        ' empty axle loads, for the breakdown labels.
        Aufbau_VA = AufbauGewicht * x2 / dZtheo
        Aufbau_HA = AufbauGewicht * x1 / dZtheo
        Label103.Text = CStr(Aufbau_VA)
        Label101.Text = CStr(Aufbau_HA)
        Label73.Text = CStr(Aufbau_VA + Aufbau_HA)


        ' Achtung: Theotischer Reserve NUR mit Aufbauen-Gewicht (also nicht das Gewicht des Fahrzeugs verwenden!)


        ' 2) Hauptgruppen: Fahrer
        If TextFahrerBeschreibung.Text = "" Then
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = TextFahrerBeschreibung.Text & ":"
        End If
        ' 3) weitere Beschreibung:
        If TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges:"
        Else
            Label90.Text = TextBeschreibung1.Text & ":"
        End If
        ' 4) Kran-Ladung_
        If TextKran.Text = "" Then
            Label95.Text = "Kran:"
        Else
            Label95.Text = TextKran.Text & ":"
        End If
        ' 5) SELLAVIO-Aufbau:
        If TextSELLAVIO.Text = "" Then
            Label100.Text = "Ladebordwand:"
        Else
            Label100.Text = TextSELLAVIO.Text & ":"
        End If

        ' 5) Maximal-Angaben aus settings.dat: Errechnen, Vorbelegen und Prüfen:
        Dim myPropertyBag As cls_PropertyBag(Of String, String)
        Dim strPath As String
        ' settings.dat is looked up in the application's base directory. If it is missing, a
        ' default file is written first, so the read below always has a file to read.
        myPropertyBag = New cls_PropertyBag(Of String, String)
        strPath = System.AppDomain.CurrentDomain.BaseDirectory
        strPath = strPath & "settings.dat"
        ' Testen, ob settings.datg vorhanden ist, ansonsten Standard-Datei erzeugen:
        Dim PropertyTest As EinstellungenDialog
        If Not System.IO.File.Exists(strPath) Then
            PropertyTest = New EinstellungenDialog
            PropertyTest.ErzeugeStandardEinstellungsFile(strPath)
            PropertyTest.Dispose()
        End If
        ' Properties einlesen:
        myPropertyBag.ReadContentsFromFile(strPath)

        ' VA:
        Dim proz_VA_3A As Integer
        Dim min_VA_kg As Integer

        ' Each limit check runs only when its Check_... flag reads False. When the flag is True,
        ' the matching labels are set back to black.
        If Not CBool(myPropertyBag.GetValue("Boolean", "Check_VA_3A")) Then
            ' When the front percentage goes over VA_3A, the result turns red and an error icon
            ' appears. The reserve colour set earlier is left as it was.
            If Prozent_VA > myPropertyBag.GetValue("Integer", "VA_3A") Then
                LabelVA.ForeColor = Color.Red
                ErrTxtIconsVA.SetIconAlignment(Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Label51, 0)
                ErrTxtIconsVA.SetError(Label51, "Vorderachslast zu groß!")
            Else ' interne Sollwerte checken:
                Label57.ForeColor = Color.Black
                Label35.ForeColor = Color.Black
            End If
        Else ' interne Sollwerte checken:
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        ' 2.) Checken, ob Mindest-Vorderachslast erreicht:
        If Not CBool(myPropertyBag.GetValue("Boolean", "Check_Mind_VA_3A")) Then
            ' Mind_VA_3A is a percentage of the vehicle's total weight. Example: 30 % of 7000 kg
            ' gives a minimum of 2100 kg, which is shown next to the maximum only when it is below
            ' VA_zul.
            proz_VA_3A = myPropertyBag.GetValue("Integer", "Mind_VA_3A")
            min_VA_kg = CInt(proz_VA_3A * Fahrzeug_GG_Gewicht / 100)
            If min_VA_kg < VA_zul Then
                Label69.Text = "(mind. " & CStr(min_VA_kg) & " kg | max. " & CStr(VA_zul) & " kg)"
            Else
                Label69.Text = "(max. " & CStr(VA_zul) & " kg)"
            End If
            ' % errechnen:
            Prozent_Min_VA = Math.Round(Fahrzeug_VA_Gewicht * 100 / Fahrzeug_GG_Gewicht, 1)

            ' Prozent_Min_VA is the front axle's share of the total weight. The under-minimum
            ' warning is raised only while the front axle is also below its upper limit VA_3A, and
            ' the warning text is then added to the reserve text.
            If Prozent_Min_VA < myPropertyBag.GetValue("Integer", "Mind_VA_3A") Then
                If Prozent_VA < myPropertyBag.GetValue("Integer", "VA_3A") Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & CStr(Prozent_Min_VA) & "%)" & Chr(13) & "Mindest-Vorderachslast muss mind. " & myPropertyBag.GetValue("Integer", "Mind_VA_3A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    Label35.Text += ", Mindest-VA-Last (" & myPropertyBag.GetValue("Integer", "Mind_VA_3A") & "% vom GG)" & " nicht erreicht!"
                Else ' Alles OK:
                    Label69.ForeColor = Color.Black
                End If
            End If
        Else ' Min_VA nicht checken
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & CStr(VA_zul) & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If ' Min_VA checken...

        ' HA:
        If Not CBool(myPropertyBag.GetValue("Boolean", "Check_HA_3A")) Then
            ' A negative rear percentage is also flagged. Which message appears depends on a
            ' second comparison with the Achslasten_3A value.
            If Prozent_HA > myPropertyBag.GetValue("Integer", "HA_3A") _
                 OrElse Prozent_HA < 0 Then
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If Prozent_HA > myPropertyBag.GetValue("Integer", "Achslasten_3A") Then
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu groß!")
                Else
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu niedrig!")
                End If
            Else ' interne Sollwerte checken:
                Label58.ForeColor = Color.Black
                Label53.ForeColor = Color.Black
            End If
        Else ' interne Sollwerte checken:
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
        End If

        If Not CBool(myPropertyBag.GetValue("Boolean", "Check_Ueberhang_3A")) Then
            ' Prozent_Ueberhang is a whole number here, so a percentage such as 41.25 is compared
            ' as 41.
            If Prozent_Ueberhang > myPropertyBag.GetValue("Integer", "Ueberhang_3A") Then
                LabelZeichnungUeberhang.ForeColor = Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        ' The total-weight limit check follows the same pattern as the front-axle check. When it
        ' passes, it only sets the reserve labels back to black.
        If Not CBool(myPropertyBag.GetValue("Boolean", "Check_GG_3A")) Then
            If Prozent_GG > myPropertyBag.GetValue("Integer", "GG_3A") Then
                LabelGG.ForeColor = Color.Red
                ErrTxtIconsGG.SetIconAlignment(Label120, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsGG.SetIconPadding(Label120, 0)
                ErrTxtIconsGG.SetError(Label120, "Gesamtgewicht zu groß!")
            Else ' interne Sollwerte checken:
                Label64.ForeColor = Color.Black
                Label65.ForeColor = Color.Black
            End If
        Else ' interne Sollwerte checken:
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
        End If



        ' 6) Maximal-Angaben aus optional RG, VA und GG setzen (optional):
        Label68.Text = "(max. " & CStr(THG_zul) & " kg)"
        Label117.Text = "(max. " & CStr(GG_zul) & " kg)"

        ' 7) Zeichnung errechnen:
        LabelZeichnungLaenge.Text = "AL = " & CStr(A)
        ' The drawing labels show the raw inputs and the derived x1, x2 and overhang. A is shown
        ' under the caption "AL", while the AL variable holds a weight at this point.
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(Ueberhang)
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungY1.Text = "Y1=" & CStr(Y1)
        LabelZeichnungY2.Text = "Y2=" & CStr(Y2)
        LabelZeichnungA2.Text = "A2 = " & TextSELLAVIO_A.Text
        LabelZeichnungA1.Text = "A1 = " & TextKran_A.Text
        LabelZeichnungX1.Text = "X1 = " & CStr(x1)
        LabelZeichnungX2.Text = "X2 = " & CStr(x2)
        LabelZeichnungZ.Text = "Z = " & CStr(AufbauZ)

        ' bei ExtremLasten (wg. Kranlast):
        Label118.Text = "(X1 = " & CStr(x1) & " mm"
        ' The same body distances are repeated next to the body row of the load table.
        Label128.Text = "X2 = " & CStr(x2) & " mm)"

        ' 8) Error-Provider für physikalische Lasten vorbereiten:
        TextCheckedBerechnung.Text = "TRUE"

        ' 9) Speichern-Checkbox auf true setzen, wenn mit der Maus geklickt wurde:
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If

        Exit Sub

' Reached only through On Error. It clears the partial results, tells the user, and marks the
' calculation as not checked, the opposite of the "TRUE" set on success.
ungueltige_eingabedaten:
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        TextCheckedBerechnung.Text = "FALSE"

        Exit Sub


    End Sub


End Class
