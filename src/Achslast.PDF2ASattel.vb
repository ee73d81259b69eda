' Renders the report for the form's selected tab as a single landscape A4 PDF page with PDFsharp,
' taking every figure, note and picture from controls on the form through PrintGetLabel,
' PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture. Control runs in one straight pass. The
' save dialog picks the target, and settings.dat supplies the company name and an optional logo
' path. Then the header, legend, weight table, axle totals and the labels over the vehicle drawing
' are drawn at fixed centimetre positions. A red ForeColor on LabelGG, LabelVA or LabelHA turns
' the matching total and its notes red and adds the PictureBox3 image. Saving waits while
' FileInUse reports the chosen file as busy, and any runtime error lands in the single err_
' handler.
Imports System.IO
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ' ###############################################################################################################################################################
    ' PDF-Funktion ----------------------------------------------------------------------------------------------------------------------------------------------------
    ' ###############################################################################################################################################################
    Private Sub PDF2ASattel()
        ' Builds the one-page landscape A4 report from the values currently shown on the form and
        ' saves it to the file chosen in the dialog. Any runtime error jumps to err_, which shows
        ' the error description. Nothing is written unless pdfDoc.Save at the end is reached.
        On Error GoTo err_

        ' pdfDoc collects everything drawn through pdfGraphx, but it reaches disk only through the
        ' Save call that comes after the in-use check at the end.
        Dim pdfDoc As PdfSharp.Pdf.PdfDocument
        Dim pdfPage As PdfSharp.Pdf.PdfPage
        Dim pdfGraphx As PdfSharp.Drawing.XGraphics
        Dim pdfPen As PdfSharp.Drawing.XPen
        Dim s As String
        Dim einstellungen As cls_PropertyBag(Of String, String)
        Dim einstellungsfile As String
        ' Only Width and Height of rahmenRechteck are set; its X and Y stay 0, because the frame's
        ' top-left corner is passed to DrawRectangle separately.
        Dim rahmenRechteck As Rectangle
        Dim firmenname As String = ""
        ' textBreite receives each measured text width. It is subtracted from a fixed column edge
        ' so that the text ends exactly on that edge. Every measurement overwrites it, so any
        ' position derived from a total's width must be computed before the next MeasureString.
        Dim textBreite As String
        Dim strSize As PdfSharp.Drawing.XSize
        ' breite and hoehe hold the page size in whole points. rahmenbreite and rahmenhoehe start
        ' as the page size, are shrunk to the frame size, and are later reused by the logo
        ' scaling.
        Dim breite As Integer
        Dim hoehe As Integer
        Dim rahmenbreite As Integer
        Dim rahmenhoehe As Integer
        Dim bildBreite As Integer
        Dim bildHoehe As Integer
        Dim neueBreite As Integer
        Dim neueHoehe As Integer
        ' labeltemp holds the Label control itself rather than its text, so that its ForeColor can
        ' be tested for the red overload marking set on the form.
        Dim labeltemp As Label
        ' bild is reused for three images in turn: the drawing from PictureBox2, the company logo
        ' loaded from disk, and the warning picture from PictureBox3. Only the logo bitmap is
        ' disposed in this method.
        Dim bild As Image = Nothing
        Dim bildX As Integer
        Dim bildY As Integer
        Dim fileDialog As New SaveFileDialog
        ' One centred XStringFormat is shared by every drawing label that should sit centred on
        ' its x position; DrawString calls without it use the default left placement.
        Dim FormatTemp As PdfSharp.Drawing.XStringFormat
        Dim logoBreite As Integer
        Dim logoHoehe As Integer
        ' FormEinstellungenDialog is created only when settings.dat is missing, and only to call
        ' ErzeugeStandardEinstellungsFile on it.
        Dim FormEinstellungenDialog As EinstellungenDialog

        ' The whole export, including the PDF build, runs inside this With block, so
        ' fileDialog.FileName stays the single source for the footer text, the extension check and
        ' the save path.
        With fileDialog
            ' The selected tab's Name (the file path) gives the start folder and the suggested
            ' file name. An empty Name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            ' Filter and DefaultExt make the dialog offer and append .pdf. GetPDFDateiNamen
            ' derives the proposed name from the same tab Name that supplies the start folder.
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Any result other than OK skips the entire export and falls through to Exit Sub, so
            ' no settings are read and no document is created.
            If .ShowDialog = DialogResult.OK Then
                einstellungen = New cls_PropertyBag(Of String, String)()
                ' settings.dat is looked up in the application's base directory next to the
                ' executable, not in the folder chosen in the dialog.
                einstellungsfile = AppDomain.CurrentDomain.BaseDirectory
                einstellungsfile = einstellungsfile + "settings.dat"
                ' When settings.dat does not exist, ErzeugeStandardEinstellungsFile is called with
                ' its path first, so the read below has a file to load. This check runs on every
                ' export.
                If Not System.IO.File.Exists(einstellungsfile) Then
                    FormEinstellungenDialog = New EinstellungenDialog()
                    FormEinstellungenDialog.ErzeugeStandardEinstellungsFile(einstellungsfile)
                End If
                ' Values are fetched by section and key. The company name comes from section Text,
                ' key FirmenName, and the logo path comes later from key FirmenLogo in the same
                ' section.
                einstellungen.ReadContentsFromFile(einstellungsfile)
                firmenname = einstellungen.GetValue("Text", "FirmenName")

                ' The document is created only after a target was chosen and the settings were
                ' loaded, so a cancelled dialog leaves nothing behind.
                pdfDoc = New PdfSharp.Pdf.PdfDocument()
                pdfDoc.Info.Title = "AXLE-LOAD 2.0"
                ' The company name also becomes the PDF author in the document properties, and it
                ' is drawn again in the bottom-left corner of the page.
                pdfDoc.Info.Author = einstellungen.GetValue("Text", "FirmenName")
                pdfDoc.Info.Subject = "Achslastberechnung"
                pdfDoc.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"


                pdfPage = pdfDoc.AddPage
                pdfPage.Size = PdfSharp.PageSize.A4
                pdfPage.Orientation = PdfSharp.PageOrientation.Landscape

                ' Width and Height are read only after Size and Orientation are set, so breite is
                ' the landscape width and hoehe the landscape height. Every position measured from
                ' the right or bottom edge below is computed from these two whole-point values.
                breite = pdfPage.Width
                hoehe = pdfPage.Height
                rahmenbreite = pdfPage.Width
                rahmenhoehe = pdfPage.Height

                ' 28.34645669291339 is points per centimetre (72 / 2.54); every "n * PDF_CM"
                ' below is n cm. The frame is 1 cm narrower and 2 cm lower than the page: 842 -
                ' 28.35 = 813.65 -> 814, 595 - 56.69 = 538.31 -> 538.
                rahmenbreite = rahmenbreite - PDF_CM
                rahmenhoehe = rahmenhoehe - 2 * PDF_CM

                ' The frame starts 0.5 cm from the left and 1.5 cm from the top. With a width of
                ' page minus 1 cm and a height of page minus 2 cm, it ends about 0.5 cm before the
                ' right and bottom page edges: 14.2 + 814 = 828.2 of 842 pt, and 42.5 + 538 =
                ' 580.5 of 595 pt.
                rahmenRechteck.Width = rahmenbreite
                rahmenRechteck.Height = rahmenhoehe

                ' The XGraphics is opened after the page size is final, and every draw call below
                ' targets this one page. System.Drawing pens, fonts and brushes are passed to it
                ' directly and accepted through PDFsharp's conversions from those types.
                pdfGraphx = PdfSharp.Drawing.XGraphics.FromPdfPage(pdfPage)

                pdfPen = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(255, 0, 0))

                ' Frame einzeichnen
                pdfGraphx.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Black), _
                                        0.5 * PDF_CM, _
                                        1.5 * PDF_CM, _
                                        rahmenRechteck.Width, _
                                        rahmenRechteck.Height)

                ' Unterste Zeile - Begrenzung zeichnen (horizontale Linien)
                pdfGraphx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black), _
                                        0.5 * PDF_CM, _
                                        hoehe - 1.8 * PDF_CM, _
                                        breite - 0.5 * PDF_CM, _
                                        hoehe - 1.8 * PDF_CM)

                ' Logo ------------------------------------------------------------------------
                bild = PrintGetPicture("PictureBox2")
                ' PictureBox2 holds the vehicle drawing. When it has no image, the drawing is
                ' skipped, but the VA, HA and dimension labels further down are still drawn at the
                ' same coordinates.
                If Not bild Is Nothing Then
                    ' 298 pt is about 10.5 cm. For bildY, 141.9 is rounded to 142 pt, about 5.0
                    ' cm.
                    bildX = 208 + 90
                    bildY = 80.9 + 61
                    ' 146 and 77 are millimetres; multiplying them by PDF_CM / 10 turns them into
                    ' points.
                    bildBreite = 146
                    bildHoehe = 77

                    ' Worked values: 146 * 2.835 = 413.9 -> 414 pt (14.6 cm) and 77 * 2.835 =
                    ' 218.3 -> 218 pt (7.7 cm). The drawing therefore covers about 10.5 to 25.1 cm
                    ' across and 5.0 to 12.7 cm down, which is the area where the dimension labels
                    ' are placed later.
                    bildBreite = CType(bildBreite * PDF_CM / 10, Integer)
                    bildHoehe = CType(bildHoehe * PDF_CM / 10, Integer)
                    ' DrawImage with a width and a height stretches the picture to exactly 414 x
                    ' 218 pt whatever its own pixel size, so a picture with a different aspect
                    ' ratio is distorted to fit.
                    pdfGraphx.DrawImage(bild, bildX, bildY, bildBreite, bildHoehe)
                End If
                ' Logo ***********************************************************************

                ' Firmenname ------------------------------------------------------------------
                firmenname = einstellungen.GetValue("Text", "FirmenName")
                ' The company name sits 1 cm above the page bottom, between the rule at hoehe -
                ' 1.8 cm and the frame's lower edge at about hoehe - 0.5 cm.
                pdfGraphx.DrawString(firmenname, _
                    New System.Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, _
                    hoehe - 1 * PDF_CM)

                ' Firmenlogo wenn vorhanden drucken
                ' -------------------------------------------------------------------------------
                firmenname = ""
                ' firmenname is reused here to hold the logo path from key FirmenLogo. An empty
                ' value, or a path that does not exist, skips the logo entirely.
                firmenname = einstellungen.GetValue("Text", "FirmenLogo")
                If firmenname <> String.Empty Then
                    If System.IO.File.Exists(firmenname) Then
                        ' A file that exists but cannot be loaded as an image raises an error
                        ' here, which jumps to err_ and ends the export without saving.
                        bild = New Bitmap(firmenname)
                        If Not bild Is Nothing Then

                            ' The bitmap's pixel width and height are compared directly with the
                            ' point limits below, so one pixel counts as one point.
                            logoBreite = bild.Width
                            logoHoehe = bild.Height

                            neueBreite = logoBreite
                            ' neueBreite and neueHoehe start as the original size, so they hold
                            ' valid values even on the unscaled path.
                            neueHoehe = logoHoehe

                            ' The limits are 5 cm wide by 3 cm high, 141.7 x 85.0 pt. A logo
                            ' inside both limits is drawn at its own size. Its right edge sits 0.7
                            ' cm from the page edge, 0.2 cm inside the frame, and its top sits 1.7
                            ' cm down, 0.2 cm below the frame top.
                            If logoBreite <= 5 * PDF_CM And logoHoehe <= 3 * PDF_CM Then ' A/5
                                pdfGraphx.DrawImage(bild, _
                                    breite - logoBreite - 0.7 * PDF_CM, _
                                    1.7 * PDF_CM, _
                                    logoBreite, _
                                    logoHoehe)
                            Else
                                ' A logo that is too wide is scaled to 5 cm width, with the same
                                ' factor applied to its height. For 400 x 300 px the factor is 400
                                ' / 141.7 = 2.82, giving 141.7 -> 142 wide and 300 / 2.82 = 106.3
                                ' -> 106 high. The double division equals multiplying by 141.7 /
                                ' width.
                                If logoBreite > 5 * PDF_CM Then
                                    neueBreite = logoBreite / (logoBreite / (5 * PDF_CM))
                                    neueHoehe = logoHoehe / (logoBreite / (5 * PDF_CM))
                                    logoBreite = neueBreite
                                    logoHoehe = neueHoehe
                                    ' If the width-scaled height still exceeds 3 cm, both sides
                                    ' are scaled again, this time by height. Continuing the
                                    ' example, 106 / 85.0 = 1.25 gives 85 high and 142 / 1.25 =
                                    ' 113.9 -> 114 wide, so the logo ends up 114 x 85 pt.
                                    If neueHoehe > 3 * PDF_CM Then
                                        ' rahmenhoehe and rahmenbreite are reused as scratch
                                        ' values. The frame was already drawn from rahmenRechteck, so
                                        ' its size is not affected.
                                        rahmenhoehe = neueHoehe / (neueHoehe / (3 * PDF_CM))
                                        ' Each assignment to an Integer rounds the Double quotient
                                        ' to the nearest whole point, with exact halves going to
                                        ' the even number.
                                        rahmenbreite = neueBreite / (neueHoehe / (3 * PDF_CM))
                                        logoBreite = rahmenbreite
                                        logoHoehe = rahmenhoehe
                                    End If
                                    ' This scaled path uses the same anchor as the unscaled one,
                                    ' so the logo's right edge stays 0.7 cm from the page edge
                                    ' whatever its final width.
                                    pdfGraphx.DrawImage(bild, _
                                        breite - logoBreite - 0.7 * PDF_CM, _
                                        1.7 * PDF_CM, _
                                    logoBreite, _
                                    logoHoehe)
                                Else
                                    ' This branch is reached only when the width fits but the
                                    ' height does not. The logo is scaled to 3 cm height: for 100
                                    ' x 200 px the factor is 200 / 85.0 = 2.35, giving 100 / 2.35
                                    ' = 42.5 -> 43 wide and 85 high.
                                    If logoHoehe > 3 * PDF_CM Then
                                        neueBreite = logoBreite / (logoHoehe / (3 * PDF_CM))
                                        neueHoehe = logoHoehe / (logoHoehe / (3 * PDF_CM))
                                        logoBreite = neueBreite
                                        logoHoehe = neueHoehe

                                        If neueBreite > 5 * PDF_CM Then
                                            rahmenhoehe = neueHoehe / (neueHoehe / (5 * PDF_CM))
                                            rahmenbreite = neueBreite / (neueHoehe / (5 * PDF_CM))
                                            logoBreite = rahmenbreite
                                            logoHoehe = rahmenhoehe
                                        End If
                                        ' The height-scaled logo keeps the same right-anchored
                                        ' position as the other two paths.
                                        pdfGraphx.DrawImage(bild, _
                                        breite - logoBreite - 0.7 * PDF_CM, _
                                        1.7 * PDF_CM, _
                                        logoBreite, _
                                        logoHoehe)
                                    End If
                                End If
                            End If
                            ' Dispose releases the bitmap loaded from the logo file, together with
                            ' its hold on that file. It runs only after whichever DrawImage call
                            ' applied has used the bitmap.
                            bild.Dispose()
                        End If
                    End If
                End If

                ' letzte Zeile im PDF ----------------------------------------------------------------------
                s = Date.Now & "   " & GetFileNameWithoutPath(fileDialog.FileName)
                ' The footer gives the current date and time in Date's default string form,
                ' followed by the chosen file's name. It sits 0.2 cm above the page bottom, below
                ' the frame.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 7), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    0.5 * PDF_CM, hoehe - 0.2 * PDF_CM)

                ' --------------------------------------------------------
                s = "AXLE-LOAD 2.0"
                ' The program title is measured first so that it can be right-aligned. x = breite
                ' - width - 0.5 cm makes the text end 0.5 cm from the right page edge, in line
                ' with the frame.
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 7))
                ' CSng narrows the measured XSize width, which is a Double, before it is stored.
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 7), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    breite - textBreite - 0.5 * PDF_CM, hoehe - 0.2 * PDF_CM)
                ' Letzte Zeile im PDF *********************************************************************


                ' Beschreibung im PDF ***************************************************************************************
                s = "Achslastberechnung  " & PrintGetLabel("Label1")
                ' The heading joins a fixed word with the text of Label1. It sits at 2.2 cm, just
                ' inside the frame, which starts at 1.5 cm.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 2.2 * PDF_CM)
                ' Kunde **************************************************************************************************
                s = PrintGetTextBox("TextKunde")
                ' The customer and vehicle lines follow in 0.5 cm steps, at 2.7 and 3.2 cm down,
                ' as 10 pt text. They are printed even when their text boxes are empty.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 10), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 2.7 * PDF_CM)

                ' Fahrzeug ------------------------------------------------------------------------------------------
                s = PrintGetTextBox("TextFzg")
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 10), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 3.2 * PDF_CM)

                ' zuläss. Achslasten eintragen,falls vorhanden -----------------------------------------------
                Dim zulVA, zulHA, zulGG As String
                ' The three permitted limits are taken as raw text-box contents without any check
                ' or conversion, so whatever the user typed is printed.
                zulVA = PrintGetTextBox("TextZulVA")
                zulHA = PrintGetTextBox("TextZulHA")
                zulGG = PrintGetTextBox("TextZulGG")
                ' An empty box is replaced by four underscores, so the printout shows a blank to
                ' fill in by hand instead of a bare kg unit.
                If zulVA = String.Empty Then
                    zulVA = "____"
                End If
                If zulHA = String.Empty Then
                    zulHA = "____"
                End If
                If zulGG = String.Empty Then
                    zulGG = "____"
                End If
                ' With VA 8000, HA empty and GG 18000, the line reads "Zul. Achslast VA: 8000 kg |
                ' Zul. Achslast HA: ____ kg | Zul. GG: 18000 kg", set in 8 pt at 3.7 cm.
                s = "Zul. Achslast VA: " & zulVA & " kg | Zul. Achslast HA: " & zulHA & " kg | Zul. GG: " & zulGG & " kg"
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 8), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 3.7 * PDF_CM)

                ' Aufbauart eintragen, falls vorhanden --------------------------------------------------------
                s = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                ' The body-type line always prints its prefix, so an empty text box still yields
                ' the bare label at 4.2 cm.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 10), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 4.2 * PDF_CM)

                ' Legende --------------------------------------------------------------------------------------
                s = "SV =" & vbTab & "Sattelvormaß"
                ' The legend of abbreviations occupies 10.8 to 11.7 cm down in 0.3 cm steps, with
                ' a tab between each code and its meaning. It starts at 1 cm across, left of the
                ' vehicle drawing, which begins at 10.5 cm.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 8), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 10.8 * PDF_CM)
                ' -------------------------------------------------------------
                s = "WB =" & vbTab & "Radstand"
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 8), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 11.1 * PDF_CM)
                ' -------------------------------------------------------------
                s = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 8), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 11.4 * PDF_CM)
                ' -------------------------------------------------------------
                s = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 8), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 11.7 * PDF_CM)

                ' Überschrift Gewichte ------------------------------------------------------------------------
                s = "Gewichte"
                ' The column headings sit on the 13.3 cm line. Their x values use the n * PDF_CM /
                ' 5 pattern, giving 4.6 cm for Gesamt, 12.8 cm for VA and 21.0 cm for HA, each
                ' just left of its column's right edge at 6.0, 13.8 and 22.1 cm.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, 13.3 * PDF_CM)
                ' -----------------------------------------------------------------------------
                s = "Gesamt"
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM + 18 * PDF_CM / 5, 13.3 * PDF_CM)
                ' -----------------------------------------------------------------------------
                s = "VA"
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM + 59 * PDF_CM / 5, 13.3 * PDF_CM)
                ' ------------------------------------------------------------------------------
                s = "HA"
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM + 100 * PDF_CM / 5, 13.3 * PDF_CM)
                ' ------------------------------------------------------------------------------

                pdfGraphx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2F), _
                    1 * PDF_CM, 13.4 * PDF_CM, _
                    breite - (2.5 * PDF_CM), 13.4 * PDF_CM)
                ' --------------------------
                ' ****************************************************

                s = PrintGetLabel("Label80")
                ' Row names come from labels on the form. Row y is 1 cm + n / 5 cm: 63.5 gives
                ' 13.7 cm, and 65.5, 67.5, 69.5, 71.5 and 73.5 give 14.1, 14.5, 14.9, 15.3 and
                ' 15.7 cm. Every column below reuses this 0.4 cm step.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, _
                    1 * PDF_CM + 63.5 * PDF_CM / 5)

                s = PrintGetLabel("Label85")
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, _
                    1 * PDF_CM + 65.5 * PDF_CM / 5)

                s = PrintGetLabel("Label90")
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, _
                    1 * PDF_CM + 67.5 * PDF_CM / 5)

                s = PrintGetLabel("Label95")
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, _
                    1 * PDF_CM + 69.5 * PDF_CM / 5)

                s = PrintGetLabel("Label100")
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, _
                    1 * PDF_CM + 71.5 * PDF_CM / 5)

                ' The last row at 15.7 cm sits just above the separator drawn at 1 + 74 / 5 = 15.8
                ' cm, and the totals row follows below that separator.
                s = PrintGetLabel("Label105")
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    1 * PDF_CM, _
                    1 * PDF_CM + 73.5 * PDF_CM / 5)
                ' *********************

                pdfGraphx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2F), _
                    1 * PDF_CM, 1 * PDF_CM + 74 * PDF_CM / 5, _
                    breite - (2.5 * PDF_CM), 1 * PDF_CM + 74 * PDF_CM / 5)

                ' ---------------------------------------------------------------
                ' Leere ----------------------------------------------------------------
                s = PrintGetLabel("Label115") & " kg"
                ' The Gesamt column is right-aligned at 170.08 pt, which is 6.0 cm. Each value,
                ' with its kg suffix, is measured and drawn at 170.08 - width. A 30 pt wide string
                ' therefore starts at 140.08 pt, and all figures end on the same edge.
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    170.07874015748033 - textBreite, 1 * PDF_CM + 63.5 * PDF_CM / 5)
                ' leer *************************************************************************

                ' ---------------------------------------------------------------
                ' Wheels  --------------------------------------------------------------
                s = PrintGetLabel("Label113") & " kg"
                ' The same right-aligned pattern continues one row further down per value. The
                ' width must be measured with the same 9 pt font used to draw, or the right edges
                ' would no longer line up.
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    170.07874015748033 - textBreite, 1 * PDF_CM + 65.5 * PDF_CM / 5)
                ' Wheels *****************************************************

                ' Bodyshell -------------------------------------------------------------
                s = PrintGetLabel("Label111") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    170.07874015748033 - textBreite, 1 * PDF_CM + 67.5 * PDF_CM / 5)

                ' Bodyshell *************************************************************

                ' Aufliegend ------------------------------------------------------------
                s = PrintGetLabel("Label109") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    170.07874015748033 - textBreite, 1 * PDF_CM + 69.5 * PDF_CM / 5)
                ' Gesamt --------------------------------------------------------------
                s = PrintGetLabel("Label77") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    170.07874015748033 - textBreite, 1 * PDF_CM + 71.5 * PDF_CM / 5)

                ' Rahmen Pritsche -----------------------------------------------------------------
                s = PrintGetLabel("Label73") & " kg"
                ' The Gesamt column holds six rows, from Label115 at 13.7 cm to Label73 at 15.7
                ' cm. The VA and HA columns repeat the same six row positions.
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    170.07874015748033 - textBreite, 1 * PDF_CM + 73.5 * PDF_CM / 5)

                ' TotalAxleLoadCheck ------------------------------------
                labeltemp = PrintGetLabelSelf("LabelGG")
                ' The overload state is taken from the form, not computed here: a red ForeColor on
                ' LabelGG selects the red branch. Both branches print the total in bold on the
                ' 16.2 cm totals row (1 + 76 / 5), right-aligned at 6.0 cm.
                If labeltemp.ForeColor <> Color.Red Then
                    s = labeltemp.Text & " kg"
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                        170.07874015748033 - textBreite, 1 * PDF_CM + 76 * PDF_CM / 5)

                    ' *******************************************
                    s = PrintGetLabel("Label64")
                    ' The note under the total is split in two. Label64 ends at 155.91 pt (5.5 cm)
                    ' and Label65 starts at 158.74 pt (5.6 cm), both on the 16.6 cm row, leaving a
                    ' 0.1 cm gap between them.
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                        155.90551181102364 - textBreite, 1 * PDF_CM + 78 * PDF_CM / 5)

                    ' Label65 is left-aligned at a fixed x, so its width is not needed for
                    ' placement.
                    s = PrintGetLabel("Label65")
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                        158.74015748031496, _
                        1 * PDF_CM + 78 * PDF_CM / 5)

                Else
                    ' The red branch repeats the black branch's positions with a red brush and
                    ' adds the warning picture, so any layout change has to be made in both
                    ' branches.
                    s = labeltemp.Text & " kg"
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                        170.07874015748033 - textBreite, 1 * PDF_CM + 76 * PDF_CM / 5)

                    ' The warning picture from PictureBox3 is drawn at its own size, with its top
                    ' at 15.9 cm (1 + 74.5 / 5), left of the total. If PictureBox3 is empty, only
                    ' the red text appears.
                    bild = PrintGetPicture("PictureBox3")
                    If Not bild Is Nothing Then
                        ' textBreite still holds the width of the bold total here. It must be used before
                        ' Label64 is measured. 153.07 pt is 5.4 cm: the picture's left edge sits
                        ' 0.6 cm left of the total's left edge (6.0 cm - textBreite).
                        bildX = CType(153.0708661417323 - textBreite, Integer)
                        ' DrawImage with only a position uses the image's own size, so the
                        ' picture's right edge depends on that size and not on the total.
                        pdfGraphx.DrawImage(bild, bildX, 1 * PDF_CM + 74.5 * PDF_CM / 5)
                    End If

                    s = PrintGetLabel("Label64")
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                        155.90551181102364 - textBreite, 1 * PDF_CM + 78 * PDF_CM / 5)

                    s = PrintGetLabel("Label65")
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                        158.74015748031496, _
                        1 * PDF_CM + 78 * PDF_CM / 5)
                End If

                ' The utilisation percentage is printed left-aligned at 175.75 pt (6.2 cm) on the
                ' totals row, just right of the total's 6.0 cm edge. It is built as the Label119
                ' value, a percent sign and the Label117 text.
                s = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    175.74803149606302, 1 * PDF_CM + 76 * PDF_CM / 5)


                ' Two extra text columns start at 175.75 pt (6.2 cm) and 255.12 pt (9.0 cm). They
                ' run from the second row (14.1 cm) to the last (15.7 cm), and the 13.7 cm row has
                ' no entries here.
                s = PrintGetLabel("Label127")
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    175.74803149606302, 1 * PDF_CM + 65.5 * PDF_CM / 5)
                ' -----------------------------------------------------------
                s = PrintGetLabel("Label132")
                ' Label132 pairs with Label127 on the 14.1 cm row. The same pairing continues as
                ' 126/131, 125/130, 124/129 and 118/128 on the following rows.
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    255.1181102362205, 1 * PDF_CM + 65.5 * PDF_CM / 5)
                ' ------------------------------------------------
                s = PrintGetLabel("Label126")
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    175.74803149606302, 1 * PDF_CM + 67.5 * PDF_CM / 5)
                ' ---------------------------------------------------------------------
                s = PrintGetLabel("Label131")
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    255.1181102362205, 1 * PDF_CM + 67.5 * PDF_CM / 5)
                ' ----------------------------------------------------------
                s = PrintGetLabel("Label125")
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    175.74803149606302, 1 * PDF_CM + 69.5 * PDF_CM / 5)
                ' ----------------------------------------------------
                s = PrintGetLabel("Label130")
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    255.1181102362205, 1 * PDF_CM + 69.5 * PDF_CM / 5)
                ' ------------------------------------------------------------
                s = PrintGetLabel("Label124")
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    175.74803149606302, 1 * PDF_CM + 71.5 * PDF_CM / 5)
                ' ------------------------------------------------------------------
                s = PrintGetLabel("Label129")
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    255.1181102362205, 1 * PDF_CM + 71.5 * PDF_CM / 5)

                ' ------------------------------------------------------------------------------
                ' TotalAxleLoadCheck
                s = PrintGetLabel("Label118")
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    175.74803149606302, 1 * PDF_CM + 73.5 * PDF_CM / 5)
                ' -----------------------------------------------------------
                s = PrintGetLabel("Label128")
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    255.1181102362205, 1 * PDF_CM + 73.5 * PDF_CM / 5)


                ' Spalten VA ---------------------------------------------------------------------
                s = PrintGetLabel("Label78") & " kg"
                ' The VA column is right-aligned at 391.18 pt, which is 13.8 cm, and uses the same
                ' row positions as the Gesamt column.
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    391.18110236220474 - textBreite, 1 * PDF_CM + 63.5 * PDF_CM / 5)
                '  leere --------------------------------------------------------------------
                s = PrintGetLabel("Label83") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    391.18110236220474 - textBreite, 1 * PDF_CM + 65.5 * PDF_CM / 5)
                ' Wheels  -------------------------------------------------------------
                s = PrintGetLabel("Label88") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    (391.18110236220474 - textBreite), 1 * PDF_CM + 67.5 * PDF_CM / 5)
                ' Bodyshell
                s = PrintGetLabel("Label93") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    391.18110236220474 - textBreite, 1 * PDF_CM + 69.5 * PDF_CM / 5)
                ' TotalAxleCheck
                s = PrintGetLabel("Label98") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    391.18110236220474 - textBreite, 1 * PDF_CM + 71.5 * PDF_CM / 5)
                ' Rahmenprit
                s = PrintGetLabel("Label103") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    391.18110236220474 - textBreite, 1 * PDF_CM + 73.5 * PDF_CM / 5)
                ' ---------------------------------------------------
                ' Total ---------------------------------------------------
                s = "Total:"
                ' The totals-row caption is printed once at 1 cm. The three totals to its right
                ' each come from their own red or black branch.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                     1 * PDF_CM, 1 * PDF_CM + 76 * PDF_CM / 5)
                ' AxleLoadCheck
                labeltemp = PrintGetLabelSelf("LabelVA")
                ' The same red-ForeColor overload test as for LabelGG. The VA layout repeats the
                ' Gesamt one shifted: the note ends at 377.0 pt (13.3 cm), the text starts at
                ' 379.84 pt (13.4 cm), and the warning picture is at 13.2 cm - textBreite.
                If labeltemp.ForeColor <> Color.Red Then
                    ' ------------------------------------------------------------
                    s = labeltemp.Text & " kg"
                    ' The non-overloaded VA total is bold black on the 16.2 cm row, ending at the
                    ' 13.8 cm column edge.
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                        391.18110236220474 - textBreite, 1 * PDF_CM + 76 * PDF_CM / 5)
                    'Exceeded
                    s = PrintGetLabel("Label57")
                    ' Label57 plays the part Label64 has under the Gesamt total: it is
                    ' right-aligned on the 16.6 cm note row, directly before Label35.
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                        377.0078740157481 - textBreite, 1 * PDF_CM + 78 * PDF_CM / 5)

                    ' Label35's length decides the note layout. Under 20 characters, the text is
                    ' printed whole on the 16.6 cm row; otherwise it is treated as parts separated
                    ' by commas.
                    s = PrintGetLabel("Label35")
                    Dim t() As String
                    If s.Length < 20 Then
                        ' Short text keeps the black colour of the non-overloaded state.
                        pdfGraphx.DrawString(s, _
                            New System.Drawing.Font("Microsoft Sans Serif", 9), _
                            New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                            379.8425196850394, 1 * PDF_CM + 78 * PDF_CM / 5)
                    Else
                        ' t(0) stays on the note row at 13.4 cm, and t(1) goes one row lower, to
                        ' 17.0 cm (1 + 80 / 5), in red at 12.5 cm. Text with several commas shows
                        ' only its first two parts. Text of 20 or more characters with no comma
                        ' yields only t(0), so reading t(1) raises an error, which jumps to err_
                        ' before anything is saved.
                        t = s.Split(",")
                        pdfGraphx.DrawString(t(0), _
                            New System.Drawing.Font("Microsoft Sans Serif", 9), _
                            New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                            379.8425196850394, 1 * PDF_CM + 78 * PDF_CM / 5)
                        pdfGraphx.DrawString(t(1), _
                            New System.Drawing.Font("Microsoft Sans Serif", 9), _
                            New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                            354.33070866141736, _
                             1 * PDF_CM + 80 * PDF_CM / 5)

                        bild = PrintGetPicture("PictureBox3")
                        If Not bild Is Nothing Then
                            ' In this long-text case the warning picture is added at 340.16 pt
                            ' (12.0 cm) on the note row, even though the VA total itself is black.
                            pdfGraphx.DrawImage(bild, 340.15748031496065, 1 * PDF_CM + 78 * PDF_CM / 5)
                        End If
                    End If
                    ' ******************************************************
                Else
                    ' In the red VA branch the total is bold red at the same 13.8 cm edge, and the
                    ' notes below it are red as well.
                    s = labeltemp.Text & " kg"
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                        391.18110236220474 - textBreite, 1 * PDF_CM + 76 * PDF_CM / 5)
                    ' Das Bild
                    bild = PrintGetPicture("PictureBox3")
                    If Not bild Is Nothing Then
                        ' textBreite is the width of the bold total here, so this must stay before Label57
                        ' is measured.
                        bildX = CType(374.1732283464567 - textBreite, Integer)
                        pdfGraphx.DrawImage(bild, bildX, 1 * PDF_CM + 74.5 * PDF_CM / 5)
                    End If

                    ' textBreite may be overwritten with the note's width only after the picture
                    ' beside the total has been placed.
                    s = PrintGetLabel("Label57")
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                        377.0078740157481 - textBreite, 1 * PDF_CM + 78 * PDF_CM / 5)


                    s = PrintGetLabel("Label35")
                    Dim t() As String
                    ' Short text is printed whole in red. Long text keeps t(0) black and puts t(1)
                    ' in red one row lower, here at 13.4 cm rather than the 12.5 cm used in the
                    ' black branch.
                    If s.Length < 20 Then
                        pdfGraphx.DrawString(s, _
                            New System.Drawing.Font("Microsoft Sans Serif", 9), _
                            New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                            379.8425196850394, 1 * PDF_CM + 78 * PDF_CM / 5)
                    Else
                        ' This uses the same comma split as the black branch, so a long text
                        ' without a comma raises the same error into err_.
                        t = s.Split(",")
                        pdfGraphx.DrawString(t(0), _
                            New System.Drawing.Font("Microsoft Sans Serif", 9), _
                            New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                            379.8425196850394, 1 * PDF_CM + 78 * PDF_CM / 5)
                        ' Kommastelle
                        pdfGraphx.DrawString(t(1), _
                            New System.Drawing.Font("Microsoft Sans Serif", 9), _
                            New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                            379.8425196850394, _
                            1 * PDF_CM + 80 * PDF_CM / 5)
                        ' Das Bild
                        bild = PrintGetPicture("PictureBox3")
                        ' This picture at 12.0 cm on the note row is drawn in addition to the one
                        ' already placed beside the red total.
                        If Not bild Is Nothing Then
                            pdfGraphx.DrawImage(bild, 340.15748031496065, 1 * PDF_CM + 78 * PDF_CM / 5)
                        End If
                    End If


                End If
                ' Ausnutzung VA in Prozent
                s = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                ' The VA utilisation is printed at 396.85 pt (14.0 cm) on the totals row, just
                ' right of the 13.8 cm column edge. It is built as LabelProzVA, a percent sign and
                ' Label69.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    396.85039370078744, 1 * PDF_CM + 76 * PDF_CM / 5)

                ' Spalten HA ---------------------------------------------------------------------------------
                s = PrintGetLabel("Label74") & " kg"
                ' The HA column mirrors the VA column, with its right edge at 626.46 pt, which is
                ' 22.1 cm.
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    626.4566929133858 - textBreite, 1 * PDF_CM + 63.5 * PDF_CM / 5)
                '  leere --------------------------------------------------------------------
                s = PrintGetLabel("Label81") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    626.4566929133858 - textBreite, 1 * PDF_CM + 65.5 * PDF_CM / 5)
                ' Wheels  -------------------------------------------------------------
                s = PrintGetLabel("Label86") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    (626.4566929133858 - textBreite), 1 * PDF_CM + 67.5 * PDF_CM / 5)
                ' Bodyshell
                s = PrintGetLabel("Label91") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    626.4566929133858 - textBreite, 1 * PDF_CM + 69.5 * PDF_CM / 5)
                ' TotalAxleCheck
                s = PrintGetLabel("Label96") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    626.4566929133858 - textBreite, 1 * PDF_CM + 71.5 * PDF_CM / 5)
                ' Rahmenprit
                s = PrintGetLabel("Label101") & " kg"
                strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                textBreite = CSng(strSize.Width)
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    626.4566929133858 - textBreite, 1 * PDF_CM + 73.5 * PDF_CM / 5)
                ' ------------------------------------------------------------
                ' AxleLoadCheck
                labeltemp = PrintGetLabelSelf("LabelHA")
                ' The same overload test for HA. The note ends at 612.28 pt (21.6 cm), the text
                ' starts at 615.12 pt (21.7 cm), and the warning picture is at 609.45 pt (21.5 cm)
                ' - textBreite.
                If labeltemp.ForeColor <> Color.Red Then
                    ' ------------------------------------------------------------
                    s = labeltemp.Text & " kg"
                    ' The non-overloaded HA total is bold black, ending at 22.1 cm. Unlike VA, the
                    ' HA note Label53 is printed whole, with no length check or comma split.
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                        626.4566929133858 - textBreite, 1 * PDF_CM + 76 * PDF_CM / 5)
                    'Exceeded
                    s = PrintGetLabel("Label58")
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                        612.2834645669292 - textBreite, 1 * PDF_CM + 78 * PDF_CM / 5)

                    s = PrintGetLabel("Label53")
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                        615.1181102362206, 1 * PDF_CM + 78 * PDF_CM / 5)
                    ' ******************************************************
                Else
                    ' The red HA branch uses the same positions with a red brush and adds the
                    ' warning picture. textBreite must still hold the total's width when the
                    ' picture x is computed.
                    s = labeltemp.Text & " kg"
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                        626.4566929133858 - textBreite, 1 * PDF_CM + 76 * PDF_CM / 5)
                    ' Das Bild
                    bild = PrintGetPicture("PictureBox3")
                    If Not bild Is Nothing Then
                        bildX = CType(609.4488188976378 - textBreite, Integer)
                        pdfGraphx.DrawImage(bild, bildX, 1 * PDF_CM + 74.5 * PDF_CM / 5)
                    End If

                    s = PrintGetLabel("Label58")
                    strSize = pdfGraphx.MeasureString(s, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    textBreite = CSng(strSize.Width)
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                        612.2834645669292 - textBreite, 1 * PDF_CM + 78 * PDF_CM / 5)

                    ' The red HA note is printed in one piece, just like its black counterpart.
                    s = PrintGetLabel("Label53")
                    pdfGraphx.DrawString(s, _
                        New System.Drawing.Font("Microsoft Sans Serif", 9), _
                        New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                        615.1181102362206, 1 * PDF_CM + 78 * PDF_CM / 5)
                End If

                ' The HA utilisation is printed at 632.13 pt (22.3 cm) on the totals row, built as
                ' LabelProzHA, a percent sign and Label68.
                s = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    632.1259842519686, 1 * PDF_CM + 76 * PDF_CM / 5)

                ' ###################################################################################################
                ' Beschriftungen Zeichnung 
                FormatTemp = New PdfSharp.Drawing.XStringFormat
                ' With centre alignment, the x passed to DrawString is the middle of the text, so
                ' these labels stay centred on their positions whatever their length.
                FormatTemp.Alignment = PdfSharp.Drawing.XStringAlignment.Center

                ' VA and HA are placed at 12.9 and 19.1 cm across and 11.2 cm down, inside the
                ' 10.5 to 25.1 cm by 5.0 to 12.7 cm area covered by the drawing.
                s = "VA"
                pdfGraphx.DrawString(s, _
                   New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                   New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                   12.9 * PDF_CM, 11.2 * PDF_CM, FormatTemp)
                ' HA ---------------------------
                s = "HA"
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    19.1 * PDF_CM, 11.2 * PDF_CM, FormatTemp)
                ' Laenge Fahrzeug ----------------------------------------
                s = PrintGetLabel("LabelZeichnungLaenge")
                ' The length label is left-aligned, starting at 18.2 cm across and 9.1 cm down, so
                ' it grows to the right rather than around a centre.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    18.2 * PDF_CM, 9.1 * PDF_CM)
                ' Scheibemittelpunkt--------------------
                s = PrintGetLabel("Label33")
                ' Label33 is centred at 17.7 cm across and 7.6 cm down, in regular 8 pt type,
                ' unlike the bold dimension labels.
                pdfGraphx.DrawString(s, _
                         New System.Drawing.Font("Microsoft Sans Serif", 8), _
                         New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                         17.7 * PDF_CM, 7.6 * PDF_CM, FormatTemp)
                ' Aufbau -----------------------------------------------------
                s = PrintGetLabel("Label61")
                ' Label61 is the only 7 pt label on the drawing. It is left-aligned at 13.6 cm
                ' across and 11.5 cm down.
                pdfGraphx.DrawString(s, _
                       New System.Drawing.Font("Microsoft Sans Serif", 7), _
                       New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                        13.6 * PDF_CM, 11.5 * PDF_CM)
                ' Schwerpunkt VA ----------------
                s = PrintGetLabel("LabelZeichnungX1")
                ' X1 and X2 share the 11.6 cm line, centred at 15.5 and 18.4 cm. The WB label sits
                ' 0.5 cm lower, centred at 16 cm.
                pdfGraphx.DrawString(s, _
                       New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                       New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                       15.5 * PDF_CM, 11.6 * PDF_CM, FormatTemp)
                ' Schwerpunkt HA --------------------------------------
                s = PrintGetLabel("LabelZeichnungX2")
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    18.4 * PDF_CM, 11.6 * PDF_CM, FormatTemp)
                ' Radstand VA - HA
                s = PrintGetLabel("LabelZeichnungWB")
                ' WB is the lowest label on the drawing, at 12.1 cm, still inside the drawing
                ' area, which ends at 12.7 cm.
                pdfGraphx.DrawString(s, _
                    New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                    New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                    16 * PDF_CM, 12.1 * PDF_CM, FormatTemp)
                ' ######################################################################################

                If Not fileDialog.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                    ' EndsWith ignores case here, so a name ending in ".PDF" is kept as it is.
                    fileDialog.FileName = fileDialog.FileName & ".pdf"
                End If
                ' Only an existing file is checked. While FileInUse reports it busy, the user is
                ' asked to close it. Retry tests again, so the loop ends only when the file is
                ' free or the user cancels.
                If System.IO.File.Exists(fileDialog.FileName) Then
                    While FileInUse(fileDialog.FileName)
                        ' Chr(13) breaks the message into lines, so the file path stands on a line
                        ' of its own.
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & Chr(13) & fileDialog.FileName & Chr(13) & _
                                           Chr(13) & " und anschliessend auf ""Wiederholen"" drücken" _
                                           , "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then
                            ' Cancel ends the export without saving.
                            Exit Sub
                        End If
                    End While
                End If

                ' Save writes the whole document to the chosen path, replacing any existing file
                ' of that name. A failure here is reported through err_.
                pdfDoc.Save(fileDialog.FileName)

                ' Yes passes the saved path to Process.Start, which opens it with the application
                ' registered for PDF files; No simply ends the method.
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    Process.Start(fileDialog.FileName)
                End If
            End If
        End With
        ' Exit Sub keeps the normal path from running into the err_ handler below.
        Exit Sub
err_:
        ' Any runtime error in the method ends up here. The message includes the error
        ' description.
        MessageBox.Show("Create PDF operation failed..." & Chr(13) & Chr(13) & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Error)

    End Sub

End Class
