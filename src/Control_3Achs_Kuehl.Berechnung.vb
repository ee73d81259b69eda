' Computes the front-axle, combined rear-axle and gross weights of a three-axle chassis with a
' refrigerated body, then shows them with reserves, percentages of the permitted loads and limit
' warnings. The click handler first runs EsFehlenNochDaten and AlleDatenPlausibel. It then reads
' the text boxes, splits every load between the front axle and the theoretical rear axle by lever
' arms over WBT, and fills the result labels and drawing captions. Limit checks use percentages
' read from settings.dat through cls_PropertyBag, and that file is created first when it is
' absent. A runtime error in the handler, or one thrown out of the helpers it calls, ends at
' falscheZahl, which clears the results and marks the calculation as failed.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Control_3Achs_Kuehl
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Every weight is split by the lever rule: a load W whose centre lies X1 mm behind the front
    ''' axle puts W*X2/WBT on the front axle and W*X1/WBT on the rear axles, with X2 = WBT - X1. The
    ''' divisions produce Double values that are rounded to Integer on assignment because Option
    ''' Strict is Off.
    ''' </summary>
    Private Sub ButtonStartCalc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonStartCalc.Click

        ' A non-numeric entry makes CInt or CDbl throw. This handler catches such errors from the
        ' whole method, including those thrown inside EsFehlenNochDaten, so a bad field leads to
        ' cleared results rather than half-filled ones.
        On Error GoTo falscheZahl

        Dim pb As cls_PropertyBag(Of String, String)
        Dim pbfile As String
        Dim Dialog As EinstellungenDialog

        ' Signed differences of permitted minus actual load; positive means reserve, negative
        ' means overrun.
        Dim ZulLadungVAErr As Integer
        Dim ZulLadungHAErr As Integer
        Dim ZulLadungGGErr As Integer
        Dim ProzUeberhang As Integer
        Dim ProzVA As Double
        Dim ProzHA As Double
        Dim ProzGG As Double

        Dim LeergewichtVA As Integer
        Dim LeergewichtHA As Integer
        Dim LeergewichtGesamt As Integer

        'Error Provider leer machen
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ' Results are cleared before validation so that an aborted run does not show figures from
        ' the previous calculation.
        ClearErgebnis()

        'fehlen noch Daten
        If EsFehlenNochDaten() Then Exit Sub

        'sind alle Daten innerhalb ihres Wertebereichs
        If Not AlleDatenPlausibel() Then Exit Sub

        ' Startet das Berechnen

        Dim GG_Gesamt As Integer
        Dim ZulLadungVA As Integer
        Dim ZulLadungGG As Integer
        Dim HA_ZulGesamt As Integer
        Dim X1 As Integer
        Dim X2 As Integer
        Dim Z As Integer

        'HA gesamt = HA1 + HA2
        HA_ZulGesamt = CInt(TextZulHA.Text) + CInt(TextZulHA2.Text)

        'Vorgabewerte lesen
        ZulLadungVA = CInt(TextZulVA.Text)
        ZulLadungGG = CInt(TextZulGG.Text)

        LeergewichtVA = CInt(TextLeerVA.Text)
        LeergewichtHA = CInt(TextLeerHA.Text)
        LeergewichtGesamt = CInt(TextLeerGG.Text)

        Dim AufbauGewicht As Integer
        Dim AL As Integer
        AufbauGewicht = CInt(TextAufbauGew.Text)

        AL = CInt(TextAufbauLaenge.Text)

        Dim WBT As Integer
        WBT = CInt(TextTheoRadstand.Text)

        If AL = 0 Then
            TextAufbauZ.Text = CStr(0)
            X2 = 0
            X1 = 0
            Z = 0
        Else
            Z = CInt(TextAufbauZ.Text)
            ' X1 is the distance from the front axle to the middle of the body (Z + AL/2), and X2
            ' is the remainder up to WBT; e.g. WBT 4000, AL 5000 and Z 500 give X1 = 3000 and X2 =
            ' 1000.
            X2 = WBT - ((AL / 2) + Z)
            X1 = WBT - X2
        End If

        ZusaetzlicheGewichteAbfragen()

        ' Static keeps one bold font per control instance, created on the first click and reused
        ' afterwards.
        Static BoldFont As Font

        If BoldFont Is Nothing Then BoldFont = New Font(Label66.Font, Drawing.FontStyle.Bold)

        Dim LadungFahrer As Integer
        Dim LadungSonst1 As Integer
        Dim LadungSonst2 As Integer
        Dim LadungKuehl As Integer
        Dim Fahrer_X1 As Integer
        Dim Fahrer_X2 As Integer
        Dim Sonst1_X1 As Integer
        Dim Sonst1_X2 As Integer
        Dim Sonst2_X1 As Integer
        Dim Sonst2_X2 As Integer
        Dim Kuehl_X1 As Integer
        Dim Kuehl_X2 As Integer
        Dim VA_Fahrer As Integer
        Dim VA_Sonst1 As Integer
        Dim VA_Sonst2 As Integer
        Dim VA_Kuehl As Integer
        Dim VA_Nutzlast As Integer
        Dim VA_Gesamt As Integer
        Dim HA_Fahrer As Integer
        Dim HA_Sonst1 As Integer
        Dim HA_Sonst2 As Integer
        Dim HA_Kuehl As Integer
        Dim HA_Nutzlast As Integer
        Dim HA_Gesamt As Integer
        Dim LadungFahrer_Err As Integer
        Dim LadungSonst1_Err As Integer
        Dim LadungSonst2_Err As Integer
        Dim LadungKuehl_Err As Integer
        Dim NutzlastVA As Integer
        Dim NutzlastHA As Integer
        Dim ProzVAvomGG As Double

        ' An optional load is included only when its weight is above zero. Otherwise its axle
        ' shares are zero, its labels show dashes, and its position box is not read.
        If CDbl(TextFahrerGewicht.Text) > 0 Then

            LadungFahrer = CInt(TextFahrerGewicht.Text)
            Fahrer_X1 = CInt(TextFahrerX1.Text)
            Fahrer_X2 = WBT - Fahrer_X1

            'Fahrerdaten eintragen
            VA_Fahrer = LadungFahrer * Fahrer_X2 / WBT
            ' Example: 80 kg at X1 = 600 with WBT 4000 gives X2 = 3400, so 68 kg go on the front
            ' axle and 12 kg on the rear axles.
            HA_Fahrer = LadungFahrer * Fahrer_X1 / WBT
            Label83.Text = CStr(VA_Fahrer)
            Label81.Text = CStr(HA_Fahrer)
            Label113.Text = CStr(LadungFahrer)
            LadungFahrer_Err = LadungFahrer

            Label127.Text = "(X1 = " & CStr(Fahrer_X1) & " mm"
            Label132.Text = "X2 = " & CStr(Fahrer_X2) & " mm)"
        Else
            VA_Fahrer = 0
            HA_Fahrer = 0
            Label83.Text = "--- "
            Label81.Text = "--- "
            Label113.Text = "--- "
            LadungFahrer_Err = 0
            Label127.Text = ""
            Label132.Text = ""
        End If

        If CDbl(TextBeschreibungGew1.Text) > 0 Then

            LadungSonst1 = CInt(TextBeschreibungGew1.Text)
            Sonst1_X1 = CInt(TextBeschreibung1X1.Text)
            Sonst1_X2 = WBT - Sonst1_X1

            'Sonstige 1 Daten eintragen
            VA_Sonst1 = LadungSonst1 * Sonst1_X2 / WBT
            HA_Sonst1 = LadungSonst1 * Sonst1_X1 / WBT
            Label88.Text = CStr(VA_Sonst1)
            Label86.Text = CStr(HA_Sonst1)
            Label111.Text = CStr(LadungSonst1)
            LadungSonst1_Err = LadungSonst1

            Label126.Text = "(X1 = " & CStr(Sonst1_X1) & " mm"
            Label131.Text = "X2 = " & CStr(Sonst1_X2) & " mm)"
        Else
            VA_Sonst1 = 0
            HA_Sonst1 = 0
            Label88.Text = "--- "
            Label86.Text = "--- "
            Label111.Text = "--- "
            LadungSonst1_Err = 0
            Label126.Text = ""
            Label131.Text = ""
        End If

        If CDbl(TextBeschreibungGew2.Text) > 0 Then

            LadungSonst2 = CInt(TextBeschreibungGew2.Text)
            Sonst2_X1 = CInt(TextBeschreibung2X1.Text)
            Sonst2_X2 = WBT - Sonst2_X1

            'Sonstige 2 Daten eintragen
            VA_Sonst2 = LadungSonst2 * Sonst2_X2 / WBT
            HA_Sonst2 = LadungSonst2 * Sonst2_X1 / WBT
            Label93.Text = CStr(VA_Sonst2)
            Label91.Text = CStr(HA_Sonst2)
            Label109.Text = CStr(LadungSonst2)
            LadungSonst2_Err = LadungSonst2

            Label125.Text = "(X1 = " & CStr(Sonst2_X1) & " mm"
            Label130.Text = "X2 = " & CStr(Sonst2_X2) & " mm)"
        Else
            VA_Sonst2 = 0
            HA_Sonst2 = 0
            Label93.Text = "--- "
            Label91.Text = "--- "
            Label109.Text = "--- "
            LadungSonst2_Err = 0
            Label125.Text = ""
            Label130.Text = ""
        End If

        If CDbl(TextKuehlGewicht.Text) > 0 Then

            LadungKuehl = CInt(TextKuehlGewicht.Text)
            ' The cooling unit's centre lies A in front of the body start, so its lever arm is Z -
            ' A. When A exceeds Z, X1 becomes negative, the front share exceeds the unit's weight
            ' and the rear share is negative.
            Kuehl_X1 = Z - CDbl(TextKuehl_A.Text)
            Kuehl_X2 = WBT - Kuehl_X1

            'Kühlgerät Daten eintragen
            VA_Kuehl = LadungKuehl * Kuehl_X2 / WBT
            ' Example: 200 kg with Z 500 and A 300 gives X1 = 200 and, with WBT 4000, X2 = 3800,
            ' so 190 kg go to the front and 10 kg to the rear.
            HA_Kuehl = LadungKuehl * Kuehl_X1 / WBT
            Label98.Text = CStr(VA_Kuehl)
            Label96.Text = CStr(HA_Kuehl)
            Label77.Text = CStr(LadungKuehl)
            LadungKuehl_Err = LadungKuehl

            Label124.Text = "(X1 = " & CStr(Kuehl_X1) & " mm"
            Label129.Text = "X2 = " & CStr(Kuehl_X2) & " mm)"
        Else
            VA_Kuehl = 0
            HA_Kuehl = 0
            Label98.Text = "--- "
            Label96.Text = "--- "
            Label77.Text = "--- "
            LadungKuehl_Err = 0
            Label124.Text = ""
            Label129.Text = ""
        End If

        'Achslasten aus Nutzlast/Aufbau und Leergewicht berechnen
        VA_Nutzlast = CInt(AufbauGewicht * X2 / WBT + LeergewichtVA)
        HA_Nutzlast = CInt(AufbauGewicht * X1 / WBT + LeergewichtHA)

        'Achslasten gesamt berechnen
        LabelVA.Font = BoldFont
        LabelHA.Font = BoldFont
        LabelGG.Font = BoldFont

        VA_Gesamt = VA_Nutzlast + VA_Fahrer + VA_Sonst1 + VA_Sonst2 + VA_Kuehl
        HA_Gesamt = HA_Nutzlast + HA_Fahrer + HA_Sonst1 + HA_Sonst2 + HA_Kuehl

        ' Gesamtgewicht berechnen
        GG_Gesamt = LeergewichtGesamt + LadungFahrer_Err + LadungSonst1_Err + LadungSonst2_Err + LadungKuehl_Err + AufbauGewicht

        'Achslasten und Gesamtgewicht eintragen
        LabelVA.Text = CStr(VA_Gesamt)
        LabelHA.Text = CStr(HA_Gesamt)
        LabelGG.Text = CStr(GG_Gesamt)

        'Reserve berechnen ('zulässige Achslast' - 'aktuelle Achslast')
        ZulLadungVAErr = ZulLadungVA - VA_Gesamt
        ZulLadungHAErr = HA_ZulGesamt - HA_Gesamt
        ZulLadungGGErr = ZulLadungGG - GG_Gesamt

        'Differenzen in Labelfelder eintragen
        Label57.Text = CStr(System.Math.Abs(ZulLadungVAErr))
        Label58.Text = CStr(System.Math.Abs(ZulLadungHAErr))
        Label64.Text = CStr(System.Math.Abs(ZulLadungGGErr))

        '-----------------------------------------
        ' Reserve oder Überschreitung anzeigen
        '-----------------------------------------
        If ZulLadungGGErr > 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        ElseIf ZulLadungGGErr < 0 Then
            Label64.ForeColor = Color.Red
            Label65.ForeColor = Color.Red
            Label65.Text = "kg Überschreitung!"
        ElseIf ZulLadungGGErr = 0 Then
            Label64.ForeColor = Color.Black
            Label65.ForeColor = Color.Black
            Label65.Text = "kg Reserve"
        Else
            Label65.Text = ""
        End If

        If ZulLadungVAErr > 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        ElseIf ZulLadungVAErr < 0 Then
            Label57.ForeColor = Color.Red
            Label35.ForeColor = Color.Red
            Label35.Text = "kg Überschreitung!"
        ElseIf ZulLadungVAErr = 0 Then
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
            Label35.Text = "kg Reserve"
        Else
            Label35.Text = ""
        End If

        If ZulLadungHAErr > 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        ElseIf ZulLadungHAErr < 0 Then
            Label58.ForeColor = Color.Red
            Label53.ForeColor = Color.Red
            Label53.Text = "kg Überschreitung!"
        ElseIf ZulLadungHAErr = 0 Then
            Label58.ForeColor = Color.Black
            Label53.ForeColor = Color.Black
            Label53.Text = "kg Reserve"
        Else
            Label53.Text = ""
        End If
        '-----------------------------------------

        'Prozente berechnen und runden
        ProzVA = System.Math.Round((VA_Gesamt * 100) / ZulLadungVA, 1)
        ProzHA = System.Math.Round((HA_Gesamt * 100) / HA_ZulGesamt, 1)
        ProzGG = System.Math.Round((GG_Gesamt * 100) / ZulLadungGG, 1)

        'Prozente in Labelfelder eintragen
        LabelProzVA.Font = BoldFont
        LabelProzHA.Font = BoldFont
        Label119.Font = BoldFont
        LabelProzVA.Text = CStr(ProzVA)
        LabelProzHA.Text = CStr(ProzHA)
        Label119.Text = CStr(ProzGG)

        'Überhang berechnen
        Dim Ueberhang As Integer

        ' The overhang is how far the body end (Z + AL) reaches past the theoretical rear axle; it
        ' is negative when the body ends ahead of WBT.
        Ueberhang = Z + AL - WBT

        'Überhang
        ProzUeberhang = (Ueberhang * 100) / WBT
        LabelProzUeberhang.Font = BoldFont
        LabelProzUeberhang.Text = CStr(ProzUeberhang)

        'Leergewichte eintragen
        Label78.Text = CStr(LeergewichtVA)
        Label74.Text = CStr(LeergewichtHA)
        ' From here LeergewichtGesamt holds the sum of both axle weights, shown in Label115; the
        ' gross weight above was already computed from the entered total.
        LeergewichtGesamt = LeergewichtVA + LeergewichtHA
        Label115.Text = CStr(LeergewichtGesamt)

        ' Example: 6000 kg with X1 3000, X2 1000 and WBT 4000 gives 1500 kg front and 4500 kg
        ' rear.
        NutzlastVA = CInt((AufbauGewicht * X2) / WBT)
        NutzlastHA = CInt((AufbauGewicht * X1) / WBT)
        Label103.Text = CStr(NutzlastVA)
        Label101.Text = CStr(NutzlastHA)

        Label73.Text = CStr(NutzlastVA + NutzlastHA)

        ' Blank descriptions fall back to the default captions; entered descriptions get a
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

        If TextKuehlGeraet.Text = "" Then
            Label100.Text = "Kühlgerät:"
        Else
            Label100.Text = TextKuehlGeraet.Text & ":"
        End If


        'Einstellungen aus Datei laden
        pb = New cls_PropertyBag(Of String, String)
        ' The settings file is looked up in the application's base directory, not in the current
        ' working directory.
        pbfile = System.AppDomain.CurrentDomain.BaseDirectory
        pbfile += "settings.dat"

        ' When the file is missing, a default one is written first so that ReadContentsFromFile
        ' below has a file to read.
        If Not System.IO.File.Exists(pbfile) Then
            Dialog = New EinstellungenDialog
            Dialog.ErzeugeStandardEinstellungsFile(pbfile)
            Dialog.Dispose()
        End If

        pb.ReadContentsFromFile(pbfile)

        'Wert Vorderachse überprüfen
        If Not CType(pb.GetValue("Boolean", "Check_VA_3A"), Boolean) Then
            If ProzVA > CDbl(pb.GetValue("Integer", "VA_3A")) Then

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

        'Wert Mindest-Vorderachse überprüfen
        If Not CType(pb.GetValue("Boolean", "Check_Mind_VA_3A"), Boolean) Then
            Dim tmpNumber As Integer
            tmpNumber = pb.GetValue("Integer", "Mind_VA_3A")
            ' The minimum front-axle load is a percentage of the current gross weight; e.g. 25
            ' with a gross weight of 16000 kg gives 4000 kg. The label lists it only when it is
            ' below the permitted front-axle load.
            Dim int_Mind_VA_3A As Integer = CInt(tmpNumber * GG_Gesamt / 100)

            'Label mit Fahrzeug-Maximalwert versehen
            If int_Mind_VA_3A < ZulLadungVA Then
                Label69.Text = "(mind. " & int_Mind_VA_3A & " kg | max. " & ZulLadungVA & " kg)"
            Else
                Label69.Text = "(max. " & ZulLadungVA & " kg)"
            End If

            ' The front-axle load as a percentage of the current gross weight, compared with the
            ' same Mind_VA_3A percentage.
            ProzVAvomGG = System.Math.Round((VA_Gesamt * 100) / GG_Gesamt, 1)

            If ProzVAvomGG < CDbl(pb.GetValue("Integer", "Mind_VA_3A")) Then
                ' The minimum-load warning is raised only while the front axle is below its VA_3A
                ' limit, so it never appears together with the overload warning from the block
                ' above.
                If ProzVA < CDbl(pb.GetValue("Integer", "VA_3A")) Then

                    ErrTxtIconsVA.SetIconAlignment(Label57, ErrorIconAlignment.MiddleLeft)
                    ErrTxtIconsVA.SetIconPadding(Label57, -15)
                    ErrTxtIconsVA.SetError(Label57, "Mindest-Vorderachslast unterschritten! (" & CStr(ProzVAvomGG) & "%)" & vbCr & "Mindest-Vorderachslast muss mind. " & CStr(pb.GetValue("Integer", "Mind_VA_3A")) & "% des jeweiligen Fahrzeuggewichtes sein")
                    Label57.ForeColor = Color.Red

                    Label35.ForeColor = Color.Red
                    Label35.Text = Label35.Text & ", Mindest-VA-Last (" & CStr(pb.GetValue("Integer", "Mind_VA_3A")) & "% vom GG) nicht erreicht!"
                Else
                    Label69.ForeColor = Color.Black
                End If
            End If
        Else
            Label69.ForeColor = Color.Black
            Label69.Text = "(max. " & ZulLadungVA & " kg)"
            Label57.ForeColor = Color.Black
            Label35.ForeColor = Color.Black
        End If

        'Wert Hinterachse überprüfen
        If Not CType(pb.GetValue("Boolean", "Check_HA_3A"), Boolean) Then
            ' A negative percentage is flagged as well. The tooltip text is chosen by comparing
            ' with the separate Achslasten_3A setting, not with HA_3A.
            If ProzHA > CDbl(pb.GetValue("Integer", "HA_3A")) OrElse ProzHA < 0 Then

                LabelHA.ForeColor = Color.Red

                ErrTxtIconsHA.SetIconAlignment(Label52, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsHA.SetIconPadding(Label52, 0)
                If ProzHA > CDbl(pb.GetValue("Integer", "Achslasten_3A")) Then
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


        'Wert Überhang überprüfen
        If Not CType(pb.GetValue("Boolean", "Check_Ueberhang_3A"), Boolean) Then
            ' This check has no else branch and sets no colour back to black.
            If ProzUeberhang > CDbl(pb.GetValue("Integer", "Ueberhang_3A")) Then
                LabelZeichnungUeberhang.ForeColor = Color.Red

                ErrTxtIconsUeberhang.SetIconAlignment(Label63, ErrorIconAlignment.MiddleRight)
                ErrTxtIconsUeberhang.SetIconPadding(Label63, 0)

                ErrTxtIconsUeberhang.SetError(Label63, "Überhang zu gross!")

            End If
        End If

        'Wert Gesamtgewicht überprüfen
        If Not CType(pb.GetValue("Boolean", "Check_GG_3A"), Boolean) Then
            If ProzGG > CDbl(pb.GetValue("Integer", "GG_3A")) Then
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

        ' Maximalwerte eintragen
        Label68.Text = "(max. " & HA_ZulGesamt & " kg)"
        Label117.Text = "(max. " & CInt(TextZulGG.Text) & " kg)"

        LabelZeichnungLaenge.Text = "AL = " & CStr(AL)
        LabelZeichnungUeberhang.Text = "Überhang = " & CStr(Ueberhang)
        LabelZeichnungWB.Text = "WB1 = " & TextAufbauWB.Text
        LabelZeichnungWB2.Text = "WB2=" & TextAufbauWB2.Text
        LabelZeichnungWBT.Text = "WBT = " & TextTheoRadstand.Text
        LabelZeichnungA.Text = "A = " & TextKuehl_A.Text
        LabelZeichnungX1.Text = "X1 = " & CStr(X1)
        LabelZeichnungX2.Text = "X2 = " & CStr(X2)
        LabelZeichnungZ.Text = "Z = " & CStr(Z)

        'Schwerpunkt Nutzlast/Aufbau eintragen
        Label118.Text = "(X1 = " & CStr(X1) & " mm"
        Label128.Text = "X2 = " & CStr(X2) & " mm)"

        ' Es wurde erfolgreich berechnet
        TextCheckedBerechnung.Text = "TRUE"


        ' prüfen ob die Berechnung durch Klick auf speichern gestartet wurde
        If String.Compare("System.Windows.Forms.MouseEventArgs", e.ToString) = 0 Then
            CheckBoxSpeichern.Checked = True
        End If

        ' Exit Sub keeps the success path from falling into the error handler.
        Exit Sub

falscheZahl:
        ' Reached by any runtime error after the On Error statement, including conversion failures
        ' thrown inside the helpers.
        ClearErgebnis()

        MessageBox.Show("Keine gültigen Daten für die Berechnung", "AXLE-LOAD 2.0 - ungültige Daten", MessageBoxButtons.OK, MessageBoxIcon.Error)
        TextCheckedBerechnung.Text = "FALSE"
    End Sub

    ''' <summary>
    ''' Returns True when any required field is empty and, for most fields, also when it is zero,
    ''' and collects all gaps into one message box. TextZulHA2, TextTheoRadstand, both cooling-unit
    ''' fields, TextAufbauGew and TextAufbauZ reject only empty text, so zero passes there. Focus is
    ''' set at each gap, so it ends on the last missing field in this order.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean

        Dim DatenFehlen As Boolean
        Dim Fehlermeldung As String

        Fehlermeldung = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        'Prüfung der leeren TextBoxen

        'Zulässige Achslasten
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "zul. Achslast 1. Hinterachse" & vbCr
            TextZulHA.Focus()
        End If

        If TextZulHA2.Text = "" Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "zul. Achslast 2. Hinterachse" & vbCr
            TextZulHA2.Focus()
        End If

        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        'Aufbauschwerpunkt
        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If

        If TextAufbauWB2.Text = "" OrElse CDbl(TextAufbauWB2.Text) = 0 Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If

        If TextTheoRadstand.Text = "" Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If

        'Kühlgerät
        If TextKuehlGewicht.Text = "" Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "Gewicht des Kühlgerätes" & vbCr
            TextKuehlGewicht.Focus()
        End If

        If TextKuehl_A.Text = "" Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "A - Schwerpunkt des Kühlgerätes" & vbCr
            TextKuehl_A.Focus()
        End If

        'Nutzlast/Aufbau
        If TextAufbauGew.Text = "" Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If


        If TextAufbauLaenge.Text = "" OrElse CDbl(TextAufbauLaenge.Text) = 0 Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If


        If TextAufbauZ.Text = "" Then
            DatenFehlen = True
            Fehlermeldung = Fehlermeldung & "Z - Mitte VA bis Aufbaubeginn" & vbCr
            TextAufbauZ.Focus()
        End If

        ' One message lists every missing value instead of stopping at the first.
        If DatenFehlen = True Then
            MessageBox.Show(Fehlermeldung, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return DatenFehlen
    End Function

End Class
