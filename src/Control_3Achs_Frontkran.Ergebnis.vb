' Part of a user control for a three-axle truck with a front crane. It checks that the input
' fields are filled in and plausible, resets the result display, and keeps two derived fields up
' to date: the empty total weight and the theoretical wheelbase WBT. Edits to the empty axle
' weights recompute the empty total. Edits to the rear axle loads or wheelbases recompute WBT.
' Whenever a derived value actually changes, ClearErgebnis wipes the result labels and error
' icons, so earlier figures are not left beside the new inputs. The description fields feed the
' row captions of the result table.
Partial Public Class Control_3Achs_Frontkran
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' The four ErrorProvider fields show a cross icon beside result labels for the front axle,
    ''' rear axle, total weight and overhang. ClearErgebnis removes these icons by setting an empty
    ''' message.
    ''' </summary>
    Private ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Private ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider
    Friend WithEvents TextAufbauLaenge As System.Windows.Forms.TextBox
    Friend WithEvents TextLeerHA As System.Windows.Forms.TextBox
    Friend WithEvents TextZulHA As System.Windows.Forms.TextBox
    Friend WithEvents TextAufbauZ As System.Windows.Forms.TextBox
    Friend WithEvents TextKran_Y As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents LabelProzHA As System.Windows.Forms.Label
    Friend WithEvents Label119 As System.Windows.Forms.Label
    Friend WithEvents LabelProzVA As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents Label65 As System.Windows.Forms.Label
    Friend WithEvents Label128 As System.Windows.Forms.Label
    Friend WithEvents Label129 As System.Windows.Forms.Label
    Friend WithEvents Label130 As System.Windows.Forms.Label
    Friend WithEvents Label131 As System.Windows.Forms.Label
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label132 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label118 As System.Windows.Forms.Label
    Friend WithEvents Label124 As System.Windows.Forms.Label
    Friend WithEvents Label125 As System.Windows.Forms.Label
    Friend WithEvents LabelVA As System.Windows.Forms.Label
    Friend WithEvents Label126 As System.Windows.Forms.Label
    Friend WithEvents LabelHA As System.Windows.Forms.Label
    Friend WithEvents Label127 As System.Windows.Forms.Label
    Friend WithEvents Label69 As System.Windows.Forms.Label
    Friend WithEvents Label68 As System.Windows.Forms.Label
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
    Friend WithEvents LabelZeichnungY As System.Windows.Forms.Label


#Region "Prüfung auf leere Eingabefelder "

    ''' <summary>
    ''' Returns True if any required value is missing. It checks every field rather than stopping at
    ''' the first gap, so one message box lists all missing entries. For most fields the text "0"
    ''' also counts as missing, because the comparison with 0 converts the text to a number. Each
    ''' failed check moves the focus, so the focus ends on the last missing field in check order.
    ''' </summary>
    Private Function EsFehlenNochDaten() As Boolean

        Dim zwErg As Boolean = False
        Dim zwText As String = "Es fehlen noch folgende Werte für die Berechnung:" & vbCr & vbCr

        If TextZulVA.Text = "" OrElse TextZulVA.Text = 0 Then
            zwErg = True
            zwText += "zul. Achslast Vorderachse" & vbCr
            TextZulVA.Focus()
        End If

        If TextZulHA.Text = "" OrElse TextZulHA.Text = 0 Then
            zwErg = True
            zwText += "zul. Achslast 1. Hinterachse" & vbCr
            TextZulHA.Focus()
        End If

        ' Only emptiness is checked here, so a second rear axle load of 0 passes. The same holds
        ' for WBT, crane weight, Z, A, Y and the body weight below.
        If TextZulHA2.Text = "" Then
            zwErg = True
            zwText += "zul. Achslast 2. Hinterachse" & vbCr
            TextZulHA2.Focus()
        End If

        If TextZulGG.Text = "" OrElse TextZulGG.Text = 0 Then
            zwErg = True
            zwText += "zul. Gesamtgewicht" & vbCr
            TextZulGG.Focus()
        End If


        If TextLeerVA.Text = "" OrElse TextLeerVA.Text = 0 Then
            zwErg = True
            zwText += "Fahrgestell leer Vorderachse" & vbCr
            TextLeerVA.Focus()
        End If

        If TextLeerHA.Text = "" OrElse TextLeerHA.Text = 0 Then
            zwErg = True
            zwText += "Fahrgestell leer Hinterachsen" & vbCr
            TextLeerHA.Focus()
        End If

        If TextLeerGG.Text = "" OrElse TextLeerGG.Text = 0 Then
            zwErg = True
            zwText += "Fahrgestell Leergewicht" & vbCr
            TextLeerGG.Focus()
        End If

        If TextAufbauWB.Text = "" OrElse TextAufbauWB.Text = 0 Then
            zwErg = True
            zwText += "WB1 - Radstand von 1. - 2. Achse" & vbCr
            TextAufbauWB.Focus()
        End If

        If TextAufbauWB2.Text = "" OrElse TextAufbauWB2.Text = 0 Then
            zwErg = True
            zwText += "WB2 - Radstand von 2. - 3. Achse" & vbCr
            TextAufbauWB2.Focus()
        End If

        ' WBT is filled by TheoretischenRadstandBerechnen. It is blank when any of that method's
        ' inputs is empty or not numeric, so this check also catches those cases.
        If TextTheoRadstand.Text = "" Then
            zwErg = True
            zwText += "WBT - Theoretischer Radstand" & vbCr
            TextTheoRadstand.Focus()
        End If

        If TextKranGewicht.Text = "" Then
            zwErg = True
            zwText += "Gewicht des Krans" & vbCr
            TextKranGewicht.Focus()
        End If

        If TextAufbauZ.Text = "" Then
            zwErg = True
            zwText += "Z - Mitte VA bis Kranbeginn" & vbCr
            TextAufbauZ.Focus()
        End If

        If TextKran_A.Text = "" Then
            zwErg = True
            zwText += "A - Schwerpunkt des Krans" & vbCr
            TextKran_A.Focus()
        End If

        If TextKran_Y.Text = "" Then
            zwErg = True
            zwText += "Y - Breite des Krans" & vbCr
            TextKran_Y.Focus()
        End If

        If TextAufbauGew.Text = "" Then
            zwErg = True
            zwText += "Gewicht Nutzlast/Aufbau" & vbCr
            TextAufbauGew.Focus()
        End If

        If TextAufbauLaenge.Text = "" OrElse TextAufbauLaenge.Text = 0 Then
            zwErg = True
            zwText += "AL - Aufbaulänge außen" & vbCr
            TextAufbauLaenge.Focus()
        End If


        ' The message appears once and only if something was missing. It carries the header plus
        ' one line per missing value.
        If zwErg = True Then
            MessageBox.Show(zwText, "AXLE-LOAD 2.0 - fehlende Werte", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If

        Return zwErg
    End Function

    ''' <summary>
    ''' Returns False when the permitted total weight exceeds the sum of the three permitted axle
    ''' loads. That is the only rule tested here. It reads the four fields with CInt, so they are
    ''' expected to hold numeric text. Example: front 7500, first rear 11500, second rear 11500 give
    ''' a maximum of 30500; a permitted total of 32000 fails and the message quotes "max. 30500 kg".
    ''' </summary>
    Private Function AlleDatenPlausibel() As Boolean
        Dim zwErg As Boolean = True
        Dim zwText As String = ""

        Dim zwGG, zwZulGG As Integer
        Dim zwZulVA, zwZulHA, zwZulHA2 As Integer

        zwZulVA = CInt(TextZulVA.Text)
        zwZulHA = CInt(TextZulHA.Text)
        zwZulHA2 = CInt(TextZulHA2.Text)

        zwZulGG = CInt(TextZulGG.Text)
        ' The sum is kept so the message can state the maximum allowed total.
        zwGG = zwZulVA + zwZulHA + zwZulHA2

        If zwZulGG > (zwZulVA + zwZulHA + zwZulHA2) Then 'Zul. GG kann nicht größer sein als VA + HA zusammen
            zwErg = False
            zwText = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & vbCr & _
            "der Vorder- und Hinterachse zusammen (max. " & zwGG & " kg)"
            MessageBox.Show(zwText, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)
            TextZulGG.Focus()

        End If

        Return zwErg
    End Function

#End Region

#Region "Setzen von Standardwerte"

    ''' <summary>
    ''' Puts the result area back to its empty state: black text everywhere, "____" placeholders or
    ''' blanks in the result labels, and no error crosses. It also restores the drawing captions,
    ''' some of which are overwritten elsewhere with computed values. The change handlers call it
    ''' whenever inputs make earlier results invalid.
    ''' </summary>
    Private Sub ClearErgebnis()

        'Rückstellung der Beschriftungs- und Farbeinstellung der Ergebnislabels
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

        'Labels in Ergebnistabelle zurücksetzen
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


        ' The hidden flag is set to FALSE so the displayed results count as not yet computed for
        ' the current inputs.
        TextCheckedBerechnung.Text = "FALSE"
        ' Two front-axle labels share the same ErrorProvider, so both crosses are cleared through
        ' it.
        ErrTxtIconsVA.SetError(Label51, "") 'Kreuz entfernen
        ErrTxtIconsVA.SetError(Label57, "") 'Kreuz entfernen
        ErrTxtIconsHA.SetError(Label52, "") 'Kreuz entfernen
        ErrTxtIconsGG.SetError(Label120, "") 'Kreuz entfernen
        ErrTxtIconsUeberhang.SetError(Label63, "") 'Kreuz entfernen

        ' The drawing labels return to their symbolic names (AL, WB1, WB2, WBT, X1, X2, Z, A, Y).
        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "       Überhang"
        LabelZeichnungWB.Text = "WB1"
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z "
        LabelZeichnungA.Text = "A"
        LabelZeichnungY.Text = "Y"

    End Sub

    ''' <summary>
    ''' Recomputes the empty total weight from the empty front and rear axle weights whenever either
    ''' one is edited. If either field is empty, the total is blanked and the results are cleared.
    ''' Otherwise the sum is written and the results are cleared only if the new total differs from
    ''' the one shown before. Example: 5200 and 3800 give 9000; if 9000 was already displayed, the
    ''' results stay.
    ''' </summary>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerHA.TextChanged, TextLeerVA.TextChanged
        Dim zwGG, zwLeerVA, zwLeerHA As Long
        Dim zwAnzeigEingabe As Integer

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

        ' The total shown before this edit is remembered, so retyping an input that leaves the sum
        ' unchanged does not throw away the results.
        zwAnzeigEingabe = 0
        If TextLeerGG.Text <> "" Then
            zwAnzeigEingabe = CInt(TextLeerGG.Text)
        End If

        ' Text that is not a number leaves the total empty, as an empty field does.
        Try
            zwLeerVA = CLng(TextLeerVA.Text)
            zwLeerHA = CLng(TextLeerHA.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextLeerGG.Text = ""
            ClearErgebnis()
            Exit Sub
        End Try
        ' Long is used for the operands and the sum, so two large axle weights do not overflow
        ' during the addition.
        zwGG = zwLeerVA + zwLeerHA

        TextLeerGG.Text = CStr(zwGG)
        TextLeerGG.ForeColor = Color.Black
        ' The comparison converts the new text back to a number, so only a real change in value
        ' clears the results.
        If zwAnzeigEingabe <> TextLeerGG.Text Then
            ClearErgebnis()
        End If

    End Sub

    ''' <summary>
    ''' Recomputes WBT whenever a wheelbase or a rear axle load changes. All four fields must be
    ''' filled and numeric, otherwise WBT is blanked. Unlike the empty-weight handler, these early
    ''' exits do not clear the results.
    ''' </summary>
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextZulHA.TextChanged, TextAufbauWB2.TextChanged, TextAufbauWB.TextChanged, TextZulHA2.TextChanged
        Dim zwAnzeigeEingabe, zwAufbauWb, zwAufbauWb2 As Integer
        Dim zwZulHA, zwZulHA2 As Integer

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

        ' The WBT shown before this edit is kept so results are cleared only when the value really
        ' changes.
        zwAnzeigeEingabe = 0
        If TextTheoRadstand.Text <> "" Then
            zwAnzeigeEingabe = CInt(TextTheoRadstand.Text)
        End If

        ' Text that is not a number leaves WBT blank, as an empty field does.
        Try
            zwAufbauWb = CInt(TextAufbauWB.Text)
            zwAufbauWb2 = CInt(TextAufbauWB2.Text)
            zwZulHA = CInt(TextZulHA.Text)
            zwZulHA2 = CInt(TextZulHA2.Text)
        Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            TextTheoRadstand.Text = ""
            Exit Sub
        End Try

        Dim zwTheoRadstand As Integer

        ' Without any rear axle load there is no weighting, so WBT stays blank.
        If zwZulHA + zwZulHA2 = 0 Then
            TextTheoRadstand.Text = ""
            Exit Sub
        End If

        ' WBT is WB1 plus WB2 weighted by the second rear axle's share of the total rear axle
        ' load. Example: loads 9000 and 9000, WB1 3500, WB2 1350 give 9000*1350/18000 = 675, plus
        ' 3500 = 4175. The division yields a fraction, which is rounded on assignment to the
        ' Integer.
        zwTheoRadstand = (zwZulHA2 * zwAufbauWb2) / (zwZulHA + zwZulHA2) + zwAufbauWb

        TextTheoRadstand.Text = CStr(zwTheoRadstand)
        TextTheoRadstand.ForeColor = Color.Black
        ' As with the empty total, a changed WBT makes existing results stale, so they are
        ' cleared.
        If zwAnzeigeEingabe <> TextTheoRadstand.Text Then
            ClearErgebnis()
        End If
    End Sub

    ''' <summary>
    ''' Copies the driver, two extra-item and crane descriptions into the result table captions,
    ''' each followed by a colon.
    ''' </summary>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextKran.TextChanged, TextBeschreibung2.TextChanged, TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged
        Label85.Text = TextFahrerBeschreibung.Text & ":" 'Fahrer
        Label90.Text = TextBeschreibung1.Text & ":" 'Sonstiges 1
        Label95.Text = TextBeschreibung2.Text & ":" 'Sonstiges 2
        Label100.Text = TextKran.Text & ":" 'Frontkran

        ' An empty description leaves only ":", which is replaced by the default caption for that
        ' row.
        If Label85.Text = ":" Then Label85.Text = "Fahrer:"
        If Label90.Text = ":" Then Label90.Text = "Sonstiges 1:"
        If Label95.Text = ":" Then Label95.Text = "Sonstiges 2:"
        If Label100.Text = ":" Then Label100.Text = "Frontkran:"

    End Sub
#End Region


End Class
