Imports System.Runtime.InteropServices
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf


Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    'Hier wird ein PDF-File erstellt

    Private Sub PDF2ALBW()
        'A4 

        On Error GoTo PDFErstellFehler

        Dim sPDFFileDialog As New SaveFileDialog
        With sPDFFileDialog
            ' The folder of the selected tab's Name (the calculation's file path) is the start
            ' folder; an empty Name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name) Else .InitialDirectory = "C:\"
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The suggested file name depends on the selected tab.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim PropertyBagStandard As New cls_PropertyBag(Of String, String)
                Dim FirmenName As String = ""

                'Firmenname eintragen
                Dim FileName As String = System.AppDomain.CurrentDomain.BaseDirectory
                FileName &= "settings.dat"
                ' Writes a settings file with defaults first, so ReadContentsFromFile always finds
                ' a file to read.
                If Not System.IO.File.Exists(FileName) Then
                    Dim objEinstellungenDialog As New EinstellungenDialog
                    objEinstellungenDialog.ErzeugeStandardEinstellungsFile(FileName)
                End If
                PropertyBagStandard.ReadContentsFromFile(FileName)
                ' The company name from settings is used as the document author and printed at the
                ' bottom left.
                FirmenName = PropertyBagStandard.GetValue("Text", New String() {"FirmenName"})


                ' Create a new PDF document
                Dim document As New PdfSharp.Pdf.PdfDocument()
                document.Info.Title = "AXLE-LOAD 2.0"
                document.Info.Author = PropertyBagStandard.GetValue("Text", New String() {"FirmenName"})
                document.Info.Subject = "Achslastberechnung"
                document.Info.Keywords = "AXLE-LOAD 2.0, www.renvora.at , Achslastberechnung, axle load calculation"
                Dim page As PdfSharp.Pdf.PdfPage = document.AddPage()
                page.Size = pdfsharp.PageSize.A4
                page.Orientation = pdfsharp.PageOrientation.Landscape

                'Breite/Hoehe bestimmen
                Dim nBreite As Int32 = page.Width.Value
                Dim nHoehe As Int32 = page.Height.Value

                Dim nImageWidth As Int32 = page.Width.Value
                Dim nImageHeigth As Int32 = page.Height.Value

                ' 2.834645669291339 is 72 / 25.4, the number of PDF points in one millimetre, so
                ' every "n * 2.834645669291339" in this method is a position or size in
                ' millimetres; 10 mm becomes about 28.35 points. The result is stored in Int32, so
                ' it is rounded to whole points.
                nImageWidth -= 10.0 * 2.834645669291339 'Skalierung 1mm=2.834645669291339
                nImageHeigth -= 20.0 * 2.834645669291339

                'Rechteck
                Dim rect As New Rectangle
                rect.Width = nImageWidth
                rect.Height = nImageHeigth

                ' Create an new XGraphics object
                Dim gfx As XGraphics = XGraphics.FromPdfPage(page)

                'Rahmen zeichnen
                Dim penRed As New XPen(XColor.FromArgb(255, 0, 0))
                ' The frame starts 5 mm from the left and 15 mm from the top; with 10 mm taken off
                ' the width and 20 mm off the height, it ends 5 mm from the right and bottom
                ' edges.
                gfx.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Black), 5 * 2.834645669291339, 15 * 2.834645669291339, rect.Width, rect.Height)

                'Line
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black), 5 * 2.834645669291339, nHoehe - 18 * 2.834645669291339, nBreite - 5 * 2.834645669291339, nHoehe - 18 * 2.834645669291339)

                Dim nImageOrygWidth As Int32
                Dim nImageOrygHeight As Int32

                'Logo rechts oben

                Dim fm As Image = PrintGetPicture("PictureBox2")
                Dim fmHeight, fmWidth As Int32
                ' The form picture is printed only when PictureBox2 holds an image, at 105 mm from
                ' the left and 50 mm from the top.
                If Not fm Is Nothing Then
                    'Position 
                    Dim LeftCorner As Int32 = 105 * 2.834645669291339
                    Dim TopCorner As Int32 = 50 * 2.834645669291339

                    fmWidth = 152
                    fmHeight = 77
                    'Umwandeln in mm
                    fmWidth = fmWidth * 2.834645669291339
                    fmHeight = fmHeight * 2.834645669291339

                    gfx.DrawImage(fm, LeftCorner, TopCorner, fmWidth, fmHeight)

                End If


                'Firmenname links unten
                FirmenName = PropertyBagStandard.GetValue("Text", New String() {"FirmenName"})
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, nHoehe - 10 * 2.834645669291339)

                ' Eigenes Logo aus Firmeneinstellungen lesen
                FirmenName = ""
                FirmenName = PropertyBagStandard.GetValue("Text", New String() {"FirmenLogo"})
                ' An empty FirmenLogo setting or a path to a missing file prints no own logo and
                ' raises no error.
                If FirmenName <> String.Empty Then
                    If System.IO.File.Exists(FirmenName) Then
                        fm = New Drawing.Bitmap(FirmenName)
                        If Not fm Is Nothing Then
                            nImageOrygWidth = fm.Width
                            nImageOrygHeight = fm.Height

                            Dim nNewWidth As Int32 = nImageOrygWidth
                            Dim nNewHigth As Int32 = nImageOrygHeight


                            'Skalierung messen
                            If nImageOrygWidth <= 50 * 2.834645669291339 And nImageOrygHeight <= 30 * 2.834645669291339 Then
                                ' The logo's right edge is 7 mm from the page edge and its top 17
                                ' mm from the top, 2 mm inside the frame.
                                gfx.DrawImage(fm, nBreite - nImageOrygWidth - 7 * 2.834645669291339, 17 * 2.834645669291339, nImageOrygWidth, nImageOrygHeight)
                            Else
                                If nImageOrygWidth > 50 * 2.834645669291339 Then
                                    'Skalierung Breite
                                    nNewWidth = nImageOrygWidth / (nImageOrygWidth / (50 * 2.834645669291339))
                                    nNewHigth = nImageOrygHeight / (nImageOrygWidth / (50 * 2.834645669291339))
                                    nImageOrygWidth = nNewWidth
                                    nImageOrygHeight = nNewHigth
                                    If nNewHigth > 30 * 2.834645669291339 Then
                                        'Hone neu skalieren
                                        Dim nNewHeight2 As Int32 = nNewHigth / (nNewHigth / (30 * 2.834645669291339))
                                        Dim nNewWidth2 As Int32 = nNewWidth / (nNewHigth / (30 * 2.834645669291339))
                                        nImageOrygWidth = nNewWidth2
                                        nImageOrygHeight = nNewHeight2
                                    End If
                                    gfx.DrawImage(fm, nBreite - nImageOrygWidth - 7 * 2.834645669291339, 17 * 2.834645669291339, nImageOrygWidth, nImageOrygHeight)

                                ElseIf nImageOrygHeight > 30 * 2.834645669291339 Then
                                    'Skalierung Hoehe
                                    nNewWidth = nImageOrygWidth / (nImageOrygHeight / (30 * 2.834645669291339))
                                    nNewHigth = nImageOrygHeight / (nImageOrygHeight / (30 * 2.834645669291339))
                                    nImageOrygWidth = nNewWidth
                                    nImageOrygHeight = nNewHigth
                                    If nNewWidth > 50 * 2.834645669291339 Then
                                        'Hone neu skalieren
                                        Dim nNewHeight2 As Int32 = nNewHigth / (nNewHigth / (50 * 2.834645669291339))
                                        Dim nNewWidth2 As Int32 = nNewWidth / (nNewHigth / (50 * 2.834645669291339))
                                        nImageOrygWidth = nNewWidth2
                                        nImageOrygHeight = nNewHeight2
                                    End If
                                    gfx.DrawImage(fm, nBreite - nImageOrygWidth - 7 * 2.834645669291339, 17 * 2.834645669291339, nImageOrygWidth, nImageOrygHeight)
                                End If
                            End If
                            fm.Dispose()
                        End If
                    End If
                End If
                'Datum links unten
                FirmenName = Date.Now & "   " & GetFileNameWithoutPath(sPDFFileDialog.FileName)
                ' Date.Now is formatted with the current culture, followed by the chosen file name
                ' without its folder.
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 5 * 2.834645669291339, nHoehe - 2 * 2.834645669291339)

                'Copyright rechts unten
                FirmenName = "AXLE-LOAD 2.0"
                Dim siz As XSize
                siz = gfx.MeasureString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular))
                Dim noch As String = CSng(siz.Width)
                ' Right-aligned: the measured text width is subtracted so the text ends 5 mm from
                ' the right page edge.
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), nBreite - noch - 5 * 2.834645669291339, nHoehe - 2 * 2.834645669291339)

                'Überschrift links
                FirmenName = "Achslastberechnung  " & PrintGetLabel("Label1")
                ' The header lines below are spaced 5 mm apart, from 22 mm to 47 mm.
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 22 * 2.834645669291339)

                'Firma
                FirmenName = PrintGetTextBox("TextKunde")
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 27 * 2.834645669291339)

                'Zugmaschine
                FirmenName = PrintGetTextBox("TextFzg")
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 32 * 2.834645669291339)

                'Zulässige Achslasten
                Dim VA, HA, GG As String
                VA = PrintGetTextBox("TextZulVA")
                HA = PrintGetTextBox("TextZulHA")
                GG = PrintGetTextBox("TextZulGG")
                ' An empty permitted load prints as "____" rather than as a blank before "kg".
                If VA = String.Empty Then VA = "____"
                If HA = String.Empty Then HA = "____"
                If GG = String.Empty Then GG = "____"
                FirmenName = "Zul. Achslast VA: " & VA & " kg | Zul. Achslast HA: " & HA & " kg | Zul. GG: " & GG & " kg"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 37 * 2.834645669291339)

                'Aufbau
                FirmenName = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 42 * 2.834645669291339)

                'Labordwand
                FirmenName = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 47 * 2.834645669291339)

                'Z-Erklärung
                FirmenName = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                ' Legend lines are spaced 3 mm apart, from 99 mm to 117 mm.
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 99 * 2.834645669291339)

                'AL-Erklärung
                FirmenName = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 102 * 2.834645669291339)

                'Y-Erklärung
                FirmenName = "Y =" & vbTab & "Breite der Ladebordwand"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 105 * 2.834645669291339)

                'WB-Erklärung
                FirmenName = "WB =" & vbTab & "Radstand"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 108 * 2.834645669291339)

                'X1-Erklärung
                FirmenName = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 111 * 2.834645669291339)
                'X2-Erklärung
                FirmenName = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 114 * 2.834645669291339)

                'A-Erklärung
                FirmenName = "A =" & vbTab & "Schwerpunkt der Ladebordwand"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 117 * 2.834645669291339)

                'Gewichte-Übersicht
                FirmenName = "Gewichte"
                ' Column headings at 46, 128 and 210 mm; the amounts below end at 60, 138 and 221
                ' mm, so each heading sits to the left of its right-aligned numbers.
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 133 * 2.834645669291339)

                'Gesamtgewicht
                FirmenName = "Gesamt"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 46 * 2.834645669291339, 133 * 2.834645669291339)

                'Gewichte-Übersicht
                FirmenName = "VA"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 128 * 2.834645669291339, 133 * 2.834645669291339)

                'Gewichte-Übersicht
                FirmenName = "HA"
                gfx.DrawString(FirmenName, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 210 * 2.834645669291339, 133 * 2.834645669291339)
                'Linie
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), 10 * 2.834645669291339, 134 * 2.834645669291339, nBreite - 25 * 2.834645669291339, 134 * 2.834645669291339)

                Dim DimText As String, siz2 As String

                'Gesamt
                DimText = PrintGetLabel("Label80")
                ' Weight rows are 4 mm apart, from 137 mm to 157 mm, between the rules at 134 and
                ' 158 mm; totals follow at 162 mm and reasons at 166 and 170 mm.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 137 * 2.834645669291339)

                DimText = PrintGetLabel("Label85")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 141 * 2.834645669291339)

                DimText = PrintGetLabel("Label90")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 145 * 2.834645669291339)

                DimText = PrintGetLabel("Label95")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 149 * 2.834645669291339)

                DimText = PrintGetLabel("Label100")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 153 * 2.834645669291339)

                DimText = PrintGetLabel("Label105")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 157 * 2.834645669291339)
                'Linie
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), 10 * 2.834645669291339, 158 * 2.834645669291339, nBreite - 25 * 2.834645669291339, 158 * 2.834645669291339)

                ' Right-aligned at 60 mm: the measured width of the amount including " kg" is
                ' subtracted from the x position.
                DimText = PrintGetLabel("Label115") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * 2.834645669291339 - siz2, 137 * 2.834645669291339)

                DimText = PrintGetLabel("Label113") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * 2.834645669291339 - siz2, 141 * 2.834645669291339)

                DimText = PrintGetLabel("Label111") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * 2.834645669291339 - siz2, 145 * 2.834645669291339)

                DimText = PrintGetLabel("Label109") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * 2.834645669291339 - siz2, 149 * 2.834645669291339)

                DimText = PrintGetLabel("Label77") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * 2.834645669291339 - siz2, 153 * 2.834645669291339)

                DimText = PrintGetLabel("Label73") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * 2.834645669291339 - siz2, 157 * 2.834645669291339)

                Dim lblGG As System.Windows.Forms.Label = PrintGetLabelSelf("LabelGG")
                ' LabelGG's text and colour come from the form, so this branch decides on colour
                ' alone and does not compare the total with the permitted weight.
                If lblGG.ForeColor <> Drawing.Color.Red Then
                    siz = gfx.MeasureString(lblGG.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    ' Bold total at 162 mm, right-aligned at 60 mm like the rows above.
                    gfx.DrawString(lblGG.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 60 * 2.834645669291339 - siz2, 162 * 2.834645669291339)

                    DimText = PrintGetLabel("Label64")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    ' Label64 ends at 55 mm and Label65 starts at 56 mm, leaving a 1 mm gap
                    ' between the two parts.
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 55 * 2.834645669291339 - siz2, 166 * 2.834645669291339)

                    DimText = PrintGetLabel("Label65")
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 56 * 2.834645669291339, 166 * 2.834645669291339)
                Else
                    siz = gfx.MeasureString(lblGG.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(lblGG.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 60 * 2.834645669291339 - siz2, 162 * 2.834645669291339)
                    'Warndreieck
                    fm = PrintGetPicture("PictureBox3")
                    ' The warning triangle is placed 6 mm left of where the red total starts and 3
                    ' mm above its line, so it sits just before the number.
                    If Not fm Is Nothing Then gfx.DrawImage(fm, CInt(54.0 * 2.834645669291339 - siz2), 159.0 * 2.834645669291339)

                    DimText = PrintGetLabel("Label64")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 55 * 2.834645669291339 - siz2, 166 * 2.834645669291339)

                    DimText = PrintGetLabel("Label65")
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 56 * 2.834645669291339, 166 * 2.834645669291339)
                End If

                DimText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                ' The percentage starts at 62 mm, 2 mm right of the total column.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * 2.834645669291339, 162 * 2.834645669291339)

                DimText = PrintGetLabel("Label127")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * 2.834645669291339, 141 * 2.834645669291339)

                DimText = PrintGetLabel("Label132")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * 2.834645669291339, 141 * 2.834645669291339)

                DimText = PrintGetLabel("Label126")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * 2.834645669291339, 145 * 2.834645669291339)

                DimText = PrintGetLabel("Label131")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * 2.834645669291339, 145 * 2.834645669291339)

                DimText = PrintGetLabel("Label125")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * 2.834645669291339, 149 * 2.834645669291339)

                DimText = PrintGetLabel("Label130")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * 2.834645669291339, 149 * 2.834645669291339)

                DimText = PrintGetLabel("Label124")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * 2.834645669291339, 153 * 2.834645669291339)

                DimText = PrintGetLabel("Label129")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * 2.834645669291339, 153 * 2.834645669291339)

                DimText = PrintGetLabel("Label118")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * 2.834645669291339, 157 * 2.834645669291339)

                DimText = PrintGetLabel("Label128")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * 2.834645669291339, 157 * 2.834645669291339)

                'Achslasten
                DimText = PrintGetLabel("Label78") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                ' Front axle column, right-aligned at 138 mm; rows match the total column line for
                ' line.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * 2.834645669291339 - siz2, 137 * 2.834645669291339)

                DimText = PrintGetLabel("Label83") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * 2.834645669291339 - siz2, 141 * 2.834645669291339)

                DimText = PrintGetLabel("Label88") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * 2.834645669291339 - siz2, 145 * 2.834645669291339)

                DimText = PrintGetLabel("Label93") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * 2.834645669291339 - siz2, 149 * 2.834645669291339)

                DimText = PrintGetLabel("Label98") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * 2.834645669291339 - siz2, 153 * 2.834645669291339)

                DimText = PrintGetLabel("Label103") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * 2.834645669291339 - siz2, 157 * 2.834645669291339)

                DimText = "Total:"
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * 2.834645669291339, 162 * 2.834645669291339)

                Dim lblVA As System.Windows.Forms.Label = PrintGetLabelSelf("LabelVA")
                ' A red ForeColor on the form label marks an exceeded limit; the PDF repeats it
                ' with red text and a warning triangle, so the form must be recalculated before
                ' exporting.
                If lblVA.ForeColor <> Drawing.Color.Red Then
                    siz = gfx.MeasureString(lblVA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(lblVA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 138 * 2.834645669291339 - siz2, 162 * 2.834645669291339)

                    DimText = PrintGetLabel("Label57")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    ' Label57 ends at 133 mm and Label35 starts at 134 mm, the same 1 mm gap as in
                    ' the total column.
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 133 * 2.834645669291339 - siz2, 166 * 2.834645669291339)

                    DimText = PrintGetLabel("Label35")
                    'Aufsplittung der Grüde bei zu viel text
                    If DimText.Length < 20 Then
                        gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 134 * 2.834645669291339, 166 * 2.834645669291339)
                    Else
                        Dim vArr2() As String = DimText.Split(",")
                        gfx.DrawString(vArr2(0), New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 134 * 2.834645669291339, 166 * 2.834645669291339)
                        ' The second part of the reason and the triangle are drawn even when the
                        ' axle total itself is within limits.
                        gfx.DrawString(vArr2(1), New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 125 * 2.834645669291339, 170 * 2.834645669291339)
                        'Warndreieck
                        fm = PrintGetPicture("PictureBox3")
                        If Not fm Is Nothing Then gfx.DrawImage(fm, 120 * 2.834645669291339, 166 * 2.834645669291339)
                    End If
                Else
                    siz = gfx.MeasureString(lblVA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(lblVA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 138 * 2.834645669291339 - siz2, 162 * 2.834645669291339)
                    'Warndreieck
                    fm = PrintGetPicture("PictureBox3")
                    ' Same placement as for the total: 6 mm left of the start of the red number
                    ' and 3 mm above it.
                    If Not fm Is Nothing Then gfx.DrawImage(fm, CInt(132 * 2.834645669291339 - siz2), 159 * 2.834645669291339)

                    DimText = PrintGetLabel("Label57")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 133 * 2.834645669291339 - siz2, 166 * 2.834645669291339)

                    DimText = PrintGetLabel("Label35")
                    'Aufsplittung der Gründe bei zu viel text
                    If DimText.Length < 20 Then
                        gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 134 * 2.834645669291339, 166 * 2.834645669291339)
                    Else
                        Dim vArr2() As String = DimText.Split(",")
                        gfx.DrawString(vArr2(0), New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 134 * 2.834645669291339, 166 * 2.834645669291339)
                        gfx.DrawString(vArr2(1), New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 134 * 2.834645669291339, 170 * 2.834645669291339)
                        'Warndreieck
                        fm = PrintGetPicture("PictureBox3")
                        If Not fm Is Nothing Then gfx.DrawImage(fm, 120 * 2.834645669291339, 166 * 2.834645669291339)
                    End If
                End If
                ' The front axle percentage starts at 140 mm, 2 mm right of its column.
                DimText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 140 * 2.834645669291339, 162 * 2.834645669291339)

                DimText = PrintGetLabel("Label74") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                ' Rear axle column, right-aligned at 221 mm.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * 2.834645669291339 - siz2, 137 * 2.834645669291339)

                DimText = PrintGetLabel("Label81") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * 2.834645669291339 - siz2, 141 * 2.834645669291339)

                DimText = PrintGetLabel("Label86") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * 2.834645669291339 - siz2, 145 * 2.834645669291339)

                DimText = PrintGetLabel("Label91") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * 2.834645669291339 - siz2, 149 * 2.834645669291339)

                DimText = PrintGetLabel("Label96") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * 2.834645669291339 - siz2, 153 * 2.834645669291339)

                DimText = PrintGetLabel("Label101") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * 2.834645669291339 - siz2, 157 * 2.834645669291339)

                Dim lblHA As System.Windows.Forms.Label = PrintGetLabelSelf("LabelHA")
                If lblHA.ForeColor <> Drawing.Color.Red Then
                    siz = gfx.MeasureString(lblHA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(lblHA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 221 * 2.834645669291339 - siz2, 162 * 2.834645669291339)

                    DimText = PrintGetLabel("Label58")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    ' Label58 ends at 216 mm and Label53 starts at 217 mm.
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 216 * 2.834645669291339 - siz2, 166 * 2.834645669291339)

                    DimText = PrintGetLabel("Label53")
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 217 * 2.834645669291339, 166 * 2.834645669291339)
                Else
                    siz = gfx.MeasureString(lblHA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(lblHA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 221 * 2.834645669291339 - siz2, 162 * 2.834645669291339)
                    'Warndreieck
                    fm = PrintGetPicture("PictureBox3")
                    ' Triangle 6 mm left of the start of the red rear axle total and 3 mm above
                    ' it.
                    If Not fm Is Nothing Then gfx.DrawImage(fm, CInt(215 * 2.834645669291339 - siz2), 159 * 2.834645669291339)

                    DimText = PrintGetLabel("Label58")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 216 * 2.834645669291339 - siz2, 166 * 2.834645669291339)

                    DimText = PrintGetLabel("Label53")
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 217 * 2.834645669291339, 166 * 2.834645669291339)
                End If
                DimText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                ' The rear axle percentage starts at 223 mm, 2 mm right of its column.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 223 * 2.834645669291339, 162 * 2.834645669291339)

                Dim sf As New XStringFormat
                ' With Center alignment the x given to DrawString is the middle of the text, not
                ' its left edge; used for the drawing labels below.
                sf.Alignment = XStringAlignment.Center

                'VA
                DimText = "VA"
                ' Axle markers centred at 130 and 212 mm.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 130 * 2.834645669291339, 112 * 2.834645669291339, sf)

                'HA
                DimText = "HA"
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 212 * 2.834645669291339, 112 * 2.834645669291339, sf)

                'Rechnung Z
                DimText = PrintGetLabel("LabelZeichnungZ")
                ' Dimension values on the drawing are centred at 135, 194 and 252 mm on one line
                ' at 49 mm.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 135 * 2.834645669291339, 49 * 2.834645669291339, sf)
                'Rechnung L
                DimText = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 194 * 2.834645669291339, 49 * 2.834645669291339, sf)
                'Rechnung Y
                DimText = PrintGetLabel("LabelZeichnungY")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 252 * 2.834645669291339, 49 * 2.834645669291339, sf)
                'Rechnung A
                DimText = PrintGetLabel("LabelZeichnungA")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                siz2 = CSng(siz.Width)
                ' Right-aligned so the text ends at 249 mm.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 249 * 2.834645669291339 - siz2, 83 * 2.834645669291339)
                'X1
                DimText = PrintGetLabel("Label33")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 194 * 2.834645669291339, 81 * 2.834645669291339, sf)
                'Winkel
                DimText = PrintGetLabel("Label61")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 140 * 2.834645669291339, 96 * 2.834645669291339)
                'X1
                DimText = PrintGetLabel("LabelZeichnungX1")
                ' X1, X2 and WB values are centred between the axle markers, WB one line lower at
                ' 121 mm.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 163 * 2.834645669291339, 116 * 2.834645669291339, sf)
                'X2
                DimText = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 203 * 2.834645669291339, 116 * 2.834645669291339, sf)
                'WB
                DimText = PrintGetLabel("LabelZeichnungWB")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 173 * 2.834645669291339, 121 * 2.834645669291339, sf)
                'Überhang
                Dim lblUEberhang As System.Windows.Forms.Label = PrintGetLabelSelf("LabelZeichnungUeberhang")
                ' Red means the overhang limit is exceeded; the value turns red and a triangle is
                ' drawn at the same position.
                If lblUEberhang.ForeColor <> Drawing.Color.Red Then
                    gfx.DrawString(lblUEberhang.Text, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 233 * 2.834645669291339, 116 * 2.834645669291339, sf)
                Else
                    gfx.DrawString(lblUEberhang.Text, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 233 * 2.834645669291339, 116 * 2.834645669291339, sf)
                    'Warndreieck

                    'Bild drucken
                    fm = PrintGetPicture("PictureBox3")
                    If Not fm Is Nothing Then gfx.DrawImage(fm, 233 * 2.834645669291339, 110 * 2.834645669291339)
                End If

                DimText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                ' The overhang percentage is centred under the overhang value at 233 mm.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 233 * 2.834645669291339, 120 * 2.834645669291339, sf)

                'Datei speichern

                If Not sPDFFileDialog.FileName.EndsWith(".pdf", System.StringComparison.OrdinalIgnoreCase) Then sPDFFileDialog.FileName &= ".pdf"

                If File.Exists(sPDFFileDialog.FileName) Then
                    While FileInUse(sPDFFileDialog.FileName)
                        ' Cancel ends the export without saving.
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & sPDFFileDialog.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then Exit Sub
                    End While
                End If

                ' Saving is the last drawing-related step, so an error anywhere above leaves no
                ' file on disk and any existing file with that name untouched.
                document.Save(sPDFFileDialog.FileName)
                ' Further processing
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' Opens the saved file with the program Windows associates with .pdf files.
                    System.Diagnostics.Process.Start(sPDFFileDialog.FileName)
                End If
            End If
        End With
        ' Needed so a successful run does not fall through into the error message below.
        Exit Sub
        'Fehler aufgefangen
PDFErstellFehler:
        ' Every runtime error in this method ends here with its description, including one from
        ' Process.Start after the file has already been saved.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
