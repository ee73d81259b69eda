' Builds a one-page A4 landscape PDF report of the axle-load calculation shown on the form, for a
' vehicle body with a crane, and saves it to a file the user picks. PDF3AHeckkran asks for the
' target path and reads the company name and logo path from settings.dat in the application's base
' directory. It then draws a frame, the vehicle drawing, header fields, a legend, a weights table
' and dimension labels, taking each value from form controls through PrintGetLabel,
' PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture. Every position is given in millimetres
' and converted to PDF points with mm / 25.4 * 72. Saving waits while FileInUse reports the
' target, and afterwards the user may open the result.
Imports System
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.IO
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "PDF3AHeckkran"

    ''' <summary>
    ''' Runs the whole export in one pass: file dialog, settings, drawing and saving. Values whose
    ''' label is red on the form (total weight, front axle, rear axles, overhang) are drawn in red
    ''' with the PictureBox3 image beside them, so the PDF repeats the form's markings. Nothing is
    ''' written to disk until every element has been drawn.
    ''' </summary>
    Private Sub PDF3AHeckkran()
        ' r only carries the frame's width and height in points; its X and Y are never set or
        ' read.
        Dim r As Rectangle
        ' Any runtime error below jumps to Fehler and ends the export with its description.
        ' This covers reading settings, loading the logo, splitting Label35 and saving. The
        ' document built so far is dropped unsaved.
        On Error GoTo Fehler

        ' s receives the Label controls whose ForeColor decides between black and red output.
        Dim s As Label
        ' The dialog also holds the chosen path for the rest of the method: .FileName is read for
        ' the footer and for the save, and may get .pdf appended.
        Dim PDFDateiName As New System.Windows.Forms.SaveFileDialog
        Dim Zeile As String = ""
        ' Holds the width of the text measured last, which is subtracted from a column edge to
        ' right-align that text.
        Dim sWidth As String
        Dim PosX, PosY As Integer
        Dim seitenbreite As Integer
        Dim seitenHöhe As Integer
        Dim bild As System.Drawing.Image = Nothing
        ' bild is reused for every image drawn (PictureBox2, the logo, PictureBox3), so logo keeps
        ' a second reference to the Bitmap loaded from the logo file and can dispose it after bild
        ' has been reassigned.
        Dim logo As System.Drawing.Image = Nothing
        Dim m_doc As PdfDocument
        Dim m_settings As cls_PropertyBag(Of String, String)
        Dim gfx As XGraphics
        Dim p As PdfPage
        Dim stift As XPen
        Dim Einstellungsfile As String
        Dim text As String
        Dim v1 As String
        Dim hA1 As String
        Dim hA2 As String
        Dim GG As String
        Dim f As XStringFormat
        ' Logo size in source pixels, later overwritten with the fitted size; the pixel counts are
        ' used directly as points.
        Dim vorherbildbreite, vorherbildHöhe As Integer
        Dim TmpBildBreite, TmpBildHöhe As Integer
        Dim TmpBildBreite2, TmpBildHöhe2 As Integer
        Dim PicBreite, PicHöhe As Integer
        Dim Einstellungen As EinstellungenDialog

        ' Frame size in points, rounded to whole numbers because the variables are Integer.
        Dim Breite As Integer
        Dim Höhe As Integer
        With PDFDateiName
            'Set the properties of the save file dialog
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' The selected tab's Name is treated as a file path here; GetDirectoryName gives
                ' its folder, or an empty string when the name has no folder part.
                .InitialDirectory = Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The suggested file name is derived from the same tab Name by GetPDFDateiNamen.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            'If the user clicked on OK...  
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                'Get the name of the file to save to 
                m_settings = New cls_PropertyBag(Of String, String)
                Einstellungsfile = System.AppDomain.CurrentDomain.BaseDirectory
                Einstellungsfile += "settings.dat"
                ' When the file is missing, a default one is written first, so on a first run the
                ' read below finds default values.
                If Not System.IO.File.Exists(Einstellungsfile) Then
                    Einstellungen = New EinstellungenDialog
                    Einstellungen.ErzeugeStandardEinstellungsFile(Einstellungsfile)
                End If
                m_settings.ReadContentsFromFile(Einstellungsfile)
                Zeile = m_settings.GetValue("Text", "FirmenName")
                ' Create a new PDF document
                m_doc = New PdfDocument
                m_doc.Info.Title = "AXLE-LOAD 2.0"
                ' The PDF's author metadata carries the company name from settings.
                m_doc.Info.Author = m_settings.GetValue("Text", "FirmenName")
                m_doc.Info.Subject = "Achslastberechnung"
                m_doc.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"
                ' Create an empty page
                p = m_doc.AddPage
                ' Size is set before Orientation, and the page's Width and Height are then read
                ' back as the landscape dimensions. seitenbreite and seitenHöhe keep them rounded
                ' to whole points, and every right- or bottom-anchored position below is computed
                ' from these two values.
                p.Size = PdfSharp.PageSize.A4
                p.Orientation = PdfSharp.PageOrientation.Landscape
                seitenbreite = p.Width
                seitenHöhe = p.Height

                ' Breite and Höhe start as the page size and are reduced below to the frame size.
                Breite = p.Width
                Höhe = p.Height

                ' 10 mm is 28.35 pt and 20 mm is 56.69 pt. With the frame's origin at 5 mm, 15 mm
                ' in DrawRectangle, this leaves margins of 5 mm left, right and bottom and 15 mm
                ' at the top.
                Breite = Breite - (10 / 25.4 * 72)
                Höhe = Höhe - (20 / 25.4 * 72)

                r.Width = Breite
                r.Height = Höhe
                ' Get an XGraphics object for drawing
                gfx = XGraphics.FromPdfPage(p)
                ' Create a pen
                stift = New XPen(XColor.FromArgb(255, 0, 0))
                ' Frame from (14.17, 42.52) pt; its right edge ends 5 mm from the page edge and
                ' its bottom edge 5 mm from the page bottom.
                gfx.DrawRectangle(New Pen(Color.Black), 5 / 25.4 * 72, 15 / 25.4 * 72, r.Width, r.Height)
                ' Separator 18 mm above the page bottom, spanning the frame's width; below it sit
                ' the company name and the footer line.
                gfx.DrawLine(New Pen(Color.Black), 5 / 25.4 * 72, seitenHöhe - (18 / 25.4 * 72), seitenbreite - (5 / 25.4 * 72), seitenHöhe - (18 / 25.4 * 72))
                ' PictureBox2 supplies the vehicle drawing. When PrintGetPicture returns Nothing
                ' the drawing area stays empty, but the dimension labels placed over it later are
                ' still printed.
                bild = PrintGetPicture("PictureBox2")
                If bild IsNot Nothing Then
                    ' PosX and PosY are already in points (298 pt is about 105 mm, 142 pt about 50
                    ' mm), unlike the millimetre values used everywhere else.
                    PosX = 298
                    PosY = 142
                    PicBreite = 146
                    PicHöhe = 77
                    ' The drawing is scaled to 146 x 77 mm whatever the bitmap's own proportions:
                    ' 146 * 2.8346 = 413.86 becomes 414 pt and 77 * 2.8346 = 218.27 becomes 218 pt
                    ' after Integer rounding.
                    PicBreite = PicBreite * (72 / 25.4)
                    PicHöhe = PicHöhe * (72 / 25.4)
                    gfx.DrawImage(bild, PosX, PosY, PicBreite, PicHöhe)
                End If
                'Name der Firma
                Zeile = m_settings.GetValue("Text", "FirmenName")
                ' Drawn 10 mm from the left and 10 mm above the page bottom, inside the band below
                ' the separator line.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 10 / 25.4 * 72, seitenHöhe - (10 / 25.4 * 72))

                'Hier wird das Firmenlogo
                Zeile = ""
                Zeile = m_settings.GetValue("Text", "FirmenLogo")
                ' An empty FirmenLogo setting, or a path that does not exist, skips the logo and
                ' leaves the rest of the page unchanged.
                If Zeile <> String.Empty Then
                    If System.IO.File.Exists(Zeile) Then
                        ' A file that is not a readable image raises here and ends the export at
                        ' Fehler.
                        bild = New Bitmap(Zeile)
                        logo = bild
                        If bild IsNot Nothing Then
                            vorherbildbreite = bild.Width
                            vorherbildHöhe = bild.Height

                            TmpBildBreite = vorherbildbreite
                            TmpBildHöhe = vorherbildHöhe

                            ' The logo box is 50 x 30 mm, that is 141.73 x 85.04 pt. A logo whose
                            ' pixel size fits both limits is drawn unscaled, with its right edge 7
                            ' mm from the page's right edge and its top 17 mm from the page top.
                            If vorherbildbreite <= (50 / 25.4 * 72) And vorherbildHöhe <= (30 / 25.4 * 72) Then
                                gfx.DrawImage(bild, (seitenbreite - vorherbildbreite) - (7 / 25.4 * 72), 17 / 25.4 * 72, vorherbildbreite, vorherbildHöhe)
                            Else
                                If vorherbildbreite > (50 / 25.4 * 72) Then
                                    ' The width exceeds the box, so both sides are divided by
                                    ' width / 141.73. The width becomes the box width and the
                                    ' aspect ratio is kept. A 300 x 100 logo gives factor 2.117,
                                    ' so 142 x 47 after rounding, which also fits the height.
                                    TmpBildBreite = vorherbildbreite / (vorherbildbreite / (50 / 25.4 * 72))
                                    TmpBildHöhe = vorherbildHöhe / (vorherbildbreite / (50 / 25.4 * 72))
                                    vorherbildbreite = TmpBildBreite
                                    vorherbildHöhe = TmpBildHöhe
                                    ' A logo still taller than 85.04 pt after the width fit is
                                    ' scaled again by height / 85.04. A 300 x 600 logo first
                                    ' becomes 142 x 283, then factor 3.33 gives 43 x 85.
                                    If TmpBildHöhe > (30 / 25.4 * 72) Then
                                        TmpBildHöhe2 = TmpBildHöhe / (TmpBildHöhe / (30 / 25.4 * 72))
                                        TmpBildBreite2 = TmpBildBreite / (TmpBildHöhe / (30 / 25.4 * 72))

                                        vorherbildbreite = TmpBildBreite2
                                        vorherbildHöhe = TmpBildHöhe2
                                    End If
                                    ' x = seitenbreite - fitted width - 19.84 pt puts the logo's
                                    ' right edge 7 mm in from the page edge, 2 mm inside the
                                    ' frame, and y = 17 mm puts its top 2 mm below the frame's
                                    ' top.
                                    gfx.DrawImage(bild, (seitenbreite - vorherbildbreite) - (7 / 25.4 * 72), 17 / 25.4 * 72, vorherbildbreite, vorherbildHöhe)
                                Else
                                    ' Here the width already fits and only the height is too
                                    ' large, so both sides are divided by height / 85.04. A 100 x
                                    ' 200 logo gives factor 2.352, which yields 43 x 85.
                                    If vorherbildHöhe > (30 / 25.4 * 72) Then
                                        TmpBildBreite = vorherbildbreite / (vorherbildHöhe / (30 / 25.4 * 72))
                                        TmpBildHöhe = vorherbildHöhe / (vorherbildHöhe / (30 / 25.4 * 72))
                                        vorherbildbreite = TmpBildBreite
                                        vorherbildHöhe = TmpBildHöhe
                                        If TmpBildBreite > (50 / 25.4 * 72) Then
                                            TmpBildHöhe2 = TmpBildHöhe / (TmpBildHöhe / (50 / 25.4 * 72))
                                            TmpBildBreite2 = TmpBildBreite / (TmpBildHöhe / (50 / 25.4 * 72))
                                            vorherbildbreite = TmpBildBreite2
                                            vorherbildHöhe = TmpBildHöhe2
                                        End If
                                        gfx.DrawImage(bild, (seitenbreite - vorherbildbreite) - (7 / 25.4 * 72), 17 / 25.4 * 72, vorherbildbreite, vorherbildHöhe)
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                ' From here on, Zeile is scratch text for every line drawn and no longer holds the
                ' company name.
                Zeile = Date.Now & "   " & GetFileNameWithoutPath(.FileName)
                ' Footer text 2 mm above the page bottom: the current date and time in the current
                ' culture's format, then the chosen file name as returned by
                ' GetFileNameWithoutPath.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 5 / 25.4 * 72, seitenHöhe - (2 / 25.4 * 72))


                Zeile = "AXLE-LOAD 2.0"
                ' The product name is measured so that it ends 5 mm from the right page edge,
                ' mirroring the 5 mm left start of the date text.
                Dim textsize As XSize = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 7))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), seitenbreite - sWidth - (5 / 25.4 * 72), seitenHöhe - (2 / 25.4 * 72))

                Zeile = "Achslastberechnung  " & PrintGetLabel("Label1")
                ' Header block starts 22 mm from the top and steps 5 mm per line (22, 27, 32, 37,
                ' 42, 47 mm), just below the frame's top at 15 mm.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 10 / 25.4 * 72, (22 / 25.4 * 72))

                ' Customer and vehicle fields are printed as typed, without a caption.
                Zeile = PrintGetTextBox("TextKunde")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 10 / 25.4 * 72, (27 / 25.4 * 72))

                Zeile = PrintGetTextBox("TextFzg")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 10 / 25.4 * 72, (32 / 25.4 * 72))

                v1 = PrintGetTextBox("TextZulVA")
                hA1 = PrintGetTextBox("TextZulHA")
                hA2 = PrintGetTextBox("TextZulHA2")
                GG = PrintGetTextBox("TextZulGG")

                ' Empty limit fields print as ____ so the line still shows where a value belongs;
                ' an empty TextZulHA2 yields "Zul. Achslast 2. HA: ____ kg".
                If v1 = String.Empty Then v1 = "____"
                If hA1 = String.Empty Then hA1 = "____"
                If hA2 = String.Empty Then hA2 = "____"
                If GG = String.Empty Then GG = "____"

                Zeile = "Zul. Achslast VA: " & v1 & " kg | Zul. Achslast 1. HA: " & hA1 & " kg | Zul. Achslast 2. HA: " & hA2 & " kg | Zul. GG: " & GG & " kg"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (37 / 25.4 * 72))

                ' Body type and crane get captions; the crane line is the last header line, at 47
                ' mm.
                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 10 / 25.4 * 72, (42 / 25.4 * 72))

                Zeile = "Kran: " & PrintGetTextBox("TextKran")

                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 10 / 25.4 * 72, (47 / 25.4 * 72))

                'legende
                Zeile = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                ' Legend entries step 3 mm from 93 mm to 117 mm and explain the abbreviations
                ' printed over the drawing further down.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (93 / 25.4 * 72))
                Zeile = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (96 / 25.4 * 72))
                Zeile = "Y =" & vbTab & "Breite des Krans"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (99 / 25.4 * 72))
                Zeile = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (102 / 25.4 * 72))
                Zeile = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (105 / 25.4 * 72))
                Zeile = "WBT =" & vbTab & "Theoretischer Radstand"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (108 / 25.4 * 72))
                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (111 / 25.4 * 72))
                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (114 / 25.4 * 72))
                Zeile = "A =" & vbTab & "Schwerpunkt des Krans"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 / 25.4 * 72, (117 / 25.4 * 72))

                text = "Gewichte"
                ' Weights table: column headings at 133 mm, at x = 10, 46, 128 and 200 mm,
                ' followed by a rule 1 mm lower that ends 25 mm short of the right page edge.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 10 / 25.4 * 72, (133 / 25.4 * 72))
                text = "Gesamt"
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), (46 / 25.4 * 72), (133 / 25.4 * 72))
                text = "VA"
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), (128 / 25.4 * 72), (133 / 25.4 * 72))
                text = "Hinterachsen gesamt"
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), (200 / 25.4 * 72), (133 / 25.4 * 72))
                gfx.DrawLine(New Pen(Color.Black, 0.2), 10 / 25.4 * 72, (134 / 25.4 * 72), seitenbreite - (25 / 25.4 * 72), (134 / 25.4 * 72))

                text = PrintGetLabel("Label80")
                ' Row names come from six labels, one per row at 137 to 157 mm in 4 mm steps; each
                ' row's values in the other columns come from differently numbered labels drawn at
                ' the same y.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 / 25.4 * 72, (137 / 25.4 * 72))
                text = PrintGetLabel("Label85")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 / 25.4 * 72, (141 / 25.4 * 72))
                text = PrintGetLabel("Label90")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 / 25.4 * 72, (145 / 25.4 * 72))
                text = PrintGetLabel("Label95")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 / 25.4 * 72, (149 / 25.4 * 72))
                text = PrintGetLabel("Label100")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 / 25.4 * 72, (153 / 25.4 * 72))
                text = PrintGetLabel("Label105")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 / 25.4 * 72, (157 / 25.4 * 72))
                ' Second rule at 158 mm closes the six item rows before the totals row at 162 mm.
                gfx.DrawLine(New Pen(Color.Black, 0.2), 10 / 25.4 * 72, (158 / 25.4 * 72), seitenbreite - (25 / 25.4 * 72), (158 / 25.4 * 72))

                'gewichte total insgesamt bei n
                text = PrintGetLabel("Label115") & " kg"
                ' Total column: each value plus " kg" is right-aligned to 60 mm by drawing it at
                ' 170.08 pt minus its measured width. A 35 pt wide text therefore starts at 135.08
                ' pt.
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (60 / 25.4 * 72) - sWidth, (137 / 25.4 * 72))
                text = PrintGetLabel("Label113") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (60 / 25.4 * 72) - sWidth, (141 / 25.4 * 72))
                text = PrintGetLabel("Label111") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (60 / 25.4 * 72) - sWidth, (145 / 25.4 * 72))
                text = PrintGetLabel("Label109") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (60 / 25.4 * 72) - sWidth, (149 / 25.4 * 72))
                text = PrintGetLabel("Label77") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (60 / 25.4 * 72) - sWidth, (153 / 25.4 * 72))
                text = PrintGetLabel("Label73") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (60 / 25.4 * 72) - sWidth, (157 / 25.4 * 72))

                ' LabelGG is fetched as a Label so its ForeColor can be read; red on the form
                ' selects the red branch below.
                s = PrintGetLabelSelf("LabelGG")
                If s.ForeColor <> Color.Red Then
                    textsize = gfx.MeasureString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), (60 / 25.4 * 72) - sWidth, (162 / 25.4 * 72))
                    text = PrintGetLabel("Label64")
                    textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                    sWidth = CSng(textsize.Width)
                    ' Label64 ends at 55 mm and Label65 starts at 56 mm, so the two texts sit on
                    ' either side of a 1 mm gap under the total.
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (55 / 25.4 * 72) - sWidth, (166 / 25.4 * 72))
                    text = PrintGetLabel("Label65")
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (56 / 25.4 * 72), (166 / 25.4 * 72))
                Else
                    textsize = gfx.MeasureString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), (60 / 25.4 * 72) - sWidth, (162 / 25.4 * 72))
                    bild = PrintGetPicture("PictureBox3")
                    If bild IsNot Nothing Then
                        Dim PosX2 As Integer
                        ' The image goes 6 mm left of where the bold total begins: the value
                        ' starts at 60 mm - sWidth and the image at 54 mm - sWidth, with sWidth
                        ' still the bold total's width.
                        PosX2 = (54 / 25.4 * 72) - sWidth
                        gfx.DrawImage(bild, PosX2, (159 / 25.4 * 72))
                    End If
                    text = PrintGetLabel("Label64")
                    textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (55 / 25.4 * 72) - sWidth, (166 / 25.4 * 72))
                    text = PrintGetLabel("Label65")
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (56 / 25.4 * 72), (166 / 25.4 * 72))
                End If

                ' Percentage and text to the right of the total at 62 mm; the label pairs after it
                ' fill two further columns at 62 and 90 mm for the rows 141 to 157 mm.
                text = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (62 / 25.4 * 72), (162 / 25.4 * 72))
                text = PrintGetLabel("Label127")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (62 / 25.4 * 72), (141 / 25.4 * 72))
                text = PrintGetLabel("Label132")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (90 / 25.4 * 72), (141 / 25.4 * 72))
                text = PrintGetLabel("Label126")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (62 / 25.4 * 72), (145 / 25.4 * 72))
                text = PrintGetLabel("Label131")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (90 / 25.4 * 72), (145 / 25.4 * 72))
                text = PrintGetLabel("Label125")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (62 / 25.4 * 72), (149 / 25.4 * 72))
                text = PrintGetLabel("Label130")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (90 / 25.4 * 72), (149 / 25.4 * 72))
                text = PrintGetLabel("Label124")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (62 / 25.4 * 72), (153 / 25.4 * 72))
                text = PrintGetLabel("Label129")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (90 / 25.4 * 72), (153 / 25.4 * 72))
                text = PrintGetLabel("Label118")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (62 / 25.4 * 72), (157 / 25.4 * 72))
                text = PrintGetLabel("Label128")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (90 / 25.4 * 72), (157 / 25.4 * 72))

                text = PrintGetLabel("Label78") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                ' Front-axle column: same right-alignment as the total column, but to 138 mm,
                ' which is 391.18 pt.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (138 / 25.4 * 72) - sWidth, (137 / 25.4 * 72))
                text = PrintGetLabel("Label83") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (138 / 25.4 * 72) - sWidth, (141 / 25.4 * 72))
                text = PrintGetLabel("Label88") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (138 / 25.4 * 72) - sWidth, (145 / 25.4 * 72))
                text = PrintGetLabel("Label93") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (138 / 25.4 * 72) - sWidth, (149 / 25.4 * 72))
                text = PrintGetLabel("Label98") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (138 / 25.4 * 72) - sWidth, (153 / 25.4 * 72))
                text = PrintGetLabel("Label103") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (138 / 25.4 * 72) - sWidth, (157 / 25.4 * 72))
                text = "Total:"
                ' Caption of the totals row; the bold totals of all three columns share its y of
                ' 162 mm.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (10 / 25.4 * 72), (162 / 25.4 * 72))

                ' Front-axle total with the same red/black switch as LabelGG; under it, Label57
                ' ends at 133 mm and Label35 starts at 134 mm.
                s = PrintGetLabelSelf("LabelVA")
                If s.ForeColor <> Color.Red Then
                    textsize = gfx.MeasureString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), (138 / 25.4 * 72) - sWidth, (162 / 25.4 * 72))
                    text = PrintGetLabel("Label57")
                    textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (133 / 25.4 * 72) - sWidth, (166 / 25.4 * 72))

                    text = PrintGetLabel("Label35")
                    ' A Label35 text shorter than 20 characters is drawn whole on one line
                    ' starting at 134 mm.
                    If text.Length < 20 Then
                        gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (134 / 25.4 * 72), (166 / 25.4 * 72))
                    Else
                        ' This branch is reached only for texts of 20 or more characters, and such
                        ' a text must contain a comma. Without one, NeueZeile(1) raises and the
                        ' whole export goes to Fehler. Anything after a second comma is not
                        ' printed.
                        Dim NeueZeile As String() = text.Split(CChar(","))
                        gfx.DrawString(NeueZeile(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (134 / 25.4 * 72), (166 / 25.4 * 72))
                        ' The part after the comma goes one line lower, at 170 mm, in red and
                        ' starting 9 mm further left at 125 mm, with the image at 120 mm on the
                        ' first line.
                        gfx.DrawString(NeueZeile(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (125 / 25.4 * 72), (170 / 25.4 * 72))
                        bild = PrintGetPicture("PictureBox3")
                        If bild IsNot Nothing Then
                            gfx.DrawImage(bild, (120 / 25.4 * 72), (166 / 25.4 * 72))
                        End If
                    End If
                Else
                    textsize = gfx.MeasureString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), (138 / 25.4 * 72) - sWidth, (162 / 25.4 * 72))

                    bild = PrintGetPicture("PictureBox3")
                    If bild IsNot Nothing Then
                        Dim PosX2 As Integer
                        ' Image 6 mm left of the red value's start, as in the total column: 132 mm
                        ' - sWidth against the value's 138 mm - sWidth.
                        PosX2 = (132 / 25.4 * 72) - sWidth

                        gfx.DrawImage(bild, PosX2, (159 / 25.4 * 72))
                    End If

                    text = PrintGetLabel("Label57")
                    textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (133 / 25.4 * 72) - sWidth, (166 / 25.4 * 72))

                    text = PrintGetLabel("Label35")
                    If text.Length < 20 Then
                        gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (134 / 25.4 * 72), (166 / 25.4 * 72))
                    Else
                        ' The split works as in the black branch, except that the red second part
                        ' starts at 134 mm, directly under the first part.
                        Dim NeueZeile As String() = text.Split(CChar(","))
                        gfx.DrawString(NeueZeile(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (134 / 25.4 * 72), (166 / 25.4 * 72))
                        gfx.DrawString(NeueZeile(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (134 / 25.4 * 72), (170 / 25.4 * 72))
                        bild = PrintGetPicture("PictureBox3")
                        If bild IsNot Nothing Then
                            gfx.DrawImage(bild, (120 / 25.4 * 72), (166 / 25.4 * 72))
                        End If
                    End If
                End If

                text = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                ' Front-axle percentage and text at 140 mm, 2 mm right of the column's right edge.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (140 / 25.4 * 72), (162 / 25.4 * 72))
                text = PrintGetLabel("Label74") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                ' Rear-axle column: values right-aligned to 221 mm, which is 626.46 pt.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (221 / 25.4 * 72) - sWidth, (137 / 25.4 * 72))
                text = PrintGetLabel("Label81") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (221 / 25.4 * 72) - sWidth, (141 / 25.4 * 72))
                text = PrintGetLabel("Label86") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (221 / 25.4 * 72) - sWidth, (145 / 25.4 * 72))
                text = PrintGetLabel("Label91") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (221 / 25.4 * 72) - sWidth, (149 / 25.4 * 72))
                text = PrintGetLabel("Label96") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (221 / 25.4 * 72) - sWidth, (153 / 25.4 * 72))
                text = PrintGetLabel("Label101") & " kg"
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                sWidth = CSng(textsize.Width)
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (221 / 25.4 * 72) - sWidth, (157 / 25.4 * 72))

                ' Rear-axle total with the same red/black switch; the image is placed at 215 mm -
                ' sWidth, Label58 ends at 216 mm and Label53 starts at 217 mm.
                s = PrintGetLabelSelf("LabelHA")
                If s.ForeColor <> Color.Red Then
                    textsize = gfx.MeasureString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), (221 / 25.4 * 72) - sWidth, (162 / 25.4 * 72))
                    text = PrintGetLabel("Label58")
                    textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (216 / 25.4 * 72) - sWidth, (166 / 25.4 * 72))

                    text = PrintGetLabel("Label53")
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (217 / 25.4 * 72), (166 / 25.4 * 72))
                Else
                    textsize = gfx.MeasureString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(s.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), (221 / 25.4 * 72) - sWidth, (162 / 25.4 * 72))
                    Dim picX As Integer

                    bild = PrintGetPicture("PictureBox3")
                    If bild IsNot Nothing Then
                        picX = (215 / 25.4 * 72) - sWidth
                        gfx.DrawImage(bild, picX, (159 / 25.4 * 72))
                    End If
                    text = PrintGetLabel("Label58")
                    textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 9))
                    sWidth = CSng(textsize.Width)
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (216 / 25.4 * 72) - sWidth, (166 / 25.4 * 72))

                    text = PrintGetLabel("Label53")
                    gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), (217 / 25.4 * 72), (166 / 25.4 * 72))
                End If

                text = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                ' Rear-axle percentage and text at 223 mm, 2 mm right of the column's right edge.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), (223 / 25.4 * 72), (162 / 25.4 * 72))

                f = New XStringFormat
                ' With f, the given x is the horizontal middle of the text, so the labels below
                ' centre on fixed points of the vehicle drawing, such as VA at 128 mm, HA1 at 188
                ' mm and HA2 at 209 mm.
                f.Alignment = XStringAlignment.Center
                'VA
                text = "VA"
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (128 / 25.4 * 72), (114.4 / 25.4 * 72), f)
                text = "HA1"
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (188 / 25.4 * 72), (114.4 / 25.4 * 72), f)
                text = "HA2"
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (209 / 25.4 * 72), (114.4 / 25.4 * 72), f)
                text = PrintGetLabel("LabelZeichnungZ")
                ' Dimension values over the drawing: Z, AL and Y are centred on one line at 50 mm.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (132.5 / 25.4 * 72), (50 / 25.4 * 72), f)
                text = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (184 / 25.4 * 72), (50 / 25.4 * 72), f)
                text = PrintGetLabel("LabelZeichnungY")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (239.5 / 25.4 * 72), (50 / 25.4 * 72), f)
                text = PrintGetLabel("LabelZeichnungA")
                textsize = gfx.MeasureString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                sWidth = CSng(textsize.Width)
                ' A is right-aligned to end at 231 mm by subtracting its measured bold width.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (231 / 25.4 * 72) - sWidth, (69.5 / 25.4 * 72))
                text = PrintGetLabel("Label33")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), (184 / 25.4 * 72), (77 / 25.4 * 72), f)
                text = PrintGetLabel("Label61")
                ' Label61 is drawn smaller (7 pt) and left-aligned at 138.5 mm, unlike the centred
                ' labels around it.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), (138.5 / 25.4 * 72), (95.4 / 25.4 * 72))
                text = PrintGetLabel("LabelZeichnungX1")
                ' X1 is centred at 160 mm, while X2 is drawn left-aligned from 189 mm, slightly
                ' lower.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (160 / 25.4 * 72), (87.5 / 25.4 * 72), f)
                text = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (189 / 25.4 * 72), (90 / 25.4 * 72))
                text = PrintGetLabel("LabelZeichnungWB")
                ' Wheelbase labels: WB1 and WB2 at 118.4 mm, just below the axle names at 114.4
                ' mm, and WBT one line lower at 122.4 mm.
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (161 / 25.4 * 72), (118.4 / 25.4 * 72), f)
                text = PrintGetLabel("LabelZeichnungWB2")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (198.6 / 25.4 * 72), (118.4 / 25.4 * 72), f)
                text = PrintGetLabel("LabelZeichnungWBT")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (165 / 25.4 * 72), (122.4 / 25.4 * 72), f)
                ' Overhang value centred at 225 mm. In the red case the image is drawn with its
                ' left edge at 225 mm, 113 mm, so it starts at the value's centre line just above
                ' it.
                s = PrintGetLabelSelf("LabelZeichnungUeberhang")
                If s.ForeColor <> Color.Red Then
                    gfx.DrawString(s.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), (225 / 25.4 * 72), (119 / 25.4 * 72), f)
                Else
                    gfx.DrawString(s.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), (225 / 25.4 * 72), (119 / 25.4 * 72), f)
                    'bild vom überhang
                    bild = PrintGetPicture("PictureBox3")
                    If bild IsNot Nothing Then
                        gfx.DrawImage(bild, (225 / 25.4 * 72), (113 / 25.4 * 72))
                    End If
                End If
                ' Overhang percentage one line lower, at 122.4 mm, centred on the same 225 mm.
                text = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                gfx.DrawString(text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), (225 / 25.4 * 72), (122.4 / 25.4 * 72), f)

                ' Appends .pdf when it is missing, compared case-insensitively: "Bericht" becomes
                ' "Bericht.pdf", while "Bericht.PDF" is kept.
                If Not .FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                    .FileName = .FileName & ".pdf"
                End If
                ' The logo Bitmap is released here, before the in-use loop, so a Cancel exit there
                ' does not skip its disposal.
                If logo IsNot Nothing Then logo.Dispose()
                ' Clearing logo keeps the handler at Fehler from disposing the same Bitmap a
                ' second time if the save fails.
                logo = Nothing
                If File.Exists(.FileName) Then
                    ' This repeats while FileInUse reports the file. Cancel ends the export
                    ' without saving.
                    While FileInUse(.FileName)
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & .FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If
                    End While
                End If
                ' Save writes the whole document; if it throws, control goes to Fehler and the
                ' user sees the error message instead of the view prompt.
                m_doc.Save(.FileName)
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Starting the saved path alone opens it with the program registered for .pdf
                    ' files.
                    Process.Start(.FileName)
                End If
            End If
        End With
        ' Without this, a successful run would fall through into the error message at Fehler.
        Exit Sub

Fehler:
        ' logo is still set here only when the failure came before drawing finished; after that
        ' point it has already been disposed and cleared.
        If logo IsNot Nothing Then logo.Dispose()
        ' Err.Description carries the message of whichever step failed, for example an unreadable
        ' logo file or a long Label35 text without a comma.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, _
        "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Stop)
    End Sub

#End Region

End Class
