' Builds a one-page A4 landscape PDF report of the axle-load calculation shown on the form and
' saves it to a file the user picks. The method first asks for the target path. It then loads
' settings.dat, creating it with defaults if missing, to get the company name and logo path. Every
' value it prints is read from the form's controls through PrintGetLabel, PrintGetTextBox,
' PrintGetLabelSelf and PrintGetPicture, and a label's ForeColor decides whether its value is
' printed black or red with a warning picture. After all drawing is done it adds a missing .pdf
' extension, waits while the target file is locked, saves, and offers to open the result.
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf


Partial Public Class Achslast
    Inherits Form

    ''' <summary>
    ''' Draws the whole page from the form's current state and writes it to disk. It returns
    ''' nothing: the user learns the outcome only from the message boxes and the optional viewer.
    ''' </summary>
    Private Sub PDF3AFrontkran()

        ' Any runtime error in this method jumps to Fehler and ends the export. An error
        ' before pdfDoc.Save leaves no file. An error in Process.Start comes after the save, so
        ' the file exists even though the failure message is shown.
        On Error GoTo Fehler
        ' A new dialog is created on each call, so no folder or file name carries over from an
        ' earlier export.
        Dim SaveFileDialog1 As SaveFileDialog = New SaveFileDialog
        Dim Zeile As String = ""
        ' textwidth is a String, so every measured width is converted to text and back when it is
        ' subtracted. Both conversions use the current culture, so the number survives, but the
        ' code relies on implicit conversion being allowed.
        Dim textwidth As String
        ' img is reused for three sources in turn: PictureBox2's image, the logo bitmap loaded
        ' from disk, and PictureBox3's warning picture. Only the bitmap loaded from disk is
        ' disposed in this method.
        Dim img As Image = Nothing
        ' width and width2 (and height and height2) start from the same page size and lose the
        ' same margins, so each pair holds equal values. width places the company logo, and width2
        ' and height2 place everything else.
        Dim width As Integer, width2 As Integer, widthFirmenLogo As Integer
        Dim height As Integer, height2 As Integer, heightFirmenlogo As Integer
        Dim pdfDoc As PdfDocument
        ' Holds the values read once from settings.dat. Every later GetValue call reads from this
        ' bag with "Text" as its first argument.
        Dim BagEinstellungen As cls_PropertyBag(Of String, String)
        Dim gfx As XGraphics
        Dim pdfsite As PdfPage
        Dim rotPen As XPen
        Dim DateinameMitPfad As String
        Dim LabelZul_VA As String, LabelZul_HA As String, LabelZul_HA2 As String, LabelZulGG As String
        Dim xStringFormat As XStringFormat
        ' wdt and hgt2 hold the logo size after the first scaling step, and wdtNeu and hgtNeu hold
        ' it after the second. All four are Integer, so each step rounds to whole points.
        Dim wdt As Integer, hgt2 As Integer
        Dim wdtNeu As Integer, hgtNeu As Integer
        Dim einstellungenDlg As EinstellungenDialog
        ' The margins are stored as negative centimetre counts and then as points. Being Integer,
        ' they round on every assignment, ties to even: -1.5 becomes -2.
        Dim PDFRandOben As Integer
        Dim PDFRandUnten As Integer
        Dim PDFRandLinks As Integer
        Dim PDFRandRechts As Integer
        ' Offsets are Integer, so each computed image position rounds to a whole point.
        Dim X_Offset As Integer
        Dim Y_Offset As Integer
        Dim imgWidth As Integer, imgHeight As Integer
        ' Only Width and Height of this Rectangle structure are used. They carry the frame size,
        ' while the frame's position is passed separately to DrawRectangle.
        Dim rechteck As Rectangle

        ' The dialog settings below only prepare the prompt. All report work sits inside the OK
        ' branch further down.
        With SaveFileDialog1
            ' The folder of the selected tab's Name (the calculation's file path) serves as the
            ' start folder. An empty Name falls back to C:\.
            If Not RegisterKarte.SelectedTab.Name = String.Empty Then
                ' For example, a tab Name of "D:\Daten\Berechnung1" opens the dialog in
                ' "D:\Daten".
                .InitialDirectory = Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The proposed file name is derived by GetPDFDateiNamen from the same tab Name that
            ' gives the start folder.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            ' On Cancel nothing is read, drawn or written, and control goes straight to the
            ' cleanup after the With block.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then

                'Firmendaten lt. Einstellungs-Bag auslesen
                BagEinstellungen = New cls_PropertyBag(Of String, String)
                ' The settings file is looked up next to the program, in the application base
                ' directory.
                DateinameMitPfad = System.AppDomain.CurrentDomain.BaseDirectory
                DateinameMitPfad = DateinameMitPfad & "settings.dat"
                ' When the file is missing, a default file is written first, so the read below
                ' finds settings even on a first run.
                If Not File.Exists(DateinameMitPfad) Then
                    einstellungenDlg = New EinstellungenDialog
                    einstellungenDlg.ErzeugeStandardEinstellungsFile(DateinameMitPfad)
                End If
                ' All settings are loaded here once. The company name and the logo path below both
                ' come from this bag.
                BagEinstellungen.ReadContentsFromFile(DateinameMitPfad)
                'Firmennamen auslesen
                Zeile = BagEinstellungen.GetValue("Text", "FirmenName")


                'PDF-Datei mit der Achslastberechnung erstellen
                pdfDoc = New PdfDocument
                ' Title, subject and keywords are fixed text. Only the author field comes from the
                ' settings.
                pdfDoc.Info.Title = "AXLE-LOAD 2.0"
                pdfDoc.Info.Author = BagEinstellungen.GetValue("Text", "FirmenName")
                pdfDoc.Info.Subject = "Achslastberechnung"
                pdfDoc.Info.Keywords = "AXLE-LOAD 2.0, www.renvora.at , Achslastberechnung, axle load calculation"
                ' Size and orientation are set before Width and Height are read, because those
                ' measures depend on them.
                pdfsite = pdfDoc.AddPage()
                pdfsite.Size = PageSize.A4
                pdfsite.Orientation = PageOrientation.Landscape
                ' The page size in points is stored in Integer variables, so it is rounded here.
                width = pdfsite.Width
                height = pdfsite.Height
                width2 = pdfsite.Width
                height2 = pdfsite.Height
                'Seitenränder festlegen
                'OBEN
                PDFRandOben = 0
                'UNTEN
                PDFRandUnten = -2
                'LINKS
                PDFRandLinks = -1
                'RECHTS
                PDFRandRechts = -1.5
                'Seitenränder wirksam machen
                'OBEN
                PDFRandOben = PDFRandOben * (-1) * 28.3464567
                ' The top margin is 0, so these two subtractions change nothing.
                height = height - PDFRandOben
                height2 = height2 - PDFRandOben
                'UNTEN
                PDFRandUnten = PDFRandUnten * (-1) * 28.3464567
                ' The bottom margin of 2 cm is 56.69 points, stored as 57.
                height = height - PDFRandUnten
                height2 = height2 - PDFRandUnten
                'LINKS
                PDFRandLinks = PDFRandLinks * (-1) * 28.3464567
                ' The left margin of 1 cm is 28.35 points, stored as 28.
                width = width - PDFRandLinks
                width2 = width2 - PDFRandLinks
                'RECHTS
                PDFRandRechts = PDFRandRechts * (-1) * 28.3464567
                ' PDFRandRechts holds -2 (from -1.5 rounded to even), so 57 points come off here
                ' as well. In total width loses 85 points and height loses 57.
                width = width - PDFRandRechts
                width2 = width2 - PDFRandRechts

                ' The frame is drawn from (1 cm, 1.5 cm), that is (28.35, 42.52) points, with this
                ' size. With a page width W, its right edge lies at W - 56.65, about 2 cm from the
                ' page edge. Its bottom lies at H - 14.48, about 0.5 cm from the bottom.
                rechteck.Width = width
                rechteck.Height = height


                ' All drawing goes through gfx. Its origin is the top-left corner of the page, x
                ' grows to the right and y grows down, in points. Every position below is a
                ' centimetre value times 28.3464567, the number of points in one centimetre.
                gfx = XGraphics.FromPdfPage(pdfsite)
                ' The frame and the bottom line follow. The line runs at height2 - 1.8 cm, that is
                ' H - 108 points, from x = 1 cm to width2 - 1 cm.
                rotPen = New XPen(XColor.FromArgb(255, 0, 0))
                'Rahmen zeichnen
                gfx.DrawRectangle(Pens.Black, 1 * 28.3464567, 1.5 * 28.3464567, rechteck.Width, rechteck.Height)
                'Unterlinie
                gfx.DrawLine(Pens.Black, 1 * 28.3464567, height2 - 1.8 * 28.3464567, width2 - 1 * 28.3464567, height2 - 1.8 * 28.3464567)

                'Achslastberechnung Logo 
                img = PrintGetPicture("PictureBox2")
                ' Nothing is drawn when PrintGetPicture returns Nothing for PictureBox2.
                If Not img Is Nothing Then
                    ' imgWidth and imgHeight are still 0 at this point on every call, so the
                    ' subtracted term is 0. X_Offset = 297.73 - 12.73 = 285, and Y_Offset = 141.26
                    ' - 12.73 = 128.53, stored as 129.
                    X_Offset = (11.73 + 286) - 12.73 - ((imgWidth * 2.54) / 2.54)
                    Y_Offset = (7.26 + 134) - 12.73 - ((imgHeight * 2.54) / 2.54)
                    ' The fixed size in millimetres is turned into points below.
                    imgWidth = 146
                    imgHeight = 77
                    ' 2.834645669 is the number of points per millimetre. 146 mm becomes 413.86
                    ' points, stored as 414, and 77 mm becomes 218.27 points, stored as 218.
                    imgWidth = imgWidth * 2.834645669 '1 cm
                    imgHeight = imgHeight * 2.834645669 '1 cm
                    ' The image covers 285 to 699 points across and 129 to 347 points down, about
                    ' 10.05 to 24.66 cm by 4.55 to 12.24 cm. The dimension labels drawn later use
                    ' x from 12.8 to 22.5 cm and y from 5 to 12.24 cm, so they lie inside or on
                    ' the edge of this area.
                    gfx.DrawImage(img, X_Offset, Y_Offset, imgWidth, imgHeight)
                End If


                ' Zeile is reused from here on as a scratch string for every text; each block
                ' overwrites it before drawing.
                Zeile = BagEinstellungen.GetValue("Text", "FirmenName")
                '1. Zeile 
                'pdf text
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), XBrushes.Black, 1 * 28.3464567, height2 - 1 * 28.3464567)
                ' From here Zeile holds the logo path from the settings.
                Zeile = ""
                Zeile = BagEinstellungen.GetValue("Text", "FirmenLogo")
                ' AndAlso skips File.Exists for an empty path. A path that does not exist draws no
                ' logo and raises no error.
                If Zeile <> String.Empty AndAlso File.Exists(Zeile) Then
                    ' A file that exists but cannot be read as an image raises an error here, and
                    ' the export ends at Fehler with no file written.
                    img = New Bitmap(Zeile)
                    'FirmenLogo
                    If Not img Is Nothing Then
                        ' The bitmap's pixel sizes are used directly as point sizes. A
                        ' 120-pixel-wide logo is drawn 120 points wide unless it exceeds the
                        ' limits below.
                        widthFirmenLogo = img.Width
                        heightFirmenlogo = img.Height
                        wdt = widthFirmenLogo
                        hgt2 = heightFirmenlogo
                        ' The limits are 5 cm = 141.73 points wide and 3 cm = 85.04 points high.
                        ' The logo's top sits at 1.7 cm, and its right edge sits 0.7 cm left of
                        ' width, the frame's width.
                        If widthFirmenLogo <= (5 * 28.3464567) And heightFirmenlogo <= (3 * 28.3464567) Then
                            gfx.DrawImage(img, width - widthFirmenLogo - 0.7 * 28.3464567, 1.7 * 28.3464567, widthFirmenLogo, heightFirmenlogo)
                        Else
                            ' This branch handles a logo that is too wide, and possibly also too
                            ' high.
                            If widthFirmenLogo > (5 * 28.3464567) Then
                                ' Dividing by the ratio width / 5 cm forces the width to 141.73
                                ' (stored as 142) and scales the height by the same ratio, so the
                                ' aspect is kept. For example, 300 x 120 pixels gives a ratio of
                                ' 2.117 and a result of 142 x 57, which already fits.
                                wdt = (widthFirmenLogo / (widthFirmenLogo / (5 * 28.3464567)))
                                hgt2 = (heightFirmenlogo / (widthFirmenLogo / (5 * 28.3464567)))
                                widthFirmenLogo = wdt
                                heightFirmenlogo = hgt2
                                ' A logo still taller than 3 cm is scaled again by hgt2 / 3 cm.
                                ' For example, 200 x 600 pixels becomes 142 x 425 after the first
                                ' step, then the ratio 4.998 gives 28 x 85.
                                If hgt2 > (3 * 28.3464567) Then
                                    hgtNeu = (hgt2 / (hgt2 / (3 * 28.3464567)))
                                    wdtNeu = (wdt / (hgt2 / (3 * 28.3464567)))
                                    widthFirmenLogo = wdtNeu
                                    heightFirmenlogo = hgtNeu
                                End If
                                gfx.DrawImage(img, width - widthFirmenLogo - 0.7 * 28.3464567, 1.7 * 28.3464567, widthFirmenLogo, heightFirmenlogo)
                            Else
                                ' This branch is reached when the width fits but the height does
                                ' not. For example, 100 x 200 pixels gives a ratio of 200 / 85.04
                                ' = 2.352 and a result of 43 x 85.
                                If heightFirmenlogo > (3 * 28.3464567) Then
                                    wdt = (widthFirmenLogo / (heightFirmenlogo / (3 * 28.3464567)))
                                    hgt2 = (heightFirmenlogo / (heightFirmenlogo / (3 * 28.3464567)))
                                    widthFirmenLogo = wdt
                                    heightFirmenlogo = hgt2
                                    If wdt > (5 * 28.3464567) Then
                                        hgtNeu = (hgt2 / (hgt2 / (5 * 28.3464567)))
                                        wdtNeu = (wdt / (hgt2 / (5 * 28.3464567)))
                                        widthFirmenLogo = wdtNeu
                                        heightFirmenlogo = hgtNeu
                                    End If
                                    gfx.DrawImage(img, width - widthFirmenLogo - 0.7 * 28.3464567, 1.7 * 28.3464567, widthFirmenLogo, heightFirmenlogo)
                                End If
                            End If
                        End If
                    End If
                    ' The bitmap loaded from file is released once it has been drawn. This runs
                    ' even when no size branch drew it.
                    img.Dispose()
                End If

                'Datum und DateiName
                Zeile = Now() & "   " & GetFileNameWithoutPath(SaveFileDialog1.FileName)


                'Datum aktuell einzeichnen
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, height2 - 0.2 * 28.3464567)
                ' The date and file name line drawn above and this program title share the footer
                ' baseline at height2 - 0.2 cm.
                Zeile = "AXLE-LOAD 2.0"
                ' The text is measured first so that its right end lands exactly at width2 - 1 cm.
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular), XBrushes.Black, width2 - textwidth - 1 * 28.3464567, height2 - 0.2 * 28.3464567)

                'Ueberschrift und Lkw-Kennzeichen
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label1")
                ' The header lines are placed every 0.5 cm from 2.2 cm to 4.7 cm: title, customer,
                ' vehicle, permitted loads, body type and crane.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), XBrushes.Black, 1 * 28.3464567, 2.2 * 28.3464567)

                ' The text box contents are printed as they are, with no prefix.
                Zeile = PrintGetTextBox("TextKunde")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 2.7 * 28.3464567)

                Zeile = PrintGetTextBox("TextFzg")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 3.2 * 28.3464567)

                'Zul. Achslasten
                LabelZul_VA = PrintGetTextBox("TextZulVA")
                ' The four permitted load values are read as text, and no check is made that they
                ' are numbers.
                LabelZul_HA = PrintGetTextBox("TextZulHA")
                LabelZul_HA2 = PrintGetTextBox("TextZulHA2")
                LabelZulGG = PrintGetTextBox("TextZulGG")
                ' An empty box is replaced by "____", so the sentence shows a gap instead of a
                ' bare "kg".
                If LabelZul_VA = String.Empty Then LabelZul_VA = "____"
                If LabelZul_HA = String.Empty Then LabelZul_HA = "____"
                If LabelZul_HA2 = String.Empty Then LabelZul_HA2 = "____"
                If LabelZulGG = String.Empty Then LabelZulGG = "____"
                ' The whole sentence is drawn on one line in 8 pt. DrawString does not wrap, so
                ' long values make the line longer.
                Zeile = "Zul. Achslast VA: " & LabelZul_VA & " kg | " & "Zul. Achslast 1. HA: " & LabelZul_HA & " kg | " & "Zul. Achslast 2. HA: " & LabelZul_HA2 & " kg | " & "Zul. GG: " & LabelZulGG & " kg"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 3.7 * 28.3464567)

                'Aufbauart
                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                ' Body type and crane lines carry a fixed prefix before the text box value.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 4.2 * 28.3464567)

                'Kran eintragen
                Zeile = "Kran: " & PrintGetTextBox("TextKran")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 4.7 * 28.3464567)

                'Z = Mitte VA bis Kranbeginn 
                Zeile = "Z =" & vbTab & "Mitte VA bis Kranbeginn"
                ' The legend has nine lines, each 0.3 cm below the last, from 9.3 cm to 11.7 cm at
                ' the left margin. Each line pairs a short symbol with its meaning.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 9.3 * 28.3464567)
                Zeile = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 9.6 * 28.3464567)
                Zeile = "Y =" & vbTab & "Breite des Krans"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 9.9 * 28.3464567)
                Zeile = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 10.2 * 28.3464567)
                Zeile = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 10.5 * 28.3464567)
                Zeile = "WBT =" & vbTab & "Theoretischer Radstand"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 10.8 * 28.3464567)
                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 11.1 * 28.3464567)
                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 11.4 * 28.3464567)
                Zeile = "A =" & vbTab & "Schwerpunkt des Krans"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 11.7 * 28.3464567)


                ' The table headings sit at 13.3 cm, with columns starting at 1, 4.6, 12.8 and 20
                ' cm. The rules at 13.4 cm and 15.8 cm enclose the six data rows, spaced 0.4 cm
                ' apart from 13.7 cm to 15.7 cm.
                Zeile = "Gewichte"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Black, 1 * 28.3464567, 13.3 * 28.3464567)
                Zeile = "Gesamt"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Black, 4.6 * 28.3464567, 13.3 * 28.3464567)
                Zeile = "VA"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Black, 12.8 * 28.3464567, 13.3 * 28.3464567)
                Zeile = "Hinterachsen gesamt"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Black, 20 * 28.3464567, 13.3 * 28.3464567)

                'Linie ueber Tonne
                gfx.DrawLine(New Pen(Color.Black, 0.2), 1 * 28.3464567, 13.4 * 28.3464567, width2 - 2.5 * 28.3464567, 13.4 * 28.3464567)


                '1. Tonne
                'Gesamt-Tonne - oben
                Zeile = PrintGetLabel("Label80")
                ' The row captions come from labels on the form and fill the left column.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 13.7 * 28.3464567)
                '2. Tonne
                'Gesamt-Tonne - unten
                Zeile = PrintGetLabel("Label85")
                ' Each caption row shares its baseline with the values drawn later in the three
                ' weight columns.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 14.1 * 28.3464567)

                '3. Tonne
                'VA 
                Zeile = PrintGetLabel("Label90")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 14.5 * 28.3464567)

                '4. Tonne
                'HA1
                Zeile = PrintGetLabel("Label95")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 14.9 * 28.3464567)

                '5. Tonne
                'HA2
                Zeile = PrintGetLabel("Label100")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 15.3 * 28.3464567)

                'GG
                Zeile = PrintGetLabel("Label105")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 15.7 * 28.3464567)

                'Linie unten 
                gfx.DrawLine(New Pen(Color.Black, 0.2), 1 * 28.3464567, 15.8 * 28.3464567, width2 - 2.5 * 28.3464567, 15.8 * 28.3464567)

                'Gewicht die Tonne - Oben
                Zeile = PrintGetLabel("Label115") & " kg"
                ' Right alignment: x = 6 cm - measured width, so every value ends at 170.08
                ' points. A 40-point-wide text starts at 130.08. " kg" is appended before
                ' measuring, so the unit is part of the alignment.
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                ' The same measure-then-subtract pattern repeats for every value in this column.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6 * 28.3464567 - textwidth, 13.7 * 28.3464567)
                'Gewicht die Tonne - unten
                Zeile = PrintGetLabel("Label113") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6 * 28.3464567 - textwidth, 14.1 * 28.3464567)
                'VA
                Zeile = PrintGetLabel("Label111") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6 * 28.3464567 - textwidth, 14.5 * 28.3464567)
                'HA1
                Zeile = PrintGetLabel("Label109") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6 * 28.3464567 - textwidth, 14.9 * 28.3464567)
                'HA2
                Zeile = PrintGetLabel("Label77") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6 * 28.3464567 - textwidth, 15.3 * 28.3464567)
                'GG
                Zeile = PrintGetLabel("Label73") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                ' Six values fill this column, one per row from 13.7 cm to 15.7 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6 * 28.3464567 - textwidth, 15.7 * 28.3464567)

                'GG gesamt Ampel und Text
                With PrintGetLabelSelf("LabelGG")
                    ' Colour rule: only a ForeColor equal to Color.Red is printed in red with the
                    ' warning picture; any other colour prints black. The test compares Color
                    ' structures, so a red built from RGB values does not count as Color.Red.
                    If Not .ForeColor = Color.Red Then
                        'schwarz
                        textwidth = gfx.MeasureString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                        ' The total is drawn in bold on the row at 16.2 cm, below the lower rule,
                        ' and right-aligned at 6 cm like the values above it.
                        gfx.DrawString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Black, 6 * 28.3464567 - textwidth, 16.2 * 28.3464567)
                        'Text
                        Zeile = PrintGetLabel("Label64")
                        textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                        ' Label64 ends at 5.5 cm and Label65 starts at 5.6 cm, so the pair reads
                        ' as one line with a 0.1 cm gap.
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 5.5 * 28.3464567 - textwidth, 16.6 * 28.3464567)
                        Zeile = PrintGetLabel("Label65")
                        ' Label65 is left-aligned, so its length is not measured.
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 5.6 * 28.3464567, 16.6 * 28.3464567)
                    Else
                        'Laenge ermitteln
                        textwidth = gfx.MeasureString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                        'rot
                        gfx.DrawString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Red, 6 * 28.3464567 - textwidth, 16.2 * 28.3464567)
                        ' The warning picture is drawn only in the red case and only when
                        ' PictureBox3 returns an image.
                        img = PrintGetPicture("PictureBox3")
                        If Not img Is Nothing Then
                            ' The red total starts at 6 cm - width, and the picture starts 0.6 cm
                            ' further left. With a 50-point text the total starts at 120.08 and
                            ' the picture at 103.07, stored as 103.
                            X_Offset = (5.4 * 28.3464567) - textwidth
                            ' Without a size argument the picture is drawn at its own size, with
                            ' its top at 15.9 cm, above the total's baseline at 16.2 cm.
                            gfx.DrawImage(img, X_Offset, 15.9 * 28.3464567)
                        End If
                        'Text
                        Zeile = PrintGetLabel("Label64")
                        textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Red, 5.5 * 28.3464567 - textwidth, 16.6 * 28.3464567)
                        Zeile = PrintGetLabel("Label65")
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Red, 5.6 * 28.3464567, 16.6 * 28.3464567)
                    End If
                End With

                'GG gesamt Prozente und Prozentsatz
                Zeile = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                ' The percentage and its text start at 6.2 cm on the total row, just right of the
                ' right-aligned total.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6.2 * 28.3464567, 16.2 * 28.3464567)

                '1. Linie Hinterachsen
                'Hinterachse gesamt 
                Zeile = PrintGetLabel("Label127")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                ' The rear-axle breakdown puts captions at 6.2 cm and values at 9 cm, both
                ' left-aligned, on the rows from 14.1 cm to 15.7 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6.2 * 28.3464567, 14.1 * 28.3464567)
                'Hinterachse 1 
                'Gewicht
                Zeile = PrintGetLabel("Label132")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                ' Each value shares the baseline of its caption at 6.2 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 9 * 28.3464567, 14.1 * 28.3464567)
                'Text
                Zeile = PrintGetLabel("Label126")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6.2 * 28.3464567, 14.5 * 28.3464567)
                'Gewicht
                Zeile = PrintGetLabel("Label131")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 9 * 28.3464567, 14.5 * 28.3464567)


                'Hinterachse 2 
                'Text
                Zeile = PrintGetLabel("Label125")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6.2 * 28.3464567, 14.9 * 28.3464567)
                'Gewicht
                Zeile = PrintGetLabel("Label130")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 9 * 28.3464567, 14.9 * 28.3464567)

                'Hinterachse 3 
                'Text
                Zeile = PrintGetLabel("Label124")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6.2 * 28.3464567, 15.3 * 28.3464567)
                'Gewicht
                Zeile = PrintGetLabel("Label129")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 9 * 28.3464567, 15.3 * 28.3464567)

                'Hinterachse 4 
                'Text
                Zeile = PrintGetLabel("Label118")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 6.2 * 28.3464567, 15.7 * 28.3464567)
                'Gewicht
                Zeile = PrintGetLabel("Label128")
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 9 * 28.3464567, 15.7 * 28.3464567)

                'Hinterachse gesamt
                'Total: 
                Zeile = PrintGetLabel("Label78") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                ' The middle column repeats the right-alignment pattern, ending at 13.8 cm, on the
                ' rows from 13.7 cm to 15.7 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.8 * 28.3464567 - textwidth, 13.7 * 28.3464567)
                'Total VA
                Zeile = PrintGetLabel("Label83") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.8 * 28.3464567 - textwidth, 14.1 * 28.3464567)
                'Total HA1 
                Zeile = PrintGetLabel("Label88") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.8 * 28.3464567 - textwidth, 14.5 * 28.3464567)
                'Total HA2 
                Zeile = PrintGetLabel("Label93") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.8 * 28.3464567 - textwidth, 14.9 * 28.3464567)
                'Total HA3 
                Zeile = PrintGetLabel("Label98") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.8 * 28.3464567 - textwidth, 15.3 * 28.3464567)
                'Total HA4 
                Zeile = PrintGetLabel("Label103") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.8 * 28.3464567 - textwidth, 15.7 * 28.3464567)


                'VA gesamt
                'Total: 
                Zeile = "Total:"
                ' "Total:" heads the row at 16.2 cm, where the three bold totals are printed.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 1 * 28.3464567, 16.2 * 28.3464567)

                'Gewicht VA gesamt - Anpassung ob Prozent unten angefuegt werden 
                With PrintGetLabelSelf("LabelVA")
                    ' The same colour rule as for the total weight applies. In addition, the
                    ' Label35 text may be split over two lines.
                    If Not .ForeColor = Color.Red Then
                        'schwarz
                        textwidth = gfx.MeasureString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                        gfx.DrawString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Black, 13.8 * 28.3464567 - textwidth, 16.2 * 28.3464567)
                        'Text
                        Zeile = PrintGetLabel("Label57")
                        textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.3 * 28.3464567 - textwidth, 16.6 * 28.3464567)
                        Zeile = PrintGetLabel("Label35")
                        ' Texts shorter than 20 characters are drawn as one piece. Longer ones are
                        ' split at commas: the first part stays on the line, and the second part
                        ' goes 0.4 cm lower in red. Parts after the second are not drawn.
                        If Zeile.Length < 20 Then
                            gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.4 * 28.3464567, 16.6 * 28.3464567)
                        Else
                            ' A text of 20 or more characters without a comma has no Teile(1). The
                            ' next lines then raise an error, and the export ends at Fehler with
                            ' no file.
                            Dim Teile As String() = Zeile.Split(",")
                            gfx.DrawString(Teile(0), New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.4 * 28.3464567, 16.6 * 28.3464567)
                            ' In this black branch the second part starts at 12.5 cm, left of the
                            ' first part's 13.4 cm.
                            gfx.DrawString(Teile(1), New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Red, 12.5 * 28.3464567, 17 * 28.3464567)
                            ' The warning picture sits at a fixed spot, 12 cm across and 16.6 cm
                            ' down, beside the split text. This holds in both colour branches.
                            img = PrintGetPicture("PictureBox3")
                            If Not img Is Nothing Then
                                gfx.DrawImage(img, 12 * 28.3464567, 16.6 * 28.3464567)
                            End If
                        End If
                    Else
                        'Laenge ermitteln
                        textwidth = gfx.MeasureString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                        'rot
                        gfx.DrawString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Red, 13.8 * 28.3464567 - textwidth, 16.2 * 28.3464567)
                        img = PrintGetPicture("PictureBox3")
                        If Not img Is Nothing Then
                            ' The red total starts at 13.8 cm - width, and the picture starts 0.6
                            ' cm further left.
                            X_Offset = (13.2 * 28.3464567) - textwidth
                            gfx.DrawImage(img, X_Offset, 15.9 * 28.3464567)
                        End If
                        'Text
                        Zeile = PrintGetLabel("Label57")
                        textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Red, 13.3 * 28.3464567 - textwidth, 16.6 * 28.3464567)
                        Zeile = PrintGetLabel("Label35")
                        If Zeile.Length < 20 Then
                            gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Red, 13.4 * 28.3464567, 16.6 * 28.3464567)
                        Else
                            Dim Teile As String() = Zeile.Split(",")
                            gfx.DrawString(Teile(0), New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.4 * 28.3464567, 16.6 * 28.3464567)
                            ' In the red branch the second part lines up with the first part at
                            ' 13.4 cm. The first part stays black in both branches.
                            gfx.DrawString(Teile(1), New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Red, 13.4 * 28.3464567, 17 * 28.3464567)
                            img = PrintGetPicture("PictureBox3")
                            If Not img Is Nothing Then
                                gfx.DrawImage(img, 12 * 28.3464567, 16.6 * 28.3464567)
                            End If
                        End If
                    End If
                End With


                'VA gesamt Prozente und Prozentsatz
                Zeile = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                ' The percentage starts at 13.8 cm, exactly where the right-aligned total ends.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 13.8 * 28.3464567, 16.2 * 28.3464567)

                'HA gesamt
                'Total: 
                Zeile = PrintGetLabel("Label74") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                ' The third column ends at 22.1 cm, with the same rows and pattern as the 6 cm and
                ' 13.8 cm columns.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 22.1 * 28.3464567 - textwidth, 13.7 * 28.3464567)
                'Total VA
                Zeile = PrintGetLabel("Label81") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 22.1 * 28.3464567 - textwidth, 14.1 * 28.3464567)
                'Total HA1 
                Zeile = PrintGetLabel("Label86") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 22.1 * 28.3464567 - textwidth, 14.5 * 28.3464567)
                'Total HA2 
                Zeile = PrintGetLabel("Label91") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 22.1 * 28.3464567 - textwidth, 14.9 * 28.3464567)
                'Total HA3 
                Zeile = PrintGetLabel("Label96") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 22.1 * 28.3464567 - textwidth, 15.3 * 28.3464567)
                'Total HA4 
                Zeile = PrintGetLabel("Label101") & " kg"
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 22.1 * 28.3464567 - textwidth, 15.7 * 28.3464567)

                'HA gesamt
                'Gewicht HA gesamt - Anpassung ob Prozent unten angefuegt werden 
                With PrintGetLabelSelf("LabelHA")
                    ' This block uses the same colour rule and layout as the total-weight block,
                    ' shifted to the 22.1, 21.6 and 21.7 cm positions.
                    If Not .ForeColor = Color.Red Then
                        'schwarz
                        textwidth = gfx.MeasureString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                        gfx.DrawString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Black, 22.1 * 28.3464567 - textwidth, 16.2 * 28.3464567)
                        'Text
                        Zeile = PrintGetLabel("Label58")
                        textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 21.6 * 28.3464567 - textwidth, 16.6 * 28.3464567)
                        Zeile = PrintGetLabel("Label53")
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 21.7 * 28.3464567, 16.6 * 28.3464567)
                    Else
                        'Laenge ermitteln
                        textwidth = gfx.MeasureString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                        'rot
                        gfx.DrawString(.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), XBrushes.Red, 22.1 * 28.3464567 - textwidth, 16.2 * 28.3464567)
                        img = PrintGetPicture("PictureBox3")
                        If Not img Is Nothing Then
                            ' As in the other red blocks, the picture starts 0.6 cm left of where
                            ' the red total begins.
                            X_Offset = (21.5 * 28.3464567) - textwidth
                            gfx.DrawImage(img, X_Offset, 15.9 * 28.3464567)
                        End If
                        'Text
                        Zeile = PrintGetLabel("Label58")
                        textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Red, 21.6 * 28.3464567 - textwidth, 16.6 * 28.3464567)
                        Zeile = PrintGetLabel("Label53")
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Red, 21.7 * 28.3464567, 16.6 * 28.3464567)
                    End If
                End With

                'HA gesamt Prozente und Prozentsatz
                Zeile = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                ' The percentage starts at 22.3 cm, 0.2 cm right of where the total ends.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Regular), XBrushes.Black, 22.3 * 28.3464567, 16.2 * 28.3464567)


                'Zeichnung
                'Format: A4 = 29.7 breit / 21 hoch
                xStringFormat = New XStringFormat
                ' With Far alignment, x becomes the right end of the text. Every later call that
                ' passes xStringFormat is right-aligned; calls without it start at x.
                xStringFormat.Alignment = XStringAlignment.Far

                ' The axle captions end at 12.8, 18.8 and 20.9 cm on the baseline at 11.44 cm.
                Zeile = "VA"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 12.8 * 28.3464567, 11.44 * 28.3464567, xStringFormat)
                Zeile = "HA1"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 18.8 * 28.3464567, 11.44 * 28.3464567, xStringFormat)
                Zeile = "HA2"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 20.9 * 28.3464567, 11.44 * 28.3464567, xStringFormat)

                'Z
                Zeile = PrintGetLabel("LabelZeichnungZ")
                ' The Z value is right-aligned by hand at 13.4 cm, using the measured width
                ' instead of the Far format.
                textwidth = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold)).Width
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 13.4 * 28.3464567 - textwidth, 5.25 * 28.3464567)
                'AL----------------------------------
                Zeile = PrintGetLabel("LabelZeichnungLaenge")
                ' The length and width values end at 19.2 cm and 14.32 cm on the same baseline at
                ' 5 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 19.2 * 28.3464567, 5 * 28.3464567, xStringFormat)
                'Y-----------------------------------
                Zeile = PrintGetLabel("LabelZeichnungY")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 14.32 * 28.3464567, 5 * 28.3464567, xStringFormat)
                'A
                Zeile = PrintGetLabel("LabelZeichnungA")
                ' The A value and the X2 value below start at their x positions because they are
                ' drawn without the format.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 15.4 * 28.3464567, 6.95 * 28.3464567)
                'WB
                Zeile = PrintGetLabel("Label33")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 19.2 * 28.3464567, 7.7 * 28.3464567, xStringFormat)

                '2.B
                Zeile = PrintGetLabel("Label61")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7, FontStyle.Regular), XBrushes.Black, 15.25 * 28.3464567, 9.55 * 28.3464567)

                'X1
                Zeile = PrintGetLabel("LabelZeichnungX1")
                ' The X1 value ends at 16.4 cm. The three wheelbase values below end at 16.1,
                ' 19.86 and 16.5 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 16.4 * 28.3464567, 8.75 * 28.3464567, xStringFormat)
                'X2
                Zeile = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 19.35 * 28.3464567, 9 * 28.3464567)

                'WBT
                Zeile = PrintGetLabel("LabelZeichnungWB")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 16.1 * 28.3464567, 11.84 * 28.3464567, xStringFormat)
                Zeile = PrintGetLabel("LabelZeichnungWB2")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 19.86 * 28.3464567, 11.84 * 28.3464567, xStringFormat)
                Zeile = PrintGetLabel("LabelZeichnungWBT")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 16.5 * 28.3464567, 12.24 * 28.3464567, xStringFormat)

                'Ueberhang
                With PrintGetLabelSelf("LabelZeichnungUeberhang")
                    ' The same colour rule applies to the overhang. In red, the warning picture is
                    ' added above the value.
                    If Not .ForeColor = Color.Red Then
                        gfx.DrawString(.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Black, 22.5 * 28.3464567, 11.9 * 28.3464567, xStringFormat)
                    Else
                        gfx.DrawString(.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), XBrushes.Red, 22.5 * 28.3464567, 11.9 * 28.3464567, xStringFormat)
                        ' The picture is drawn only when PictureBox3 returns an image.
                        img = PrintGetPicture("PictureBox3")
                        If Not img Is Nothing Then
                            ' The picture's left edge is at 22.5 cm, where the right-aligned value
                            ' ends, and its top is at 11.3 cm, above the value's line.
                            gfx.DrawImage(img, 22.5 * 28.3464567, 11.3 * 28.3464567)
                        End If
                    End If
                End With
                'Prozent
                'ProzentUeberhang
                Zeile = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                ' The overhang percentage ends at 22.5 cm, on the line at 12.24 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Regular), XBrushes.Black, 22.5 * 28.3464567, 12.24 * 28.3464567, xStringFormat)


                ' EndsWith ignores case, so a name ending in ".PDF" keeps its extension, for
                ' example "Blatt.PDF".
                If Not SaveFileDialog1.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                    ' For example, "Bericht" becomes "Bericht.pdf".
                    SaveFileDialog1.FileName = SaveFileDialog1.FileName & ".pdf"
                End If


                'Bei offener Datei nochmals zum Speichern auffordern
                If File.Exists(SaveFileDialog1.FileName) Then
                    ' Retry repeats the lock check. Cancel ends the export without saving.
                    While FileInUse(SaveFileDialog1.FileName)
                        ' FileInUse is checked again after every Retry. Cancel leaves the method
                        ' at once, so the document is not saved and the cleanup below is skipped.
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & _
                                                          SaveFileDialog1.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", _
                                                          "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, _
                                                          MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    End While
                End If

                ' And save the document
                pdfDoc.Save(SaveFileDialog1.FileName)
                ' ...and start a viewer
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Given a file path, Process.Start opens it with the program associated with
                    ' .pdf files.
                    Process.Start(SaveFileDialog1.FileName)
                End If

            End If
        End With

        ' This is reached after a saved export, whichever answer the viewer question got, and
        ' after Cancel in the save dialog.
        SaveFileDialog1 = Nothing
        ' Exit Sub keeps the normal path from running into the error message below.
        Exit Sub
' The label follows Exit Sub, so only a raised error reaches it. After the message the method
' ends.
Fehler:
        ' The message carries the error description; every failure in the method lands here.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
End Class
