' Validates the permitted loads of a three-axle truck, keeps derived inputs up to date and resets
' the result display of the control. Text-change handlers recompute the theoretical wheelbase and
' the total unladen weight as the user types. When a derived value changes, they call
' ClearErgebnis so that results from an earlier calculation are never shown next to changed
' inputs. AlleDatenPlausibel checks the permitted gross weight before a calculation, and
' UpdateErgebnisTabelle copies the user's descriptions into the captions of the result table. The
' four error providers are shared state that ClearErgebnis relies on.
Imports System.Math

Partial Public Class Control_3Achs_Unterfalt
    Inherits System.Windows.Forms.UserControl

    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label85 As System.Windows.Forms.Label
    Friend WithEvents Label77 As System.Windows.Forms.Label
    Friend WithEvents Label83 As System.Windows.Forms.Label
    Friend WithEvents Label109 As System.Windows.Forms.Label
    Friend WithEvents Label81 As System.Windows.Forms.Label
    Friend WithEvents Label90 As System.Windows.Forms.Label
    Friend WithEvents Label111 As System.Windows.Forms.Label
    Friend WithEvents Label88 As System.Windows.Forms.Label
    Friend WithEvents Label113 As System.Windows.Forms.Label
    Friend WithEvents Label86 As System.Windows.Forms.Label
    Friend WithEvents Label115 As System.Windows.Forms.Label
    Friend WithEvents Label95 As System.Windows.Forms.Label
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
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauWB As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungWB As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX1 As System.Windows.Forms.Label
    Friend WithEvents LabelProzUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungZ As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungLaenge As System.Windows.Forms.Label
    Friend WithEvents TextLeerVA As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents TextZulVA As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungA As System.Windows.Forms.Label

#Region "Globale Variablen"

    ''' <summary>
    ''' ClearErgebnis calls SetError on every one of these providers, so each must hold an instance
    ''' before any handler can reach ClearErgebnis, or that call throws.
    ''' </summary>
    Private ErrTxtIconsVA, ErrTxtIconsHA, ErrTxtIconsGG, ErrTxtIconsUeberhang As ErrorProvider

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Returns False only when the permitted gross weight exceeds the sum of the three permitted
    ''' axle loads. In that case it also shows a message and puts focus on the gross-weight box. For
    ''' example, with axle loads 7000, 11500 and 11500, the limit is 30000: a gross weight of 32000
    ''' fails, and exactly 30000 passes.
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean

        Dim plausibel As Boolean = True 'Flag
        Dim strErrMeldung As String = "" 'Fehlermeldung
        Dim zulGG, AchslastGes, zulVA, zulHA, zulHA2 As Integer

        ' CInt throws on empty or non-numeric text and nothing here catches it, so all four boxes
        ' must hold numbers before this check is called.
        zulVA = CInt(Me.TextZulVA.Text)
        zulHA = CInt(Me.TextZulHA.Text)
        zulHA2 = CInt(Me.TextZulHA2.Text)
        zulGG = CInt(Me.TextZulGG.Text)
        ' The sum is kept only for the message text; the comparison below adds the three loads
        ' again.
        AchslastGes = zulVA + zulHA + zulHA2

        If zulGG > zulVA + zulHA + zulHA2 Then

            plausibel = False
            strErrMeldung = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & _
                            "der Vorder- und Hinterachse zusammen (max. " & AchslastGes & " kg)"

            MessageBox.Show(strErrMeldung, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Hand)
            Me.TextZulGG.Focus()

        End If

        Return plausibel

    End Function

    ''' <summary>
    ''' Puts every result label back to its placeholder ("____" or empty) in black, so that colours
    ''' marking out-of-range values from a previous run disappear as well.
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
        Me.LabelProzVA.Text = "____"
        Me.Label119.Text = "____"
        Me.LabelProzHA.Text = "____"
        Me.LabelProzUeberhang.Text = "____"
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
        ' The calculation flag is reset together with the display, so it never claims a
        ' calculation once the results have been blanked.
        Me.TextCheckedBerechnung.Text = "FALSE"

        ' Setting an empty message removes the icon that the ErrorProvider shows next to the
        ' label. Label57 is cleared through the front-axle provider as well.
        Me.ErrTxtIconsVA.SetError(Label51, "")
        Me.ErrTxtIconsVA.SetError(Label57, "")
        Me.ErrTxtIconsHA.SetError(Label52, "")
        Me.ErrTxtIconsGG.SetError(Label120, "")
        Me.ErrTxtIconsUeberhang.SetError(Label63, "")

        ' The dimension labels of the drawing get back their symbolic names in place of measured
        ' values. The leading spaces are part of these placeholder texts.
        Me.LabelZeichnungLaenge.Text = "AL"
        Me.LabelZeichnungUeberhang.Text = "       Überhang"
        Me.LabelZeichnungWB.Text = "WB1"
        Me.LabelZeichnungWB2.Text = "WB2"
        Me.LabelZeichnungWBT.Text = "WBT"
        Me.LabelZeichnungX1.Text = "X1"
        Me.LabelZeichnungX2.Text = "X2"
        Me.LabelZeichnungZ.Text = "Z"
        Me.LabelZeichnungA.Text = "    A"

    End Sub

#End Region

