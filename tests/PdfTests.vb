''' <summary>
''' PDF export: after Extras › Einstellungen names the company, each type's tab, made as the start
''' dialog makes it and calculated with the reference input, is exported through Datei › Als PDF
''' exportieren; Mono's save dialog is given a path, the question whether to show the PDF "Nein".
''' </summary>
Public Class PdfTests

    <Fact>
    Public Sub JederTypSchreibtEineSeiteMitDemFirmennamen()
        Dim Fenster = Hauptfenster()
        Using New Dialoge(Sub(f)
                              If Not TypeOf f Is EinstellungenDialog Then Return
                              CType(f, EinstellungenDialog).TextFirmenName.Text = "Testfirma PDF"
                              CType(f, EinstellungenDialog).OK_Button.PerformClick()
                          End Sub)
            Fenster.EinstellungenToolStripMenuItem1.PerformClick()
        End Using
        Dim Ordner = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())).FullName
        Dim Werte = ("ZulVA 7100 ZulHA 11500 ZulHA2 11500 ZulGG 18000 LeerVA 4500 LeerHA 2000 AufbauWB 4500 AufbauWB2 1350 " &
            "AufbauGew 3000 AufbauLaenge 5000 AufbauZ 700 FahrerGewicht 75 FahrerX1 500 SELLAVIOGewicht 300 SELLAVIO_A 200 " &
            "SELLAVIO_Y 300 KuehlGewicht 200 Kuehl_A 100 KranGewicht 500 Kran_A 400 Kran_Y 300").Split(" "c)
        For Art = 0 To 23
            GetType(Achslast).GetMethod("ErzeugeNeueTabPage", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Fenster, {Art})
            Dim Rechnung = Fenster.RegisterKarte.SelectedTab.Controls(0)
            For i = 0 To Werte.Length - 1 Step 2
                For Each Feld In Rechnung.Controls.Find("Text" & Werte(i), True)
                    Feld.Text = Werte(i + 1)
                Next
            Next
            CType(Rechnung.Controls.Find("ButtonStartCalc", True)(0), Button).PerformClick()
            Dim Datei = IO.Path.Combine(Ordner, Rechnung.Name & ".pdf")
            ' Mono's save dialog: its second ComboBox is the file name; the accept button is "Save".
            Using d As New Dialoge(Sub(f)
                                       If f.Text <> "PDF-File" Then f.DialogResult = DialogResult.No : Return
                                       f.Controls.OfType(Of ComboBox)()(1).Text = Datei
                                       CType(f.AcceptButton, Button).PerformClick()
                                   End Sub)
                Fenster.AlsPDFExportierenToolStripMenuItem.PerformClick()
                ' Any error in the export shows "Create PDF operation failed" instead of the question.
                Assert.Equal({"PDF-File: ", "PDF-Datei anzeigen?: Erstellte PDF-Datei anzeigen?"}, d.Gesehen)
            End Using
            Using Pdf = PdfSharp.Pdf.IO.PdfReader.Open(Datei, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(1, Pdf.PageCount)
                Assert.Equal("Testfirma PDF", Pdf.Info.Author) ' read from settings.dat, as is the name on the page
            End Using
        Next
        IO.Directory.Delete(Ordner, True)
        IO.File.Delete(AppDomain.CurrentDomain.BaseDirectory & "settings.dat")
    End Sub

End Class
