''' <summary>
''' BERECHNEN on the 24 calculation controls, each on a new tab from Datei › Neues Projekt.
''' </summary>
Public Class ControlsTests

    ' Type | StartDialog check boxes | LabelVA HA GG with 2 axles | with 3 axles (shared/NOTES.md).
    Private Shared ReadOnly Typen As String() = {
        "Normal||5434 4141 9575|5713 3862 9575",
        "SELLAVIO|SELLAVIO|5367 4508 9875|5694 4181 9875",
        "Unterfalt|Unterfalt|5367 4508 9875|5694 4181 9875",
        "Heckkran|Heckkran|5256 4819 10075|5624 4451 10075",
        "Frontkran|Frontkran|5667 4408 10075|5981 4094 10075",
        "Kuehl|Kuehlgeraet|5607 4168 9775|5890 3885 9775",
        "Kuehl_SELLAVIO|Kuehlgeraet SELLAVIO|5540 4535 10075|5871 4204 10075",
        "Kuehl_Unterfalt|Kuehlgeraet Unterfalt|5540 4535 10075|5871 4204 10075",
        "Front_SELLAVIO|Frontkran SELLAVIO|5580 4795 10375|5945 4430 10375",
        "Front_Unterfalt|Frontkran Unterfalt|5580 4795 10375|5945 4430 10375",
        "Sattel|Sattel|7900 1675 9575|4582 4993 9575",
        "Sattel_Front|Sattel Frontkran|8333 1742 10075|7517 2558 10075"}

    ''' <summary>
    ''' Opens a tab through the real menu: the answerer waits for the StartDialog, checks the 3-axle
    ''' button when Achsen is 3, ticks Check_&lt;name&gt; for each space-separated name (e.g.
    ''' "Kuehlgeraet SELLAVIO" ticks two boxes) and presses OK; any other dialog gets no answer and
    ''' is cancelled after 20 ticks.
    ''' </summary>
    Private Shared Function NeuesProjekt(ByVal Achsen As Integer, ByVal Kaesten As String) As UserControl
        Dim Haupt As Achslast = Hauptfenster()
        Using New Dialoge(Sub(f)
                              If Not TypeOf f Is StartDialog Then Return
                              If Achsen = 3 Then CType(f, StartDialog).RadioButton_3A.Checked = True
                              For Each k In Kaesten.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                                  CType(f.Controls.Find("Check_" & k, True)(0), CheckBox).Checked = True
                              Next
                              CType(f, StartDialog).OK_Button.PerformClick()
                          End Sub)
            ' The click returns only after the modal dialog closes, so the Using keeps the
            ' answering timer alive for exactly that time, and the new tab is selected afterwards.
            Haupt.NeuToolStripMenuItem.PerformClick()
        End Using
        Return Haupt.RegisterKarte.SelectedTab.Controls(0)
    End Function

    ' Presses BERECHNEN; returns LabelVA, LabelHA, LabelGG and the messages shown.
    Private Shared Function Berechnen(ByVal c As Control, ByVal d As Dialoge) As String
        ' Find(...)(0) throws when the tab lacks the control, so a missing name fails the test.
        CType(c.Controls.Find("ButtonStartCalc", True)(0), Button).PerformClick()
        ' The messages are joined with no separator, e.g. "5434 4141 9575" followed directly by
        ' "title: text" for each dialog seen.
        Return String.Join(" ", {"LabelVA", "LabelHA", "LabelGG"}.Select(Function(n) c.Controls.Find(n, True)(0).Text)) &
            String.Concat(d.Gesehen)
    End Function

    <Fact>
    Public Sub BerechnenZeigtDieAchslastenAllerFahrzeugtypen()
        ' All 24 results are gathered and compared once, so a single failure reports every
        ' mismatching type.
        Dim Soll As New List(Of String), Ist As New List(Of String)
        For Each Zeile In Typen
            Dim z = Zeile.Split("|"c)
            For Achsen = 2 To 3
                Dim c = NeuesProjekt(Achsen, z(1))
                Using d As New Dialoge(Sub(f) f.DialogResult = DialogResult.OK)
                    Eingeben(c)
                    ' z(Achsen) picks the row's 2-axle or 3-axle column, e.g. Sattel with 3 axles
                    ' expects "Control_3Achs_Sattel 4582 4993 9575"; the class name also checks
                    ' that the ticked boxes made the right control.
                    Soll.Add("Control_" & Achsen & "Achs_" & z(0) & " " & z(Achsen))
                    Ist.Add(c.GetType().Name & " " & Berechnen(c, d))
                End Using
            Next
        Next
        Assert.Equal(Soll, Ist)
    End Sub

    <Fact>
    Public Sub BerechnenOhnePflichtfeldMeldetFehlendeWerte()
        Dim c = NeuesProjekt(2, "")
        Using d As New Dialoge(Sub(f) f.DialogResult = DialogResult.OK)
            Eingeben(c)
            ' With one mandatory box emptied, each label stays "____" and the only message names
            ' that missing value.
            c.Controls.Find("TextZulVA", True)(0).Text = ""
            Assert.Equal("____ ____ ____AXLE-LOAD 2.0 - fehlende Werte: Es fehlen noch folgende Werte für die Berechnung:" &
                         vbCr & vbCr & "zul. Achslast Vorderachse" & vbCr, Berechnen(c, d))
        End Using
    End Sub

    ' Text pasted through a box's context menu passes the key filters. The remaining-weight button
    ' then names the wrong input, an empty weight empties the total and the results, and two zero
    ' rear axle loads leave the theoretical wheelbase empty; none of them throws.
    <Fact>
    Public Sub EingefuegterTextUndNullLastenWerfenNicht()
        ' Types 12 to 23 are the three-axle ones (the second rear-axle box TextZulHA2 is used only
        ' there).
        For Art = 0 To 23
            Dim c = Berechnet(Art)
            Dim Feld = Function(n As String) c.Controls.Find(n, True)(0)
            ' Setting Text directly bypasses the key filters, as pasting does.
            Feld("TextFahrerGewicht").Text = "x"
            Using d As New Dialoge(Sub(f) f.DialogResult = DialogResult.OK)
                CType(Feld("Button1"), Button).PerformClick()
                Assert.Equal({"AXLE-LOAD 2.0 - Eingabefehler: Ungültge Eingabe in einem Gewichtsfeld."}, d.Gesehen)
            End Using
            ' A lone "-" is not a number: the total weight and the front-axle result must fall
            ' back to empty and "____".
            Feld("TextLeerVA").Text = "-"
            Assert.Equal(c.GetType().Name & " |____", c.GetType().Name & " " & Feld("TextLeerGG").Text & "|" & Feld("LabelVA").Text)
            If Art >= 12 Then
                Feld("TextZulHA").Text = "0" : Feld("TextZulHA2").Text = "0"
                Assert.Equal("", Feld("TextTheoRadstand").Text)
            End If
        Next
    End Sub

End Class
