' Exports the axle-load calculation shown on the form as a one-page A4 landscape PDF, using
' PdfSharp. PDF2AHeckkran asks for a target file and reads the company name and logo path from
' settings.dat next to the executable. Before that it calls
' EinstellungenDialog.ErzeugeStandardEinstellungsFile if the file does not exist. It then draws a
' frame, pictures, headings, a legend and a weight table from form controls read through
' PrintGetLabel, PrintGetLabelSelf, PrintGetTextBox and PrintGetPicture. Nearly all positions are
' in millimetres, converted with mmInPoint, and the file is written only after all drawing has
' finished.
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "PDF_Erstellung"

    ' Points per millimetre (PDF units are points, 72 per inch).
    Private Const mmInPoint As Double = 72 / 25.4

    ''' <summary>
    ''' Builds the whole report in one pass: the file dialog, settings, drawing, save and optional
    ''' viewer start all happen here. Control texts are read at the moment of export, so the PDF
    ''' shows whatever the form displays then, including the red colour some total labels carry. The
    ''' method returns early when the user cancels the file dialog or the file-in-use prompt.
    ''' </summary>
    Private Sub PDF2AHeckkran()
        ' Reused for every image drawn here: the PictureBox2 picture, the logo bitmap loaded from
        ' disk and the PictureBox3 image. Of these, this method disposes only the logo bitmap it
        ' creates itself.
        Dim tempImage As Image
        Dim eMessage As String
        ' Integer sizes, so each assignment from a Double expression below is rounded to whole
        ' points.
        Dim RahmenBreite, RahmenHoehe As Integer
        Dim Rahmen As Rectangle
        ' From here on, any runtime error jumps to Err_Handle. That includes errors in the dialog,
        ' the settings read, the drawing and Save. Nothing after the failing statement runs, and
        ' the user sees the error description.
        On Error GoTo Err_Handle
        ' Holds a control returned by PrintGetLabelSelf so that both its Text and its ForeColor
        ' can be read. PrintGetLabel results are used here only as text.
        Dim label As Label
        Dim dialog As New SaveFileDialog

        ' Every dialog property is set before ShowDialog, and all PDF work sits inside the OK
        ' branch, so cancelling the dialog writes nothing.
        With dialog
            ' The folder of the selected tab's Name (the file path) is the start folder. An empty
            ' name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' The selected tab's Name is treated as a file path, so its folder becomes the
                ' start folder. A name with no folder part gives an empty directory string.
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The proposed file name comes from GetPDFDateiNamen applied to the same tab Name. The
            ' user may still change both the folder and the name.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            ' Only OK continues. Any other result leaves the With block and reaches Exit Sub
            ' without touching a file.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim myIni As New cls_PropertyBag(Of String, String)

                Dim FirmenName As String = String.Empty
                Dim DateiEinstellung As String = System.AppDomain.CurrentDomain.BaseDirectory
                DateiEinstellung += "settings.dat"
                ' Creating the settings file first means ReadContentsFromFile always has a file to
                ' read on this path, even on the first run.
                If Not System.IO.File.Exists(DateiEinstellung) Then
                    Dim Einst As New EinstellungenDialog
                    Einst.ErzeugeStandardEinstellungsFile(DateiEinstellung)
                End If
                ' The settings are read into a fresh property bag on every export, so changes made
                ' in the settings file show up in the next PDF without a restart.
                myIni.ReadContentsFromFile(DateiEinstellung)
                FirmenName = myIni.GetValue("Text", "FirmenName")

                ' Create a new PDF document
                Dim document As New PdfDocument
                ' These document properties are stored in the PDF metadata. The author comes from
                ' the same FirmenName setting that is printed on the page.
                document.Info.Title = "AXLE-LOAD 2.0"
                document.Info.Author = myIni.GetValue("Text", "FirmenName")
                document.Info.Subject = "Achslastberechnung"
                document.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"

                ' The report is a single page. All further drawing goes to myPage through gfx.
                Dim myPage As PdfPage = document.AddPage
                myPage.Size = PageSize.A4
                myPage.Orientation = PageOrientation.Landscape

                ' CInt rounds the page size to whole points. A4 landscape is about 842 by 595
                ' points, and every position measured from the right or bottom edge below is based
                ' on these rounded values.
                Dim PDFSeitenBreite As Integer = CInt(myPage.Width)
                Dim PDFSeitenHöhe As Integer = CInt(myPage.Height)

                ' The frame starts at the full page size and is reduced below: 10 mm less wide for
                ' 5 mm left and right margins, and 20 mm less high for 15 mm at the top and 5 mm
                ' at the bottom.
                RahmenBreite = CInt(myPage.Width)
                RahmenHoehe = CInt(myPage.Height)

                ' Integer minus Double is rounded back to Integer: about 842 − 28.35 = 813.65
                ' becomes 814, and 595 − 56.69 = 538.31 becomes 538.
                RahmenBreite -= 10 * mmInPoint
                RahmenHoehe -= 20 * mmInPoint

                ' Rahmen is used only to carry the frame size into the DrawRectangle call
                ' below.
                Rahmen.Width = RahmenBreite
                Rahmen.Height = RahmenHoehe

                Dim Zeile As String

                ' Get an XGraphics object for drawing
                Dim gfx As XGraphics = XGraphics.FromPdfPage(myPage)
                ' A red pen is created here. Every line and rectangle in this method is drawn with
                ' black pens made on the spot.
                Dim pen As New XPen(XColor.FromArgb(255, 0, 0))

                ' The frame's top-left corner is at (5 mm, 15 mm), about (14.17, 42.52) points.
                ' With the sizes above, its right edge sits 5 mm from the page edge and its bottom
                ' edge 5 mm above the page bottom.
                gfx.DrawRectangle(New System.Drawing.Pen(Color.Black), 5 * mmInPoint, 15 * mmInPoint, Rahmen.Width, Rahmen.Height)

                ' This horizontal rule runs 18 mm above the page bottom, across the frame width.
                ' It separates the company name and footer below it from the report content above.
                gfx.DrawLine(New System.Drawing.Pen(Color.Black), 5 * mmInPoint, PDFSeitenHöhe - 18 * mmInPoint, PDFSeitenBreite - 5 * mmInPoint, PDFSeitenHöhe - 18 * mmInPoint)

                ' The PictureBox2 image is placed at fixed coordinates given directly in points
                ' (298, 142), unlike most other positions. Its size is 152 × 77 mm, about 431 ×
                ' 218 points after CInt. It covers roughly x 105–257 mm and y 50–127 mm. The
                ' dimension labels drawn later in that area appear on top of it only because they
                ' are drawn after it.
                tempImage = PrintGetPicture("PictureBox2")
                If Not tempImage Is Nothing Then
                    Dim xg As Integer = 298
                    Dim yg As Integer = 142
                    Dim BildBreite As Integer = 152
                    Dim BildHoehe As Integer = 77
                    ' CInt rounds: 152 × 2.8346 = 430.86 becomes 431 points, and 77 × 2.8346 =
                    ' 218.27 becomes 218.
                    BildBreite = CInt(BildBreite * mmInPoint)
                    BildHoehe = CInt(BildHoehe * mmInPoint)
                    gfx.DrawImage(tempImage, xg, yg, BildBreite, BildHoehe)
                End If

                ' Unternehmensname schreiben
                FirmenName = myIni.GetValue("Text", "FirmenName")
                ' The company name is drawn 10 mm from the left edge and 10 mm above the page
                ' bottom, which is below the rule drawn 18 mm above the bottom.
                gfx.DrawString(FirmenName, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 * mmInPoint, PDFSeitenHöhe - 10 * mmInPoint)
                Dim TextInfo As String = ""
                Dim ImageInfoFile As String = myIni.GetValue("Text", "FirmenLogo")

                ' The logo is optional. An empty FirmenLogo setting or a path that does not exist
                ' skips it silently. A file that exists but cannot be read as an image raises an
                ' error that ends in Err_Handle.
                If ImageInfoFile <> String.Empty Then
                    If File.Exists(ImageInfoFile) Then
                        tempImage = New Bitmap(ImageInfoFile)
                        If Not tempImage Is Nothing Then
                            ' The bitmap's pixel counts are used directly as point sizes. The box
                            ' they must fit is 50 × 30 mm, about 141.73 × 85.04 points.
                            Dim bildorgwidth, bildorgheight, newwidth, newheight As Integer
                            bildorgwidth = CInt(tempImage.Width.ToString())
                            bildorgheight = CInt(tempImage.Height.ToString())
                            newwidth = bildorgwidth
                            newheight = bildorgheight
                            ' A logo within both limits is drawn at its pixel size. It is placed
                            ' so its right edge is 7 mm from the page's right edge and its top is
                            ' at 17 mm, 2 mm below the frame's top edge.
                            If bildorgwidth <= 50 * mmInPoint And bildorgheight <= 30 * mmInPoint Then
                                gfx.DrawImage(tempImage, PDFSeitenBreite - bildorgwidth - 7 * mmInPoint, 17 * mmInPoint, bildorgwidth, bildorgheight)
                            ElseIf bildorgwidth > 50 * mmInPoint Then
                                newwidth = CInt(bildorgwidth / (bildorgwidth / (50 * mmInPoint)))
                                newheight = CInt(bildorgheight / (bildorgwidth / (50 * mmInPoint)))
                                bildorgwidth = newwidth
                                bildorgheight = newheight
                                ' If the scaled height still exceeds 30 mm, both sides are scaled
                                ' again so the height becomes the limit. Example: 400 × 400 px
                                ' first becomes 142 × 142. The factor 142 / 85.04 = 1.67 then
                                ' gives 85 × 85.
                                If newheight > 30 * mmInPoint Then
                                    Dim hilfs As Integer
                                    hilfs = CInt(newheight / (newheight / (30 * mmInPoint)))
                                    newwidth = CInt(newwidth / (newheight / (30 * mmInPoint)))
                                    bildorgwidth = newwidth
                                    bildorgheight = hilfs
                                End If
                                gfx.DrawImage(tempImage, PDFSeitenBreite - bildorgwidth - 7 * mmInPoint, 17 * mmInPoint, bildorgwidth, bildorgheight)
                            ElseIf bildorgheight > 30 * mmInPoint Then
                                newwidth = CInt(bildorgwidth / (bildorgheight / (30 * mmInPoint)))
                                newheight = CInt(bildorgheight / (bildorgheight / (30 * mmInPoint)))
                                bildorgwidth = newwidth
                                bildorgheight = newheight
                                If newwidth > 50 * mmInPoint Then
                                    Dim hilfs As Integer
                                    hilfs = CInt(newheight / (newheight / (50 * mmInPoint)))
                                    newwidth = CInt(newwidth / (newheight / (50 * mmInPoint)))
                                    bildorgwidth = newwidth
                                    bildorgheight = hilfs
                                End If
                                gfx.DrawImage(tempImage, PDFSeitenBreite - bildorgwidth - 7 * mmInPoint, 17 * mmInPoint, bildorgwidth, bildorgheight)
                            End If
                            ' Disposal happens after the logo has been drawn, in whichever branch
                            ' drew it. This bitmap was created here from a file, so this method
                            ' owns it.
                            tempImage.Dispose()
                        End If
                    End If
                End If

                ' Footer line: the current date and time as text in the current culture, three
                ' spaces, then GetFileNameWithoutPath of the chosen file. It is drawn 5 mm from
                ' the left and 2 mm above the page bottom.
                Zeile = Now() & "   " & GetFileNameWithoutPath(dialog.FileName)

                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 5 * mmInPoint, PDFSeitenHöhe - 2 * mmInPoint)

                Zeile = "AXLE-LOAD 2.0"

                ' Breite holds the measured width as a string. The subtraction below converts it
                ' back to a number, which compiles only with Option Strict off. Both conversions
                ' use the same culture, so the value round-trips. The product name ends 5 *
                ' mmInPoint from the right page edge.
                Dim size As XSize = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 7, FontStyle.Regular))
                Dim Breite As String = CStr(CSng(size.Width))

                ' With a measured width of, for example, 60 points, x = 842 − 60 − 14.17 = 767.83.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), PDFSeitenBreite - Breite - 5 * mmInPoint, PDFSeitenHöhe - 2 * mmInPoint)

                ' Header block: each line is 5 mm below the previous one, from 22 mm to 47 mm.
                ' Only the permissible-load line at 37 mm uses a smaller font.
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label1")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 22 * mmInPoint)

                ' The customer and vehicle texts are printed as typed. An empty text box simply
                ' leaves its line blank.
                Zeile = PrintGetTextBox("TextKunde")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 27 * mmInPoint)

                Zeile = PrintGetTextBox("TextFzg")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 32 * mmInPoint)

                Dim zulvG As String
                zulvG = PrintGetTextBox("TextZulVA")
                Dim zulhG As String
                zulhG = PrintGetTextBox("TextZulHA")
                Dim zulggG As String
                zulggG = PrintGetTextBox("TextZulGG")
                ' An empty permissible load is printed as four underscores instead of nothing, so
                ' the line keeps its shape, as in "Zul. Achslast VA: ____ kg".
                If zulvG = String.Empty Then zulvG = "____"
                If zulhG = String.Empty Then zulhG = "____"
                If zulggG = String.Empty Then zulggG = "____"
                Zeile = "Zul. Achslast VA: " & zulvG & " kg | " & "Zul. Achslast HA: " & zulhG & " kg | " & "Zul. GG: " & zulggG & " kg"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 37 * mmInPoint)

                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 42 * mmInPoint)
                Zeile = "Kran: " & PrintGetTextBox("TextKran")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 47 * mmInPoint)

                ' Legend of the dimension symbols, from 99 mm to 117 mm in steps of 3 mm. A tab
                ' separates each symbol from its description.
                Zeile = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 99 * mmInPoint)

                Zeile = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 102 * mmInPoint)

                Zeile = "Y =" & vbTab & "Breite des Krans"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 105 * mmInPoint)

                Zeile = "WB =" & vbTab & "Radstand"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 108 * mmInPoint)

                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 111 * mmInPoint)

                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 114 * mmInPoint)

                Zeile = "A =" & vbTab & "Schwerpunkt des Krans"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 117 * mmInPoint)
                '--------------------------------------------------
                'Gewichte
                '--------------------------------------------------

                Zeile = "Gewichte"
                ' Table header at 133 mm. The captions sit at 46, 128 and 210 mm, while the values
                ' under them are right-aligned to 60, 138 and 221 mm.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 133 * mmInPoint)
                Zeile = "Gesamt"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 46 * mmInPoint, 133 * mmInPoint)
                Zeile = "VA"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 128 * mmInPoint, 133 * mmInPoint)
                Zeile = "HA"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 210 * mmInPoint, 133 * mmInPoint)
                ' A thin rule 1 mm below the header row. It runs from 10 mm to 25 mm short of the
                ' page's right edge, and the rule below the rows at 158 mm uses the same span.
                gfx.DrawLine(New System.Drawing.Pen(Color.Black, 0.2), 10 * mmInPoint, 134 * mmInPoint, PDFSeitenBreite - 25 * mmInPoint, 134 * mmInPoint)

                '--------------------------------------------------
                ' linke Beschriftungen
                '--------------------------------------------------
                ' Six caption rows at y 137 to 157, in steps of 4. Each caption shares its y with
                ' one Gesamt, one VA and one HA value further down. Adding or moving a row means
                ' changing the y in all four places.
                Zeile = PrintGetLabel("Label80")
                ' Row captions are left-aligned at 10 mm. The matching values in the other columns
                ' are found by the same y coordinate, not by any shared index.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 137 * mmInPoint)

                Zeile = PrintGetLabel("Label85")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 141 * mmInPoint)

                Zeile = PrintGetLabel("Label90")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 145 * mmInPoint)

                Zeile = PrintGetLabel("Label95")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 149 * mmInPoint)

                Zeile = PrintGetLabel("Label100")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 153 * mmInPoint)

                Zeile = PrintGetLabel("Label105")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 157 * mmInPoint)

                ' This rule sits 1 mm below the last row, at 157 mm. It separates the six rows
                ' from the totals at 162 mm and the limit lines at 166 mm.
                gfx.DrawLine(New System.Drawing.Pen(Color.Black, 0.2), 10 * mmInPoint, 158 * mmInPoint, PDFSeitenBreite - 25 * mmInPoint, 158 * mmInPoint)

                '--------------------------------------------------
                ' Beschriftungen Gesamt
                '--------------------------------------------------
                Zeile = PrintGetLabel("Label115") & " kg"
                ' Right alignment: the text's measured width is subtracted from the column's right
                ' edge. Example: a value 40 points wide at 60 mm gives x = 170.08 − 40 = 130.08,
                ' so the text ends at 60 mm.
                Dim Laenge As XSize = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                Dim lhValue = CStr(CSng(Laenge.Width))

                ' The value label and " kg" are measured together, so the unit is part of the
                ' right-aligned text.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 60 * mmInPoint - lhValue, 137 * mmInPoint)

                Zeile = PrintGetLabel("Label113") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 60 * mmInPoint - lhValue, 141 * mmInPoint)


                Zeile = PrintGetLabel("Label111") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 60 * mmInPoint - lhValue, 145 * mmInPoint)

                Zeile = PrintGetLabel("Label109") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 60 * mmInPoint - lhValue, 149 * mmInPoint)

                Zeile = PrintGetLabel("Label77") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 60 * mmInPoint - lhValue, 153 * mmInPoint)

                Zeile = PrintGetLabel("Label73") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 60 * mmInPoint - lhValue, 157 * mmInPoint)


                ' GG---------------------------------------------

                label = PrintGetLabelSelf("LabelGG")
                ' The label's colour decides the style of the total weight. If it is not red, the
                ' total and its limit line are black. If it is red, they are drawn in red and the
                ' PictureBox3 image is added next to the number.
                If label.ForeColor <> Color.Red Then
                    Zeile = label.Text & " kg"
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 60 * mmInPoint - lhValue, 162 * mmInPoint)

                    ' Label64 ends at 55 mm and Label65 starts at 56 mm on row 166, so the two
                    ' texts meet with a 1 mm gap, whatever their lengths.
                    Zeile = PrintGetLabel("Label64")
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 55 * mmInPoint - lhValue, 166 * mmInPoint)
                    Zeile = PrintGetLabel("Label65")
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 56 * mmInPoint, 166 * mmInPoint)
                Else
                    ' rot

                    Zeile = label.Text & " kg"
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Red), 60 * mmInPoint - lhValue, 162 * mmInPoint)

                    tempImage = PrintGetPicture("PictureBox3")
                    If Not tempImage Is Nothing Then
                        ' The image's left edge is 6 mm left of where the red number starts (54 mm
                        ' instead of 60 mm minus the same width), and 3 mm above its row.
                        ' DrawImage without a size draws the image at its own size.
                        Dim xg As Integer = CInt(54 * mmInPoint - lhValue)
                        gfx.DrawImage(tempImage, xg, 159 * mmInPoint)
                    End If

                    Zeile = PrintGetLabel("Label64")
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Red), 55 * mmInPoint - lhValue, 166 * mmInPoint)
                    Zeile = PrintGetLabel("Label65")
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Red), 56 * mmInPoint, 166 * mmInPoint)
                End If

                ' The total's percentage is left-aligned at 62 mm, just right of the total
                ' column's 60 mm edge. A "%" and a space are placed between the two label texts.
                Zeile = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 62 * mmInPoint, 162 * mmInPoint)

                ' Spalte VA
                Zeile = PrintGetLabel("Label127")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 62 * mmInPoint, 141 * mmInPoint)
                Zeile = PrintGetLabel("Label132")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 90 * mmInPoint, 141 * mmInPoint)


                Zeile = PrintGetLabel("Label126")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 62 * mmInPoint, 145 * mmInPoint)
                Zeile = PrintGetLabel("Label131")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 90 * mmInPoint, 145 * mmInPoint)

                Zeile = PrintGetLabel("Label125")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 62 * mmInPoint, 149 * mmInPoint)
                Zeile = PrintGetLabel("Label130")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 90 * mmInPoint, 149 * mmInPoint)

                Zeile = PrintGetLabel("Label124")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 62 * mmInPoint, 153 * mmInPoint)
                Zeile = PrintGetLabel("Label129")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 90 * mmInPoint, 153 * mmInPoint)

                Zeile = PrintGetLabel("Label118")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 62 * mmInPoint, 157 * mmInPoint)
                Zeile = PrintGetLabel("Label128")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 90 * mmInPoint, 157 * mmInPoint)


                ' VA Spalte

                Zeile = PrintGetLabel("Label78") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 138 * mmInPoint - lhValue, 137 * mmInPoint)

                Zeile = PrintGetLabel("Label83") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 138 * mmInPoint - lhValue, 141 * mmInPoint)

                Zeile = PrintGetLabel("Label88") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 138 * mmInPoint - lhValue, 145 * mmInPoint)

                Zeile = PrintGetLabel("Label93") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 138 * mmInPoint - lhValue, 149 * mmInPoint)

                Zeile = PrintGetLabel("Label98") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 138 * mmInPoint - lhValue, 153 * mmInPoint)

                Zeile = PrintGetLabel("Label103") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 138 * mmInPoint - lhValue, 157 * mmInPoint)

                ' "Total:" shares row 162 with the bold totals of all three columns.
                Zeile = "Total:"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 10 * mmInPoint, 162 * mmInPoint)

                ' Achslast VA total
                label = PrintGetLabelSelf("LabelVA")
                ' Same colour rule as for the total weight, with the VA total right-aligned to 138
                ' mm.
                If label.ForeColor <> Color.Red Then
                    Zeile = label.Text & " kg"
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 138 * mmInPoint - lhValue, 162 * mmInPoint)

                    ' LKW Zufahrt total 
                    Zeile = PrintGetLabel("Label57")
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 133 * mmInPoint - lhValue, 166 * mmInPoint)
                    Dim larray() As String
                    Zeile = PrintGetLabel("Label35")
                    ' Texts shorter than 20 characters are drawn on one line. Longer texts are
                    ' split at commas and only the first two parts are drawn: the part before the
                    ' first comma on row 166, the part after it in red on row 170 at 125 mm. The
                    ' PictureBox3 image goes at 120 mm on row 166. A text of 20 or more characters
                    ' must contain a comma, because larray(1) is read without a check and a
                    ' missing part ends in Err_Handle.
                    If Zeile.Length < 20 Then
                        gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 134 * mmInPoint, 166 * mmInPoint)
                    Else
                        larray = Zeile.Split(","c)
                        gfx.DrawString(larray(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 134 * mmInPoint, 166 * mmInPoint)
                        gfx.DrawString(larray(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Red), 125 * mmInPoint, 170 * mmInPoint)
                        tempImage = PrintGetPicture("PictureBox3")
                        If Not tempImage Is Nothing Then
                            gfx.DrawImage(tempImage, 120 * mmInPoint, 166 * mmInPoint)
                        End If
                    End If
                Else
                    ' rot
                    Zeile = label.Text & " kg"
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Red), 138 * mmInPoint - lhValue, 162 * mmInPoint)

                    tempImage = PrintGetPicture("PictureBox3")
                    If Not tempImage Is Nothing Then
                        Dim xg As Integer = CInt(132 * mmInPoint - lhValue)
                        gfx.DrawImage(tempImage, xg, 159 * mmInPoint)
                    End If


                    ' LKW Zufahrt total 
                    Zeile = PrintGetLabel("Label57")
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Red), 133 * mmInPoint - lhValue, 166 * mmInPoint)

                    Zeile = PrintGetLabel("Label35")
                    ' Here a short Label35 text is drawn red. For a long text, the first part
                    ' stays black and the second part goes red on row 170, but at 134 mm rather
                    ' than the 125 mm used in the black branch.
                    If Zeile.Length < 20 Then
                        gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Red), 134 * mmInPoint, 166 * mmInPoint)
                    Else
                        Dim larray() As String

                        larray = Zeile.Split(","c)
                        gfx.DrawString(larray(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 134 * mmInPoint, 166 * mmInPoint)
                        gfx.DrawString(larray(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Red), 134 * mmInPoint, 170 * mmInPoint)

                        tempImage = PrintGetPicture("PictureBox3")
                        If Not tempImage Is Nothing Then
                            gfx.DrawImage(tempImage, 120 * mmInPoint, 166 * mmInPoint)
                        End If

                    End If
                End If

                'VA Prozentanteile 
                Zeile = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 140 * mmInPoint, 162 * mmInPoint)

                ' HA Spalte   
                Zeile = PrintGetLabel("Label74") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 221 * mmInPoint - lhValue, 137 * mmInPoint)

                Zeile = PrintGetLabel("Label81") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 221 * mmInPoint - lhValue, 141 * mmInPoint)

                Zeile = PrintGetLabel("Label86") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 221 * mmInPoint - lhValue, 145 * mmInPoint)

                Zeile = PrintGetLabel("Label91") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 221 * mmInPoint - lhValue, 149 * mmInPoint)

                Zeile = PrintGetLabel("Label96") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 221 * mmInPoint - lhValue, 153 * mmInPoint)

                Zeile = PrintGetLabel("Label101") & " kg"
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 221 * mmInPoint - lhValue, 157 * mmInPoint)

                ' Achslast HA total
                label = PrintGetLabelSelf("LabelHA")
                ' Same colour rule again, with the HA total right-aligned to 221 mm, Label58
                ' ending at 216 mm and Label53 starting at 217 mm on row 166.
                If label.ForeColor <> Color.Red Then

                    Zeile = label.Text & " kg"
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 221 * mmInPoint - lhValue, 162 * mmInPoint)
                    Zeile = PrintGetLabel("Label58")
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 216 * mmInPoint - lhValue, 166 * mmInPoint)
                    Zeile = PrintGetLabel("Label53")
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 217 * mmInPoint, 166 * mmInPoint)
                Else
                    ' rot

                    Zeile = label.Text & " kg"
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Red), 221 * mmInPoint - lhValue, 162 * mmInPoint)

                    tempImage = PrintGetPicture("PictureBox3")
                    If Not tempImage Is Nothing Then
                        ' The icon's left edge is 6 mm left of where the red HA number starts.
                        Dim xg As Integer = CInt(215 * mmInPoint - lhValue)
                        gfx.DrawImage(tempImage, xg, 159 * mmInPoint)
                    End If
                    Zeile = PrintGetLabel("Label58")
                    Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
                    lhValue = CStr(CSng(Laenge.Width))
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Red), 216 * mmInPoint - lhValue, 166 * mmInPoint)
                    Zeile = PrintGetLabel("Label53")
                    gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Red), 217 * mmInPoint, 166 * mmInPoint)
                End If

                'HA Prozentanteile
                Zeile = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                ' The HA percentage is left-aligned at 223 mm, 2 mm right of the HA column's right
                ' edge.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 223 * mmInPoint, 162 * mmInPoint)

                ' Used only by the dimension labels below, which are centred on their x coordinate
                ' instead of starting there. Texts drawn without it start at their x.
                Dim format As New XStringFormat
                format.Alignment = XStringAlignment.Center

                ' die Zeichnung beschriften
                ' Labels
                Zeile = "VA"
                ' These labels all fall inside the area covered by the PictureBox2 image, drawn
                ' earlier. VA and HA mark the axles at 130 mm and 212 mm, 82 mm apart.
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 130 * mmInPoint, 112 * mmInPoint, format)
                Zeile = "HA"
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 212 * mmInPoint, 112 * mmInPoint, format)

                ' Top dimension row at 49 mm: Z centred at 135 mm, the body length at 187 mm and Y
                ' at 243 mm.
                Zeile = PrintGetLabel("LabelZeichnungZ")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 135 * mmInPoint, 49 * mmInPoint, format)
                Zeile = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 187 * mmInPoint, 49 * mmInPoint, format)
                Zeile = PrintGetLabel("LabelZeichnungY")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 243 * mmInPoint, 49 * mmInPoint, format)
                ' A is right-aligned to 235 mm instead of centred, so its text ends there whatever
                ' its length.
                Zeile = PrintGetLabel("LabelZeichnungA")
                Laenge = gfx.MeasureString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                lhValue = CStr(CSng(Laenge.Width))
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 235 * mmInPoint - lhValue, 68 * mmInPoint)
                Zeile = PrintGetLabel("Label33")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 187 * mmInPoint, 77 * mmInPoint, format)
                ' Label61 uses a 7-point font and starts at 141 mm, without centring.
                Zeile = PrintGetLabel("Label61")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 141 * mmInPoint, 94 * mmInPoint)
                ' The lower dimensions: X1 and X2 on one line at 116 mm, centred at 159 mm and 200
                ' mm, and the wheelbase at 121 mm, centred at 172 mm.
                Zeile = PrintGetLabel("LabelZeichnungX1")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 159 * mmInPoint, 116 * mmInPoint, format)
                Zeile = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 200 * mmInPoint, 116 * mmInPoint, format)
                Zeile = PrintGetLabel("LabelZeichnungWB")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 172 * mmInPoint, 121 * mmInPoint, format)

                ' The overhang value follows the same colour rule as the totals. When it is red,
                ' the PictureBox3 image is placed at 231 mm and 110 mm, 6 mm above the value,
                ' which is centred at the same x.
                label = PrintGetLabelSelf("LabelZeichnungUeberhang")
                If label.ForeColor <> Color.Red Then
                    gfx.DrawString(label.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Black), 231 * mmInPoint, 116 * mmInPoint, format)
                Else
                    gfx.DrawString(label.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(Color.Red), 231 * mmInPoint, 116 * mmInPoint, format)
                    tempImage = PrintGetPicture("PictureBox3")
                    If Not tempImage Is Nothing Then
                        gfx.DrawImage(tempImage, 231 * mmInPoint, 110 * mmInPoint)
                    End If
                End If

                ' The overhang percentage is centred at 231 mm on the line below the value, with "
                ' % " between its two label texts.
                Zeile = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                gfx.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New System.Drawing.SolidBrush(Color.Black), 231 * mmInPoint, 120 * mmInPoint, format)

                'Save the document...
                If Not dialog.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then dialog.FileName += ".pdf" ' wenn manuell eingegeben
                ' A file held open by another program cannot be overwritten, so the user is asked
                ' to close it and retry. Cancel ends the export without saving.
                If File.Exists(dialog.FileName) Then
                    'DateiName kann nicht ueberschrieben werden, wenn sie noch geoeffnet ist !!
                    While FileInUse(dialog.FileName)
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & Chr(13) & dialog.FileName & Chr(13) & Chr(13) & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    End While
                End If
                ' Save runs only after the whole page has been drawn. If it fails, for example on
                ' a folder without write access, control jumps to Err_Handle.
                document.Save(dialog.FileName)

                ' ... and start a viewer.
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Process.Start(dialog.FileName)
                End If
            End If

        End With
        ' Keeps the normal path, including a cancelled dialog, from running into the error handler
        ' below it.
        Exit Sub
' Reached only by the jump set up with On Error. An error from starting the viewer also lands
' here, after the file has already been saved.
Err_Handle:
        ' The message carries the description of the error that occurred.
        eMessage = "Create PDF operation failed..." & Chr(13) & Chr(13) & Err.Description
        MessageBox.Show(eMessage, "AXLE-LOAD 2.0 - Create PDF operation failed", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
    End Sub

#End Region

End Class
