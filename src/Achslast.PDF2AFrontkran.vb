' Builds a one-page A4 landscape PDF report of the crane axle-load calculation shown on the
' Achslast form and saves it under a name the user picks. After the save dialog, it reads
' settings.dat from the program folder, creating a default file first if none exists. It then
' draws onto one XGraphics page: the frame, the footer, the logos, the header texts, a legend, the
' weights table and the labels placed over the drawing, each positioned in millimetres converted
' to points. Most values come from form controls fetched by name through PrintGetLabel,
' PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture. A label whose ForeColor is Color.Red is
' reproduced in red next to the PictureBox3 warning picture. An existing target file is
' overwritten only after FileInUse reports it free, and the user may then open the saved file.
Imports System.IO
Imports PdfSharp.Drawing

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "PDF"
    '#######################################################################################################
    'Create the PDF-file from selected Achslast
    'Kran Variation
    '#######################################################################################################
    Private Sub PDF2AFrontkran()
        ' Any runtime error in this routine jumps to err_PDFCreate, which shows the error
        ' description. An error before PdfDocument.Save means no file is written. An error after it
        ' leaves the file saved but not opened.
        On Error GoTo err_PDFCreate
        ' SFD supplies the target path. Its FileName is used for the footer text, may get ".pdf"
        ' appended, and is finally passed to PdfDocument.Save and Process.Start.
        Dim SFD As New SaveFileDialog
        Dim Zeile As String = ""
        Dim LenghtString As String
        Dim seitenbreite As Integer
        Dim seitenhoehe As Integer
        Dim zeichenbereichbreite As Integer
        Dim zeichenbereichhoehe As Integer
        ' tmpImage is reused for three pictures in turn: the PictureBox2 drawing, the company logo
        ' bitmap loaded from disk (the only one disposed here), and the PictureBox3 warning sign.
        Dim tmpImage As Image = Nothing
        Dim tmpRectangle As Rectangle
        Dim PdfDocument As PdfSharp.Pdf.PdfDocument
        Dim tmpLabel As Label
        Dim g As PdfSharp.Drawing.XGraphics
        Dim p As PdfSharp.Pdf.PdfPage
        Dim myPen As PdfSharp.Drawing.XPen
        Dim AppPfad As String
        Dim FirmenName As String
        ' The logo sizes are Integers, so every intermediate scaling result is rounded to a whole
        ' point before the next step uses it.
        Dim poHoehe As Integer
        Dim poBreite As Integer
        Dim phHoehe As Integer
        Dim pwHoehe As Integer
        Dim pwBreite As Integer
        Dim xFormat As PdfSharp.Drawing.XStringFormat
        ' xWert and yWert are positions in points, not millimetres, and being Integers they drop
        ' the fractional part of the converted values.
        Dim xWert As Integer
        Dim yWert As Integer
        Dim dlogEinstellung As EinstellungenDialog
        ' stmp receives the comma-separated parts of the tyre text, of which only the first two
        ' are printed.
        Dim stmp() As String


        With SFD
            ' The folder of the selected tab's Name (the file path) is the start folder; an empty
            ' Name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The suggested file name comes from GetPDFDateiNamen applied to the same tab Name
            ' that supplied the start folder.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            ' Reading the settings, drawing and saving all happen only when the dialog returns OK.
            ' Any other result leaves the routine with no document created.
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then

                ' props holds the settings read from settings.dat. Every later lookup in this
                ' routine uses the section "Text".
                Dim props As cls_PropertyBag(Of String, String) = New cls_PropertyBag(Of String, String)
                'Einstellungsfile aus Programmordner lesen 
                AppPfad = System.AppDomain.CurrentDomain.BaseDirectory
                ' The settings path is the program's base directory with the file name appended,
                ' so the settings live next to the executable and not with the PDF.
                AppPfad = AppPfad & "settings.dat"
                'Einstellungen File muss am gleichen Ort liegen wo sich das Programm befindet.
                'Achslast.settings.dat
                'bei Altdatein: in Achslast.Achslast.File.dat umbenennen
                If IO.File.Exists(AppPfad) = False Then
                    'Propertybag als File erzeugen
                    dlogEinstellung = New EinstellungenDialog
                    ' Writing a default settings file first means ReadContentsFromFile below
                    ' always finds a file. The dialog instance is created only for this call and
                    ' is never shown.
                    dlogEinstellung.ErzeugeStandardEinstellungsFile(AppPfad)
                End If
                ' A read failure here jumps to err_PDFCreate before any PDF object exists.
                props.ReadContentsFromFile(AppPfad)

                'Einstellungen aus dem propertybag filen
                FirmenName = props.GetValue("Text", "FirmenName")

                ' Create A New PDF Document
                PdfDocument = New PdfSharp.Pdf.PdfDocument()

                ' These document properties are the PDF metadata. The author field repeats the
                ' company name that is also printed in the footer.
                PdfDocument.Info.Title = "AXLE-LOAD 2.0"
                PdfDocument.Info.Author = props.GetValue("Text", "FirmenName")
                PdfDocument.Info.Subject = "Achslastberechnung"
                PdfDocument.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"

                ' The report is always a single page. Everything below draws onto p through the
                ' XGraphics object g.
                p = PdfDocument.AddPage()
                p.Size = PdfSharp.PageSize.A4
                ' Width and Height are read only after both size and orientation are set. In
                ' landscape, A4 is 297 mm wide (about 841.9 points) and 210 mm high (about 595.3
                ' points).
                p.Orientation = PdfSharp.PageOrientation.Landscape

                ' Assigning to Integer rounds the page size to whole points, about 842 × 595.
                ' Every right- or bottom-anchored position below is computed by subtracting from
                ' these two values.
                seitenbreite = p.Width
                seitenhoehe = p.Height

                zeichenbereichbreite = p.Width
                zeichenbereichhoehe = p.Height
                'verkleinern des inkrementes um 10 mm
                'und 20 mm 
                zeichenbereichbreite = zeichenbereichbreite - XUnit.FromMillimeter(10).Inch * 72
                ' Removing 20 mm (56.69 pt) from the height gives 595 − 56.69 = 538.31, which
                ' rounds to 538.
                zeichenbereichhoehe = zeichenbereichhoehe - XUnit.FromMillimeter(20).Inch * 72

                ' tmpRectangle only carries these sizes to DrawRectangle. The frame starts 5 mm
                ' from the left and 15 mm from the top, so it ends at about 14.17 + 814 ≈ 828 of
                ' 842 pt and 42.52 + 538 ≈ 580.5 of 595 pt. That leaves 5 mm free at the right and
                ' at the bottom.
                tmpRectangle.Width = zeichenbereichbreite 'p.Width
                tmpRectangle.Height = zeichenbereichhoehe 'p.Height * 0.8

                ' Get an XGraphics object for drawing
                g = PdfSharp.Drawing.XGraphics.FromPdfPage(p)
                myPen = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(255, 0, 0))

                'Zeichnen des wesentlichen Zeichenbereiches ohne die daten ob summenzeile ect. ect... 
                'Parameter sind nach links x punkt nach oben  - y - breite - höhe
                g.DrawRectangle(New Pen(Color.Black), XUnit.FromMillimeter(5).Inch * 72, XUnit.FromMillimeter(15).Inch * 72, tmpRectangle.Width, tmpRectangle.Height)
                'Linie für Seite
                g.DrawLine(New Pen(Color.Black), XUnit.FromMillimeter(5).Inch * 72, seitenhoehe - XUnit.FromMillimeter(18).Inch * 72, seitenbreite - XUnit.FromMillimeter(5).Inch * 72, seitenhoehe - XUnit.FromMillimeter(18).Inch * 72)

                'Logo ausgeben 
                'LOGO
                tmpImage = PrintGetPicture("PictureBox2")
                ' The PictureBox2 picture is placed at fixed point coordinates (298, 142), about
                ' 105 mm and 50 mm, rather than converted millimetres like the other positions.
                If tmpImage IsNot Nothing Then
                    xWert = 298
                    yWert = 142
                    pwBreite = 152
                    pwHoehe = 77
                    'Millimeter to PixeL
                    pwBreite = pwBreite * (72 / 25.4)
                    pwHoehe = pwHoehe * (72 / 25.4)
                    ' With both width and height given, DrawImage scales the picture into this box
                    ' whatever its own aspect ratio.
                    g.DrawImage(tmpImage, xWert, yWert, pwBreite, pwHoehe)
                End If

                'Firmen Name links unten
                FirmenName = props.GetValue("Text", "FirmenName")
                ' The name is printed bold at 10 mm from the left, with its baseline 10 mm above
                ' the bottom edge, between the footer rule and the file-name line.
                g.DrawString(FirmenName, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, seitenhoehe - XUnit.FromMillimeter(10).Inch * 72)

                'FirmenLogo
                FirmenName = ""
                ' FirmenName is reused to hold the logo path. The logo is drawn only when the
                ' setting is non-empty and a file exists at that path.
                FirmenName = props.GetValue("Text", "FirmenLogo")
                If FirmenName <> String.Empty AndAlso System.IO.File.Exists(FirmenName) Then
                    ' A file that exists but is not a readable image makes this constructor fail,
                    ' and control jumps to err_PDFCreate, so no PDF is saved.
                    tmpImage = New System.Drawing.Bitmap(FirmenName)
                    'größenanpassung des logo übernehmen

                    If tmpImage Is Nothing = False Then
                        ' Pixel sizes are compared directly with point limits of 50 mm (141.73 pt)
                        ' and 30 mm (85.04 pt), so one pixel is treated as one point. The ElseIf
                        ' chain checks width before height.
                        poBreite = tmpImage.Width
                        poHoehe = tmpImage.Height
                        pwBreite = poBreite
                        phHoehe = poHoehe
                        ' A logo within both limits is drawn at its pixel size. Its right edge
                        ' sits 7 mm from the page edge (x = 842 − width − 19.84) and its top at 17
                        ' mm, 2 mm inside the frame's top line.
                        If poBreite <= (50 * (72 / 25.4)) And poHoehe <= (30 * (72 / 25.4)) Then
                            g.DrawImage(tmpImage, seitenbreite - poBreite - XUnit.FromMillimeter(7).Inch * 72, XUnit.FromMillimeter(17).Inch * 72, poBreite, poHoehe)

                        ElseIf poBreite > (50 * (72 / 25.4)) Then
                            ' Too wide: both sides are divided by width / 141.73. For a 300 × 200
                            ' image the factor is 2.117, which gives a width of 141.73 (rounded to
                            ' 142) and a height of 200 / 2.117 = 94.49 (rounded to 94).
                            pwBreite = poBreite / (poBreite / (50 * (72 / 25.4)))
                            phHoehe = poHoehe / (poBreite / (50 * (72 / 25.4)))
                            poBreite = pwBreite
                            poHoehe = phHoehe

                            ' The scaled height can still exceed 30 mm. Continuing the example, 94
                            ' > 85.04, so the factor is 1.105, the height becomes 85 and the width
                            ' 142 / 1.105 = 128.46, which rounds to 128.
                            If phHoehe > (30 * (72 / 25.4)) Then
                                pwHoehe = phHoehe / (phHoehe / (30 * (72 / 25.4)))
                                pwBreite = pwBreite / (phHoehe / (30 * (72 / 25.4)))
                                poBreite = pwBreite
                                poHoehe = pwHoehe
                            End If
                            ' The scaled logo uses the same right-aligned anchor, so its right
                            ' edge stays 7 mm from the page edge whatever its final width.
                            g.DrawImage(tmpImage, seitenbreite - poBreite - XUnit.FromMillimeter(7).Inch * 72, XUnit.FromMillimeter(17).Inch * 72, poBreite, poHoehe)

                        ElseIf poHoehe > (30 * (72 / 25.4)) Then
                            ' Only the height is too large: both sides are divided by height /
                            ' 85.04. A 100 × 170 image has a factor of 1.999, which gives 50 × 85.
                            pwBreite = poBreite / (poHoehe / (30 * (72 / 25.4)))
                            phHoehe = poHoehe / (poHoehe / (30 * (72 / 25.4)))
                            poBreite = pwBreite
                            poHoehe = phHoehe

                            If pwBreite > (50 * (72 / 25.4)) Then
                                pwHoehe = phHoehe / (phHoehe / (50 * (72 / 25.4)))
                                pwBreite = pwBreite / (phHoehe / (50 * (72 / 25.4)))
                                poBreite = pwBreite
                                poHoehe = pwHoehe
                            End If
                            g.DrawImage(tmpImage, seitenbreite - poBreite - XUnit.FromMillimeter(7).Inch * 72, XUnit.FromMillimeter(17).Inch * 72, poBreite, poHoehe)
                        End If
                        ' Only the bitmap loaded from the logo file in this block is disposed.
                        tmpImage.Dispose()
                    End If

                End If

                'Filename links unten
                FirmenName = Date.Now & "   " & GetFileNameWithoutPath(SFD.FileName)
                ' Concatenating Date.Now with & formats the date and time in the current culture.
                ' The text is 7 pt, with its baseline 2 mm above the bottom edge, below the frame.
                g.DrawString(FirmenName, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), XUnit.FromMillimeter(5).Inch * 72, seitenhoehe - XUnit.FromMillimeter(2).Inch * 72)

                'Projektbeschreibung
                FirmenName = "AXLE-LOAD 2.0"
                ' Right alignment: x = page width − measured text width − 5 mm, so the program
                ' name ends 5 mm from the right edge. LenghtString holds the measured width as
                ' text, and CDbl turns it back into a number.
                Dim s1 As XSize = g.MeasureString(FirmenName, New Font("Microsoft Sans Serif", 7))
                LenghtString = CSng(s1.Width)
                g.DrawString(FirmenName, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), seitenbreite - CDbl(LenghtString) - XUnit.FromMillimeter(5).Inch * 72, seitenhoehe - XUnit.FromMillimeter(2).Inch * 72)

                '===============================================================================================================================================
                'TextKunde
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label1")
                ' The header block sits at 10 mm from the left, with baselines at 22, 27, 32, 37,
                ' 42 and 47 mm, one line every 5 mm.
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(22).Inch * 72)
                Zeile = PrintGetTextBox("TextKunde")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(27).Inch * 72)
                'TextFzg
                Zeile = PrintGetTextBox("TextFzg")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(32).Inch * 72)
                'Zulässige Achslasten
                Dim tstr1, tstr2, tstr3 As String
                tstr1 = PrintGetTextBox("TextZulVA")
                tstr2 = PrintGetTextBox("TextZulHA")
                tstr3 = PrintGetTextBox("TextZulGG")

                ' An empty box becomes "____", so the printed sentence shows a blank to fill in
                ' instead of "kg" directly after the colon.
                If tstr1 = String.Empty Then tstr1 = "____"
                If tstr2 = String.Empty Then tstr2 = "____"
                If tstr3 = String.Empty Then tstr3 = "____"

                ' Example: VA "7500", HA empty, GG "18000" gives "Zul. Achslast VA: 7500 kg | Zul.
                ' Achslast HA: ____ kg | Zul. GG: 18000 kg".
                Zeile = "Zul. Achslast VA: " & tstr1 & " kg | Zul. Achslast HA: " & tstr2 & " kg | Zul. GG: " & tstr3 & " kg"

                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(37).Inch * 72)
                '===============================================================================================================================================
                'Aufbau  
                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(42).Inch * 72)
                Zeile = "Kran: " & PrintGetTextBox("TextKran")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(47).Inch * 72)

                '===============================================================================================================================================
                'ZEICHNUNG Angaben
                Zeile = "Z =" & vbTab & "Mitte VA bis Kranbeginn"
                ' The legend explains the abbreviations printed over the drawing. It uses 8 pt at
                ' 10 mm from the left, with baselines from 99 to 117 mm in 3 mm steps.
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(99).Inch * 72)
                Zeile = "AL =" & vbTab & "Aufbaulänge außen"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(102).Inch * 72)
                Zeile = "Y =" & vbTab & "Breite des Krans"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(105).Inch * 72)
                Zeile = "WB =" & vbTab & "Radstand"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(108).Inch * 72)
                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(111).Inch * 72)
                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(114).Inch * 72)
                Zeile = "A =" & vbTab & "Schwerpunkt des Krans"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(117).Inch * 72)
                '===============================================================================================================================================
                'Gewichte
                Zeile = "Gewichte"
                ' Column headings sit on the 133 mm baseline at 10, 46, 128 and 210 mm. The value
                ' columns below are right-aligned to 60, 138 and 221 mm, so each heading lies left
                ' of its column's right edge.
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(133).Inch * 72)
                Zeile = "Gesamt"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(46).Inch * 72, XUnit.FromMillimeter(133).Inch * 72)
                Zeile = "VA"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(128).Inch * 72, XUnit.FromMillimeter(133).Inch * 72)
                Zeile = "HA"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(210).Inch * 72, XUnit.FromMillimeter(133).Inch * 72)

                ''Linie unter Überschrift Gewichte

                g.DrawLine(New Pen(Color.Black, 0.2), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(134).Inch * 72, seitenbreite - XUnit.FromMillimeter(25).Inch * 72, XUnit.FromMillimeter(134).Inch * 72)


                ' Six row captions use baselines from 137 to 157 mm in 4 mm steps. The Gesamt, VA
                ' and HA values reuse exactly these baselines so that each row lines up across the
                ' table.
                Zeile = PrintGetLabel("Label80")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(137).Inch * 72)
                Zeile = PrintGetLabel("Label85")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(141).Inch * 72)
                Zeile = PrintGetLabel("Label90")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(145).Inch * 72)
                Zeile = PrintGetLabel("Label95")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(149).Inch * 72)
                Zeile = PrintGetLabel("Label100")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(153).Inch * 72)
                Zeile = PrintGetLabel("Label105")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(157).Inch * 72)

                'Linie unter Ippe
                g.DrawLine(New Pen(Color.Black, 0.2), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(158).Inch * 72, seitenbreite - XUnit.FromMillimeter(25).Inch * 72, XUnit.FromMillimeter(158).Inch * 72)
                'Ippe Gesamt
                Zeile = PrintGetLabel("Label115") & " kg"
                ' Right alignment in a column: x = 60 mm (170.08 pt) − text width. A value
                ' measuring 30 pt starts at 140.08 pt, so every Gesamt value ends at 60 mm
                ' whatever its length. The VA and HA columns repeat this pattern with 138 and 221
                ' mm.
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(60).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(137).Inch * 72)

                Zeile = PrintGetLabel("Label113") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(60).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(141).Inch * 72)
                Zeile = PrintGetLabel("Label111") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(60).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(145).Inch * 72)
                Zeile = PrintGetLabel("Label109") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(60).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(149).Inch * 72)
                Zeile = PrintGetLabel("Label77") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(60).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(153).Inch * 72)
                Zeile = PrintGetLabel("Label73") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(60).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(157).Inch * 72)

                'Ippe Gesamt GG
                tmpLabel = PrintGetLabelSelf("LabelGG")
                ' PrintGetLabelSelf returns the label itself so its colour can be tested. Color
                ' equality also compares the colour's name, so only a ForeColor equal to
                ' Color.Red, not some other colour with the same ARGB value, takes the red branch.
                If tmpLabel.ForeColor <> Color.Red Then
                    s1 = g.MeasureString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    LenghtString = CSng(s1.Width)
                    ' The total is bold on the 162 mm baseline and right-aligned to 60 mm like the
                    ' rows above it.
                    g.DrawString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), (XUnit.FromMillimeter(60).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(162).Inch * 72)
                    'gesamt Gew prozent
                    Zeile = PrintGetLabel("Label64")
                    s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(55).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(166).Inch * 72)
                    Zeile = PrintGetLabel("Label65")
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(56).Inch * 72), XUnit.FromMillimeter(166).Inch * 72)
                Else
                    s1 = g.MeasureString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), (XUnit.FromMillimeter(60).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(162).Inch * 72)
                    'Warndreieck Zeichnen
                    tmpImage = PrintGetPicture("PictureBox3")
                    If tmpImage IsNot Nothing Then
                        xWert = (XUnit.FromMillimeter(54).Inch * 72) - CDbl(LenghtString)
                        g.DrawImage(tmpImage, xWert, XUnit.FromMillimeter(159).Inch * 72)
                    End If
                    'gesamt Gew prozent
                    Zeile = PrintGetLabel("Label64")
                    s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (XUnit.FromMillimeter(55).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(166).Inch * 72)
                    Zeile = PrintGetLabel("Label65")
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (XUnit.FromMillimeter(56).Inch * 72), XUnit.FromMillimeter(166).Inch * 72)
                End If
                ' This text is left-aligned at 62 mm on the total row, just right of the Gesamt
                ' column's 60 mm edge.
                Zeile = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(62).Inch * 72, XUnit.FromMillimeter(162).Inch * 72)
                ' VA
                Zeile = PrintGetLabel("Label127")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(62).Inch * 72, XUnit.FromMillimeter(141).Inch * 72)
                Zeile = PrintGetLabel("Label132")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(90).Inch * 72, XUnit.FromMillimeter(141).Inch * 72)
                Zeile = PrintGetLabel("Label126")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(62).Inch * 72, XUnit.FromMillimeter(145).Inch * 72)
                Zeile = PrintGetLabel("Label131")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(90).Inch * 72, XUnit.FromMillimeter(145).Inch * 72)
                Zeile = PrintGetLabel("Label125")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(62).Inch * 72, XUnit.FromMillimeter(149).Inch * 72)
                Zeile = PrintGetLabel("Label130")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(90).Inch * 72, XUnit.FromMillimeter(149).Inch * 72)
                Zeile = PrintGetLabel("Label124")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(62).Inch * 72, XUnit.FromMillimeter(153).Inch * 72)
                Zeile = PrintGetLabel("Label129")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(90).Inch * 72, XUnit.FromMillimeter(153).Inch * 72)
                Zeile = PrintGetLabel("Label118")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(62).Inch * 72, XUnit.FromMillimeter(157).Inch * 72)
                Zeile = PrintGetLabel("Label128")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(90).Inch * 72, XUnit.FromMillimeter(157).Inch * 72)
                'VA 
                Zeile = PrintGetLabel("Label78") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(138).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(137).Inch * 72)
                Zeile = PrintGetLabel("Label83") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(138).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(141).Inch * 72)
                Zeile = PrintGetLabel("Label88") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(138).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(145).Inch * 72)
                Zeile = PrintGetLabel("Label93") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(138).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(149).Inch * 72)
                Zeile = PrintGetLabel("Label98") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(138).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(153).Inch * 72)
                Zeile = PrintGetLabel("Label103") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(138).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(157).Inch * 72)
                ''''----------------------------------------------------------------------------------------------
                'total Gew.
                Zeile = "Total:"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(10).Inch * 72, XUnit.FromMillimeter(162).Inch * 72)
                tmpLabel = PrintGetLabelSelf("LabelVA")
                ' The VA total uses the same colour scheme as LabelGG. It is right-aligned to 138
                ' mm, with its value pair meeting at 133/134 mm on the 166 mm line.
                If tmpLabel.ForeColor <> Color.Red Then
                    s1 = g.MeasureString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), (XUnit.FromMillimeter(138).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(162).Inch * 72)
                    'gesamt Gew prozent
                    Zeile = PrintGetLabel("Label57")
                    s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(133).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(166).Inch * 72)
                    ' Label35 is printed on one line at 134 mm when it has fewer than 20
                    ' characters. Longer texts are split at the commas.
                    Zeile = PrintGetLabel("Label35")
                    'Reifenablastung
                    'die Reifendetails auf zwei zeilen verteilen
                    'einmal den text vor dem ersten KOmma (LenghtString - Redifenhersteller) 
                    'den zweiten Teil dann in die zweit Ippe Reifenbezeichnung usw...
                    'Ausgabe soll wie folgt aussehen
                    'Lastklasse 1ABCD
                    '           1234/56ABCDE
                    'Wenn RDetails sitzen geblieben sind soll in Rot ohne Reifendetails angegezeigt 
                    'werden
                    If Zeile.Length < 20 Then
                        g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(134).Inch * 72, XUnit.FromMillimeter(166).Inch * 72)
                    Else
                        'Werte trennen un in 2 ippen augeben
                        stmp = Zeile.Split(","c)
                        ' Only the first two comma-separated parts are printed. Part one goes on
                        ' the 166 mm line, and anything after a second comma is dropped.
                        g.DrawString(stmp(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(134).Inch * 72, XUnit.FromMillimeter(166).Inch * 72)
                        ' In this branch the second part drops to 170 mm and starts at 125 mm, 9
                        ' mm further left than the first part. A text of 20 or more characters
                        ' with no comma leaves stmp with one element, so this index raises an
                        ' error and control goes to err_PDFCreate before anything is saved.
                        g.DrawString(stmp(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), XUnit.FromMillimeter(125).Inch * 72, XUnit.FromMillimeter(170).Inch * 72)
                        tmpImage = PrintGetPicture("PictureBox3")
                        If tmpImage IsNot Nothing Then
                            ' The warning picture at 120 mm / 166 mm is drawn whenever the tyre
                            ' text is split, whatever colour the VA total has.
                            g.DrawImage(tmpImage, XUnit.FromMillimeter(120).Inch * 72, XUnit.FromMillimeter(166).Inch * 72)
                        End If
                    End If


                Else
                    s1 = g.MeasureString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    LenghtString = CSng(s1.Width)
                    ' Red branch: the VA total is printed in red, and the warning picture goes 6
                    ' mm left of it (132 mm − text width).
                    g.DrawString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), (XUnit.FromMillimeter(138).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(162).Inch * 72)
                    'Warndreieck Zeichnen
                    tmpImage = PrintGetPicture("PictureBox3")
                    If tmpImage IsNot Nothing Then
                        xWert = (XUnit.FromMillimeter(132).Inch * 72) - CDbl(LenghtString)
                        g.DrawImage(tmpImage, xWert, XUnit.FromMillimeter(159).Inch * 72)
                    End If
                    Zeile = PrintGetLabel("Label57")
                    s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (XUnit.FromMillimeter(133).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(166).Inch * 72)
                    Zeile = PrintGetLabel("Label35")
                    'Reifenablastung
                    'die Reifendetails auf zwei zeilen verteilen
                    'einmal den text vor dem ersten KOmma (LenghtString - Redifenhersteller) 
                    'den zweiten Teil dann in die zweit Ippe Reifenbezeichnung usw...
                    'Ausgabe soll wie folgt aussehen
                    'Lastklasse 1ABCD
                    '           1234/56ABCDE
                    'Wenn RDetails sitzen geblieben sind soll in Rot ohne Reifendetails angegezeigt 
                    'werden
                    If Zeile.Length < 20 Then
                        ' Unlike the black branch, a short tyre text is printed in red here.
                        g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), XUnit.FromMillimeter(134).Inch * 72, XUnit.FromMillimeter(166).Inch * 72)
                    Else
                        'Werte trennen un in 2 ippen augeben
                        stmp = Zeile.Split(","c)
                        g.DrawString(stmp(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(134).Inch * 72, XUnit.FromMillimeter(166).Inch * 72)
                        ' Here the second part sits at 134 mm, directly under the first part,
                        ' rather than at 125 mm.
                        g.DrawString(stmp(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), XUnit.FromMillimeter(134).Inch * 72, XUnit.FromMillimeter(170).Inch * 72)
                        tmpImage = PrintGetPicture("PictureBox3")
                        If tmpImage IsNot Nothing Then
                            g.DrawImage(tmpImage, XUnit.FromMillimeter(120).Inch * 72, XUnit.FromMillimeter(166).Inch * 72)
                        End If

                    End If
                End If
                ' The VA percentage text starts at 140 mm on the total row, 2 mm right of the VA
                ' column edge.
                Zeile = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), XUnit.FromMillimeter(140).Inch * 72, XUnit.FromMillimeter(162).Inch * 72)
                'HA
                Zeile = PrintGetLabel("Label74") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(221).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(137).Inch * 72)
                Zeile = PrintGetLabel("Label81") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(221).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(141).Inch * 72)
                Zeile = PrintGetLabel("Label86") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(221).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(145).Inch * 72)
                Zeile = PrintGetLabel("Label91") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(221).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(149).Inch * 72)
                Zeile = PrintGetLabel("Label96") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(221).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(153).Inch * 72)
                Zeile = PrintGetLabel("Label101") & " kg"
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                LenghtString = CSng(s1.Width)
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(221).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(157).Inch * 72)
                'Gesamt Gew ausgabe
                tmpLabel = PrintGetLabelSelf("LabelHA")
                ' The HA total repeats the scheme: right-aligned to 221 mm, value pair meeting at
                ' 216/217 mm, and in the red case the warning picture at 215 mm − text width.
                If tmpLabel.ForeColor <> Color.Red Then
                    s1 = g.MeasureString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), (XUnit.FromMillimeter(221).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(162).Inch * 72)
                    'gesamt Gew prozent
                    Zeile = PrintGetLabel("Label58")
                    s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(216).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(166).Inch * 72)
                    Zeile = PrintGetLabel("Label53")
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(217).Inch * 72), XUnit.FromMillimeter(166).Inch * 72)
                Else
                    s1 = g.MeasureString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(tmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), (XUnit.FromMillimeter(221).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(162).Inch * 72)

                    'Warndreieck Zeichnen
                    tmpImage = PrintGetPicture("PictureBox3")
                    If tmpImage IsNot Nothing Then
                        xWert = (XUnit.FromMillimeter(215).Inch * 72) - CDbl(LenghtString)
                        g.DrawImage(tmpImage, xWert, XUnit.FromMillimeter(159).Inch * 72)
                    End If
                    Zeile = PrintGetLabel("Label58")
                    s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    LenghtString = CSng(s1.Width)
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (XUnit.FromMillimeter(216).Inch * 72) - CDbl(LenghtString), XUnit.FromMillimeter(166).Inch * 72)
                    Zeile = PrintGetLabel("Label53")
                    g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (XUnit.FromMillimeter(217).Inch * 72), XUnit.FromMillimeter(166).Inch * 72)
                End If
                ' The HA percentage text starts at 223 mm on the total row.
                Zeile = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (XUnit.FromMillimeter(223).Inch * 72), XUnit.FromMillimeter(162).Inch * 72)


                'N/mm²-----------'N/mm²-----------'N/mm²-----------'N/mm²-----------'N/mm²-----------'N/mm²-----------'N/mm²-----------
                'Vorlage: Achslastberechnung
                '--------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------------
                xFormat = New PdfSharp.Drawing.XStringFormat
                xFormat.Alignment = PdfSharp.Drawing.XStringAlignment.Center
                '-----------------------------------------------------------------------------
                Zeile = "VA"
                ' The axle captions are centred at 130 and 212 mm, 112 mm down, inside the area of
                ' the PictureBox2 drawing.
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(130).Inch * 72, XUnit.FromMillimeter(112).Inch * 72, xFormat)
                Zeile = "HA"
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(212).Inch * 72, XUnit.FromMillimeter(112).Inch * 72, xFormat)
                ''ZEICHNUNG HA VA
                Zeile = PrintGetLabel("LabelZeichnungZ")
                s1 = g.MeasureString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                LenghtString = CSng(s1.Width)
                ' Z is right-aligned to end at 137 mm on the 52 mm line, using the measured width
                ' in the same way as the table values.
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(137).Inch * 72 - CDbl(LenghtString), XUnit.FromMillimeter(52).Inch * 72)

                Zeile = PrintGetLabel("LabelZeichnungLaenge")
                ' The body length and Y value are centred at 199 and 146 mm on the 49 mm line.
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(199).Inch * 72, XUnit.FromMillimeter(49).Inch * 72, xFormat)

                Zeile = PrintGetLabel("LabelZeichnungY")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(146).Inch * 72, XUnit.FromMillimeter(49).Inch * 72, xFormat)

                Zeile = PrintGetLabel("LabelZeichnungA")
                ' A starts at 156 mm on the 68 mm line, left-aligned.
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(156).Inch * 72, XUnit.FromMillimeter(68).Inch * 72)
                'Ladefläche
                Zeile = PrintGetLabel("Label33")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(199).Inch * 72, XUnit.FromMillimeter(77).Inch * 72, xFormat)
                'Fahrerhauskippe Zeichnung
                Zeile = PrintGetLabel("Label61")
                ' Label61 is the only text here in 7 pt.
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), XUnit.FromMillimeter(155).Inch * 72, XUnit.FromMillimeter(94).Inch * 72)

                Zeile = PrintGetLabel("LabelZeichnungX1")
                ' X1, X2 and WB are centred at 165, 205 and 172 mm, on the 116 and 121 mm lines.
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(165).Inch * 72, XUnit.FromMillimeter(116).Inch * 72, xFormat)

                Zeile = PrintGetLabel("LabelZeichnungX2")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(205).Inch * 72, XUnit.FromMillimeter(116).Inch * 72, xFormat)

                Zeile = PrintGetLabel("LabelZeichnungWB")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(172).Inch * 72, XUnit.FromMillimeter(121).Inch * 72, xFormat)


                tmpLabel = PrintGetLabelSelf("LabelZeichnungUeberhang")
                ' A red overhang value is printed in red, with the warning picture's left edge at
                ' 231 mm, 6 mm above the text, which is centred on that same x.
                If tmpLabel.ForeColor <> Color.Red Then
                    g.DrawString(tmpLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), XUnit.FromMillimeter(231).Inch * 72, XUnit.FromMillimeter(116).Inch * 72, xFormat)
                Else
                    g.DrawString(tmpLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), XUnit.FromMillimeter(231).Inch * 72, XUnit.FromMillimeter(116).Inch * 72, xFormat)
                    'Warndreieck Zeichnen
                    tmpImage = PrintGetPicture("PictureBox3")
                    If tmpImage IsNot Nothing Then
                        g.DrawImage(tmpImage, XUnit.FromMillimeter(231).Inch * 72, XUnit.FromMillimeter(110).Inch * 72)
                    End If

                End If

                ' The overhang percentage is always black, centred at 231 mm on the 120 mm line.
                Zeile = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                g.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), XUnit.FromMillimeter(231).Inch * 72, XUnit.FromMillimeter(120).Inch * 72, xFormat)



                ' EndsWith ignores case here, so a name ending in ".PDF" is kept as it is.
                If SFD.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) = False Then SFD.FileName = SFD.FileName & ".pdf"
                'save in the selected folder

                If File.Exists(SFD.FileName) Then
                    ' Loops while another program holds the file. Cancel ends the export without
                    ' saving.
                    While FileInUse(SFD.FileName)
                        ' Cancel leaves through Exit Sub, so no file is written and no error
                        ' message appears. Retry checks the file again.
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & Chr(13) & SFD.FileName & Chr(13) & Chr(13) & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
                    End While
                End If

                '-----------------------------------------------------------------------------------------------------------
                PdfDocument.Save(SFD.FileName)
                'Nachfrage ob Dokument geöffnet regden soll 
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Passing the file path to Process.Start opens the saved PDF with whatever
                    ' program is registered for it. This happens only when the user answers Yes.
                    Process.Start(SFD.FileName)
                End If

            End If
        End With
        ' Exit Sub keeps normal completion from running into the error handler below.
        Exit Sub
err_PDFCreate:
        ' Err.Description holds the message of the error that jumped here. The error is only
        ' reported: nothing is saved or cleaned up in this handler.
        MessageBox.Show("Create PDF operation failed..." & Chr(13) & Chr(13) & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
#End Region
End Class
