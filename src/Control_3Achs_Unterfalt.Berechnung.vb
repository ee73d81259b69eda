' Computes the axle loads of a vehicle with a front axle and two rear axles, carrying a body, a
' driver, two extra weights and a tail lift, and shows the results on the control's labels. The
' click handler checks the input through EsFehlenNochDaten and AlleDatenPlausibel. It then splits
' each weight between front and rear with the lever rule on the theoretical wheelbase WBT, adds
' the empty chassis loads and compares the totals with the permitted loads. Limit percentages and
' their switches come from settings.dat, which sits next to the executable and is created with
' defaults when missing. Any runtime error jumps to a handler that clears the results and sets
' TextCheckedBerechnung to FALSE.
Partial Public Class Control_3Achs_Unterfalt
    Inherits UserControl

    Private Sub ButtonStartCalc_Click(sender As Object, e As EventArgs) Handles ButtonStartCalc.Click
        ' Errors raised here or in called helpers, such as non-numeric text in a field converted
        ' to Integer or Double, end at ProcError.
        On Error GoTo ProcError

        Dim prozAuflastUeberhang As Integer
        Dim restueberhang As Integer
        Dim fahrerGewicht As Integer
        Dim fahrerx1 As Integer
        Dim fahrerx2 As Integer
        Dim beschreibungGew1 As Integer
        Dim beschreibung1x1 As Integer
        Dim beschreibung1x2 As Integer
        Dim beschreibungGew2 As Integer
        Dim beschreibung2x1 As Integer
        Dim beschreibung2x2 As Integer
        Dim lbwgewicht As Integer
        Dim sellavioX1 As Integer
        Dim sellavioX2 As Integer
        Dim fahrerAuflast_VA As Integer
        Dim fahrerAuflast_HA As Integer
        Dim beschreibung1Auflast_VA As Integer
        Dim beschreibung1Auflast_HA As Integer
        Dim beschreibung2Auflast_VA As Integer
        Dim beschreibung2Auflast_HA As Integer
        Dim sellavioAuflast_VA As Integer
        Dim sellavioAuflast_HA As Integer
        Dim roundeddifferenzVA As Integer
        Dim roundeddifferenzHA As Integer
        Dim roundeddifferenzGG As Integer
        Dim aufbauZ As Integer
        Dim aufbauX1 As Integer
        Dim aufbauX2 As Integer
        Dim prozVA As Double
        Dim prozHA As Double
        Dim prozGG As Double
        ' Static, so the bold font is built once on the first click and reused on later clicks.
        Static PCFontBold As Font

        ' Empty messages remove the error icons left by the previous calculation, so only this
        ' run's limit violations show.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ClearErgebnis()

        ' EsFehlenNochDaten lists every missing field in one message box, so the handler only
        ' needs to stop here.
        If EsFehlenNochDaten() Then
            Exit Sub
        End If

        If Not AlleDatenPlausibel() Then
            Exit Sub
        End If

        Dim integerZulHA As Integer
        Dim integerZulHA2 As Integer
        Dim integerZulVA As Integer
        Dim integerZulGG As Integer

        ' Implicit String to Integer conversion rounds decimals and throws on non-numeric text,
        ' which leads to ProcError.
        integerZulHA = TextZulHA.Text
        integerZulHA2 = TextZulHA2.Text
        integerZulVA = TextZulVA.Text
        integerZulGG = TextZulGG.Text

        ' The rear-axle limit is the sum of both rear axles, because all rear loads below are
        ' lumped onto one point at distance WBT.
        Dim gesamtZugelassen_HA As Integer = integerZulHA + integerZulHA2
        Dim gesamtZugelassen_VA As Integer = integerZulVA
        Dim gesamtZugelassen_GG As Integer = integerZulGG

        Dim leer_VA As Integer = TextLeerVA.Text
        Dim leer_HA As Integer = TextLeerHA.Text
        Dim leer_GG As Integer = TextLeerGG.Text

        ' Holds leer_GG from the field when the total weight is built, before it is overwritten
        ' further down for display.
        Dim gesamtEigen_GG As Integer = leer_GG
        Dim auflastAufbauVA As Integer
        Dim auflastAufbauHA As Integer
        Dim aufbauGewicht As Integer
        Dim aufbauLaenge As Integer
        Dim aufbauWbt As Integer

        aufbauGewicht = TextAufbauGew.Text
        aufbauLaenge = TextAufbauLaenge.Text
        aufbauWbt = TextTheoRadstand.Text

        'Zeichnung
        If aufbauLaenge = 0 Then
            TextAufbauZ.Text = 0
            aufbauZ = 0
            aufbauX2 = 0
            aufbauX1 = 0
        Else
            aufbauZ = TextAufbauZ.Text
            ' Lever rule for the body's centre of gravity at Z + AL/2 behind the front axle. For
            ' example, with WBT 4000, AL 6000 and Z 500 the centre is at 3500, so aufbauX2 = 500 and
            ' aufbauX1 = 3500. AL/2 is a Double division, and the result is rounded when stored as an
            ' Integer.
            aufbauX2 = aufbauWbt - ((aufbauLaenge / 2) + aufbauZ)
            aufbauX1 = aufbauWbt - aufbauX2
        End If

        ZusaetzlicheGewichteAbfragen()

        'Alle Werte mit Font-Bold für VA, HA, GG
        If PCFontBold Is Nothing Then PCFontBold = New Font(Label66.Font, FontStyle.Bold)
        Dim fahrerGewichtBold As Integer
        Dim beschreibungGew1Bold As Integer
        Dim beschreibungGew2Bold As Integer
        Dim sellavioGewichtBold As Integer

        'Fahrer
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            fahrerGewicht = TextFahrerGewicht.Text
            fahrerx1 = TextFahrerX1.Text
            ' Lever rule with X1 measured from the front axle. For example, 80 kg at X1 1000 on
            ' WBT 4000 gives X2 3000, so 60 kg on VA and 20 kg on HA, each rounded to Integer.
            fahrerx2 = aufbauWbt - fahrerx1
            fahrerAuflast_VA = fahrerGewicht * fahrerx2 / aufbauWbt
            fahrerAuflast_HA = fahrerGewicht * fahrerx1 / aufbauWbt
            Label83.Text = fahrerAuflast_VA
            Label81.Text = fahrerAuflast_HA
            Label113.Text = fahrerGewicht
            ' The ...Bold variables carry each weight into the total weight sum, staying 0 when
            ' the item is absent.
            fahrerGewichtBold = fahrerGewicht
            Label127.Text = "(X1 = " & fahrerx1 & " mm"
            Label132.Text = "X2 = " & fahrerx2 & " mm)"
        Else
            fahrerAuflast_VA = 0
            fahrerAuflast_HA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            fahrerGewichtBold = 0
            Label127.Text = ""
            Label132.Text = ""
        End If


        'Sonstiges 1 
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            beschreibungGew1 = TextBeschreibungGew1.Text
            beschreibung1x1 = TextBeschreibung1X1.Text
            beschreibung1x2 = aufbauWbt - beschreibung1x1
            beschreibung1Auflast_VA = beschreibungGew1 * beschreibung1x2 / aufbauWbt
            beschreibung1Auflast_HA = beschreibungGew1 * beschreibung1x1 / aufbauWbt
            Label88.Text = beschreibung1Auflast_VA
            Label86.Text = beschreibung1Auflast_HA
            Label111.Text = beschreibungGew1
            beschreibungGew1Bold = beschreibungGew1
            Label126.Text = "(X1 = " & beschreibung1x1 & " mm"
            Label131.Text = "X2 = " & beschreibung1x2 & " mm)"
        Else
            beschreibung1Auflast_VA = 0
            beschreibung1Auflast_HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            beschreibungGew1Bold = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        'Sonstiges 2 
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            beschreibungGew2 = TextBeschreibungGew2.Text
            beschreibung2x1 = TextBeschreibung2X1.Text
            beschreibung2x2 = aufbauWbt - beschreibung2x1
            beschreibung2Auflast_VA = beschreibungGew2 * beschreibung2x2 / aufbauWbt
            beschreibung2Auflast_HA = beschreibungGew2 * beschreibung2x1 / aufbauWbt
            Label93.Text = beschreibung2Auflast_VA
            Label91.Text = beschreibung2Auflast_HA
            Label109.Text = beschreibungGew2
            beschreibungGew2Bold = beschreibungGew2
            Label125.Text = "(X1 = " & beschreibung2x1 & " mm"
            Label130.Text = "X2 = " & beschreibung2x2 & " mm)"
        Else
            beschreibung2Auflast_VA = 0
            beschreibung2Auflast_HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            beschreibungGew2Bold = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        'Ladebordwand
        If CDbl(TextSELLAVIOGewicht.Text) > 0 Then
            lbwgewicht = TextSELLAVIOGewicht.Text
            ' A is measured back from the rear end of the body, so sellavioX1 is the distance from the
            ' front axle. With Z 500, AL 6000 and A 300, sellavioX1 is 6200 and sellavioX2 is -2200 on WBT
            ' 4000, so 400 kg gives -220 on VA and 620 on HA.
            sellavioX1 = aufbauZ + aufbauLaenge - TextSELLAVIO_A.Text
            sellavioX2 = aufbauWbt - sellavioX1
            sellavioAuflast_VA = lbwgewicht * sellavioX2 / aufbauWbt
            sellavioAuflast_HA = lbwgewicht * sellavioX1 / aufbauWbt
            Label98.Text = sellavioAuflast_VA
            Label96.Text = sellavioAuflast_HA
            Label77.Text = lbwgewicht
            sellavioGewichtBold = lbwgewicht
            Label124.Text = "(X1 = " & sellavioX1 & " mm"
            Label129.Text = "X2 = " & sellavioX2 & " mm)"
        Else
            sellavioAuflast_VA = 0
            sellavioAuflast_HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            sellavioGewichtBold = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        'Aufbau/Nutzlast

        auflastAufbauVA = aufbauGewicht * aufbauX2 / aufbauWbt + leer_VA
        auflastAufbauHA = aufbauGewicht * aufbauX1 / aufbauWbt + leer_HA

        'Alles fett auf 1 StellenRunden
        LabelVA.Font = PCFontBold
        LabelHA.Font = PCFontBold
        LabelGG.Font = PCFontBold

        Dim gesamtAuflast_VA As Integer
        Dim gesamtAuflast_HA As Integer
        ' Each item's share was rounded to Integer on its own, so these sums can differ by a
        ' kilogram or two from rounding the exact total.
        gesamtAuflast_VA = auflastAufbauVA + fahrerAuflast_VA + beschreibung1Auflast_VA + beschreibung2Auflast_VA + sellavioAuflast_VA
        gesamtAuflast_HA = auflastAufbauHA + fahrerAuflast_HA + beschreibung1Auflast_HA + beschreibung2Auflast_HA + sellavioAuflast_HA
        Dim gesamtAuflast_GG As Integer

        ' The total weight adds whole item weights to the empty weight from TextLeerGG,
        ' independent of where the items sit.
        gesamtAuflast_GG = (gesamtEigen_GG + fahrerGewichtBold + beschreibungGew1Bold + beschreibungGew2Bold + aufbauGewicht + sellavioGewichtBold)
        LabelVA.Text = gesamtAuflast_VA
        LabelHA.Text = gesamtAuflast_HA
        LabelGG.Text = gesamtAuflast_GG


        'differenz
        roundeddifferenzVA = gesamtZugelassen_VA - gesamtAuflast_VA
        roundeddifferenzHA = gesamtZugelassen_HA - gesamtAuflast_HA
        roundeddifferenzGG = gesamtZugelassen_GG - gesamtAuflast_GG
        Label57.Text = Math.Abs(roundeddifferenzVA)
        Label58.Text = Math.Abs(roundeddifferenzHA)
        Label64.Text = Math.Abs(roundeddifferenzGG)

        If roundeddifferenzGG > 0 Then
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
            Label65.Text = "kg Reserve"
        ElseIf roundeddifferenzGG < 0 Then
            Label64.ForeColor = System.Drawing.Color.Red
            Label65.ForeColor = System.Drawing.Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf roundeddifferenzGG = 0 Then
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        If roundeddifferenzVA > 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
            Label35.Text = "kg Reserve"
        ElseIf roundeddifferenzVA < 0 Then
            Label57.ForeColor = System.Drawing.Color.Red
            Label35.ForeColor = System.Drawing.Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf roundeddifferenzVA = 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        If roundeddifferenzHA > 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
            Label53.Text = "kg Reserve"
        ElseIf roundeddifferenzHA < 0 Then
            Label58.ForeColor = System.Drawing.Color.Red
            Label53.ForeColor = System.Drawing.Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf roundeddifferenzHA = 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If



        'Prozente Bestimmen 
        prozVA = Math.Round((gesamtAuflast_VA * 100 / gesamtZugelassen_VA), 1)
        prozHA = Math.Round((gesamtAuflast_HA * 100 / gesamtZugelassen_HA), 1)
        prozGG = Math.Round((gesamtAuflast_GG * 100 / gesamtZugelassen_GG), 1)
        LabelProzVA.Font = PCFontBold
        LabelProzHA.Font = PCFontBold
        Label119.Font = PCFontBold
        LabelProzVA.Text = prozVA
        LabelProzHA.Text = prozHA
        Label119.Text = prozGG


        'Prozent Überhang
        restueberhang = aufbauZ + aufbauLaenge - aufbauWbt
        prozAuflastUeberhang = ((restueberhang * 100) / aufbauWbt)

        LabelProzUeberhang.Font = PCFontBold
        LabelProzUeberhang.Text = prozAuflastUeberhang

        'Fahrzeug leer: VA HA GG 
        Label78.Text = leer_VA
        Label74.Text = leer_HA
        ' The displayed empty total is VA plus HA from the fields, which can differ from the
        ' TextLeerGG value used in the total weight.
        gesamtEigen_GG = leer_VA + leer_HA
        Label115.Text = gesamtEigen_GG

        'Aufbau/Nutzlast: VA HA GG 
        auflastAufbauVA = aufbauGewicht * aufbauX2 / aufbauWbt
        auflastAufbauHA = aufbauGewicht * aufbauX1 / aufbauWbt
        Label103.Text = auflastAufbauVA
        Label101.Text = auflastAufbauHA
        Label73.Text = auflastAufbauVA + auflastAufbauHA

        ' Empty description fields fall back to fixed row captions.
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

        If TextSELLAVIO.Text = "" Then
            Label100.Text = "Ladebordwand:"
        Else
            Label100.Text = TextSELLAVIO.Text & ":"
        End If

        '----------
        'Overload
        '----------

        Dim Einstellungen As New cls_PropertyBag(Of String, String)
        Dim file As String

        ' BaseDirectory ends with a path separator, so the file name is simply appended.
        file = System.AppDomain.CurrentDomain.BaseDirectory
        file = file & "settings.dat"

        If Not System.IO.File.Exists(file) Then
            ' When the file is missing, the dialog writes a default settings file before reading,
            ' so ReadContentsFromFile always finds one.
            Dim dialog As New EinstellungenDialog
            dialog.ErzeugeStandardEinstellungsFile(file)
            dialog.Dispose()
        End If

        Einstellungen.ReadContentsFromFile(file)

        ' A Check_ setting of True skips that limit check. The comparison values are percentages,
        ' compared against prozVA, prozHA, prozGG or the overhang percent.
        If Einstellungen.GetValue("Boolean", "Check_VA_3A") = False Then

            ' Exceeding the VA percent limit turns the total red and sets an error icon. The
            ' reserve labels keep the colour chosen above.
            If prozVA > Einstellungen.GetValue("Integer", "VA_3A") Then

                LabelVA.ForeColor = System.Drawing.Color.Red

                'ErrorProvider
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

        If Einstellungen.GetValue("Boolean", "Check_Mind_VA_3A") = False Then

            Dim integerMindID_VA As Integer = Einstellungen.GetValue("Integer", "Mind_VA_3A")
            Dim mindVA As Integer
            ' Minimum front load in kg as a percent of the actual total weight, for example 25
            ' percent of 11000 kg gives 2750. It is shown only when it is below the permitted VA.
            mindVA = integerMindID_VA * gesamtAuflast_GG / 100

            If mindVA < gesamtZugelassen_VA Then
                Label69.Text = String.Concat("(mind. ", mindVA, " kg | max. ", gesamtZugelassen_VA, " kg)")
            Else
                Label69.Text = String.Concat("(max. ", gesamtZugelassen_VA, " kg)")
            End If

            Dim prozAuflastVA_MindID As Double
            ' The front axle's share of the actual total weight, not of the permitted value, is
            ' what the minimum check compares.
            prozAuflastVA_MindID = Math.Round(((gesamtAuflast_VA * 100) / gesamtAuflast_GG), 1)

            If prozAuflastVA_MindID < Einstellungen.GetValue("Integer", "Mind_VA_3A") Then

                ' The minimum-load warning is raised only while the VA is below its upper limit,
                ' so the two VA messages do not appear together.
                If prozVA < Einstellungen.GetValue("Integer", "VA_3A") Then

                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & prozAuflastVA_MindID & "%)" & Chr(13) &
                                           "Mindest-Vorderachslast muss mind. " & Einstellungen.GetValue("Integer", "Mind_VA_3A") & "% des jeweiligen Fahrzeuggewichtes sein")

                    Label57.ForeColor = System.Drawing.Color.Red
                    Label35.ForeColor = System.Drawing.Color.Red

                    ' Appended to the reserve or excess text already set above, not replacing it.
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & Einstellungen.GetValue("Integer", "Mind_VA_3A") & "% vom GG) nicht erreicht!"

                Else
                    Label69.ForeColor = System.Drawing.Color.Black
                End If

            End If

        Else

            Label69.ForeColor = System.Drawing.Color.Black
            Label69.Text = String.Concat("(max. ", gesamtZugelassen_VA, " kg)")
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black

        End If

        '-----------
        'Hinterachse
        '-----------
        If Einstellungen.GetValue("Boolean", "Check_HA_3A") = False Then

            ' A negative HA percent means the rear axle is lifted by the lever effect, which is
            ' flagged here together with an excess.
            If prozHA > Einstellungen.GetValue("Integer", "HA_3A") OrElse prozHA < 0 Then

                LabelHA.ForeColor = System.Drawing.Color.Red

                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)

                ' The too-high or too-low wording is chosen against the Achslasten_3A setting, not
                ' against HA_3A.
                If prozHA > Einstellungen.GetValue("Integer", "Achslasten_3A") Then
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu groß!")
                Else
                    ErrTxtIconsHA.SetError(Label52, "Hinterachslast zu niedrig!")
                End If

            Else

                Label58.ForeColor = System.Drawing.Color.Black
                Label53.ForeColor = System.Drawing.Color.Black
            End If

        Else
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
        End If
        '--------- 
        'overhang
        '---------
        If Einstellungen.GetValue("Boolean", "Check_Ueberhang_3A") = False Then
            ' Compares the integer overhang percent from above with the limit; nothing resets the
            ' drawing label's colour here.
            If prozAuflastUeberhang > Einstellungen.GetValue("Integer", "Ueberhang_3A") Then

                LabelZeichnungUeberhang.ForeColor = System.Drawing.Color.Red

                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")

            End If
        End If

        '----
        'GG
        '----
        If Einstellungen.GetValue("Boolean", "Check_GG_3A") = False Then

            If prozGG > Einstellungen.GetValue("Integer", "GG_3A") Then
                LabelGG.ForeColor = System.Drawing.Color.Red

                ErrTxtIconsGG.SetIconAlignment(Label120, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsGG.SetIconPadding(Label120, 0)
                ErrTxtIconsGG.SetError(Label120, "Gesamtgewicht zu groß!")
            Else
                Label64.ForeColor = System.Drawing.Color.Black
                Label65.ForeColor = System.Drawing.Color.Black
            End If
        Else
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
        End If


        ' Rear and total limits are always shown as a maximum only; no minimum applies to them.
        Label68.Text = String.Concat("(max. ", gesamtZugelassen_HA, " kg)")
        Label117.Text = String.Concat("(max. ", gesamtZugelassen_GG, " kg)")

        LabelZeichnungLaenge.Text = "AL = " & aufbauLaenge
        LabelZeichnungUeberhang.Text = "Überhang = " & restueberhang
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungA.Text = "A = " & TextSELLAVIO_A.Text
        LabelZeichnungX1.Text = "X1 = " & aufbauX1
        LabelZeichnungX2.Text = "X2 = " & aufbauX2
        LabelZeichnungZ.Text = "Z = " & aufbauZ
        Label118.Text = "(X1 = " & aufbauX1 & " mm"
        Label128.Text = "X2 = " & aufbauX2 & " mm)"
        ' TRUE marks a completed calculation; ProcError sets FALSE.
        TextCheckedBerechnung.Text = "TRUE"

        ' EventArgs.ToString returns the type name, so only a click raised with MouseEventArgs
        ' ticks the save box. A call with plain EventArgs leaves it unchanged.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If

        Exit Sub

ProcError:
        ' Clears any partial results already written before the error.
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
        Exit Sub

    End Sub

    ''' <summary>
    ''' Checks every required field instead of stopping at the first gap, collects the gaps into one
    ''' message and returns True if any field is missing.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean

        EsFehlenNochDaten = False

        Dim errorstring As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse tests for empty text first, because comparing empty text with 0 would fail to
        ' convert. Non-numeric text still throws and reaches the caller's ProcError.
        If TextZulVA.Text = "" OrElse TextZulVA.Text = 0 Then
            EsFehlenNochDaten = True
            errorstring &= "zul. Achslast Vorderachse" & vbCr
            ' Each missing field takes focus in turn, so the last missing field in this order
            ' keeps it.
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse TextZulHA.Text = 0 Then
            EsFehlenNochDaten = True
            errorstring &= "zul. Achslast 1. Hinterachse" & vbCr
            TextZulHA.Focus()
        End If

        ' Only emptiness is checked for the second rear axle, WBT, tail lift, A, body weight and
        ' Z, so zero is accepted for them.
        If TextZulHA2.Text = "" Then
            EsFehlenNochDaten = True
            errorstring &= "zul. Achslast 2. Hinterachse" & vbCr
            TextZulHA2.Focus()
        End If

        If TextZulGG.Text = "" OrElse TextZulGG.Text = 0 Then
            EsFehlenNochDaten = True
            errorstring &= "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse TextLeerVA.Text = 0 Then
            EsFehlenNochDaten = True
            errorstring &= "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse TextLeerHA.Text = 0 Then
            EsFehlenNochDaten = True
            errorstring &= "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse TextLeerGG.Text = 0 Then
            EsFehlenNochDaten = True
            errorstring &= "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        If TextAufbauWB.Text = "" OrElse TextAufbauWB.Text = 0 Then
            EsFehlenNochDaten = True
            errorstring &= "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If

        If TextAufbauWB2.Text = "" OrElse TextAufbauWB2.Text = 0 Then
            EsFehlenNochDaten = True
            errorstring &= "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If

        If TextTheoRadstand.Text = "" Then
            EsFehlenNochDaten = True
            errorstring &= "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If

        If TextSELLAVIOGewicht.Text = "" Then
            EsFehlenNochDaten = True
            errorstring &= "Gewicht Ladebordwand" & vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        If TextSELLAVIO_A.Text = "" Then
            EsFehlenNochDaten = True
            errorstring &= "A - Schwerpunkt der Ladebordwand" & vbCr
            TextSELLAVIO_A.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            EsFehlenNochDaten = True
            errorstring &= "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" OrElse TextAufbauLaenge.Text = 0 Then
            EsFehlenNochDaten = True
            errorstring &= "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If

        If TextAufbauZ.Text = "" Then
            EsFehlenNochDaten = True
            errorstring &= "Z - Mitte VA bis Aufbaubeginn" & vbCr
            TextAufbauZ.Focus()
        End If

        ' One message box lists all missing fields collected above.
        If EsFehlenNochDaten Then MessageBox.Show(errorstring, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Function

End Class
