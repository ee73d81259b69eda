' Runs the axle-load calculation for a three-axle chassis that carries a semitrailer load and a
' front crane, using the values typed into this control. The click handler first clears old
' results and error icons. It then lets EsFehlenNochDaten reject empty or zero fields and
' AlleDatenPlausibel reject a permitted gross weight above the sum of the axle limits, and
' converts the inputs only when both pass. Each load is split over the front axle and the rear
' axle group by the lever rule against the theoretical wheelbase, then added to the empty chassis
' values. The totals are compared with the permitted limits and with percentage limits read from
' settings.dat. Any conversion or arithmetic error, here or in the two helpers, jumps to one
' handler that clears the results again.
Partial Public Class Control_3Achs_Sattel_Front
    Inherits UserControl

    Private Sub ButtonStartCalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click
        ' Unstructured handling also catches exceptions thrown inside the called helpers, so a
        ' non-numeric entry that makes CDbl fail in EsFehlenNochDaten also ends in
        ' Fehlerbehandlung.
        On Error GoTo Fehlerbehandlung
        ' Setting an empty string removes the icons left by the previous run. They are set again
        ' below only when a percentage limit fails.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")

        ClearErgebnis()

        ' Both helpers show their own message box, so the handler just stops. Validation runs
        ' before the CInt calls below, so empty fields produce a list of missing values instead of
        ' the generic error.
        If EsFehlenNochDaten() = True Then
            Exit Sub
        Else
            If AlleDatenPlausibel() = False Then
                Exit Sub
            End If
        End If

        Dim ZulVA As Integer = CInt(TextZulVA.Text)
        Dim ZulHA As Integer = CInt(TextZulHA.Text)
        Dim ZulHA2 As Integer = CInt(TextZulHA2.Text)
        ' The two rear axles are judged as one group: DeltaHA and HA_Prozent use this sum, e.g.
        ' 9000 + 9000 = 18000.
        Dim ZulHAges As Integer = ZulHA + ZulHA2
        Dim ZulGG As Integer = CInt(TextZulGG.Text)

        Dim LeerVA, LeerHA, LeerGG As Integer
        LeerVA = CInt(TextLeerVA.Text)
        LeerHA = CInt(TextLeerHA.Text)
        LeerGG = CInt(TextLeerGG.Text)

        Dim AufbauGew As Integer = CInt(TextAufbauGew.Text)
        Dim AufbauLaenge As Integer = CInt(TextAufbauLaenge.Text)

        Dim TheoRadstand As Integer = CInt(TextTheoRadstand.Text)
        Dim Kran_Y As Integer = CInt(TextKran_Y.Text)
        Dim AufbauWB_1, AufbauWB_2 As Integer

        AufbauWB_1 = CInt(TextAufbauWB.Text)
        AufbauWB_2 = CInt(TextAufbauWB2.Text)

        Dim X1_Sattellast, X2_Sattellast As Integer
        Dim Kran_Z As Integer = CInt(TextAufbauZ.Text)
        ' Example: WB1 3600, WB2 1350 and SV 700 give X1 = 4250; with WBT 4275, X2 = 25. X1 and X2
        ' always add up to the theoretical wheelbase.
        X1_Sattellast = AufbauWB_1 + AufbauWB_2 - AufbauLaenge
        X2_Sattellast = TheoRadstand - (X1_Sattellast)

        ZusaetzlicheGewichteAbfragen()

        'Fette Schriftart deklarieren
        Static BoldFont As New Font(Label66.Font, FontStyle.Bold)

        Dim gGewicht_Fahrer As Integer
        Dim gGewicht_Zusatz1 As Integer
        Dim gGewicht_Zusatz2 As Integer
        Dim gGewicht_Kran As Integer
        Dim SattellastGew_Fahrer_VA, SattellastGew_Fahrer_HA As Integer
        Dim SattellastGew_Zusatz1_VA, SattellastGew_Zusatz1_HA As Integer
        Dim SattellastGew_Zusatz2_VA, SattellastGew_Zusatz2_HA As Integer
        Dim SattellastGew_Kran_VA, SattellastGew_Kran_HA As Integer
        'Berechnung des Einflusses des Fahrers und des Kranes auf die Aufsattellast
        If CDbl(TextFahrerGewicht.Text) > 0 Then
            gGewicht_Fahrer = CInt(TextFahrerGewicht.Text)
            Dim FahrerX1 As Integer = CInt(TextFahrerX1.Text)
            Dim FahrerX2 As Integer = TheoRadstand - FahrerX1
            ' Lever rule: the front share uses the opposite lever X2. Example: 150 kg at X1 = 500
            ' with WBT 4000 gives X2 = 3500, front 150·3500/4000 = 131.25 → 131, rear 18.75 → 19.
            SattellastGew_Fahrer_VA = CInt(gGewicht_Fahrer * FahrerX2 / TheoRadstand)
            SattellastGew_Fahrer_HA = CInt(gGewicht_Fahrer * FahrerX1 / TheoRadstand)
            Label83.Text = SattellastGew_Fahrer_VA
            Label81.Text = SattellastGew_Fahrer_HA
            Label113.Text = gGewicht_Fahrer
            Label127.Text = "(X1 = " & FahrerX1 & " mm"
            Label132.Text = "X2 = " & FahrerX2 & " mm)"
        Else
            SattellastGew_Fahrer_VA = 0
            SattellastGew_Fahrer_HA = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            gGewicht_Fahrer = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        If CDbl(TextBeschreibungGew1.Text) > 0 Then
            gGewicht_Zusatz1 = CInt(TextBeschreibungGew1.Text)
            ' The position is read only when a weight is given, so an empty position field is
            ' accepted while the weight is zero.
            Dim Zusatz1X1 As Integer = CInt(TextBeschreibung1X1.Text)
            Dim Zusatz1X2 As Integer = TheoRadstand - Zusatz1X1
            SattellastGew_Zusatz1_VA = CInt(gGewicht_Zusatz1 * Zusatz1X2 / TheoRadstand)
            SattellastGew_Zusatz1_HA = CInt(gGewicht_Zusatz1 * Zusatz1X1 / TheoRadstand)
            Label88.Text = SattellastGew_Zusatz1_VA
            Label86.Text = SattellastGew_Zusatz1_HA
            Label111.Text = gGewicht_Zusatz1
            Label126.Text = "(X1 = " & Zusatz1X1 & " mm"
            Label131.Text = "X2 = " & Zusatz1X2 & " mm)"
        Else
            SattellastGew_Zusatz1_VA = 0
            SattellastGew_Zusatz1_HA = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            gGewicht_Zusatz1 = 0

            Label126.Text = ""
            Label131.Text = ""
        End If

        If CDbl(TextBeschreibungGew2.Text) > 0 Then
            gGewicht_Zusatz2 = CInt(TextBeschreibungGew2.Text)
            Dim Zusatz2X1 As Integer = CInt(TextBeschreibung2X1.Text)
            Dim Zusatz2X2 As Integer = TheoRadstand - Zusatz2X1

            SattellastGew_Zusatz2_VA = CInt(gGewicht_Zusatz2 * Zusatz2X2 / TheoRadstand)
            SattellastGew_Zusatz2_HA = CInt(gGewicht_Zusatz2 * Zusatz2X1 / TheoRadstand)
            Label93.Text = SattellastGew_Zusatz2_VA
            Label91.Text = SattellastGew_Zusatz2_HA
            Label109.Text = gGewicht_Zusatz2
            Label125.Text = "(X1 = " & Zusatz2X1 & " mm"
            Label130.Text = "X2 = " & Zusatz2X2 & " mm)"
        Else
            SattellastGew_Zusatz2_VA = 0
            SattellastGew_Zusatz2_HA = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            gGewicht_Zusatz2 = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        If CDbl(TextKranGewicht.Text) > 0 Then
            gGewicht_Kran = CInt(TextKranGewicht.Text)
            ' The crane's lever is Z + Y − A. Example: Z 1000, Y 900, A 450 give KranX1 = 1450. A
            ' is read as Double, so a fractional value is rounded by CInt here.
            Dim KranX1 As Integer = CInt((Kran_Z + Kran_Y) - CDbl(TextKran_A.Text))
            Dim KranX2 As Integer = TheoRadstand - KranX1
            SattellastGew_Kran_VA = CInt(gGewicht_Kran * KranX2 / TheoRadstand)
            SattellastGew_Kran_HA = CInt(gGewicht_Kran * KranX1 / TheoRadstand)
            Label98.Text = SattellastGew_Kran_VA
            Label96.Text = SattellastGew_Kran_HA
            Label77.Text = gGewicht_Kran
            Label124.Text = "(X1 = " & KranX1 & " mm"
            Label129.Text = "X2 = " & KranX2 & " mm)"
        Else
            SattellastGew_Kran_VA = 0
            SattellastGew_Kran_HA = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            gGewicht_Kran = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        ' Semitrailer load split with the same lever rule and added to the entered empty axle
        ' loads. Example: 10000 kg, X2 25, X1 4250, WBT 4275 give 58 kg front and 9942 kg rear. A
        ' zero WBT makes the quotient non-finite, and CInt then raises into the handler.
        Dim Leer_VA_Berechnet As Integer = CInt((AufbauGew * X2_Sattellast / TheoRadstand) + LeerVA)
        Dim Leer_HA_Berechnet As Integer = CInt((AufbauGew * X1_Sattellast / TheoRadstand) + LeerHA)
        LabelVA.Font = BoldFont
        LabelHA.Font = BoldFont
        LabelGG.Font = BoldFont

        ' Each share is rounded separately, so VA + HA can differ by a kilogram from GG, which
        ' sums the unsplit weights.
        Dim VA As Integer = Leer_VA_Berechnet + SattellastGew_Fahrer_VA + SattellastGew_Zusatz1_VA + SattellastGew_Zusatz2_VA + SattellastGew_Kran_VA
        Dim HA As Integer = Leer_HA_Berechnet + SattellastGew_Fahrer_HA + SattellastGew_Zusatz1_HA + SattellastGew_Zusatz2_HA + SattellastGew_Kran_HA
        Dim GG As Integer = LeerGG + gGewicht_Fahrer + gGewicht_Zusatz1 + gGewicht_Zusatz2 + gGewicht_Kran + AufbauGew
        LabelVA.Text = VA
        LabelHA.Text = HA
        LabelGG.Text = GG

        ' A positive delta is remaining capacity and a negative delta is an excess. The labels
        ' below show only the magnitude, and the sign is carried by colour and suffix text.
        Dim DeltaVA As Integer = ZulVA - VA
        Dim DeltaHA As Integer = ZulHAges - HA
        Dim DeltaGG As Integer = ZulGG - GG

        Label57.Text = Math.Abs(DeltaVA)
        Label58.Text = Math.Abs(DeltaHA)
        Label64.Text = Math.Abs(DeltaGG)

        If DeltaGG > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf DeltaGG < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf DeltaGG = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        If DeltaVA > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf DeltaVA < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf DeltaVA = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        If DeltaHA > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf DeltaHA < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf DeltaHA = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If

        ' One decimal place, e.g. VA 7200 against ZulVA 7500 gives 96.0. ZulVA and ZulGG were
        ' rejected earlier when zero.
        Dim VA_Prozent As Double = Math.Round(VA * 100 / ZulVA, 1)
        Dim HA_Prozent As Double = Math.Round(HA * 100 / ZulHAges, 1)
        Dim GG_Prozent As Double = Math.Round(GG * 100 / ZulGG, 1)

        LabelProzVA.Font = BoldFont
        LabelProzHA.Font = BoldFont
        Label119.Font = BoldFont

        LabelProzVA.Text = VA_Prozent
        LabelProzHA.Text = HA_Prozent
        Label119.Text = GG_Prozent

        Label78.Text = LeerVA
        Label74.Text = LeerHA
        ' LeerGG is overwritten with the sum of the two entered empty axle loads for display only.
        ' GG above already used the entered empty gross weight.
        LeerGG = LeerVA + LeerHA
        Label115.Text = LeerGG

        ' The same semitrailer shares as in Leer_VA_Berechnet and Leer_HA_Berechnet, shown on
        ' their own. Their sum can differ from AufbauGew by rounding.
        Dim AufbauGew_VA As Integer = CInt(AufbauGew * X2_Sattellast / TheoRadstand)
        Dim AufbauGew_HA As Integer = CInt(AufbauGew * X1_Sattellast / TheoRadstand)
        Label103.Text = AufbauGew_VA
        Label101.Text = AufbauGew_HA
        Label73.Text = AufbauGew_VA + AufbauGew_HA

        ' An empty description falls back to a fixed caption. Otherwise the user's text gets a
        ' colon appended.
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

        If TextKran.Text = "" Then
            Label100.Text = "Frontkran:"
        Else
            Label100.Text = TextKran.Text & ":"
        End If

        ' Settings are reloaded on every calculation. When the file is missing next to the
        ' executable, a default file is written first, so ReadContentsFromFile always has a file
        ' to read.
        Dim Einstellungen As cls_PropertyBag(Of String, String) = New cls_PropertyBag(Of String, String)

        Dim strPathFromExe As String = System.AppDomain.CurrentDomain.BaseDirectory
        strPathFromExe += "settings.dat"
        If IO.File.Exists(strPathFromExe) = False Then
            Dim Erstellen As New EinstellungenDialog
            Erstellen.ErzeugeStandardEinstellungsFile(strPathFromExe)
            Erstellen.Dispose()
        End If
        Einstellungen.ReadContentsFromFile(strPathFromExe)

        Dim MIndVA3A, MindAchslast3A As Integer
        Dim Prozent_MindVA3A As Double

        ' The percentage test runs only when the Check flag compares equal to False. When the test
        ' passes or is skipped, the reserve label colours are reset to black. The red set by the
        ' delta block therefore survives only when the percentage limit is exceeded, while its
        ' "Überschreitung" text stays either way.
        If Einstellungen.GetValue("Boolean", "Check_VA_3A") = False Then
            If VA_Prozent > Einstellungen.GetValue("Integer", "VA_3A") Then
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

        ' Mind_VA_3A is a percentage of the calculated gross weight. Example: 25 % of GG 26000
        ' gives 6500 kg, which is shown as a lower bound only when it is below ZulVA.
        If Einstellungen.GetValue("Boolean", "Check_Mind_VA_3A") = False Then
            MIndVA3A = Einstellungen.GetValue("Integer", "Mind_VA_3A")
            MindAchslast3A = CInt(MIndVA3A * GG / 100)
            If MindAchslast3A < ZulVA Then
                Label69.Text = "(mind. " & MindAchslast3A & " kg | max. " & ZulVA & " kg)"
            Else
                Label69.Text = "(max. " & ZulVA & " kg)"
            End If

            ' Actual front-axle share of the gross weight, e.g. VA 6000 of GG 26000 gives 23.1 %.
            Prozent_MindVA3A = Math.Round(VA * 100 / GG, 1)

            If Prozent_MindVA3A < CDbl(Einstellungen.GetValue("Integer", "Mind_VA_3A")) Then
                ' The minimum is flagged only when the front axle is not also over its maximum
                ' percentage, so one axle never carries both warnings. The message is appended to
                ' the reserve text already set.
                If VA_Prozent < CDbl(Einstellungen.GetValue("Integer", "VA_3A")) Then
                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & Prozent_MindVA3A & "%)" & Chr(13) & _
                                           "Mindest-Vorderachslast muss mind. " & Einstellungen.GetValue("Integer", "Mind_VA_3A") & _
                                           "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red
                    Label35.ForeColor = Color.Red
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & Einstellungen.GetValue("Integer", "Mind_VA_3A") & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Color.Black
                End If
            End If
        Else
            ' With the minimum check switched off, only the maximum is shown and the colours are
            ' reset.
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & ZulVA & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        If Einstellungen.GetValue("Boolean", "Check_HA_3A") = False Then
            ' Flags the rear axles both when over the HA_3A percentage and when the percentage is
            ' negative. The message chosen inside compares against Achslasten_3A.
            If HA_Prozent > CDbl(Einstellungen.GetValue("Integer", "HA_3A")) OrElse HA_Prozent < 0 Then
                LabelHA.ForeColor = Color.Red
                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)

                If HA_Prozent > CDbl(Einstellungen.GetValue("Integer", "Achslasten_3A")) Then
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


        If Einstellungen.GetValue("Boolean", "Check_GG_3A") = False Then
            If GG_Prozent > CDbl(Einstellungen.GetValue("Integer", "GG_3A")) Then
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

        ' These maxima are written last, after the settings checks, so they appear whatever those
        ' checks decide.
        Label68.Text = "(max. " & ZulHAges & " kg)"
        Label117.Text = "(max. " & ZulGG & " kg)"

        ' Caption texts for the drawing. WB values are copied as typed, while the derived values
        ' X1 and X2 come from the calculation.
        LabelZeichnungLaenge.Text = "SV = " & AufbauLaenge
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungY.Text = "Y = " & Kran_Y
        LabelZeichnungA.Text = "A = " & TextKran_A.Text
        LabelZeichnungX1.Text = "X1 = " & X1_Sattellast
        LabelZeichnungX2.Text = "X2 = " & X2_Sattellast
        LabelZeichnungZ.Text = "Z = " & Kran_Z
        Label118.Text = "(X1 = " & X1_Sattellast & " mm"
        Label128.Text = "X2 = " & X2_Sattellast & " mm)"

        ' Records as text whether the last calculation finished. The handler below sets FALSE.
        TextCheckedBerechnung.Text = "TRUE"

        ' A real mouse click passes MouseEventArgs, while PerformClick or a keyboard press passes
        ' plain EventArgs. Only a mouse click ticks the save checkbox.
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If

        ' Leaves before the label so that a successful run does not fall into the error handling.
        Exit Sub

