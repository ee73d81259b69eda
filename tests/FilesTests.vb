''' <summary>
''' Datei › Speichern writes the selected tab to the path in its Name (where Speichern unter puts the
''' dialog's file name), Datei › Schliessen removes the tab, and DateiOeffnen (Öffnen, recent files,
''' command line) reads the file back into a new tab and computes it again.
''' </summary>
Public Class FilesTests

    <Fact>
    Public Sub GespeicherteRechnungKommtBeimOeffnenMitEingabeUndErgebnisZurueck()
        Dim Fenster = Hauptfenster()
        Dim Pfad = IO.Path.Combine(IO.Path.GetTempPath(), "Rundweg.axl")
        Dim Felder = "TextKunde TextZulVA TextZulHA TextZulGG TextLeerVA TextLeerHA TextAufbauWB TextAufbauGew TextAufbauZ TextAufbauLaenge TextFahrerX1 LabelVA LabelHA LabelGG".Split(" "c)
        Dim Stand = Function() String.Join(" ", Felder.Select(Function(n) Fenster.RegisterKarte.SelectedTab.Controls(0).Controls.Find(n, True)(0).Text))
        Dim Seite = Berechnet(0).Parent
        Seite.Controls(0).Controls.Find("TextKunde", True)(0).Text = "Rundweg"
        Dim Vorher = Stand()
        Assert.EndsWith("5434 4141 9575", Vorher)
        ' The state Speichern unter leaves after its dialog: the file name as the tab's Name.
        Seite.Name = Pfad
        Using d As New Dialoge(Sub(f) f.DialogResult = DialogResult.Cancel)
            Fenster.SpeichernToolStripMenuItem.PerformClick()
            Fenster.SchliessenToolStripMenuItem.PerformClick()
            Assert.False(Fenster.RegisterKarte.TabPages.Contains(Seite))
            Achslast.DateiOeffnen(False, Pfad)
            Assert.Empty(d.Gesehen)
        End Using
        Assert.StartsWith("Berechnungsart|2_Achs_Normal", IO.File.ReadAllText(Pfad))
        Assert.IsType(Of Control_2Achs_Normal)(Fenster.RegisterKarte.SelectedTab.Controls(0))
        Assert.Equal(Pfad, Fenster.RegisterKarte.SelectedTab.Name)
        Assert.Equal(Vorher, Stand())
        IO.File.Delete(Pfad)
    End Sub

End Class
