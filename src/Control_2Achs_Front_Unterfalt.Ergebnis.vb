' Keeps an axle-load input form consistent: it checks entered limits, sums the empty-weight
' inputs, and resets the result display whenever those inputs make earlier results invalid. The
' empty-weight handler writes the front-plus-rear sum into TextLeerGG. It calls ClearErgebnis when
' a weight is missing or non-numeric, or when the sum differs from the previous one. ClearErgebnis
' is the shared reset: it restores colours, placeholder texts, error icons and drawing labels, and
' sets the TextCheckedBerechnung flag to "FALSE". AlleDatenPlausibel checks the permitted gross
' weight against the axle limits, and UpdateErgebnisTabelle copies description texts into the
' result table's captions.
Partial Public Class Control_2Achs_Front_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Each ErrorProvider marks one result area (front axle, rear axle, gross weight, overhang), so
    ''' ClearErgebnis can remove their icons separately.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider
    Friend WithEvents TextSELLAVIO As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungA2 As System.Windows.Forms.Label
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
    ''' Returns False and shows one error box when the check fails; otherwise it returns True
    ''' without any message.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        ' Plausibilitaet der Eingabedaten pruefen
        Dim BerechnungOK As Boolean = True
        Dim FehlerText As String = ""
        Dim ZulVA As Integer
        Dim ZulHA As Integer
        Dim ZulGG As Integer
        Dim MaxGG As Integer
        ZulVA = CInt(Me.TextZulVA.Text)
        ZulHA = CInt(Me.TextZulHA.Text)
        ZulGG = CInt(Me.TextZulGG.Text)
        MaxGG = ZulVA + ZulHA
        ' A gross weight equal to the axle sum is accepted. With ZulVA 1500 and ZulHA 2000, a
        ' ZulGG of 3600 fails and the message states max. 3500 kg, while 3500 passes.
        If ZulGG > ZulVA + ZulHA Then
            BerechnungOK = False
            FehlerText = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & "der Vorder- und Hinterachse zusammen (max. " & CStr(MaxGG) & " kg)"
            MessageBox.Show(FehlerText, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            ' Focus moves to the gross-weight box so the user can correct the value the message
            ' refers to.
            Me.TextZulGG.Focus()
        End If
        Return BerechnungOK
    End Function

    ''' <summary>
    ''' Puts every result label back into its not-calculated state. The TextChanged handlers in this
    ''' class call it so that shown results don't describe inputs that have since changed.
    ''' </summary>
    Private Sub ClearErgebnis()
        Me.LabelVA.ForeColor = Color.Black
        Me.LabelHA.ForeColor = Color.Black
        Me.LabelZeichnungUeberhang.ForeColor = Color.Black
        Me.LabelProzVA.ForeColor = Color.Black
        Me.LabelProzHA.ForeColor = Color.Black
        Me.LabelProzUeberhang.ForeColor = Color.Black
        Me.Label69.ForeColor = Color.Black
        Me.Label68.ForeColor = Color.Black
        Me.Label78.ForeColor = Color.Black
        Me.Label74.ForeColor = Color.Black
        Me.Label115.ForeColor = Color.Black
        Me.Label113.ForeColor = Color.Black
        Me.Label111.ForeColor = Color.Black
        Me.Label109.ForeColor = Color.Black
        Me.Label77.ForeColor = Color.Black
        Me.Label117.ForeColor = Color.Black
        Me.Label119.ForeColor = Color.Black
        Me.LabelGG.ForeColor = Color.Black

        Me.LabelVA.Text = "____"
        Me.LabelHA.Text = "____"
        Me.LabelZeichnungUeberhang.Text = "____"
        Me.LabelProzVA.Text = "____"
        Me.Label119.Text = "____"
        Me.LabelProzHA.Text = "____"
        Me.LabelProzUeberhang.Text = "____"
        ' These labels are blanked instead of getting "____", so nothing at all is shown there
        ' until a calculation fills them.
        Me.Label69.Text = ""
        Me.Label117.Text = ""
        Me.Label68.Text = ""
        Me.Label78.Text = "____"
        Me.Label74.Text = "____"
        Me.Label115.Text = "____"
        Me.Label113.Text = "____"
        Me.Label111.Text = "____"
        Me.Label109.Text = "____"
        Me.Label77.Text = "____"
        Me.LabelGG.Text = "____"
        Me.Label103.Text = "____"
        Me.Label101.Text = "____"
        Me.Label73.Text = "____"
        Me.Label83.Text = "____"
        Me.Label113.Text = "____"
        Me.Label81.Text = "____"
        Me.Label86.Text = "____"
        Me.Label88.Text = "____"
        Me.Label93.Text = "____"
        Me.Label91.Text = "____"
        Me.Label98.Text = "____"
        Me.Label96.Text = "____"
        Me.Label57.Text = ""
        Me.Label35.Text = ""
        Me.Label64.Text = ""
        Me.Label65.Text = ""
        Me.Label58.Text = ""
        Me.Label53.Text = ""
        Me.Label127.Text = ""
        Me.Label132.Text = ""
        Me.Label126.Text = ""
        Me.Label131.Text = ""
        Me.Label125.Text = ""
        Me.Label130.Text = ""
        Me.Label124.Text = ""
        Me.Label129.Text = ""
        Me.Label118.Text = ""
        Me.Label128.Text = ""

        ' A "FALSE" flag records that no valid calculation result is currently displayed.
        Me.TextCheckedBerechnung.Text = "FALSE"
        ' SetError with an empty message removes that control's error icon.
        Me.ErrTxtIconsVA.SetError(Me.Label51, "")
        Me.ErrTxtIconsVA.SetError(Me.Label57, "")
        Me.ErrTxtIconsHA.SetError(Me.Label52, "")
        Me.ErrTxtIconsGG.SetError(Me.Label120, "")
        Me.ErrTxtIconsUeberhang.SetError(Me.Label63, "")
        ' The drawing labels go back to their dimension symbols. LabelZeichnungUeberhang was set
        ' to "____" above, and this later assignment leaves it reading "Überhang".
        Me.LabelZeichnungLaenge.Text = "AL"
        Me.LabelZeichnungUeberhang.Text = "Überhang"
        Me.LabelZeichnungWB.Text = "WB"
        Me.LabelZeichnungX1.Text = "X1"
        Me.LabelZeichnungX2.Text = "X2"
        Me.LabelZeichnungZ.Text = "Z "
        Me.LabelZeichnungY.Text = "Y"
        Me.LabelZeichnungA2.Text = "A2  "
        Me.LabelZeichnungA1.Text = "A1"
    End Sub

    ''' <summary>
    ''' Both empty-weight boxes share this handler, so editing either one recomputes the total.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        If Me.TextLeerVA.Text = "" Then
            ' Clearing the total here also resets the results.
            Me.TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If
        If Me.TextLeerHA.Text = "" Then
            Me.TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If
        If Not IsNumeric(Me.TextLeerVA.Text) OrElse Not IsNumeric(Me.TextLeerHA.Text) Then
            Me.TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If
        Dim Summe As Long
        Dim LeerVA As Long
        Dim LeerHA As Long
        ' AltGG holds the total from before this edit. When the total box is empty it stays 0, so
        ' the first valid sum always counts as a change.
        Dim AltGG As Long = 0
        If Me.TextLeerGG.Text <> "" Then
            AltGG = CLng(Me.TextLeerGG.Text)
        End If
        ' Both texts are numeric here; Long keeps the sum from overflowing an Integer.
        LeerVA = CLng(Me.TextLeerVA.Text)
        LeerHA = CLng(Me.TextLeerHA.Text)
        Summe = LeerVA + LeerHA
        Me.TextLeerGG.Text = CStr(Summe)
        TextLeerGG.ForeColor = System.Drawing.Color.Black
        ' The results are cleared only when the total actually changes. With old total 3000,
        ' changing VA from 1200 to 1300 with HA 1800 gives 3100, and the results are cleared.
        ' Editing VA from 1200 to 1250 while HA goes from 1800 to 1750 would keep the total at
        ' 3000, but each keystroke fires separately and passes through intermediate sums.
        If AltGG <> CDbl(Me.TextLeerGG.Text) Then
            ClearErgebnis()
        End If
    End Sub

    ''' <summary>
    ''' Each caption is the description text followed by a colon, for example "Ladekran" becomes
    ''' "Ladekran:".
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextKran.TextChanged, TextSELLAVIO.TextChanged
        Me.Label85.Text = Me.TextFahrerBeschreibung.Text & ":"
        Me.Label90.Text = Me.TextBeschreibung1.Text & ":"
        Me.Label95.Text = Me.TextKran.Text & ":"
        Me.Label100.Text = Me.TextSELLAVIO.Text & ":"
        ' Only a caption of exactly ":" comes from an empty description, and it gets the default
        ' name. A description made only of spaces keeps its spaces before the colon.
        If Me.Label85.Text = ":" Then Me.Label85.Text = "Fahrer:"
        If Me.Label90.Text = ":" Then Me.Label90.Text = "Sonstiges:"
        If Me.Label95.Text = ":" Then Me.Label95.Text = "Kran:"
        If Me.Label100.Text = ":" Then Me.Label100.Text = "Ladebordwand:"
    End Sub
End Class
