' Computes the axle loads of a two-axle vehicle that carries a fifth-wheel load and up to four
' optional point loads (a driver entry and three further weights). It shows per-axle totals,
' reserves and utilisation percentages. A click on ButtonStartCalc first runs EsFehlenNochDaten
' and AlleDatenPlausibel, then ZusaetzlicheGewichteAbfragen normalises the optional inputs, and
' each load is split between front and rear axle by the lever rule over the wheelbase SattelWB.
' Limits read from settings.dat then colour the labels and set error icons. Any runtime error ends
' at the Fehler label, which clears the results and sets TextCheckedBerechnung to "FALSE".
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.IO

Partial Public Class Control_2Achs_Sattel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Bold font created from Label66.Font on the first calculation and reused on later clicks, so
    ''' repeated calculations do not each create a new Font object.
    ''' </summary>
    Private fontBoldBerechnung As Font

    ''' <summary>
    ''' Sets an optional weight that is empty or zero, and its X1 position, to 0. The calculation
    ''' later tests each weight with CDbl(...) &gt; 0, and CDbl raises an error on empty text. After
    ''' this step an unused weight reads "0" and its position is ignored. Non-numeric text still
    ''' raises an error, which reaches the caller's Fehler handler.
    ''' </summary>
    Private Sub ZusaetzlicheGewichteAbfragen()

        ' OrElse keeps CDbl from being called on an empty string. Under Option Strict Off,
        ' assigning 0 to Text stores the string "0".
        If TextFahrerGewicht.Text = "" OrElse CDbl(TextFahrerGewicht.Text) = 0 Then
            TextFahrerGewicht.Text = 0
            TextFahrerX1.Text = 0
        End If

        If TextBeschreibungGew1.Text = "" OrElse CDbl(TextBeschreibungGew1.Text) = 0 Then
            TextBeschreibungGew1.Text = 0
            TextBeschreibung1X1.Text = 0
        End If

        If TextBeschreibungGew2.Text = "" OrElse CDbl(TextBeschreibungGew2.Text) = 0 Then
            TextBeschreibungGew2.Text = 0
            TextBeschreibung2X1.Text = 0
        End If

        If TextBeschreibungGew3.Text = "" OrElse CDbl(TextBeschreibungGew3.Text) = 0 Then
            TextBeschreibungGew3.Text = 0
            TextBeschreibung3X1.Text = 0
        End If

    End Sub

    ''' <summary>
    ''' Runs the whole calculation in a fixed order. Inputs are validated before any CInt
    ''' conversion, and the optional weights are normalised before their CDbl tests. The settings
    ''' are read only after all loads are known, because the minimum front axle check needs the
    ''' total weight GGG.
    ''' </summary>
    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        ' Any error in this method or in the helpers it calls jumps to Fehler. That includes a
        ' non-numeric entry and an Integer overflow in a weight times distance product.
        On Error GoTo Fehler
        Dim ZulVA As Integer ' zulässige Vorderachslast in kg
        Dim ZulHA As Integer ' zulässige Hinterachslast in kg
        Dim ZulGG As Integer ' zulässiges Gesamtgewicht in kg
        Dim LeerVA As Integer ' Gewicht Fahrgestell leer an der Vorderachse
        Dim LeerHA As Integer ' Gewicht Fahrgestell leer an der Hinterachse
        Dim LeerGG As Integer ' Gesamtgewicht Fahrgestell leer

        Dim FahrerX1 As Integer ' Abstand X1 der Last vom Fahrerhaus zur Vorderachse in mm
        Dim Gew1X1 As Integer ' Abstand X1 von zusätzlichem Gewicht 1 (z.B. Ladung, Radhalter, etc...) zur Vorderachse in mm
        Dim Gew2X1 As Integer ' Abstand X1 von zusätzlichem Gewicht 2 (z.B. Ladung, Radhalter, etc...) zur Vorderachse in mm
        Dim Gew3X1 As Integer ' Abstand X1 von zusätzlichem Gewicht 3 (z.B. Ladung, Radhalter, etc...) zur Vorderachse in mm
        Dim PropVA, PropHA, PropGG, PropMindVA As Double 'Prozentzahl

        Dim SattellastGew As Integer
        Dim SattelLaenge As Integer
        Dim SattelWB As Integer
        Dim ChassisLeer As Integer

        Dim FontBold As System.Drawing.Font

        Dim Minimale_VA_Last As Integer
        Dim MindVA As Integer

        ' Removes the error icons of the previous run; only the checks further down set them
        ' again.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")

        ClearErgebnis()

        ' EsFehlenNochDaten shows its own message box, so the method just stops here without
        ' writing any result.
        If EsFehlenNochDaten() Then Exit Sub
        ' Plausibility runs second because it converts the permitted weights with CInt, which
        ' needs the fields to be filled.
        If Not AlleDatenPlausibel() Then Exit Sub

        Dim FahrzeugLaengeChassis_SV As Integer
        Dim FahrzeugLaengeChassis_SP As Integer

        ' CInt rounds decimal input to whole kg and mm, so all following arithmetic works on
        ' integers.
        ZulVA = CInt(TextZulVA.Text)
        ZulHA = CInt(TextZulHA.Text)
        ZulGG = CInt(TextZulGG.Text)
        LeerVA = CInt(TextLeerVA.Text)
        LeerHA = CInt(TextLeerHA.Text)
        LeerGG = CInt(TextLeerGG.Text)
        ' ChassisLeer holds the chassis empty weight for the GGG sum below. It is overwritten with
        ' LeerVA + LeerHA further down, so that sum must come first.
        ChassisLeer = LeerGG 'Leergewicht des Chassis

        SattellastGew = CInt(TextAufbauGew.Text)
        SattelLaenge = CInt(TextAufbauLaenge.Text)
        SattelWB = CInt(TextAufbauWB.Text)

        ' SV is the distance from the front axle to the fifth-wheel point and SP its distance to
        ' the rear axle, so SV + SP = SattelWB and SP equals SattelLaenge. Example: SattelWB 3600
        ' and SattelLaenge 600 give SV 3000 and SP 600.
        FahrzeugLaengeChassis_SV = SattelWB - SattelLaenge
        FahrzeugLaengeChassis_SP = SattelWB - FahrzeugLaengeChassis_SV

        ' Must run before the four weight blocks below, which call CDbl on these fields.
        Call ZusaetzlicheGewichteAbfragen()

        'Schriftart deklarieren
        If fontBoldBerechnung Is Nothing Then fontBoldBerechnung = New Font(Label66.Font, FontStyle.Bold)
        FontBold = fontBoldBerechnung


        Dim GesFahrer, GesGew1, GesGew2, GesGew3 As Integer
        Dim FahrerVA, FahrerHA As Integer
        Dim Gew1VA, Gew1HA As Integer
        Dim Gew2VA, Gew2HA As Integer
        Dim Gew3VA, Gew3HA As Integer

        Dim FahrerGew As Integer
        ' Each point load W at distance X1 behind the front axle is split by the lever rule: the
        ' front share is W·X2/WB with X2 = WB − X1, and the rear share is W·X1/WB. Example: 80 kg
        ' at X1 1000 mm with WB 3600 gives X2 2600, a front share of 57.8 → 58 kg and a rear share
        ' of 22.2 → 22 kg. Each share is rounded on its own, so the two need not add up exactly to
        ' W. An X1 beyond WB gives a negative front share.
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            FahrerGew = CInt(TextFahrerGewicht.Text)
            FahrerX1 = CInt(TextFahrerX1.Text)
            Dim FahrerX2 As Integer = SattelWB - FahrerX1
            FahrerVA = CInt((FahrerGew * FahrerX2) / SattelWB)
            FahrerHA = CInt((FahrerGew * FahrerX1) / SattelWB)
            Label83.Text = FahrerVA
            Label81.Text = FahrerHA
            Label113.Text = FahrerGew
            GesFahrer = FahrerGew
            Label127.Text = "(X1 = " & FahrerX1 & " mm"
            Label132.Text = "X2 = " & FahrerX2 & " mm)"
        Else
            ' An unused entry contributes nothing, and its result labels show "--- ".
            FahrerVA = 0
            FahrerHA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            GesFahrer = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        Dim Gewicht1 As Integer
        ' Same lever-rule split as the driver entry; the three further weights differ only in
        ' their fields and labels.
        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            Gewicht1 = CInt(TextBeschreibungGew1.Text)
            Gew1X1 = CInt(TextBeschreibung1X1.Text)
            Dim Gew1X2 As Integer = SattelWB - Gew1X1
            Gew1VA = CInt((Gewicht1 * Gew1X2) / SattelWB)
            Gew1HA = CInt((Gewicht1 * Gew1X1) / SattelWB)
            Label88.Text = Gew1VA
            Label86.Text = Gew1HA
            Label111.Text = Gewicht1
            GesGew1 = Gewicht1
            Label126.Text = "(X1 = " & Gew1X1 & " mm"
            Label131.Text = "X2 = " & Gew1X2 & " mm)"
        Else
            Gew1VA = 0
            Gew1HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            GesGew1 = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        Dim Gewicht2 As Integer
        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            Gewicht2 = CInt(TextBeschreibungGew2.Text)
            Gew2X1 = CInt(TextBeschreibung2X1.Text)
            Dim Gew2X2 As Integer = SattelWB - Gew2X1
            Gew2VA = CInt((Gewicht2 * Gew2X2) / SattelWB)
            Gew2HA = CInt((Gewicht2 * Gew2X1) / SattelWB)
            Label93.Text = Gew2VA
            Label91.Text = Gew2HA
            Label109.Text = Gewicht2
            GesGew2 = Gewicht2
            Label125.Text = "(X1 = " & Gew2X1 & " mm"
            Label130.Text = "X2 = " & Gew2X2 & " mm)"
        Else
            Gew2VA = 0
            Gew2HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            GesGew2 = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        Dim Gewicht3 As Integer
        If CDbl(TextBeschreibungGew3.Text) > 0 Then
            Gewicht3 = CInt(TextBeschreibungGew3.Text)
            Gew3X1 = CInt(TextBeschreibung3X1.Text)
            Dim Gew3X2 As Integer = SattelWB - Gew3X1
            Gew3VA = CInt((Gewicht3 * Gew3X2) / SattelWB)
            Gew3HA = CInt((Gewicht3 * Gew3X1) / SattelWB)
            Label98.Text = Gew3VA
            Label96.Text = Gew3HA
            Label77.Text = Gewicht3
            GesGew3 = Gewicht3
            Label124.Text = "(X1 = " & Gew3X1 & " mm"
            Label129.Text = "X2 = " & Gew3X2 & " mm)"
        Else
            Gew3VA = 0
            Gew3HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            GesGew3 = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        Dim SattelLeerVA As Integer
        Dim SattelLeerHA As Integer
        ' The fifth-wheel load goes to the front axle with the share SP/WB and to the rear axle
        ' with SV/WB, and the empty chassis axle weights are added. Example: 10000 kg with SP 600,
        ' SV 3000 and WB 3600 gives 1667 kg front and 8333 kg rear before LeerVA and LeerHA are
        ' added.
        SattelLeerVA = CInt(SattellastGew * FahrzeugLaengeChassis_SP / SattelWB + LeerVA)
        SattelLeerHA = CInt(SattellastGew * FahrzeugLaengeChassis_SV / SattelWB + LeerHA)

        Dim VAG, HAG As Integer
        Dim GGG As Integer

        LabelVA.Font = FontBold
        LabelHA.Font = FontBold
        LabelGG.Font = FontBold

        ' The axle totals add the rounded shares of every load, while GGG adds the unsplit
        ' weights. VAG + HAG can therefore differ from GGG, through rounding and because GGG uses
        ' the entered LeerGG rather than LeerVA + LeerHA.
        VAG = SattelLeerVA + FahrerVA + Gew1VA + Gew2VA + Gew3VA
        HAG = SattelLeerHA + FahrerHA + Gew1HA + Gew2HA + Gew3HA
        ' ChassisLeer = Leergewicht des Chassis
        GGG = ChassisLeer + GesFahrer + GesGew1 + GesGew2 + GesGew3 + SattellastGew

        LabelVA.Text = VAG
        LabelHA.Text = HAG
        LabelGG.Text = GGG

        Dim ReserveVA As Integer
        Dim ReserveHA As Integer
        Dim ReserveGG As Integer

        ' A positive reserve is remaining capacity and a negative one is an overload. Example:
        ' ZulVA 7100 with VAG 7300 gives −200.
        ReserveVA = ZulVA - VAG
        ReserveHA = ZulHA - HAG
        ReserveGG = ZulGG - GGG

        ' These labels show only the magnitude; the text and colour set below tell whether it is a
        ' reserve or an excess.
        Label57.Text = Abs(ReserveVA)
        Label58.Text = Abs(ReserveHA)
        Label64.Text = Abs(ReserveGG)

        ' A reserve of exactly zero counts as reserve and is shown in black.
        If ReserveGG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf ReserveGG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf ReserveGG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        If ReserveVA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf ReserveVA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf ReserveVA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If


        If ReserveHA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf ReserveHA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf ReserveHA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If


        ' Utilisation of each permitted value in percent, rounded to one decimal. Example: VAG
        ' 5800 of ZulVA 7100 gives 81.69, shown as 81.7. These percentages, not the kg reserves,
        ' are compared with the settings limits below. EsFehlenNochDaten has already rejected
        ' empty or zero entries for the permitted values.
        PropVA = Round((VAG * 100) / ZulVA, 1)
        PropHA = Round((HAG * 100) / ZulHA, 1)
        PropGG = Round((GGG * 100) / ZulGG, 1)


        LabelProzVA.Font = FontBold
        LabelProzHA.Font = FontBold
        Label119.Font = FontBold

        LabelProzVA.Text = PropVA
        LabelProzHA.Text = PropHA
        Label119.Text = PropGG

        Label78.Text = LeerVA
        Label74.Text = LeerHA
        ' From here on ChassisLeer is only used for the display. Its value can differ from the
        ' entered LeerGG.
        ChassisLeer = LeerVA + LeerHA

        Label115.Text = ChassisLeer

        Dim SattellastZur_VA, SattellastZur_HA As Integer
        ' Same split as the fifth-wheel part of SattelLeerVA and SattelLeerHA, shown on its own.
        ' Because each part is rounded separately, the sum in Label73 can differ from
        ' SattellastGew by one.
        SattellastZur_VA = CInt(SattellastGew * FahrzeugLaengeChassis_SP / SattelWB)
        SattellastZur_HA = CInt(SattellastGew * FahrzeugLaengeChassis_SV / SattelWB)
        Label103.Text = SattellastZur_VA
        Label101.Text = SattellastZur_HA
        Label73.Text = SattellastZur_VA + SattellastZur_HA

        ' An empty description falls back to a default caption; otherwise the entered text gets a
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

        'Minimale VA-Last ermitteln
        Dim Einstellungen_Settings As cls_PropertyBag(Of String, String)
        Einstellungen_Settings = New cls_PropertyBag(Of String, String)
        ' settings.dat is looked up in the application base directory. If it is missing,
        ' EinstellungenDialog first writes a default file there, so that ReadContentsFromFile has
        ' a file to read.
        Dim Einstellungen_Str As String = System.AppDomain.CurrentDomain.BaseDirectory
        Einstellungen_Str &= "settings.dat"
        If File.Exists(Einstellungen_Str) = False Then
            Dim DI As New EinstellungenDialog
            DI.ErzeugeStandardEinstellungsFile(Einstellungen_Str)
            DI.Dispose()
        End If
        Einstellungen_Settings.ReadContentsFromFile(Einstellungen_Str)

        ' As the inline comment says, a Check_* flag that is not True means the check is active.
        ' With the flag True the check is skipped and the reserve labels are set to black. VA_2A
        ' is compared with PropVA, so it is a percentage of ZulVA and not a kg value.
        If CBool(Einstellungen_Settings.GetValue("Boolean", "Check_VA_2A")) <> True Then 'Check ob nicht ausgewählt !
            If PropVA > CDbl(Einstellungen_Settings.GetValue("Integer", "VA_2A")) Then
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


        ' The minimum front axle load is Mind_VA_2A percent of the total weight GGG. Example: 25 %
        ' of GGG 18000 gives 4500 kg. Label69 shows this lower bound only while it stays below
        ' ZulVA.
        If CBool(Einstellungen_Settings.GetValue("Boolean", "Check_Mind_VA_2A")) <> True Then 'Check ob nicht ausgewählt !
            MindVA = CInt(Einstellungen_Settings.GetValue("Integer", "Mind_VA_2A"))
            Minimale_VA_Last = CInt(MindVA * GGG / 100)

            If Minimale_VA_Last < ZulVA Then
                Label69.Text = "(mind. " & Minimale_VA_Last & " kg | max. " & ZulVA & " kg)"
            Else
                Label69.Text = "(max. " & ZulVA & " kg)"
            End If
            ' Actual front axle share of the total weight. Example: VAG 4000 of GGG 18000 gives
            ' 22.2 %, which is below 25 %, so the minimum-load branch is entered.
            PropMindVA = Round((VAG * 100) / GGG, 1)
            If PropMindVA < CDbl(Einstellungen_Settings.GetValue("Integer", "Mind_VA_2A")) Then
                ' The minimum-load error appears only while PropVA is below the VA_2A limit. Its
                ' text is appended to Label35, after the reserve caption set above.
                If PropVA < CDbl(Einstellungen_Settings.GetValue("Integer", "VA_2A")) Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & PropMindVA & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & Einstellungen_Settings.GetValue("Integer", "Mind_VA_2A") & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    Label35.Text &= ", Mindest-VA-Last (" & Einstellungen_Settings.GetValue("Integer", "Mind_VA_2A") & "% vom GG) nicht erreicht!"
                Else
                    ' When PropVA is at or above VA_2A, the reserve labels return to black only if
                    ' the kg reserve is not negative.
                    Label69.ForeColor = Color.Black
                    If ReserveVA >= 0 Then
                        Label57.ForeColor = Color.Black
                        Label35.ForeColor = Color.Black
                    End If
                End If
            End If
        Else
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & ZulVA & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If


        If CBool(Einstellungen_Settings.GetValue("Boolean", "Check_HA_2A")) <> True Then  'Check ob nicht ausgewählt !
            ' PropHA is flagged when it is above HA_2A or negative. The message is chosen by
            ' comparing with the separate setting Achslasten_2A, so "zu groß" or "zu niedrig"
            ' follows that value rather than HA_2A.
            If PropHA > CDbl(Einstellungen_Settings.GetValue("Integer", "HA_2A")) OrElse PropHA < 0 Then
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If PropHA > CDbl(Einstellungen_Settings.GetValue("Integer", "Achslasten_2A")) Then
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


        ' Same pattern as the axle checks, using GG_2A as a percentage of ZulGG.
        If CBool(Einstellungen_Settings.GetValue("Boolean", "Check_GG_2A")) <> True Then 'Check ob nicht ausgewählt !
            If PropGG > CDbl(Einstellungen_Settings.GetValue("Integer", "GG_2A")) Then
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

        'Zulässige Gewichte anzeigen
        Label68.Text = "(max. " & ZulHA & " kg)"
        Label117.Text = "(max. " & ZulGG & " kg)"

        ' In the drawing labels, the entered SattelLaenge appears as "SV", while X1 and X2 show
        ' the computed SV and SP distances.
        LabelZeichnungLaenge.Text = "SV = " & SattelLaenge
        LabelZeichnungWB.Text = "WB = " & SattelWB
        LabelZeichnungX1.Text = "X1 = " & FahrzeugLaengeChassis_SV
        LabelZeichnungX2.Text = "X2=" & FahrzeugLaengeChassis_SP

        Label118.Text = "(X1 = " & FahrzeugLaengeChassis_SV & " mm"
        Label128.Text = "X2 = " & FahrzeugLaengeChassis_SP & " mm)"

        ' Reached only when every step above has finished without a runtime error.
        TextCheckedBerechnung.Text = "TRUE"

        ' A button click made with the mouse passes MouseEventArgs, whose ToString returns the
        ' type name. Only then is CheckBoxSpeichern ticked; an activation that passes plain
        ' EventArgs, such as PerformClick, leaves it unchanged.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If

        ' Keeps the successful path from running into the error handler below.
        Exit Sub
