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
        For Art = 0 To 23
            Dim Rechnung = Berechnet(Art)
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
            ' A name typed with an upper-case extension is kept as it is, without a second ".pdf".
            Using New Dialoge(Sub(f)
                                  If f.Text <> "PDF-File" Then f.DialogResult = DialogResult.No : Return
                                  f.Controls.OfType(Of ComboBox)()(1).Text = Datei & ".PDF"
                                  CType(f.AcceptButton, Button).PerformClick()
                              End Sub)
                Fenster.AlsPDFExportierenToolStripMenuItem.PerformClick()
            End Using
            Assert.Equal({True, False}, {IO.File.Exists(Datei & ".PDF"), IO.File.Exists(Datei & ".PDF.pdf")})
        Next
        IO.Directory.Delete(Ordner, True)
        IO.File.Delete(AppDomain.CurrentDomain.BaseDirectory & "settings.dat")
    End Sub

End Class