Fehlerbehandlung:
        ' Clears partial results that may already have been written before the failing line.
        ClearErgebnis()

        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0" & " - " & "ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"

    End Sub

    ''' <summary>
    ''' Returns True when at least one required field is missing, after showing all missing fields
    ''' in one message. Each failing field takes focus in turn, so the last one in check order keeps
    ''' it.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        Dim Fehlermeldung As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr
        Dim Fehler As Boolean = False
        ' OrElse skips CDbl on empty text. Non-numeric text still makes CDbl fail, and the
        ' caller's handler reports it.
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "zul. Achslast 1. Hinterachse" & vbCr
            TextZulHA.Focus()
        End If

        ' Only emptiness is checked here, so zero is accepted for the second rear axle, the
        ' theoretical wheelbase and the crane and semitrailer fields.
        If TextZulHA2.Text = "" Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "zul. Achslast 2. Hinterachse" & vbCr
            TextZulHA2.Focus()
        End If

        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If

        If TextAufbauWB2.Text = "" OrElse CDbl(TextAufbauWB2.Text) = 0 Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If

        If TextTheoRadstand.Text = "" Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If

        If TextKranGewicht.Text = "" Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If

        If TextAufbauZ.Text = "" Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "Z - Mitte VA bis Kranbeginn" & vbCr
            TextAufbauZ.Focus()
        End If

        If TextKran_A.Text = "" Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "A - Schwerpunkt des Krans" & vbCr
            TextKran_A.Focus()
        End If

        If TextKran_Y.Text = "" Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "Y - Breite des Krans" & vbCr
            TextKran_Y.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "Sattellast" & vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" Then
            Fehler = True
            Fehlermeldung = Fehlermeldung & "Sattelvormaß" & vbCr
            TextAufbauLaenge.Focus()
        End If

        ' The message box is shown once, after every field has been checked.
        If Fehler Then
            MessageBox.Show(Fehlermeldung, "AXLE-LOAD 2.0" & " - " & "fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
        Return Fehler

    End Function

    ''' <summary>
    ''' Returns False, after showing a message and focusing the gross-weight field, when the
    ''' permitted gross weight exceeds the sum of the three permitted axle loads. The caller has
    ''' already ensured that the fields are not empty.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim Okay As Boolean = True
        Dim TextNachricht As String = ""

        Dim zulVA As Integer = CInt(TextZulVA.Text) 'Zulässige Achslast Vorderachse
        Dim zulHA_1 As Integer = CInt(TextZulHA.Text) 'Zulässige Achslast 1. Hinterachse
        Dim zulHA_2 As Integer = CInt(TextZulHA2.Text) 'Zulässige Achslast 2. Hinterachse
        Dim zulGGges As Integer = CInt(TextZulGG.Text) 'Zulässiges Gesamtgewicht
        Dim GG As Integer = zulVA + zulHA_1 + zulHA_2 'Berechnetes Gesamtgewicht

        ' Example: axle limits 7500 + 9000 + 9000 = 25500, so a permitted gross weight of 26000 is
        ' rejected and 25500 itself is accepted.
        If zulGGges > (zulVA + zulHA_1 + zulHA_2) Then
            Okay = False
            TextNachricht = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & "der Vorder- und Hinterachse zusammen (max. " & GG & " kg)"
            MessageBox.Show(TextNachricht, "AXLE-LOAD 2.0" & " - " & "Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If


        Return Okay
    End Function

End Class
