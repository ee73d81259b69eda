' Produces a one-page A4 landscape PDF report of an axle load calculation for a vehicle with a
' front axle and two rear axles, drawn with PdfSharp from values already shown on the form.
' PDF3ANormal first asks for the target file in a save dialog. It then loads settings.dat,
' creating a standard one when it is missing, to get the company name and logo. Next it draws the
' frame, vehicle picture, header, legend, weight table and drawing dimensions onto one XGraphics,
' with every position given in centimetres and turned into points by ConvertCMToInch. Form labels
' whose ForeColor is red are reproduced in red with a warning picture beside them. Only after
' drawing is complete does the routine wait for the target file to be free, save it and offer to
' open it; runtime errors jump to a single handler that reports them.
Imports System.Drawing.Printing
Imports System.IO
Imports System.Security.Permissions
Imports Microsoft.Win32
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits Form

#Region "P D F - D a t e i"

#Region "Fahrzeugtyp 3A normal"

    ' Centimetres to points (PDF units are points, 72 per inch).
    Private Function ConvertCMToInch(ByVal cm As Double) As Double
        ' Multiplies by 72 and divides by 2.54, so 1 cm gives about 28.35 points, 0.5 cm about
        ' 14.17 and 5 cm about 141.73. Every layout position and margin below goes through this
        ' helper, so the layout is written in centimetres measured from the top-left corner of the
        ' page.
        Return cm * 72 / 2.54
    End Function

    ''' <summary>
    ''' Builds the whole report in one pass. The user chooses the target file first, then the page
    ''' is drawn element by element from values read off the form's controls through the PrintGet
    ''' helpers. The document is saved only after everything is drawn, and nothing is written when
    ''' the dialog is cancelled.
    ''' </summary>
    Private Sub PDF3ANormal()
        ' Any runtime error from here on jumps to create_failed. That shows the error description
        ' and leaves the routine, so a half-built document is never saved.
        On Error GoTo create_failed

        ' The dialog supplies the target path used for the footer text, the extension check, the
        ' lock check and the save, so all of them refer to the same file.
        Dim fd As New SaveFileDialog


        ' TextFirma is reused: first for the company name, later for the path of the logo file.
        Dim TextFirma As String = ""
        ' Receives each measured text width, which is then subtracted from a right-hand x position
        ' to right-align that text.
        Dim TextBreite As String
        Dim Breite As Integer
        Dim Hoehe As Integer
        Dim Seitenbreite As Integer
        Dim Seitenhoehe As Integer
        ' img is reused for the drawing from PictureBox2, the logo bitmap and the warning picture
        ' from PictureBox3. The logo bitmap, created here from a file, is disposed after drawing.
        Dim img As Image = Nothing
        Dim PdfDokument As PdfDocument
        Dim TmpFilePropery As cls_PropertyBag(Of String, String)
        Dim gfx As PdfSharp.Drawing.XGraphics
        Dim PdfNewPage As PdfPage
        Dim PdfPenRed As XPen

        Dim TmpZulVA As String
        Dim TmpZulHA1 As String
        Dim TmpZulHA2 As String
        Dim TmpZulGG As String
        Dim TextGroesse As XSize
        Dim TmpString As String
        ' Rect only carries the width and height of the outer frame; its position stays at zero
        ' and the frame is drawn at explicit coordinates.
        Dim Rect As New Rectangle

        Dim ImgWidth As Integer
        Dim ImgHeight As Integer


        With fd
            ' The folder of the selected tab's Name (the calculation's file path) is used as the
            ' start folder. An empty name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If

            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The proposed file name is derived from the same tab Name through GetPDFDateiNamen.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
        End With

        ' Everything below runs only on OK; on Cancel, control goes straight to the reset of fd
        ' and the plain Exit Sub.
        If fd.ShowDialog = DialogResult.OK Then
            TmpFilePropery = New cls_PropertyBag(Of String, String)
            Dim SettingsFileName As String
            SettingsFileName = System.AppDomain.CurrentDomain.BaseDirectory
            ' settings.dat is looked for in the application's base directory, not in the folder of
            ' the calculation.
            SettingsFileName = SettingsFileName & "settings.dat"

            ' When the file is missing, a standard settings file is written first, so
            ' ReadContentsFromFile always has a file to read.
            If File.Exists(SettingsFileName) = False Then
                Dim DlgSettings As New EinstellungenDialog
                DlgSettings.ErzeugeStandardEinstellungsFile(SettingsFileName)
            End If

            TmpFilePropery.ReadContentsFromFile(SettingsFileName)
            'lesen der Einstellungen
            TextFirma = TmpFilePropery.GetValue("Text", "FirmenName")

            PdfDokument = New PdfDocument

            PdfDokument.Info.Title = "AXLE-LOAD 2.0"
            ' The document's author property is taken from the same FirmenName entry that is
            ' printed on the page.
            PdfDokument.Info.Author = TmpFilePropery.GetValue("Text", "FirmenName")
            PdfDokument.Info.Subject = "Achslastberechnung"
            PdfDokument.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"

            ' Only this one page is added, so the whole report has to fit on a single A4 landscape
            ' page.
            PdfNewPage = PdfDokument.AddPage
            PdfNewPage.Size = PdfSharp.PageSize.A4
            PdfNewPage.Orientation = PageOrientation.Landscape

            ' The page size is read after Size and Orientation are set, so Seitenbreite and
            ' Seitenhoehe, used for every right- and bottom-anchored position, reflect the
            ' configured page.
            Seitenbreite = PdfNewPage.Width
            Seitenhoehe = PdfNewPage.Height

            Breite = PdfNewPage.Width
            Hoehe = PdfNewPage.Height

            ' The frame is 1 cm narrower and 2 cm lower than the page. Drawn at x 0.5 cm and y 1.5
            ' cm, it ends 0.5 cm before the right edge and 0.5 cm above the bottom edge.
            Breite = Breite - (ConvertCMToInch(1))
            Hoehe = Hoehe - (ConvertCMToInch(2))

            Rect.Width = Breite
            Rect.Height = Hoehe

            ' All following drawing goes through gfx onto this page; System.Drawing Pen, Font and
            ' Brush objects are handed to it and converted by PdfSharp's implicit conversions.
            gfx = XGraphics.FromPdfPage(PdfNewPage)

            PdfPenRed = New XPen(XColor.FromArgb(255, 0, 0))

            gfx.DrawRectangle(New Pen(Color.Black), ConvertCMToInch(0.5), ConvertCMToInch(1.5), Rect.Width, Rect.Height)

            ' The footer rule lies 1.8 cm above the bottom edge and spans the same 0.5 cm margins
            ' as the frame. Below it, the company name is written at 1 cm and the date line at 0.2
            ' cm from the bottom.
            gfx.DrawLine(New Pen(Color.Black), ConvertCMToInch(0.5), Seitenhoehe - ConvertCMToInch(1.8), Seitenbreite - ConvertCMToInch(0.5), Seitenhoehe - ConvertCMToInch(1.8))

            ' The vehicle drawing from PictureBox2 is placed at fixed point coordinates 298, 142
            ' (about 10.5 cm, 5.0 cm). Its size is 146 by 77 multiplied by mmInPoint, each product
            ' rounded back to Integer, and it is skipped when no picture is returned. The axle and
            ' dimension texts drawn at the end use fixed page positions and do not follow this
            ' picture if it moves.
            img = PrintGetPicture("PictureBox2")

            If Not img Is Nothing Then
                Dim TmpX As Integer = 298
                Dim TmpY As Integer = 142
                Dim TmpWidth As Integer = 146
                Dim TmpHeight As Integer = 77
                TmpWidth = TmpWidth * mmInPoint
                TmpHeight = TmpHeight * mmInPoint

                gfx.DrawImage(img, TmpX, TmpY, TmpWidth, TmpHeight)
            End If

            'Firmenname schreiben
            TextFirma = TmpFilePropery.GetValue("Text", "FirmenName")

            ' Company name in bold 16 pt, 1 cm from the left and 1 cm above the bottom edge,
            ' between the footer rule and the date line.
            gfx.DrawString(TextFirma, New System.Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(1), Seitenhoehe - ConvertCMToInch(1))

            'Firmenlogo
            TextFirma = ""

            ' The FirmenLogo entry holds a file path; an empty entry or a path to a file that does
            ' not exist means no logo is drawn.
            TextFirma = TmpFilePropery.GetValue("Text", "FirmenLogo")
            If TextFirma <> String.Empty Then
                If File.Exists(TextFirma) Then
                    img = New Bitmap(TextFirma)

                    If Not img Is Nothing Then
                        ImgWidth = img.Width
                        ImgHeight = img.Height

                        Dim TmpImgWidth As Integer
                        Dim TmpImgHeight As Integer

                        TmpImgWidth = ImgWidth
                        TmpImgHeight = ImgHeight


                        ' The logo is fitted into a box of 5 cm by 3 cm (about 141.7 by 85.0
                        ' points), treating its pixel size as points. An image already within both
                        ' limits is drawn unscaled. In every case its right edge stays 0.7 cm from
                        ' the page edge and its top sits at 1.7 cm, just inside the frame.
                        If ImgWidth <= ConvertCMToInch(5) And ImgHeight <= ConvertCMToInch(3) Then
                            gfx.DrawImage(img, Seitenbreite - ImgWidth - ConvertCMToInch(0.7), ConvertCMToInch(1.7), ImgWidth, ImgHeight)
                        ElseIf ImgWidth > ConvertCMToInch(5) Then
                            ' Too wide: both sides are divided by width / 5 cm, which keeps the
                            ' aspect ratio. Example with 400 x 100 pixels: the factor is 400 /
                            ' 141.73 ≈ 2.82, giving 141.73 → 142 and 35.4 → 35 after Integer
                            ' rounding, which fits.
                            TmpImgWidth = ImgWidth / (ImgWidth / ConvertCMToInch(5))
                            TmpImgHeight = ImgHeight / (ImgWidth / ConvertCMToInch(5))
                            ImgWidth = TmpImgWidth
                            ImgHeight = TmpImgHeight
                            ' If the width-scaled image is still higher than 3 cm, it is scaled
                            ' again by height / 3 cm. Example with 300 x 600: the first step gives
                            ' 142 x 283, then a factor of 283 / 85.04 ≈ 3.33 gives 43 x 85.
                            If TmpImgHeight > ConvertCMToInch(3) Then
                                Dim TmpImgHeight1 As Integer
                                Dim TmpImgWidth1 As Integer

                                TmpImgHeight1 = TmpImgHeight / (TmpImgHeight / ConvertCMToInch(3))
                                TmpImgWidth1 = TmpImgWidth / (TmpImgHeight / ConvertCMToInch(3))

                                ImgWidth = TmpImgWidth1
                                ImgHeight = TmpImgHeight1
                            End If
                            gfx.DrawImage(img, Seitenbreite - ImgWidth - ConvertCMToInch(0.7), ConvertCMToInch(1.7), ImgWidth, ImgHeight)
                        ElseIf ImgHeight > ConvertCMToInch(3) Then
                            ' This branch is reached only when the width is within 5 cm and the
                            ' height is above 3 cm; both sides are divided by height / 3 cm.
                            ' Example with 100 x 300: a factor of 300 / 85.04 ≈ 3.53 gives 28 x
                            ' 85.
                            TmpImgWidth = ImgWidth / (ImgHeight / ConvertCMToInch(3))
                            TmpImgHeight = ImgHeight / (ImgHeight / ConvertCMToInch(3))
                            ImgWidth = TmpImgWidth
                            ImgHeight = TmpImgHeight
                            If TmpImgWidth > ConvertCMToInch(5) Then
                                Dim TmpImgHeight1 As Integer
                                Dim TmpImgWidth1 As Integer
                                TmpImgHeight1 = TmpImgHeight / (TmpImgHeight / ConvertCMToInch(5))
                                TmpImgWidth1 = TmpImgWidth / (TmpImgHeight / ConvertCMToInch(5))

                                ImgWidth = TmpImgWidth1
                                ImgHeight = TmpImgHeight1
                            End If


                            gfx.DrawImage(img, Seitenbreite - ImgWidth - ConvertCMToInch(0.7), ConvertCMToInch(1.7), ImgWidth, ImgHeight)
                        End If
                    End If
                    ' Releases the bitmap loaded from the logo file, which also frees the file
                    ' that Bitmap keeps open while the object lives.
                    img.Dispose()

                End If
            End If


            ' Left footer: the current date and time, converted to text in the current culture's
            ' format, followed by the chosen file name without its folder, in 7 pt at 0.5 cm from
            ' the left.
            TmpString = Date.Now & "   " & GetFileNameWithoutPath(fd.FileName)


            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), ConvertCMToInch(0.5), Seitenhoehe - ConvertCMToInch(0.2))

            TmpString = "AXLE-LOAD 2.0"
            ' Right-aligned footer: the text is measured in the same font and drawn at page width
            ' minus its width minus 0.5 cm, so it ends at the right margin. The same
            ' measure-then-subtract pattern right-aligns every number column below.
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 7))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), Seitenbreite - TextBreite - ConvertCMToInch(0.5), Seitenhoehe - ConvertCMToInch(0.2))

            ' Title row at 2.2 cm; the following header rows step down by 0.5 cm each (2.7, 3.2,
            ' 3.7 and 4.2 cm).
            TmpString = "Achslastberechnung  " + PrintGetLabel("Label1")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(2.2))

            TmpString = PrintGetTextBox("TextKunde")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(2.7))

            TmpString = PrintGetTextBox("TextFzg")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(3.2))

            TmpZulVA = PrintGetTextBox("TextZulVA")
            TmpZulHA1 = PrintGetTextBox("TextZulHA")
            TmpZulHA2 = PrintGetTextBox("TextZulHA2")
            TmpZulGG = PrintGetTextBox("TextZulGG")
            ' An empty permissible load is printed as a row of underscores so the sentence stays
            ' complete. For example, VA "7100" with an empty HA1 gives "Zul. Achslast VA: 7100 kg
            ' | Zul. Achslast 1. HA: ____ kg | ...".
            If TmpZulVA = String.Empty Then
                TmpZulVA = "____"
            End If
            If TmpZulHA1 = String.Empty Then
                TmpZulHA1 = "____"
            End If
            If TmpZulHA2 = String.Empty Then
                TmpZulHA2 = "____"
            End If
            If TmpZulGG = String.Empty Then
                TmpZulGG = "____"
            End If

            TmpString = "Zul. Achslast VA: " + TmpZulVA + " kg | Zul. Achslast 1. HA: " + TmpZulHA1 + " kg | Zul. Achslast 2. HA: " + TmpZulHA2 + " kg | Zul. GG: " + TmpZulGG + " kg"

            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(3.7))

            TmpString = "Aufbau: " + PrintGetTextBox("TextAufbauArt")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(4.2))

            ' Legend of the abbreviations used in the drawing, in 8 pt rows 0.3 cm apart from 9.9
            ' to 11.7 cm; the tab separates each abbreviation from its explanation.
            TmpString = "Z =" + vbTab + "Mitte VA bis Aufbaubeginn"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(9.9))

            TmpString = "AL =" + vbTab + "Aufbaulänge außen"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(10.2))

            TmpString = "WB1 =" + vbTab + "Radstand von 1. - 2. Achse"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(10.5))

            TmpString = "WB2 =" + vbTab + "Radstand von 2. - 3. Achse"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(10.8))

            TmpString = "WBT =" + vbTab + "Theoretischer Radstand"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(11.1))

            TmpString = "X1 =" + vbTab + "Schwerpunktsabstand von Mitte VA"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(11.4))

            TmpString = "X2 =" + vbTab + "Schwerpunktsabstand vom theoretischen Radstand"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(11.7))

            'Tabelle
            'Spaltennamen und Spaltenbreite
            TmpString = "Gewichte"
            ' Weight table layout: the header sits at 13.3 cm with columns starting at 1, 4.6,
            ' 12.8 and 20 cm, followed by a rule at 13.4 cm. Six data rows run 0.4 cm apart from
            ' 13.7 to 15.7 cm, then come a second rule at 15.8 cm, the total row at 16.2 cm and a
            ' remark row at 16.6 cm.
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(13.3))

            TmpString = "Gesamt"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(4.6), ConvertCMToInch(13.3))

            TmpString = "VA"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(12.8), ConvertCMToInch(13.3))

            TmpString = "Hinterachsen gesamt"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(20), ConvertCMToInch(13.3))

            ' The rules run from 1 cm to 2.5 cm before the right page edge, which is 2 cm inside
            ' the frame's right side.
            gfx.DrawLine(New Pen(Color.Black, 0.2), ConvertCMToInch(1), ConvertCMToInch(13.4), Seitenbreite - ConvertCMToInch(2.5), ConvertCMToInch(13.4))

            ' Row captions go in the first column, one label per row, in the same top-to-bottom
            ' order as the values drawn afterwards.
            TmpString = PrintGetLabel("Label80")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(13.7))

            TmpString = PrintGetLabel("Label85")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(14.1))

            TmpString = PrintGetLabel("Label90")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(14.5))

            TmpString = PrintGetLabel("Label95")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(14.9))

            TmpString = PrintGetLabel("Label100")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(15.3))

            TmpString = PrintGetLabel("Label105")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(15.7))

            gfx.DrawLine(New Pen(Color.Black, 0.2), ConvertCMToInch(1), ConvertCMToInch(15.8), Seitenbreite - ConvertCMToInch(2.5), ConvertCMToInch(15.8))

            ' Values in the total column end at 6 cm: each is measured with its " kg" suffix and
            ' drawn at 6 cm minus its width. For example, a text 30 points wide starts at 170.08 −
            ' 30 = 140.08 points.
            TmpString = PrintGetLabel("Label115") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6) - TextBreite, ConvertCMToInch(13.7))

            TmpString = PrintGetLabel("Label113") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6) - TextBreite, ConvertCMToInch(14.1))

            TmpString = PrintGetLabel("Label111") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6) - TextBreite, ConvertCMToInch(14.5))

            TmpString = PrintGetLabel("Label109") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6) - TextBreite, ConvertCMToInch(14.9))

            TmpString = PrintGetLabel("Label77") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6) - TextBreite, ConvertCMToInch(15.3))

            TmpString = PrintGetLabel("Label73") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6) - TextBreite, ConvertCMToInch(15.7))

            ' The overall total is taken from the label control itself so that both its text and
            ' its ForeColor can be read; the colour decides how the total row is drawn.
            TmpString = PrintGetLabelSelf("LabelGG").Text + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            TextBreite = CSng(TextGroesse.Width)

            ' Black case: the bold total, then Label64 right-aligned to 5.5 cm and Label65
            ' starting at 5.6 cm, so the two texts meet with a 0.1 cm gap on the remark row. The
            ' test compares with the known colour Color.Red; under Color's equality, a ForeColor
            ' built from the same ARGB values does not count as equal.
            If PrintGetLabelSelf("LabelGG").ForeColor <> Color.Red Then
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(6) - TextBreite, ConvertCMToInch(16.2))
                TmpString = PrintGetLabel("Label64")
                TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(5.5) - TextBreite, ConvertCMToInch(16.6))
                TmpString = PrintGetLabel("Label65")
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(5.6), ConvertCMToInch(16.6))
            Else
                TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                TextBreite = CSng(TextGroesse.Width)

                ' Red case: the same texts in red, plus the warning picture from PictureBox3. The
                ' picture sits 0.6 cm left of where the total starts (5.4 cm − width against 6 cm
                ' − width), with its top at 15.9 cm so it lies beside the text at 16.2 cm.
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), ConvertCMToInch(6) - TextBreite, ConvertCMToInch(16.2))
                img = PrintGetPicture("PictureBox3")
                If Not img Is Nothing Then
                    Dim BildX As Integer
                    BildX = ConvertCMToInch(5.4) - TextBreite
                    gfx.DrawImage(img, BildX, ConvertCMToInch(15.9))
                End If
                TmpString = PrintGetLabel("Label64")
                TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), ConvertCMToInch(5.5) - TextBreite, ConvertCMToInch(16.6))
                TmpString = PrintGetLabel("Label65")

                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), ConvertCMToInch(5.6), ConvertCMToInch(16.6))
            End If

            ' The percentage for the total column is left-aligned at 6.2 cm on the total row, just
            ' after the right-aligned value ending at 6 cm.
            TmpString = PrintGetLabel("Label119") + "% " + PrintGetLabel("Label117")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6.2), ConvertCMToInch(16.2))

            TmpString = PrintGetLabel("Label127")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)

            ' Two further left-aligned columns at 6.2 and 9 cm fill the rows from 14.1 to 15.7 cm;
            ' the first data row at 13.7 cm has no entry in these columns.
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6.2), ConvertCMToInch(14.1))

            TmpString = PrintGetLabel("Label132")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(9), ConvertCMToInch(14.1))

            TmpString = PrintGetLabel("Label126")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6.2), ConvertCMToInch(14.5))

            TmpString = PrintGetLabel("Label131")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(9), ConvertCMToInch(14.5))

            TmpString = PrintGetLabel("Label125")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6.2), ConvertCMToInch(14.9))

            TmpString = PrintGetLabel("Label130")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(9), ConvertCMToInch(14.9))

            TmpString = PrintGetLabel("Label124")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6.2), ConvertCMToInch(15.3))

            TmpString = PrintGetLabel("Label129")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(9), ConvertCMToInch(15.3))

            TmpString = PrintGetLabel("Label118")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(6.2), ConvertCMToInch(15.7))

            TmpString = PrintGetLabel("Label128")
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(9), ConvertCMToInch(15.7))

            TmpString = PrintGetLabel("Label78") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            ' VA column values end at 13.8 cm, using the same right-alignment as the total column.
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.8) - TextBreite, ConvertCMToInch(13.7))

            TmpString = PrintGetLabel("Label83") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.8) - TextBreite, ConvertCMToInch(14.1))

            TmpString = PrintGetLabel("Label88") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.8) - TextBreite, ConvertCMToInch(14.5))

            TmpString = PrintGetLabel("Label93") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.8) - TextBreite, ConvertCMToInch(14.9))

            TmpString = PrintGetLabel("Label98") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.8) - TextBreite, ConvertCMToInch(15.3))

            TmpString = PrintGetLabel("Label103") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.8) - TextBreite, ConvertCMToInch(15.7))

            ' Caption of the total row, in the first column.
            TmpString = "Total:"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(1), ConvertCMToInch(16.2))


            'Bemerkung VA

            TmpString = PrintGetLabelSelf("LabelVA").Text


            ' VA total and remark follow the scheme of the overall total: the value is
            ' right-aligned at 13.8 cm, Label57 is right-aligned to 13.3 cm, and Label35 starts at
            ' 13.4 cm.
            If PrintGetLabelSelf("LabelVA").ForeColor <> Color.Red Then
                TextGroesse = gfx.MeasureString(TmpString + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(13.8) - TextBreite, ConvertCMToInch(16.2))

                TmpString = PrintGetLabel("Label57")
                TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.3) - TextBreite, ConvertCMToInch(16.6))

                TmpString = PrintGetLabel("Label35")



                ' Label35 texts shorter than 20 characters fit on one line. Longer ones are split
                ' at commas: "aaa, bbb" gives "aaa" on the remark row and " bbb" (leading space
                ' kept) in red 0.4 cm lower at 17 cm, with the warning picture at 12 cm. Parts
                ' after a second comma are not drawn. The long form expects at least one comma;
                ' without one, myStr(1) raises an error that ends in create_failed.
                If TmpString.Length < 20 Then
                    gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.4), ConvertCMToInch(16.6))
                Else
                    Dim myStr() As String = TmpString.Split(","c)


                    gfx.DrawString(myStr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.4), ConvertCMToInch(16.6))

                    ' In the black case the second part starts at 12.5 cm, left of the first part;
                    ' in the red case below it is drawn under the first part at 13.4 cm.
                    gfx.DrawString(myStr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), ConvertCMToInch(12.5), ConvertCMToInch(17))

                    img = PrintGetPicture("PictureBox3")
                    If Not img Is Nothing Then


                        gfx.DrawImage(img, ConvertCMToInch(12), ConvertCMToInch(16.6))
                    End If

                End If
            Else
                ' Red case: the value is drawn in red and the warning picture is placed 0.6 cm
                ' left of the value's start (13.2 cm − width against 13.8 cm − width).
                TextGroesse = gfx.MeasureString(TmpString + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), ConvertCMToInch(13.8) - TextBreite, ConvertCMToInch(16.2))
                img = PrintGetPicture("PictureBox3")
                If Not img Is Nothing Then
                    Dim BildX As Integer
                    BildX = ConvertCMToInch(13.2) - TextBreite
                    gfx.DrawImage(img, BildX, ConvertCMToInch(15.9))
                End If
                TmpString = PrintGetLabel("Label57")
                TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), ConvertCMToInch(13.3) - TextBreite, ConvertCMToInch(16.6))

                TmpString = PrintGetLabel("Label35")

                ' Same 20-character rule as above. Here the short text is red, while in the split
                ' form the first part stays black and only the second part is red.
                If TmpString.Length < 20 Then
                    gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), ConvertCMToInch(13.4), ConvertCMToInch(16.6))
                Else
                    Dim myStr() As String = TmpString.Split(","c)


                    gfx.DrawString(myStr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(13.4), ConvertCMToInch(16.6))

                    gfx.DrawString(myStr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), ConvertCMToInch(13.4), ConvertCMToInch(17))

                    img = PrintGetPicture("PictureBox3")
                    If Not img Is Nothing Then


                        gfx.DrawImage(img, ConvertCMToInch(12), ConvertCMToInch(16.6))
                    End If

                End If
            End If

            ' The VA percentage is left-aligned at 14 cm, just after the VA values that end at
            ' 13.8 cm.
            TmpString = PrintGetLabel("LabelProzVA") + "% " + PrintGetLabel("Label69")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(14), ConvertCMToInch(16.2))

            TmpString = PrintGetLabel("Label74") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            ' Values for the rear axle group end at 22.1 cm.
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(22.1) - TextBreite, ConvertCMToInch(13.7))

            TmpString = PrintGetLabel("Label81") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(22.1) - TextBreite, ConvertCMToInch(14.1))

            TmpString = PrintGetLabel("Label86") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(22.1) - TextBreite, ConvertCMToInch(14.5))

            TmpString = PrintGetLabel("Label91") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(22.1) - TextBreite, ConvertCMToInch(14.9))

            TmpString = PrintGetLabel("Label96") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(22.1) - TextBreite, ConvertCMToInch(15.3))

            TmpString = PrintGetLabel("Label101") + " kg"
            TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
            TextBreite = CSng(TextGroesse.Width)
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(22.1) - TextBreite, ConvertCMToInch(15.7))

            'Bemerkung HA
            TmpString = PrintGetLabelSelf("LabelHA").Text


            ' Rear axle total and remark follow the VA scheme shifted to 22.1 cm: Label58 is
            ' right-aligned to 21.6 cm and Label53 starts at 21.7 cm. In the red case the warning
            ' picture goes at 21.5 cm − width. Label53 is never split.
            If PrintGetLabelSelf("LabelHA").ForeColor <> Color.Red Then
                TextGroesse = gfx.MeasureString(TmpString + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(22.1) - TextBreite, ConvertCMToInch(16.2))

                TmpString = PrintGetLabel("Label58")
                TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(21.6) - TextBreite, ConvertCMToInch(16.6))

                TmpString = PrintGetLabel("Label53")
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(21.7), ConvertCMToInch(16.6))
            Else
                TextGroesse = gfx.MeasureString(TmpString + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), ConvertCMToInch(22.1) - TextBreite, ConvertCMToInch(16.2))
                img = PrintGetPicture("PictureBox3")
                If Not img Is Nothing Then
                    Dim BildX As Integer
                    BildX = ConvertCMToInch(21.5) - TextBreite
                    gfx.DrawImage(img, BildX, ConvertCMToInch(15.9))
                End If
                TmpString = PrintGetLabel("Label58")
                TextGroesse = gfx.MeasureString(TmpString, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TextGroesse.Width)
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), ConvertCMToInch(21.6) - TextBreite, ConvertCMToInch(16.6))

                TmpString = PrintGetLabel("Label53")
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), ConvertCMToInch(21.7), ConvertCMToInch(16.6))
            End If

            ' The rear axle percentage is left-aligned at 22.3 cm, just after the values that end
            ' at 22.1 cm.
            TmpString = PrintGetLabel("LabelProzHA") + "% " + PrintGetLabel("Label68")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), ConvertCMToInch(22.3), ConvertCMToInch(16.2))

            Dim TmpPdfStringFormat As XStringFormat
            TmpPdfStringFormat = New XStringFormat
            ' With centred alignment, the x passed to DrawString is the horizontal centre of the
            ' text, so labels of any length stay centred on the given point.
            TmpPdfStringFormat.Alignment = XStringAlignment.Center

            TmpString = "VA"
            ' Axle names are centred at 12.8, 18.8 and 20.9 cm with y 11.44 cm. The drawing texts
            ' that follow also use fixed positions; Label61 and LabelZeichnungX2 get no format and
            ' start at their x instead of being centred.
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(12.8), ConvertCMToInch(11.44), TmpPdfStringFormat)

            TmpString = "HA1"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(18.8), ConvertCMToInch(11.44), TmpPdfStringFormat)

            TmpString = "HA2"
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(20.9), ConvertCMToInch(11.44), TmpPdfStringFormat)

            ' Dimension values come from the form's drawing labels: Z and the length on the 5 cm
            ' row, X1 at 8.75 cm, the two wheelbases at 11.84 cm and WBT at 12.24 cm.
            TmpString = PrintGetLabel("LabelZeichnungZ")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(13.25), ConvertCMToInch(5), TmpPdfStringFormat)

            TmpString = PrintGetLabel("LabelZeichnungLaenge")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(18.9), ConvertCMToInch(5), TmpPdfStringFormat)

            TmpString = PrintGetLabel("Label33")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(19), ConvertCMToInch(7.7), TmpPdfStringFormat)

            TmpString = PrintGetLabel("Label61")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), ConvertCMToInch(13.85), ConvertCMToInch(9.74))

            TmpString = PrintGetLabel("LabelZeichnungX1")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(16), ConvertCMToInch(8.75), TmpPdfStringFormat)

            TmpString = PrintGetLabel("LabelZeichnungX2")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(19.2), ConvertCMToInch(9))

            TmpString = PrintGetLabel("LabelZeichnungWB")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(16.1), ConvertCMToInch(11.84), TmpPdfStringFormat)

            TmpString = PrintGetLabel("LabelZeichnungWB2")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(19.86), ConvertCMToInch(11.84), TmpPdfStringFormat)

            TmpString = PrintGetLabel("LabelZeichnungWBT")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(16.5), ConvertCMToInch(12.24), TmpPdfStringFormat)


            TmpString = PrintGetLabelSelf("LabelZeichnungUeberhang").Text


            ' The overhang value is black normally. When its label is red, it is drawn red with
            ' the warning picture at 22.5 cm, 11.3 cm, just above the text at 11.9 cm.
            If PrintGetLabelSelf("LabelZeichnungUeberhang").ForeColor <> Color.Red Then
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), ConvertCMToInch(22.5), ConvertCMToInch(11.9), TmpPdfStringFormat)
            Else
                gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), ConvertCMToInch(22.5), ConvertCMToInch(11.9), TmpPdfStringFormat)
                img = PrintGetPicture("PictureBox3")
                If Not img Is Nothing Then

                    gfx.DrawImage(img, ConvertCMToInch(22.5), ConvertCMToInch(11.3))
                End If
            End If
            ' The overhang percentage is centred on the same 22.5 cm x as the value, one row lower
            ' at 12.24 cm.
            TmpString = PrintGetLabel("LabelProzUeberhang") + " % " + PrintGetLabel("Label63")
            gfx.DrawString(TmpString, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), ConvertCMToInch(22.5), ConvertCMToInch(12.24), TmpPdfStringFormat)

            ' The extension check ignores case, so "Bericht" becomes "Bericht.pdf" while
            ' "Bericht.PDF" is kept as it is.
            If Not fd.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                fd.FileName = fd.FileName & ".pdf"
            End If
            ' If a file is used, then wait until the user close the file
            If File.Exists(fd.FileName) Then
                ' Retry checks the file again. Cancel ends the export without saving.
                While FileInUse(fd.FileName)
                    Dim Knopf As System.Windows.Forms.DialogResult

                    ' Chr(13) breaks the message into lines, putting the file path on a line of
                    ' its own.
                    Knopf = MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & Chr(13) & _
                                             fd.FileName & Chr(13) & _
                                             Chr(13) & _
                                             " und anschliessend auf ""Wiederholen"" drücken", _
                                             "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation)
                    ' Leaving here skips both the save and the error handler, so the document
                    ' built so far is discarded.
                    If Knopf = DialogResult.Cancel Then
                        Exit Sub
                    End If
                End While
            End If

            ' Writes the finished document to the chosen path, replacing any existing file there;
            ' the save dialog asks about overwriting by default.
            PdfDokument.Save(fd.FileName)

            Dim KnopfAnzeigen As System.Windows.Forms.DialogResult

            KnopfAnzeigen = MessageBox.Show("Erstellte PDF-Datei anzeigen?", _
                                    "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

            If KnopfAnzeigen = DialogResult.Yes Then
                ' Process.Start with a file path opens the PDF in the program associated with its
                ' extension.
                Process.Start(fd.FileName)
            End If


        End If
        ' Also reached after Cancel in the file dialog.
        fd = Nothing

        ' Without this Exit Sub, a successful run would fall through into create_failed and report
        ' a failure.
        Exit Sub


        ' Errorcontrolling
create_failed:
        ' Show error output
        MessageBox.Show("Create PDF operation failed..." + Chr(13) + Chr(13) + Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        ' Every error ends here with the same message and the error description.
        Exit Sub

    End Sub

#End Region


#End Region


End Class
