' Validates and derives input for a user control that calculates axle loads on a three-axle
' chassis with a tail lift, and resets its result display. TextChanged handlers fill two derived
' fields: the empty-weight sum and the theoretical wheelbase WBT. Each handler calls ClearErgebnis
' only when its derived value actually changes. EsFehlenNochDaten checks that every required field
' is filled, and AlleDatenPlausibel then compares the permitted total weight with the axle loads.
' AlleDatenPlausibel converts fields without testing for empty text, so it relies on the
' completeness check having passed first. ClearErgebnis puts every result label back to a
' placeholder and sets TextCheckedBerechnung to FALSE.
Partial Public Class Control_3Achs_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Error providers for the front-axle, rear-axle, total-weight and overhang results;
    ''' ClearErgebnis removes their icons by giving each marked label an empty error message.
    ''' </summary>
    Private ErrTxtIconsVA As ErrorProvider
    Private ErrTxtIconsHA As ErrorProvider
    Private ErrTxtIconsGG As ErrorProvider
    Private ErrTxtIconsUeberhang As ErrorProvider

    Friend WithEvents LabelProzUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungZ As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungLaenge As System.Windows.Forms.Label
    Friend WithEvents TextLeerVA As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauLaenge As System.Windows.Forms.TextBox
    Friend WithEvents TextAufbauZ As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Returns True if any required field is empty, or empty or zero for some fields, and collects
    ''' one line per missing value. Every failing check calls Focus, so the last failing field in
    ''' this order keeps the focus.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        EsFehlenNochDaten = False
        Dim txtFehlendeWerte As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' OrElse short-circuits, so CDbl never runs on empty text.
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "zul. Achslast 1. Hinterachse" & vbCr
            TextZulHA.Focus()
        End If
        ' Only empty text counts as missing here, so 0 is accepted for the second rear axle; in
        ' the WBT formula a 0 load makes WBT equal WB1.
        If TextZulHA2.Text = "" Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "zul. Achslast 2. Hinterachse" & vbCr
            TextZulHA2.Focus()
        End If
        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If

        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If
        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If
        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If
        If TextAufbauWB2.Text = "" OrElse CDbl(TextAufbauWB2.Text) = 0 Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If
        ' TheoretischenRadstandBerechnen writes WBT and leaves it empty whenever its inputs are
        ' missing or not convertible, so this check also catches those cases.
        If TextTheoRadstand.Text = "" Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If
        ' The tail-lift weight, A, Y, body weight and Z are checked only for empty text, so zero
        ' is a valid entry for each.
        If TextSELLAVIOGewicht.Text = "" Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "Gewicht Ladebordwand" & vbCr
            TextSELLAVIOGewicht.Focus()
        End If
        If TextSELLAVIO_A.Text = "" Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "A - Schwerpunkt der Ladebordwand" & vbCr
            TextSELLAVIO_A.Focus()
        End If
        If TextSELLAVIO_Y.Text = "" Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "Y - Breite der Ladebordwand" & vbCr
            TextSELLAVIO_Y.Focus()
        End If
        If TextAufbauGew.Text = "" Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If
        If TextAufbauLaenge.Text = "" OrElse CDbl(TextAufbauLaenge.Text) = 0 Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If
        If TextAufbauZ.Text = "" Then
            EsFehlenNochDaten = True
            txtFehlendeWerte &= "Z - Mitte VA bis Aufbaubeginn" & vbCr
            TextAufbauZ.Focus()
        End If
        ' All missing values are reported in one message box after every check has run.
        If EsFehlenNochDaten = True Then
            MessageBox.Show(txtFehlendeWerte, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Function

    ''' <summary>
    ''' Returns False if the permitted total weight exceeds the sum of the three permitted axle
    ''' loads; equal is allowed. Example: 7500 + 11500 + 11500 = 30500, so a ZulGG of 32000 fails
    ''' and the message shows max. 30500 kg.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        AlleDatenPlausibel = True
        Dim Fehlermeldung As String = ""
        Dim ZulGG As Integer
        Dim ZulVA As Integer
        Dim ZulHA As Integer
        Dim ZulHA2 As Integer
        Dim ZulGGMax As Integer
        'Gesamtgewicht - Achslastkontrolle
        ZulVA = CInt(TextZulVA.Text)
        ZulHA = CInt(TextZulHA.Text)
        ZulHA2 = CInt(TextZulHA2.Text)
        ZulGG = CInt(TextZulGG.Text)
        ZulGGMax = ZulVA + ZulHA + ZulHA2
        If ZulGG > ZulVA + ZulHA + ZulHA2 Then
            AlleDatenPlausibel = False
            Fehlermeldung = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr _
                  & "der Vorder- und Hinterachse zusammen (max. " & ZulGGMax & " kg)"

            MessageBox.Show(Fehlermeldung, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

    End Function
    ''' <summary>
    ''' Puts the result area back to its starting state: black text, placeholder values, no error
    ''' icons, and letter captions on the drawing.
    ''' </summary>
    Private Sub ClearErgebnis()
        '   Buchstaben SChwarz färben
        LabelVA.ForeColor = Color.Black
        LabelHA.ForeColor = Color.Black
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

        ' Numeric result labels show "____" as a placeholder, while the labels set to "" below are
        ' blanked completely.
        LabelVA.Text = "____"
        LabelHA.Text = "____"
        LabelProzVA.Text = "____"
        Label119.Text = "____"  'Berechnung in Prozent
        LabelProzHA.Text = "____"
        LabelProzUeberhang.Text = "____"
        Label69.Text = ""
        Label117.Text = ""  'Berechnung in Prozent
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

        ' Every call stores FALSE here, so any change to a derived value, through the handlers
        ' below, leaves this field at FALSE.
        TextCheckedBerechnung.Text = "FALSE"

        ' An empty message clears the ErrorProvider icon next to each label.
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        ' The drawing labels get back their generic letters in place of computed dimensions.
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "       Überhang"
        LabelZeichnungWB.Text = "WB1"
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungA.Text = "A"
        LabelZeichnungY.Text = "Y"

    End Sub

    ''' <summary>
    ''' Writes front-axle empty + rear-axle empty into TextLeerGG and clears results only if the sum
    ''' differs from the previous one. Example: the old sum is 11000 and VA changes from 6200 to
    ''' 6300, giving 11100, so the results are cleared; retyping the same number keeps them.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        ' If either input is empty or not a number, the sum and the results are cleared.
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        ElseIf TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        Else
            Dim lngLeerGG As Long
            Dim lngLeerHA As Long
            Dim intLeerGGAlt As Integer = 0

            If TextLeerGG.Text <> "" Then
                intLeerGGAlt = CInt(TextLeerGG.Text)
            End If

            ' Empty weight = front axle empty + rear axles empty. Example: 6200 + 4800 = 11000.
            ' Non-numeric text, on which CLng throws, leaves the sum empty.
            Dim lngLeerVA As Long
            Try
                lngLeerVA = CLng(TextLeerVA.Text)
                lngLeerHA = CLng(TextLeerHA.Text)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                TextLeerGG.Text = ""
                ClearErgebnis()
                Exit Sub
            End Try
            lngLeerGG = lngLeerVA + lngLeerHA
            TextLeerGG.Text = CStr(lngLeerGG)
            TextLeerGG.ForeColor = Color.Black
            ' The comparison uses the text just written, so only a real change of the sum resets
            ' the results.
            If intLeerGGAlt <> CDbl(TextLeerGG.Text) Then
                ClearErgebnis()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The axle load fields are handled here as well because the rear axle loads weight the second
    ''' wheelbase. Any of the four inputs changing can change WBT. Text that CInt cannot convert,
    ''' such as partial input while typing, clears WBT until the input is valid.
    ''' </summary>
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextAufbauWB2.TextChanged, TextAufbauWB.TextChanged, TextZulHA2.TextChanged, TextZulHA.TextChanged
        'vorher checken ob Eingaben leer sind 
        If TextZulHA.Text = "" Then
            ' Unlike LeerGewichtRechnen, an empty input empties WBT here without calling
            ' ClearErgebnis.
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        If TextZulHA2.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        If TextAufbauWB.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        If TextAufbauWB2.Text = "" Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If

        Dim intErg As Integer
        Dim intWB1 As Integer
        Dim intZulHA As Integer
        Dim intWB2 As Integer
        Dim intZulHA2 As Integer
        Dim IntAltWert As Integer = 0

        ' The previous WBT is kept so results are cleared only when the new value differs.
        If TextTheoRadstand.Text <> "" Then
            IntAltWert = CInt(TextTheoRadstand.Text)
        End If

        Try
            intWB1 = CInt(TextAufbauWB.Text)
            intWB2 = CInt(TextAufbauWB2.Text)


            intZulHA = CInt(TextZulHA.Text)
            intZulHA2 = CInt(TextZulHA2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = ""
            Exit Sub
        End Try
        ' WBT = WB1 + WB2 · ZulHA2 / (ZulHA + ZulHA2). Example: WB1 3800, WB2 1350, both rear
        ' axles 11500 gives 3800 + 675 = 4475. If ZulHA2 is 0, WBT equals WB1. If both rear axle
        ' loads are 0, WBT stays empty. CInt rounds to the nearest whole number,
        ' with halves going to the even number.
        If intZulHA + intZulHA2 = 0 Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        ' Because / is floating-point division, the fraction is kept until CInt rounds the total.
        intErg = CInt(((intZulHA2 * intWB2) / (intZulHA + intZulHA2) + intWB1))
        TextTheoRadstand.Text = CStr(intErg)
        TextTheoRadstand.ForeColor = Color.Black
        ' Unchanged WBT, for example after editing a field back to its former value, keeps the
        ' shown results.
        If IntAltWert <> CDbl(TextTheoRadstand.Text) Then
            ClearErgebnis()
        End If
    End Sub

    ''' <summary>
    ''' Mirrors four description fields into the row captions of the result table, each followed by
    ''' a colon. An empty field leaves just ":", which gets a default name; for example "Kran" gives
    ''' "Kran:", while empty Beschreibung1 gives "Sonstiges 1:".
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextSELLAVIO.TextChanged, TextBeschreibung2.TextChanged, TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged
        'updaten der Ergebnistabelle, wenn Grunddaten in Textbox geändert werden
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextBeschreibung2.Text & ":"
        Label100.Text = TextSELLAVIO.Text & ":"

        'zuweisen von Standardnamen bei leeren Feldern 
        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges 1:"
        If Label95.Text = ":" Then Label95.Text = "Sonstiges 2:"
        If Label100.Text = ":" Then Label100.Text = "Ladebordwand:"

    End Sub
End Class
