' Computes the axle loads of a two-axle truck with a crane mounted behind the cab from the values
' typed into this control, and shows them in result labels. The button handler clears old results,
' calls EsFehlenNochDaten and AlleDatenPlausibel as gates, then converts the inputs to integers.
' It splits every mass between front and rear axle by the lever rule over the wheelbase and sums
' the shares. It then compares totals and percentages against the permitted values and the limits
' stored in settings.dat. Any conversion or arithmetic error ends in one shared error handler that
' clears the results again.
Option Explicit On
Option Strict On

Imports System.Math
Imports Achslastberechnung.AppConstants
Imports System.IO

Partial Public Class Control_2Achs_Frontkran
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Bold font for the result labels; it is created lazily on the first calculation and reused,
    ''' so repeated clicks do not allocate a new Font each time.
    ''' </summary>
    Private fontBoldBerechnung As Font

#Region "Eingebende Werte prüfen und Berechnung"

    ''' <summary>
    ''' Runs the whole calculation. The order matters: error icons and old results are cleared
    ''' first, the two validation functions may leave early, and only then are the text boxes
    ''' converted and the labels filled.
    ''' </summary>
    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click

        ' Unstructured handling: a failed CInt or CDbl on non-numeric text, or an Integer overflow
        ' in the products below, jumps to ErrLabel. Exceptions from called functions such as
        ' EsFehlenNochDaten land there too.
        On Error GoTo ErrLabel

        ' An empty message removes the ErrorProvider icon, so warnings from the previous run do
        ' not stay visible next to the new results.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ClearErgebnis()

        'Abfrage, ob alle notwendigen Daten eingetragen wurden
        If EsFehlenNochDaten() Then Exit Sub

        ' Runs only after the completeness check, so the plausibility check can assume every
        ' required field holds text.
        If Not AlleDatenPlausibel() Then Exit Sub

        'Variablen deklarieren
        Dim X1 As Integer
        Dim X2 As Integer

        Dim Zul_VA As Integer
        Dim Zul_HA As Integer
        Dim Zul_GG As Integer
        Dim VA_Leer As Integer
        Dim HA_Leer As Integer
        Dim GG_Leer As Integer
        Dim m_Aufbau As Integer
        Dim AL As Integer
        Dim WB As Integer
        Dim Y_Kran As Integer
        Dim G_Kran As Integer
        Dim A_Kran As Integer
        Dim Z_Neu As Integer
        Dim Ueberhang_Neu As Integer

        'Variablen Belegen
        Zul_VA = CInt(TextZulVA.Text)
        Zul_HA = CInt(TextZulHA.Text)
        Zul_GG = CInt(TextZulGG.Text)
        VA_Leer = CInt(TextLeerVA.Text)
        HA_Leer = CInt(TextLeerHA.Text)
        GG_Leer = CInt(TextLeerGG.Text)
        Dim GG_Real_Leer As Integer
        GG_Real_Leer = GG_Leer
        m_Aufbau = CInt(TextAufbauGew.Text)
        AL = CInt(TextAufbauLaenge.Text)

        WB = CInt(TextAufbauWB.Text)
        Y_Kran = CInt(TextKran_Y.Text)
        G_Kran = CInt(TextKranGewicht.Text)
        A_Kran = CInt(TextKran_A.Text)
        Z_Neu = CInt(TextAufbauZ.Text)
        ' X2 is the distance from the body's centre of gravity to the rear axle, and X1 the
        ' distance to the front axle. Example: WB 4000, AL 4000, Z 500, Y 800 give X2 = 4000 -
        ' (2000 + 500 + 800) = 700 and X1 = 3300. AL / 2 is a Double division, and CInt rounds the
        ' result back.
        X2 = CInt(WB - (AL / 2 + Z_Neu + Y_Kran))
        X1 = WB - X2

        'Abfrage, ob zusätzliche Gewichte gegeben sind (Fahrer, Sonstiges)
        ZusaetzlicheGewichteAbfragen()

        ' The bold font is derived from Label66's current font, so the results keep its family and
        ' size.
        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Label66.Font, System.Drawing.FontStyle.Bold)
        Dim fontBold As Font = fontBoldBerechnung
        Dim Fahrer_G As Integer
        Dim Fahrer_X1 As Integer
        Dim Fahrer_X2 As Integer

        Dim Sonstig1_G As Integer
        Dim Sonstig1_X1 As Integer
        Dim Sonstig1_X2 As Integer

        Dim Sonstig2_G As Integer
        Dim Sonstig2_X1 As Integer
        Dim Sonstig2_X2 As Integer

        Dim Fahrer_VA As Integer
        Dim Fahrer_HA As Integer

        Dim Sonstig1_VA As Integer
        Dim Sonstig1_HA As Integer

        Dim Sonstig2_VA As Integer
        Dim Sonstig2_HA As Integer

        Dim Kran_VA As Integer
        Dim Kran_HA As Integer
        Dim Kran_G As Integer
        Dim Kran_X1 As Integer
        Dim Kran_X2 As Integer

        Dim VA_Aufbau As Integer
        Dim HA_Aufbau As Integer
        Dim Nutzlast_VA As Integer
        Dim Nutzlast_HA As Integer

        ''Berechnungen Fahrer
        ''---------------------------------------------------------
        Dim G_Real As Integer                'Reale Gesamtgewicht
        Dim VA_Real As Integer
        Dim HA_Real As Integer
        Dim Fahrer_G_Real As Integer
        Dim Sonstig1_G_Real As Integer
        Dim Sonstig2_G_Real As Integer
        Dim Kran_G_Real As Integer

        ' Each extra weight counts only when its value is above zero. Zero or a negative value
        ' shows dashes and adds nothing to either axle. Empty text throws in CDbl and goes to the
        ' error handler.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            Fahrer_G = CInt(TextFahrerGewicht.Text)
            Fahrer_X1 = CInt(TextFahrerX1.Text)
            Fahrer_X2 = WB - Fahrer_X1
            ' Lever rule: the front axle carries the part proportional to the distance to the rear
            ' axle. Example: 80 kg at X1 = 500 with WB 4000 gives VA = CInt(80*3500/4000) = 70 and
            ' HA = 10. Weight times distance is an Integer product, so values past the Integer
            ' range overflow into the error handler.
            Fahrer_VA = CInt((Fahrer_G * Fahrer_X2) / WB)
            Fahrer_HA = CInt((Fahrer_G * Fahrer_X1) / WB)
            Label83.Text = CStr(Fahrer_VA)
            Label81.Text = CStr(Fahrer_HA)
            Label113.Text = CStr(Fahrer_G)
            Fahrer_G_Real = Fahrer_G
            Label127.Text = "(X1 = " & CStr(Fahrer_X1) & " mm"
            Label132.Text = "X2 = " & CStr(Fahrer_X2) & " mm)"
        Else
            Fahrer_VA = 0
            Fahrer_HA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            Fahrer_G_Real = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        ''Berechnungen Sonstig1
        ''---------------------------------------------------------
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            ' Same lever split as for the driver, using the first additional weight and its own
            ' X1.
            Sonstig1_G = CInt(TextBeschreibungGew1.Text)
            Sonstig1_X1 = CInt(TextBeschreibung1X1.Text)
            Sonstig1_X2 = WB - Sonstig1_X1
            Sonstig1_VA = CInt((Sonstig1_G * Sonstig1_X2) / WB)
            Sonstig1_HA = CInt((Sonstig1_G * Sonstig1_X1) / WB)
            Label88.Text = CStr(Sonstig1_VA)
            Label86.Text = CStr(Sonstig1_HA)
            Label111.Text = CStr(Sonstig1_G)
            Sonstig1_G_Real = Sonstig1_G
            Label126.Text = "(X1 = " & CStr(Sonstig1_X1) & " mm"
            Label131.Text = "X2 = " & CStr(Sonstig1_X2) & " mm)"
        Else
            Sonstig1_VA = 0
            Sonstig1_HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            Sonstig1_G_Real = 0
            Label126.Text = ""
            Label131.Text = ""

        End If

        ''Berechnungen Sonstig2
        ''---------------------------------------------------------
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            ' Same lever split for the second additional weight.
            Sonstig2_G = CInt(TextBeschreibungGew2.Text)
            Sonstig2_X1 = CInt(TextBeschreibung2X1.Text)
            Sonstig2_X2 = WB - Sonstig2_X1
            Sonstig2_VA = CInt((Sonstig2_G * Sonstig2_X2) / WB)
            Sonstig2_HA = CInt((Sonstig2_G * Sonstig2_X1) / WB)
            Label93.Text = CStr(Sonstig2_VA)
            Label91.Text = CStr(Sonstig2_HA)
            Label109.Text = CStr(Sonstig2_G)
            Sonstig2_G_Real = Sonstig2_G
            Label125.Text = "(X1 = " & CStr(Sonstig2_X1) & " mm"
            Label130.Text = "X2 = " & CStr(Sonstig2_X2) & " mm)"
        Else
            Sonstig2_VA = 0
            Sonstig2_HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            Sonstig2_G_Real = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        ''Berechnungen Kran
        ''---------------------------------------------------------
        If CDbl(TextKranGewicht.Text) > 0 Then
            Kran_G = CInt(TextKranGewicht.Text)
            ' The crane's distance from the front axle is Z + Y - A. Example: Z 500, Y 800, A 400
            ' give X1 = 900 and X2 = 3100, so a 1000 kg crane puts CInt(775) on the front axle and
            ' CInt(225) on the rear.
            Kran_X1 = CInt(Z_Neu + Y_Kran - CDbl(TextKran_A.Text))
            Kran_X2 = WB - Kran_X1
            Kran_VA = CInt((Kran_G * Kran_X2) / WB)
            Kran_HA = CInt((Kran_G * Kran_X1) / WB)
            Label98.Text = CStr(Kran_VA)
            Label96.Text = CStr(Kran_HA)
            Label77.Text = CStr(Kran_G)
            Kran_G_Real = Kran_G
            Label124.Text = "(X1 = " & CStr(Kran_X1) & " mm"
            Label129.Text = "X2 = " & CStr(Kran_X2) & " mm)"
        Else
            Kran_VA = 0
            Kran_HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            Kran_G_Real = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ''Berechnungen Fahrzeug, Anteile VA/HA mit Gewicht Leer (m_Leer)
        ''-----------------------------------------------------------        
        VA_Aufbau = CInt((m_Aufbau * X2) / WB + VA_Leer)
        ' Body or payload share plus the empty chassis load per axle. With m_Aufbau 3000 and the
        ' numbers above, VA gets 3000*700/4000 = 525 on top of VA_Leer, and HA gets 2475 on top of
        ' HA_Leer.
        HA_Aufbau = CInt((m_Aufbau * X1) / WB + HA_Leer)
        LabelVA.Font = fontBold
        LabelHA.Font = fontBold
        LabelGG.Font = fontBold
        ''Berechnungen Fahrzeug, Anteile VA/HA mit Gewicht Real (VA_1, HA_1)
        ''-----------------------------------------------------------        
        VA_Real = VA_Aufbau + Fahrer_VA + Sonstig1_VA + Sonstig2_VA + Kran_VA
        ' Each axle total adds the separately rounded shares. Because CInt rounds half to even,
        ' VA_Real + HA_Real can differ from G_Real by a few kilograms.
        HA_Real = HA_Aufbau + Fahrer_HA + Sonstig1_HA + Sonstig2_HA + Kran_HA
        ' The total uses the entered empty weight, kept in GG_Real_Leer, not the sum of the two
        ' axle empty weights. GG_Leer is overwritten further down for display.
        G_Real = GG_Real_Leer + Fahrer_G_Real + Sonstig1_G_Real + Sonstig2_G_Real + Kran_G_Real + m_Aufbau

        LabelVA.Text = CStr(VA_Real)
        LabelHA.Text = CStr(HA_Real)
        LabelGG.Text = CStr(G_Real)

        'Reservegewichte
        Dim Reserve_VA As Integer
        Dim Reserve_HA As Integer
        Dim Reserve_GG As Integer
        ' A positive reserve is spare capacity, and a negative one is an overload against the
        ' permitted values typed in.
        Reserve_VA = Zul_VA - VA_Real
        Reserve_HA = Zul_HA - HA_Real
        Reserve_GG = Zul_GG - G_Real

        ' Only the magnitude is shown. Whether it is a reserve or an excess is carried by the
        ' colour and text set in the blocks that follow.
        Label57.Text = CStr(Abs(Reserve_VA))
        Label58.Text = CStr(Abs(Reserve_HA))
        Label64.Text = CStr(Abs(Reserve_GG))

        'Eintragen Reserven GG
        If Reserve_GG > 0 Then
            ' Zero counts as a reserve and is shown in black, the same as a positive value.
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
            Label65.Text = "kg Reserve"
        ElseIf Reserve_GG < 0 Then
            Label64.ForeColor = System.Drawing.Color.Red
            Label65.ForeColor = System.Drawing.Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf Reserve_GG = 0 Then
            Label64.ForeColor = System.Drawing.Color.Black
            Label65.ForeColor = System.Drawing.Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If
        'Eintragen Reserven VA
        If Reserve_VA > 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
            Label35.Text = "kg Reserve"
        ElseIf Reserve_VA < 0 Then
            Label57.ForeColor = System.Drawing.Color.Red
            Label35.ForeColor = System.Drawing.Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf Reserve_VA = 0 Then
            Label57.ForeColor = System.Drawing.Color.Black
            Label35.ForeColor = System.Drawing.Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        'Eintragen Reserven HA
        If Reserve_HA > 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
            Label53.Text = "kg Reserve"
        ElseIf Reserve_HA < 0 Then
            Label58.ForeColor = System.Drawing.Color.Red
            Label53.ForeColor = System.Drawing.Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf Reserve_HA = 0 Then
            Label58.ForeColor = System.Drawing.Color.Black
            Label53.ForeColor = System.Drawing.Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        ''Prozentuale Achslasten berechnen
        ''-----------------------------------------------------------         

        Dim GG_2A_Proz As Double
        Dim VA_2A_Proz As Double
        Dim HA_2A_Proz As Double

        ' Load as a percentage of the permitted load, rounded to one decimal. Example: 6500 of
        ' 7100 gives 91.549..., shown as 91.5. These percentages drive the settings-based checks
        ' below.
        VA_2A_Proz = Round((VA_Real * 100) / Zul_VA, 1)
        HA_2A_Proz = Round((HA_Real * 100) / Zul_HA, 1)
        GG_2A_Proz = Round((G_Real * 100) / Zul_GG, 1)

        LabelProzVA.Font = fontBold
        LabelProzHA.Font = fontBold
        Label119.Font = fontBold

        LabelProzVA.Text = CStr(VA_2A_Proz)
        LabelProzHA.Text = CStr(HA_2A_Proz)
        Label119.Text = CStr(GG_2A_Proz)

        ''Berechnungen Überhang         
        ''-----------------------------------------------------------   
        Ueberhang_Neu = Z_Neu - WB + Y_Kran + AL
        Dim Ueberhang_Neu_Proz As Integer

        ' Overhang behind the rear axle, relative to the wheelbase. With the example numbers, 500
        ' - 4000 + 800 + 4000 = 1300, and 1300*100/4000 = 32.5 rounds half to even to 32.
        Ueberhang_Neu_Proz = CInt(Ueberhang_Neu * 100 / WB)

        LabelProzUeberhang.Font = fontBold
        LabelProzUeberhang.Text = CStr(Ueberhang_Neu_Proz)


        ''Eigengewichte VA/HA, GG_Leer, m_Leer mit Gewicht Leer (m_Leer_Leer)
        ''-----------------------------------------------------------        

        Label78.Text = CStr(VA_Leer)
        Label74.Text = CStr(HA_Leer)
        ' From here on GG_Leer only serves the empty-weight display, as the sum of both axles.
        ' G_Real was already computed from the entered value.
        GG_Leer = VA_Leer + HA_Leer
        Label115.Text = CStr(GG_Leer)

        ''Auf und Abfliegerlast und Nutzlast_VA/_HA mit Gewicht Leer (m_Leer_Leer) berechnen
        ''-----------------------------------------------------------                    

        Nutzlast_VA = CInt((m_Aufbau * X2) / WB)
        ' The body's axle shares without the chassis. Each share is rounded separately, so their
        ' displayed sum can be one off from m_Aufbau.
        Nutzlast_HA = CInt((m_Aufbau * X1) / WB)

        Label103.Text = CStr(Nutzlast_VA)
        Label101.Text = CStr(Nutzlast_HA)
        Label73.Text = CStr(Nutzlast_VA + Nutzlast_HA)

        ''Eintragen vom Schriftzug auf dem Papiergewicht
        If Me.TextFahrerBeschreibung.Text = "" Then
            ' Uses the user's description when given, and the default caption otherwise. The colon
            ' is appended in both cases.
            Label85.Text = "Fahrer:"
        Else
            Label85.Text = Me.TextFahrerBeschreibung.Text & ":"
        End If
        If Me.TextBeschreibung1.Text = "" Then
            Label90.Text = "Sonstiges 1:"
        Else
            Label90.Text = Me.TextBeschreibung1.Text & ":"
        End If
        If Me.TextBeschreibung2.Text = "" Then
            Label95.Text = "Sonstiges 2:"
        Else
            Label95.Text = Me.TextBeschreibung2.Text & ":"
        End If
        If Me.TextKran.Text = "" Then
            Label100.Text = "Kran:"
        Else
            Label100.Text = Me.TextKran.Text & ":"
        End If

        ''Achtung! Hier muss berücksichtigt, welche Fahrzeugkomponente überprüft wird!!!!
        ''-----------------------------------------------------------

        Dim Settings As New cls_PropertyBag(Of String, String)
        Dim NewsettingsFilePath As String

        ' settings.dat is looked up next to the executable. If it is missing, a default file is
        ' written first, so reading it below always has a file to read.
        NewsettingsFilePath = System.AppDomain.CurrentDomain.BaseDirectory
        NewsettingsFilePath = NewsettingsFilePath + "settings.dat"
        If Not File.Exists(NewsettingsFilePath) Then
            Dim myEinstellungenDialog As New EinstellungenDialog
            myEinstellungenDialog.ErzeugeStandardEinstellungsFile(NewsettingsFilePath)
            myEinstellungenDialog.Dispose()
        End If
        'Hier werden nun alle Einstellungen als Text eingelesen.
        Settings.ReadContentsFromFile(NewsettingsFilePath)

        ' A Check_ flag of False means the check is active. The limit is a percentage, compared
        ' with VA_2A_Proz.
        If CBool(Settings.GetValue("Boolean", "Check_VA_2A")) = False Then
            If VA_2A_Proz > CDbl(Settings.GetValue("Integer", "VA_2A")) Then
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
        If CBool(Settings.GetValue("Boolean", "Check_Mind_VA_2A")) = False Then
            Dim VAMin As Integer
            Dim VAZul_Mind As Integer
            Dim VA_Mind_Proz As Double
            VAMin = CInt(Settings.GetValue("Integer", "Mind_VA_2A"))
            ' Minimum front-axle load in kg as a percentage of the actual total weight. Example:
            ' 25 % of 12000 kg gives 3000. The range text shows the minimum only while it is below
            ' the permitted front-axle load.
            VAZul_Mind = CInt(VAMin * G_Real / 100)  'neweinstellungen

            If VAZul_Mind < Zul_VA Then
                Label69.Text = "(mind. " + CStr(VAZul_Mind) + " kg | max. " + CStr(Zul_VA) + " kg)"
            Else
                Label69.Text = "(max. " + CStr(Zul_VA) + " kg)"
            End If

            ' Share of the actual total weight carried by the front axle. This, not the share of
            ' the permitted load, is compared against the minimum percentage.
            VA_Mind_Proz = Round((VA_Real * 100) / G_Real, 1)

            If VA_Mind_Proz < CDbl(Settings.GetValue("Integer", "Mind_VA_2A")) Then
                ' The minimum warning is only raised while the front axle is strictly under its
                ' maximum limit, so an overloaded axle keeps the "too large" message instead. The
                ' negative padding pulls the icon in front of the reserve figure.
                If VA_2A_Proz < CDbl(Settings.GetValue("Integer", "VA_2A")) Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ' Chr(13) breaks the tooltip text into two lines.
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" + CStr(VA_Mind_Proz) + "%)" + Chr(13) + "Mindest-Vorderachslast muss mind. " + Settings.GetValue("Integer", "Mind_VA_2A") + "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Drawing.Color.Red
                    Label35.ForeColor = Drawing.Color.Red
                    Label35.Text = Label35.Text + ", Mindest-VA-Last (" + Settings.GetValue("Integer", "Mind_VA_2A") + "% vom GG) nicht erreicht!" 'neweinstellungen
                Else
                    Label69.ForeColor = Drawing.Color.Black
                    If Reserve_VA >= 0 Then
                        Label57.ForeColor = Drawing.Color.Black
                        Label35.ForeColor = Drawing.Color.Black
                    End If
                End If
            End If
        Else
            Label69.ForeColor = Drawing.Color.Black
            Label69.Text = "(max. " + CStr(Zul_VA) + " kg)"
            Label57.ForeColor = Drawing.Color.Black
            Label35.ForeColor = Drawing.Color.Black
        End If
        If CBool(Settings.GetValue("Boolean", "Check_HA_2A")) = False Then
            ' A negative percentage is also flagged. The message is then chosen by comparing the
            ' same percentage against a separate Achslasten_2A setting.
            If HA_2A_Proz > CDbl(Settings.GetValue("Integer", "HA_2A")) OrElse HA_2A_Proz < 0 Then
                LabelHA.ForeColor = Drawing.Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If HA_2A_Proz > CDbl(Settings.GetValue("Integer", "Achslasten_2A")) Then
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

        If CBool(Settings.GetValue("Boolean", "Check_Ueberhang_2A")) = False Then
            ' The overhang has no matching else branch, so its label is only ever turned red here.
            ' It is reset by nothing else in this handler.
            If Ueberhang_Neu_Proz > CDbl(Settings.GetValue("Integer", "Ueberhang_2A")) Then
                LabelZeichnungUeberhang.ForeColor = Drawing.Color.Red
                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)
                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")
            End If
        End If

        If CBool(Settings.GetValue("Boolean", "Check_GG_2A")) = False Then
            If GG_2A_Proz > CDbl(Settings.GetValue("Integer", "GG_2A")) Then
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

        ' The max captions for the rear axle and the total weight are always written, unlike the
        ' front-axle caption, which depends on the minimum-load setting above.
        Label68.Text = "(max. " + CStr(Zul_HA) + " kg)"
        Label117.Text = "(max. " + CStr(Zul_GG) + " kg)"

        ' These labels annotate the sketch with the dimensions used in the calculation. A is shown
        ' as typed, not as a converted number.
        LabelZeichnungLaenge.Text = "AL = " + CStr(AL)
        LabelZeichnungUeberhang.Text = "Überhang = " + CStr(Ueberhang_Neu)
        LabelZeichnungWB.Text = "WB = " + CStr(WB)
        LabelZeichnungX1.Text = "X1 = " + CStr(X1)
        LabelZeichnungX2.Text = "X2=" + CStr(X2)
        LabelZeichnungZ.Text = "Z = " + CStr(Z_Neu)
        LabelZeichnungY.Text = "Y = " + CStr(Y_Kran)
        LabelZeichnungA.Text = "A = " + TextKran_A.Text
        Label118.Text = "(X1 = " + CStr(X1) + " mm"
        Label128.Text = "X2 = " + CStr(X2) + " mm)"

        ' Records in a text box that the last calculation succeeded; the error handler writes
        ' FALSE.
        TextCheckedBerechnung.Text = "TRUE"
        'Wenn Daten aus einem Druckbefehl übergeben werden, dann die Checkbox "Automatisch Drucken" anklicken
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If
        Return

' Reached on any runtime error in this handler or in the functions it calls. Results are wiped so
' no half-filled values stay on screen.
ErrLabel:
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
    End Sub
    ''' <summary>
    ''' Returns True when at least one required value is missing, after showing one message that
    ''' lists them all. Every field is checked, so the user sees the complete list at once.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        ''Prüft ab, ob alle notwendigen Daten eingetragen sind
        'If grundsätzlich alle Daten vorhanden sind, dann wird EsFehlenNochDaten = FALSE zurückgegeben
        'False wenn berechnet werden kann.
        'Es fehlen noch Daten (true)

        Dim ReturnValue As Boolean = False
        Dim meldung As String = "Es fehlen noch folgende Werte für die Berechnung:" + vbCr + vbCr

        ' Permitted loads, empty chassis loads, length and wheelbase must be present and non-zero.
        ' Non-numeric text throws in CDbl and ends in the caller's error handler.
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            ReturnValue = True
            meldung += "zul. Achslast Vorderachse" + vbCr
            ' Each missing field takes the focus in turn, so the focus ends on the last missing
            ' field in this order.
            TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            ReturnValue = True
            meldung += "zul. Achslast Hinterachse" + vbCr
            TextZulHA.Focus()
        End If
        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            ReturnValue = True
            meldung += "zul. Gesamtgewicht" + vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            ReturnValue = True
            meldung += "Fahrgestell leer Vorderachse" + vbCr
            TextLeerVA.Focus()
        End If
        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            ReturnValue = True
            meldung += "Fahrgestell leer Hinterachse" + vbCr
            TextLeerHA.Focus()
        End If
        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            ReturnValue = True
            meldung += "Fahrgestell Leergewicht" + vbCr
            TextLeerGG.Focus()
        End If

        ' Body weight, crane weight, Z, Y and A only need to be present. Zero is accepted for
        ' them.
        If TextAufbauGew.Text = "" Then
            ReturnValue = True
            meldung += "Gewicht Nutzlast/Aufbau" + vbCr
            TextAufbauGew.Focus()
        End If

        If TextKranGewicht.Text = "" Then
            ReturnValue = True
            meldung += "Gewicht des Krans" + vbCr
            TextKranGewicht.Focus()
        End If
        If TextAufbauLaenge.Text = "" OrElse CDbl(TextAufbauLaenge.Text) = 0 Then
            ReturnValue = True
            meldung += "AL - Aufbaulänge außen" + vbCr
            TextAufbauLaenge.Focus()
        End If

        If TextAufbauZ.Text = "" Then
            ReturnValue = True
            meldung += "Z - Mitte VA bis Kranbeginn" + vbCr
            TextAufbauZ.Focus()
        End If

        If TextKran_Y.Text = "" Then
            ReturnValue = True
            meldung += "Y - Breite des Krans" + vbCr
            TextKran_Y.Focus()
        End If

        If TextKran_A.Text = "" Then
            ReturnValue = True
            meldung += "A - Schwerpunkt des Krans" + vbCr
            TextKran_A.Focus()
        End If

        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            ReturnValue = True
            meldung += "WB - Radstand" + vbCr
            TextAufbauWB.Focus()
        End If
        ' The message box appears only when something is missing. The caller then leaves without
        ' calculating.
        If ReturnValue Then
            MessageBox.Show(meldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        ' False means the calculation may go on.
        Return ReturnValue
    End Function


#End Region

End Class
