Partial Public Class Control_3Achs_Normal
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' There is one ErrorProvider per checked area, so each area's icon can be set or cleared on
    ''' its own.
    ''' </summary>
    Dim ErrTxtIconsVA As System.Windows.Forms.ErrorProvider
    Dim ErrTxtIconsHA As System.Windows.Forms.ErrorProvider
    Dim ErrTxtIconsGG As System.Windows.Forms.ErrorProvider
    Dim ErrTxtIconsUeberhang As System.Windows.Forms.ErrorProvider    'Errorprovider

    ''' <summary>
    ''' Dieses Funktion wird vor dem Start der Berechnung ausgeführt
    ''' Es werden alle Werte auf ihre Plausibilität geprüft und ggf. 
    ''' Fehlerbeschreibungen ausgegeben.
    ''' </summary>
    ''' <returns>True: wenn alle Daten plausibel, False: wenn nicht.</returns>
    ''' <remarks></remarks>
    Private Function AlleDatenPlausibel() As Boolean
        Dim ReturnValue As Boolean = True                                   'Initialisieren des FunktionsRückgabewerptes
        Dim ReturnString As String = ""
        Dim ZulGG As Integer
        Dim ZulVA As Integer
        Dim ZulHA As Integer
        Dim ZulHA2 As Integer
        Dim ZulFZ As Integer

        ' All four boxes must hold whole numbers before this is called. CInt throws on empty or
        ' other text.
        ZulVA = CInt(TextZulVA.Text)
        ZulHA = CInt(TextZulHA.Text)
        ZulHA2 = CInt(TextZulHA2.Text)
        ZulGG = CInt(TextZulGG.Text)

        ZulFZ = ZulVA + ZulHA + ZulHA2

        ' A gross weight exactly equal to the sum of all three axle loads passes. Only a higher
        ' one is rejected.
        If ZulGG > (ZulVA + ZulHA + ZulHA2) Then            'Ist das Gesamtgewicht höher als die zul. Achslasten zusammen?
            ReturnValue = False
            ReturnString = "Zul. Gesamtgewicht kann nicht höher sein als die zul. Achslasten" & Chr(13) & _
                                    "der Vorder- und Hinterachse zusammen (max. " & CType(ZulFZ, String) & " kg)"
            MessageBox.Show(ReturnString, "AXLE-LOAD 2.0 - Daten nicht plausibel", MessageBoxButtons.OK, MessageBoxIcon.Error)


            ' Focus goes to the gross weight box so the user can correct the value there.
            TextZulGG.Focus()
        End If

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Error-Proviser und Ergebniscontrols auf Standartwerte setzen
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearErgebnis()

        ' Every input change that alters a derived value lands here, so all result colours and
        ' texts go back to their defaults and no stale result stays on screen.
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

        LabelVA.Text = ("____")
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

        ' The "FALSE" marker is reset together with the displays, so the marker never claims a
        ' result that is no longer shown.
        TextCheckedBerechnung.Text = "FALSE"

        ' An empty message removes the ErrorProvider icon from that label.
        ErrTxtIconsVA.SetError(Label51, "")                               'Error-Proviser auf Standartwert setzen
        ErrTxtIconsVA.SetError(Label57, "")

        ErrTxtIconsHA.SetError(Label52, "")
        ErrTxtIconsGG.SetError(Label120, "")
        ErrTxtIconsUeberhang.SetError(Label63, "")

        LabelZeichnungLaenge.Text = "AL"
        LabelZeichnungUeberhang.Text = "       Überhang"   'Überhang oder VA muss man je nach Vorzeichen leicht etwas nach links 
        LabelZeichnungWB.Text = "WB1"                             'im Dialg verschieben
        LabelZeichnungWB2.Text = "WB2"
        LabelZeichnungWBT.Text = "WBT"
        LabelZeichnungX1.Text = "X1"
        LabelZeichnungX2.Text = "X2"
        LabelZeichnungZ.Text = "Z"
    End Sub

    ''' <summary>
    ''' Berechent das Gesamtleergewicht
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub LeerGewichtRechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextLeerVA.TextChanged, TextLeerHA.TextChanged
        Dim LEERGG As Long
        Dim LEERHA As Long
        Dim LEERVA As Long
        Dim altLEERGG As Integer

        ' If either empty axle weight is missing, no total is shown rather than a partial sum, and
        ' the results are cleared.
        If TextLeerVA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
        ElseIf TextLeerHA.Text = "" Then
            TextLeerGG.Text = ""
            ClearErgebnis()
        Else
            If TextLeerGG.Text <> "" Then               'ist vorher schon ein GG angegeben gewesen?
                altLEERGG = CInt(TextLeerGG.Text)
            Else
                altLEERGG = 0
            End If

            ' Any non-numeric text other than an empty string makes CLng throw. Such text leaves
            ' the total empty, as an empty box does.
            Try
                LEERVA = CLng(TextLeerVA.Text)
                LEERHA = CLng(TextLeerHA.Text)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                TextLeerGG.Text = ""
                ClearErgebnis()
                Return
            End Try
            LEERGG = LEERVA + LEERHA

            ' Writing to TextLeerGG does not raise this handler again, because only the VA and HA
            ' boxes are wired to it.
            TextLeerGG.Text = CType(LEERGG, String)
            TextLeerGG.ForeColor = Color.Black

            ' Results are cleared only when the empty total actually changes. When the box was
            ' empty, the old total counts as 0, so a new total of 0 clears nothing.
            If (altLEERGG <> CDbl(TextLeerGG.Text)) Then
                ClearErgebnis()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Berechnet den theoetischen Radastand
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub TheoretischenRadstandBerechnen(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextAufbauWB.TextChanged, TextZulHA.TextChanged, TextZulHA2.TextChanged, TextAufbauWB2.TextChanged
        Dim theoAufbauWB As Integer
        Dim theoAufbauWB2 As Integer
        Dim theoZulHA As Integer
        Dim theoZulHA2 As Integer
        Dim theoRadstand As Integer
        Dim altTheoRadstand As Integer

        If TextZulHA.Text = "" Then
            TextTheoRadstand.Text = ""
        ElseIf TextZulHA2.Text = "" Then
            TextTheoRadstand.Text = ""
        ElseIf TextAufbauWB.Text = "" Then
            TextTheoRadstand.Text = ""
        ElseIf TextAufbauWB2.Text = "" Then
            TextTheoRadstand.Text = ""
        Else

            If TextTheoRadstand.Text <> "" Then               'ist vorher schon ein eine funkion vorhanden gewesen
                altTheoRadstand = CInt(TextTheoRadstand.Text)
            Else
                altTheoRadstand = 0
            End If

            ' Only empty boxes are caught above. Any other text that is not a whole number makes
            ' CInt throw, and this runs on every keystroke in the four watched boxes. Such text
            ' leaves the wheelbase empty, as an empty box does.
            Try
                theoAufbauWB = CInt(TextAufbauWB.Text)
                theoAufbauWB2 = CInt(TextAufbauWB2.Text)
                theoZulHA = CInt(TextZulHA.Text)
                theoZulHA2 = CInt(TextZulHA2.Text)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                TextTheoRadstand.Text = ""
                Return
            End Try
            ' The theoretical wheelbase is WB1 plus WB2 weighted by the second rear axle's share
            ' of the two rear axle loads. For example, HA 10000 and HA2 10000 with WB1 3500 and
            ' WB2 1350 give 1350 * 10000 / 20000 = 675, so 3500 + 675 = 4175. The product is
            ' formed in Integer and the "/" yields a Double, which CInt rounds to the nearest
            ' whole number. If HA + HA2 is zero, no quotient exists and the wheelbase stays empty.
            If theoZulHA + theoZulHA2 = 0 Then
                TextTheoRadstand.Text = ""
                Return
            End If
            theoRadstand = CInt(((theoZulHA2 * theoAufbauWB2) / (theoZulHA + theoZulHA2)) + theoAufbauWB)

            TextTheoRadstand.Text = CType(theoRadstand, String)
            TextTheoRadstand.ForeColor = Color.Black

            ' Results are cleared only when the wheelbase actually changes. Retyping a value that
            ' gives the same result keeps the shown results. An empty box counts as 0 here.
            If (altTheoRadstand <> CDbl(TextTheoRadstand.Text)) Then
                ClearErgebnis()
            End If
        End If
    End Sub

    ''' <summary> Mit der Eingabe von neuen Bezeichnungen in der Eingabe, sollen
    ''' diese auch in der Ergebnistabelle stehen.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub UpdateErgebnisTabelle(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBeschreibung3.TextChanged, TextBeschreibung2.TextChanged, TextBeschreibung1.TextChanged, TextFahrerBeschreibung.TextChanged
        ' The ":" is appended before the check, so a result of exactly ":" means the description
        ' was empty. Text that is only spaces is not caught and is shown as it is.
        Label85.Text = TextFahrerBeschreibung.Text & ":"
        Label90.Text = TextBeschreibung1.Text & ":"
        Label95.Text = TextBeschreibung2.Text & ":"
        Label100.Text = TextBeschreibung3.Text & ":"

        'Wenn durch die Texte die Bezeichnung leer sind, dann sollen
        'wieder die Standard-Texte für die Bezeichnung gelten.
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
