' Exports the current axle-load calculation shown on the form to a one-page A4 landscape PDF with
' PDFsharp. The user first picks a target file. The code then loads settings.dat, creating it with
' defaults when it is missing, and draws a frame, a footer, a logo and a picture. Texts, label
' values and pictures are copied from the form's controls through PrintGetLabel,
' PrintGetLabelSelf, PrintGetTextBox and PrintGetPicture into fixed millimetre positions. Where a
' form label is shown in red, the PDF repeats that red highlight and adds the picture from
' PictureBox3. Option Strict Off lets the Double results of millimetre arithmetic be assigned to
' Integer and String variables by implicit conversion.
Option Strict Off
Option Explicit On

Imports System.IO

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the whole page in memory and writes the PDF file only after every drawing step has
    ''' run. An error while drawing therefore leaves no new PDF on disk. An error while starting the
    ''' viewer comes after the file has already been saved.
    ''' </summary>
    Private Sub PDF2AKuehlSELLAVIO()
        ' Any runtime error in the whole export, including reading settings, drawing, saving and
        ' starting the viewer, jumps to the label at the end. The user then sees a message with
        ' the error description.
        On Error GoTo err
        ' The With block targets the dialog, so every member starting with a dot belongs to it.
        ' That includes .FileName, which is used further down as the save path and in the footer.
        With New SaveFileDialog
            ' The folder of the selected tab's Name (the file path) is the start folder of the
            ' dialog. An empty name falls back to the root of drive C.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' Only the directory part of the path stored in the tab's Name is kept as the
                ' dialog's start folder.
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The proposed file name comes from GetPDFDateiNamen, which is given the same tab
            ' name.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            ' When the dialog is not confirmed with OK, none of the body runs. Control then
            ' reaches the Exit Sub before the error label, so no PDF is produced.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim einsdat As cls_PropertyBag(Of String, String)
                einsdat = New cls_PropertyBag(Of String, String)
                Dim pfad As String
                ' The settings file is looked up in the application's base directory. The file
                ' name is appended directly, because BaseDirectory normally ends with a path
                ' separator.
                pfad = System.AppDomain.CurrentDomain.BaseDirectory
                pfad &= "settings.dat"
                If Not (System.IO.File.Exists(pfad)) Then
                    Dim ein As New EinstellungenDialog()
                    ' On first use the file is created with default values, so the read below
                    ' always finds a file to load.
                    Call ein.ErzeugeStandardEinstellungsFile(pfad)
                End If
                ' Values are then fetched by section and key, such as "Text"/"FirmenName". That
                ' value becomes the PDF author and the footer's company line.
                einsdat.ReadContentsFromFile(pfad)
                Dim Txt As String
                Txt = einsdat.GetValue("Text", "FirmenName")

                ' Create a new PDF document
                Dim document As New PdfDocument()
                ' These properties only fill the PDF's document information. They do not appear on
                ' the visible page.
                document.Info.Title = "AXLE-LOAD 2.0"
                document.Info.Author = einsdat.GetValue("Text", "FirmenName")
                document.Info.Subject = "Achslastberechnung"
                document.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"

                ' Create an empty page
                Dim page As PdfPage = document.AddPage()
                ' Every position below is a fixed millimetre value laid out for this landscape A4
                ' page. A different size or orientation would shift content away from the intended
                ' places.
                page.Size = PageSize.A4
                page.Orientation = PageOrientation.Landscape
                Dim Breite As Integer
                Dim Hoehe As Integer
                Dim ShpImage As System.Drawing.Image
                ShpImage = Nothing
                Dim RahmenBreite As Integer, RahmenHoehe As Integer

                ' Breite and Hoehe are the page size in points, rounded to whole numbers. They
                ' anchor everything that is measured from the right or bottom edge.
                Breite = CInt(page.Width)
                Hoehe = CInt(page.Height)
                RahmenBreite = CInt(page.Width)
                RahmenHoehe = CInt(page.Height)

                ' 2.834645669291339 is 72 / 25.4, the number of PDF points per millimetre, so
                ' every layout value written as "n * mmInPoint" is n millimetres. Here 10
                ' mm (28.35 pt) is removed so the frame leaves 5 mm on the left and the right.
                RahmenBreite -= 10 * mmInPoint
                ' Removing 20 mm from the height means the frame, which starts 15 mm below the
                ' top, ends 5 mm above the bottom edge. This matches the 5 mm side margins.
                RahmenHoehe -= 20 * mmInPoint

                ' Rect only carries the frame's width and height. Its position is passed
                ' separately to DrawRectangle.
                Dim Rect As New Rectangle
                Rect.Width = RahmenBreite
                Rect.Height = RahmenHoehe
                ' Get an XGraphics object for drawing
                Dim gfx As XGraphics = XGraphics.FromPdfPage(page)

                Dim myPen As New XPen(XColor.FromArgb(255, 0, 0))

                ' The frame's top-left corner is at (5 mm, 15 mm). Nothing drawn by this method
                ' sits in the strip above it.
                gfx.DrawRectangle(New Pen(Color.Black), 5 * mmInPoint, 15 * mmInPoint, Rect.Width, Rect.Height)

                ' The footer rule lies 18 mm above the bottom and spans the frame's full width.
                ' Together with the frame's lower edge it encloses the band that holds the company
                ' name.
                gfx.DrawLine(New Pen(Color.Black), 5 * mmInPoint, Hoehe - 18 * mmInPoint, Breite - 5 * mmInPoint, Hoehe - 18 * mmInPoint)

                ' PrintGetPicture returns the image of the named control, or Nothing. The position
                ' is given directly in points while the size is given in millimetres. 298 pt is
                ' about 105.1 mm and 142 pt is about 50.1 mm. The 152 × 77 mm picture therefore
                ' covers roughly 105–257 mm across and 50–127 mm down, the area the dimension
                ' labels further down are placed on.
                ShpImage = PrintGetPicture("PictureBox2")
                If Not (ShpImage Is Nothing) Then
                    Dim BPosX As Integer, BPosy As Integer
                    Dim BImageBreite As Integer, BImageHoehe As Integer
                    BPosX = 298
                    BPosy = 142
                    BImageBreite = 152
                    BImageHoehe = 77
                    ' Storing the product back into an Integer rounds it: 152 mm gives 430.87,
                    ' stored as 431 pt, and 77 mm gives 218.27, stored as 218 pt.
                    BImageBreite *= mmInPoint
                    BImageHoehe *= mmInPoint
                    gfx.DrawImage(ShpImage, BPosX, BPosy, BImageBreite, BImageHoehe)
                End If
                ' Draw the text
                Txt = einsdat.GetValue("Text", "FirmenName")
                ' The company name is drawn in 16 pt bold with its baseline 10 mm above the page
                ' bottom. That puts it between the footer rule and the frame's lower edge.
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), Brushes.Black, 10 * mmInPoint, Hoehe - 10 * mmInPoint)
                Txt = ""
                ' FirmenLogo holds a path to an image file. An empty or nonexistent path skips the
                ' logo without a message. A file that cannot be loaded as a bitmap raises an error
                ' and jumps to the error handler.
                Txt = einsdat.GetValue("Text", "FirmenLogo")
                If Txt <> String.Empty Then
                    If File.Exists(Txt) Then
                        Dim Image1 As System.Drawing.Image
                        Image1 = New Bitmap(Txt)
                        If Not Image1 Is Nothing Then
                            Dim OriginalWidth As Integer
                            Dim OriginalHeight As Integer

                            ' The pixel dimensions are used directly as point sizes. The logo must
                            ' fit a 50 × 30 mm box (about 141.7 × 85.0 pt) whose top-right corner
                            ' is 7 mm from the right edge and 17 mm from the top, 2 mm inside the
                            ' frame's corner.
                            OriginalWidth = Image1.Width
                            OriginalHeight = Image1.Height
                            Dim TI1 As Integer = OriginalWidth
                            Dim TI4 As Integer = OriginalHeight
                            ' A logo that already fits the box is drawn at its own size without
                            ' scaling.
                            If OriginalWidth <= 50 * mmInPoint And OriginalHeight <= 30 * mmInPoint Then
                                gfx.DrawImage(Image1, Breite - OriginalWidth - 7 * mmInPoint, 17 * mmInPoint, OriginalWidth, OriginalHeight)
                            Else
                                ' A logo that is too wide is divided by OriginalWidth / (50 mm).
                                ' Both sides shrink by the same factor, so the width becomes 50 mm
                                ' and the aspect ratio is kept. For example, 400 × 300 gives a
                                ' factor of 400 / 141.73 ≈ 2.822, resulting in 142 × 106.
                                If OriginalWidth > 50 * mmInPoint Then
                                    TI1 = CInt(OriginalWidth / (OriginalWidth / (50 * mmInPoint)))
                                    TI4 = CInt(OriginalHeight / (OriginalWidth / (50 * mmInPoint)))
                                    OriginalWidth = TI1
                                    OriginalHeight = TI4
                                    ' If the scaled height still exceeds 30 mm, a second uniform
                                    ' scaling brings the height to 30 mm. Continuing the example,
                                    ' 106 / 85.04 ≈ 1.246 turns 142 × 106 into 114 × 85.
                                    If TI4 > 30 * mmInPoint Then
                                        Dim TI2 As Integer = CInt(TI4 / (TI4 / (30 * mmInPoint)))
                                        Dim TI3 As Integer = CInt(TI1 / (TI4 / (30 * mmInPoint)))
                                        OriginalWidth = TI3
                                        OriginalHeight = TI2
                                    End If
                                    ' Subtracting the final width from Breite keeps the logo's
                                    ' right edge 7 mm from the page edge, whatever width the
                                    ' scaling produced.
                                    gfx.DrawImage(Image1, Breite - OriginalWidth - 7 * mmInPoint, 17 * mmInPoint, OriginalWidth, OriginalHeight)
                                Else
                                    ' This case covers a logo within 50 mm wide but taller than 30
                                    ' mm. It is scaled by OriginalHeight / (30 mm), so the height
                                    ' becomes 30 mm. For example, 100 × 200 gives a factor of 200
                                    ' / 85.04 ≈ 2.352, resulting in 43 × 85.
                                    If OriginalHeight > 30 * mmInPoint Then
                                        TI1 = CInt(OriginalWidth / (OriginalHeight / (30 * mmInPoint)))
                                        TI4 = CInt(OriginalHeight / (OriginalHeight / (30 * mmInPoint)))
                                        OriginalWidth = TI1
                                        OriginalHeight = TI4
                                        If TI1 > 50 * mmInPoint Then
                                            Dim TI2 As Integer = CInt(TI4 / (TI4 / (50 * mmInPoint)))
                                            Dim TI3 As Integer = CInt(TI1 / (TI4 / (50 * mmInPoint)))
                                            OriginalWidth = TI3
                                            OriginalHeight = TI2
                                        End If
                                        gfx.DrawImage(Image1, Breite - OriginalWidth - 7 * mmInPoint, 17 * mmInPoint, OriginalWidth, OriginalHeight)
                                    End If
                                End If
                            End If
                        End If
                        ' Disposing the bitmap after drawing releases the logo file, which GDI+
                        ' keeps open while a Bitmap loaded from it is alive.
                        Image1.Dispose()
                    End If
                End If
                ' The left footer holds the current date and time, in the current culture's
                ' default format, then three spaces, then the name GetFileNameWithoutPath returns
                ' for the chosen file. It is drawn in 7 pt, 2 mm above the bottom and below the
                ' frame.
                Txt = Date.Now & "   " & GetFileNameWithoutPath(.FileName)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 7), Brushes.Black, 5 * mmInPoint, Hoehe - 2 * mmInPoint)
                Txt = "AXLE-LOAD 2.0"
                Dim Textbreite As String
                ' Measuring the text first lets its end fall 5 mm from the right edge, level with
                ' the frame's right side. Every right-aligned value below uses this same
                ' measure-then-subtract pattern.
                Dim messure As XSize = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 7))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 7), Brushes.Black, Breite - Textbreite - 5 * mmInPoint, Hoehe - 2 * mmInPoint)

                ' The heading is the first line inside the frame: a fixed word followed by the
                ' texts of Label43 and Label1, in 11 pt bold.
                Txt = "Achslastberechnung " & " " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), Brushes.Black, 10 * mmInPoint, 22 * mmInPoint)

                ' The contents of the text boxes TextKunde and TextFzg are printed unchanged. The
                ' header lines run 5 mm apart, starting at 27 mm.
                Txt = PrintGetTextBox("TextKunde")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 10), Brushes.Black, 10 * mmInPoint, 27 * mmInPoint)

                Txt = PrintGetTextBox("TextFzg")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 10), Brushes.Black, 10 * mmInPoint, 32 * mmInPoint)

                Dim ZulVA As String
                Dim ZulHA As String
                Dim ZulGG As String
                ZulVA = PrintGetTextBox("TextZulVA")
                ZulHA = PrintGetTextBox("TextZulHA")
                ZulGG = PrintGetTextBox("TextZulGG")
                ' An empty permitted value is replaced by "____". The printed line then shows an
                ' underscore gap before "kg" instead of the unit right after the colon.
                If ZulVA = String.Empty Then
                    ZulVA = "____"
                End If
                If ZulHA = String.Empty Then
                    ZulHA = "____"
                End If
                If ZulGG = String.Empty Then
                    ZulGG = "____"
                End If
                ' All three permitted values share one 8 pt line, separated by vertical bars.
                Txt = "Zul. Achslast VA: " & ZulVA & " kg | Zul. Achslast HA: " & ZulHA & " kg | Zul. GG: " & ZulGG & " kg"
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 10 * mmInPoint, 37 * mmInPoint)

                ' The remaining header lines continue the 5 mm spacing at 42, 47 and 52 mm.
                Txt = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 10), Brushes.Black, 10 * mmInPoint, 42 * mmInPoint)

                Txt = ("Ladebordwand: " & PrintGetTextBox("TextSELLAVIO"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 10), Brushes.Black, 10 * mmInPoint, 47 * mmInPoint)

                Txt = ("Kühlgerät: " & PrintGetTextBox("TextKuehlGeraet"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 10), Brushes.Black, 10 * mmInPoint, 52 * mmInPoint)

                Txt = ("Z =" & vbTab & "Mitte VA bis Aufbaubeginn")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 10 * mmInPoint, 99 * mmInPoint)

                Txt = ("AL =" & vbTab & "Aufbaulänge außen")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 10 * mmInPoint, 102 * mmInPoint)

                Txt = ("Y =" & vbTab & "Breite der Ladebordwand")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 10 * mmInPoint, 105 * mmInPoint)

                Txt = ("WB =" & vbTab & "Radstand")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 10 * mmInPoint, 108 * mmInPoint)

                Txt = ("X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 10 * mmInPoint, 111 * mmInPoint)

                Txt = ("X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 10 * mmInPoint, 114 * mmInPoint)

                Txt = ("A1 =" & vbTab & "Schwerpunkt des Kühlgerätes")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 10 * mmInPoint, 117 * mmInPoint)

                Txt = ("A2 =" & vbTab & "Schwerpunkt der Ladebordwand")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 10 * mmInPoint, 120 * mmInPoint)

                ' The weight table has its header at 133 mm and a rule at 134 mm. Six rows follow
                ' every 4 mm from 137 to 157 mm, then a rule at 158 mm, totals at 162 mm and a
                ' line beneath at 166 mm. Row names sit at 10 mm and Gesamt values end at 60 mm.
                ' Two text columns start at 62 and 90 mm, VA values end at 138 mm and HA values
                ' end at 221 mm.
                Txt = ("Gewichte")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 10 * mmInPoint, 133 * mmInPoint)

                Txt = ("Gesamt")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 46 * mmInPoint, 133 * mmInPoint)

                Txt = ("VA")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 128 * mmInPoint, 133 * mmInPoint)

                Txt = ("HA")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 210 * mmInPoint, 133 * mmInPoint)

                ' The thin 0.2 rule stops 25 mm before the right page edge, 20 mm inside the
                ' frame.
                gfx.DrawLine(New Pen(Color.Black, 0.2), 10 * mmInPoint, 134 * mmInPoint, Breite - 25 * mmInPoint, 134 * mmInPoint)

                ' The row names come from six labels. Rows across the Gesamt, VA and HA columns
                ' are paired only by their y value, so reordering one column requires the same
                ' change in all of them.
                Txt = (PrintGetLabel("Label80"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 10 * mmInPoint, 137 * mmInPoint)

                Txt = (PrintGetLabel("Label85"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 10 * mmInPoint, 141 * mmInPoint)

                Txt = (PrintGetLabel("Label90"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 10 * mmInPoint, 145 * mmInPoint)

                Txt = (PrintGetLabel("Label95"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 10 * mmInPoint, 149 * mmInPoint)

                Txt = (PrintGetLabel("Label100"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 10 * mmInPoint, 153 * mmInPoint)

                Txt = (PrintGetLabel("Label105"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 10 * mmInPoint, 157 * mmInPoint)

                gfx.DrawLine(New Pen(Color.Black, 0.2), 10 * mmInPoint, 158 * mmInPoint, Breite - 25 * mmInPoint, 158 * mmInPoint)

                ' Each Gesamt value gets " kg" appended and starts at 60 mm minus its width, so
                ' all numbers end at 170.08 pt. For example, a text 20 pt wide starts at 150.08
                ' pt.
                Txt = (PrintGetLabel("Label115") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 60 * mmInPoint - Textbreite, 137 * mmInPoint)

                Txt = (PrintGetLabel("Label113") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 60 * mmInPoint - Textbreite, 141 * mmInPoint)

                Txt = (PrintGetLabel("Label111") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 60 * mmInPoint - Textbreite, 145 * mmInPoint)

                Txt = (PrintGetLabel("Label109") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 60 * mmInPoint - Textbreite, 149 * mmInPoint)

                Txt = (PrintGetLabel("Label77") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 60 * mmInPoint - Textbreite, 153 * mmInPoint)

                Txt = (PrintGetLabel("Label73") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 60 * mmInPoint - Textbreite, 157 * mmInPoint)
                Dim LabelGG As Windows.Forms.Label
                ' PrintGetLabelSelf returns the label control itself, not only its text, so its
                ' ForeColor can be tested. Any colour other than red prints the bold total in
                ' black.
                LabelGG = PrintGetLabelSelf("LabelGG")
                If LabelGG.ForeColor <> Color.Red Then
                    messure = gfx.MeasureString(LabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(LabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 60 * mmInPoint - Textbreite, 162 * mmInPoint)

                    Txt = PrintGetLabel("Label64")
                    messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                    Textbreite = CSng(messure.Width)
                    ' Label64 is right-aligned to 55 mm and Label65 starts at 56 mm, so the two
                    ' texts meet around a 1 mm gap on the 166 mm line.
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 55 * mmInPoint - Textbreite, 166 * mmInPoint)

                    Txt = PrintGetLabel("Label65")
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 56 * mmInPoint, 166 * mmInPoint)
                Else
                    messure = gfx.MeasureString(LabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(LabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Red, 60 * mmInPoint - Textbreite, 162 * mmInPoint)
                    ' In the red case, the picture from PictureBox3 starts at 54 mm minus the
                    ' total's width, which Textbreite still holds from the measurement just above.
                    ' That places it 6 mm left of where the red total begins, at 159 mm, and draws
                    ' it at its own size.
                    ShpImage = PrintGetPicture("PictureBox3")
                    If Not (ShpImage Is Nothing) Then
                        Dim BPosX As Integer
                        BPosX = CInt(54 * mmInPoint - Textbreite)
                        gfx.DrawImage(ShpImage, BPosX, 159 * mmInPoint)
                    End If
                    ' In the red state, the line under the total is drawn in red as well.
                    Txt = PrintGetLabel("Label64")
                    messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Red, 55 * mmInPoint - Textbreite, 166 * mmInPoint)

                    Txt = PrintGetLabel("Label65")
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Red, 56 * mmInPoint, 166 * mmInPoint)
                End If



                ' The percentage from Label119, followed by "% " and Label117, follows the Gesamt
                ' column on the totals row. It stays black in both states.
                Txt = (PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 62 * mmInPoint, 162 * mmInPoint)

                ' This second text block fills only rows 141 to 157 and leaves row 137 empty.
                ' Texts are left-aligned in pairs at 62 mm and 90 mm.
                Txt = (PrintGetLabel("Label127"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 62 * mmInPoint, 141 * mmInPoint)

                Txt = (PrintGetLabel("Label132"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 90 * mmInPoint, 141 * mmInPoint)

                Txt = (PrintGetLabel("Label126"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 62 * mmInPoint, 145 * mmInPoint)

                Txt = (PrintGetLabel("Label131"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 90 * mmInPoint, 145 * mmInPoint)

                Txt = (PrintGetLabel("Label125"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 62 * mmInPoint, 149 * mmInPoint)

                Txt = (PrintGetLabel("Label130"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 90 * mmInPoint, 149 * mmInPoint)

                Txt = (PrintGetLabel("Label124"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 62 * mmInPoint, 153 * mmInPoint)

                Txt = (PrintGetLabel("Label129"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 90 * mmInPoint, 153 * mmInPoint)

                Txt = (PrintGetLabel("Label118"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 62 * mmInPoint, 157 * mmInPoint)

                Txt = (PrintGetLabel("Label128"))
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 90 * mmInPoint, 157 * mmInPoint)

                ' The VA column follows the same pattern, ending at 138 mm. Each row reads its own
                ' fixed label, so the row-to-label mapping lives only in these lines.
                Txt = (PrintGetLabel("Label78") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 138 * mmInPoint - Textbreite, 137 * mmInPoint)

                Txt = (PrintGetLabel("Label83") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 138 * mmInPoint - Textbreite, 141 * mmInPoint)

                Txt = (PrintGetLabel("Label88") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 138 * mmInPoint - Textbreite, 145 * mmInPoint)

                Txt = (PrintGetLabel("Label93") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 138 * mmInPoint - Textbreite, 149 * mmInPoint)

                Txt = (PrintGetLabel("Label98") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 138 * mmInPoint - Textbreite, 153 * mmInPoint)

                Txt = (PrintGetLabel("Label103") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 138 * mmInPoint - Textbreite, 157 * mmInPoint)

                ' "Total:" labels the 162 mm row for all three value columns.
                Txt = ("Total:")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 10 * mmInPoint, 162 * mmInPoint)
                Dim Label_VA As Windows.Forms.Label
                ' The VA total gets the same red check as the Gesamt total. Its value ends at 138
                ' mm.
                Label_VA = PrintGetLabelSelf("LabelVA")
                If Label_VA.ForeColor <> Color.Red Then
                    messure = gfx.MeasureString(Label_VA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(Label_VA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 138 * mmInPoint - Textbreite, 162 * mmInPoint)

                    Txt = (PrintGetLabel("Label57"))
                    messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                    Textbreite = CSng(messure.Width)
                    ' Label57 is right-aligned to 133 mm and paired with Label35, which starts at
                    ' 134 mm.
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 133 * mmInPoint - Textbreite, 166 * mmInPoint)

                    Txt = PrintGetLabel("Label35")
                    ' A Label35 text shorter than 20 characters stays on one line. A longer one is
                    ' split at commas: the first part stays on the 166 mm line and the second goes
                    ' red onto 170 mm, with the PictureBox3 picture at (120 mm, 166 mm). Text
                    ' after a second comma is not printed. A long text without a comma has no
                    ' T(1), which raises an error and ends the export in the message box without
                    ' saving.
                    If Txt.Length < 20 Then
                        gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 134 * mmInPoint, 166 * mmInPoint)
                    Else
                        Dim T() As String
                        T = Txt.Split(",")
                        gfx.DrawString(T(0), New Font("Microsoft Sans Serif", 9), Brushes.Black, 134 * mmInPoint, 166 * mmInPoint)
                        ' In this branch, the second part starts at 125 mm, 9 mm left of the
                        ' first. The red branch below starts it at 134 mm instead.
                        gfx.DrawString(T(1), New Font("Microsoft Sans Serif", 9), Brushes.Red, 125 * mmInPoint, 170 * mmInPoint)
                        ShpImage = PrintGetPicture("PictureBox3")
                        If Not (ShpImage Is Nothing) Then
                            gfx.DrawImage(ShpImage, 120 * mmInPoint, 166 * mmInPoint)
                        End If
                    End If
                Else
                    messure = gfx.MeasureString(Label_VA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(Label_VA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Red, 138 * mmInPoint - Textbreite, 162 * mmInPoint)
                    ' The warning picture starts at 132 mm minus the red VA total's width, which
                    ' is 6 mm left of the total and at the same relative place as in the Gesamt
                    ' column.
                    ShpImage = PrintGetPicture("PictureBox3")
                    If Not (ShpImage Is Nothing) Then
                        Dim BPosX As Integer
                        BPosX = CInt(132 * mmInPoint - Textbreite)
                        gfx.DrawImage(ShpImage, BPosX, 159 * mmInPoint)
                    End If
                    Txt = (PrintGetLabel("Label57"))
                    messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Red, 133 * mmInPoint - Textbreite, 166 * mmInPoint)

                    Txt = PrintGetLabel("Label35")
                    If Txt.Length < 20 Then
                        gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Red, 134 * mmInPoint, 166 * mmInPoint)
                    Else
                        Dim T() As String
                        T = Txt.Split(",")
                        gfx.DrawString(T(0), New Font("Microsoft Sans Serif", 9), Brushes.Black, 134 * mmInPoint, 166 * mmInPoint)
                        gfx.DrawString(T(1), New Font("Microsoft Sans Serif", 9), Brushes.Red, 134 * mmInPoint, 170 * mmInPoint)
                        ShpImage = PrintGetPicture("PictureBox3")
                        If Not (ShpImage Is Nothing) Then
                            gfx.DrawImage(ShpImage, 120 * mmInPoint, 166 * mmInPoint)
                        End If
                    End If
                End If

                ' The VA percentage starts at 140 mm, 2 mm right of the column's right edge.
                Txt = (PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 140 * mmInPoint, 162 * mmInPoint)

                ' The HA column ends at 221 mm, with rows in the same order as Gesamt and VA.
                Txt = (PrintGetLabel("Label74") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 221 * mmInPoint - Textbreite, 137 * mmInPoint)

                Txt = (PrintGetLabel("Label81") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 221 * mmInPoint - Textbreite, 141 * mmInPoint)

                Txt = (PrintGetLabel("Label86") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 221 * mmInPoint - Textbreite, 145 * mmInPoint)

                Txt = (PrintGetLabel("Label91") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 221 * mmInPoint - Textbreite, 149 * mmInPoint)

                Txt = (PrintGetLabel("Label96") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 221 * mmInPoint - Textbreite, 153 * mmInPoint)

                Txt = (PrintGetLabel("Label101") & " kg")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 221 * mmInPoint - Textbreite, 157 * mmInPoint)
                Dim LabelHA As Windows.Forms.Label
                ' The HA total is handled like the VA total. The warning picture goes at 215 mm
                ' minus the width, Label58 ends at 216 mm and Label53 starts at 217 mm.
                LabelHA = PrintGetLabelSelf("LabelHA")
                If LabelHA.ForeColor <> Color.Red Then
                    messure = gfx.MeasureString(LabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(LabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 221 * mmInPoint - Textbreite, 162 * mmInPoint)

                    Txt = (PrintGetLabel("Label58"))
                    messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 216 * mmInPoint - Textbreite, 166 * mmInPoint)

                    Txt = PrintGetLabel("Label53")
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 217 * mmInPoint, 166 * mmInPoint)
                Else
                    messure = gfx.MeasureString(LabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(LabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Red, 221 * mmInPoint - Textbreite, 162 * mmInPoint)
                    ShpImage = PrintGetPicture("PictureBox3")
                    If Not (ShpImage Is Nothing) Then
                        Dim BPosX As Integer
                        BPosX = CInt(215 * mmInPoint - Textbreite)
                        gfx.DrawImage(ShpImage, BPosX, 159 * mmInPoint)
                    End If
                    Txt = (PrintGetLabel("Label58"))
                    messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 9))
                    Textbreite = CSng(messure.Width)
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Red, 216 * mmInPoint - Textbreite, 166 * mmInPoint)

                    Txt = PrintGetLabel("Label53")
                    gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Red, 217 * mmInPoint, 166 * mmInPoint)
                End If

                ' The HA percentage starts at 223 mm, 2 mm right of the HA column.
                Txt = (PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 9), Brushes.Black, 223 * mmInPoint, 162 * mmInPoint)
                ' Only the horizontal alignment is set. Any text drawn with this format is centred
                ' on the x value it is given.
                Dim format As New XStringFormat()
                format.Alignment = XStringAlignment.Center
                Txt = ("VA")
                ' The VA and HA markers are centred 82 mm apart, at 130 and 212 mm, 112 mm down,
                ' inside the picture's area.
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 130 * mmInPoint, 112 * mmInPoint, format)

                Txt = ("HA")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 212 * mmInPoint, 112 * mmInPoint, format)

                ' The three top dimension values sit at 49 mm, just above the picture's top edge
                ' at about 50 mm. They are centred at 135, 194 and 252 mm.
                Txt = PrintGetLabel("LabelZeichnungZ")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 135 * mmInPoint, 49 * mmInPoint, format)

                Txt = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 194 * mmInPoint, 49 * mmInPoint, format)

                Txt = PrintGetLabel("LabelZeichnungY")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 252 * mmInPoint, 49 * mmInPoint, format)

                ' A2 is right-aligned so that it ends at 249 mm. A1, below, is left-aligned from
                ' 141 mm at 72 mm.
                Txt = PrintGetLabel("LabelZeichnungA2")
                messure = gfx.MeasureString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                Textbreite = CSng(messure.Width)
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 249 * mmInPoint - Textbreite, 83 * mmInPoint)

                Txt = PrintGetLabel("LabelZeichnungA1")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 141 * mmInPoint, 72 * mmInPoint)

                Txt = (PrintGetLabel("Label33"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 194 * mmInPoint, 81 * mmInPoint, format)

                Txt = (PrintGetLabel("Label61"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 7), Brushes.Black, 140 * mmInPoint, 96 * mmInPoint)

                ' X1 and X2 are centred at 163 and 203 mm on the 116 mm line, and WB is centred at
                ' 173 mm on the 121 mm line, all within the picture.
                Txt = PrintGetLabel("LabelZeichnungX1")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 163 * mmInPoint, 116 * mmInPoint, format)

                Txt = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 203 * mmInPoint, 116 * mmInPoint, format)

                Txt = PrintGetLabel("LabelZeichnungWB")
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 173 * mmInPoint, 121 * mmInPoint, format)

                Dim LabelUeberhang As Windows.Forms.Label
                ' The overhang value gets the same red check as the totals. When it is red, the
                ' warning picture is placed at (233 mm, 110 mm), above the value.
                LabelUeberhang = PrintGetLabelSelf("LabelZeichnungUeberhang")
                If LabelUeberhang.ForeColor <> Color.Red Then
                    gfx.DrawString(LabelUeberhang.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 233 * mmInPoint, 116 * mmInPoint, format)
                Else
                    gfx.DrawString(LabelUeberhang.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Red, 233 * mmInPoint, 116 * mmInPoint, format)
                    ShpImage = PrintGetPicture("PictureBox3")
                    If Not (ShpImage Is Nothing) Then
                        gfx.DrawImage(ShpImage, 233 * mmInPoint, 110 * mmInPoint)
                    End If
                End If


                ' The overhang percentage is centred under the overhang value, 4 mm lower.
                Txt = (PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63"))
                gfx.DrawString(Txt, New Font("Microsoft Sans Serif", 8), Brushes.Black, 233 * mmInPoint, 120 * mmInPoint, format)
                ' The extension is appended only when missing. The comparison ignores case, so a
                ' name already ending in ".PDF" is not given a second extension.
                If Not (.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase)) Then
                    .FileName = .FileName & ".pdf"
                End If
                ' The in-use check only runs for an existing file, because a file that does not
                ' exist yet cannot be held open.
                If File.Exists(.FileName) Then
                    ' While the target file is held open by another program, the user is asked to
                    ' close it. Retry checks again. Cancel ends the export without saving.
                    While FileInUse(.FileName)
                        ' Any answer other than Cancel loops back to FileInUse, so the prompt
                        ' repeats for as long as the file stays in use.
                        Select Case MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & .FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning)
                            Case Windows.Forms.DialogResult.Cancel
                                Exit Sub
                            Case Else
                                'Retry - weiter wie bisher
                        End Select
                    End While
                End If
                ' Save the document...
                document.Save(.FileName)
                ' ...and start a viewer.
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' The viewer starts only on Yes. If starting it fails, the error handler still
                    ' runs, but the PDF has already been saved.
                    System.Diagnostics.Process.Start(.FileName)
                End If
            End If
        End With
        ' Without this exit, the normal path would fall through into the error label and always
        ' show the failure message.
        Exit Sub
err:
        ' Err.Description carries the runtime error's message. There is no Resume, so after this
        ' message the procedure ends without retrying any step.
        Windows.Forms.MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
