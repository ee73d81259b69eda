' Calculates the front-axle, rear-axle and total loads of a two-axle vehicle carrying a body, a
' cooling unit, a tail lift, a driver and one optional extra load, then compares them with the
' permitted values and configured limits. The click handler resets the error icons and results and
' stops early if EsFehlenNochDaten or AlleDatenPlausibel reject the input. It then splits each
' load between the axles by the lever rule, adds the empty-chassis axle loads, and shows the
' reserves, the percentages and the overhang. Limits and check switches are read from settings.dat
' on every run, and the result is written into red/black label colours and ErrorProvider icons.
' Any runtime error jumps to L0, which clears the results and sets TextCheckedBerechnung to
' "FALSE", while a full run sets it to "TRUE".
#Region "Using directives"

Imports System
Imports System.IO
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Color
Imports Microsoft.Win32
Imports System.Drawing.Font
Imports System.Drawing.Printing
Imports System.IO.File
Imports System.Windows.Forms


#End Region

Partial Public Class Control_2Achs_Kuehl_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Bold variant of Label66's font, created on the first calculation and reused afterwards so
    ''' that each click does not allocate a new Font.
    ''' </summary>
    Private fontBoldBerechnung As Font

#Region "GUI Calculate "

    ''' <summary>
    ''' The order matters: old error icons and results are cleared first, then the missing-field
    ''' check, then the plausibility check, and only after that are the text boxes converted and
    ''' used.
    ''' </summary>
    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles ButtonStartCalc.Click
        ' Any runtime error in this handler jumps to L0, and so does an unhandled error raised
        ' inside the called helpers. This covers CInt or CDbl on empty or non-numeric text and
        ' Integer overflow.
        On Error GoTo L0
        Dim VA As Integer
        Dim HA As Integer
        Dim GG As Integer
        Dim ZulVA As Integer
        Dim ZulHA As Integer
        Dim ZulGG As Integer
        Dim LeerVA As Integer
        Dim LeerHA As Integer
        Dim LeerGG As Integer
        Dim LeerGG1 As Integer
        Dim AufbauGew As Integer
        Dim AufbauLaenge As Integer
        Dim AufbauWB As Integer
        Dim AufbauZ As Integer
        Dim SELLAVIO_Gew As Integer
        Dim SELLAVIO_A As Integer
        Dim AufbauX1 As Integer
        Dim AufbauX2 As Integer
        Dim Fahrer_VA As Integer
        Dim Fahrer_HA As Integer
        Dim Fahrer_Ges As Integer
        Dim Box1_VA As Integer
        Dim Box1_HA As Integer
        Dim Box1_Ges As Integer
        Dim Kuehl_VA As Integer
        Dim Kuehl_HA As Integer
        Dim Kuehl_Ges As Integer
        Dim SELLAVIO_VA As Integer
        Dim SELLAVIO_HA As Integer
        Dim SELLAVIO_Ges As Integer
        Dim AufbauVA As Integer
        Dim AufbauHA As Integer
        Dim AufbauVA1 As Integer
        Dim AufbauHA1 As Integer
        Dim ReserveVA As Integer
        Dim ReserveHA As Integer
        Dim ReserveGG As Integer
        Dim Ueberhang_Laenge As Integer
        Dim Ueberhang_Prozent As Integer
        Dim PercentVA As Double
        Dim PercentHA As Double
        Dim PercentGG As Double
        Dim PercentMindVA As Double
        ' SetError with an empty string removes the icon, so warnings from a previous run do not
        ' survive into this one.
        ErrTxtIconsVA.SetError(Me.Label51, vbNullString)
        ErrTxtIconsHA.SetError(Me.Label52, vbNullString)
        ErrTxtIconsGG.SetError(Me.Label120, vbNullString)
        ErrTxtIconsUeberhang.SetError(Me.Label63, vbNullString)

        '########################################
        ClearErgebnis()
        '########################################
        'Erst mal überprüfen ob noch Daten (Pflichtfelder) fehlen
        If EsFehlenNochDaten() Then Exit Sub

        'Prüfen ob Daten in Ordnung sind (plausibilitätscheck)
        If AlleDatenPlausibel() = False Then Exit Sub

        'Werte aus Textboxen auslesen

        '########################################

        ZulVA = CInt(Me.TextZulVA.Text)
        ' CInt parses with the current culture and rounds halves to even; text that cannot be
        ' parsed raises an error that ends at L0.
        ZulHA = CInt(Me.TextZulHA.Text)
        ZulGG = CInt(Me.TextZulGG.Text)

        LeerVA = CInt(Me.TextLeerVA.Text)
        LeerHA = CInt(Me.TextLeerHA.Text)
        LeerGG = CInt(Me.TextLeerGG.Text)
        ' LeerGG1 keeps the entered empty weight for the total-weight sum further down, before it
        ' is reused for display.
        LeerGG1 = LeerGG

        AufbauGew = CInt(Me.TextAufbauGew.Text)
        AufbauLaenge = CInt(Me.TextAufbauLaenge.Text)
        AufbauWB = CInt(Me.TextAufbauWB.Text)
        SELLAVIO_Gew = CInt(Me.TextSELLAVIOGewicht.Text)
        SELLAVIO_A = CInt(Me.TextSELLAVIO_A.Text)
        AufbauZ = CInt(Me.TextAufbauZ.Text)

        'Hilfsvariable für überhang/Verteilung berechnen
        AufbauX2 = CInt(AufbauWB - (AufbauLaenge / 2 + AufbauZ))
        ' AufbauX1 + AufbauX2 always equals WB.
        AufbauX1 = AufbauWB - AufbauX2

        'Zusaätzliche Gewichte abfragen (checkboxen)
        ZusaetzlicheGewichteAbfragen()

        ' The font is created once here and then applied to the result labels below.
        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Label66.Font, FontStyle.Bold)
        Dim myFont As Font = fontBoldBerechnung

        'Fahrer Ladung berechnen
        If CDbl(Me.TextFahrerGewicht.Text) > 0 Then
            ' Lever rule: X1 is the distance from the front axle and X2 = WB - X1. The front share
            ' is Last*X2/WB and the rear share is Last*X1/WB. Example: 80 kg at X1 = 700 with WB =
            ' 3500 gives X2 = 2800, VA = 64 and HA = 16. Each share is rounded separately, so
            ' VA+HA can differ from the load by 1 kg.
            Dim Fahrer_Last As Integer = CInt(Me.TextFahrerGewicht.Text)
            Dim Fahrer_X1 As Integer = CInt(Me.TextFahrerX1.Text)
            Dim Fahrer_X2 As Integer = AufbauWB - Fahrer_X1
            Fahrer_VA = CInt((Fahrer_Last * Fahrer_X2) / (AufbauWB))
            Fahrer_HA = CInt((Fahrer_Last * Fahrer_X1) / (AufbauWB))
            Label83.Text = Fahrer_VA
            Label81.Text = Fahrer_HA
            Label113.Text = Fahrer_Last
            Fahrer_Ges = Fahrer_Last
            Label127.Text = "(X1 = " & Fahrer_X1 & " mm"
            Label132.Text = "X2 = " & Fahrer_X2 & " mm)"
        Else
            ' A zero or negative weight removes the item from the sums and shows "---". An empty
            ' weight box instead fails in CDbl above and ends at L0.
            Fahrer_VA = 0
            Fahrer_HA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            Fahrer_Ges = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        'Optionale Box 1 berechnen
        If CDbl(Me.TextBeschreibungGew1.Text) > 0 Then
            ' Same lever rule as the driver, with X1 taken directly from the box's own X1 field.
            Dim Box1_Last As Integer = CInt(Me.TextBeschreibungGew1.Text)
            Dim Box1_X1 As Integer = CInt(Me.TextBeschreibung1X1.Text)
            Dim Box1_X2 As Integer = AufbauWB - Box1_X1
            Box1_VA = CInt((Box1_Last * Box1_X2) / (AufbauWB))
            Box1_HA = CInt((Box1_Last * Box1_X1) / (AufbauWB))
            Label88.Text = Box1_VA
            Label86.Text = Box1_HA
            Label111.Text = Box1_Last
            Box1_Ges = Box1_Last
            Label126.Text = "(X1 = " & Box1_X1 & " mm"
            Label131.Text = "X2 = " & Box1_X2 & " mm)"
        Else
            Box1_VA = 0
            Box1_HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            Box1_Ges = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        'Kühlgerät berechnen
        If CDbl(Me.TextKuehlGewicht.Text) > 0 Then
            Dim Kuehl_Last As Integer = CInt(Me.TextKuehlGewicht.Text)
            ' The cooling unit's distance from the front axle is Z minus A1, with the Double
            ' result rounded into an Integer. Example: Z = 500, A1 = 300, WB = 3500 and 100 kg
            ' give X1 = 200, X2 = 3300, VA = 94.29 → 94 and HA = 5.71 → 6. If A1 > Z, X1 is
            ' negative, so VA exceeds the weight and HA becomes negative.
            Dim Kuehl_X1 As Integer = AufbauZ - CDbl(Me.TextKuehl_A.Text)
            Dim Kuehl_X2 As Integer = AufbauWB - Kuehl_X1
            Kuehl_VA = CInt((Kuehl_Last * Kuehl_X2) / (AufbauWB))
            Kuehl_HA = CInt((Kuehl_Last * Kuehl_X1) / (AufbauWB))
            Label93.Text = Kuehl_VA
            Label91.Text = Kuehl_HA
            Label109.Text = Kuehl_Last
            Kuehl_Ges = Kuehl_Last
            Label125.Text = "(X1 = " & Kuehl_X1 & " mm"
            Label130.Text = "X2 = " & Kuehl_X2 & " mm)"
        Else
            Kuehl_VA = 0
            Kuehl_HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            Kuehl_Ges = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        'Ladbordwand berechnen
        If CDbl(Me.TextSELLAVIOGewicht.Text) > 0 Then
            Dim SELLAVIO_Last As Integer = CInt(Me.TextSELLAVIOGewicht.Text)
            ' The tail lift's distance from the front axle is the body end (Z + AL) minus A2.
            ' Behind the rear axle X1 > WB, so X2 and VA turn negative. Example: Z = 500, AL =
            ' 4000, A2 = 0, WB = 3500 and 350 kg give X1 = 4500, X2 = -1000, VA = -100 and HA =
            ' 450.
            Dim SELLAVIO_X1 As Integer = AufbauZ + AufbauLaenge - CDbl(Me.TextSELLAVIO_A.Text)
            Dim SELLAVIO_X2 As Integer = AufbauWB - SELLAVIO_X1
            SELLAVIO_VA = CInt((SELLAVIO_Last * SELLAVIO_X2) / (AufbauWB))
            SELLAVIO_HA = CInt((SELLAVIO_Last * SELLAVIO_X1) / (AufbauWB))
            Label98.Text = SELLAVIO_VA
            Label96.Text = SELLAVIO_HA
            Label77.Text = SELLAVIO_Last
            SELLAVIO_Ges = SELLAVIO_Last
            Label124.Text = "(X1 = " & SELLAVIO_X1 & " mm"
            Label129.Text = "X2 = " & SELLAVIO_X2 & " mm)"
        Else
            SELLAVIO_VA = 0
            SELLAVIO_HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            SELLAVIO_Ges = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        'Aufbau berechnen
        AufbauVA = CInt((AufbauGew * AufbauX2) / (AufbauWB) + LeerVA)
        ' The body's weight is taken to act at its middle, so X1 = Z + AL/2 is the distance from
        ' the front axle and X2 = WB - X1. Example: Z = 500, AL = 4000, WB = 3500 give X1 = 2500
        ' and X2 = 1000. The empty chassis axle load is added to the body share here.
        AufbauHA = CInt((AufbauGew * AufbauX1) / (AufbauWB) + LeerHA)

        LabelVA.Font = myFont
        LabelHA.Font = myFont
        LabelGG.Font = myFont

        ' The axle totals are the sums of the rounded shares of every item, and a disabled item
        ' contributes 0.
        VA = AufbauVA + Fahrer_VA + Box1_VA + Kuehl_VA + SELLAVIO_VA
        HA = AufbauHA + Fahrer_HA + Box1_HA + Kuehl_HA + SELLAVIO_HA
        ' The total uses the entered empty weight and each item's full weight, not VA+HA. It can
        ' therefore differ from VA+HA through rounding and through any gap between LeerGG and
        ' LeerVA+LeerHA.
        GG = LeerGG1 + Fahrer_Ges + Box1_Ges + Kuehl_Ges + SELLAVIO_Ges + AufbauGew

        LabelVA.Text = VA
        LabelHA.Text = HA
        LabelGG.Text = GG

        'Ausgabe der überschüssigen oder wieviel noch dazu geladen werden kann
        ReserveVA = ZulVA - VA
        ' A positive reserve is remaining capacity and a negative one is an overload. The labels
        ' show the absolute value, and the sign is expressed by the colour and the text chosen
        ' below.
        ReserveHA = ZulHA - HA
        ReserveGG = ZulGG - GG

        Label57.Text = Math.Abs(ReserveVA)
        Label58.Text = Math.Abs(ReserveHA)
        Label64.Text = Math.Abs(ReserveGG)

        ' A reserve of exactly zero is shown like a positive one, in black with "kg Reserve".
        If ReserveGG > 0 Then
            Label64.ForeColor = Black
            Label65.ForeColor = Black
            Label65.Text = "kg Reserve"
        ElseIf ReserveGG < 0 Then
            Label64.ForeColor = Red
            Label65.ForeColor = Red
            Label65.Text = "kg Überschreitung!"
        ElseIf ReserveGG = 0 Then
            Label64.ForeColor = Black
            Label65.ForeColor = Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        ' Front axle: same three-way sign handling as the total weight.
        If ReserveVA > 0 Then
            Label57.ForeColor = Black
            Label35.ForeColor = Black
            Label35.Text = "kg Reserve"
        ElseIf ReserveVA < 0 Then
            Label57.ForeColor = Red
            Label35.ForeColor = Red
            Label35.Text = "kg Überschreitung!"
        ElseIf ReserveVA = 0 Then
            Label57.ForeColor = Black
            Label35.ForeColor = Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        ' Rear axle: same sign handling. The configured-limit checks below may later reset these
        ' colours.
        If ReserveHA > 0 Then
            Label58.ForeColor = Black
            Label53.ForeColor = Black
            Label53.Text = "kg Reserve"
        ElseIf ReserveHA < 0 Then
            Label58.ForeColor = Red
            Label53.ForeColor = Red
            Label53.Text = "kg Überschreitung!"
        ElseIf ReserveHA = 0 Then
            Label58.ForeColor = Black
            Label53.ForeColor = Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If
        ' Percent of the permitted value, rounded to one decimal, e.g. VA = 2900 of ZulVA = 3500
        ' gives 82.9. EsFehlenNochDaten has already rejected zero permitted values.
        PercentVA = Math.Round((VA * 100) / (ZulVA), 1)
        PercentHA = Math.Round((HA * 100) / (ZulHA), 1)
        PercentGG = Math.Round((GG * 100) / (ZulGG), 1)
        LabelProzVA.Font = myFont
        LabelProzHA.Font = myFont
        Label119.Font = myFont
        LabelProzVA.Text = PercentVA
        LabelProzHA.Text = PercentHA
        Label119.Text = PercentGG
        ' Overhang is how far the body end (Z + AL) reaches behind the rear axle, expressed as a
        ' percent of WB. Example: 500 + 4000 - 3500 = 1000 mm, and 1000*100/3500 = 28.57, which
        ' rounds to 29 %.
        Ueberhang_Laenge = (AufbauZ + AufbauLaenge) - (AufbauWB)
        Ueberhang_Prozent = CInt((Ueberhang_Laenge * 100) / (AufbauWB))
        LabelProzUeberhang.Font = myFont
        LabelProzUeberhang.Text = Ueberhang_Prozent

        Label78.Text = LeerVA  'Mittelpunkt VAX
        Label74.Text = LeerHA  'Mittelpunkt HAX
        ' LeerGG1 is reassigned to LeerVA+LeerHA only for the display in Label115; GG has already
        ' been computed with the entered empty weight.
        LeerGG1 = LeerVA + LeerHA
        Label115.Text = LeerGG1
        'nur Aufbau ohne die anderen Teile
        AufbauVA1 = CInt((AufbauGew * AufbauX2) / AufbauWB)
        ' These are the body-only shares without the chassis. Their sum in Label73 can differ from
        ' AufbauGew by 1 kg because of rounding.
        AufbauHA1 = CInt((AufbauGew * AufbauX1) / AufbauWB)
        Label103.Text = AufbauVA1
        Label101.Text = AufbauHA1
        Label73.Text = AufbauVA1 + AufbauHA1
        '########################################
        'Zuladungstext anpassen

        If Me.TextFahrerBeschreibung.Text = "" Then
            ' Each row caption uses the user's description followed by a colon, or a default
            ' caption when the box is empty.
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = Me.TextFahrerBeschreibung.Text & ":"
        End If

        If Me.TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges:"
        Else
            Label90.Text = Me.TextBeschreibung1.Text & ":"
        End If

        If Me.TextKuehlGeraet.Text = "" Then
            Label95.Text = "Kühlgerät:"
        Else
            Label95.Text = Me.TextKuehlGeraet.Text & ":"
        End If

        If Me.TextSELLAVIO.Text = "" Then
            Label100.Text = "Ladebordwand:"
        Else
            Label100.Text = Me.TextSELLAVIO.Text & ":"
        End If

#Region "Was sagt die Datenbasis"

        ' Settings are reloaded from settings.dat in the application base directory on every
        ' calculation. If the file does not exist, EinstellungenDialog first writes a default
        ' file, so the read that follows always has a file to open.
        Dim DB As New cls_PropertyBag(Of String, String)
        Dim dbPfad As String = AppDomain.CurrentDomain.BaseDirectory
        dbPfad += "settings.dat"
        If System.IO.File.Exists(dbPfad) = False Then
            Dim f As New EinstellungenDialog
            f.ErzeugeStandardEinstellungsFile(dbPfad)
            f.Dispose()
        End If
        DB.ReadContentsFromFile(dbPfad)
        '########################################
        'vordere Achslast überprüfen
        If DB.GetValue("Boolean", "Check_VA_2A") = False Then
            ' Each check runs only when its Check_… switch reads False. When the front axle is
            ' within the VA_2A limit, or the check is off, the reserve labels are set back to
            ' black, overriding any red set above from a negative reserve.
            If PercentVA > DB.GetValue("Integer", "VA_2A") Then
                LabelVA.ForeColor = Red
                ErrTxtIconsVA.SetIconAlignment(Me.Label51, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsVA.SetIconPadding(Me.Label51, 0)
                ErrTxtIconsVA.SetError(Me.Label51, "Vorderachslast zu groß!")
            Else
                Label57.ForeColor = Black
                Label35.ForeColor = Black
            End If
        Else
            Label57.ForeColor = Black
            Label35.ForeColor = Black
        End If
        If DB.GetValue("Boolean", "Check_Mind_VA_2A") = False Then

            ' The minimum front-axle load is a percentage of the total weight, e.g. 25 % of GG =
            ' 7000 gives 1750 kg. It is shown next to the maximum only while it is below ZulVA.
            Dim MindestVAProzent As Integer = DB.GetValue("Integer", "Mind_VA_2A")

            Dim MindestVALast As Integer = CInt((MindestVAProzent * GG) / 100)

            If MindestVALast < ZulVA Then
                Label69.Text = "(mind. " & MindestVALast & " kg" & " | max. " & ZulVA & " kg)"
            Else
                Label69.Text = "(max. " & ZulVA & " kg)"
            End If

            ' This is the front axle's share of the total weight, e.g. VA = 1500 of GG = 7000
            ' gives 21.4 %.
            PercentMindVA = Math.Round((VA * 100) / (GG), 1)

            If PercentMindVA < DB.GetValue("Integer", "Mind_VA_2A") Then


                ' The minimum warning is raised only while the front axle is under the VA_2A
                ' limit. Its icon sits left of the reserve figure, and its text is appended to the
                ' reserve caption.
                If PercentVA < DB.GetValue("Integer", "VA_2A") Then

                    ErrTxtIconsVA.SetIconAlignment(Me.Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Me.Label57, -15)
                    ErrTxtIconsVA.SetError(Me.Label57, "Mindest-Vorderachslast unterschritten! (" & PercentMindVA & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & DB.GetValue("Integer", "Mind_VA_2A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Red
                    Label35.ForeColor = Red
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & DB.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Black
                    ' If the reserve is negative, its red is kept here.
                    If ReserveVA >= 0 Then
                        Label57.ForeColor = Black
                        Label35.ForeColor = Black
                    End If
                End If
            End If
        Else
            Label69.ForeColor = Black
            Label69.Text = "(max. " & ZulVA & " kg)"
            Label57.ForeColor = Black
            Label35.ForeColor = Black
        End If
        '########################################
        'hintere Achslast überprüfen
        If DB.GetValue("Boolean", "Check_HA_2A") = False Then
            ' The rear axle is flagged both above HA_2A and when it is negative, which loads
            ' behind the rear axle with a negative X2 cannot cause but loads ahead of the front
            ' axle can. The message wording is chosen by comparing against the Achslasten_2A
            ' value, not HA_2A.
            If PercentHA > DB.GetValue("Integer", "HA_2A") OrElse PercentHA < 0 Then
                LabelHA.ForeColor = Red
                ErrTxtIconsHA.SetIconAlignment(Me.Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Me.Label52, 0)
                If PercentHA > DB.GetValue("Integer", "Achslasten_2A") Then
                    ErrTxtIconsHA.SetError(Me.Label52, "Hinterachslast zu groß!")
                Else
                    ErrTxtIconsHA.SetError(Me.Label52, "Hinterachslast zu niedrig!")
                End If
            Else
                Label58.ForeColor = Black
                Label53.ForeColor = Black
            End If
        Else
            Label58.ForeColor = Black
            Label53.ForeColor = Black
        End If

        '########################################
        'Überhang überprüfen
        If DB.GetValue("Boolean", "Check_Ueberhang_2A") = False Then
            ' Only a red colour and an icon are set here. There is no branch that resets the
            ' overhang label to black.
            If Ueberhang_Prozent > DB.GetValue("Integer", "Ueberhang_2A") Then
                LabelZeichnungUeberhang.ForeColor = Red
                ErrTxtIconsUeberhang.SetIconAlignment(Me.Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Me.Label63, 0)
                ErrTxtIconsUeberhang.SetError(Me.Label63, "Überhang zu gross!")
            End If
        End If
        '########################################
        'Gesamtgewicht überprüfen
        If DB.GetValue("Boolean", "Check_GG_2A") = False Then
            ' When the total weight exceeds GG_2A, the figure turns red and an icon is added.
            ' Otherwise, or when the check is off, the reserve labels are forced to black.
            If PercentGG > DB.GetValue("Integer", "GG_2A") Then
                LabelGG.ForeColor = Red
                ErrTxtIconsGG.SetIconAlignment(Me.Label120, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsGG.SetIconPadding(Me.Label120, 0)
                ErrTxtIconsGG.SetError(Me.Label120, "Gesamtgewicht zu groß!")
            Else
                Label64.ForeColor = Black
                Label65.ForeColor = Black
            End If
        Else
            Label64.ForeColor = Black
            Label65.ForeColor = Black
        End If
#End Region
        ' The rear-axle and total-weight maximum captions are set unconditionally. The front-axle
        ' caption was set in the minimum-load branch above.
        Label68.Text = "(max. " & ZulHA & " kg)"
        Label117.Text = "(max. " & ZulGG & " kg)"

        ' Drawing annotations. A1 and A2 show the raw text of their boxes, not converted values.
        LabelZeichnungLaenge.Text = "AL = " & AufbauLaenge
        LabelZeichnungUeberhang.Text = "Überhang = " & Ueberhang_Laenge
        LabelZeichnungWB.Text = "WB = " & AufbauWB
        LabelZeichnungX1.Text = "X1 = " & AufbauX1
        LabelZeichnungX2.Text = "X2 = " & AufbauX2
        LabelZeichnungZ.Text = "Z = " & AufbauZ
        LabelZeichnungA2.Text = "A2 = " & Me.TextSELLAVIO_A.Text
        LabelZeichnungA1.Text = "A1 = " & Me.TextKuehl_A.Text

        Label118.Text = "(X1 = " & AufbauX1 & " mm"
        Label128.Text = "X2 = " & AufbauX2 & " mm)"

        'bei erfolgreichen Berechnunsg TextCheckedBerechnung auf True setzen

        TextCheckedBerechnung.Text = "TRUE"

        ' Ticks the save checkbox only when the event argument's type name is MouseEventArgs, so a
        ' call passing plain EventArgs leaves the checkbox unchanged.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If

        ' Leaves before the label so a successful run does not fall into the error handler.
        Exit Sub

' Error handler for any failure above: it discards partial results and reports invalid input.
L0:
        'Falls beim berechnen etwas schief geht!
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)

        TextCheckedBerechnung.Text = "FALSE" 'bei fehlerhaften Werten kein Drucken und speichern und vergleichen erlauben

    End Sub
#Region "Dont Calculate if something needs to be checked"
    ''' <summary>
    ''' Returns True if any required field is empty or, for the permitted loads, empty loads, body
    ''' length and wheelbase, also zero. All missing names are collected into one message. Each
    ''' Focus call overrides the previous one, so focus ends on the last missing field in this
    ''' order.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean

        Dim DatenFehlen As Boolean = False
        Dim ErrorMsg As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse keeps "" from being compared with 0. Non-numeric text in this comparison raises
        ' an error, which the caller's On Error handler receives.
        If Me.TextZulVA.Text = "" OrElse Me.TextZulVA.Text = 0 Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "zul. Achslast Vorderachse" & vbCr
            Me.TextZulVA.Focus()
        End If

        If Me.TextZulHA.Text = "" OrElse Me.TextZulHA.Text = 0 Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "zul. Achslast Hinterachse" & vbCr
            Me.TextZulHA.Focus()
        End If

        If Me.TextZulGG.Text = "" OrElse Me.TextZulGG.Text = 0 Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "zul. Gesamtgewicht" & vbCr
            Me.TextZulGG.Focus()
        End If

        If Me.TextLeerVA.Text = "" OrElse Me.TextLeerVA.Text = 0 Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "Fahrgestell leer Vorderachse" & vbCr
            Me.TextLeerVA.Focus()
        End If

        If Me.TextLeerHA.Text = "" OrElse Me.TextLeerHA.Text = 0 Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "Fahrgestell leer Hinterachse" & vbCr
            Me.TextLeerHA.Focus()
        End If

        If Me.TextLeerGG.Text = "" OrElse Me.TextLeerGG.Text = 0 Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "Fahrgestell Leergewicht" & vbCr
            Me.TextLeerGG.Focus()
        End If

        ' For the weights, Z and the A1/A2 positions only emptiness is checked, so zero is
        ' accepted.
        If Me.TextAufbauGew.Text = "" Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "Gewicht Nutzlast/Aufbau" & vbCr
            Me.TextAufbauGew.Focus()
        End If


        If Me.TextKuehlGewicht.Text = "" Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "Gewicht Kühlgerät" & vbCr
            Me.TextKuehlGewicht.Focus()
        End If

        If Me.TextSELLAVIOGewicht.Text = "" Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "Gewicht Ladebordwand" & vbCr
            Me.TextSELLAVIOGewicht.Focus()
        End If

        If Me.TextAufbauLaenge.Text = "" OrElse Me.TextAufbauLaenge.Text = 0 Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "AL - Aufbaulänge außen" & vbCr
            Me.TextAufbauLaenge.Focus()
        End If

        If Me.TextAufbauZ.Text = "" Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "Z - Mitte VA bis Aufbaubeginn" & vbCr
            Me.TextAufbauZ.Focus()
        End If


        If Me.TextKuehl_A.Text = "" Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "A1 - Schwerpunkt des Kühlgerätes" & vbCr
            Me.TextKuehl_A.Focus()
        End If

        If Me.TextSELLAVIO_A.Text = "" Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "A2 - Schwerpunkt der Ladebordwand" & vbCr
            Me.TextSELLAVIO_A.Focus()
        End If

        If Me.TextAufbauWB.Text = "" OrElse Me.TextAufbauWB.Text = 0 Then
            DatenFehlen = True
            ErrorMsg = ErrorMsg & "WB - Radstand" & vbCr
            Me.TextAufbauWB.Focus()
        End If

        ' The message box appears only when at least one value is missing.
        If DatenFehlen = True Then
            MessageBox.Show(ErrorMsg, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return DatenFehlen
    End Function

#End Region
#End Region
End Class
