''' <summary>
''' Extras › Einstellungen and the licence check of the trial dialog.
''' </summary>
Public Class SettingsTests

    <Fact>
    Public Sub EinstellungenOkSetztDieWarngrenzeDerBerechnung()
        Dim Haupt As Achslast = Hauptfenster()
        ' The handler acts only on the settings dialog, and any other form it receives is left
        ' untouched.
        Using New Dialoge(Sub(f)
                              If Not TypeOf f Is EinstellungenDialog Then Return
                              CType(f, EinstellungenDialog).TextVA2A.Text = "70"
                              CType(f, EinstellungenDialog).OK_Button.PerformClick()
                          End Sub)
            Haupt.EinstellungenToolStripMenuItem1.PerformClick()
        End Using
        ' The Finally deletes settings.dat, so the stored 70 % limit does not carry into other
        ' tests.
        Try
            Using New Dialoge(Sub(f) If TypeOf f Is StartDialog Then CType(f, StartDialog).OK_Button.PerformClick())
                Haupt.NeuToolStripMenuItem.PerformClick()
            End Using
            Dim c = CType(Haupt.RegisterKarte.SelectedTab.Controls(0), Control_2Achs_Normal)
            ' Field suffixes and values alternate here, and the loop steps by two and prefixes
            ' Text to find each box.
            Dim w = "ZulVA 7100 ZulHA 11500 ZulGG 18000 LeerVA 4500 LeerHA 2000 AufbauWB 4500 AufbauGew 3000 AufbauLaenge 5000 AufbauZ 700 FahrerX1 500".Split(" "c)
            For i = 0 To w.Length - 1 Step 2
                ' Find also searches nested containers, and indexing with (0) throws if no box has
                ' that name.
                c.Controls.Find("Text" & w(i), True)(0).Text = w(i + 1)
            Next
            c.ButtonStartCalc.PerformClick()
            ' VA 5434 of 7100 kg is 76.5 %: over the stored 70 %, under the default 100 %.
            Assert.Equal("5434", c.LabelVA.Text)
            Assert.Equal(Drawing.Color.Red, c.LabelVA.ForeColor)
            ' The file just stored, with a type added that the program never stores, is refused as a whole.
            Dim Bag As New cls_PropertyBag(Of String, String)
            Bag.ReadContentsFromFile(AppDomain.CurrentDomain.BaseDirectory & "settings.dat")
            ' FirmenName's values gain an entry holding an ArrayList, which the save then writes
            ' into the file.
            Bag.GetNodeValuesAsHash("FirmenName").Add("Liste", New ArrayList)
            Bag.SaveContentsToFile(AppDomain.CurrentDomain.BaseDirectory & "settings.dat")
            Dim Gelesen As New cls_PropertyBag(Of String, String)
            ' Every form shown while reading is answered with OK, and Gesehen collects what those
            ' forms showed, which here is one message.
            Using d As New Dialoge(Sub(f) f.DialogResult = DialogResult.OK)
                Gelesen.ReadContentsFromFile(AppDomain.CurrentDomain.BaseDirectory & "settings.dat")
                Assert.Equal({": Die Datei enthält einen unerwarteten Typ: System.Collections.ArrayList"}, d.Gesehen)
            End Using
            ' Because the file is refused, its nodes are not loaded, so FirmenName is missing.
            Assert.False(Gelesen.ExistNode("FirmenName"))
        Finally
            IO.File.Delete(AppDomain.CurrentDomain.BaseDirectory & "settings.dat")
        End Try
    End Sub

    <Fact>
    Public Sub LizenzdateiMitFalschemSchluesselLaesstGesperrt()
        Dim Info = Achslastberechnung.My.MyProject.Application.Info
        Dim Datei = IO.Path.Combine(Info.DirectoryPath, "ProductLicenseFile.plf")
        Dim Haupt As Achslast = Achslastberechnung.My.MyProject.Forms.Achslast
        ' Vorher keeps the shared main form's lock state so the Finally can restore it for later
        ' tests.
        Dim Vorher = Haupt.GESPERRT
        ' Right product ID for the data, made-up key: only the key check may refuse it.
        IO.File.WriteAllLines(Datei, {Info.Title, "Max Tester", "Testfirma", "test@firma.example",
                                      MakeProductID("Max Tester", "Testfirma", "test@firma.example"), "ABCDE-12345-FGHIJ"})
        Try
            Haupt.GESPERRT = True
            ' Cancel answers any form the trial dialog opens, and the Using disposes both the
            ' handler and the dialog.
            Using d As New Dialoge(Sub(f) f.DialogResult = DialogResult.Cancel), Dialog As New frmStartUpTrial
                Dialog.Show()
            End Using
            ' The file's key was read, so the lock stays because of the key check and not because
            ' of a missing file.
            Assert.Equal("ABCDE-12345-FGHIJ", basProductAkt_FileExists.AktivationKey)
            Assert.True(Haupt.GESPERRT)
        Finally
            Haupt.GESPERRT = Vorher
            IO.File.Delete(Datei)
        End Try
    End Sub

End Class
