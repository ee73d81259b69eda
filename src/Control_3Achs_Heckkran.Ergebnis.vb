' Part of a Windows Forms user control that weighs a three-axle truck carrying a crane and a body:
' it checks inputs, works out derived values and resets the result display. TextChanged handlers
' work out the empty-chassis total from the front and rear empty loads. They also work out the
' theoretical wheelbase WBT from the two wheelbases and the two permitted rear axle loads. When
' either derived value really changes, ClearErgebnis blanks the result labels, colours, error
' icons and drawing captions, and sets TextCheckedBerechnung to "FALSE". EsFehlenNochDaten and
' AlleDatenPlausibel report missing or inconsistent input in a message box and move focus to an
' offending box. A fourth handler copies description boxes into the result table captions.
Partial Public Class Control_3Achs_Heckkran
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' ClearErgebnis removes the icons these providers show by passing an empty message to
    ''' SetError: the VA provider on Label51 and Label57, the others on Label52, Label120 and
    ''' Label63.
    ''' </summary>
    Private ErrTxtIconsVA, ErrTxtIconsHA, ErrTxtIconsGG, ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider

    ''' <summary>
    ''' WithEvents is what lets the Handles clauses below attach to these boxes; TextLeerHA drives
    ''' LeerGewichtRechnen and TextZulHA drives TheoretischenRadstandBerechnen.
    ''' </summary>
    Friend WithEvents TextAufbauLaenge As System.Windows.Forms.TextBox
    Friend WithEvents TextAufbauZ As System.Windows.Forms.TextBox
    Friend WithEvents TextLeerHA As System.Windows.Forms.TextBox
    Friend WithEvents TextZulHA As System.Windows.Forms.TextBox
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox

#Region "Hilfsfunktionen"

    ''' <summary>
    ''' Checks every required input and gathers all gaps into one message instead of stopping at the
    ''' first, returning True when anything is missing.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean
        Dim DatenFehlen As Boolean = False
        Dim FehlerMsg As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        ' For boxes checked this way, a value equal to zero counts as missing, as an empty box
        ' does. The comparison with 0 converts the text to a number and runs only for non-empty
        ' text because of OrElse. TextZulHA2, WBT and the crane and body boxes are only checked
        ' for being empty.
        If TextZulVA.Text = "" OrElse TextZulVA.Text = 0 Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "zul. Achslast Vorderachse" & vbCr
            ' Each failing check takes focus, so the last failing box in this order keeps it. For
            ' example, if VA and Z are both missing, TextAufbauZ ends up focused.
            TextZulVA.Focus()
        End If
        If TextZulHA.Text = "" OrElse TextZulHA.Text = 0 Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "zul. Achslast 1. Hinterachse" & vbCr
            TextZulHA.Focus()
        End If
        If TextZulHA2.Text = "" Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "zul. Achslast 2. Hinterachse" & vbCr
            TextZulHA2.Focus()
        End If
        If TextZulGG.Text = "" OrElse TextZulGG.Text = 0 Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If
        If TextLeerVA.Text = "" OrElse TextLeerVA.Text = 0 Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If
        If TextLeerHA.Text = "" OrElse TextLeerHA.Text = 0 Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If
        If TextLeerGG.Text = "" OrElse TextLeerGG.Text = 0 Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If
        If TextAufbauWB.Text = "" OrElse TextAufbauWB.Text = 0 Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If
        If TextAufbauWB2.Text = "" OrElse TextAufbauWB2.Text = 0 Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If
        If TextTheoRadstand.Text = "" Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If
        If TextKranGewicht.Text = "" Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If
        If TextKran_A.Text = "" Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "A - Schwerpunkt des Krans" & vbCr
            TextKran_A.Focus()
        End If
        If TextKran_Y.Text = "" Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "Y - Breite des Krans" & vbCr
            TextKran_Y.Focus()
        End If
        If TextAufbauGew.Text = "" Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If
        If TextAufbauLaenge.Text = "" OrElse TextAufbauLaenge.Text = 0 Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If
        If TextAufbauZ.Text = "" Then
            DatenFehlen = True
            FehlerMsg = FehlerMsg & "Z - Mitte VA bis Aufbaubeginn" & vbCr

            TextAufbauZ.Focus()
        End If

        ' The message lists the missing fields in check order and appears only once, however many
        ' are missing.
        If DatenFehlen = True Then
            MessageBox.Show(FehlerMsg, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return DatenFehlen
    End Function

    ''' <summary>
    ''' Returns False only when the permitted gross weight exceeds the sum of the three permitted
    ''' axle loads. Example: VA 7100, HA 11500 and HA2 11500 give MaxGG 30100, so GG 32000 fails
    ''' while GG 30100 passes because only a strictly greater value fails.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim DatenPlausibel As Boolean = True

        Dim FehlerMsg As String = ""

        Dim GG As Integer
        Dim MaxGG As Integer

        Dim VA As Integer
        Dim HA As Integer
        Dim HA2 As Integer

        ' These assignments convert the box text to Integer implicitly, so they depend on the
        ' boxes holding whole numbers.
        VA = TextZulVA.Text
        HA = TextZulHA.Text
        HA2 = TextZulHA2.Text

        GG = TextZulGG.Text
        MaxGG = VA + HA + HA2

        If GG > VA + HA + HA2 Then
            DatenPlausibel = False
            FehlerMsg = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & "der Vorder- und Hinterachse zusammen (max. " & MaxGG & " kg)"
            MessageBox.Show(FehlerMsg, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()

        End If

        Return DatenPlausibel
    End Function

    ''' <summary>
    ''' Puts the result area back into its not-yet-calculated state. Colours return to black, values
    ''' become the "____" placeholder or empty, and the drawing labels get their symbol names back.
    ''' </summary>
    Private Sub ClearErgebnis()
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
        ' Marks the stored calculation as not done, so a stale "TRUE" does not outlive the input
        ' change that called this method.
        TextCheckedBerechnung.Text = "FALSE"
        ErrTxtIconsVA.SetError(Label51, "")
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")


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

#End Region

    ''' <summary>
    ''' Runs on each edit of either empty axle load. If either box is empty, or its text does not
    ''' convert to Long, the total is emptied and the results are cleared.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerHA.TextChanged, TextLeerVA.TextChanged
        Dim GesamtLeergewicht As Long
        Dim Gelesen As Integer = 0
        Dim VA As Long
        Dim HA As Long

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


        ' Keeps the previous total before it is overwritten, so that the results are cleared only
        ' when the total really changes.
        If TextLeerGG.Text <> "" Then
            Gelesen = TextLeerGG.Text
        End If


        ' Text that is not a number leaves the total empty, as an empty box does.
        Try
            VA = TextLeerVA.Text
            HA = TextLeerHA.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End Try

        ' Example: VA 5000 and HA 4200 give 9200, which is written back as text. The Long type
        ' keeps the sum from overflowing Integer.
        GesamtLeergewicht = VA + HA

        TextLeerGG.Text = GesamtLeergewicht
        TextLeerGG.ForeColor = Color.Black


        ' The new text is compared numerically with the old total, so retyping a value that leaves
        ' the sum the same keeps the current results.
        If Gelesen <> TextLeerGG.Text Then
            ClearErgebnis()
        End If

    End Sub

    ''' <summary>
    ''' Any of the four inputs being empty only empties WBT and returns, without clearing the
    ''' results, unlike LeerGewichtRechnen.
    ''' </summary>
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextAufbauWB.TextChanged, TextAufbauWB2.TextChanged, TextZulHA.TextChanged, TextZulHA2.TextChanged
        Dim Radstand As Integer
        Dim Gelesen As Integer = 0
        Dim WB1 As Integer
        Dim WB2 As Integer

        Dim HA As Integer
        Dim HA2 As Integer


        If TextZulHA.Text = "" Then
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


        If TextTheoRadstand.Text <> "" Then
            Gelesen = TextTheoRadstand.Text
        End If


        ' Text that is not a number leaves WBT empty, as an empty box does.
        Try
            WB1 = TextAufbauWB.Text
            WB2 = TextAufbauWB2.Text
            HA = TextZulHA.Text
            HA2 = TextZulHA2.Text
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = ""
            Exit Sub
        End Try


        ' Places the rear axle group at the load-weighted point between axle 2 and axle 3,
        ' measured from axle 1. Example: WB1 3500, WB2 1350, rear loads 11500 and 11500 give
        ' 11500*1350/23000 = 675, so 4175. "/" yields a Double that is rounded on assignment to
        ' Integer. If both rear loads are 0, WBT stays empty.
        If HA + HA2 = 0 Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        ' VB rounds the Double to the nearest even number on a tie. With equal rear loads, WB1
        ' 3500 and WB2 1351 give 675.5 + 3500 = 4175.5, stored as 4176.
        Radstand = ((HA2 * WB2) / (HA + HA2)) + WB1


        TextTheoRadstand.Text = Radstand
        TextTheoRadstand.ForeColor = Color.Black


        ' Results are cleared only if WBT changed. Changing both rear loads from 11500 to 10000
        ' keeps WBT at 4175, so the results stay.
        If Gelesen <> TextTheoRadstand.Text Then
            ClearErgebnis()
        End If


    End Sub

    ''' <summary>
    ''' Mirrors the four description boxes into the result table captions with a trailing colon.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextBeschreibung2.TextChanged, TextKran.TextChanged


        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextBeschreibung2.Text & ":"
        Label100.Text = TextKran.Text & ":"

        ' An empty box leaves just ":", which is replaced by the default caption. Text made only
        ' of spaces is kept as it stands.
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
End Class