#Region "Eventmethoden"

    ''' <summary>
    ''' One handler serves all four boxes, so sender is ignored and every input is read again on
    ''' each change. The theoretical wheelbase is WB1 + WB2 * HA2 / (HA1 + HA2), with the rear axle
    ''' loads as weights. For example, WB1 3500, WB2 1350 and HA1 = HA2 = 11500 give 1350 * 11500 /
    ''' 23000 = 675, so the result is 4175.
    ''' </summary>
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextZulHA.TextChanged, TextZulHA2.TextChanged, TextAufbauWB.TextChanged, TextAufbauWB2.TextChanged
        ' Any empty input blanks the wheelbase and stops. These early exits, like those below, do
        ' not call ClearErgebnis.
        If Me.TextZulHA.Text = "" Then Me.TextTheoRadstand.Text = "" : Exit Sub
        If Me.TextZulHA2.Text = "" Then Me.TextTheoRadstand.Text = "" : Exit Sub
        If Me.TextAufbauWB.Text = "" Then Me.TextTheoRadstand.Text = "" : Exit Sub
        If Me.TextAufbauWB2.Text = "" Then Me.TextTheoRadstand.Text = "" : Exit Sub

        Dim intTheorRadstand As Integer = 0

        ' The old wheelbase is read before it is overwritten, so that results are cleared only
        ' when the value really changes.
        If Me.TextTheoRadstand.Text <> "" Then
            intTheorRadstand = CInt(Me.TextTheoRadstand.Text)
        End If

        ' Non-numeric text in these boxes makes CInt throw, which empties the result as for an
        ' empty input.
        Dim intAufbauWB1 As Integer
        Dim intAufbauwb2 As Integer
        Dim intZulHA1 As Integer
        Dim intZulHA2 As Integer
        Try
            intAufbauWB1 = CInt(Me.TextAufbauWB.Text)
            intAufbauwb2 = CInt(Me.TextAufbauWB2.Text)
            intZulHA1 = CInt(Me.TextZulHA.Text)
            intZulHA2 = CInt(Me.TextZulHA2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            Me.TextTheoRadstand.Text = ""
            Exit Sub
        End Try

        Dim intNeuerTheoRadstand As Integer

        ' If the permitted rear axle loads add up to 0, the result is emptied as for an empty input.
        If intZulHA1 + intZulHA2 = 0 Then Me.TextTheoRadstand.Text = "" : Exit Sub

        ' "/" divides as Double, so the fraction is kept until CInt rounds the whole sum to the
        ' nearest integer, with ties going to the even number.
        intNeuerTheoRadstand = CInt((intZulHA2 * intAufbauwb2) / (intZulHA1 + intZulHA2) + intAufbauWB1)

        Me.TextTheoRadstand.Text = CStr(intNeuerTheoRadstand)
        Me.TextTheoRadstand.ForeColor = Color.Black
        ' Retyping the same value, or changing inputs in a way that leaves the rounded wheelbase
        ' equal, keeps the current results.
        If intTheorRadstand <> CDbl(Me.TextTheoRadstand.Text) Then ClearErgebnis()

    End Sub

    ''' <summary>
    ''' Adds the front and rear unladen weights into the total, for example 4200 + 3100 = 7300.
    ''' Unlike the wheelbase handler, an empty or non-numeric input here also clears the results.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        'Alle Texboxen explizit prüfen!
        'Entprechend alle Textboxen aufzählen

        If Me.TextLeerVA.Text = "" Then Me.TextLeerGG.Text = "" : ClearErgebnis() : Exit Sub
        If Me.TextLeerHA.Text = "" Then Me.TextLeerGG.Text = "" : ClearErgebnis() : Exit Sub

        Dim gesLeerGewicht, leerGewichtVA, leerGewichtHA As Long
        Dim intLeerGewicht As Integer = 0
        ' The previous total is captured first, so that the results are cleared only if the new
        ' total differs from it.
        If Me.TextLeerGG.Text <> "" Then
            intLeerGewicht = CInt(Me.TextLeerGG.Text)
        End If
        ' Non-numeric text empties the total as an empty box does.
        Try
            leerGewichtVA = CLng(Me.TextLeerVA.Text)
            leerGewichtHA = CLng(Me.TextLeerHA.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            Me.TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End Try

        gesLeerGewicht = leerGewichtVA + leerGewichtHA
        Me.TextLeerGG.Text = CStr(gesLeerGewicht)

        Me.TextLeerGG.ForeColor = Color.Black
        If intLeerGewicht <> CDbl(Me.TextLeerGG.Text) Then

            ClearErgebnis()

        End If

    End Sub

    ''' <summary>
    ''' Runs on every keystroke in any of the four description boxes and rebuilds all four captions,
    ''' each followed by a colon.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
    TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextBeschreibung2.TextChanged, TextSELLAVIO.TextChanged

        Me.Label85.Text = Me.TextFahrerBeschreibung.Text & ":"
        Me.Label90.Text = Me.TextBeschreibung1.Text & ":"
        Me.Label95.Text = Me.TextBeschreibung2.Text & ":"
        Me.Label100.Text = Me.TextSELLAVIO.Text & ":"

        'Wenn Textbox gelöscht, dann wieder default setzen
        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges 1:"
        If Label95.Text = ":" Then Label95.Text = "Sonstiges 2:"
        If Label100.Text = ":" Then Label100.Text = "Ladebordwand:"

    End Sub

#End Region

End Class
