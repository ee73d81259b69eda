''' <summary>
''' Printing: Print2ANormal etc. cannot run here past the print dialog (Mono has no
''' CreateMeasurementGraphics, and there is no printer), so each type's PrintPage handler is given
''' an A4 landscape page on a bitmap, after a calculation on a tab made as the start dialog makes it.
''' </summary>
Public Class PrintTests

    <Fact>
    Public Sub JederTypZeichnetSeineDruckseiteNachDerBerechnung()
        Dim Fenster = Hauptfenster()
        Dim Privat = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
        ' The sheet size in mm that the Print sub reads from the printer (HORZSIZE, VERTSIZE).
        GetType(Achslast).GetField("BlattBreite", Privat).SetValue(Fenster, 297.0)
        GetType(Achslast).GetField("BlattHoehe", Privat).SetValue(Fenster, 210.0)
        Dim Arten = "Normal LBW Unterfalt Heckkran Frontkran Kuehl KuehlSELLAVIO KuehlUnterfalt FrontSELLAVIO FrontUnterfalt Sattel SattelFront".Split(" "c)
        For Art = 0 To 23
            Dim Rechnung = Berechnet(Art)
            ' Every handler shows its own error message and returns, so no dialog means no error.
            Using Blatt As New Drawing.Bitmap(1169, 827), Seite = Drawing.Graphics.FromImage(Blatt), d As New Dialoge(Sub(f) f.DialogResult = DialogResult.OK)
                Assert.Equal("TRUE", Rechnung.Controls.Find("TextCheckedBerechnung", True)(0).Text)
                GetType(Achslast).GetMethod("PrintDocument" & (2 + Art \ 12) & "A" & Arten(Art Mod 12) & "_PrintPage", Privat).Invoke(Fenster,
                    {Fenster, New Drawing.Printing.PrintPageEventArgs(Seite, New Drawing.Rectangle(100, 100, 969, 627), New Drawing.Rectangle(0, 0, 1169, 827), New Drawing.Printing.PageSettings)})
                Assert.Empty(d.Gesehen)
                Assert.True(Enumerable.Range(0, 827).Any(Function(y) Enumerable.Range(0, 1169).Any(Function(x) Blatt.GetPixel(x, y).A > 0)), Rechnung.Name & ": leere Seite")
            End Using
        Next
    End Sub

End Class
