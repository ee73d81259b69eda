' Exports the open axle-load calculation of the Achslast form as a one-page A4 landscape PDF built
' with PdfSharp. PDF2ALBW asks for a target path and reads the company name and logo path from
' settings.dat in the program folder. It then draws the frame, logos, header data, legend, the
' weights table with total, front-axle (VA) and rear-axle (HA) columns, and the labels of the
' dimension drawing. The calculation's values come from form controls through PrintGetLabel,
' PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture. A total or overhang label shown in red
' on the form is drawn in red with a warning-triangle image, and any runtime error ends in one
' message box at the end.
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

        ' The chosen path serves both as the save target and, without its folder, as part of the
        ' footer text. Nothing is built until the dialog returns OK, so Cancel leaves the method
        ' with no file and no message.
        Dim sPDFFileDialog As New SaveFileDialog
        With sPDFFileDialog
            ' The folder of the selected tab's Name (the calculation's file path) is the start
            ' folder; an empty Name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name) Else .InitialDirectory = "C:\"
            ' The filter offers only PDF, but a name typed without the extension is still
            ' completed to ".pdf" just before saving.
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The proposed file name is whatever GetPDFDateiNamen derives from the selected tab's
            ' Name, the same value that chose the start folder above.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            ' Everything from reading settings to saving and opening the PDF runs inside this
            ' branch. After End With, Exit Sub keeps the normal path out of the error handler.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' The property bag holds the settings.dat contents; the company name and the
                ' company-logo path are read from its "Text" section.
                Dim PropertyBagStandard As New cls_PropertyBag(Of String, String)
                Dim Zeile As String = ""

                'Firmenname eintragen
                Dim FileName As String = System.AppDomain.CurrentDomain.BaseDirectory
                ' The file name is appended directly to BaseDirectory with no separator of its
                ' own, so the settings file is looked up in the program's folder.
                FileName &= "settings.dat"
                ' When settings.dat does not exist, a default one is written first, so the read
                ' below has a file to load instead of failing into the error handler.
                If Not System.IO.File.Exists(FileName) Then
                    Dim objEinstellungenDialog As New EinstellungenDialog
                    objEinstellungenDialog.ErzeugeStandardEinstellungsFile(FileName)
                End If
                ' Reads the file once; every later GetValue call in this method is answered from
                ' this loaded copy.
                PropertyBagStandard.ReadContentsFromFile(FileName)
                Zeile = PropertyBagStandard.GetValue("Text", New String() {"FirmenName"})


                ' Create a new PDF document
                Dim document As New PdfSharp.Pdf.PdfDocument()
                ' Title, author, subject and keywords go into the PDF's document information. The
                ' author is the company name from the settings, not the logged-on user.
                document.Info.Title = "AXLE-LOAD 2.0"
                document.Info.Author = PropertyBagStandard.GetValue("Text", New String() {"FirmenName"})
                document.Info.Subject = "Achslastberechnung"
                document.Info.Keywords = "AXLE-LOAD 2.0, www.renvora.at , Achslastberechnung, axle load calculation"
                ' The document has exactly this one page, and all drawing below goes onto it
                ' through gfx.
                Dim page As PdfSharp.Pdf.PdfPage = document.AddPage()
                page.Size = pdfsharp.PageSize.A4
                ' With landscape orientation the long side is reported as Width, so the later
                ' coordinates treat x as the 297 mm side and y as the 210 mm side.
                page.Orientation = pdfsharp.PageOrientation.Landscape

                'Breite/Hoehe bestimmen
                Dim nBreite As Int32 = page.Width.Value
                ' Both sizes are Double in points and rounded into Int32. A4 landscape gives
                ' roughly 842 for nBreite and 595 for nHoehe, the values used in the examples
                ' below.
                Dim nHoehe As Int32 = page.Height.Value

                ' The frame starts from the full page size and is shrunk in the next lines.
                ' Changing these margins also means changing the frame's drawing position.
                Dim nRahmenBreite As Int32 = page.Width.Value
                Dim nRahmenHoehe As Int32 = page.Height.Value

                ' 2.834645669291339 is 72 / 25.4, the number of PDF points in one millimetre, so
                ' every "n * mmInPoint" in this method is a position or size in
                ' millimetres; 10 mm becomes about 28.35 points. The result is stored in Int32, so
                ' it is rounded to whole points.
                nRahmenBreite -= 10.0 * mmInPoint 'Skalierung 1mm=2.834645669291339
                ' Worked numbers: 842 − 28.35 = 813.65 becomes 814, and 595 − 56.69 = 538.31
                ' becomes 538. Drawn from (5 mm, 15 mm), the frame therefore leaves 5 mm on the
                ' left, right and bottom and 15 mm at the top.
                nRahmenHoehe -= 20.0 * mmInPoint

                'Rechteck
                Dim rect As New Rectangle
                ' Only the size of this System.Drawing rectangle is used; its location stays (0,
                ' 0), and the real position is passed separately to DrawRectangle.
                rect.Width = nRahmenBreite
                rect.Height = nRahmenHoehe

                ' Create an new XGraphics object
                Dim gfx As XGraphics = XGraphics.FromPdfPage(page)

                'Rahmen zeichnen
                Dim penRed As New XPen(XColor.FromArgb(255, 0, 0))
                ' The frame is drawn with a GDI+ pen and later text with GDI+ fonts and brushes,
                ' which relies on the System.Drawing build of PdfSharp converting them to its own
                ' XPen, XFont and XBrush types.
                gfx.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Black), 5 * mmInPoint, 15 * mmInPoint, rect.Width, rect.Height)

                'Line
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black), 5 * mmInPoint, nHoehe - 18 * mmInPoint, nBreite - 5 * mmInPoint, nHoehe - 18 * mmInPoint)

                ' These hold the pixel size of the custom logo and are overwritten with the scaled
                ' size before drawing. The pixel counts are used directly as point sizes.
                Dim nImageOrygWidth As Int32
                Dim nImageOrygHeight As Int32

                'Logo rechts oben

                Dim fm As Image = PrintGetPicture("PictureBox2")
                Dim fmHeight, fmWidth As Int32
                If Not fm Is Nothing Then
                    'Position 
                    Dim LeftCorner As Int32 = 105 * mmInPoint
                    Dim TopCorner As Int32 = 50 * mmInPoint

                    ' The box is a fixed 152 × 77 mm whatever the picture's own proportions, so
                    ' the image is stretched to fit it.
                    fmWidth = 152
                    fmHeight = 77
                    'Umwandeln in mm
                    fmWidth = fmWidth * mmInPoint
                    fmHeight = fmHeight * mmInPoint

                    ' The image covers 105–257 mm horizontally and 50–127 mm vertically. The
                    ' dimension labels drawn near the end of the method are placed inside this
                    ' area, so moving or resizing the image means moving them too.
                    gfx.DrawImage(fm, LeftCorner, TopCorner, fmWidth, fmHeight)

                End If


                'Firmenname links unten
                Zeile = PropertyBagStandard.GetValue("Text", New String() {"FirmenName"})
                ' The company name is bold 16 pt, 10 mm in from the left and 10 mm above the page
                ' bottom, inside the footer band below the line at 18 mm from the bottom.
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, nHoehe - 10 * mmInPoint)

                ' Eigenes Logo aus Firmeneinstellungen lesen
                Zeile = ""
                ' The custom logo is optional: an empty setting or a path that does not exist
                ' leaves the top-right corner empty.
                Zeile = PropertyBagStandard.GetValue("Text", New String() {"FirmenLogo"})
                If Zeile <> String.Empty Then
                    If System.IO.File.Exists(Zeile) Then
                        ' fm now refers to this newly loaded bitmap instead of the PictureBox2
                        ' image. Only this bitmap is disposed after drawing.
                        fm = New Drawing.Bitmap(Zeile)
                        If Not fm Is Nothing Then
                            nImageOrygWidth = fm.Width
                            nImageOrygHeight = fm.Height

                            ' Both sizes start as the original pixel size and are replaced only
                            ' when the logo must be shrunk.
                            Dim nNewWidth As Int32 = nImageOrygWidth
                            Dim nNewHigth As Int32 = nImageOrygHeight


                            'Skalierung messen
                            If nImageOrygWidth <= 50 * mmInPoint And nImageOrygHeight <= 30 * mmInPoint Then
                                gfx.DrawImage(fm, nBreite - nImageOrygWidth - 7 * mmInPoint, 17 * mmInPoint, nImageOrygWidth, nImageOrygHeight)
                            Else
                                ' The width branch is chosen whenever the width is too large, even
                                ' if the height is too large as well. The height case is handled
                                ' inside it.
                                If nImageOrygWidth > 50 * mmInPoint Then
                                    'Skalierung Breite
                                    nNewWidth = nImageOrygWidth / (nImageOrygWidth / (50 * mmInPoint))
                                    nNewHigth = nImageOrygHeight / (nImageOrygWidth / (50 * mmInPoint))
                                    nImageOrygWidth = nNewWidth
                                    nImageOrygHeight = nNewHigth
                                    ' If the logo is still taller than 30 mm, both sides are
                                    ' shrunk again by height/(30 mm). Example: 300 × 400 first
                                    ' becomes 142 × 189. Then 189/85.04 ≈ 2.22 gives 64 × 85. Each
                                    ' step divides the already rounded Int32 values.
                                    If nNewHigth > 30 * mmInPoint Then
                                        'Hone neu skalieren
                                        Dim nNewHeight2 As Int32 = nNewHigth / (nNewHigth / (30 * mmInPoint))
                                        Dim nNewWidth2 As Int32 = nNewWidth / (nNewHigth / (30 * mmInPoint))
                                        nImageOrygWidth = nNewWidth2
                                        nImageOrygHeight = nNewHeight2
                                    End If
                                    ' Drawn with the same right-aligned position rule as an
                                    ' unscaled logo, using the final scaled size.
                                    gfx.DrawImage(fm, nBreite - nImageOrygWidth - 7 * mmInPoint, 17 * mmInPoint, nImageOrygWidth, nImageOrygHeight)

                                ElseIf nImageOrygHeight > 30 * mmInPoint Then
                                    'Skalierung Hoehe
                                    nNewWidth = nImageOrygWidth / (nImageOrygHeight / (30 * mmInPoint))
                                    nNewHigth = nImageOrygHeight / (nImageOrygHeight / (30 * mmInPoint))
                                    nImageOrygWidth = nNewWidth
                                    nImageOrygHeight = nNewHigth
                                    If nNewWidth > 50 * mmInPoint Then
                                        'Hone neu skalieren
                                        Dim nNewHeight2 As Int32 = nNewHigth / (nNewHigth / (50 * mmInPoint))
                                        Dim nNewWidth2 As Int32 = nNewWidth / (nNewHigth / (50 * mmInPoint))
                                        nImageOrygWidth = nNewWidth2
                                        nImageOrygHeight = nNewHeight2
                                    End If
                                    ' Same placement as the other branches: right edge 7 mm from
                                    ' the page edge, top at 17 mm.
                                    gfx.DrawImage(fm, nBreite - nImageOrygWidth - 7 * mmInPoint, 17 * mmInPoint, nImageOrygWidth, nImageOrygHeight)
                                End If
                            End If
                            ' Frees the bitmap loaded from the logo path once it has been drawn.
                            ' fm is reassigned later for the warning-triangle image.
                            fm.Dispose()
                        End If
                    End If
                End If
                'Datum links unten
                Zeile = Date.Now & "   " & GetFileNameWithoutPath(sPDFFileDialog.FileName)
                ' The footer line gets the current date and time plus the target file name without
                ' its folder, in 7 pt, 5 mm from the left and 2 mm above the page bottom.
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 5 * mmInPoint, nHoehe - 2 * mmInPoint)

                'Copyright rechts unten
                Zeile = "AXLE-LOAD 2.0"
                Dim siz As XSize
                ' Measuring first allows right alignment: x = nBreite − text width − 5 mm.
                ' Example: a width of 50 points gives 842 − 50 − 14.17 ≈ 777.8.
                siz = gfx.MeasureString(Zeile, New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular))
                ' The measured width is kept as a String and turned back into a number in the
                ' subtraction below. Both conversions use the current culture.
                Dim Textbreite As String = CSng(siz.Width)
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), nBreite - Textbreite - 5 * mmInPoint, nHoehe - 2 * mmInPoint)

                'Überschrift links
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label1")
                ' The bold heading at 22 mm from the top combines a fixed word with the text of
                ' Label1.
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 22 * mmInPoint)

                'Firma
                Zeile = PrintGetTextBox("TextKunde")
                ' Customer and vehicle lines sit 5 mm apart, at 27 and 32 mm from the top.
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 27 * mmInPoint)

                'Zugmaschine
                Zeile = PrintGetTextBox("TextFzg")
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 32 * mmInPoint)

                'Zulässige Achslasten
                Dim VA, HA, GG As String
                ' The three permitted limits for front axle, rear axle and gross weight are taken
                ' from their text boxes as entered, with no number check.
                VA = PrintGetTextBox("TextZulVA")
                HA = PrintGetTextBox("TextZulHA")
                GG = PrintGetTextBox("TextZulGG")
                ' An empty limit is printed as "____", so the printed line shows a blank to fill
                ' in instead of a missing number.
                If VA = String.Empty Then VA = "____"
                If HA = String.Empty Then HA = "____"
                If GG = String.Empty Then GG = "____"
                ' Example with all three filled: "Zul. Achslast VA: 7100 kg | Zul. Achslast HA:
                ' 11500 kg | Zul. GG: 18000 kg", drawn in 8 pt at 37 mm.
                Zeile = "Zul. Achslast VA: " & VA & " kg | Zul. Achslast HA: " & HA & " kg | Zul. GG: " & GG & " kg"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 37 * mmInPoint)

                'Aufbau
                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                ' Body type and tail-lift lines continue the 5 mm spacing, at 42 and 47 mm.
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 42 * mmInPoint)

                'Labordwand
                Zeile = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 47 * mmInPoint)

                'Z-Erklärung
                Zeile = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                ' The legend of drawing symbols runs in 8 pt from 99 mm downward in 3 mm steps.
                ' Each line has a fixed text, not a control value.
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 99 * mmInPoint)

                'AL-Erklärung
                Zeile = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 102 * mmInPoint)

                'Y-Erklärung
                Zeile = "Y =" & vbTab & "Breite der Ladebordwand"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 105 * mmInPoint)

                'WB-Erklärung
                Zeile = "WB =" & vbTab & "Radstand"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 108 * mmInPoint)

                'X1-Erklärung
                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 111 * mmInPoint)
                'X2-Erklärung
                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 114 * mmInPoint)

                'A-Erklärung
                Zeile = "A =" & vbTab & "Schwerpunkt der Ladebordwand"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 117 * mmInPoint)

                'Gewichte-Übersicht
                Zeile = "Gewichte"
                ' Column headings of the weights table share the 133 mm line: the row titles at 10
                ' mm, Gesamt at 46 mm, VA at 128 mm and HA at 210 mm.
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 133 * mmInPoint)

                'Gesamtgewicht
                Zeile = "Gesamt"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 46 * mmInPoint, 133 * mmInPoint)

                'Gewichte-Übersicht
                Zeile = "VA"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 128 * mmInPoint, 133 * mmInPoint)

                'Gewichte-Übersicht
                Zeile = "HA"
                gfx.DrawString(Zeile, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 210 * mmInPoint, 133 * mmInPoint)
                'Linie
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), 10 * mmInPoint, 134 * mmInPoint, nBreite - 25 * mmInPoint, 134 * mmInPoint)

                ' These two variables are reused for every table cell: DimText for the text and
                ' siz2 for its measured width, which is kept as a String.
                Dim DimText As String, siz2 As String

                'Gesamt
                DimText = PrintGetLabel("Label80")
                ' The six row titles come from labels and are placed 4 mm apart from 137 to 157
                ' mm. The value columns below use the same six y positions, so a new row needs a
                ' new y value in every column.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 137 * mmInPoint)

                DimText = PrintGetLabel("Label85")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 141 * mmInPoint)

                DimText = PrintGetLabel("Label90")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 145 * mmInPoint)

                DimText = PrintGetLabel("Label95")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 149 * mmInPoint)

                DimText = PrintGetLabel("Label100")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 153 * mmInPoint)

                DimText = PrintGetLabel("Label105")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 157 * mmInPoint)
                'Linie
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), 10 * mmInPoint, 158 * mmInPoint, nBreite - 25 * mmInPoint, 158 * mmInPoint)

                ' Total-column values are right-aligned so their right edge is at 60 mm: x = 60 mm
                ' − text width. Example: a 30-point-wide "1250 kg" starts at 170.08 − 30 ≈ 140.1
                ' points.
                DimText = PrintGetLabel("Label115") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * mmInPoint - siz2, 137 * mmInPoint)

                DimText = PrintGetLabel("Label113") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * mmInPoint - siz2, 141 * mmInPoint)

                DimText = PrintGetLabel("Label111") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * mmInPoint - siz2, 145 * mmInPoint)

                DimText = PrintGetLabel("Label109") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * mmInPoint - siz2, 149 * mmInPoint)

                DimText = PrintGetLabel("Label77") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * mmInPoint - siz2, 153 * mmInPoint)

                DimText = PrintGetLabel("Label73") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 60 * mmInPoint - siz2, 157 * mmInPoint)

                ' LabelGG is fetched as the control itself because both its text and its colour
                ' are needed. A red ForeColor on the form marks the total weight as over its
                ' limit.
                Dim lblGG As System.Windows.Forms.Label = PrintGetLabelSelf("LabelGG")
                ' System.Drawing.Color equality also compares the known-colour name, so only a
                ' ForeColor set to Color.Red itself takes the red branch; an equal value built
                ' from ARGB numbers does not.
                If lblGG.ForeColor <> Drawing.Color.Red Then
                    siz = gfx.MeasureString(lblGG.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    ' The total is drawn bold and right-aligned to 60 mm on the 162 mm row, below
                    ' the second table line at 158 mm.
                    gfx.DrawString(lblGG.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 60 * mmInPoint - siz2, 162 * mmInPoint)

                    DimText = PrintGetLabel("Label64")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    ' Label64 ends at 55 mm and Label65 starts at 56 mm, so the two texts read as
                    ' one line centred on about 55.5 mm at 166 mm.
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 55 * mmInPoint - siz2, 166 * mmInPoint)

                    DimText = PrintGetLabel("Label65")
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 56 * mmInPoint, 166 * mmInPoint)
                Else
                    siz = gfx.MeasureString(lblGG.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    ' Red branch: the same total and the same two texts are drawn in red, with a
                    ' warning image added.
                    gfx.DrawString(lblGG.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 60 * mmInPoint - siz2, 162 * mmInPoint)
                    'Warndreieck
                    fm = PrintGetPicture("PictureBox3")
                    ' siz2 still holds the width of the total text, so the triangle's left edge
                    ' lands 6 mm left of that text's start (54 mm − width against 60 mm − width),
                    ' with its top at 159 mm. The image is drawn at its own size.
                    If Not fm Is Nothing Then gfx.DrawImage(fm, CInt(54.0 * mmInPoint - siz2), 159.0 * mmInPoint)

                    DimText = PrintGetLabel("Label64")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 55 * mmInPoint - siz2, 166 * mmInPoint)

                    DimText = PrintGetLabel("Label65")
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 56 * mmInPoint, 166 * mmInPoint)
                End If

                ' The percentage text is left-aligned at 62 mm on the total row, just right of the
                ' right-aligned total ending at 60 mm.
                DimText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * mmInPoint, 162 * mmInPoint)

                DimText = PrintGetLabel("Label127")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                ' Two left-aligned text columns at 62 and 90 mm fill rows 141 to 157 mm. Row 137
                ' has no entry in them, and the widths measured for these cells are not used for
                ' placement.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * mmInPoint, 141 * mmInPoint)

                DimText = PrintGetLabel("Label132")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * mmInPoint, 141 * mmInPoint)

                DimText = PrintGetLabel("Label126")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * mmInPoint, 145 * mmInPoint)

                DimText = PrintGetLabel("Label131")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * mmInPoint, 145 * mmInPoint)

                DimText = PrintGetLabel("Label125")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * mmInPoint, 149 * mmInPoint)

                DimText = PrintGetLabel("Label130")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * mmInPoint, 149 * mmInPoint)

                DimText = PrintGetLabel("Label124")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * mmInPoint, 153 * mmInPoint)

                DimText = PrintGetLabel("Label129")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * mmInPoint, 153 * mmInPoint)

                DimText = PrintGetLabel("Label118")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 62 * mmInPoint, 157 * mmInPoint)

                DimText = PrintGetLabel("Label128")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 90 * mmInPoint, 157 * mmInPoint)

                'Achslasten
                DimText = PrintGetLabel("Label78") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                ' Front-axle (VA) values use the same right-alignment rule as the total column,
                ' with the right edge at 138 mm, and the same six row positions.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * mmInPoint - siz2, 137 * mmInPoint)

                DimText = PrintGetLabel("Label83") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * mmInPoint - siz2, 141 * mmInPoint)

                DimText = PrintGetLabel("Label88") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * mmInPoint - siz2, 145 * mmInPoint)

                DimText = PrintGetLabel("Label93") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * mmInPoint - siz2, 149 * mmInPoint)

                DimText = PrintGetLabel("Label98") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * mmInPoint - siz2, 153 * mmInPoint)

                DimText = PrintGetLabel("Label103") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 138 * mmInPoint - siz2, 157 * mmInPoint)

                DimText = "Total:"
                ' "Total:" is a fixed string on the 162 mm row, where the bold total, VA and HA
                ' sums are drawn.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 10 * mmInPoint, 162 * mmInPoint)

                ' The VA sum follows the same pattern as the total: black when LabelVA's ForeColor
                ' is not Color.Red, otherwise red with a warning image.
                Dim lblVA As System.Windows.Forms.Label = PrintGetLabelSelf("LabelVA")
                If lblVA.ForeColor <> Drawing.Color.Red Then
                    siz = gfx.MeasureString(lblVA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(lblVA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 138 * mmInPoint - siz2, 162 * mmInPoint)

                    DimText = PrintGetLabel("Label57")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 133 * mmInPoint - siz2, 166 * mmInPoint)

                    ' The text of Label35 is placed after Label57, which ends at 133 mm. A text of
                    ' 20 characters or more is split at its commas instead of being drawn in one
                    ' piece.
                    DimText = PrintGetLabel("Label35")
                    'Aufsplittung der Grüde bei zu viel text
                    If DimText.Length < 20 Then
                        gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 134 * mmInPoint, 166 * mmInPoint)
                    Else
                        ' Only parts 0 and 1 are drawn; anything after a second comma is left out.
                        ' Example: "Überlast Vorderachse, Lenkachse" is drawn as "Überlast
                        ' Vorderachse" on the 166 mm line and " Lenkachse", with its leading
                        ' space, in red on the 170 mm line.
                        Dim vArr2() As String = DimText.Split(",")
                        gfx.DrawString(vArr2(0), New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 134 * mmInPoint, 166 * mmInPoint)
                        gfx.DrawString(vArr2(1), New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 125 * mmInPoint, 170 * mmInPoint)
                        'Warndreieck
                        fm = PrintGetPicture("PictureBox3")
                        ' In the split case a warning image is drawn at 120 mm, 166 mm, left of
                        ' the reason text, even when the VA sum itself is not red.
                        If Not fm Is Nothing Then gfx.DrawImage(fm, 120 * mmInPoint, 166 * mmInPoint)
                    End If
                Else
                    siz = gfx.MeasureString(lblVA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(lblVA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 138 * mmInPoint - siz2, 162 * mmInPoint)
                    'Warndreieck
                    fm = PrintGetPicture("PictureBox3")
                    ' Same placement rule as for the total: the triangle starts 6 mm left of the
                    ' red VA sum (132 mm − width against 138 mm − width).
                    If Not fm Is Nothing Then gfx.DrawImage(fm, CInt(132 * mmInPoint - siz2), 159 * mmInPoint)

                    DimText = PrintGetLabel("Label57")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 133 * mmInPoint - siz2, 166 * mmInPoint)

                    DimText = PrintGetLabel("Label35")
                    'Aufsplittung der Gründe bei zu viel text
                    If DimText.Length < 20 Then
                        gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 134 * mmInPoint, 166 * mmInPoint)
                    Else
                        Dim vArr2() As String = DimText.Split(",")
                        gfx.DrawString(vArr2(0), New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 134 * mmInPoint, 166 * mmInPoint)
                        ' In the red branch the second part starts at 134 mm, directly under the
                        ' first part. In the non-red branch above it starts at 125 mm.
                        gfx.DrawString(vArr2(1), New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 134 * mmInPoint, 170 * mmInPoint)
                        'Warndreieck
                        fm = PrintGetPicture("PictureBox3")
                        If Not fm Is Nothing Then gfx.DrawImage(fm, 120 * mmInPoint, 166 * mmInPoint)
                    End If
                End If
                ' The VA percentage text is left-aligned at 140 mm, just right of the VA sum
                ' ending at 138 mm.
                DimText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 140 * mmInPoint, 162 * mmInPoint)

                DimText = PrintGetLabel("Label74") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                ' Rear-axle (HA) values are right-aligned with their right edge at 221 mm, on the
                ' same six rows.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * mmInPoint - siz2, 137 * mmInPoint)

                DimText = PrintGetLabel("Label81") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * mmInPoint - siz2, 141 * mmInPoint)

                DimText = PrintGetLabel("Label86") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * mmInPoint - siz2, 145 * mmInPoint)

                DimText = PrintGetLabel("Label91") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * mmInPoint - siz2, 149 * mmInPoint)

                DimText = PrintGetLabel("Label96") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * mmInPoint - siz2, 153 * mmInPoint)

                DimText = PrintGetLabel("Label101") & " kg"
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                siz2 = CSng(siz.Width)
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 221 * mmInPoint - siz2, 157 * mmInPoint)

                ' The HA sum repeats the total-weight pattern: Label58 ends at 216 mm, Label53
                ' starts at 217 mm, and a red ForeColor switches to red text plus a warning image.
                Dim lblHA As System.Windows.Forms.Label = PrintGetLabelSelf("LabelHA")
                If lblHA.ForeColor <> Drawing.Color.Red Then
                    siz = gfx.MeasureString(lblHA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(lblHA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 221 * mmInPoint - siz2, 162 * mmInPoint)

                    DimText = PrintGetLabel("Label58")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 216 * mmInPoint - siz2, 166 * mmInPoint)

                    DimText = PrintGetLabel("Label53")
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 217 * mmInPoint, 166 * mmInPoint)
                Else
                    siz = gfx.MeasureString(lblHA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(lblHA.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 221 * mmInPoint - siz2, 162 * mmInPoint)
                    'Warndreieck
                    fm = PrintGetPicture("PictureBox3")
                    ' The triangle again starts 6 mm left of the red HA sum (215 mm − width
                    ' against 221 mm − width).
                    If Not fm Is Nothing Then gfx.DrawImage(fm, CInt(215 * mmInPoint - siz2), 159 * mmInPoint)

                    DimText = PrintGetLabel("Label58")
                    siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    siz2 = CSng(siz.Width)
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 216 * mmInPoint - siz2, 166 * mmInPoint)

                    DimText = PrintGetLabel("Label53")
                    gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Red), 217 * mmInPoint, 166 * mmInPoint)
                End If
                ' The HA percentage text starts at 223 mm, just right of the HA sum.
                DimText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 223 * mmInPoint, 162 * mmInPoint)

                Dim sf As New XStringFormat
                ' With this format, DrawString centres the text horizontally on the given x. Only
                ' the calls that pass sf use it; the others stay left-aligned.
                sf.Alignment = XStringAlignment.Center

                'VA
                DimText = "VA"
                ' The axle names and the dimension values below are placed at fixed millimetre
                ' positions inside the area of the drawing image (105–257 mm by 50–127 mm), so
                ' they depend on that image's layout.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 130 * mmInPoint, 112 * mmInPoint, sf)

                'HA
                DimText = "HA"
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 212 * mmInPoint, 112 * mmInPoint, sf)

                'Rechnung Z
                DimText = PrintGetLabel("LabelZeichnungZ")
                ' The three calculated lengths Z, body length and Y share the 49 mm line, just
                ' above the top edge of the drawing image at 50 mm, centred at 135, 194 and 252
                ' mm.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 135 * mmInPoint, 49 * mmInPoint, sf)
                'Rechnung L
                DimText = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 194 * mmInPoint, 49 * mmInPoint, sf)
                'Rechnung Y
                DimText = PrintGetLabel("LabelZeichnungY")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 252 * mmInPoint, 49 * mmInPoint, sf)
                'Rechnung A
                DimText = PrintGetLabel("LabelZeichnungA")
                siz = gfx.MeasureString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                siz2 = CSng(siz.Width)
                ' A is right-aligned to end at 249 mm rather than centred, because it is drawn
                ' without sf.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 249 * mmInPoint - siz2, 83 * mmInPoint)
                'X1
                DimText = PrintGetLabel("Label33")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 194 * mmInPoint, 81 * mmInPoint, sf)
                'Winkel
                DimText = PrintGetLabel("Label61")
                ' The angle text is the only 7 pt left-aligned value inside the drawing.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 140 * mmInPoint, 96 * mmInPoint)
                'X1
                DimText = PrintGetLabel("LabelZeichnungX1")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 163 * mmInPoint, 116 * mmInPoint, sf)
                'X2
                DimText = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 203 * mmInPoint, 116 * mmInPoint, sf)
                'WB
                DimText = PrintGetLabel("LabelZeichnungWB")
                ' X1, X2 and WB are centred at 163, 203 and 173 mm, near the lower part of the
                ' drawing image.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 173 * mmInPoint, 121 * mmInPoint, sf)
                'Überhang
                Dim lblUEberhang As System.Windows.Forms.Label = PrintGetLabelSelf("LabelZeichnungUeberhang")
                ' The overhang value uses the same exact Color.Red test as the totals. Red adds a
                ' warning image at 233 mm, 110 mm, above the value at 116 mm.
                If lblUEberhang.ForeColor <> Drawing.Color.Red Then
                    gfx.DrawString(lblUEberhang.Text, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 233 * mmInPoint, 116 * mmInPoint, sf)
                Else
                    gfx.DrawString(lblUEberhang.Text, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 233 * mmInPoint, 116 * mmInPoint, sf)
                    'Warndreieck

                    'Bild drucken
                    fm = PrintGetPicture("PictureBox3")
                    If Not fm Is Nothing Then gfx.DrawImage(fm, 233 * mmInPoint, 110 * mmInPoint)
                End If

                DimText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                ' The overhang percentage is centred at 233 mm on the 120 mm line, under the
                ' overhang value.
                gfx.DrawString(DimText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Drawing.Color.Black), 233 * mmInPoint, 120 * mmInPoint, sf)

                'Datei speichern

                If Not sPDFFileDialog.FileName.EndsWith(".pdf", System.StringComparison.OrdinalIgnoreCase) Then sPDFFileDialog.FileName &= ".pdf"

                ' The in-use check runs only for an existing file, so a new file name is saved at
                ' once. FileInUse is asked again after each Retry until it reports the file free.
                If File.Exists(sPDFFileDialog.FileName) Then
                    While FileInUse(sPDFFileDialog.FileName)
                        ' Cancel ends the export without saving.
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & sPDFFileDialog.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then Exit Sub
                    End While
                End If

                ' Writing happens only here, after all drawing is done. A failure to write, for
                ' example for lack of rights, goes to the error handler and no file results.
                document.Save(sPDFFileDialog.FileName)
                ' Further processing
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' Opens the saved file with the program that Windows associates with PDF
                    ' files. Answering No leaves the file saved without opening it.
                    System.Diagnostics.Process.Start(sPDFFileDialog.FileName)
                End If
            End If
        End With
        ' Exit Sub keeps the normal path, including a Cancel in the dialog, from falling through
        ' into the error message below.
        Exit Sub
        'Fehler aufgefangen
PDFErstellFehler:
        ' Every runtime error in this method ends here with its description, including one from
        ' Process.Start after the file has already been saved.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
