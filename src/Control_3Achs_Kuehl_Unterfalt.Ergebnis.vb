' Checks the inputs of a three-axle axle-load calculation, derives the empty total weight and the
' theoretical wheelbase while the user types, and blanks the result display when a derived value
' changes. EsFehlenNochDaten gathers every missing input into one message, and AlleDatenPlausibel
' then compares the permitted gross weight with the sum of the three permitted axle loads.
' LeerGewichtRechnen and TheoretischenRadstandBerechnen run on TextChanged, write into TextLeerGG
' and TextTheoRadstand, and call ClearErgebnis only when the written value differs from the one
' before. UpdateErgebnisTabelle copies description boxes into result-table captions, with a
' default caption when a box is empty.
Partial Public Class Control_3Achs_Kuehl_Unterfalt
    Inherits System.Windows.Forms.UserControl

    Private ErrTxtIconsVA As ErrorProvider
    Private ErrTxtIconsHA As ErrorProvider
    Private ErrTxtIconsGG As ErrorProvider
    Private ErrTxtIconsUeberhang As ErrorProvider

    ''' <summary>
    ''' Returns True when at least one value is missing. Each check adds a line to one shared
    ''' message and moves focus, so focus ends on the last missing box in check order.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        Dim ErrVorhanden As Boolean = False
        Dim ErrText As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse keeps the numeric comparison away from empty text, and "0" counts as missing
        ' here.
        If TextZulVA.Text = "" OrElse TextZulVA.Text = 0 Then
            ErrVorhanden = True
            ErrText += "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse TextZulHA.Text = 0 Then
            ErrVorhanden = True
            ErrText += "zul. Achslast 1. Hinterachse" & vbCr
            TextZulHA.Focus()
        End If

        ' This box, and the later ones tested only for empty text, accept 0 as a valid entry.
        If TextZulHA2.Text = "" Then
            ErrVorhanden = True
            ErrText += "zul. Achslast 2. Hinterachse" & vbCr
            TextZulHA2.Focus()
        End If

        If TextZulGG.Text = "" OrElse TextZulGG.Text = 0 Then
            ErrVorhanden = True
            ErrText += "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If

        'Vordere Achslast
        If TextLeerVA.Text = "" OrElse TextLeerVA.Text = 0 Then
            ErrVorhanden = True
            ErrText += "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse TextLeerHA.Text = 0 Then
            ErrVorhanden = True
            ErrText += "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse TextLeerGG.Text = 0 Then
            ErrVorhanden = True
            ErrText += "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        'WB-Haken
        If TextAufbauWB.Text = "" OrElse TextAufbauWB.Text = 0 Then
            ErrVorhanden = True
            ErrText += "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If

        If TextAufbauWB2.Text = "" OrElse TextAufbauWB2.Text = 0 Then
            ErrVorhanden = True
            ErrText += "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If

        ' TheoretischenRadstandBerechnen fills this box. It stays empty when one of its four
        ' inputs is empty or not a number, or when both rear axle loads add up to 0.
        If TextTheoRadstand.Text = "" Then
            ErrVorhanden = True
            ErrText += "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If

        If TextKuehlGewicht.Text = "" Then
            ErrVorhanden = True
            ErrText += "Gewicht Kühlgerät" & vbCr
            TextKuehlGewicht.Focus()
        End If

        If TextKuehl_A.Text = "" Then
            ErrVorhanden = True
            ErrText += "A1 - Schwerpunkt des Kühlgerätes" & vbCr
            TextKuehl_A.Focus()
        End If

        If TextSELLAVIOGewicht.Text = "" Then
            ErrVorhanden = True
            ErrText += "Gewicht Ladebordwand" & vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        If TextSELLAVIO_A.Text = "" Then
            ErrVorhanden = True
            ErrText += "A2 - Schwerpunkt der Ladebordwand" & vbCr
            TextSELLAVIO_A.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            ErrVorhanden = True
            ErrText += "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" OrElse TextAufbauLaenge.Text = 0 Then
            ErrVorhanden = True
            ErrText += "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If

        If TextAufbauZ.Text = "" Then
            ErrVorhanden = True
            ErrText += "Z - Mitte VA bis Aufbaubeginn" & vbCr
            TextAufbauZ.Focus()
        End If

        ' A single message box lists every missing value at once, not one per field.
        If ErrVorhanden = True Then
            MessageBox.Show(ErrText, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return ErrVorhanden
    End Function

    ''' <summary>
    ''' Returns False when the permitted gross weight exceeds the sum of the permitted axle loads.
    ''' Example: 7100 + 11500 + 7500 gives a maximum of 26100, so 26500 fails with "max. 26100 kg"
    ''' and 26100 itself passes.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim Plausibel As Boolean = True
        Dim ErrText As String = ""
        Dim MaxGewicht As Integer

        Dim Gewicht, ZulVA, ZulHA1, ZulHA2 As Integer

        ' These implicit conversions throw on empty text. The four boxes need numbers before this
        ' runs, and EsFehlenNochDaten checks that they are filled.
        ZulVA = TextZulVA.Text
        ZulHA1 = TextZulHA.Text
        ZulHA2 = TextZulHA2.Text
        Gewicht = TextZulGG.Text

        MaxGewicht = ZulVA + ZulHA1 + ZulHA2

        If Gewicht > ZulVA + ZulHA1 + ZulHA2 Then
            Plausibel = False
            ErrText = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & _
                      "der Vorder- und Hinterachse zusammen (max. " & MaxGewicht & " kg)"
            MessageBox.Show(ErrText, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return Plausibel
    End Function

    ''' <summary>
    ''' Turns every result label black and sets it to the "____" placeholder or to empty text. It
    ''' also clears the error icons and restores the default captions of the dimension drawing.
    ''' </summary>
    Private Sub ClearErgebnis()
        LabelVA.ForeColor = System.Drawing.Color.Black
        LabelHA.ForeColor = System.Drawing.Color.Black
        LabelZeichnungUeberhang.ForeColor = Color.Black
        LabelProzVA.ForeColor = Color.Black
        LabelProzHA.ForeColor = Color.Black
        LabelProzUeberhang.ForeColor = Color.Black

        Label69.ForeColor = Color.Black
        Label68.ForeColor = Color.Black
        Label78.ForeColor = Color.Black
        Label74.ForeColor = Color.Black
        Label115.ForeColor = Color.Black
        Label113.ForeColor = Color.Black
        Label111.ForeColor = Color.Black
        Label109.ForeColor = Color.Black
        Label77.ForeColor = Color.Black
        Label117.ForeColor = Color.Black
        Label119.ForeColor = Color.Black
        LabelGG.ForeColor = Color.Black

        LabelVA.Text = "____"
        LabelHA.Text = "____"
        LabelProzVA.Text = "____"
        Label119.Text = "____"
        LabelProzHA.Text = "____"
        LabelProzUeberhang.Text = "____"

        Label69.Text = ""
        Label117.Text = ""
        Label68.Text = ""
        Label78.Text = "____"
        Label74.Text = "____"
        Label115.Text = "____"
        Label113.Text = "____"
        Label111.Text = "____"
        Label109.Text = "____"
        Label77.Text = "____"
        LabelGG.Text = "____"

        Label103.Text = "____"
        Label101.Text = "____"
        Label73.Text = "____"
        Label83.Text = "____"
        Label113.Text = "____"
        Label81.Text = "____"
        Label86.Text = "____"
        Label88.Text = "____"
        Label93.Text = "____"
        Label91.Text = "____"
        Label98.Text = "____"
        Label96.Text = "____"

        Label57.Text = ""
        Label35.Text = ""
        Label64.Text = ""
        Label65.Text = ""
        Label58.Text = ""
        Label53.Text = ""

        Label127.Text = ""
        Label132.Text = ""
        Label126.Text = ""
        Label131.Text = ""
        Label125.Text = ""
        Label130.Text = ""
        Label124.Text = ""
        Label129.Text = ""
        Label118.Text = ""
        Label128.Text = ""

        ' Every reset writes "FALSE" into this box.
        TextCheckedBerechnung.Text = "FALSE"

        ' An empty message removes the error icon from each of these labels.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        'Tabelle2
        LabelZeichnungLaenge.Text = "AL"
        ' The leading spaces are part of the caption and are restored exactly.
        LabelZeichnungUeberhang.Text = "       Überhang"
        LabelZeichnungWB.Text = "WB1"
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungA2.Text = "      A2"
        LabelZeichnungA1.Text = "A1"
    End Sub

    ''' <summary>
    ''' Adds the empty front and rear axle weights into TextLeerGG. Example: 4200 and 3900 give
    ''' 8100. If either box is empty, the total is blanked and the results are cleared.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        ElseIf TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        ' The weights are held as Long, so the sum is computed in 64 bits.
        Dim LeerGG As Long
        Dim LeerVA As Long
        Dim LeerHA As Long

        Dim AlterErgebnisWert As Integer = 0

        ' The old total is read before it is overwritten. The comparison at the end needs it to
        ' tell whether the total really changed.
        If TextLeerGG.Text <> "" Then
            AlterErgebnisWert = TextLeerGG.Text
        End If

        ' Text that is not a number leaves the total empty, as an empty box does.
        Try
            LeerVA = TextLeerVA.Text
            LeerHA = TextLeerHA.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End Try

        ' Each value was converted once in the Try block, so this sum cannot fail on the text.
        LeerGG = LeerVA + LeerHA

        TextLeerGG.Text = LeerGG
        TextLeerGG.ForeColor = Color.Black

        ' Results are cleared only when the total differs. Editing "4200" to "04200" keeps 8100,
        ' so the results stay on screen.
        If AlterErgebnisWert <> TextLeerGG.Text Then
            Call ClearErgebnis()
        End If
    End Sub

    ''' <summary>
    ''' Computes WBT = WB1 + WB2 · HA2 / (HA1 + HA2), which weights the second wheelbase by the
    ''' share of the second rear axle. Example: WB1 3900, WB2 1350, HA1 11500 and HA2 7500 give 3900
    ''' + 532.89, which rounds to 4433.
    ''' </summary>
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextAufbauWB.TextChanged, TextAufbauWB2.TextChanged, TextZulHA.TextChanged, TextZulHA2.TextChanged
        If TextZulHA.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        ElseIf TextZulHA2.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        ElseIf TextAufbauWB.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        ElseIf TextAufbauWB2.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If

        Dim TheoRadstand As Integer
        Dim WB1, WB2 As Integer
        Dim ZulHA1, ZulHA2 As Integer
        Dim AlterErgebnisWert As Integer = 0

        ' Keeps the previous wheelbase so that the results are cleared only on a real change, as
        ' in LeerGewichtRechnen.
        If TextTheoRadstand.Text <> "" Then
            AlterErgebnisWert = TextTheoRadstand.Text
        End If

        ' Text that is not a number leaves the wheelbase empty, as an empty box does.
        Try
            WB1 = TextAufbauWB.Text
            WB2 = TextAufbauWB2.Text
            ZulHA1 = TextZulHA.Text
            ZulHA2 = TextZulHA2.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = ""
            Exit Sub
        End Try

        ' Both loads at 0 would give 0/0, which is NaN, and CInt would throw on it. The box is
        ' blanked instead.
        If ZulHA1 + ZulHA2 = 0 Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If

        ' "/" divides in floating point, and CInt rounds halves to the even number, so 4432.5
        ' becomes 4432.
        TheoRadstand = CInt((ZulHA2 * WB2) / (ZulHA1 + ZulHA2) + WB1)

        TextTheoRadstand.Text = TheoRadstand 'Rundung beachten
        TextTheoRadstand.ForeColor = Color.Black

        ' Comparing the old Integer with the new text converts the text back to a number. Text
        ' that yields the same wheelbase leaves the results as they are.
        If AlterErgebnisWert <> TextTheoRadstand.Text Then
            Call ClearErgebnis()
        End If
    End Sub

    ''' <summary>
    ''' Appends a colon to each description. An empty box leaves only ":", which the lines below
    ''' replace with a default caption. Example: "Aggregat 1" becomes "Aggregat 1:", and an empty
    ''' box becomes "Kühlgerät:".
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextSELLAVIO.TextChanged, TextKuehlGeraet.TextChanged, TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextKuehlGeraet.Text & ":"
        Label100.Text = TextSELLAVIO.Text & ":"

        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges:"
        If Label95.Text = ":" Then Label95.Text = "Kühlgerät:"
        If Label100.Text = ":" Then Label100.Text = "Ladebordwand:"
    End Sub
End Class
