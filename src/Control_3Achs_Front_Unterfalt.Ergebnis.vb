' Holds the result-side logic of a user control for a three-axle vehicle. TextChanged handlers
' derive the empty total weight and the theoretical wheelbase WBT as their inputs change, and
' rename the result table headings from description boxes. EsFehlenNochDaten reports required
' inputs that are empty or zero, and AlleDatenPlausibel checks the gross weight against the sum of
' the axle loads; each shows a message box and moves focus to an offending box. AlleDatenPlausibel
' converts the axle-load boxes with CInt, so it relies on EsFehlenNochDaten having found them
' filled. ClearErgebnis returns result labels, colors, error icons and drawing captions to their
' blank state and sets TextCheckedBerechnung to FALSE; both derivation handlers call it when their
' derived value changes.
Partial Public Class Control_3Achs_Front_Unterfalt
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' One ErrorProvider per result area; ClearErgebnis removes their icons by giving an empty
    ''' message to Label51 and Label57 (ErrTxtIconsVA), Label52 (ErrTxtIconsHA), Label120
    ''' (ErrTxtIconsGG) and Label63 (ErrTxtIconsUeberhang).
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider

    ''' <summary>
    ''' WithEvents lets the Handles clauses below attach to these controls, as they do for TextKran,
    ''' TextSELLAVIO, TextAufbauWB, TextAufbauWB2, TextZulHA2 and TextLeerVA.
    ''' </summary>
    Friend WithEvents Label91 As System.Windows.Forms.Label
    Friend WithEvents Label120 As System.Windows.Forms.Label
    Friend WithEvents Label100 As System.Windows.Forms.Label
    Friend WithEvents Label98 As System.Windows.Forms.Label
    Friend WithEvents LabelGG As System.Windows.Forms.Label
    Friend WithEvents Label117 As System.Windows.Forms.Label
    Friend WithEvents Label93 As System.Windows.Forms.Label
    Friend WithEvents Label96 As System.Windows.Forms.Label
    Friend WithEvents Label103 As System.Windows.Forms.Label
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents Label101 As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents TextKran_A As System.Windows.Forms.TextBox
    Friend WithEvents TextSELLAVIO As System.Windows.Forms.TextBox
    Friend WithEvents TextSELLAVIO_A As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The LabelZeichnung captions are reset to fixed texts by ClearErgebnis, leading spaces
    ''' included.
    ''' </summary>
    Friend WithEvents LabelZeichnungA2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungY As System.Windows.Forms.Label
    Friend WithEvents TextKran_Y As System.Windows.Forms.TextBox
    Friend WithEvents TextKran As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungA1 As System.Windows.Forms.Label
    Friend WithEvents TextTheoRadstand As System.Windows.Forms.TextBox
    Friend WithEvents TextAufbauWB2 As System.Windows.Forms.TextBox
    Friend WithEvents TextAufbauWB As System.Windows.Forms.TextBox
    Friend WithEvents TextZulHA2 As System.Windows.Forms.TextBox
    Friend WithEvents LabelZeichnungWB2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungWB As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX2 As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungX1 As System.Windows.Forms.Label
    Friend WithEvents LabelProzUeberhang As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungZ As System.Windows.Forms.Label
    Friend WithEvents LabelZeichnungLaenge As System.Windows.Forms.Label
    Friend WithEvents TextLeerVA As System.Windows.Forms.TextBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents TextAufbauLaenge As System.Windows.Forms.TextBox

    ' PRÜFEN OB ALLE WICHTIGEN WERTE VORHANDEN SIND
    Private Function EsFehlenNochDaten() As Boolean

        ' Fehler is True when something is missing, so a caller should continue only on False;
        ' every check runs, so one message lists all gaps instead of stopping at the first.
        Dim Fehler As Boolean = False

        ' Fehlermeldung Kozeptionieren
        Dim MsgText As String = "Es fehlen noch folgende Werte für die Berechnung:" + vbCr + vbCr

        ' ZULÄSSIGE ACHSLASTEN PRÜFEN
        If TextZulVA.Text = "" OrElse CDbl(TextZulVA.Text) = 0 Then
            ' Each failing check calls Focus, so the focus ends on the last missing box in this
            ' order, e.g. TextAufbauZ whenever it is empty.
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "zul. Achslast Vorderachse" + vbCr
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse CDbl(TextZulHA.Text) = 0 Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "zul. Achslast 1. Hinterachse" + vbCr
            TextZulHA.Focus()
        End If

        ' Only emptiness is tested here, so a second rear axle load of 0 passes; with a nonzero
        ' first rear axle it then makes WBT equal to WB1.
        If TextZulHA2.Text = "" Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "zul. Achslast 2. Hinterachse" + vbCr
            TextZulHA2.Focus()
        End If

        If TextZulGG.Text = "" OrElse CDbl(TextZulGG.Text) = 0 Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "zul. Gesamtgewicht" + vbCr
            TextZulGG.Focus()
        End If


        ' ACHSLASTEN LEER PRÜFEN
        If TextLeerVA.Text = "" OrElse CDbl(TextLeerVA.Text) = 0 Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "Fahrgestell leer Vorderachse" + vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse CDbl(TextLeerHA.Text) = 0 Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "Fahrgestell leer Hinterachsen" + vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse CDbl(TextLeerGG.Text) = 0 Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "Fahrgestell Leergewicht" + vbCr
            TextLeerGG.Focus()
        End If

        ' ACHSABSTÄNDE PRÜFEN
        If TextAufbauWB.Text = "" OrElse CDbl(TextAufbauWB.Text) = 0 Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "WB1 - Radstand von 1. - 2. Achse" + vbCr
            TextAufbauWB.Focus()
        End If

        If TextAufbauWB2.Text = "" OrElse CDbl(TextAufbauWB2.Text) = 0 Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "WB2 - Radstand von 2. - 3. Achse" + vbCr
            TextAufbauWB2.Focus()
        End If

        ' WBT is filled by TheoretischenRadstandBerechnen, which leaves it empty when any of its
        ' four inputs is empty or not a number, or when both rear axle loads are 0.
        If TextTheoRadstand.Text = "" Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "WBT - Theoretischer Radstand" + vbCr
            TextTheoRadstand.Focus()
        End If

        ' GEWICHTE UND MASSE PRÜFEN
        If TextKranGewicht.Text = "" Then
            ' The weights and positions in this block are tested only for emptiness, so 0 is
            ' accepted as an entry.
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "Gewicht des Krans" + vbCr
            TextKranGewicht.Focus()
        End If

        If TextKran_A.Text = "" Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "A1 - Schwerpunkt des Krans" + vbCr
            TextKran_A.Focus()
        End If

        If TextKran_Y.Text = "" Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "Y1 - Breite des Krans" + vbCr
            TextKran_Y.Focus()
        End If

        If TextSELLAVIOGewicht.Text = "" Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "Gewicht Ladebordwand" + vbCr
            TextSELLAVIOGewicht.Focus()
        End If

        If TextSELLAVIO_A.Text = "" Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "A2 - Schwerpunkt der Ladebordwand" + vbCr
            TextSELLAVIO_A.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "Gewicht Nutzlast/Aufbau" + vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" OrElse CDbl(TextAufbauLaenge.Text) = 0 Then
            ' Unlike the other entries in this block, AL is rejected when 0 as well as when empty.
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "AL - Aufbaulänge außen" + vbCr
            TextAufbauLaenge.Focus()
        End If

        If TextAufbauZ.Text = "" Then
            Fehler = True ' Fehler aufzeichnen
            MsgText = MsgText + "Z - Mitte VA bis Kranbeginn" + vbCr
            TextAufbauZ.Focus()
        End If

        'Wenn Fehler gefunden wurden, dann Messagebox anzeigen
        If Fehler Then
            ' The message is the heading, two line breaks, then one line per missing value in the
            ' order checked above.
            MessageBox.Show(MsgText, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        'Übergeben ob Fehler vorhanden sind
        Return Fehler

    End Function


    ' PRÜFEN OB EINGABEWERTE PLAUSIBEL
    Private Function AlleDatenPlausibel() As Boolean
        ' Returns True when the inputs pass, the opposite sense of EsFehlenNochDaten. CInt below
        ' throws on empty text, so this check needs EsFehlenNochDaten to have passed first.
        Dim DatenPlausibel As Boolean = True

        ' Fehlermeldung vorbereiten
        Dim MsgText As String = ""

        ' Gesamtgewicht muss kleiner/gleich sein Summe von VA + HA
        Dim GG As Integer
        Dim Sum As Integer
        Dim VA As Integer
        Dim HA1 As Integer
        Dim HA2 As Integer

        ' CInt rounds decimal entries to whole kilograms, with .5 going to the even number, before
        ' the sum is formed.
        VA = CInt(TextZulVA.Text)
        HA1 = CInt(TextZulHA.Text)
        HA2 = CInt(TextZulHA2.Text)
        GG = CInt(TextZulGG.Text)

        Sum = VA + HA1 + HA2


        ' Example: axle loads 7100 + 11500 + 11500 = 30100; a gross weight of 32000 fails and the
        ' message quotes 30100 kg, while 30100 or less passes, so equality is allowed.
        If GG > VA + HA1 + HA2 Then
            DatenPlausibel = False
            MsgText = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & "der Vorder- und Hinterachse zusammen (max. " & Sum & " kg)"
            MessageBox.Show(MsgText, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()
        End If

        Return DatenPlausibel

    End Function


    ' ERGEBNISBEREICHE FÄRBEN ( SCHWARZ )
    Private Sub ClearErgebnis()

        ' LeerGewichtRechnen calls this when an input is emptied or its total changes, and
        ' TheoretischenRadstandBerechnen when WBT changes, so results from older inputs do not
        ' stay beside new values.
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

        ' Ergebnisbereiche leeren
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

        ' Flag für erfolgreiche Berechnung rücksetzen
        TextCheckedBerechnung.Text = "FALSE"

        ' Icons bei Fehleingabe löschen
        ErrTxtIconsVA.SetError(Label51, "")
        ' An empty message removes the ErrorProvider icon from that label; Label57 is also emptied
        ' above, so both its text and its icon are cleared.
        ErrTxtIconsVA.SetError(Label57, "")

        ErrTxtIconsHA.SetError(Label52, "")

        ErrTxtIconsGG.SetError(Label120, "")

        ErrTxtIconsUeberhang.SetError(Label63, "")

        ' Zeichnungsbeschriftung wieder herstellen
        LabelZeichnungLaenge.Text = "AL"
        ' Drawing captions are set back to fixed texts, including their leading spaces, undoing
        ' any values written into them.
        LabelZeichnungUeberhang.Text = "       Überhang"
        LabelZeichnungWB.Text = "WB1"
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z "
        LabelZeichnungA1.Text = "A1"
        LabelZeichnungA2.Text = "      A2"
        LabelZeichnungY.Text = "Y"

    End Sub

    ' GEWICHT LEER
    Private Sub LeerGewichtRechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged

        ' Wenn eine der Textboxen leer ist abbrechen
        If TextLeerVA.Text = "" Then
            ' The total needs both axle values, so either box empty blanks it and clears all
            ' results at once.
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        If TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End If

        ' CLng rounds decimal entries to whole numbers, e.g. 3100.4 becomes 3100, before they are
        ' added.
        Dim Leer_VA As Long
        Dim Leer_HA As Long
        Dim LeerGG As Long

        ' Variable zum Vergleich, ob noch mal (nach Reset des Werts) neu berechnet wurde
        Dim leer_old As Integer = 0

        ' leer_old keeps the total from before this change; it stays 0 when the box was empty.
        If TextLeerGG.Text <> "" Then
            leer_old = CInt(TextLeerGG.Text)
        End If

        ' Fahrgestellgewicht Leergewicht errechnen

        ' Text that is not a number leaves the total empty, as an empty box does.
        Try
            Leer_VA = CLng(TextLeerVA.Text)
            Leer_HA = CLng(TextLeerHA.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End Try
        LeerGG = Leer_VA + Leer_HA

        ' und anzeigen
        TextLeerGG.Text = CStr(LeerGG)
        TextLeerGG.ForeColor = Color.Black

        'erneutes Berechnen Ergebnisse löschen
        If leer_old <> CDbl(TextLeerGG.Text) Then
            ' Results are cleared only when the total really changes. Example: VA 5200 and HA 3100
            ' give 8300; changing HA to 3100.4 still gives 8300, so earlier results stay.
            ClearErgebnis()
        End If

    End Sub


    ' THEORETISCHER RADSTAND
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextZulHA.TextChanged, TextAufbauWB2.TextChanged, TextAufbauWB.TextChanged, TextZulHA2.TextChanged
        ' Wenn eine der Textboxen leer ist abbrechen
        If TextZulHA.Text = "" Then
            ' Any of the four inputs empty blanks WBT; unlike LeerGewichtRechnen, these early
            ' exits do not call ClearErgebnis.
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


        Dim WB As Integer
        Dim WB2 As Integer
        Dim Rad As Integer

        ' Variable zum Vergleich, ob noch mal (nach Reset des Werts) neu berechnet wurde
        Dim rad_old As Integer = 0

        ' rad_old is the previous WBT, or 0 when the box was empty, and decides below whether
        ' results are cleared.
        If TextTheoRadstand.Text <> "" Then rad_old = CInt(TextTheoRadstand.Text)

        ' Theoretischen Radstand Wert errechnen

        Dim ZulHA As Integer
        Dim ZulHA2 As Integer

        ' Text that is not a number leaves WBT empty, as an empty box does.
        Try
            ' CInt also rounds decimal distances and loads before the formula uses them.
            WB = CInt(TextAufbauWB.Text)
            WB2 = CInt(TextAufbauWB2.Text)
            ZulHA = CInt(TextZulHA.Text)
            ZulHA2 = CInt(TextZulHA2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = ""
            Exit Sub
        End Try

        ' WBT = WB1 + WB2 * HA2 / (HA1 + HA2), the load-weighted point between the two rear axles.
        ' Example: WB1 3900, WB2 1350, HA1 11500, HA2 11500 gives 3900 + 675 = 4575. "/" yields a
        ' Double, so CInt rounds the result to even on .5. If both rear axle loads are 0, WBT stays
        ' empty.
        If ZulHA + ZulHA2 = 0 Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If
        Rad = CInt(((ZulHA2 * WB2) / (ZulHA + ZulHA2)) + WB)

        ' und anzeigen
        TextTheoRadstand.Text = CStr(Rad)
        ' The new WBT is shown in black and compared with rad_old; in the example above, changing
        ' both rear axle loads to 10000 keeps 4575, so results are not cleared.
        TextTheoRadstand.ForeColor = Color.Black

        'erneutes Berechnen Ergebnisse löschen
        If rad_old <> CDbl(TextTheoRadstand.Text) Then ClearErgebnis()
    End Sub


    ' ERGEBNISTABELLEN 1-3 LABELS DEN EINGABEN ANPASSEN
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextFahrerBeschreibung.TextChanged, TextBeschreibung1.TextChanged, TextSELLAVIO.TextChanged, TextKran.TextChanged
        ' ERGEBNISTABELLE 2
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        ' A change in any of the four description boxes rewrites all four headings, each being the
        ' box text plus a colon, e.g. "Kran 2" becomes "Kran 2:".
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextKran.Text & ":"
        Label100.Text = TextSELLAVIO.Text & ":"

        ' An empty description leaves just ":", which is replaced by a fixed heading; text of only
        ' spaces gives " :" and is shown as it is.
        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges:"
        If Label95.Text = ":" Then Label95.Text = "Kran:"
        If Label100.Text = ":" Then Label100.Text = "Ladebordwand:"

    End Sub


End Class
