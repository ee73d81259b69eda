' Builds a one-page landscape A4 PDF report of the current axle load calculation and saves it to a
' file the user picks. PDF3ALBW first asks for the target path. It then reads the company name and
' logo path from settings.dat in the application folder. Next it draws onto one XGraphics object:
' a frame, the truck picture, the header texts, a legend of dimension abbreviations, the weight
' table and the dimension labels. All values come from the form's controls through the PrintGet
' helpers, and the totals whose labels are red on the form are printed in red with the picture
' from PictureBox3. The document is saved only after the whole page is drawn and any lock on an
' existing file of the same name has been released.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports Microsoft.VisualBasic.Compatibility
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Drawing.Printing

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "PDF-Erstellen"


    ''' <summary>
    ''' Reads everything from the form's current controls and the settings file, so the printed
    ''' values are whatever the selected tab shows at the moment of the call. All coordinates below
    ''' are PDF points (1 mm = 72/25.4 ≈ 2.835 pt), so 14.17 pt is 5 mm, 28.35 pt is 10 mm and 56.69
    ''' pt is 20 mm.
    ''' </summary>
    Private Sub PDF3ALBW()
        ' Any runtime error jumps to Fehler, which shows the error description. Nothing is written
        ' until Pdfdoc.Save near the end, so a failure before that point leaves no file.
        On Error GoTo Fehler
        ' A fresh dialog is created on each call, so the start folder and the suggested file name
        ' are computed again from the selected tab every time.
        Dim SaveFileDialog1 As New SaveFileDialog
        Dim Text As String = ""

        ' bild is reused for the truck picture, the logo bitmap and the PictureBox3 image; only
        ' the logo bitmap, which this method itself creates from a file, is disposed here.
        Dim bild As Image = Nothing
        Dim breite As Integer
        Dim hoehe As Integer

        With SaveFileDialog1
            ' The folder of the selected tab's Name (the calculation's file path) is used as the
            ' start folder, with C:\ as the fallback when the Name is empty.
            If Me.RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = Path.GetDirectoryName(Me.RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            .FileName = GetPDFDateiNamen(Me.RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            ' If the dialog is cancelled, the whole block is skipped: nothing is drawn or saved
            ' and the method ends at Exit Sub without any message.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                'Variablen deklarieren
                Dim Pdfdoc As PdfDocument
                ' Holds the settings read from settings.dat; values are looked up by two strings,
                ' here always "Text" plus FirmenName or FirmenLogo.
                Dim ProperyContentsCollection As cls_PropertyBag(Of String, String)
                Dim gfx As XGraphics
                Dim PDFPage As PdfPage
                Dim pen As XPen
                Dim filepath As String
                Dim tempString As String
                Dim tempString2 As String
                Dim tempString3 As String
                Dim tempString5 As String
                Dim stringFormat As XStringFormat
                ' Used only to write a default settings file when none exists yet.
                Dim KleineEinstellungenDlg As EinstellungenDialog

                Dim PageWidth As Integer
                Dim PageHeight As Integer
                Dim PageWidth2 As Integer
                Dim PageHeight2 As Integer

                ' Holds a measured text width as a String; each measurement is stored through CSng
                ' and turned back with CDbl before it is subtracted from a right edge.
                Dim StringWidth As String

                Dim Left As Integer
                Dim Top As Integer

                Dim PicWidth As Integer
                Dim PicHeight As Integer

                ' The logo box is limited to 141.73 pt (50 mm) wide and 85.04 pt (30 mm) high;
                ' larger logos are scaled down to fit it with their aspect ratio kept.
                Dim WidthMax As Double = 141.73228346456693
                Dim HeightMax As Double = 85.03937007874016

                Dim WidthMin As Integer
                Dim HeightMin As Integer

                'Die Properycontents initialisieren
                ProperyContentsCollection = New cls_PropertyBag(Of String, String)

                'Die Texte aus den Einstellungen lesen
                filepath = AppDomain.CurrentDomain.BaseDirectory
                ' The settings file is looked up directly in the application's base directory.
                filepath = filepath + "settings.dat"

                ' When settings.dat is missing, a default file is written first so that the read
                ' below always has a file to load; if that write fails, the error handler reports
                ' it and the export ends.
                If File.Exists(filepath) = False Then
                    KleineEinstellungenDlg = New EinstellungenDialog
                    KleineEinstellungenDlg.ErzeugeStandardEinstellungsFile(filepath)
                End If

                ProperyContentsCollection.ReadContentsFromFile(filepath)

                'Firmenname aus Einstellungen-tmp lesen
                Text = ProperyContentsCollection.GetValue("Text", "FirmenName")

                'Neues PDF-Doc initialisieren =============================
                Pdfdoc = New PdfDocument()
                'Infos sezten
                Pdfdoc.Info.Title = "AXLE-LOAD 2.0"
                ' Author uses the same FirmenName value that was read just above.
                Pdfdoc.Info.Author = ProperyContentsCollection.GetValue("Text", "FirmenName")
                Pdfdoc.Info.Subject = "Achslastberechnung"
                Pdfdoc.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"
                'Seite hinzufügen
                PDFPage = Pdfdoc.AddPage()
                'Page initialisieren
                PDFPage.Size = PageSize.A4
                ' In landscape the page width is the long side of the A4 sheet; every fixed x/y
                ' position below assumes this layout.
                PDFPage.Orientation = PageOrientation.Landscape

                'Breite und Höhe der PDF-Seite abfragen
                PageWidth = PDFPage.Width
                ' These are Integer variables, so fractional point sizes are rounded. PageWidth2
                ' and PageHeight2 keep the full page size, while PageWidth and PageHeight are
                ' reduced below to the size of the frame.
                PageHeight = PDFPage.Height
                PageWidth2 = PDFPage.Width
                PageHeight2 = PDFPage.Height

                'Die Seite um 2cm verkleinern (2 Zentimeter = 56.69 Point)
                'Spaltenabstand + Logo + Spaltenabstand + Bild + Spaltenabstand
                'Links + Rechts + Oben + Unten = 2 x Spaltenabstand + Bild

                PageWidth = PageWidth2 - 28.3464566929134
                ' The frame is 10 mm narrower and 20 mm lower than the page. Drawn from (5 mm, 15
                ' mm), it leaves 5 mm margins at the left, right and bottom and 15 mm at the top.
                PageHeight = PageHeight - 56.69291338582678

                ' Only Width and Height of rec are used; the frame's position is passed to
                ' DrawRectangle separately.
                Dim rec As New System.Drawing.Rectangle

                'Breite und Höhe der Bild-Box
                rec.Width = PageWidth
                rec.Height = PageHeight

                'Graphic-Object erstellen
                gfx = XGraphics.FromPdfPage(PDFPage)
                'PDF-Page zeichnen
                '1. Pen erzeugen
                pen = New XPen(XColor.FromArgb(255, 0, 0))


                '2. Zeichnen
                gfx.DrawRectangle(New System.Drawing.Pen(Color.Black), 14.173228346456694, 42.51968503937008, rec.Width, rec.Height)
                ' Draws a horizontal rule 18 mm above the bottom edge, running across the frame's
                ' full width from 5 mm to the page width minus 5 mm.
                gfx.DrawLine(New System.Drawing.Pen(Color.Black), 14.173228346456694, PageHeight2 - 51.0236220472441, PageWidth2 - 14.173228346456694, PageHeight2 - 51.0236220472441)

                'Bild rechnen (LKW)

                bild = PrintGetPicture("PictureBox2")


                ' If PrintGetPicture returns Nothing, the truck picture is left out and the rest
                ' of the page is still drawn.
                If bild IsNot Nothing Then
                    Left = 298
                    Top = 142

                    PicWidth = 146 'mm
                    PicHeight = 77 'mm

                    ' The size is given in millimetres, converted with mmInPoint and rounded by
                    ' CInt. The labels near the end of the method also use fixed coordinates, so
                    ' moving or resizing this picture means moving them too.
                    PicWidth = CInt(PicWidth * mmInPoint)
                    PicHeight = CInt(PicHeight * mmInPoint)

                    ' Because width and height are given explicitly, the picture is stretched to
                    ' 146 x 77 mm whatever its pixel size is.
                    gfx.DrawImage(bild, Left, Top, PicWidth, PicHeight)

                End If

                'Text schreiben
                Text = ProperyContentsCollection.GetValue("Text", "FirmenName")
                ' Draws the company name at the left in a 16 pt bold font, using PDF_CM both as
                ' its x offset and as its distance from the page's bottom edge.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, PageHeight2 - PDF_CM)

                Text = ""

                'Das Logo aus den Einstellungen lesen (nicht aus der Listbox)
                Text = ProperyContentsCollection.GetValue("Text", "FirmenLogo")

                ' The logo is optional: an empty FirmenLogo entry, or a path to a file that does
                ' not exist, simply means no logo is drawn.
                If Text <> String.Empty Then
                    If File.Exists(Text) = True Then
                        bild = New Bitmap(Text)

                        If bild IsNot Nothing Then
                            ' The bitmap's pixel width and height are used directly as point
                            ' sizes, so a 100 x 50 pixel logo is drawn 100 x 50 pt unless it
                            ' exceeds the 50 x 30 mm box.
                            breite = bild.Width
                            hoehe = bild.Height
                            PicWidth = breite
                            PicHeight = hoehe

                            'Bild in der rechten oberen Ecke zeichnen
                            If breite <= WidthMax And hoehe <= HeightMax Then
                                ' The logo's right edge sits 19.84 pt (7 mm) from the page's right
                                ' edge and its top 48.19 pt (17 mm) from the top edge, which is 2
                                ' mm inside the frame's top-right corner.
                                gfx.DrawImage(bild, PageWidth2 - breite - 19.84251968503937, 48.18897637795276, breite, hoehe)

                                'Überprüfen ob Bildbreite größer als 141.7322834645669 (50mm = 141.732283464567Points)
                            ElseIf breite > WidthMax Then

                                'Breite,Höhe verkleinern
                                PicWidth = breite / (breite / WidthMax)
                                ' Wide logo: both sides are divided by breite / WidthMax, so the
                                ' width becomes 50 mm and the height keeps its ratio. Example: 400
                                ' x 200 px gives a factor of 2.822, so the width becomes 141.73 →
                                ' 142 and the height 70.87 → 71 after Integer rounding.
                                PicHeight = hoehe / (breite / WidthMax)

                                breite = PicWidth
                                hoehe = PicHeight

                                ' If the result is still taller than 30 mm, both sides are divided
                                ' again, by PicHeight / HeightMax. Example: 300 x 250 px first
                                ' becomes 142 x 118; the factor 1.388 then gives 102 wide and 85
                                ' high.
                                If PicHeight > HeightMax Then
                                    HeightMin = PicHeight / (PicHeight / HeightMax)
                                    WidthMin = PicWidth / (PicHeight / HeightMax)

                                    breite = WidthMin
                                    hoehe = HeightMin
                                End If

                                ' breite and hoehe now hold the final size from whichever scaling
                                ' step ran last.
                                gfx.DrawImage(bild, PageWidth2 - breite - 19.84251968503937, 48.18897637795276, breite, hoehe)

                                'ÜberPrüfen ob PicHeight größer als 30mm, wenn ja verkleinern 
                            ElseIf hoehe > HeightMax Then

                                'Breite,Höhe verkleinern
                                PicWidth = breite / (hoehe / HeightMax)
                                ' Tall logo that fits in width: both sides are divided by hoehe /
                                ' HeightMax, so the height becomes 30 mm. Example: 100 x 170 px
                                ' gives a factor of 1.999, so the logo is drawn 50 x 85 pt.
                                PicHeight = hoehe / (hoehe / HeightMax)

                                breite = PicWidth
                                hoehe = PicHeight

                                If PicWidth > WidthMax Then
                                    HeightMin = PicHeight / (PicHeight / WidthMax)
                                    WidthMin = PicWidth / (PicHeight / WidthMax)

                                    breite = WidthMin
                                    hoehe = HeightMin
                                End If

                                gfx.DrawImage(bild, PageWidth2 - breite - 19.84251968503937, 48.18897637795276, breite, hoehe)

                            End If ''Überprüfen ob Bildbreite größer als 141.7322834645669 (50mm = 141.732283464567Points)

                            ' A Bitmap loaded from a file keeps that file open until it is
                            ' disposed, so it is released right after drawing.
                            bild.Dispose()
                            bild = Nothing

                        End If

                    End If

                End If

                '====================================================================

                Text = String.Concat(CStr(DateTime.Now()), "   ", GetFileNameWithoutPath(.FileName))
                ' Footer 2 mm above the bottom edge, below the frame: the current date and time in
                ' the local culture's format, three spaces, and then the chosen file name without
                ' its folder.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 14.173228346456694, PageHeight2 - 5.669291338582678)
                'Länge von Text bestimmen
                Text = "AXLE-LOAD 2.0"
                ' Right-aligns the program name by measuring it in the same 7 pt font, so its
                ' right edge ends 5 mm from the page edge. Example: a 60 pt wide text starts at
                ' the page width minus 74.17 pt.
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 7)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), PageWidth2 - CDbl(StringWidth) - 14.173228346456694, PageHeight2 - 5.669291338582678)

                Text = String.Concat("Achslastberechnung  ", PrintGetLabel("Label1"))
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, 62.36220472440945)

                Text = PrintGetTextBox("TextKunde")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 76.53543307086615)

                Text = PrintGetTextBox("TextFzg")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 90.70866141732284)

                tempString = PrintGetTextBox("TextZulVA")
                tempString2 = PrintGetTextBox("TextZulHA")
                tempString5 = PrintGetTextBox("TextZulHA2")
                tempString3 = PrintGetTextBox("TextZulGG")

                ' An empty permitted-load box prints as "____", so the line always shows all four
                ' fields.
                If tempString = String.Empty Then tempString = "____"
                If tempString2 = String.Empty Then tempString2 = "____"
                If tempString5 = String.Empty Then tempString5 = "____"
                If tempString3 = String.Empty Then tempString3 = "____"

                ' The " kg" units are fixed text; the values themselves are printed exactly as
                ' typed in the boxes.
                Text = "Zul. Achslast VA: " + tempString + " kg | Zul. Achslast 1. HA: " + tempString2 + " kg | Zul. Achslast 2. HA: " + tempString5 + " kg | Zul. GG: " + tempString3 + " kg"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 104.88188976377954)

                Text = String.Concat("Aufbau: ", PrintGetTextBox("TextAufbauArt"))
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 119.05511811023624)

                Text = String.Concat("Ladebordwand: ", PrintGetTextBox("TextSELLAVIO"))
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 133.22834645669292)

                'Proportiuonszahlen ausschreiben
                Text = "Z =" + vbTab + "Mitte VA bis Aufbaubeginn"
                ' The legend of abbreviations starts here, one line every 8.5 pt (3 mm) from y
                ' 263.62 down to 331.65, all in 8 pt.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 263.6220472440945)

                Text = "AL =" + vbTab + "Aufbaulänge außen"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 272.12598425196853)

                Text = "Y =" + vbTab + "Breite der Ladebordwand"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 280.62992125984255)

                Text = "WB1 =" + vbTab + "Radstand von 1. - 2. Achse"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 289.13385826771656)

                Text = "WB2 =" + vbTab + "Radstand von 2. - 3. Achse"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 297.6377952755906)

                Text = "WBT =" + vbTab + "Theoretischer Radstand"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 306.1417322834646)

                Text = "X1 =" + vbTab + "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 314.6456692913386)

                Text = "X2 =" + vbTab + "Schwerpunktsabstand vom theoretischen Radstand"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 323.1496062992126)

                Text = "A =" + vbTab + "Schwerpunkt der Ladebordwand"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 331.65354330708664)

                'Beschriftung der Spalten "Gewichte, gesamt, vorne, hinten"
                Text = "Gewichte"
                ' Table header row at y 377.01, with columns starting at PDF_CM, 130.39, 362.83
                ' and 566.93. The thin rule below it runs from PDF_CM to 70.87 pt (25 mm) before
                ' the page's right edge.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, 377.0078740157481)
                Text = "Gesamt"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 130.3937007874016, 377.0078740157481)
                Text = "VA"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 362.8346456692914, 377.0078740157481)
                Text = "Hinterachsen gesamt"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 566.9291338582677, 377.0078740157481)

                'Strichen unter Beschriftung der Spalten
                gfx.DrawLine(New System.Drawing.Pen(Color.Black, 0.2), PDF_CM, 379.8425196850394, PageWidth2 - 70.86614173228347, 379.8425196850394)

                'Ersten Spalten beschriften"
                Text = PrintGetLabel("Label80")
                ' The row captions come from six labels, each row 11.34 pt (4 mm) below the
                ' previous one, from 388.35 to 445.04; a second rule at 447.87 closes this block.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 388.3464566929134)
                Text = PrintGetLabel("Label85")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 399.68503937007875)
                Text = PrintGetLabel("Label90")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 411.02362204724415)
                Text = PrintGetLabel("Label95")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 422.3622047244095)
                Text = PrintGetLabel("Label100")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 433.70078740157487)
                Text = PrintGetLabel("Label105")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 445.0393700787402)

                'Strichen unter Beschriftung 5. Label
                gfx.DrawLine(New System.Drawing.Pen(Color.Black, 0.2), PDF_CM, 447.8740157480315, PageWidth2 - 70.86614173228347, 447.8740157480315)

                'Gesamt-Spalte
                'zeile1
                Text = PrintGetLabel("Label115") + " kg"
                ' The Gesamt column is right-aligned on x 170.08 by drawing at 170.08 minus the
                ' measured width; a value 30 pt wide therefore starts at 140.08.
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - CDbl(StringWidth), 388.3464566929134)
                'zeile2 
                Text = PrintGetLabel("Label113") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - CDbl(StringWidth), 399.68503937007875)
                'zeile3 
                Text = PrintGetLabel("Label111") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - CDbl(StringWidth), 411.02362204724415)
                'zeile4
                Text = PrintGetLabel("Label109") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - CDbl(StringWidth), 422.3622047244095)
                'zeile5
                Text = PrintGetLabel("Label77") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - CDbl(StringWidth), 433.70078740157487)
                'zeile6
                Text = PrintGetLabel("Label73") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - CDbl(StringWidth), 445.0393700787402)
                'zeile7
                Dim labelx As Label = PrintGetLabelSelf("LabelGG")

                ' The form's colour decides the print: unless LabelGG's ForeColor is red, the
                ' total and the Label64/Label65 pair are printed in black; if it is red, they are
                ' printed in red and PictureBox3's image is added.
                If labelx.ForeColor <> Color.Red Then
                    StringWidth = CSng(gfx.MeasureString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 170.07874015748033 - CDbl(StringWidth), 459.2125984251969)
                    Text = PrintGetLabel("Label64")
                    StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 155.90551181102364 - CDbl(StringWidth), 470.55118110236225)
                    Text = PrintGetLabel("Label65")
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 158.74015748031496, 470.55118110236225)
                Else
                    StringWidth = CSng(gfx.MeasureString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    ' The red branch measures and positions exactly as the black one; only the
                    ' brush colour and the added picture differ.
                    gfx.DrawString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 170.07874015748033 - CDbl(StringWidth), 459.2125984251969)
                    bild = PrintGetPicture("PictureBox3")

                    If bild IsNot Nothing Then
                        ' The picture's x is the value's right edge moved left by the text width
                        ' plus 17 pt (6 mm), so the picture sits just left of the red value; y
                        ' 450.71 puts it 3 mm above the text line.
                        Left = 153.0708661417323 - CDbl(StringWidth)
                        gfx.DrawImage(bild, Left, 450.7086614173229)
                    End If

                    Text = PrintGetLabel("Label64")
                    StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 155.90551181102364 - CDbl(StringWidth), 470.55118110236225)
                    Text = PrintGetLabel("Label65")
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 158.74015748031496, 470.55118110236225)
                End If ' Bereich Gg überschritten

                'Zeile Total%
                Text = String.Concat(PrintGetLabel("Label119"), "% ", PrintGetLabel("Label117"))
                ' The total's percentage text (Label119, "% ", Label117) starts 2 mm to the right
                ' of the column's right edge.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 459.2125984251969)

                'zweite Spalten beschriften"
                'zeile 1
                Text = PrintGetLabel("Label127")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                ' The second column holds pairs on caption rows 2 to 6: the left part starts at
                ' 175.75 and the right part at 255.12, and row 1 stays empty.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 399.68503937007875)
                Text = PrintGetLabel("Label132")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 399.68503937007875)

                'zeile 2 
                Text = PrintGetLabel("Label126")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 411.02362204724415)
                Text = PrintGetLabel("Label131")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 411.02362204724415)

                'zeile 3
                Text = PrintGetLabel("Label125")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 422.3622047244095)
                Text = PrintGetLabel("Label130")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 422.3622047244095)

                'zeile 4
                Text = PrintGetLabel("Label124")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 433.70078740157487)
                Text = PrintGetLabel("Label129")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 433.70078740157487)

                'zeile 5
                Text = PrintGetLabel("Label118")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 445.0393700787402)
                Text = PrintGetLabel("Label128")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 445.0393700787402)

                'Spalte 3 befüllen
                'zeile1
                Text = PrintGetLabel("Label78") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                ' VA column: rows 1 to 6 are right-aligned on x 391.18, with " kg" appended to
                ' each label's text.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - CDbl(StringWidth), 388.3464566929134)

                'zeile2
                Text = PrintGetLabel("Label83") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - CDbl(StringWidth), 399.68503937007875)

                'zeile3
                Text = PrintGetLabel("Label88") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - CDbl(StringWidth), 411.02362204724415)

                'zeile4
                Text = PrintGetLabel("Label93") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - CDbl(StringWidth), 422.3622047244095)

                'zeile5
                Text = PrintGetLabel("Label98") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - CDbl(StringWidth), 433.70078740157487)

                'zeile6
                Text = PrintGetLabel("Label103") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - CDbl(StringWidth), 445.0393700787402)

                'Zeile "Total:"
                Text = "Total:"
                ' The "Total:" caption sits on the totals row (y 459.21), which all three total
                ' columns share.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 459.2125984251969)

                'zeile VA
                labelx = PrintGetLabelSelf("LabelVA")

                ' The same red test as for the total weight, now on LabelVA; in the red branch
                ' PictureBox3's image is also drawn left of the value.
                If labelx.ForeColor <> Color.Red Then
                    StringWidth = CSng(gfx.MeasureString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 391.18110236220474 - CDbl(StringWidth), 459.2125984251969)
                    Text = PrintGetLabel("Label57")
                    StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 377.0078740157481 - CDbl(StringWidth), 470.55118110236225)
                    Text = PrintGetLabel("Label35")
                    Dim teile() As String
                    ' A Label35 text of up to 19 characters is printed on one line. A longer text
                    ' is split at commas: the first part stays on this line, the second goes one
                    ' line lower (481.89) in red, with PictureBox3's image at x 340.16, and any
                    ' further parts are not printed. Without a comma, teile(1) does not exist and
                    ' the error handler ends the export without saving.
                    If Text.Length < 20 Then
                        gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                    Else
                        teile = Text.Split(",")
                        gfx.DrawString(teile(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                        gfx.DrawString(teile(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 354.33070866141736, 481.8897637795276)
                        bild = PrintGetPicture("PictureBox3")

                        If bild IsNot Nothing Then
                            gfx.DrawImage(bild, 340.15748031496065, 470.55118110236225)
                        End If
                    End If
                Else
                    StringWidth = CSng(gfx.MeasureString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 391.18110236220474 - CDbl(StringWidth), 459.2125984251969)
                    bild = PrintGetPicture("PictureBox3")

                    If bild IsNot Nothing Then
                        ' The same offset as for the total: the picture's x is the value's right
                        ' edge 391.18 minus the text width minus 17 pt.
                        Left = 374.1732283464567 - CDbl(StringWidth)
                        gfx.DrawImage(bild, Left, 450.7086614173229)
                    End If

                    Text = PrintGetLabel("Label57")
                    StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 377.0078740157481 - CDbl(StringWidth), 470.55118110236225)
                    Text = PrintGetLabel("Label35")
                    Dim teile() As String
                    If Text.Length < 20 Then
                        gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 379.8425196850394, 470.55118110236225)
                    Else
                        teile = Text.Split(",")
                        gfx.DrawString(teile(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                        ' Unlike the black branch, which starts the second part at 354.33, here it
                        ' starts at 379.84, directly under the first part.
                        gfx.DrawString(teile(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 379.8425196850394, 481.8897637795276)
                        bild = PrintGetPicture("PictureBox3")

                        If bild IsNot Nothing Then
                            gfx.DrawImage(bild, 340.15748031496065, 470.55118110236225)
                        End If
                    End If
                End If ' Bereich Gg überschritten

                'zeile VA%
                Text = String.Concat(PrintGetLabel("LabelProzVA"), "% ", PrintGetLabel("Label69"))
                ' The VA percentage starts 2 mm to the right of the VA column's right edge (396.85
                ' against 391.18).
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 396.85039370078744, 459.2125984251969)

                'zeile 1.HA
                Text = PrintGetLabel("Label74") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                ' The Hinterachsen gesamt column uses the same right-alignment pattern, with its
                ' right edge at 626.46 for rows 1 to 6.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - CDbl(StringWidth), 388.3464566929134)

                'zeile 2
                Text = PrintGetLabel("Label81") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - CDbl(StringWidth), 399.68503937007875)

                'zeile 3
                Text = PrintGetLabel("Label86") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - CDbl(StringWidth), 411.02362204724415)

                'zeile 4
                Text = PrintGetLabel("Label91") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - CDbl(StringWidth), 422.3622047244095)

                'zeile 5
                Text = PrintGetLabel("Label96") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - CDbl(StringWidth), 433.70078740157487)

                'zeile 6
                Text = PrintGetLabel("Label101") + " kg"
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - CDbl(StringWidth), 445.0393700787402)

                'zeile 1 HA 
                labelx = PrintGetLabelSelf("LabelHA")

                ' Red test on LabelHA, drawn like the VA total; the Label58/Label53 pair is split
                ' at 612.28 and 615.12, again with a 1 mm gap.
                If labelx.ForeColor <> Color.Red Then
                    StringWidth = CSng(gfx.MeasureString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 626.4566929133858 - CDbl(StringWidth), 459.2125984251969)

                    Text = PrintGetLabel("Label58")
                    StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 612.2834645669292 - CDbl(StringWidth), 470.55118110236225)
                    Text = PrintGetLabel("Label53")
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 615.1181102362206, 470.55118110236225)
                Else
                    StringWidth = CSng(gfx.MeasureString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(labelx.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 626.4566929133858 - CDbl(StringWidth), 459.2125984251969)
                    bild = PrintGetPicture("PictureBox3")

                    If bild IsNot Nothing Then
                        ' The picture is placed 17 pt further left than the value text, as for the
                        ' other red totals.
                        Left = 609.4488188976378 - CDbl(StringWidth)
                        gfx.DrawImage(bild, Left, 450.7086614173229)
                    End If

                    Text = PrintGetLabel("Label58")
                    StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width)
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 612.2834645669292 - CDbl(StringWidth), 470.55118110236225)
                    Text = PrintGetLabel("Label53")
                    gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 615.1181102362206, 470.55118110236225)
                End If ' Bereich Gg überschritten

                'zeile HA%
                Text = String.Concat(PrintGetLabel("LabelProzHA"), "% ", PrintGetLabel("Label68"))
                ' The percentage for the rear axles starts 2 mm to the right of the 626.46 column
                ' edge.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 632.1259842519686, 459.2125984251969)

                'Grafische Zeichnung
                stringFormat = New XStringFormat()
                ' Only horizontal centring is set, so every text drawn with stringFormat is
                ' centred on the given x, while texts drawn without it start at x.
                stringFormat.Alignment = XStringAlignment.Center

                'Radstand boden und vorne 374.1732283464567+349.2992125984252 = 723.4724409448819/2=361.7362204724409
                'beschriftungen Radstand VA-HA = 1. Linie 362.8346456692914
                '2. Linie 717.1102362204725 plus 25 
                Text = "VA"
                ' The axle captions VA, HA1 and HA2 go at y 324.28, centred on x 362.83, 532.91
                ' and 592.44.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 362.8346456692914, 324.2834645669292, stringFormat)

                '1.HA-2.HA = 1.Linie 532.9133858267717
                '2.Linie 592.4409448818898
                '1. HA
                Text = "HA1"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 532.9133858267717, 324.2834645669292, stringFormat)

                '2.HA
                Text = "HA2"
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 592.4409448818898, 324.2834645669292, stringFormat)

                'Z
                Text = PrintGetLabel("LabelZeichnungZ")
                ' The values of LabelZeichnungZ, LabelZeichnungLaenge and LabelZeichnungY are
                ' centred at y 141.73, just above the truck picture's top edge at 142.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 375.5905511811024, 141.73228346456693, stringFormat)

                'L
                Text = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 535.748031496063, 141.73228346456693, stringFormat)

                'Y
                Text = PrintGetLabel("LabelZeichnungY")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 694.4881889763781, 141.73228346456693, stringFormat)

                'A
                Text = PrintGetLabel("LabelZeichnungA")
                StringWidth = CSng(gfx.MeasureString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold)).Width)
                ' The LabelZeichnungA value is right-aligned on x 683.15 instead of being centred.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 683.1496062992127 - CDbl(StringWidth), 243.77952755905514)

                'X1 537.049 201.3543
                Text = PrintGetLabel("Label33")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 538.5826771653544, 218.2677165354331, stringFormat)

                'Theoretischer Radstand = vorne 374.1732283464567 + A
                'Theoretischer Radstand = hinten 612.2834645669292-Ay

                'A von 595.88.. a
                Text = PrintGetLabel("Label61")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 392.5984251968504, 276.0944881889764)

                'LABEL X1
                Text = PrintGetLabel("LabelZeichnungX1")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 453.5433070866142, 248.03149606299215, stringFormat)

                Text = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 544.2519685039371, 255.1181102362205)

                'LABEL Wb
                Text = PrintGetLabel("LabelZeichnungWB")
                ' WB and WB2 are centred on one line at y 335.62, and WBT goes 4 mm lower at
                ' 346.96.
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 456.37795275590554, 335.6220472440945, stringFormat)

                'Label WB2
                Text = PrintGetLabel("LabelZeichnungWB2")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 562.9606299212599, 335.6220472440945, stringFormat)

                'LabelWBT innenliegend ohne senkrechte Linie
                Text = PrintGetLabel("LabelZeichnungWBT")
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 467.71653543307093, 346.9606299212599, stringFormat)

                'Überhang
                labelx = PrintGetLabelSelf("LabelZeichnungUeberhang")
                ' If LabelZeichnungUeberhang is red on the form, its text is red here too, and
                ' PictureBox3's image is drawn at (637.80, 320.31) above the centred text.
                If labelx.ForeColor <> Color.Red Then
                    gfx.DrawString(labelx.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 637.7952755905512, 337.32283464566933, stringFormat)
                Else
                    gfx.DrawString(labelx.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 637.7952755905512, 337.32283464566933, stringFormat)
                    bild = PrintGetPicture("PictureBox3")

                    If bild IsNot Nothing Then
                        gfx.DrawImage(bild, 637.7952755905512, 320.3149606299213)
                    End If
                End If

                ' The percentage line is centred on the same x, just below the value.
                Text = String.Concat(PrintGetLabel("LabelProzUeberhang"), " % ", PrintGetLabel("Label63"))
                gfx.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 637.7952755905512, 346.9606299212599, stringFormat)

                'Save and Check if FileName ends with "*.pdf"
                If .FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) = False Then
                    ' Adds the extension to names typed without it; a name that already ends in
                    ' .pdf, in any letter case, is kept as it is.
                    .FileName = .FileName + ".pdf"
                End If

                'Überprüfen ob File in ReadonlyMode ist (PDF-Viewer) 
                If File.Exists(.FileName) = True Then
                    ' Retry checks the lock again. Cancel ends the export without saving.
                    While FileInUse(.FileName) = True
                        ' FileInUse is checked again after every Retry, so the loop ends only when
                        ' the file is free or the user cancels. Cancelling drops the drawn
                        ' document without saving it.
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" + Chr(13) _
                           + .FileName + Chr(13) + Chr(13) + " und anschliessend auf " + Chr(34) + "Wiederholen" + Chr(34) + " drücken", _
                           "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If

                        'cancel=abbruch
                    End While
                End If

                ' An existing file with the same name is overwritten.
                Pdfdoc.Save(.FileName)

                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", _
                     MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Opens the saved PDF with the application that Windows associates with .pdf
                    ' files.
                    System.Diagnostics.Process.Start(.FileName)
                End If
            End If
        End With

        ' Ends the normal path here so that it does not run on into the Fehler handler below.
        Exit Sub

' The error description is shown; the error number is not.
Fehler: MessageBox.Show("Create PDF operation failed..." + Chr(13) + Chr(13) + Err.Description, _
    "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region

End Class
