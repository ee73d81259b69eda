' Keeps the result area of this control in step with its inputs: one routine resets every result
' label, drawing caption and error icon to a neutral state, and three TextChanged handlers
' recompute or relabel values. The two numeric handlers share one pattern: they remember the
' previous output, recompute it from the inputs, write it back, and call ClearErgebnis only when
' the value actually changed. Blank or non-numeric input blanks the derived box instead. Both
' derived values are integer text, which the handlers later parse back with CInt.
Partial Public Class Control_3Achs_Sattel
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' ClearErgebnis calls SetError on each of these providers, so each must be assigned before
    ''' that routine first runs, or the call raises NullReferenceException.
    ''' </summary>
    Private ErrTxtIconsVA As ErrorProvider 'Fehler-Icon "!" einblenden für VA
    Private ErrTxtIconsHA As ErrorProvider 'Fehler-Icon "!" einblenden für HA
    Private ErrTxtIconsGG As ErrorProvider 'Fehler-Icon "!" einblenden für Gesammt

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
    ''' <summary>
    ''' Its TextChanged event is one of the four that start TheoretischenRadstandBerechnen.
    ''' </summary>
    Friend WithEvents TextAufbauWB As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungWB As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX1 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungLaenge As System.Windows.Forms.Label
    ''' <summary>
    ''' Its TextChanged event, together with that of TextLeerHA, starts LeerGewichtRechnen.
    ''' </summary>
    Friend WithEvents TextLeerVA As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Löscht Berechnungsergebnisse falls nötig
    ''' </summary>
    Private Sub ClearErgebnis()
        ' Colours are reset before the texts, so a cleared result never keeps a highlight from an
        ' earlier run.
        LabelVA.ForeColor = Color.Black
        LabelHA.ForeColor = Color.Black
        LabelProzVA.ForeColor = Color.Black
        LabelProzHA.ForeColor = Color.Black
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
        ' "____" marks a value that has not been calculated, while the labels set to "" below hold
        ' units or percentages that simply disappear.
        LabelVA.Text = "____"
        LabelHA.Text = "____"
        LabelProzVA.Text = "____"
        Label119.Text = "____"
        LabelProzHA.Text = "____"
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

        'Prozentangaben entfernen (aus Kopie sonst übernommen sonst wird programm unübersichtlich (sorry))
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

        ' A text box serves as a flag here; "FALSE" records that no calculation result is
        ' currently shown.
        TextCheckedBerechnung.Text = "FALSE"

        'Meldet keinen Fehler mehr falls keine Eingabe vorhanden
        ErrTxtIconsVA.SetError(Label51, "")
        ' Passing an empty message makes the ErrorProvider remove the icon beside the label.
        ' Label51 and Label57 share the VA provider.
        ErrTxtIconsVA.SetError(Label57, "")
        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")

        'Länge in der Zeichnung löschen
        LabelZeichnungLaenge.Text = "SV"
        ' The drawing returns to its symbolic captions (SV, WB1, WB2, WBT, X1, X2) in place of
        ' measured lengths.
        LabelZeichnungWB.Text = "WB1"
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"

    End Sub
    ''' <summary>
    ''' Berechnung der Leermassen (neue Gesammt gewicht Anzeige)
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        ' Emptying either weight blanks the total and clears the results.
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        ' Both halves are required; the total is not shown from one side alone.
        If TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        ' SaveC keeps the previous total so the results are only discarded when the total really
        ' changes. An empty total counts as 0.
        Dim SaveC As Integer = 0
        Dim C As Long
        Dim A As Long
        Dim B As Long

        If TextLeerGG.Text <> "" Then
            SaveC = CInt(TextLeerGG.Text)
        End If

        ' CLng throws on non-numeric text, which blanks the total as an empty box does.
        Try
            A = CLng(TextLeerVA.Text)
            B = CLng(TextLeerHA.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End Try

        ' Example: A=7000 and B=12000 give C=19000.
        C = A + B

        TextLeerGG.Text = CStr(C)
        'Text für Gesammt_Gewicht Schwarz machen
        TextLeerGG.ForeColor = Color.Black

        ' Example: a previous total of 19000 that becomes 19500 clears the results, while a
        ' retyped value that again sums to 19000 keeps them. On the first run SaveC is 0, so any
        ' non-zero total clears.
        If SaveC <> CDbl(TextLeerGG.Text) Then
            ClearErgebnis()
        End If

    End Sub
    ''' <summary>
    ''' Berechnung vom theoretischen Radstand
    ''' Gilt für Trucks, Sattelzüge, Doppelstockanhänger, etc.
    ''' </summary>
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As Object, ByVal e As EventArgs) Handles TextZulHA.TextChanged, TextZulHA2.TextChanged, TextAufbauWB.TextChanged, TextAufbauWB2.TextChanged
        ' Unlike LeerGewichtRechnen, a blank input here only empties the wheelbase box and does
        ' not call ClearErgebnis.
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

        ' SaveC keeps the previous wheelbase so that an unchanged value leaves the results alone.
        ' An empty box counts as 0.
        Dim SaveC As Integer = 0
        Dim C As Integer
        Dim D As Integer
        Dim F As Integer

        If TextTheoRadstand.Text <> "" Then
            SaveC = CInt(TextTheoRadstand.Text)
        End If

        ' All four inputs must be integer text. CInt throws InvalidCastException on anything else,
        ' which blanks the wheelbase as an empty box does.
        Dim A As Integer
        Dim B As Integer
        Try
            ' D and F are the two distances, and A and B are the two loads that weight them in the
            ' formula below.
            D = CInt(TextAufbauWB.Text)
            F = CInt(TextAufbauWB2.Text)

            A = CInt(TextZulHA.Text)
            B = CInt(TextZulHA2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = ""
            Exit Sub
        End Try

        ' Worked example: A=11500, B=11500, D=3600, F=1350 gives 11500*1350/23000 + 3600 = 675 +
        ' 3600 = 4275. B*F is Integer arithmetic, so a product above Integer.MaxValue raises
        ' OverflowException. "/" then yields a Double, and CInt rounds halves to even. If A+B is
        ' zero, the wheelbase is blanked and nothing is divided.
        If A + B = 0 Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If

        C = CInt((B * F) / (A + B) + D)

        ' The rounded integer is written back as plain digits, so the CInt at the start of the
        ' next call can read it again.
        TextTheoRadstand.Text = CStr(C)
        'Text für Gesammt_Gewicht Schwarz machen
        TextTheoRadstand.ForeColor = Color.Black

        ' Example: if the previous wheelbase was 4275 and the inputs again give 4275, the results
        ' stay; any other value, or a previously empty box, clears them.
        If SaveC <> CDbl(TextTheoRadstand.Text) Then
            ClearErgebnis()
        End If

    End Sub
    ''' <summary>
    ''' Update (Beschriftung) der Ergbnisse 
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As EventArgs) Handles TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextBeschreibung2.TextChanged, TextBeschreibung3.TextChanged
        ' Each row caption is the description text followed by a colon, so an empty description
        ' leaves just ":".
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextBeschreibung2.Text & ":"
        Label100.Text = TextBeschreibung3.Text & ":"

        ' A caption that is only ":" falls back to its default, e.g. an empty driver description
        ' becomes "Fahrer:". The other three rows fall back to "Sonstiges 1:" to "Sonstiges 3:".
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
            Label100.Text = "Sonstiges 3:"
        End If

    End Sub

End Class
