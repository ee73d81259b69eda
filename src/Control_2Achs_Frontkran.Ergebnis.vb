' Part of a user control for a two-axle front-crane calculation that validates permissible
' weights, sums the empty axle weights and keeps the result table in step with the inputs.
' AlleDatenPlausibel compares the permissible total weight with the sum of the permissible axle
' loads and reports a mismatch in a message box. LeerGewichtRechnen writes the empty-weight total
' on each edit of either axle box and calls ClearErgebnis whenever that total changes or an input
' is unusable, so no stale results stay visible. ClearErgebnis returns every result label, error
' icon and sketch caption to its blank state, and UpdateErgebnisTabelle copies the description
' boxes into the result table captions.
Partial Public Class Control_2Achs_Frontkran
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One ErrorProvider per checked quantity; ClearErgebnis removes the front-axle icons from
    ''' Label51 and Label57, the rear-axle icon from Label52, the total-weight icon from Label120
    ''' and the overhang icon from Label63.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider

#Region "FUNKTIONEN"
    ''' <summary>
    ''' All three permissible-weight boxes must hold whole numbers, because CType throws on empty or
    ''' non-numeric text; only the total-weight check can make the result False.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim PlausibelOK As Boolean = True
        Dim MessageText As String = ""
        Dim ZulVA, ZulHA, ZulGG, ZulGGtemp As Integer

        'zul. Achslast vorne und hinten abfragen und addieren
        ZulVA = CType(TextZulVA.Text, Integer)
        ZulHA = CType(TextZulHA.Text, Integer)
        ZulGG = CType(TextZulGG.Text, Integer)
        ZulGGtemp = ZulVA + ZulHA

        'zul Gesamtgewicht kann nicht groeßer sein als zul. VA und HA zusammen
        If ZulGG > (ZulVA + ZulHA) Then
            PlausibelOK = False
            MessageText = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & _
            "der Vorder- und Hinterachse zusammen (max. " & ZulGGtemp & " kg)"
            MessageBox.Show(MessageText, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Focus moves to the total-weight box so the user can correct the value that failed.
            TextZulGG.Focus()

        End If

        Return PlausibelOK

    End Function

    Private Sub ClearErgebnis()
        'Labelfarbe zuruecksetzen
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

        ' Result values show "____" as a placeholder, while the descriptive labels cleared below
        ' are emptied completely.
        LabelVA.Text = "____"
        LabelHA.Text = "____"
        LabelZeichnungUeberhang.Text = "____"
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

        ' The calculation state is kept as the string "FALSE" in a text box, not as a Boolean.
        TextCheckedBerechnung.Text = "FALSE"

        'Fehlerbild entfernen
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        'Skizzentexte rücksetzen
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "Überhang"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z "
        LabelZeichnungY.Text = "Y"
        LabelZeichnungA.Text = "A"


    End Sub

    ''' <summary>
    ''' Runs on every keystroke in either empty-weight box, so the total is refreshed while typing;
    ''' for example 3200 and 4800 give 8000.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        Dim TempLeerHA As Long
        Dim TempLeerVA As Long
        Dim TempLeerGG As Long
        Dim TempLeerGG_old As Long = 0


        'abfrage ob Text in textboxen leer ist
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If
        If TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If
        If Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        'gesamtgewicht runden und merken für späteren vergleich
        If TextLeerGG.Text <> "" Then
            TempLeerGG_old = CType(TextLeerGG.Text, Long)
        End If

        'Gewichte im temp addieren
        TempLeerVA = CType(TextLeerVA.Text, Long)
        TempLeerHA = CType(TextLeerHA.Text, Long)
        TempLeerGG = TempLeerVA + TempLeerHA
        TextLeerGG.Text = CType(TempLeerGG, String)
        TextLeerGG.ForeColor = Color.Black

        'Werte in Ergebnistabelle löschen wenn aktuelle Eingabe sich vom alten Wert unterscheidet
        If TempLeerGG_old <> TextLeerGG.Text Then ClearErgebnis()

    End Sub

    ''' <summary>
    ''' Each of the four description boxes feeds one caption of the result table, with a colon
    ''' appended.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBeschreibung1.TextChanged, TextBeschreibung2.TextChanged, TextFahrerBeschreibung.TextChanged, TextKran.TextChanged
        'Ergebnisbeschreibungen übernehmen
        Label85.Text = Me.TextFahrerBeschreibung.Text & ":"
        Label90.Text = Me.TextBeschreibung1.Text & ":"
        Label95.Text = Me.TextBeschreibung2.Text & ":"
        Label100.Text = Me.TextKran.Text & ":"

        'Wenn leere kommt leicht vorformulierte ausgeben
        If Label85.Text = ":" Then
            Label85.Text = "Fahrer:"
        End If
        If Label90.Text = ":" Then
            Label90.Text = "Sonstiges 1:"
        End If
        If Label95.Text = ":" Then
            Label95.Text = "Sonstiges 2:"
        End If
        If Label100.Text = ":" Then
            Label100.Text = "Kran:"
        End If
    End Sub

#End Region

End Class
