' Builds a one-page A4 landscape PDF report of an axle-load calculation from whatever the form's
' controls currently show, and saves it where the user chooses. The company name and logo path
' come from settings.dat beside the executable, which is created with defaults when it is missing.
' Texts, label values and pictures are fetched by control name through the PrintGet helpers and
' drawn one after another onto a single XGraphics with absolute coordinates in points. Values
' whose label is red are redrawn in red with a warning image. The finished document exists only in
' memory until the save step, which first waits until an existing file of that name is no longer
' in use.
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class Achslast

    ''' <summary>
    ''' Nothing is recalculated here: each number in the PDF is the text a control holds at the
    ''' moment of export. A maintainer who moves or renames a control must update the matching
    ''' string passed to PrintGetLabel, PrintGetTextBox, PrintGetPicture or PrintGetLabelSelf.
    ''' </summary>
    Private Sub PDF3ASattelFront()


        ' Any run-time error below, including one in Save or in starting the viewer, jumps to the
        ' single message at the end. The message shows the error description, and nothing is
        ' written if the error comes before Save.
        On Error GoTo Err_PDF3ASattelFront
        ' The dialog's FileName is still used after it closes: for the footer text, the extension
        ' check, the in-use check, Save and the viewer call.
        Dim MyDialog As New SaveFileDialog
        ' Scratch text for every drawn string; each block overwrites it before drawing, so blocks
        ' can be reordered without carrying text over.
        Dim Zeile As String = ""
        ' Reused for three images in turn: the main drawing from PictureBox2, the company logo
        ' loaded from disk, and the warning image from PictureBox3.
        Dim pic As Image = Nothing ' Neu 2.0
        ' Holds the width most recently measured with MeasureString, used to right-align text by
        ' subtracting it from a fixed right edge.
        Dim breite As String
        Dim MyLabel As Label
        ' a and b size the outer frame; bm and hm keep the page width and height in points so
        ' items can be placed against the right and bottom edges.
        Dim a, b, bm, hm As Integer
        Dim Rechteck As Rectangle


        With MyDialog
            ' The name of the selected tab (the file path) gives the start folder and the
            ' proposed file name. An empty name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' The tab name is treated as a full file path, so its folder becomes the dialog's
                ' start folder.
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The proposed PDF name is derived from the same tab name by GetPDFDateiNamen.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Any result other than OK skips the whole export and falls through to Exit Sub, so
            ' cancelling shows no message and writes nothing.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Key/value store for the settings; it must be filled by ReadContentsFromFile
                ' before any GetValue call below.
                Dim bagfirma As New cls_PropertyBag(Of String, String)

                ' BaseDirectory ends with a directory separator, so appending the bare file name
                ' gives a path beside the executable.
                Dim mypath As String = System.AppDomain.CurrentDomain.BaseDirectory
                mypath &= "settings.dat"

                ' Creating a default settings file first means the read below always has a file to
                ' parse, even on a fresh installation.
                If Not System.IO.File.Exists(mypath) Then
                    Dim MyEinstellungenDialog As New EinstellungenDialog
                    MyEinstellungenDialog.ErzeugeStandardEinstellungsFile(mypath)
                End If

                bagfirma.ReadContentsFromFile(mypath)
                Zeile = bagfirma.GetValue("Text", "FirmenName")

                ' The document lives only in memory; nothing reaches the disk until Save near the
                ' end, so an error anywhere before it leaves no partial file behind.
                Dim MyPDFDokument As New PdfDocument
                MyPDFDokument.Info.Title = "AXLE-LOAD 2.0"
                MyPDFDokument.Info.Author = bagfirma.GetValue("Text", "FirmenName")
                MyPDFDokument.Info.Subject = "Achslastberechnung"
                MyPDFDokument.Info.Keywords = "AXLE-LOAD 2.0, www.axle-vendor.example , Achslastberechnung, axle load calculation"

                Dim p1 As PdfPage 'PdfSharp-Seiten
                Dim gr1 As XGraphics 'Grafikbereich der PdfSharp Seiten

                ' Size is set before Orientation, so after both lines the page is landscape A4 and
                ' its Width is the long side.
                p1 = MyPDFDokument.AddPage()
                p1.Size = PageSize.A4
                p1.Orientation = PageOrientation.Landscape

                ' CInt rounds the page size to whole points; bm and hm are then used as the right
                ' and bottom edge for footer, logo and rules.
                bm = CInt(p1.Width)
                hm = CInt(p1.Height)

                a = CInt(p1.Width)
                b = CInt(p1.Height)

                ' The frame is narrower than the page by PDF_CM and shorter by 56.69 pt, which is
                ' 20 mm at 72 points per inch.
                a -= PDF_CM
                b -= 56.69291338582678

                Rechteck.Width = a
                Rechteck.Height = b

                ' All following drawing calls go through gr1 and therefore land on this single
                ' page.
                gr1 = XGraphics.FromPdfPage(p1)

                Dim redPen As New XPen(XColor.FromArgb(255, 0, 0))

                ' The frame's top-left corner sits 14.17 pt (5 mm) from the left and 42.52 pt (15
                ' mm) from the top.
                gr1.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Black), 14.173228346456694, 42.51968503937008, Rechteck.Width, Rechteck.Height)
                ' A horizontal rule 51.02 pt (18 mm) above the bottom edge runs from 5 mm inside
                ' the left edge to 5 mm inside the right edge and separates the footer lines from
                ' the report body.
                gr1.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black), 14.173228346456694, hm - 51.0236220472441, bm - 14.173228346456694, hm - 51.0236220472441)

                ' The main drawing is copied from PictureBox2; if the helper returns Nothing the
                ' page simply has no drawing and the labels placed on it further down float on
                ' empty space.
                pic = PrintGetPicture("PictureBox2")
                If pic IsNot Nothing Then
                    Dim al, at, ar, ab As Integer
                    ' al and at go to DrawImage unchanged as point positions, while ar and ab are
                    ' multiplied by mmInPoint below, so only the size values are given in
                    ' millimetres.
                    al = 298 'x-Position
                    at = 142 'y-Position
                    ar = 146 'Weite
                    ab = 77 'Länge

                    ar = CInt(ar * mmInPoint)
                    ab = CInt(ab * mmInPoint)
                    ' The picture is stretched to ar by ab regardless of its own aspect ratio.
                    gr1.DrawImage(pic, al, at, ar, ab)
                End If

                Zeile = bagfirma.GetValue("Text", "FirmenName")
                ' The company name is drawn in bold 16 pt, PDF_CM in from the left edge and PDF_CM
                ' above the bottom edge, inside the footer area below the rule.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, hm - PDF_CM)

                'Berechtigung Nutzung vom Einstellungen File.
                Zeile = ""
                ' The setting holds a file path; an empty value or a path that does not exist just
                ' leaves the logo out without any message.
                Zeile = bagfirma.GetValue("Text", "FirmenLogo")

                If Zeile <> String.Empty Then
                    If System.IO.File.Exists(Zeile) Then
                        ' Loading the bitmap can fail on an unreadable or non-image file, which
                        ' jumps to the error handler and ends the export before anything is saved.
                        pic = New System.Drawing.Bitmap(Zeile)


                        If pic IsNot Nothing Then

                            Dim pbwidth, pbheight, wp, hp, tmp1, tmp2 As Integer
                            Dim bild As System.Drawing.Image = pic

                            ' The image's pixel dimensions are used directly as sizes in points,
                            ' so a logo's printed size depends on its pixel count, not on its
                            ' stored resolution.
                            pbwidth = bild.Width
                            pbheight = bild.Height
                            wp = pbwidth
                            hp = pbheight

                            ' The logo box is 141.73 by 85.04 pt (50 by 30 mm). A logo that fits
                            ' both limits is drawn at its own size, with its right edge 19.84 pt
                            ' (7 mm) inside the page edge and its top 48.19 pt down.
                            If (pbwidth <= 141.73228346456693) And (pbheight <= 85.03937007874016) Then
                                gr1.DrawImage(pic, bm - pbwidth - 19.84251968503937, 48.18897637795276, pbwidth, pbheight)

                            ElseIf pbwidth > 141.73228346456693 Then

                                ' Dividing by the ratio of width to limit scales both sides by the
                                ' same factor. Example: 283 by 100 px gives a factor of about
                                ' 1.997, so wp becomes 142 and hp becomes 50, which already fits
                                ' the height.
                                wp = CInt(pbwidth / (pbwidth / 141.73228346456693))
                                hp = CInt(pbheight / (pbwidth / 141.73228346456693))

                                pbwidth = wp
                                pbheight = hp

                                ' When the image is both too wide and very tall, the width-scaled
                                ' result can still exceed 85.04 pt, so it is scaled a second time
                                ' to fit the height limit.
                                If hp > 85.03937007874016 Then
                                    tmp1 = CInt(hp / (hp / 85.03937007874016))
                                    tmp2 = CInt(wp / (hp / 85.03937007874016))
                                    pbwidth = tmp2
                                    pbheight = tmp1

                                End If
                                gr1.DrawImage(pic, bm - pbwidth - 19.84251968503937, 48.18897637795276, pbwidth, pbheight)
                            ElseIf pbheight > 85.03937007874016 Then

                                ' This branch is reached only when the width already fits but the
                                ' height does not. Example: 100 by 170 px gives a factor of about
                                ' 1.999, so wp becomes 50 and hp becomes 85.
                                wp = CInt(pbwidth / (pbheight / 85.03937007874016))
                                hp = CInt(pbheight / (pbheight / 85.03937007874016))

                                pbwidth = wp
                                pbheight = hp

                                If wp > 141.73228346456693 Then
                                    tmp1 = CInt(hp / (hp / 141.73228346456693))
                                    tmp2 = CInt(wp / (hp / 141.73228346456693))
                                    pbwidth = tmp2
                                    pbheight = tmp1
                                End If
                                gr1.DrawImage(pic, bm - pbwidth - 19.84251968503937, 48.18897637795276, pbwidth, pbheight)
                            End If
                        End If
                        ' The logo bitmap is disposed once it has been drawn; pic is reassigned
                        ' later for the warning images, so nothing else refers to this bitmap.
                        pic.Dispose()
                    End If
                End If

                ' The current date and time, converted to text in the current culture, is followed
                ' by the saved file's name without its folder and drawn 5.67 pt (2 mm) above the
                ' bottom edge.
                Zeile = Date.Now & "   " & GetFileNameWithoutPath(.FileName)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 14.173228346456694, hm - 5.669291338582678)

                Zeile = "AXLE-LOAD 2.0"
                ' The program name is measured first so that it can be drawn right-aligned, ending
                ' 5 mm inside the right edge on the same line as the timestamp.
                Dim sz As XSize = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 7))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), bm - breite - 14.173228346456694, hm - 5.669291338582678)

                '------------------------ Überschrift -------------------------
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
                ' The heading combines a fixed text with the contents of two labels, drawn in bold
                ' 11 pt below the top of the frame.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, 62.36220472440945)
                '------------------------ Kundendaten -------------------------
                Zeile = PrintGetTextBox("TextKunde")
                ' The customer and vehicle text lines follow at intervals of 14.17 pt (5 mm).
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 76.53543307086615)

                Zeile = PrintGetTextBox("TextFzg")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 90.70866141732284)
                '------------------------ Zul Achslast , Aufbauart -------------------------
                Dim zulVA As String = PrintGetTextBox("TextZulVA")
                Dim zulHA As String = PrintGetTextBox("TextZulHA")
                Dim zulHA2 As String = PrintGetTextBox("TextZulHA2")
                Dim zulGG As String = PrintGetTextBox("TextZulGG")

                ' A blank limit is printed as a line of underscores, so the reader can see the
                ' value is missing and can fill it in by hand on paper.
                If zulVA = String.Empty Then zulVA = "____"
                If zulHA = String.Empty Then zulHA = "____"
                If zulHA2 = String.Empty Then zulHA2 = "____"
                If zulGG = String.Empty Then zulGG = "____"

                ' All four permitted loads go on one line in 8 pt, separated by vertical bars.
                Zeile = "Zul. Achslast VA: " & zulVA & " kg | " &
                    "Zul. Achslast 1. HA: " & zulHA & " kg | " &
                    "Zul. Achslast 2. HA: " & zulHA2 & " kg | " &
                    "Zul. GG: " & zulGG & " kg"

                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 104.88188976377954)

                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 119.05511811023624)
                Zeile = "Kran: " & PrintGetTextBox("TextKran")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 133.22834645669292)
                '------------------------ Zeichnung -------------------------
                Zeile = "Z =" & vbTab & "Mitte VA bis Kranbeginn"
                ' Legend for the dimension abbreviations that label the drawing; its rows are 8.5
                ' pt (3 mm) apart and sit below the drawing area.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 263.6220472440945)
                Zeile = "Y =" & vbTab & "Breite des Krans"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 272.12598425196853)
                Zeile = "A =" & vbTab & "Schwerpunkt des Krans"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 280.62992125984255)
                Zeile = "SV =" & vbTab & "Sattelvormaß"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 289.13385826771656)
                Zeile = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 297.6377952755906)
                Zeile = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 306.1417322834646)
                Zeile = "WBT =" & vbTab & "Theoretischer Radstand"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 314.6456692913386)

                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 323.1496062992126)
                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 331.65354330708664)

                '------------------------ Gewichte -------------------------
                Zeile = "Gewichte"
                ' Column headings for the weight table; their x positions line up with the value
                ' columns drawn below.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, 377.0078740157481)
                Zeile = "Gesamt"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 130.3937007874016, 377.0078740157481)
                Zeile = "VA"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 362.8346456692914, 377.0078740157481)
                Zeile = "Hinterachsen gesamt"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 566.9291338582677, 377.0078740157481)

                ' Thin rule under the headings; it ends 70.87 pt (25 mm) before the right page
                ' edge.
                gr1.DrawLine(New Pen(Color.Black, 0.2F), PDF_CM, 379.8425196850394, bm - 70.86614173228347, 379.8425196850394)

                '------------------------ Gewichtstafel -------------------------
                Zeile = PrintGetLabel("Label80")
                ' Row captions of the weight table. The rows are 11.34 pt (4 mm) apart, and each y
                ' value is reused in the value columns so the captions and numbers line up.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 388.3464566929134)
                Zeile = PrintGetLabel("Label85")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 399.68503937007875)
                Zeile = PrintGetLabel("Label90")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 411.02362204724415)
                Zeile = PrintGetLabel("Label95")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 422.3622047244095)
                Zeile = PrintGetLabel("Label100")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 433.70078740157487)
                Zeile = PrintGetLabel("Label105")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 445.0393700787402)

                gr1.DrawLine(New Pen(Color.Black, 0.2F), PDF_CM, 447.8740157480315, bm - 70.86614173228347, 447.8740157480315)
                'Liste links von Kg 
                Zeile = PrintGetLabel("Label115") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - breite, 388.3464566929134)

                Zeile = PrintGetLabel("Label113") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - breite, 399.68503937007875)

                Zeile = PrintGetLabel("Label111") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - breite, 411.02362204724415)

                Zeile = PrintGetLabel("Label109") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - breite, 422.3622047244095)

                Zeile = PrintGetLabel("Label77") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - breite, 433.70078740157487)

                Zeile = PrintGetLabel("Label73") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - breite, 445.0393700787402)

                ' The label's fore colour decides the style: a label shown in red on the form is
                ' printed in red with the warning image; any other colour gives plain black text.
                MyLabel = PrintGetLabelSelf("LabelGG")
                If MyLabel.ForeColor <> Color.Red Then
                    sz = gr1.MeasureString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    breite = CSng(sz.Width)
                    ' The total row sits 14.17 pt below the last table row and uses bold text so
                    ' that it stands out.
                    gr1.DrawString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 170.07874015748033 - breite, 459.2125984251969)

                    Zeile = PrintGetLabel("Label64")
                    sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    breite = CSng(sz.Width)
                    ' Two labels share one line: the first is right-aligned on 155.91 and the
                    ' second starts just after it at 158.74, so they read as a single phrase.
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 155.90551181102364 - breite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label65")
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 158.74015748031496, 470.55118110236225)
                Else
                    sz = gr1.MeasureString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    breite = CSng(sz.Width)
                    gr1.DrawString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 170.07874015748033 - breite, 459.2125984251969)

                    pic = PrintGetPicture("PictureBox3")
                    If pic IsNot Nothing Then
                        ' The warning image is placed 17 pt to the left of where the red value
                        ' begins, so it follows the value's width; the position is rounded to a
                        ' whole point when stored as an Integer.
                        Dim tmp3 As Integer = 153.0708661417323 - breite
                        gr1.DrawImage(pic, tmp3, 450.7086614173229)
                    End If

                    Zeile = PrintGetLabel("Label64")
                    sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    breite = CSng(sz.Width)
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 155.90551181102364 - breite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label65")
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 158.74015748031496, 470.55118110236225)
                End If

                ' The percentage and its caption start just to the right of the total's column
                ' edge.
                Zeile = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 459.2125984251969)

                Zeile = PrintGetLabel("Label127")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                ' These captions form two left-aligned columns, at x = 175.75 and x = 255.12, on
                ' the same rows as the table.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 399.68503937007875)

                Zeile = PrintGetLabel("Label132")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 399.68503937007875)

                Zeile = PrintGetLabel("Label126")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 411.02362204724415)

                Zeile = PrintGetLabel("Label131")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 411.02362204724415)

                Zeile = PrintGetLabel("Label125")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 422.3622047244095)

                Zeile = PrintGetLabel("Label130")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 422.3622047244095)

                Zeile = PrintGetLabel("Label124")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 433.70078740157487)

                Zeile = PrintGetLabel("Label129")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 433.70078740157487)

                Zeile = PrintGetLabel("Label118")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 445.0393700787402)

                Zeile = PrintGetLabel("Label128")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 445.0393700787402)


                'Liste mitte von Kg
                Zeile = PrintGetLabel("Label78") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - breite, 388.3464566929134)

                Zeile = PrintGetLabel("Label83") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - breite, 399.68503937007875)

                Zeile = PrintGetLabel("Label88") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - breite, 411.02362204724415)

                Zeile = PrintGetLabel("Label93") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - breite, 422.3622047244095)

                Zeile = PrintGetLabel("Label98") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - breite, 433.70078740157487)

                Zeile = PrintGetLabel("Label103") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - breite, 445.0393700787402)

                'Liste unten von Kg Total
                Zeile = "Total:"
                ' Caption for the total row; the bold totals of each column are drawn on the same
                ' y.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 459.2125984251969)


                '"Vorderachse
                MyLabel = PrintGetLabelSelf("LabelVA")
                If MyLabel.ForeColor <> Color.Red Then
                    sz = gr1.MeasureString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    breite = CSng(sz.Width)
                    gr1.DrawString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 391.18110236220474 - breite, 459.2125984251969)

                    Zeile = PrintGetLabel("Label57")
                    sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    breite = CSng(sz.Width)
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 377.0078740157481 - breite, 470.55118110236225)

                    Zeile = PrintGetLabel("Label35")
                    ' Text shorter than 20 characters is printed on one line. Longer text is split
                    ' at its commas: the first part stays on this line in black, the second goes
                    ' one row lower in red, and the warning image is placed to the left.
                    If Zeile.Length < 20 Then
                        gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                    Else
                        Dim streckentext() As String = Zeile.Split(","c)
                        gr1.DrawString(streckentext(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                        gr1.DrawString(streckentext(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 354.33070866141736, 481.8897637795276)

                        pic = PrintGetPicture("PictureBox3")
                        If pic IsNot Nothing Then
                            gr1.DrawImage(pic, 340.15748031496065, 470.55118110236225)
                        End If

                    End If
                Else
                    ' Red variant: the value, the warning image placed 17 pt left of the value and
                    ' the following caption are all drawn in red.
                    sz = gr1.MeasureString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    breite = CSng(sz.Width)
                    gr1.DrawString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 391.18110236220474 - breite, 459.2125984251969)

                    pic = PrintGetPicture("PictureBox3")
                    If pic IsNot Nothing Then
                        Dim tmp3 As Integer = 374.1732283464567 - breite
                        gr1.DrawImage(pic, tmp3, 450.7086614173229)
                    End If

                    Zeile = PrintGetLabel("Label57")
                    sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    breite = CSng(sz.Width)
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 377.0078740157481 - breite, 470.55118110236225)

                    Zeile = PrintGetLabel("Label35")
                    If Zeile.Length < 20 Then
                        gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 379.8425196850394, 470.55118110236225)
                    Else
                        Dim streckentext() As String = Zeile.Split(","c)
                        ' In the red variant the first part of the split text is still drawn in
                        ' black; only the second part is red.
                        gr1.DrawString(streckentext(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                        gr1.DrawString(streckentext(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 379.8425196850394, 481.8897637795276)

                        pic = PrintGetPicture("PictureBox3")
                        If pic IsNot Nothing Then
                            gr1.DrawImage(pic, 340.15748031496065, 470.55118110236225)
                        End If
                    End If
                End If
                ' Front-axle percentage and caption, starting just right of the column edge at
                ' 391.18.
                Zeile = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 396.85039370078744, 459.2125984251969)

                '"1. Hinterachse
                Zeile = PrintGetLabel("Label74") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - breite, 388.3464566929134)

                Zeile = PrintGetLabel("Label81") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - breite, 399.68503937007875)

                Zeile = PrintGetLabel("Label86") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - breite, 411.02362204724415)

                Zeile = PrintGetLabel("Label91") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - breite, 422.3622047244095)

                Zeile = PrintGetLabel("Label96") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - breite, 433.70078740157487)

                Zeile = PrintGetLabel("Label101") & " kg"
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                breite = CSng(sz.Width)
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - breite, 445.0393700787402)

                ' Rear-axle total, following the same colour rule and layout as the other two
                ' totals.
                MyLabel = PrintGetLabelSelf("LabelHA")
                If MyLabel.ForeColor <> Color.Red Then
                    sz = gr1.MeasureString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    breite = CSng(sz.Width)
                    gr1.DrawString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 626.4566929133858 - breite, 459.2125984251969)
                    Zeile = PrintGetLabel("Label58")
                    sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    breite = CSng(sz.Width)
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 612.2834645669292 - breite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label53")
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 615.1181102362206, 470.55118110236225)
                Else
                    sz = gr1.MeasureString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    breite = CSng(sz.Width)
                    gr1.DrawString(MyLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 626.4566929133858 - breite, 459.2125984251969)

                    pic = PrintGetPicture("PictureBox3")
                    If pic IsNot Nothing Then
                        Dim tmp3 As Integer = 609.4488188976378 - breite
                        gr1.DrawImage(pic, tmp3, 450.7086614173229)
                    End If

                    Zeile = PrintGetLabel("Label58")
                    sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    breite = CSng(sz.Width)
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 612.2834645669292 - breite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label53")
                    gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 615.1181102362206, 470.55118110236225)
                End If
                ' Rear-axle percentage and caption, starting just right of the rear column edge.
                Zeile = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 632.1259842519686, 459.2125984251969)

                '----------------
                Dim MyXStringFormat As New XStringFormat
                ' With Center alignment the x passed to DrawString is the middle of the text, so
                ' these labels stay centred on their axis or dimension positions whatever their
                ' length.
                MyXStringFormat.Alignment = XStringAlignment.Center
                Zeile = "VA"
                ' Axis names are drawn on one common line under the drawing, each centred on its
                ' own x position.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 362.8346456692914, 324.2834645669292, MyXStringFormat)
                Zeile = "HA1"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 515.9055118110236, 324.2834645669292, MyXStringFormat)
                Zeile = "HA2"
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 573.732283464567, 324.2834645669292, MyXStringFormat)

                Zeile = PrintGetLabel("LabelZeichnungZ")
                sz = gr1.MeasureString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                breite = CSng(sz.Width)
                ' The Z dimension is right-aligned so that it ends at x = 379.84.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 379.8425196850394 - breite, 148.8188976377953)

                'LabelZeichnungLaenge
                Zeile = PrintGetLabel("LabelZeichnungLaenge")
                ' The remaining dimension values are placed at fixed points that match positions
                ' in the drawing from PictureBox2; moving or resizing that picture requires moving
                ' these values too.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 545.6692913385828, 238.11023622047247)

                'LabelZeichnungY
                Zeile = PrintGetLabel("LabelZeichnungY")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 405.9212598425197, 141.73228346456693, MyXStringFormat)

                Zeile = PrintGetLabel("LabelZeichnungA")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 436.5354330708662, 197.00787401574806)


                Zeile = PrintGetLabel("Label33")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 525.8267716535433, 202.67716535433073, MyXStringFormat)


                Zeile = PrintGetLabel("Label61")
                ' This label is drawn in a smaller 7 pt font.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 382.6771653543307, 331.65354330708664)

                Zeile = PrintGetLabel("LabelZeichnungX1")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 464.88188976377955, 255.1181102362205, MyXStringFormat)

                Zeile = PrintGetLabel("LabelZeichnungX2")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 528.6614173228347, 262.20472440944883)

                Zeile = PrintGetLabel("LabelZeichnungWB")
                ' The wheelbase values are centred on their spans, and the theoretical wheelbase
                ' sits one line lower at 346.96.
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 443.6220472440945, 335.6220472440945, MyXStringFormat)

                Zeile = PrintGetLabel("LabelZeichnungWB2")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 544.8188976377953, 335.6220472440945, MyXStringFormat)

                Zeile = PrintGetLabel("LabelZeichnungWBT")
                gr1.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 453.5433070866142, 346.9606299212599, MyXStringFormat)

                ' Adds the extension when the chosen name lacks it. The check ignores case.
                If MyDialog.FileName.EndsWith(".pdf", System.StringComparison.OrdinalIgnoreCase) = False Then MyDialog.FileName += ".pdf"

                ' Saving over a file that is open in a viewer fails, so the user is asked to close
                ' it first. Cancel ends the export without saving.
                If File.Exists(MyDialog.FileName) = True Then

                    ' FileInUse is checked again after each Retry, so the loop continues until the
                    ' file is free or the user cancels; on Cancel the document built in memory is
                    ' discarded.
                    Do While FileInUse(MyDialog.FileName) = True
                        Dim ret As DialogResult = MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & MyDialog.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation)
                        If ret = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    Loop
                End If

                ' Save writes the whole document in one step; this is the first and only write to
                ' disk.
                MyPDFDokument.Save(MyDialog.FileName)


                ' The user is offered to view the result; with No, the export simply ends.
                Dim MyDialogResult As DialogResult = MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If MyDialogResult = Windows.Forms.DialogResult.Yes Then
                    ' The saved path is handed to Process.Start so that the system opens it with
                    ' its associated program.
                    System.Diagnostics.Process.Start(MyDialog.FileName)
                End If

            End If

        End With 'MyDialog

        ' Without this line a successful export would fall through into the error message.
        Exit Sub

' Reached from any run-time error after On Error GoTo, including failures while loading the logo,
' drawing, saving or starting the viewer.
Err_PDF3ASattelFront:
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Class