' Clears any results written before the failure and tells the user the data are invalid.
Fehler:
        ClearErgebnis()
        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
    End Sub


    ''' <summary>
    ''' Returns True when a required field is empty or zero, after showing one message box that
    ''' lists every missing value. Each failing field takes focus in turn, so focus ends on the last
    ''' missing field in check order. Sattellast and Sattelvormaß are only checked for empty text,
    ''' so 0 is accepted there. Non-numeric text makes CDbl raise an error instead of being listed.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        Dim Ausgabe As Boolean = False
        Dim ErrMsg As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            Ausgabe = True
            ErrMsg &= "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            Ausgabe = True
            ErrMsg &= "zul. Achslast Hinterachse" & vbCr
            TextZulHA.Focus()
        End If

        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            Ausgabe = True
            ErrMsg &= "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            Ausgabe = True
            ErrMsg &= "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            Ausgabe = True
            ErrMsg &= "Fahrgestell leer Hinterachse" & vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            Ausgabe = True
            ErrMsg &= "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            Ausgabe = True
            ErrMsg &= "WB - Radstand" & vbCr
            TextAufbauWB.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            Ausgabe = True
            ErrMsg &= "Sattellast" & vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" Then
            Ausgabe = True
            ErrMsg &= "Sattelvormaß" & vbCr
            TextAufbauLaenge.Focus()
        End If

        If Ausgabe Then
            MessageBox.Show(ErrMsg, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return Ausgabe
    End Function
    ''' <summary>
    ''' Checks that the permitted total weight does not exceed the sum of the permitted axle loads.
    ''' Example: ZulVA 7100 and ZulHA 11500 allow at most 18600 kg, so a ZulGG of 19000 shows a
    ''' message, focuses TextZulGG and returns False. Must run after EsFehlenNochDaten, because CInt
    ''' raises an error on empty text.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim Ausgabe As Boolean = True
        Dim ErrMsgZ As String = ""

        Dim ZulVA As Integer = CInt(TextZulVA.Text)
        Dim ZulHA As Integer = CInt(TextZulHA.Text)
        Dim ZulGG As Integer = CInt(TextZulGG.Text)

        Dim ZulGGmax As Integer = ZulVA + ZulHA

        If ZulGG > ZulVA + ZulHA Then
            Ausgabe = False
            ErrMsgZ = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & "der Vorder- und Hinterachse zusammen (max. " & ZulGGmax & " kg)"
            MessageBox.Show(ErrMsgZ, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return Ausgabe
    End Function
End Class
