' Handles the result part of a two-axle user control: it checks permitted weights, resets the
' result display and keeps derived totals and table captions up to date as the user types. Typing
' in the empty-weight axle boxes recomputes the empty total and calls ClearErgebnis whenever the
' inputs become unusable or the total changes. ClearErgebnis puts labels back to black
' placeholders, resets the calculation flag text and removes the error icons. AlleDatenPlausibel
' is a separate check that reports an over-high permitted total weight in a message box.
Partial Public Class Control_2Achs_Kuehl_SELLAVIO
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Four error providers, one each for front axle, rear axle, total weight and overhang, whose
    ''' icons ClearErgebnis removes from their labels.
    ''' </summary>
    Private ErrTxtIconsVA As ErrorProvider
    Private ErrTxtIconsHA As ErrorProvider
    Private ErrTxtIconsGG As ErrorProvider
    Private ErrTxtIconsUeberhang As ErrorProvider

    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents LabelProzHA As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents LabelProzVA As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents LabelGG As System.Windows.Forms.Label
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents TextSELLAVIO As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungA2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungY As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungWB As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX1 As System.Windows.Forms.Label
    Friend WithEvents LabelProzUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungZ As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungLaenge As System.Windows.Forms.Label
    Friend WithEvents TextLeerVA As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label

    ''' <summary>
    ''' Returns True unless the permitted total weight exceeds the sum of the permitted axle loads,
    ''' in which case the user is told the allowed maximum and focus moves to the total-weight box.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim AlleDatenOK As Boolean = True
        Dim ErrMessage As String = ""
        Dim zulVA As Integer
        Dim zulHA As Integer
        Dim zulGG As Integer
        Dim summe As Integer

        ' The texts are converted implicitly to Integer, so these boxes must hold whole-number
        ' text when this runs.
        zulVA = TextZulVA.Text
        zulHA = Me.TextZulHA.Text
        zulGG = TextZulGG.Text
        summe = zulVA + zulHA


        ' Example: front 1800 and rear 2200 give summe 4000, so a total of 4100 fails with "max.
        ' 4000 kg", while exactly 4000 passes.
        If zulGG > zulVA + zulHA Then
            'Zul. GG höher als VA + HA
            AlleDatenOK = False
            ErrMessage = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & "der Vorder- und Hinterachse zusammen (max. " & summe & " kg)"
            MessageBox.Show(ErrMessage, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return AlleDatenOK

    End Function

    ''' <summary>
    ''' Brings every result label back to its neutral state, with black text and either a "____"
    ''' placeholder or an empty text, so no stale result stays visible after an input changes.
    ''' </summary>
    Private Sub ClearErgebnis()
        'Formatierung löschen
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

        'Text löschen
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


        'Tabellenbezeichnung 100% Überhang anpassen
        Label103.Text = "____"


        'Nachkommastellen ausgeben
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

        'Maßstabskreise leeren
        Label57.Text = ""
        Label35.Text = ""
        Label64.Text = ""
        Label65.Text = ""
        Label58.Text = ""
        Label53.Text = ""

        'Kreise Hintergrund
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

        'Berechnung zurücksetzen
        TextCheckedBerechnung.Text = "FALSE"

        'Error Icons löschen
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        'Zeichnung:
        LabelZeichnungLaenge.Text = "AL"
        ' This overwrites the "____" set on the same label above, so after clearing it shows the
        ' drawing caption "Überhang".
        LabelZeichnungUeberhang.Text = "Überhang"
        LabelZeichnungWB.Text = "WB"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
        LabelZeichnungY.Text = "Y"
        LabelZeichnungA2.Text = "A2"
        LabelZeichnungA1.Text = "A1"

    End Sub


    ''' <summary>
    ''' Runs on each text change in either empty-weight axle box and writes their sum into the empty
    ''' total weight box.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerHA.TextChanged, TextLeerVA.TextChanged

        ' If either axle is empty or not numeric, the total is blanked and the results are
        ' cleared.
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Return
        ElseIf TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Return
        ElseIf Not IsNumeric(TextLeerVA.Text) OrElse Not IsNumeric(TextLeerHA.Text) Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Return
        End If


        Dim LeerVorher As Long = 0
        Dim GG As Long
        Dim VA As Long
        Dim HA As Long

        ' The total shown before this change is kept so that results are only cleared when the sum
        ' really changes.
        If TextLeerGG.Text <> "" Then LeerVorher = CLng(TextLeerGG.Text)

        ' Both texts are numeric here. The values are added as Long.
        VA = CLng(Me.TextLeerVA.Text)
        HA = CLng(Me.TextLeerHA.Text)
        GG = VA + HA

        TextLeerGG.Text = CStr(GG)

        TextLeerGG.ForeColor = Color.Black

        ' Example: with front 2000 and rear 1500 the new total is 3500; if 3500 was already shown
        ' the results stay, otherwise ClearErgebnis runs.
        If LeerVorher <> TextLeerGG.Text Then
            ClearErgebnis()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds four result-table captions from their description boxes whenever one of those boxes
    ''' changes, adding a trailing colon.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextSELLAVIO.TextChanged, TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextKuehlGeraet.TextChanged
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextKuehlGeraet.Text & ":"
        Label100.Text = TextSELLAVIO.Text & ":"

        ' An empty description leaves only ":", so a default caption is used instead; an empty
        ' cooling-unit box, for example, shows "Kühlgerät:".
        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges:"
        If Label95.Text = ":" Then Label95.Text = "Kühlgerät:"
        If Label100.Text = ":" Then Label100.Text = "Ladebordwand:"
    End Sub


End Class
