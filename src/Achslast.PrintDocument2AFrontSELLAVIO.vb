' Draws one printed page of the axle-load sheet for the form Achslast. The page has a frame and
' footer, the company name and an optional logo from settings.dat, header fields and a legend. It
' also has a sketch with dimension labels and a weights table with three value columns. Every
' value is read at print time from the form's controls through PrintGetLabel, PrintGetTextBox,
' PrintGetLabelSelf and PrintGetPicture, so the page mirrors what the form currently shows. The
' handler first switches to millimetres and moves the origin by the form's offsets, and every
' later coordinate depends on that order.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing
Imports System.Drawing.Text
Imports System.Runtime.InteropServices


Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System
Imports System.Net.Mail
Imports System.Drawing.Printing
Imports System.Windows.Forms.Control
Imports System.Windows.Forms

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "Drucken Vorderkipper Ladebordwand *****************************************************************"


    ''' <summary>
    ''' Runs once per page of PrintDocument2AFrontSELLAVIO. All positions below are millimetres from
    ''' the translated origin, with x growing to the right and y growing downward.
    ''' </summary>
    Private Sub PrintDocument2AFrontSELLAVIO_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2AFrontSELLAVIO.PrintPage
        ' Any runtime error anywhere below jumps to L0. The print job is then cancelled, so the
        ' partly drawn page is not output. HasMorePages is never set, so the job always ends after this one
        ' page.
        On Error GoTo L0

        ' This handler only adds one to the form field iCurrPage; it never reads or resets it.
        iCurrPage = iCurrPage + 1

        Dim druckText As String

        Dim image1 As Image = Nothing  ' Grafik Nothing
        Dim image2 As Image = Nothing  ' Grafik Underload
        ' Width and Height hold the logo size in millimetres, and X, Y and Y2 are scratch values
        ' used while scaling it.
        Dim X, Y, Y2, Height, Width As Integer
        Dim SkizzeBreite, SkizzeHoehe As Integer
        ' Millimetres by which the weights table is lifted to clear the footer, from 0 to 10.
        Dim VersatzY As Integer

        ' Scratch strings for the table cells, reused for every cell.
        Dim text1b As String = ""
        Dim text2b As String = ""

        Dim offSetXmm As Double
        Dim offSetYmm As Double
        Dim boundsX As Double
        Dim boundsY As Double
        ' The origin is moved 2 mm right of offSetX and 10 mm below offSetY, and the frame size is
        ' cut so the frame ends 3 mm before the sheet's right edge and 5 mm before its bottom
        ' edge. Example: BlattBreite 297 and offSetX 10 give an origin at 12 and a width of 282,
        ' so the frame runs from 12 to 294.
        offSetXmm = offSetX + 2
        offSetYmm = offSetY + 10
        boundsX = BlattBreite - offSetX - 5 'X mm Offset für rechten Blattrand
        boundsY = BlattHoehe - offSetY - 15 'X mm Offset für unteren Blattrand

        Dim Seitenbereich As System.Drawing.Rectangle = e.MarginBounds
        ' Only Width and Height are set on these rectangles, so X and Y stay 0. printAreaInMm.Top
        ' is therefore 0 and printAreaInMm.Bottom equals its Height, and the layout below relies
        ' on both.
        Dim pageAreaInMm As New Rectangle

        pageAreaInMm.Width = BlattBreite + 2
        pageAreaInMm.Height = BlattHoehe + 2

        Dim printAreaInMm As New Rectangle

        ' Rectangle sizes are Integer, so the Double bounds are converted on assignment.
        printAreaInMm.Width = boundsX
        printAreaInMm.Height = boundsY

        ' This must come before any drawing. From here on every coordinate, pen width, font
        ' measurement and image size is in millimetres, shifted by offSetXmm and offSetYmm.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip is set before the translation, so it covers BlattBreite + 2 by BlattHoehe + 2
        ' mm from the untranslated page origin.
        e.Graphics.SetClip(pageAreaInMm)
        e.Graphics.TranslateTransform(offSetXmm, offSetYmm)

        ' Print boarder
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), printAreaInMm)
        ' Separator 13 mm above the frame's bottom edge; the company name below it is drawn at
        ' Bottom - 10.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, printAreaInMm.Bottom - 13, printAreaInMm.Width, printAreaInMm.Bottom - 13)

        ' Zahlenfeld nach oben verschieben, wenn es sonst in die Fußzeile ragt
        VersatzY = 0
        ' Because Top is 0, this tests whether the lowest table row at 153 mm reaches into the 19
        ' mm footer band. Example: a frame height of 165 gives 153 > 146, so VersatzY is 7. A
        ' height of 150 gives 22, which is capped to 10, so the table never moves up by more than
        ' 10 mm.
        If printAreaInMm.Top + 153 > printAreaInMm.Bottom - 19 Then
            VersatzY = printAreaInMm.Top + 153 - (printAreaInMm.Bottom - 19)
            If VersatzY > 10 Then
                VersatzY = 10
            End If
        End If

        ' Zeichnung
        image1 = PrintGetPicture("PictureBox2")
        ' If PictureBox2 holds no image, the sketch area stays empty, but its dimension labels
        ' further down are still drawn at their fixed positions.
        If Not image1 Is Nothing Then
            SkizzeBreite = 152
            SkizzeHoehe = 77
            ' The sketch is stretched to 152 by 77 mm at (100, 30), spanning x 100 to 252 and y 30
            ' to 107. The dimension labels near the end of this handler are placed by fixed
            ' coordinates inside this box, so moving or resizing it means moving them too.
            e.Graphics.DrawImage(image1, 100, 30, SkizzeBreite, SkizzeHoehe)
        End If

        ' Holds the entries read from settings.dat for the company name and logo path.
        Dim settingsBag As New cls_PropertyBag(Of String, String)
        Dim path As String
        ' settings.dat is looked for in the application base directory.
        path = System.AppDomain.CurrentDomain.BaseDirectory
        path = path + "settings.dat"

        ' When the file is missing, a default file is written first so that the read that follows
        ' has content to load.
        If Not IO.File.Exists(path) Then
            Dim einstellungen As New EinstellungenDialog
            einstellungen.ErzeugeStandardEinstellungsFile(path)
        End If
        settingsBag.ReadContentsFromFile(path)
        ' Company name from the Text section of settings.dat.
        druckText = settingsBag.GetValue("Text", "FirmenName")
        ' Printed bold at 16 pt, 5 mm from the left and 10 mm above the frame's bottom edge, below
        ' the separator line.
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 16, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 5, printAreaInMm.Bottom - 10)

        druckText = ""
        druckText = settingsBag.GetValue("Text", "FirmenLogo")

        ' The logo path also comes from settings.dat. An empty value, or a path to a file that
        ' does not exist, leaves the logo out.
        If Not druckText = String.Empty Then
            If System.IO.File.Exists(druckText) Then
                image2 = New Bitmap(druckText)
                If Not image2 Is Nothing Then
                    ' 254 / dpi / 10 is 25.4 mm per inch divided by dots per inch, so pixel counts
                    ' become millimetres. Example: 600 by 200 pixels at 96 dpi give 158.75 and
                    ' 52.9, rounded to 159 by 53 mm.
                    Width = CInt(((254 / image2.HorizontalResolution * image2.Width) / 10))
                    Height = CInt(((254 / image2.VerticalResolution * image2.Height) / 10))
                    X = Width
                    Y = Height
                    ' The logo must fit a 50 by 30 mm box in the frame's top right corner, 2 mm in
                    ' from both edges. A logo that already fits is drawn at its own size.
                    If Width <= 50 And Height <= 30 Then
                        e.Graphics.DrawImage(image2, printAreaInMm.Right - Width - 2, printAreaInMm.Top + 2, Width, Height)
                    Else
                        ' For a logo wider than 50 mm, both sides are divided by Width / 50, which
                        ' brings the width to 50 and keeps the aspect ratio. Continuing the
                        ' example, the factor is 3.18: 159 / 3.18 gives 50 and 53 / 3.18 gives 17,
                        ' which is under 30, so the logo prints at 50 by 17 mm.
                        If Width > 50 Then
                            X = CInt(Width / (Width / 50))
                            Y = CInt(Height / (Width / 50))
                            Width = X
                            Height = Y
                            ' If the result is still taller than 30 mm, it is scaled again by Y /
                            ' 30, which brings the height to 30.
                            If Y > 30 Then
                                Y2 = CInt(Y / (Y / 30))
                                X = CInt(X / (Y / 30))
                                Width = X
                                Height = Y2
                            End If
                            e.Graphics.DrawImage(image2, printAreaInMm.Right - Width - 2, printAreaInMm.Top + 2, Width, Height)
                        Else
                            ' Reached only when the width is within 50 but the height exceeds 30.
                            ' Both sides are divided by Height / 30, so the height becomes 30; for
                            ' example, 40 by 60 mm becomes 20 by 30 mm.
                            If Height > 30 Then
                                X = CInt(Width / (Height / 30))
                                Y = CInt(Height / (Height / 30))
                                Width = X
                                Height = Y
                                If X > 50 Then
                                    Y2 = CInt(Y / (Y / 50))
                                    X = CInt(X / (Y / 50))
                                    Width = X
                                    Height = Y2
                                End If
                                e.Graphics.DrawImage(image2, printAreaInMm.Right - Width - 2, printAreaInMm.Top + 2, Width, Height)
                            End If
                        End If
                    End If
                    ' The bitmap was created from the file just for this page, so it is released
                    ' right after drawing.
                    image2.Dispose()
                End If
            End If
        End If

        ' Footer left: the current date and time followed by the value GetFileNameWithoutPath
        ' returns for the selected tab's Name. It is printed at 7 pt, 1 mm below the frame.
        druckText = DateTime.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, printAreaInMm.Bottom + 1)
        druckText = "AXLE-LOAD 2.0"
        ' The product name is right-aligned. Its measured width, in millimetres because of
        ' PageUnit, is subtracted from the frame width plus 1, so the text ends 1 mm past the
        ' frame's right edge.
        Dim stringSize As SizeF = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 7))
        ' textlaengeGes holds the width as a String. The subtractions below turn it back into a
        ' number, which compiles only with Option Strict off.
        Dim textlaengeGes As String = CStr(stringSize.Width)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), printAreaInMm.Width + 1 - textlaengeGes, printAreaInMm.Bottom + 1)

        ' Kopfdaten 

        druckText = "Achslastberechnung  " + PrintGetLabel("Label43") + " " + PrintGetLabel("Label1")
        ' Title line in bold 11 pt, 5 mm below the frame top. The header rows that follow sit at
        ' 10, 16, 20, 25, 30 and 35 mm, each read from a form control.
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 11, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 5)

        ' Customer and vehicle texts are drawn without a layout width, so they are not wrapped.
        druckText = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 10)

        druckText = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 16)

        ' Empty TextZulVA, TextZulHA or TextZulGG values print as ____, so the line keeps the same
        ' layout whether or not a value was entered.
        Dim zulVA As String = PrintGetTextBox("TextZulVA")
        Dim zulHA As String = PrintGetTextBox("TextZulHA")
        Dim zulGG As String = PrintGetTextBox("TextZulGG")
        If zulVA = String.Empty Then zulVA = "____"
        If zulHA = String.Empty Then zulHA = "____"
        If zulGG = String.Empty Then zulGG = "____"

        druckText = "Zul. Achslast VA: " + zulVA + " kg | Zul. Achslast HA: " + zulHA + " kg | Zul. GG: " + zulGG + " kg"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 20)

        druckText = "Aufbau: " + PrintGetTextBox("TextAufbauArt")
        ' The Aufbau, Kran and Ladebordwand rows each put a fixed caption before the matching text
        ' box.
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 25)

        druckText = "Kran: " + PrintGetTextBox("TextKran")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 30)

        druckText = "Ladebordwand: " + PrintGetTextBox("TextSELLAVIO")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 35)

        ' Fixed legend of the sketch symbols, stepping 3 mm from 76 to 100 mm, with a tab between
        ' symbol and text.
        druckText = "Z =" + vbTab + "Mitte VA bis Aufbaubeginn"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 76)

        druckText = "Y1 =" + vbTab + "Breite des Krans"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 79)

        druckText = "AL =" + vbTab + "Aufbaulänge außen"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 82)

        druckText = "Y2 =" + vbTab + "Breite der Ladebordwand"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 85)

        druckText = "WB =" + vbTab + "Radstand"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 88)

        druckText = "X1 =" + vbTab + "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 91)

        druckText = "X2 =" + vbTab + "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 94)

        druckText = "A1 =" + vbTab + "Schwerpunkt des Krans"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 97)

        druckText = "A2 =" + vbTab + "Schwerpunkt der Ladebordwand"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 100)

        ' Zahlenfeld
        druckText = "Gewichte"
        ' Table headings sit at 116 mm. Every part of the table (headings, rules, rows and totals)
        ' subtracts VersatzY, so the whole block moves up together.
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 116 - VersatzY)
        druckText = "Gesamt"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 41, printAreaInMm.Top + 116 - VersatzY)
        druckText = "VA"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 123, printAreaInMm.Top + 116 - VersatzY)
        druckText = "HA"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 205, printAreaInMm.Top + 116 - VersatzY)

        ' These rules use 120 and 144 without adding printAreaInMm.Top. Since Top is 0, they still
        ' line up with the text rows, which do add it. Both end 20 mm before the frame's right
        ' edge.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - VersatzY, printAreaInMm.Right - 20, 120 - VersatzY)

        ' Captions of the six table rows, 4 mm apart from 120 to 140 mm. Each value column below
        ' uses the same six offsets, so adding or removing a row means changing every column.
        druckText = PrintGetLabel("Label80")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 120 - VersatzY)
        druckText = PrintGetLabel("Label85")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 124 - VersatzY)
        druckText = PrintGetLabel("Label90")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 128 - VersatzY)
        druckText = PrintGetLabel("Label95")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 132 - VersatzY)
        druckText = PrintGetLabel("Label100")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 136 - VersatzY)
        druckText = PrintGetLabel("Label105")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 140 - VersatzY)

        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - VersatzY, printAreaInMm.Right - 20, 144 - VersatzY)

        druckText = PrintGetLabel("Label115") + " kg"
        ' First value column. Each number with its kg unit is right-aligned to end at x = 55 by
        ' subtracting its measured width from 55; a text 14 mm wide starts at 41, under the Gesamt
        ' heading.
        stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textlaengeGes, printAreaInMm.Top + 120 - VersatzY)
        druckText = PrintGetLabel("Label113") + " kg"
        stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textlaengeGes, printAreaInMm.Top + 124 - VersatzY)
        druckText = PrintGetLabel("Label111") + " kg"
        stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textlaengeGes, printAreaInMm.Top + 128 - VersatzY)
        druckText = PrintGetLabel("Label109") + " kg"
        stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textlaengeGes, printAreaInMm.Top + 132 - VersatzY)
        druckText = PrintGetLabel("Label77") + " kg"
        stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textlaengeGes, printAreaInMm.Top + 136 - VersatzY)
        druckText = PrintGetLabel("Label73") + " kg"
        stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textlaengeGes, printAreaInMm.Top + 140 - VersatzY)

        ' ''''''''''''''''' GG 
        ' PATCH
        Dim lbl As Label = PrintGetLabelSelf("LabelGG")
        ' PrintGetLabelSelf returns the Label control itself, so its ForeColor can be tested. A
        ' label shown red on the form prints red here and gets the PictureBox3 image beside it;
        ' any other colour prints black.
        If Not lbl.ForeColor = Color.Red Then
            stringSize = e.Graphics.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textlaengeGes = CStr(stringSize.Width)
            ' The bold total sits in the 145 mm row. Below it at 149 mm, Label64 is right-aligned
            ' to 51 and Label65 starts at 51, so the two read as one text joined at that point.
            e.Graphics.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - textlaengeGes, printAreaInMm.Top + 145 - VersatzY)
            druckText = PrintGetLabel("Label64")
            stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - textlaengeGes, printAreaInMm.Top + 149 - VersatzY)
            druckText = PrintGetLabel("Label65")
            e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, printAreaInMm.Top + 149 - VersatzY)
        Else
            stringSize = e.Graphics.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - textlaengeGes, printAreaInMm.Top + 145 - VersatzY)
            ' image1 is reused for PictureBox3; the sketch was already drawn from the earlier
            ' image.
            image1 = PrintGetPicture("PictureBox3")
            If Not image1 Is Nothing Then
                ' The image's left edge is placed 6 mm before where the red total starts (49
                ' instead of 55, minus the same width). Without a size argument, DrawImage uses
                ' the image's own physical size.
                Dim fx As Integer = 49 - textlaengeGes
                e.Graphics.DrawImage(image1, fx, printAreaInMm.Top + 145 - VersatzY)
            End If
            druckText = PrintGetLabel("Label64")
            stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - textlaengeGes, printAreaInMm.Top + 149 - VersatzY)
            druckText = PrintGetLabel("Label65")
            e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, printAreaInMm.Top + 149 - VersatzY)
        End If
        ' Patch end

        ''''''''' GG ende

        druckText = PrintGetLabel("Label119") + "% " + PrintGetLabel("Label117")
        ' Percentage for the first column, left-aligned at 57 mm, just right of the total that
        ' ends at 55.
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, printAreaInMm.Top + 145 - VersatzY)

        ' Two left-aligned text columns at 57 and 85 mm fill rows 124 to 140; row 120 has no entry
        ' in them.
        text1b = PrintGetLabel("Label127")
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, printAreaInMm.Top + 124 - VersatzY)

        text2b = PrintGetLabel("Label132")
        stringSize = e.Graphics.MeasureString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, printAreaInMm.Top + 124 - VersatzY)

        text1b = PrintGetLabel("Label126")
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, printAreaInMm.Top + 128 - VersatzY)

        text2b = PrintGetLabel("Label131")
        stringSize = e.Graphics.MeasureString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, printAreaInMm.Top + 128 - VersatzY)

        text1b = PrintGetLabel("Label125")
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, printAreaInMm.Top + 132 - VersatzY)

        text2b = PrintGetLabel("Label130")
        stringSize = e.Graphics.MeasureString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, printAreaInMm.Top + 132 - VersatzY)

        text1b = PrintGetLabel("Label124")
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, printAreaInMm.Top + 136 - VersatzY)

        text2b = PrintGetLabel("Label129")
        stringSize = e.Graphics.MeasureString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, printAreaInMm.Top + 136 - VersatzY)

        text1b = PrintGetLabel("Label118")
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, printAreaInMm.Top + 140 - VersatzY)

        text2b = PrintGetLabel("Label128")
        stringSize = e.Graphics.MeasureString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text2b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, printAreaInMm.Top + 140 - VersatzY)

        ' Second value column, right-aligned to 133 mm under the heading at 123, using the same
        ' six rows as the first column.
        text1b = PrintGetLabel("Label78") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textlaengeGes, printAreaInMm.Top + 120 - VersatzY)
        text1b = PrintGetLabel("Label83") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textlaengeGes, printAreaInMm.Top + 124 - VersatzY)
        text1b = PrintGetLabel("Label88") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textlaengeGes, printAreaInMm.Top + 128 - VersatzY)
        text1b = PrintGetLabel("Label93") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textlaengeGes, printAreaInMm.Top + 132 - VersatzY)
        text1b = PrintGetLabel("Label98") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textlaengeGes, printAreaInMm.Top + 136 - VersatzY)
        text1b = PrintGetLabel("Label103") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textlaengeGes, printAreaInMm.Top + 140 - VersatzY)

        '''''''''''''''''' VA

        text1b = "Total:"
        ' Total: is written once at x = 5 as the caption of the 145 mm row for all three columns.
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, printAreaInMm.Top + 145 - VersatzY)

        ' PATCH
        lbl = PrintGetLabelSelf("LabelVA")
        ' The same red test as for LabelGG. In this column the total ends at 133 and the line at
        ' 149 is joined at 129, with Label57 before that point and Label35 after it.
        If Not lbl.ForeColor = Color.Red Then
            stringSize = e.Graphics.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - textlaengeGes, printAreaInMm.Top + 145 - VersatzY)
            text1b = PrintGetLabel("Label57")
            stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - textlaengeGes, printAreaInMm.Top + 149 - VersatzY)
            text1b = PrintGetLabel("Label35")
            ' A Label35 text of up to 19 characters prints on one line starting at 129. A longer
            ' text is split at commas: the first part stays at 129, and the second goes red on an
            ' extra row at 153 mm, the lowest row the VersatzY check allows for.
            If text1b.Length < 20 Then
                e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, printAreaInMm.Top + 149 - VersatzY)
            Else
                Dim text As String() = text1b.Split(","c)
                e.Graphics.DrawString(text(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, printAreaInMm.Top + 149 - VersatzY)
                ' The long form must contain a comma. Without one, text(1) does not exist, and the
                ' resulting error sends control to L0, which cancels the page.
                e.Graphics.DrawString(text(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, printAreaInMm.Top + 153 - VersatzY)
                image1 = PrintGetPicture("PictureBox3")
                If Not image1 Is Nothing Then
                    ' The y here is 153 - VersatzY without printAreaInMm.Top, which matches the
                    ' text row because Top is 0.
                    e.Graphics.DrawImage(image1, 115, 153 - VersatzY)
                End If
            End If
        Else
            ' Red case: the total, the Label57 part and a short Label35 all print red. In the long
            ' form, only the second part is red, as in the black branch.
            stringSize = e.Graphics.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - textlaengeGes, printAreaInMm.Top + 145 - VersatzY)
            image1 = PrintGetPicture("PictureBox3")
            If Not image1 Is Nothing Then
                Dim fx As Integer = 127 - textlaengeGes
                e.Graphics.DrawImage(image1, fx, printAreaInMm.Top + 145 - VersatzY)
            End If
            text1b = PrintGetLabel("Label57")
            stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - textlaengeGes, printAreaInMm.Top + 149 - VersatzY)
            text1b = PrintGetLabel("Label35")
            If text1b.Length < 20 Then
                e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, printAreaInMm.Top + 149 - VersatzY)
            Else
                Dim text As String() = text1b.Split(","c)
                e.Graphics.DrawString(text(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, printAreaInMm.Top + 149 - VersatzY)
                e.Graphics.DrawString(text(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, printAreaInMm.Top + 153 - VersatzY)
                image1 = PrintGetPicture("PictureBox3")
                If Not image1 Is Nothing Then
                    e.Graphics.DrawImage(image1, 115, 153 - VersatzY)
                End If
            End If
        End If
        ' PATCH Ende
        druckText = PrintGetLabel("LabelProzVA") + "% " + PrintGetLabel("Label69")
        ' The second column's percentage starts at 135 mm, 2 mm right of its total.
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, printAreaInMm.Top + 145 - VersatzY)

        ' Zahlenfeld HA

        text1b = PrintGetLabel("Label74") + " kg"
        ' Third value column, right-aligned to 216 mm under the heading at 205, using the same six
        ' rows.
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textlaengeGes, printAreaInMm.Top + 120 - VersatzY)
        text1b = PrintGetLabel("Label81") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textlaengeGes, printAreaInMm.Top + 124 - VersatzY)
        text1b = PrintGetLabel("Label86") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textlaengeGes, printAreaInMm.Top + 128 - VersatzY)
        text1b = PrintGetLabel("Label91") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textlaengeGes, printAreaInMm.Top + 132 - VersatzY)
        text1b = PrintGetLabel("Label96") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textlaengeGes, printAreaInMm.Top + 136 - VersatzY)
        text1b = PrintGetLabel("Label101") + " kg"
        stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textlaengeGes, printAreaInMm.Top + 140 - VersatzY)

        ' PATCH
        lbl = PrintGetLabelSelf("LabelHA")
        ' The same red test for LabelHA. The total ends at 216 and the line at 149 is joined at
        ' 212, with Label58 before that point and Label53 after it.
        If Not lbl.ForeColor = Color.Red Then
            stringSize = e.Graphics.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - textlaengeGes, printAreaInMm.Top + 145 - VersatzY)

            text1b = PrintGetLabel("Label58")
            stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - textlaengeGes, printAreaInMm.Top + 149 - VersatzY)
            text1b = PrintGetLabel("Label53")
            e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, printAreaInMm.Top + 149 - VersatzY)
        Else
            stringSize = e.Graphics.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - textlaengeGes, printAreaInMm.Top + 145 - VersatzY)

            image1 = PrintGetPicture("PictureBox3")
            If Not image1 Is Nothing Then
                ' The image is placed 6 mm before the red total's start, as in the other two
                ' columns.
                Dim fx As Integer = 210 - textlaengeGes
                e.Graphics.DrawImage(image1, fx, printAreaInMm.Top + 145 - VersatzY)
            End If
            text1b = PrintGetLabel("Label58")
            stringSize = e.Graphics.MeasureString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9))
            textlaengeGes = CStr(stringSize.Width)
            e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - textlaengeGes, printAreaInMm.Top + 149 - VersatzY)
            text1b = PrintGetLabel("Label53")
            e.Graphics.DrawString(text1b, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, printAreaInMm.Top + 149 - VersatzY)
        End If
        ' PATCH Ende
        druckText = PrintGetLabel("LabelProzHA") + "% " + PrintGetLabel("Label68")
        ' The third column's percentage starts at 218 mm, 2 mm right of its total.
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, printAreaInMm.Top + 145 - VersatzY)


        ' Feldbeschriftungen 
        Dim sFormatH As StringFormat

        ' With centre alignment, the x passed to DrawString becomes the middle of the text. This
        ' is used for labels that must sit centred over a point of the sketch.
        sFormatH = New StringFormat
        sFormatH.Alignment = StringAlignment.Center

        ' VA and HA markers are centred at 125 and 207 mm, 92 mm down, inside the sketch box.
        druckText = "VA"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 125, printAreaInMm.Top + 92, sFormatH)
        druckText = "HA"
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 207, printAreaInMm.Top + 92, sFormatH)

        ' Graphikbeschriftung

        druckText = PrintGetLabel("LabelZeichnungZ")
        ' LabelZeichnungZ is right-aligned to end at 132 mm, along the sketch's top edge at 29 mm.
        stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 132 - textlaengeGes, printAreaInMm.Top + 29)

        ' Dimension values along the sketch's top edge at 29 mm: the length is centred at 193, Y1
        ' at 141 and Y2 at 247.
        druckText = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 193, printAreaInMm.Top + 29, sFormatH)
        druckText = PrintGetLabel("LabelZeichnungY1")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 141, printAreaInMm.Top + 29, sFormatH)
        druckText = PrintGetLabel("LabelZeichnungY2")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 247, printAreaInMm.Top + 29, sFormatH)
        ' LabelZeichnungA1 starts at 150 mm, 45 mm down. LabelZeichnungA2 is right-aligned to end
        ' at 241, 61 mm down, and is measured with the same bold font it is drawn with.
        druckText = PrintGetLabel("LabelZeichnungA1")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 150, printAreaInMm.Top + 45)
        druckText = PrintGetLabel("LabelZeichnungA2")
        stringSize = e.Graphics.MeasureString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold))
        textlaengeGes = CStr(stringSize.Width)
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 241 - textlaengeGes, printAreaInMm.Top + 61)

        ' Label33 and Label61 are smaller plain texts placed at fixed points inside the sketch:
        ' Label33 is centred at 193 and Label61 starts at 149.
        druckText = PrintGetLabel("Label33")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 193, printAreaInMm.Top + 56, sFormatH)

        druckText = PrintGetLabel("Label61")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 149, printAreaInMm.Top + 71)

        ' LabelZeichnungX1, LabelZeichnungX2 and LabelZeichnungWB are centred along the lower part
        ' of the sketch at 96 and 101 mm down.
        druckText = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 159, printAreaInMm.Top + 96, sFormatH)
        druckText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 200, printAreaInMm.Top + 96, sFormatH)
        druckText = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 168, printAreaInMm.Top + 101, sFormatH)

        ' PATCH
        lbl = PrintGetLabelSelf("LabelZeichnungUeberhang")
        ' LabelZeichnungUeberhang is centred at 228 mm. When the form shows it red, it prints red
        ' and the PictureBox3 image is drawn below it at 108 mm, with its left edge at 228.
        If Not lbl.ForeColor = Color.Red Then
            e.Graphics.DrawString(lbl.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Black), 228, printAreaInMm.Top + 96, sFormatH)
        Else
            e.Graphics.DrawString(lbl.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New SolidBrush(Color.Red), 228, printAreaInMm.Top + 96, sFormatH)
            image1 = PrintGetPicture("PictureBox3")
            If Not image1 Is Nothing Then
                e.Graphics.DrawImage(image1, 228, printAreaInMm.Top + 108)
            End If
        End If
        ' PATCH Ende
        druckText = PrintGetLabel("LabelProzUeberhang") + " % " + PrintGetLabel("Label63")
        ' The percentage line at 100 mm is drawn centred at 228 whatever the label's colour.
        e.Graphics.DrawString(druckText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 228, printAreaInMm.Top + 100, sFormatH)


        ' Normal end of the page; leaving here skips the error block, so a successful page is not
        ' cancelled.
        Exit Sub

' Jump target of the On Error statement at the top; Err.Description holds the text of the error
' that stopped the drawing.
L0:
        ' After the message, the print job is cancelled so the partly drawn page is not printed.
        MessageBox.Show("The printing operation failed..." + vbCr + vbCr + Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        e.Cancel = True

    End Sub

#End Region

End Class
