' Builds a one-page landscape A4 PDF report of an axle-load calculation with PdfSharp and saves it
' at the path the user picks in a save dialog. Control runs from the dialog to the settings file,
' which is created with defaults when missing and supplies the company name and logo path. Drawing
' follows in this order: the frame, the vehicle picture, the logo, the header text, a legend and a
' weight table, then an in-use check on the target file, Save, and an offer to open the file.
' Every value shown is fetched by control name through PrintGetLabel, PrintGetTextBox,
' PrintGetLabelSelf and PrintGetPicture, so renaming a form control changes or breaks the output.
' Positions are fixed page coordinates, and numeric columns are right-aligned by subtracting each
' string's measured width from the column's right edge.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing
Imports System
Imports System.Drawing.Text
Imports System.Math
Imports System.Data.OleDb
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class Achslast
    ''' <summary>
    ''' Nothing is written unless the user confirms the save dialog, and the whole export, including
    ''' error reporting, is handled inside this method, which returns nothing to its caller.
    ''' </summary>
    Private Sub PDF3ASattel()
        ' printRect only carries the frame's width and height; its X and Y stay at zero and the
        ' frame's offset is passed separately in the DrawRectangle call.
        Dim printRect As Rectangle
        ' Any runtime error in this method jumps to Fehler, including one from the settings file,
        ' a missing control, the logo file, Save or opening the viewer. The message there carries
        ' the error description and nothing after the failing statement runs, so a failure before
        ' vDoc.Save leaves no file.
        On Error GoTo Fehler
        ' The dialog's FileName is both the target path for Save and the source of the file name
        ' printed in the footer, so it must keep its value until the end.
        Dim saver As New SaveFileDialog
        Dim Zeile As String = ""

        ' breite and hoehe keep the full page size in whole points for anything anchored to the
        ' right or bottom edge, while printWidth and printheight end up as the frame's size after
        ' the margins are taken off.
        Dim breite As Integer, printWidth As Integer
        Dim hoehe As Integer, printheight As Integer

        ' picture is reused for three different images: the drawing from PictureBox2, the logo
        ' bitmap loaded from disk, and the warning image from PictureBox3.
        Dim picture As System.Drawing.Image = Nothing

        'Tab oder Register
        With saver
            ' The dialog's start folder is derived from the selected tab's Name; if no tab is
            ' selected, reading SelectedTab.Name raises an error that lands in Fehler before any
            ' dialog is shown.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The suggested file name comes from GetPDFDateiNamen with the same tab Name, so both
            ' the folder and the name follow the selected tab.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Cancelling the dialog skips everything down to Exit Sub, so no settings are read and
            ' no file is touched.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim settings As cls_PropertyBag(Of String, String) = New cls_PropertyBag(Of String, String)
                ' The settings file is looked up next to the application by appending its name
                ' straight onto BaseDirectory.
                Dim dateipfad As String = AppDomain.CurrentDomain.BaseDirectory
                dateipfad &= "settings.dat"
                ' When no settings file exists yet, EinstellungenDialog writes one with standard
                ' values so that ReadContentsFromFile below has a file to read.
                If Not File.Exists(dateipfad) Then
                    Dim einstellungen As New EinstellungenDialog
                    einstellungen.ErzeugeStandardEinstellungsFile(dateipfad)
                End If
                settings.ReadContentsFromFile(dateipfad)
                ' Each value is looked up under the section "Text" with a one-element key path;
                ' the company name is read here, again for Author, and again just before it is
                ' drawn at the bottom of the page.
                Zeile = settings.GetValue("Text", New String() {"FirmenName"})

                'Pdf-Document mit einer Page
                Dim vDoc As PdfDocument = New PdfDocument
                ' These are document metadata only and none of it appears on the page; the Author
                ' field repeats the company name from the settings.
                vDoc.Info.Title = "AXLE-LOAD 2.0"
                vDoc.Info.Author = settings.GetValue("Text", New String() {"FirmenName"})
                vDoc.Info.Subject = ("Achslastberechnung")
                vDoc.Info.Keywords = ("AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation")
                ' Size and orientation are set before the page dimensions are read below and
                ' before any drawing starts.
                Dim vPage As PdfPage = vDoc.AddPage
                vPage.Size = PdfSharp.PageSize.A4
                vPage.Orientation = PdfSharp.PageOrientation.Landscape

                ' Example: if the page reports 842 by 595, breite is 842 and hoehe 595, and every
                ' element anchored to the right or bottom edge moves with these two values.
                breite = CInt(vPage.Width)
                hoehe = CInt(vPage.Height)

                printWidth = CInt(vPage.Width)
                printheight = CInt(vPage.Height)

                ' The frame is smaller than the page by PDF_CM in width and by 56.69 in height,
                ' and its top-left corner sits at 14.17, 42.52. Example: with hoehe 595,
                ' printheight is CInt(538.31) = 538, so the frame's bottom edge ends at 580.52.
                printWidth = CInt(printWidth - PDF_CM)
                printheight = CInt(printheight - 56.69291338582678)

                printRect.Width = printWidth
                printRect.Height = printheight

                'Document Graphics Instanz
                Dim vGfx As XGraphics = XGraphics.FromPdfPage(vPage)
                Dim vPenRed As XPen = New XPen(XColor.FromArgb(255, 0, 0))
                ' The rectangle frames the page content. The line drawn next crosses the page
                ' 51.02 above the bottom edge and runs from 14.17 on the left to 14.17 short of
                ' the right edge, marking off the footer strip.
                vGfx.DrawRectangle(New Pen(Color.Black), 14.173228346456694, 42.51968503937008, CDbl(printRect.Width), CDbl(printRect.Height))
                vGfx.DrawLine(New Pen(Color.Black), 14.173228346456694, hoehe - 51.0236220472441, breite - 14.173228346456694, hoehe - 51.0236220472441)

                ' The PictureBox2 image goes to a fixed spot: only its size is multiplied by
                ' mmInPoint, while 298 and 142 are used directly as page coordinates. If
                ' PrintGetPicture returns Nothing, the picture is left out.
                picture = PrintGetPicture("PictureBox2")
                If picture IsNot Nothing Then
                    Dim PicX As Integer = 298
                    Dim PicY As Integer = 142
                    Dim PicWidth As Integer = 146
                    Dim PicHeight As Integer = 77

                    ' CInt rounds the scaled size to whole units, so the drawn size can differ
                    ' from the exact product by up to half a unit.
                    PicWidth = CInt(PicWidth * mmInPoint)
                    PicHeight = CInt(PicHeight * mmInPoint)
                    vGfx.DrawImage(picture, PicX, PicY, PicWidth, PicHeight)
                End If

                Zeile = settings.GetValue("Text", New String() {"FirmenName"})
                ' The company name is drawn bold, anchored PDF_CM from the left and PDF_CM above
                ' the bottom edge.
                vGfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 16, System.Drawing.FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), PDF_CM, hoehe - PDF_CM)
                ' From here on Zeile is only a scratch string for each text drawn next.
                Zeile = ""
                ' The logo is drawn only when the FirmenLogo setting names a file that exists; an
                ' empty setting or a missing file leaves the logo out without raising an error.
                Zeile = settings.GetValue("Text", New String() {"FirmenLogo"})
                If Zeile <> String.Empty Then
                    If System.IO.File.Exists(Zeile) Then
                        ' A Bitmap loaded from a file keeps that file locked until it is disposed,
                        ' and the Dispose call after drawing releases it. Images returned by
                        ' PrintGetPicture are not disposed here.
                        picture = New System.Drawing.Bitmap(Zeile)

                        If picture IsNot Nothing Then
                            ' The logo's pixel width and height are used directly as page sizes.
                            ' It must fit a box 141.73 wide and 85.04 high, with its right edge at
                            ' breite - 19.84 and its top at 48.19.
                            Dim X As Integer = picture.Width 'GrundWert x
                            Dim Y As Integer = picture.Height 'GrundWert y
                            Dim tempX As Integer = X
                            Dim tempY As Integer = Y

                            ' A logo that already fits is drawn at its own size. Otherwise the
                            ' too-wide case is handled first, and the too-tall case is handled
                            ' only when the width fits.
                            If X <= 141.73228346456693 And Y <= 85.03937007874016 Then
                                vGfx.DrawImage(picture, breite - X - 19.84251968503937, 48.18897637795276, CDbl(X), CDbl(Y))
                            Else
                                ' Dividing by X / 141.73 scales both sides by the same factor, so
                                ' the width becomes the box width. Example: a 300 by 100 logo
                                ' gives a factor of about 2.117, so tempX = CInt(141.73) = 142 and
                                ' tempY = CInt(47.24) = 47. The height 47 fits under 85.04, so the
                                ' logo is drawn 142 by 47 starting at breite - 142 - 19.84.
                                If X > 141.73228346456693 Then 'x-Wert begrenzen
                                    'neue Grösse für Bild
                                    tempX = CInt(X / (X / 141.73228346456693))
                                    tempY = CInt(Y / (X / 141.73228346456693))
                                    'neu zuweisung
                                    X = tempX
                                    Y = tempY

                                    ' When the width-scaled height still exceeds the box, a second
                                    ' pass scales by tempY / 85.04. Example: 300 by 250 first
                                    ' becomes 142 by 118; the factor 118 / 85.04 ≈ 1.388 then
                                    ' gives 102 by 85.
                                    If tempY > 85.03937007874016 Then
                                        Dim tempX2 As Integer
                                        Dim tempY2 As Integer
                                        tempY2 = CInt(tempY / (tempY / 85.03937007874016))
                                        tempX2 = CInt(tempX / (tempY / 85.03937007874016))

                                        X = tempX2
                                        Y = tempY2
                                    End If

                                    vGfx.DrawImage(picture, breite - X - 19.84251968503937, 48.18897637795276, CDbl(X), CDbl(Y))
                                ElseIf Y > 85.03937007874016 Then 'Y = Höhe Wert
                                    'neue Grösse für Bild (Höhe begrenzen)
                                    tempX = CInt(X / (Y / 85.03937007874016))
                                    tempY = CInt(Y / (Y / 85.03937007874016))
                                    'neu zuweisung
                                    X = tempX
                                    Y = tempY

                                    If tempX > 141.73228346456693 Then
                                        Dim tempX2 As Integer
                                        Dim tempY2 As Integer
                                        tempY2 = CInt(tempY / (tempY / 141.73228346456693))
                                        tempX2 = CInt(tempX / (tempY / 141.73228346456693))

                                        X = tempX2
                                        Y = tempY2
                                    End If

                                    vGfx.DrawImage(picture, breite - X - 19.84251968503937, 48.18897637795276, CDbl(X), CDbl(Y))
                                End If
                            End If
                            picture.Dispose()
                        End If
                    End If
                End If

                ' The footer's left side shows the current date and time in the current culture's
                ' format, three spaces, and the chosen file name without its folder. It sits 5.67
                ' above the bottom edge, below the separator line.
                Zeile = Date.Now & "   " & GetFileNameWithoutPath(.FileName)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 7)), (New SolidBrush(System.Drawing.Color.Black)), 14.173228346456694, hoehe - 5.669291338582678)
                Zeile = "AXLE-LOAD 2.0"
                ' The fixed program name on the right of the footer is measured first so that its
                ' right end lands 14.17 from the page's right edge, matching the 14.17 left inset
                ' of the timestamp. Example: a width of 60 on a page 842 wide places it at x
                ' 767.83.
                Dim laenge As XSize = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 7)))
                ' textBreite is declared String. Every subtraction from it below converts it back
                ' to a number implicitly, which only compiles with Option Strict Off.
                Dim textBreite As String = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 7)), (New SolidBrush(System.Drawing.Color.Black)), breite - textBreite - 14.173228346456694, hoehe - 5.669291338582678)

                ' In the header block, the title with Label1 comes first, then the customer and
                ' vehicle text boxes; each line sits 14.17 below the previous one, starting at
                ' 62.36.
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label1")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 11, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 62.36220472440945)
                Zeile = PrintGetTextBox("TextKunde")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 10)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 76.53543307086615)
                Zeile = PrintGetTextBox("TextFzg")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 10)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 90.70866141732284)
                ' VA, HA1, HA2 and GG hold the raw text from the boxes, not numbers, so whatever
                ' was typed is printed as it is.
                Dim VA As String
                Dim HA1 As String
                Dim HA2 As String
                Dim GG As String

                VA = PrintGetTextBox("TextZulVA")
                HA1 = PrintGetTextBox("TextZulHA")
                HA2 = PrintGetTextBox("TextZulHA2")
                GG = PrintGetTextBox("TextZulGG")

                ' An empty limit is replaced by "____", so the summary line still shows a gap
                ' before each "kg" instead of running the label straight into the unit.
                If VA = String.Empty Then
                    VA = "____"
                End If
                If HA1 = String.Empty Then
                    HA1 = "____"
                End If
                If HA2 = String.Empty Then
                    HA2 = "____"
                End If
                If GG = String.Empty Then
                    GG = "____"
                End If

                ' All four values share one line in font size 8, and nothing here wraps or
                ' shortens it.
                Zeile = "Zul. Achslast VA: " & VA & " kg | Zul. Achslast 1. HA: " & HA1 & " kg | Zul. Achslast 2. HA: " & HA2 & " kg | Zul. GG: " & GG & " kg"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 104.88188976377954)

                'Textbox für Aufbau
                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 10)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 119.05511811023624)

                Zeile = "SV =" & vbTab & "Sattelvormaß"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 289.13385826771656)

                Zeile = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 297.6377952755906)

                Zeile = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 306.1417322834646)

                Zeile = "WBT =" & vbTab & "Theoretischer Radstand"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 314.6456692913386)

                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 323.1496062992126)

                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 331.65354330708664)

                ' The table headings share y 377.01: row names start at PDF_CM, and the column
                ' headings sit at 130.39, 362.83 and 566.93. The values under these headings are
                ' right-aligned to 170.08, 391.18 and 626.46.
                Zeile = "Gewichte"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 377.0078740157481)

                Zeile = "Gesamt"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 130.3937007874016, 377.0078740157481)

                Zeile = "VA"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 362.8346456692914, 377.0078740157481)

                Zeile = "Hinterachsen gesamt"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 566.9291338582677, 377.0078740157481)

                ' The two thin rules enclose the six data rows, one under the headings at 379.84
                ' and one under the last row at 447.87; both end 70.87 short of the page's right
                ' edge.
                vGfx.DrawLine(New Pen(Color.Black, 0.2F), PDF_CM, 379.8425196850394, breite - 70.86614173228347, 379.8425196850394)

                ' The six row names are 11.34 apart, from 388.35 to 445.04. Every value column
                ' below reuses exactly these y values, so a row added here needs the same y in
                ' each column.
                Zeile = PrintGetLabel("Label80")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 388.3464566929134)
                Zeile = PrintGetLabel("Label85")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 399.68503937007875)
                Zeile = PrintGetLabel("Label90")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 411.02362204724415)
                Zeile = PrintGetLabel("Label95")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 422.3622047244095)
                Zeile = PrintGetLabel("Label100")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 433.70078740157487)
                Zeile = PrintGetLabel("Label105")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 445.0393700787402)

                vGfx.DrawLine(New Pen(Color.Black, 0.2F), PDF_CM, 447.8740157480315, breite - 70.86614173228347, 447.8740157480315)

                ' In the right-aligned Gesamt column, x = 170.08 - measured width puts the right
                ' end of every value at 170.08. Example: a string 40 wide starts at 130.08. The
                ' labels follow the same row order as the row names above.
                Zeile = PrintGetLabel("Label115") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 170.07874015748033 - textBreite, 388.3464566929134)
                Zeile = PrintGetLabel("Label113") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 170.07874015748033 - textBreite, 399.68503937007875)
                Zeile = PrintGetLabel("Label111") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 170.07874015748033 - textBreite, 411.02362204724415)
                Zeile = PrintGetLabel("Label109") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 170.07874015748033 - textBreite, 422.3622047244095)
                Zeile = PrintGetLabel("Label77") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 170.07874015748033 - textBreite, 433.70078740157487)
                Zeile = PrintGetLabel("Label73") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 170.07874015748033 - textBreite, 445.0393700787402)

                Dim labelInfo As Label

                ' Each column's total is drawn in black unless its on-screen label is red, and
                ' PrintGetLabelSelf returns the Label itself so its ForeColor can be read. A red
                ' label turns the total and its note line red and adds the PictureBox3 image left
                ' of the number. If PrintGetLabelSelf returns Nothing, reading ForeColor raises an
                ' error that goes to Fehler.
                labelInfo = PrintGetLabelSelf("LabelGG")
                If labelInfo.ForeColor <> Color.Red Then
                    laenge = vGfx.MeasureString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 170.07874015748033 - textBreite, 459.2125984251969)
                    Zeile = PrintGetLabel("Label64")
                    laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                    textBreite = CSng(laenge.Width)
                    ' On the note line under the total, Label64 is right-aligned to 155.91 and
                    ' Label65 starts at 158.74, so the two parts meet with a gap of 2.83.
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 155.90551181102364 - textBreite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label65")
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 158.74015748031496, 470.55118110236225)
                Else
                    laenge = vGfx.MeasureString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Red)), 170.07874015748033 - textBreite, 459.2125984251969)
                    picture = PrintGetPicture("PictureBox3")

                    If picture IsNot Nothing Then
                        ' The image is placed 17.01 left of where the red total begins: the total
                        ' starts at 170.08 - textBreite and the image at 153.07 - textBreite.
                        ' Assigning the result to an Integer rounds the x to a whole number.
                        Dim PicX As Integer = 153.0708661417323 - textBreite
                        vGfx.DrawImage(picture, CDbl(PicX), 450.7086614173229)
                    End If

                    Zeile = PrintGetLabel("Label64")
                    laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Red)), 155.90551181102364 - textBreite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label65")
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Red)), 158.74015748031496, 470.55118110236225)
                End If

                ' As in every column, the percentage text starts 5.67 right of the column's right
                ' edge, here at 175.75 on the totals row.
                Zeile = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 175.74803149606302, 459.2125984251969)

                Zeile = PrintGetLabel("Label127")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                ' Two extra left-aligned columns at 175.75 and 255.12 fill rows two to six only;
                ' the first row has no entry in them.
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 175.74803149606302, 399.68503937007875)
                Zeile = PrintGetLabel("Label132")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 255.1181102362205, 399.68503937007875)

                Zeile = PrintGetLabel("Label126")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 175.74803149606302, 411.02362204724415)
                Zeile = PrintGetLabel("Label131")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 255.1181102362205, 411.02362204724415)

                Zeile = PrintGetLabel("Label125")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 175.74803149606302, 422.3622047244095)
                Zeile = PrintGetLabel("Label130")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 255.1181102362205, 422.3622047244095)

                Zeile = PrintGetLabel("Label124")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 175.74803149606302, 433.70078740157487)
                Zeile = PrintGetLabel("Label129")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 255.1181102362205, 433.70078740157487)

                Zeile = PrintGetLabel("Label118")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 175.74803149606302, 445.0393700787402)
                Zeile = PrintGetLabel("Label128")
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 255.1181102362205, 445.0393700787402)

                ' The VA column values are right-aligned to 391.18 on the same six row y values.
                Zeile = PrintGetLabel("Label78") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 391.18110236220474 - textBreite, 388.3464566929134)
                Zeile = PrintGetLabel("Label83") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 391.18110236220474 - textBreite, 399.68503937007875)
                Zeile = PrintGetLabel("Label88") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 391.18110236220474 - textBreite, 411.02362204724415)
                Zeile = PrintGetLabel("Label93") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 391.18110236220474 - textBreite, 422.3622047244095)
                Zeile = PrintGetLabel("Label98") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 391.18110236220474 - textBreite, 433.70078740157487)
                Zeile = PrintGetLabel("Label103") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 391.18110236220474 - textBreite, 445.0393700787402)

                Zeile = "Total:"
                ' The totals row sits at 459.21, 14.17 below the last data row, and its note line
                ' is 11.34 lower at 470.55.
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), PDF_CM, 459.2125984251969)

                labelInfo = PrintGetLabelSelf("LabelVA")
                If labelInfo.ForeColor <> Color.Red Then
                    laenge = vGfx.MeasureString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 391.18110236220474 - textBreite, 459.2125984251969)

                    Zeile = PrintGetLabel("Label57")
                    laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 377.0078740157481 - textBreite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label35")
                    ' A Label35 text shorter than 20 characters is drawn whole. From 20 characters
                    ' on it is split at commas: the first part goes on the note line, and the
                    ' second goes one line lower in red, with the PictureBox3 image at 340.16. A
                    ' long text without a comma has no second element, so tempListe(1) raises an
                    ' error that goes to Fehler and nothing is saved. Parts after a second comma
                    ' are not drawn.
                    If Zeile.Length < 20 Then
                        vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 379.8425196850394, 470.55118110236225)
                    Else
                        Dim tempListe() As String = Zeile.Split(","c)
                        vGfx.DrawString(tempListe(0), (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 379.8425196850394, 470.55118110236225)
                        ' In this branch the second part starts at 354.33, left of the first
                        ' part's 379.84; in the red branch below it starts at 379.84.
                        vGfx.DrawString(tempListe(1), (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Red)), 354.33070866141736, 481.8897637795276)

                        picture = PrintGetPicture("PictureBox3")

                        If picture IsNot Nothing Then
                            vGfx.DrawImage(picture, 340.15748031496065, 470.55118110236225)
                        End If
                    End If
                Else
                    ' The red VA total uses the Gesamt layout shifted to the VA column, with the
                    ' image 17.01 left of the number's start (391.18 against 374.17).
                    laenge = vGfx.MeasureString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Red)), 391.18110236220474 - textBreite, 459.2125984251969)

                    picture = PrintGetPicture("PictureBox3")

                    If picture IsNot Nothing Then
                        Dim PicX As Integer = 374.1732283464567 - textBreite
                        vGfx.DrawImage(picture, CDbl(PicX), 450.7086614173229)
                    End If

                    Zeile = PrintGetLabel("Label57")
                    laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Red)), 377.0078740157481 - textBreite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label35")
                    ' In the red branch a short Label35 is drawn in red, but a long one still
                    ' draws its first part in black and only the second part in red.
                    If Zeile.Length < 20 Then
                        vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Red)), 379.8425196850394, 470.55118110236225)
                    Else
                        Dim tempListe() As String = Zeile.Split(","c)
                        vGfx.DrawString(tempListe(0), (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 379.8425196850394, 470.55118110236225)
                        vGfx.DrawString(tempListe(1), (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Red)), 379.8425196850394, 481.8897637795276)

                        picture = PrintGetPicture("PictureBox3")
                        If picture IsNot Nothing Then
                            vGfx.DrawImage(picture, 340.15748031496065, 470.55118110236225)
                        End If
                    End If
                End If

                ' The VA percentage is left-aligned at 396.85, which is 5.67 right of the VA
                ' column's right edge.
                Zeile = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 396.85039370078744, 459.2125984251969)

                ' The rear-axle column under "Hinterachsen gesamt" is right-aligned to 626.46 on
                ' the six row y values.
                Zeile = PrintGetLabel("Label74") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 626.4566929133858 - textBreite, 388.3464566929134)
                Zeile = PrintGetLabel("Label81") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 626.4566929133858 - textBreite, 399.68503937007875)
                Zeile = PrintGetLabel("Label86") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 626.4566929133858 - textBreite, 411.02362204724415)
                Zeile = PrintGetLabel("Label91") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 626.4566929133858 - textBreite, 422.3622047244095)
                Zeile = PrintGetLabel("Label96") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 626.4566929133858 - textBreite, 433.70078740157487)
                Zeile = PrintGetLabel("Label101") & " kg"
                laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                textBreite = CSng(laenge.Width)
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 626.4566929133858 - textBreite, 445.0393700787402)

                ' The rear-axle total uses the same red and black handling; in the red case the
                ' image sits at 609.45 - textBreite, which is 17.01 left of the number.
                labelInfo = PrintGetLabelSelf("LabelHA")
                If labelInfo.ForeColor <> Color.Red Then
                    laenge = vGfx.MeasureString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 626.4566929133858 - textBreite, 459.2125984251969)
                    Zeile = PrintGetLabel("Label58")
                    laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                    textBreite = CSng(laenge.Width)
                    ' Label58 is right-aligned to 612.28 and Label53 starts at 615.12, giving the
                    ' same 2.83 gap as the other note lines.
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 612.2834645669292 - textBreite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label53")
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 615.1181102362206, 470.55118110236225)
                Else
                    laenge = vGfx.MeasureString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(labelInfo.Text & " kg", (New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Red)), 626.4566929133858 - textBreite, 459.2125984251969)

                    picture = PrintGetPicture("PictureBox3")

                    If picture IsNot Nothing Then
                        Dim PicX As Integer = 609.4488188976378 - textBreite
                        vGfx.DrawImage(picture, CDbl(PicX), 450.7086614173229)
                    End If

                    Zeile = PrintGetLabel("Label58")
                    laenge = vGfx.MeasureString(Zeile, (New Font("Microsoft Sans Serif", 9)))
                    textBreite = CSng(laenge.Width)
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Red)), 612.2834645669292 - textBreite, 470.55118110236225)
                    Zeile = PrintGetLabel("Label53")
                    vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Red)), 615.1181102362206, 470.55118110236225)
                End If
                Zeile = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 9)), (New SolidBrush(System.Drawing.Color.Black)), 632.1259842519686, 459.2125984251969)

                ' MittendrinText centres the text horizontally on the given x, so these labels
                ' stay centred whatever their length; calls that leave it out are left-aligned
                ' from x.
                Dim MittendrinText As New XStringFormat
                MittendrinText.Alignment = XStringAlignment.Center
                ' The axis names under the drawing share y 324.28 and are centred at 362.83,
                ' 493.80 and 551.34. They are constants, not derived from the drawing's position
                ' at 298, 142, so moving the drawing means moving them too.
                Zeile = "VA"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8, FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 362.8346456692914, 324.2834645669292, MittendrinText)
                Zeile = "HA1"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8, FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 493.7952755905512, 324.2834645669292, MittendrinText)
                Zeile = "HA2"
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8, FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 551.3385826771654, 324.2834645669292, MittendrinText)
                ' The dimension values are overlaid on the drawing at fixed spots.
                ' LabelZeichnungLaenge, Label61 and LabelZeichnungX2 are left-aligned from their
                ' x, and the others are centred.
                Zeile = PrintGetLabel("LabelZeichnungLaenge")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8, FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 524.4094488188977, 236.69291338582678)
                Zeile = PrintGetLabel("Label33")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8)), (New SolidBrush(System.Drawing.Color.Black)), 504.5669291338583, 202.67716535433073, MittendrinText)
                Zeile = PrintGetLabel("Label61")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 7)), (New SolidBrush(System.Drawing.Color.Black)), 558.4251968503937, 342.4251968503937)

                'X1
                Zeile = PrintGetLabel("LabelZeichnungX1")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8, FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 439.3700787401575, 255.1181102362205, MittendrinText)
                'X2
                Zeile = PrintGetLabel("LabelZeichnungX2")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8, FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 507.4015748031497, 262.20472440944883)
                'WB
                Zeile = PrintGetLabel("LabelZeichnungWB")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8, FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 435.1181102362205, 335.6220472440945, MittendrinText)
                'WB2
                Zeile = PrintGetLabel("LabelZeichnungWB2")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8, FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 522.992125984252, 335.6220472440945, MittendrinText)
                'WBT
                Zeile = PrintGetLabel("LabelZeichnungWBT")
                vGfx.DrawString(Zeile, (New Font("Microsoft Sans Serif", 8, FontStyle.Bold)), (New SolidBrush(System.Drawing.Color.Black)), 445.0393700787402, 346.9606299212599, MittendrinText)

                ' EndsWith ignores case, so a name ending in ".PDF" is kept as it is.
                If Not saver.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                    ' The extension is appended only after the footer has been drawn, so the
                    ' footer shows the name exactly as the dialog returned it.
                    saver.FileName = saver.FileName & ".pdf"
                End If

                ' Only an existing file is checked. FileInUse is asked again after each Retry, and
                ' the loop ends as soon as it no longer reports the file as in use.
                If IO.File.Exists(saver.FileName) Then
                    ' Cancel ends the export without saving.
                    Do While FileInUse(saver.FileName) = True
                        Dim dialog As DialogResult = MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & saver.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation)
                        If dialog = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If
                    Loop
                End If

                ' Save is reached only after the in-use loop has ended without Cancel; an error
                ' from Save goes to Fehler.
                vDoc.Save(saver.FileName)

                ' Opening the file is optional. Process.Start receives the saved path, and an
                ' error from it also goes to Fehler, by which point the file has already been
                ' written.
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    System.Diagnostics.Process.Start(saver.FileName)
                End If
            End If
        End With
        ' Exit Sub keeps the success path from falling through into Fehler and showing the error
        ' box.
        Exit Sub
Fehler:
        ' Err.Description carries the text of the runtime error that caused the jump, and the
        ' method ends after the message box.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Class
