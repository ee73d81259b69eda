' Builds a one-page PDF report of an axle-load calculation from the values shown on this form and
' saves it where the user chooses. The save dialog runs first, because the chosen name is printed
' in the footer and is later used for saving. The settings file then supplies the company name and
' an optional logo path. All drawing goes through one XGraphics object: frame and header,
' permitted loads, legend, a weight table with Gesamt, VA and rear-axle columns, and the dimension
' labels, each placed at millimetre positions converted to points. Form labels shown in red come
' out red, with a warning picture, and the finished document is saved only after checking that an
' existing target file is not still open.
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Diagnostics
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Security
Imports System.Activator
Imports System.Runtime.Remoting

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the one-page landscape A4 report from the values currently shown on the form and
    ''' saves it where the user chooses. Any runtime error anywhere in the method jumps to PDFError,
    ''' which shows the error description. If that happens before the save step, no file is written.
    ''' </summary>
    Private Sub PDF3AUnterfalt()

        'Bei Fehler dieser Sprungmarke nachgehen
        On Error GoTo PDFError
        'Speicherdialog öffnen und Benutzer fragen wohin die Daten gespeichert werden sollen
        '##########################  SPEICHERDIALOG  ################################################
        Dim FileDialog As New SaveFileDialog

        ' The dialog is set up and shown before anything is drawn. Its file name is needed twice,
        ' for the footer text and for the save at the end. If the user does not confirm, the whole
        ' With block is skipped and no document work is done at all.
        With FileDialog
            'wenn gerade kein Kunde gespeichert ist das Programme Verzeichnis öffnen
            'sonst das Kundenverzeichnis
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' Path.GetDirectoryName drops the last segment, so a tab name holding a full file
                ' path yields that file's folder. A tab name with no folder part yields an empty
                ' string, and the dialog then opens in its own default location.
                .InitialDirectory = Path.GetDirectoryName(RegisterKarte.SelectedTab.Name) 'wenn ein Kunde gespeichert ist, wird das automatisch der richtige Pfad sein
            Else
                ' This branch is taken only when the selected tab's name is empty.
                .InitialDirectory = "C:\"
            End If
            ' The filter shows only PDF files. DefaultExt normally supplies the extension, and the
            ' save step further down appends ".pdf" if the confirmed name still lacks it.
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The proposed name is derived from the same tab name that chose the starting folder,
            ' so folder and proposed name refer to the same tab.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Only OK starts the export. Any other result falls through to End With and then Exit
            ' Sub, so no file is touched and the error handler is not entered.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                '####################################################################################################################

                Dim PDFText As String = ""
                ' Position and size of the first picture, kept as whole numbers. Any Double
                ' assigned to them is rounded, because VB converts implicitly to Integer.
                Dim BildLinks As Integer
                Dim BildOben As Integer
                Dim BildBreite As Integer
                Dim BildHoehe As Integer
                ' One variable is reused for every picture on the page: the form picture, the logo
                ' file named in the settings, and the warning picture taken from PictureBox3. Each
                ' later use overwrites the previous reference.
                Dim PDFImage As Image = Nothing

                '############################################### NEU PDF ########################################################################
                Dim PDFDocument As New PdfDocument
                ' Key-value store that is filled from the settings file below. In this method it
                ' supplies only the company name and the logo path.
                Dim propKonfig As cls_PropertyBag(Of String, String)

                'Document Metadata
                PDFDocument.Info.Title = "AXLE-LOAD 2.0"

                propKonfig = New cls_PropertyBag(Of String, String)
                ' The settings file is located next to the application's base directory. The
                ' current working directory therefore has no effect on which file is read.
                Dim settingsFile As String = AppDomain.CurrentDomain.BaseDirectory
                settingsFile += "settings.dat"

                ' A missing settings file is created first, so the read below has a file to work
                ' with. If creating it raises an error, control jumps to PDFError and the export
                ' stops.
                If System.IO.File.Exists(settingsFile) = False Then
                    Dim eDlg As New EinstellungenDialog
                    ' The default file is written to exactly the path that is read next, so both
                    ' must keep using the same settingsFile value.
                    eDlg.ErzeugeStandardEinstellungsFile(settingsFile)
                End If

                ' Values are read here once. Both company name lookups and the logo lookup further
                ' down rely on this call having run first.
                propKonfig.ReadContentsFromFile(settingsFile)
                ' The company name is looked up with "Text" and "FirmenName". It is used as author
                ' metadata here and is fetched again later for the large heading.
                PDFText = propKonfig.GetValue("Text", "FirmenName")
                PDFDocument.Info.Author = propKonfig.GetValue("Text", "FirmenName")
                ' Only Title, Author, Subject and Keywords are set as document metadata. Subject
                ' and Keywords are fixed strings.
                PDFDocument.Info.Subject = "Achslastberechnung"
                PDFDocument.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"

                'Page Settings
                Dim PDFPage As PdfPage = PDFDocument.AddPage()
                ' The size is set before the orientation, so the landscape switch applies to A4.
                ' The Width and Height read below reflect both settings.
                PDFPage.Size = PageSize.A4
                PDFPage.Orientation = PageOrientation.Landscape

                ' Page and area sizes are whole points. The Double page dimensions assigned to
                ' them are rounded to Integer.
                Dim PageX As Integer '632
                Dim PageY As Integer '459
                Dim AreaX As Integer '575
                Dim AreaY As Integer '370
                ' Only Width and Height of this rectangle are used, to size the frame. Its X and Y
                ' stay zero.
                Dim PrintableArea As New Rectangle

                ' PageX and PageY are the full page size. Every element placed relative to the
                ' right or bottom edge is computed from them.
                PageX = PDFPage.Width
                PageY = PDFPage.Height
                AreaX = PDFPage.Width
                AreaY = PDFPage.Height

                ' Dividing millimetres by 0.3527777777777778 converts them to points, as the note
                ' below says. 10 mm is about 28.35 points and 20 mm about 56.69 points. For A4
                ' landscape, about 842 by 595 points, the area becomes roughly 814 by 538 points
                ' after rounding.
                AreaX = AreaX - (10 / 0.3527777777777778)
                AreaY = AreaY - (20 / 0.3527777777777778)

                ' The area keeps a 10 mm horizontal and 20 mm vertical reduction, which the frame
                ' below splits into margins.
                PrintableArea.Width = AreaX
                PrintableArea.Height = AreaY

                '0.3527777777777778 mm = 1 Punkt

                'Grafikobjekt erzeugen
                Dim PDFGrafik As XGraphics
                ' All following drawing goes onto this single page through this one object.
                ' Coordinates are points from the top-left corner, with y growing downwards, so
                ' "PageY - x" places something x above the bottom edge.
                PDFGrafik = XGraphics.FromPdfPage(PDFPage)

                Dim redPen As XPen
                redPen = New XPen(XColor.FromArgb(255, 0, 0))

                ' The frame starts 5 mm from the left and 15 mm from the top. Because the area is
                ' 10 mm narrower and 20 mm shorter than the page, this leaves 5 mm margins left,
                ' right and bottom, and 15 mm at the top. GDI+ pens, fonts and brushes are passed
                ' throughout where PdfSharp draws, relying on PdfSharp's conversions from those
                ' types.
                PDFGrafik.DrawRectangle(New System.Drawing.Pen(Color.Black), (5 / 0.3527777777777778), (15 / 0.3527777777777778), PrintableArea.Width, PrintableArea.Height)

                'Trennlinien zwischen den Bereichen ziehen
                'die erste Linie runterziehen
                PDFGrafik.DrawLine(New System.Drawing.Pen(Color.Black), (5 / 0.3527777777777778), PageY - (18 / 0.3527777777777778), PageX - (5 / 0.3527777777777778), PageY - (18 / 0.3527777777777778))

                '########################################################################################################

                '######################## WENN LOGO AUF DIESER SEITE ######################################################

                'zuerst das Logo aus dem Designer holen
                PDFImage = PrintGetPicture("PictureBox2")

                ' When no picture is returned, the spot simply stays empty and the export
                ' continues.
                If Not PDFImage Is Nothing Then

                    'links oben zeichnen
                    BildLinks = 298
                    ' Left and top are used as raw point values, while width and height are
                    ' multiplied by mmInPoint below. Only the size goes through that factor, not
                    ' the position.
                    BildOben = 142
                    BildBreite = 146
                    BildHoehe = 77

                    ' The products are stored in Integer variables, so the drawn size is rounded
                    ' to whole points.
                    BildBreite = BildBreite * mmInPoint
                    BildHoehe = BildHoehe * mmInPoint

                    ' The picture is stretched to exactly this width and height, whatever its own
                    ' aspect ratio.
                    PDFGrafik.DrawImage(PDFImage, BildLinks, BildOben, BildBreite, BildHoehe)

                End If

                '########################################################################################################

                '############################################ Firmenname linksoben zeichnen ##############################
                PDFText = propKonfig.GetValue("Text", "FirmenName")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), PageY - (10 / 0.3527777777777778))
                '########################################################################################################

                '########################################################### FIRMENLOGO  ################################
                PDFText = ""
                ' PDFText is reused to hold the logo file path from the settings.
                PDFText = propKonfig.GetValue("Text", "FirmenLogo")

                ' An empty setting and a path to a file that does not exist both skip the logo
                ' without any message. A file that exists but cannot be loaded as an image makes
                ' New Bitmap raise an error. That error jumps to PDFError, and the export ends
                ' without saving.
                If PDFText <> String.Empty Then
                    If System.IO.File.Exists(PDFText) = True Then

                        ' The bitmap is loaded from the file on disk. It is disposed again after
                        ' drawing, which also releases its hold on that file.
                        PDFImage = New Bitmap(PDFText)

                        ' After a successful New Bitmap this test always passes; failure would
                        ' already have gone to PDFError.
                        If Not PDFImage Is Nothing Then

                            Dim PWidth As Integer
                            Dim PHeight As Integer
                            Dim pibwidth As Integer
                            Dim pibheight As Integer

                            ' Width and Height are pixel counts. They are used directly as point
                            ' sizes, so one pixel becomes one point before any scaling.
                            PWidth = PDFImage.Width
                            PHeight = PDFImage.Height

                            pibwidth = PWidth
                            pibheight = PHeight

                            ' The logo box is 50 by 30 mm, about 141.7 by 85.0 points. A logo that
                            ' fits both limits is drawn at its own size. Its right edge sits 7 mm
                            ' inside the page's right edge, and its top sits 17 mm from the top,
                            ' just inside the frame's upper edge at 15 mm.
                            If PWidth <= (50 / 0.3527777777777778) And PHeight <= (30 / 0.3527777777777778) Then
                                PDFGrafik.DrawImage(PDFImage, PageX - PWidth - (7 / 0.3527777777777778), (17 / 0.3527777777777778), PWidth, PHeight)
                            Else


                                ' The width is too large, so both sides are divided by the same
                                ' factor, PWidth / 141.7, which keeps the aspect ratio. Example:
                                ' 300 by 100 pixels gives a factor of about 2.117, so 142 by 47
                                ' points after rounding, which fits the box.
                                If PWidth > (50 / 0.3527777777777778) Then
                                    pibwidth = PWidth / (PWidth / (50 / 0.3527777777777778))
                                    pibheight = PHeight / (PWidth / (50 / 0.3527777777777778))
                                    PWidth = pibwidth
                                    PHeight = pibheight

                                    ' If the height is still above 30 mm after the width scaling,
                                    ' both sides are scaled again by height / 85.0. Example: 300
                                    ' by 400 first becomes 142 by 189, then the factor of about
                                    ' 2.22 gives 64 by 85.
                                    If pibheight > (30 / 0.3527777777777778) Then
                                        Dim internalWidth As Integer
                                        Dim internalHeight As Integer
                                        internalHeight = pibheight / (pibheight / (30 / 0.3527777777777778))
                                        internalWidth = pibwidth / (pibheight / (30 / 0.3527777777777778))
                                        PWidth = internalWidth
                                        PHeight = internalHeight
                                    End If

                                    ' The anchor is the same as in the unscaled case. x = PageX −
                                    ' width − 7 mm keeps the right edge fixed whatever width
                                    ' results.
                                    PDFGrafik.DrawImage(PDFImage, PageX - PWidth - (7 / 0.3527777777777778), (17 / 0.3527777777777778), PWidth, PHeight)

                                ElseIf PHeight > (30 / 0.3527777777777778) Then

                                    ' This branch is reached only when the width fits but the
                                    ' height does not. Both sides are divided by PHeight / 85.0.
                                    ' Example: 100 by 200 pixels uses a factor of about 2.35,
                                    ' giving 43 by 85 points.
                                    pibwidth = PWidth / (PHeight / (30 / 0.3527777777777778))
                                    pibheight = PHeight / (PHeight / (30 / 0.3527777777777778))
                                    PWidth = pibwidth
                                    PHeight = pibheight
                                    If pibwidth > (50 / 0.3527777777777778) Then
                                        Dim internalWidth As Integer
                                        Dim internalHeight As Integer
                                        internalHeight = pibheight / (pibheight / (50 / 0.3527777777777778))
                                        internalWidth = pibwidth / (pibheight / (50 / 0.3527777777777778))

                                        PWidth = internalWidth
                                        PHeight = internalHeight
                                    End If
                                    PDFGrafik.DrawImage(PDFImage, PageX - PWidth - (7 / 0.3527777777777778), (17 / 0.3527777777777778), PWidth, PHeight)
                                End If


                            End If
                            ' Only the bitmap loaded from the settings path is disposed here,
                            ' after it has been drawn. The pictures obtained from the form are not
                            ' disposed anywhere in this method.
                            PDFImage.Dispose()

                        End If
                    End If
                End If
                '####################################################################################################################

                '############################################### DATUM und author unten Links zeichnen #####################
                PDFText = DateTime.Now + "   " + GetFileNameWithoutPath(FileDialog.FileName)
                ' The footer holds the current date and time plus the chosen file name without its
                ' folder. It is 7-point text, 5 mm from the left and 2 mm above the bottom edge,
                ' so it sits below the frame's lower edge.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (5 / 0.3527777777777778), PageY - (2 / 0.3527777777777778))
                '########################################################################################################

                '############################################### Versionsnummer unten rechts zeichnen #####################
                PDFText = "AXLE-LOAD 2.0"
                ' The version text is measured before it is drawn so it can be right-aligned. x =
                ' PageX − width − 5 mm, so it always ends 5 mm from the right edge, mirroring the
                ' footer's 5 mm left inset.
                Dim ize As XSize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular))
                ' strw is declared as String. The measured width is stored as text and converted
                ' back to a number wherever it is subtracted. The same variable is reused for
                ' every right-aligned value further down, so each use must follow its own
                ' measurement.
                Dim strw As String = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PageX - strw - (5 / 0.3527777777777778), PageY - (2 / 0.3527777777777778))
                '########################################################################################################
                '###########################################Punkt 1 #####################################################################
                '######################################################## Achslastberechnung - Text   ##################################
                PDFText = "Achslastberechnung  " + PrintGetLabel("Label17") + " " + PrintGetLabel("Label1")
                ' The title row is built from a fixed word plus two label texts and sits at 22 mm.
                ' The customer line follows at 27 mm and the vehicle line at 32 mm, 5 mm apart.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (22 / 0.3527777777777778))
                '###################################################################################################################
                PDFText = PrintGetTextBox("TextKunde")


                ' The customer text is drawn exactly as entered. An empty box produces an empty
                ' line that keeps its space.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (27 / 0.3527777777777778))
                '######################################################  FAHRZEUGTEXT ###############################################
                PDFText = PrintGetTextBox("TextFzg")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (32 / 0.3527777777777778))
                '####################################################################################################################

                '##################################################### ZULÄSSIGE LASTEN ##############################################
                Dim ZulVA As String
                Dim ZulHA As String
                Dim ZulHA2 As String
                Dim ZulGG As String

                ' The permitted loads for the front axle, both rear axles and the total weight are
                ' taken as typed, without any numeric check.
                ZulVA = PrintGetTextBox("TextZulVA")
                ZulHA = PrintGetTextBox("TextZulHA")
                ZulHA2 = PrintGetTextBox("TextZulHA2")
                ZulGG = PrintGetTextBox("TextZulGG")

                ' An empty box is replaced by "____", so the sentence below always shows a slot
                ' that can be filled in by hand.
                If ZulVA = String.Empty Then ZulVA = "____"
                If ZulHA = String.Empty Then ZulHA = "____"
                If ZulHA2 = String.Empty Then ZulHA2 = "____"
                If ZulGG = String.Empty Then ZulGG = "____"

                ' All four values share one 8-point line at 37 mm, each followed by " kg".
                ' Example: "2000" for VA and the rest empty gives "Zul. Achslast VA: 2000 kg |
                ' Zul. Achslast 1. HA: ____ kg | …".
                PDFText = "Zul. Achslast VA: " + ZulVA + " kg | Zul. Achslast 1. HA: " + ZulHA + " kg | Zul. Achslast 2. HA: " + ZulHA2 + " kg | Zul. GG: " + ZulGG + " kg"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (37 / 0.3527777777777778))

                '######################################### AUFBAU UND LADEBORDWAND ANGABE ############################################
                PDFText = "Aufbau: " + PrintGetTextBox("TextAufbauArt")
                ' The body type at 42 mm and the tail-lift text at 47 mm continue the 5 mm spacing
                ' of the header lines.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (42 / 0.3527777777777778))

                PDFText = "Ladebordwand: " + PrintGetTextBox("TextSELLAVIO")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (47 / 0.3527777777777778))
                '################################### GRUNDDATEN - LADEBORDWAND ###############################################
                PDFText = "Z =" + vbTab + "Mitte VA bis Aufbaubeginn"
                ' This is the legend for the abbreviations used in the dimension labels. The
                ' entries are 8-point, spaced 3 mm apart from 96 mm down to 117 mm, with a tab
                ' between the abbreviation and its description.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (96 / 0.3527777777777778))

                PDFText = "AL =" + vbTab + "Aufbaulänge außen"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (99 / 0.3527777777777778))

                PDFText = "WB1 =" + vbTab + "Radstand von 1. - 2. Achse"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (102 / 0.3527777777777778))

                PDFText = "WB2 =" + vbTab + "Radstand von 2. - 3. Achse"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (105 / 0.3527777777777778))

                PDFText = "WBT =" + vbTab + "Theoretischer Radstand"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (108 / 0.3527777777777778))

                PDFText = "X1 =" + vbTab + "Schwerpunktsabstand von Mitte VA"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (111 / 0.3527777777777778))

                PDFText = "X2 =" + vbTab + "Schwerpunktsabstand vom theoretischen Radstand"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (114 / 0.3527777777777778))

                PDFText = "A =" + vbTab + "Schwerpunkt der Ladebordwand"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (117 / 0.3527777777777778))

                '#################################### GEWICHTE A,B,C,D,E,F,H,J #############################################
                PDFText = "Gewichte"
                ' The table header row is at 133 mm. Row captions start at 10 mm and the column
                ' headers at 46, 128 and 200 mm. A thin line at 134 mm separates the header from
                ' the six weight rows, and another at 158 mm closes them off.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (133 / 0.3527777777777778))

                PDFText = "Gesamt"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (46 / 0.3527777777777778), (133 / 0.3527777777777778))

                PDFText = "VA"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (128 / 0.3527777777777778), (133 / 0.3527777777777778))

                PDFText = "Hinterachsen gesamt"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (200 / 0.3527777777777778), (133 / 0.3527777777777778))

                'Trennlinien
                PDFGrafik.DrawLine(New System.Drawing.Pen(Color.Black, 0.2), (10 / 0.3527777777777778), (134 / 0.3527777777777778), PageX - (25 / 0.3527777777777778), (134 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label80")
                ' The six row captions sit at 137 to 157 mm in 4 mm steps. The value columns below
                ' reuse exactly these y positions, so any added row needs the same y in every
                ' column.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (137 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label85")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (141 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label90")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (145 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label95")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (149 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label100")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (153 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label105")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (157 / 0.3527777777777778))
                'Trennlinien
                PDFGrafik.DrawLine(New System.Drawing.Pen(Color.Black, 0.2), (10 / 0.3527777777777778), (158 / 0.3527777777777778), PageX - (25 / 0.3527777777777778), (158 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label115") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                ' In the Gesamt column each value gets " kg" and is right-aligned to 60 mm by
                ' subtracting its measured width. Example: if "1250 kg" measures 30 points, x =
                ' 170.08 − 30, about 140 points, so all values end at the same edge.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 0.3527777777777778) - strw, (137 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label113") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 0.3527777777777778) - strw, (141 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label111") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 0.3527777777777778) - strw, (145 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label109") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 0.3527777777777778) - strw, (149 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label77") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 0.3527777777777778) - strw, (153 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label73") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 0.3527777777777778) - strw, (157 / 0.3527777777777778))

                Dim LabelGG As Label

                ' PrintGetLabelSelf returns the label control itself instead of only its text.
                ' That lets its ForeColor be checked, so the total row at 162 mm repeats the red
                ' marking shown on the form.
                LabelGG = PrintGetLabelSelf("LabelGG")


                ' In the black case the total is bold at the 60 mm edge. Label64 is right-aligned
                ' to 55 mm and Label65 starts at 56 mm on the 166 mm line, so the two texts meet
                ' around a 1 mm gap.
                If LabelGG.ForeColor <> System.Drawing.Color.Red Then
                    ize = PDFGrafik.MeasureString(LabelGG.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(LabelGG.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 0.3527777777777778) - strw, (162 / 0.3527777777777778))

                    PDFText = PrintGetLabel("Label64")
                    ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (55 / 0.3527777777777778) - strw, (166 / 0.3527777777777778))

                    PDFText = PrintGetLabel("Label65")
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (56 / 0.3527777777777778), (166 / 0.3527777777777778))
                Else
                    ' In the red case the positions are the same as in the black case, but the
                    ' total and the 166 mm line are drawn red, and the warning picture is added.
                    ize = PDFGrafik.MeasureString(LabelGG.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(LabelGG.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (60 / 0.3527777777777778) - strw, (162 / 0.3527777777777778))
                    PDFImage = PrintGetPicture("PictureBox3")
                    If Not PDFImage Is Nothing Then
                        Dim xpicPos As Integer
                        ' The picture's x is 54 mm minus the total's width, which is 6 mm before
                        ' the total's start at 60 mm minus the same width. strw must still hold
                        ' the total's width at this point, so this has to stay before Label64 is
                        ' measured. The picture is drawn at its own size with its top at 159 mm.
                        xpicPos = (54 / 0.3527777777777778) - strw
                        PDFGrafik.DrawImage(PDFImage, xpicPos, (159 / 0.3527777777777778))
                    End If
                    PDFText = PrintGetLabel("Label64")
                    ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (55 / 0.3527777777777778) - strw, (166 / 0.3527777777777778))

                    PDFText = PrintGetLabel("Label65")
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (56 / 0.3527777777777778), (166 / 0.3527777777777778))

                End If

                ' The total's percentage is drawn at 62 mm, just right of the 60 mm column edge.
                ' The number from Label119 is followed by "% " and Label117.
                PDFText = PrintGetLabel("Label119") + "% " + PrintGetLabel("Label117")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 0.3527777777777778), (162 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label127")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                ' The middle block between Gesamt and VA uses two left-aligned columns, at 62 mm
                ' and 90 mm, on rows 141 to 157 mm. The widths measured into ize and strw are not
                ' used for these positions.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 0.3527777777777778), (141 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label132")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 0.3527777777777778), (141 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label126")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 0.3527777777777778), (145 / 0.3527777777777778))


                PDFText = PrintGetLabel("Label131")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 0.3527777777777778), (145 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label125")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 0.3527777777777778), (149 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label130")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 0.3527777777777778), (149 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label124")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 0.3527777777777778), (153 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label129")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 0.3527777777777778), (153 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label118")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 0.3527777777777778), (157 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label128")
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 0.3527777777777778), (157 / 0.3527777777777778))

                '##################################################################################################################
                PDFText = PrintGetLabel("Label78") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                ' The VA column works like Gesamt: each value is right-aligned to 138 mm and gets
                ' " kg".
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 0.3527777777777778) - strw, (137 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label83") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 0.3527777777777778) - strw, (141 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label88") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 0.3527777777777778) - strw, (145 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label93") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 0.3527777777777778) - strw, (149 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label98") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 0.3527777777777778) - strw, (153 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label103") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 0.3527777777777778) - strw, (157 / 0.3527777777777778))


                '#################################### Total VA HA GG  ##############################################################
                PDFText = "Total:"
                ' The "Total:" caption shares the 162 mm row with the three bold totals.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (10 / 0.3527777777777778), (162 / 0.3527777777777778))

                Dim LabelVA As Label
                ' The VA total follows the same red or black rule as the overall total. Its edge
                ' is at 138 mm, Label57 is right-aligned to 133 mm, and Label35 starts at 134 mm.
                LabelVA = PrintGetLabelSelf("LabelVA")

                If LabelVA.ForeColor <> System.Drawing.Color.Red Then
                    ize = PDFGrafik.MeasureString(LabelVA.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(LabelVA.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 0.3527777777777778) - strw, (162 / 0.3527777777777778))

                    PDFText = PrintGetLabel("Label57")
                    ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (133 / 0.3527777777777778) - strw, (166 / 0.3527777777777778))

                    PDFText = PrintGetLabel("Label35")
                    ' Label35 shorter than 20 characters fits on one line next to Label57. Longer
                    ' text is split at commas: the first part stays on the 166 mm line, and the
                    ' second part goes red onto the 170 mm line, with the warning picture at 120
                    ' mm. Anything after a second comma is not drawn. Long text with no comma
                    ' raises an error at tmpArrayDE(1), which jumps to PDFError, and nothing is
                    ' saved.
                    If PDFText.Length < 20 Then
                        PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (134 / 0.3527777777777778), (166 / 0.3527777777777778))
                    Else
                        Dim tmpArrayDE() As String
                        tmpArrayDE = PDFText.Split(",")
                        PDFGrafik.DrawString(tmpArrayDE(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (134 / 0.3527777777777778), (166 / 0.3527777777777778))
                        PDFGrafik.DrawString(tmpArrayDE(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (125 / 0.3527777777777778), (170 / 0.3527777777777778))
                        PDFImage = PrintGetPicture("PictureBox3")
                        If Not PDFImage Is Nothing Then
                            PDFGrafik.DrawImage(PDFImage, (120 / 0.3527777777777778), (166 / 0.3527777777777778))
                        End If
                    End If
                Else
                    ize = PDFGrafik.MeasureString(LabelVA.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(LabelVA.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (138 / 0.3527777777777778) - strw, (162 / 0.3527777777777778))

                    PDFImage = PrintGetPicture("PictureBox3")
                    If Not PDFImage Is Nothing Then
                        Dim xpicPos As Integer
                        ' As for the overall total, the warning picture starts 6 mm before the
                        ' total, at 132 mm instead of 138 mm, minus its width.
                        xpicPos = (132 / 0.3527777777777778) - strw
                        PDFGrafik.DrawImage(PDFImage, xpicPos, (159 / 0.3527777777777778))
                    End If

                    PDFText = PrintGetLabel("Label57")
                    ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (133 / 0.3527777777777778) - strw, (166 / 0.3527777777777778))

                    PDFText = PrintGetLabel("Label35")
                    If PDFText.Length < 20 Then
                        ' In the red case the short Label35 text is red. For long text the first
                        ' part stays black and only the second part is red.
                        PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (134 / 0.3527777777777778), (166 / 0.3527777777777778))
                    Else
                        Dim tmpArrayDE() As String
                        tmpArrayDE = PDFText.Split(",")
                        PDFGrafik.DrawString(tmpArrayDE(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (134 / 0.3527777777777778), (166 / 0.3527777777777778))
                        PDFGrafik.DrawString(tmpArrayDE(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (134 / 0.3527777777777778), (170 / 0.3527777777777778))
                        PDFImage = PrintGetPicture("PictureBox3")
                        If Not PDFImage Is Nothing Then
                            PDFGrafik.DrawImage(PDFImage, (120 / 0.3527777777777778), (166 / 0.3527777777777778))
                        End If
                    End If

                End If
                ' The VA percentage is drawn at 140 mm, just right of the VA column edge.
                PDFText = PrintGetLabel("LabelProzVA") + "% " + PrintGetLabel("Label69")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (140 / 0.3527777777777778), (162 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label74") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                ' The rear-axle column is right-aligned to 221 mm, with " kg" added as in the
                ' other two columns.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 0.3527777777777778) - strw, (137 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label81") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 0.3527777777777778) - strw, (141 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label86") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 0.3527777777777778) - strw, (145 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label91") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 0.3527777777777778) - strw, (149 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label96") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 0.3527777777777778) - strw, (153 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label101") + " kg"
                ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                strw = CSng(ize.Width())
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 0.3527777777777778) - strw, (157 / 0.3527777777777778))

                Dim LabelHA As Label
                ' The rear-axle total uses the same red or black scheme with its own edges. The
                ' total ends at 221 mm, Label58 is right-aligned to 216 mm, Label53 starts at 217
                ' mm, and the warning picture sits 6 mm before the total, at 215 mm minus its
                ' width.
                LabelHA = PrintGetLabelSelf("LabelHA")

                If LabelHA.ForeColor <> System.Drawing.Color.Red Then
                    ize = PDFGrafik.MeasureString(LabelHA.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(LabelHA.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 0.3527777777777778) - strw, (162 / 0.3527777777777778))

                    PDFText = PrintGetLabel("Label58")
                    ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (216 / 0.3527777777777778) - strw, (166 / 0.3527777777777778))

                    PDFText = PrintGetLabel("Label53")
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (217 / 0.3527777777777778), (166 / 0.3527777777777778))
                Else
                    ize = PDFGrafik.MeasureString(LabelHA.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(LabelHA.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (221 / 0.3527777777777778) - strw, (162 / 0.3527777777777778))

                    PDFImage = PrintGetPicture("PictureBox3")
                    If Not PDFImage Is Nothing Then
                        Dim xpicPos As Integer
                        xpicPos = (215 / 0.3527777777777778) - strw
                        PDFGrafik.DrawImage(PDFImage, xpicPos, (159 / 0.3527777777777778))
                    End If

                    PDFText = PrintGetLabel("Label58")
                    ize = PDFGrafik.MeasureString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    strw = CSng(ize.Width())
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (216 / 0.3527777777777778) - strw, (166 / 0.3527777777777778))

                    PDFText = PrintGetLabel("Label53")
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (217 / 0.3527777777777778), (166 / 0.3527777777777778))

                End If
                ' The rear-axle percentage is drawn at 223 mm, just right of the 221 mm edge.
                PDFText = PrintGetLabel("LabelProzHA") + "% " + PrintGetLabel("Label68")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (223 / 0.3527777777777778), (162 / 0.3527777777777778))


                '#############################################  FAHRZEUG ZEICHNUNG - Beschriftung  #######


                Dim Format1 As New PdfSharp.Drawing.XStringFormat
                ' Centre alignment puts the middle of each string on the given x, so axis names
                ' and most dimension labels are centred on their positions. Strings drawn without
                ' Format1, such as LabelZeichnungA, Label61 and LabelZeichnungX2, start at their x
                ' instead.
                Format1.Alignment = XStringAlignment.Center
                PDFText = "VA"
                ' The axle names sit on one row at 114.4 mm: VA at 128 mm, matching the VA column
                ' header, then HA1 at 188 mm and HA2 at 209 mm.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (128 / 0.3527777777777778), (114.4 / 0.3527777777777778), Format1)

                PDFText = "HA1"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (188 / 0.3527777777777778), (114.4 / 0.3527777777777778), Format1)

                PDFText = "HA2"
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (209 / 0.3527777777777778), (114.4 / 0.3527777777777778), Format1)

                PDFText = PrintGetLabel("LabelZeichnungZ")
                ' Z is centred at 132.5 mm and the body length at 189 mm, both on the 50 mm row
                ' near the top of this area.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (132.5 / 0.3527777777777778), (50 / 0.3527777777777778), Format1)

                PDFText = PrintGetLabel("LabelZeichnungLaenge")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (189 / 0.3527777777777778), (50 / 0.3527777777777778), Format1)


                PDFText = PrintGetLabel("LabelZeichnungA")
                ' Label A starts at 231 mm on the 87.2 mm row. Label33 follows at 77 mm and
                ' Label61 in 7-point at 97.4 mm.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (231 / 0.3527777777777778), (87.2 / 0.3527777777777778))

                PDFText = PrintGetLabel("Label33")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (190 / 0.3527777777777778), (77 / 0.3527777777777778), Format1)


                PDFText = PrintGetLabel("Label61")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138.5 / 0.3527777777777778), (97.4 / 0.3527777777777778))

                PDFText = PrintGetLabel("LabelZeichnungX1")
                ' X1 is centred at 160 mm and X2 starts at 192 mm, on almost the same height (87.5
                ' mm and 90 mm).
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (160 / 0.3527777777777778), (87.5 / 0.3527777777777778), Format1)

                PDFText = PrintGetLabel("LabelZeichnungX2")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (192 / 0.3527777777777778), (90 / 0.3527777777777778))

                PDFText = PrintGetLabel("LabelZeichnungWB")
                ' The wheelbases are placed on the 118.4 mm row and the theoretical wheelbase 4 mm
                ' lower, at 122.4 mm, centred between the axle names above.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (161 / 0.3527777777777778), (118.4 / 0.3527777777777778), Format1)

                PDFText = PrintGetLabel("LabelZeichnungWB2")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (198.6 / 0.3527777777777778), (118.4 / 0.3527777777777778), Format1)


                PDFText = PrintGetLabel("LabelZeichnungWBT")
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (165 / 0.3527777777777778), (122.4 / 0.3527777777777778), Format1)
                Dim LabelZeichnungUeberhang As Label
                LabelZeichnungUeberhang = PrintGetLabelSelf("LabelZeichnungUeberhang")
                ' The overhang label follows the same colour rule as the totals. In the red case
                ' the warning picture is drawn at 225 mm, 113 mm, above the text at 119 mm; in the
                ' black case only the text is drawn.
                If LabelZeichnungUeberhang.ForeColor <> System.Drawing.Color.Red Then
                    PDFText = LabelZeichnungUeberhang.Text
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (225 / 0.3527777777777778), (119 / 0.3527777777777778), Format1)
                Else
                    PDFText = LabelZeichnungUeberhang.Text
                    PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (225 / 0.3527777777777778), (119 / 0.3527777777777778), Format1)
                    PDFImage = PrintGetPicture("PictureBox3")
                    If Not PDFImage Is Nothing Then
                        PDFGrafik.DrawImage(PDFImage, (225 / 0.3527777777777778), (113 / 0.3527777777777778))
                    End If
                End If

                PDFText = PrintGetLabel("LabelProzUeberhang") + " % " + PrintGetLabel("Label63")
                ' The overhang percentage is centred at 225 mm on the 122.4 mm row, the same
                ' height as the theoretical wheelbase.
                PDFGrafik.DrawString(PDFText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (225 / 0.3527777777777778), (122.4 / 0.3527777777777778), Format1)

                '##########################  SPEICHERN  ################################################
                If FileDialog.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) = False Then
                    ' The check ignores case, so a name such as "Bericht.PDF" is kept as it is and
                    ' "Bericht" becomes "Bericht.pdf". Changing FileDialog.FileName also changes
                    ' the name used by the in-use check, the save and the viewer below.
                    FileDialog.FileName = FileDialog.FileName + ".pdf"
                End If

                ' Only an existing file is tested for being in use. A new file name goes straight
                ' to saving.
                If System.IO.File.Exists(FileDialog.FileName) Then
                    ' An existing file that is still open elsewhere cannot be overwritten, so the
                    ' user is asked to close it and retry. Cancel ends the export without saving.
                    While FileInUse(FileDialog.FileName) = True
                        ' Each Retry runs FileInUse again, so the loop ends as soon as the file
                        ' has been closed.
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & FileDialog.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If
                    End While
                End If
                ' The whole document is written at once, replacing any existing file. Any failure
                ' here, such as a folder that cannot be written, jumps to PDFError.
                PDFDocument.Save(FileDialog.FileName)

                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Process.Start with a file path opens it in the program associated with its
                    ' extension. An error here also reaches PDFError, so the failure message can
                    ' appear even though the file has already been saved.
                    System.Diagnostics.Process.Start(FileDialog.FileName)
                End If


            End If
        End With

        ' Exit Sub keeps every normal path, including the Cancel exits and the dialog being
        ' dismissed, from running into the error handler below.
        Exit Sub
' PDFError is reached only through On Error GoTo. After the message the method ends, and the PDF
' document built in memory is dropped.
PDFError:
        ' The message shows the Err description.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
End Class 'Achslast
