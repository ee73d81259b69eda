' Builds a one-page landscape A4 PDF report of the axle load calculation and saves it to a path
' the user picks. The company name and logo path come from settings.dat in the program folder,
' which is created with defaults first if it does not exist. PdfSharp's XGraphics then draws, in
' order, the frame and footer, the logo, header texts, a vehicle picture with dimension labels
' over it, a legend and a weight table. Variable texts are fetched by control name through
' PrintGetLabel, PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture, and labels whose
' ForeColor is red are reproduced in red with the PictureBox3 image beside them. Positions are
' centimetres times u_Einheit, so a y of 13.3 units is about 377 pt, and the file is written only
' after any program holding it has released it.
Imports System.Math
Imports System.IO
Imports System.Drawing.Printing
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "PRINT"
#Region "createPrintPdfVorlage"
    ' Points per centimetre (PDF units are points, 72 per inch).
    Private Const u_Einheit As Double = 72 / 2.54

    ''' <summary>
    ''' Does the whole export in one pass: the dialog, then the settings, then drawing on a single
    ''' page, then saving. Nothing is written to disk until pdfDoc.Save near the end, so cancelling
    ''' either the save dialog or the file-in-use prompt leaves no file behind. The method takes no
    ''' arguments and prints whatever the form's controls hold at the moment it runs.
    ''' </summary>
    Private Sub PDF3AKuehlSELLAVIO()
        ' Any runtime error in this method jumps to Fehler and shows a message with the
        ' error text, and nothing after the failing line runs. A failure before
        ' pdfDoc.Save therefore leaves no file written, for example while reading settings,
        ' loading the logo or splitting Label35.
        On Error GoTo Fehler
        ' The dialog object lives for the whole method. After OK its FileName is the footer text,
        ' the save target and the file the shell opens, and it may gain a .pdf ending further
        ' down.
        Dim SfdPDF As New SaveFileDialog
        ' Filled from the FirmenName key of the Text section before drawing starts, and read again
        ' from the same key just before it is printed.
        Dim FirmenName As String = ""

        ' Everything up to the end of the export sits inside this With block, so each .FileName
        ' below refers to the dialog's chosen path.
        With SfdPDF
            ' The folder of the selected tab's Name (the calculation's file path) is used as the
            ' start folder when the Name is not empty, otherwise C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then : .InitialDirectory = Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else : .InitialDirectory = "C:\"
            End If
            ' Only .pdf files are listed, and DefaultExt supplies the extension when the user
            ' types a name without one.
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The suggested name is produced by GetPDFDateiNamen from the same tab Name that chose
            ' the start folder above.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Only OK starts the export. Any other result skips straight to Exit Sub, so no
            ' message is shown and nothing is created.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim LogoDatei As String = ""
                Dim SettingsDatei As String = ""

                ' Values are read from this bag with a section and a key, here always section Text
                ' with the keys FirmenName and FirmenLogo, the only two settings this method uses.
                Dim Einstellungen As New cls_PropertyBag(Of String, String)
                ' The settings path is built from the application's base directory, not from the
                ' calculation file's folder, so every calculation shares one settings file.
                SettingsDatei = System.AppDomain.CurrentDomain.BaseDirectory
                SettingsDatei += "settings.dat"
                ' When settings.dat is missing, a default file is written at that full path first
                ' so that the read below finds a file to parse.
                If File.Exists(SettingsDatei) = False Then
                    Dim EinstellungenGrundEinstellungen As New EinstellungenDialog
                    EinstellungenGrundEinstellungen.ErzeugeStandardEinstellungsFile(SettingsDatei)
                End If
                ' All stored values are loaded here, before any drawing starts; a read failure
                ' jumps to the error handler and no PDF is produced.
                Einstellungen.ReadContentsFromFile(SettingsDatei)

                FirmenName = Einstellungen.GetValue("Text", "FirmenName")

                ' The document exists only in memory until Save. On any early exit, whether a
                ' cancel or an error, it is simply dropped.
                Dim pdfDoc As New PdfDocument
                ' Title, subject and keywords are fixed strings; only the author metadata depends
                ' on the settings, taking the same company name that is printed in the footer.
                pdfDoc.Info.Title = "AXLE-LOAD 2.0"
                pdfDoc.Info.Author = Einstellungen.GetValue("Text", "FirmenName")
                pdfDoc.Info.Subject = "Achslastberechnung"
                pdfDoc.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"

                ' The document gets this one page only, so it is also the last page, which is why
                ' the size values taken from it are named LastPage_.
                Dim pdfPage As PdfPage = pdfDoc.AddPage() ' immer die letzte
                ' Size and orientation are set before Width and Height are read below, because
                ' every right- and bottom-relative position on the page is derived from those two
                ' readings.
                pdfPage.Size = PdfSharp.PageSize.A4
                pdfPage.Orientation = PdfSharp.PageOrientation.Landscape

                ' The page size is rounded to whole points with CInt; later positions such as the
                ' footer rule, the logo and the footer texts subtract from these two values.
                Dim LastPage_width As Integer = CInt(pdfPage.Width)
                Dim LastPage_height As Integer = CInt(pdfPage.Height)

                ' A second copy of the page size is reduced below to the size of the outer frame.
                Dim SheetSizeWidth As Integer = CInt(pdfPage.Width)
                Dim SheetSizeHeight As Integer = CInt(pdfPage.Height)

                ' Removing 1 cm from the width and 2 cm from the height, with the frame placed at
                ' 0.5 cm by 1.5 cm, leaves margins of 0.5 cm left, right and bottom and 1.5 cm at
                ' the top. With u_Einheit about 28.35, an integer page width loses 28 points and
                ' the height 57.
                SheetSizeWidth = CInt(SheetSizeWidth - (1 * u_Einheit))
                SheetSizeHeight = CInt(SheetSizeHeight - (2 * u_Einheit))

                ' Only Width and Height of this System.Drawing rectangle are used; its location
                ' stays at zero and the frame position is passed separately to DrawRectangle.
                Dim sheetRect As New Rectangle() : sheetRect.Width = SheetSizeWidth : sheetRect.Height = SheetSizeHeight

                '//////////////////////////////////////////////////////////////////////
                Dim gr As XGraphics = XGraphics.FromPdfPage(pdfPage)
                Dim mypen As New XPen(XColor.FromArgb(255, 0, 0))
                ' The frame's top-left corner is at 0.5 cm by 1.5 cm, so its bottom edge lands at
                ' about page height minus 0.5 cm and its right edge at about page width minus 0.5
                ' cm.
                gr.DrawRectangle(New System.Drawing.Pen(Drawing.Color.Black), 0.5 * u_Einheit, 1.5 * u_Einheit, sheetRect.Width, sheetRect.Height)
                ' The footer rule crosses the page 1.8 cm above the bottom, leaving a band 1.3 cm
                ' high between it and the frame's bottom edge, where the company name is printed.
                gr.DrawLine(New System.Drawing.Pen(Drawing.Color.Black), 0.5 * u_Einheit, LastPage_height - (1.8 * u_Einheit), LastPage_width - (0.5 * u_Einheit), LastPage_height - (1.8 * u_Einheit))

                '-----------------------------------------
                Dim pic As Drawing.Image = Nothing
                ' The vehicle drawing comes from PictureBox2. When none is returned, the dimension
                ' labels that belong over it are still drawn at the same positions, just on empty
                ' space.
                pic = PrintGetPicture("PictureBox2")
                If Not pic Is Nothing Then
                    ' 298 and 142 pt put the picture's top-left corner at about 10.5 cm across and
                    ' 5.0 cm down. With the converted size it spans to about 25.1 cm across and
                    ' 12.7 cm down, the area where the axle names and LabelZeichnung texts are
                    ' placed later.
                    Dim BildX As Integer = (21 + 277)
                    Dim BildY As Integer = (5 + 137)
                    Dim BildW As Integer = 146 : Dim BildH As Integer = 77
                    ' The size is given in millimetres and converted to points with 72 / 25.4 =
                    ' 2.8346…, so 146 mm gives 414 pt and 77 mm gives 218 pt. The position BildX,
                    ' BildY is used as points directly.
                    BildW = CInt(BildW * mmInPoint) : BildH = CInt(BildH * mmInPoint)
                    gr.DrawImage(pic, BildX, BildY, BildW, BildH)
                End If

                ' The name is read again from the same key and printed bold at 16 pt, 1 cm from
                ' the left and 1 cm above the page bottom, inside the band under the footer rule.
                FirmenName = Einstellungen.GetValue("Text", "FirmenName")
                gr.DrawString(FirmenName, New System.Drawing.Font("Microsoft Sans Serif", 16, System.Drawing.FontStyle.Bold), _
                          CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                          (1 * u_Einheit), LastPage_height - 1 * u_Einheit)

                ' The logo path comes from the FirmenLogo setting; a blank value or a path to a
                ' file that does not exist skips the logo without any message.
                LogoDatei = "" : LogoDatei = Einstellungen.GetValue("Text", "FirmenLogo")
                If LogoDatei <> String.Empty AndAlso File.Exists(LogoDatei) = True Then
                    Dim bmp As Bitmap = Nothing
                    ' The bitmap is opened straight from the file. If the file cannot be read as
                    ' an image, the error handler ends the whole export, not only the logo.
                    bmp = New Bitmap(LogoDatei)
                    If Not bmp Is Nothing Then
                        ' The bitmap's pixel counts are used directly as point sizes. The logo
                        ' must fit a box of 5 by 3 cm, about 141.7 by 85.0 pt, at the top right,
                        ' and the three branches below scale it into that box while keeping its
                        ' aspect ratio.
                        Dim ImgW As Integer = bmp.Width
                        Dim ImgH As Integer = bmp.Height
                        Dim ImgWo As Integer = ImgW : Dim ImgHo As Integer = ImgH

                        ' Case one: the logo already fits and is drawn unscaled. Its right edge
                        ' lies 0.7 cm from the page edge, 0.2 cm inside the frame, and its top is
                        ' at 1.7 cm, 0.2 cm below the frame's top edge.
                        If ImgW <= (5 * u_Einheit) And ImgH <= (3 * u_Einheit) Then
                            gr.DrawImage(bmp, LastPage_width - ImgW - (0.7 * u_Einheit), 1.7 * u_Einheit, ImgW, ImgH)

                        ElseIf ImgW > (5 * u_Einheit) Then
                            ' Case two, too wide: both sides are divided by the same ratio, width
                            ' over 5 units. A 300 by 100 pixel logo gives a ratio of about 2.117
                            ' and a size of 142 by 47; that height is within 3 units, so 142 by 47
                            ' is drawn.
                            ImgWo = CInt(ImgW / (ImgW / (5 * u_Einheit))) : ImgHo = CInt(ImgH / (ImgW / (5 * u_Einheit)))
                            ImgW = ImgWo
                            ImgH = ImgHo
                            ' After the width shrink the height can still exceed 3 units. It is
                            ' then divided again so the height becomes 3 units. ImgHu ends up
                            ' holding the height and ImgWu the width. With 5 and 3 units at 150
                            ' and 90, a 600 x 600 bitmap becomes 150 x 150 and then 90 x 90.
                            If ImgHo > (3 * u_Einheit) Then
                                Dim ImgHu As Integer = CInt(ImgHo / (ImgHo / (3 * u_Einheit))) : Dim ImgWu As Integer = CInt(ImgWo / (ImgHo / (3 * u_Einheit)))
                                ImgW = ImgWu
                                ImgH = ImgHu
                            End If
                            ' Every scaled case uses the same anchor as the unscaled one, so the
                            ' logo's right edge stays 0.7 cm from the page edge whatever width
                            ' results.
                            gr.DrawImage(bmp, LastPage_width - ImgW - (0.7 * u_Einheit), 1.7 * u_Einheit, ImgW, ImgH)
                        ElseIf ImgH > (3 * u_Einheit) Then
                            ' Case three, narrow enough but too tall: both sides are divided by
                            ' height over 3 units. A 100 by 200 pixel logo gives a ratio of about
                            ' 2.352 and is drawn at 43 by 85.
                            ImgWo = CInt(ImgW / (ImgH / (3 * u_Einheit))) : ImgHo = CInt(ImgH / (ImgH / (3 * u_Einheit)))
                            ImgW = ImgWo
                            ImgH = ImgHo
                            If ImgWo > (5 * u_Einheit) Then
                                Dim ImgHu As Integer = CInt(ImgHo / (ImgHo / (5 * u_Einheit))) : Dim ImgWu As Integer = CInt(ImgWo / (ImgHo / (5 * u_Einheit)))
                                ImgW = ImgWu
                                ImgH = ImgHu
                            End If
                            gr.DrawImage(bmp, LastPage_width - ImgW - (0.7 * u_Einheit), 1.7 * u_Einheit, ImgW, ImgH)
                        End If
                    End If
                    ' Releases the bitmap once drawing is done; it runs only when a logo file was
                    ' found and opened.
                    bmp.Dispose()
                End If
                '-----------------------------------------

                Dim Zeile As String = CStr(DateTime.Now) & "   " & GetFileNameWithoutPath(.FileName)
                ' The footer line below the frame: the current date and time in the current
                ' culture's format, then the chosen file name without its folder, at 7 pt and 0.2
                ' cm above the page bottom.
                gr.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7), _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  (0.5 * u_Einheit), LastPage_height - (0.2 * u_Einheit))

                Zeile = "AXLE-LOAD 2.0"
                ' The product name is right-aligned on the same footer line. Its measured width is
                ' kept as text in cw_Zeile and turned back into a number by the subtraction in the
                ' draw call, so the text ends 0.5 cm from the right page edge.
                Dim cw_Zeile As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7)).Width))
                gr.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7), _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  LastPage_width - cw_Zeile - (0.5 * u_Einheit), LastPage_height - (0.2 * u_Einheit))

                ' PosX and sheetFont are set again before each draw call. Every block below picks
                ' a font, an x in units and a fixed y, so a block can be moved or removed without
                ' affecting the others.
                Dim PosX As Double : Dim sheetFont As System.Drawing.Font
                '----------------------------------------------------------------------
                ' Überschriften 1. Seite
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
                ' The heading joins a fixed German title with Label43 and Label1 in bold 11 pt at
                ' 2.2 cm. The lines under it step down by 0.5 cm each, from 2.7 to 5.2 cm, all
                ' starting 1 cm from the left.
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 11, System.Drawing.FontStyle.Bold)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 2.2 * u_Einheit)

                ' Customer and vehicle texts are printed exactly as read from TextKunde and
                ' TextFzg, with no placeholder, unlike the permitted loads below.
                Zeile = PrintGetTextBox("TextKunde")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 10)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 2.7 * u_Einheit)

                Zeile = PrintGetTextBox("TextFzg")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 10)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 3.2 * u_Einheit)

                ' The four permitted loads are printed as typed. A blank box is replaced by four
                ' underscores, so the line reads ____ kg at that place instead of a bare unit.
                Dim Zul_va As String = PrintGetTextBox("TextZulVA")
                Dim Zul_ha1 As String = PrintGetTextBox("TextZulHA")
                Dim Zul_ha2 As String = PrintGetTextBox("TextZulHA2")
                Dim Zul_gg As String = PrintGetTextBox("TextZulGG")

                If Zul_va = String.Empty Then : Zul_va = "____"
                End If
                If Zul_ha1 = String.Empty Then : Zul_ha1 = "____"
                End If
                If Zul_ha2 = String.Empty Then : Zul_ha2 = "____"
                End If
                If Zul_gg = String.Empty Then : Zul_gg = "____"
                End If
                ' Example: VA 3500, both rear axles blank and GG 7490 print as Zul. Achslast VA:
                ' 3500 kg | Zul. Achslast 1. HA: ____ kg | Zul. Achslast 2. HA: ____ kg | Zul. GG:
                ' 7490 kg, the only header line set at 8 pt instead of 10.
                Zeile = "Zul. Achslast VA: " & Zul_va & " kg" & " | Zul. Achslast 1. HA: " & Zul_ha1 & " kg" & " | Zul. Achslast 2. HA: " & Zul_ha2 & " kg" & " | Zul. GG: " & Zul_gg & " kg"

                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 3.7 * u_Einheit)

                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 10)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 4.2 * u_Einheit)

                ' The equipment lines put a fixed German caption before each box's content:
                ' TextAufbauArt for the body, TextSELLAVIO for the tail lift and TextKuehlGeraet
                ' for the cooling unit.
                Zeile = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 10)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 4.7 * u_Einheit)

                Zeile = "Kühlgerät: " & PrintGetTextBox("TextKuehlGeraet")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 10)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 5.2 * u_Einheit)
                '--------------------------------------------------------------
                Zeile = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                ' The legend lists the symbols used on the drawing, one per line in 8 pt at 1 cm
                ' from the left, from 9.3 cm down to 12.0 cm in 0.3 cm steps; vbTab separates each
                ' symbol from its meaning.
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 9.3 * u_Einheit)

                Zeile = "AL =" & vbTab & "Aufbaulänge außen"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 9.6 * u_Einheit)

                Zeile = "Y =" & vbTab & "Breite der Ladebordwand"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 9.9 * u_Einheit)

                Zeile = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 10.2 * u_Einheit)

                Zeile = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 10.5 * u_Einheit)

                Zeile = "WBT =" & vbTab & "Theoretischer Radstand"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 10.8 * u_Einheit)

                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 11.1 * u_Einheit)

                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 11.4 * u_Einheit)

                Zeile = "A1 =" & vbTab & "Schwerpunkt des Kühlgerätes"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 11.7 * u_Einheit)

                Zeile = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 12 * u_Einheit)

                '--------------------------------------------------------------
                Zeile = "Gewichte"
                ' The weight table starts here: bold headings on the 13.3 cm line, with row names
                ' at 1 cm and the column headings Gesamt at 4.6 cm, VA at 12.8 cm and Hinterachsen
                ' gesamt at 20 cm.
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 13.3 * u_Einheit)

                Zeile = "Gesamt"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                PosX = 4.6 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 13.3 * u_Einheit)

                Zeile = "VA"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                PosX = 12.8 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 13.3 * u_Einheit)

                Zeile = "Hinterachsen gesamt"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                PosX = 20 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 13.3 * u_Einheit)

                ' A thin 0.2 pt rule under the headings starts at 1 cm and ends 2.5 cm before the
                ' right page edge, about 2 cm inside the frame.
                gr.DrawLine(New System.Drawing.Pen(Drawing.Color.Black, 0.2), 1 * u_Einheit, 13.4 * u_Einheit, LastPage_width - (2.5 * u_Einheit), 13.4 * u_Einheit)

                Zeile = PrintGetLabel("Label80")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 13.7 * u_Einheit)

                Zeile = PrintGetLabel("Label85")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 14.1 * u_Einheit)

                Zeile = PrintGetLabel("Label90")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 14.5 * u_Einheit)

                Zeile = PrintGetLabel("Label95")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 14.9 * u_Einheit)

                Zeile = PrintGetLabel("Label100")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 15.3 * u_Einheit)

                Zeile = PrintGetLabel("Label105")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 15.7 * u_Einheit)

                ' The second rule at 15.8 cm separates the six item rows from the totals line at
                ' 16.2 cm.
                gr.DrawLine(New System.Drawing.Pen(Drawing.Color.Black, 0.2), 1 * u_Einheit, 15.8 * u_Einheit, LastPage_width - (2.5 * u_Einheit), 15.8 * u_Einheit)

                '--------------------------------------------------------------
                Zeile = PrintGetLabel("Label115") & " kg"
                ' Gesamt column: each value gets a kg suffix and is right-aligned to 6 cm by
                ' subtracting its measured width. With a width of 40 pt the text starts at 170.1 −
                ' 40 = 130.1 pt and ends at the 6 cm mark. Measuring and drawing must use the same
                ' font, or the right edge drifts.
                Dim cw_Label115 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label115, 13.7 * u_Einheit)

                ' The width variable is reused for each row. Each value is measured just before it
                ' is drawn, so no row ever takes the width of the row above.
                Zeile = PrintGetLabel("Label113") & " kg"
                cw_Label115 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label115, 14.1 * u_Einheit)

                Zeile = PrintGetLabel("Label111") & " kg"
                cw_Label115 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label115, 14.5 * u_Einheit)

                Zeile = PrintGetLabel("Label109") & " kg"
                cw_Label115 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label115, 14.9 * u_Einheit)

                Zeile = PrintGetLabel("Label77") & " kg"
                cw_Label115 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label115, 15.3 * u_Einheit)

                Zeile = PrintGetLabel("Label73") & " kg"
                cw_Label115 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label115, 15.7 * u_Einheit)

                ' The overall total is fetched as a Label object so its ForeColor can be tested. A
                ' red label on the form makes the total and its two companion texts print in red
                ' with the PictureBox3 image; any other colour prints them black.
                Dim lblGG As Label = PrintGetLabelSelf("LabelGG")
                If lblGG.ForeColor <> Drawing.Color.Red Then
                    ' The bold total is measured in the same bold font it is drawn with, so it
                    ' ends exactly at 6 cm, like the plain values above it.
                    Dim cw_LabelGG As String = CStr(CSng(gr.MeasureString(lblGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                    PosX = 6 * u_Einheit
                    gr.DrawString(lblGG.Text & " kg", sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                      PosX - cw_LabelGG, 16.2 * u_Einheit)

                    ' Label64 is right-aligned to 5.5 cm and Label65 starts at 5.6 cm, so the pair
                    ' meets on the 16.6 cm line with a 0.1 cm gap.
                    Zeile = PrintGetLabel("Label64")
                    Dim cw_Label64 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 5.5 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                      PosX - cw_Label64, 16.6 * u_Einheit)

                    Zeile = PrintGetLabel("Label65")
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 5.6 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                      PosX, 16.6 * u_Einheit)

                Else
                    Dim cw_LabelGG As String = CStr(CSng(gr.MeasureString(lblGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                    PosX = 6 * u_Einheit
                    gr.DrawString(lblGG.Text & " kg", sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                      PosX - cw_LabelGG, 16.2 * u_Einheit)
                    ' In the red case the image goes 0.6 cm left of where the total text begins
                    ' and 0.3 cm higher: the text starts at 6 units minus its width, the image at
                    ' 5.4 units minus the same width. With a 50 pt total the image's x is
                    ' CInt(153.07 − 50) = 103 pt.
                    pic = PrintGetPicture("PictureBox3")
                    If Not pic Is Nothing Then
                        Dim XX As Integer = CInt(5.4 * u_Einheit - cw_LabelGG)
                        gr.DrawImage(pic, XX, 15.9 * u_Einheit)
                    End If

                    Zeile = PrintGetLabel("Label64")
                    Dim cw_Label64 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 5.5 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                      PosX - cw_Label64, 16.6 * u_Einheit)

                    Zeile = PrintGetLabel("Label65")
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 5.6 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                      PosX, 16.6 * u_Einheit)
                End If

                ' The percentage beside the total is two labels joined by a percent sign,
                ' left-aligned at 6.2 cm on the totals line and printed black in both colour
                ' cases.
                Zeile = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6.2 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 16.2 * u_Einheit)

                ' Two further columns, left-aligned at 6.2 cm and 9 cm, show values for rows two
                ' to six only; the first item row at 13.7 cm has no entry in these columns.
                Zeile = PrintGetLabel("Label127")
                Dim cw_Label127 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6.2 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 14.1 * u_Einheit)

                Zeile = PrintGetLabel("Label132")
                cw_Label127 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 9 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 14.1 * u_Einheit)

                Zeile = PrintGetLabel("Label126")
                cw_Label127 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6.2 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 14.5 * u_Einheit)

                Zeile = PrintGetLabel("Label131")
                cw_Label127 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 9 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 14.5 * u_Einheit)

                Zeile = PrintGetLabel("Label125")
                cw_Label127 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6.2 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 14.9 * u_Einheit)

                Zeile = PrintGetLabel("Label130")
                cw_Label127 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 9 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 14.9 * u_Einheit)

                Zeile = PrintGetLabel("Label124")
                cw_Label127 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6.2 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 15.3 * u_Einheit)

                Zeile = PrintGetLabel("Label129")
                cw_Label127 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 9 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 15.3 * u_Einheit)

                Zeile = PrintGetLabel("Label118")
                cw_Label127 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 6.2 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 15.7 * u_Einheit)

                Zeile = PrintGetLabel("Label128")
                cw_Label127 = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 9 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 15.7 * u_Einheit)

                ' The VA column repeats the right-alignment scheme with its edge at 13.8 cm, 1 cm
                ' right of where the VA heading starts, on the same six row lines.
                Zeile = PrintGetLabel("Label78") & " kg" 'Gesamt
                Dim cw_Label78 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 13.8 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label78, 13.7 * u_Einheit)

                Zeile = PrintGetLabel("Label83") & " kg"
                Dim cw_Label83 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 13.8 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label83, 14.1 * u_Einheit)

                Zeile = PrintGetLabel("Label88") & " kg"
                Dim cw_Label88 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 13.8 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label88, 14.5 * u_Einheit)

                Zeile = PrintGetLabel("Label93") & " kg"
                Dim cw_Label93 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 13.8 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label93, 14.9 * u_Einheit)

                Zeile = PrintGetLabel("Label98") & " kg"
                Dim cw_Label98 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 13.8 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label98, 15.3 * u_Einheit)

                Zeile = PrintGetLabel("Label103") & " kg"
                Dim cw_Label103 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 13.8 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label103, 15.7 * u_Einheit)

                ' The Total caption sits in the name column on the 16.2 cm line shared by the
                ' three bold totals.
                Zeile = "Total:" 'Gesamt total
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 16.2 * u_Einheit)

                ' The front axle total uses the same red or black switch as the overall total,
                ' driven by LabelVA's ForeColor.
                Dim lblVA As Label = PrintGetLabelSelf("LabelVA")
                If lblVA.ForeColor <> Drawing.Color.Red Then
                    Dim cw_LabelVA As String = CStr(CSng(gr.MeasureString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                    PosX = 13.8 * u_Einheit
                    gr.DrawString(lblVA.Text & " kg", sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                      PosX - cw_LabelVA, 16.2 * u_Einheit)

                    ' Label57 is right-aligned to 13.3 cm and Label35 starts at 13.4 cm, the same
                    ' 0.1 cm gap used under the overall total.
                    Zeile = PrintGetLabel("Label57")
                    Dim cw_Label57 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 13.3 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                      PosX - cw_Label57, 16.6 * u_Einheit)

                    Zeile = PrintGetLabel("Label35")
                    ' A Label35 text of fewer than 20 characters fits on one line. A longer one
                    ' must contain a comma: only the parts before the first and second comma are
                    ' printed. A text of 20 or more characters without a comma makes Teile(1)
                    ' fail, and the export ends in the error handler.
                    If Zeile.Length < 20 Then
                        sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                        PosX = 13.4 * u_Einheit
                        gr.DrawString(Zeile, sheetFont, _
                          CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                          PosX, 16.6 * u_Einheit)
                    Else
                        Dim Teile() As String = Zeile.Split(New Char() {","c})
                        sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                        PosX = 13.4 * u_Einheit
                        ' In the split form the first part stays black on the 16.6 cm line at 13.4
                        ' cm. The second part goes 0.4 cm lower, at 17 cm, in red and shifted 0.9
                        ' cm left to 12.5 cm. For first part, second part the lines read first
                        ' part and " second part", keeping the leading space.
                        gr.DrawString(Teile(0), sheetFont, _
                          CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                          PosX, 16.6 * u_Einheit)
                        gr.DrawString(Teile(1), sheetFont, _
                          CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                          PosX - (0.9 * u_Einheit), 17 * u_Einheit)

                        ' The image is placed at 12.0 cm across, 1.4 cm left of Label35's start,
                        ' on the 16.6 cm line, although the front axle total in this branch is
                        ' black.
                        pic = PrintGetPicture("PictureBox3")
                        If Not pic Is Nothing Then
                            gr.DrawImage(pic, PosX - (1.4 * u_Einheit), 16.6 * u_Einheit)
                        End If
                    End If
                Else
                    ' Red case for the front axle: the total and Label57 are red, and the image
                    ' sits 0.6 cm left of the total's start, 0.3 cm above the totals line.
                    Dim cw_LabelVA As String = CStr(CSng(gr.MeasureString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                    PosX = 13.8 * u_Einheit
                    gr.DrawString(lblVA.Text & " kg", sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                      PosX - cw_LabelVA, 16.2 * u_Einheit)

                    pic = PrintGetPicture("PictureBox3")
                    If Not pic Is Nothing Then
                        Dim Xb As New Integer()
                        ' 13.2 units minus the text width matches the total's start at 13.8 units
                        ' minus the same width, keeping the 0.6 cm spacing used in the overall
                        ' column.
                        Xb = CInt(13.2 * u_Einheit - cw_LabelVA)
                        gr.DrawImage(pic, Xb, 15.9 * u_Einheit)
                    End If

                    Zeile = PrintGetLabel("Label57")
                    Dim cw_Label57 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 13.3 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                      PosX - cw_Label57, 16.6 * u_Einheit)

                    Zeile = PrintGetLabel("Label35")
                    If Zeile.Length < 20 Then
                        sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                        PosX = 13.4 * u_Einheit
                        gr.DrawString(Zeile, sheetFont, _
                          CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                          PosX, 16.6 * u_Einheit)
                    Else
                        ' The split form here prints the first part black at 13.4 cm and the
                        ' second part red directly below it at 17 cm, without the 0.9 cm left
                        ' shift of the black branch, plus the image at 12.0 cm.
                        Dim Teile() As String = Zeile.Split(New Char() {","c})
                        sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                        PosX = 13.4 * u_Einheit
                        gr.DrawString(Teile(0), sheetFont, _
                          CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                          PosX, 16.6 * u_Einheit)
                        gr.DrawString(Teile(1), sheetFont, _
                          CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                                                  PosX, 17 * u_Einheit)
                        pic = PrintGetPicture("PictureBox3")
                        If Not pic Is Nothing Then
                            gr.DrawImage(pic, PosX - (1.4 * u_Einheit), 16.6 * u_Einheit)
                        End If
                    End If
                End If

                ' The front axle percentage starts at 14 cm, 0.2 cm right of the VA column edge,
                ' and is always black.
                Zeile = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 14 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 16.2 * u_Einheit)

                ' Rear axle column: values right-aligned to 22.1 cm, 2.1 cm right of where its
                ' heading starts at 20 cm, on the same six row lines.
                Zeile = PrintGetLabel("Label74") & " kg"
                Dim cw_Label74 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 22.1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label74, 13.7 * u_Einheit)

                Zeile = PrintGetLabel("Label81") & " kg"
                Dim cw_Label81 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 22.1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label81, 14.1 * u_Einheit)

                Zeile = PrintGetLabel("Label86") & " kg"
                Dim cw_Label86 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 22.1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label86, 14.5 * u_Einheit)

                Zeile = PrintGetLabel("Label91") & " kg"
                Dim cw_Label91 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 22.1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label91, 14.9 * u_Einheit)

                Zeile = PrintGetLabel("Label96") & " kg"
                Dim cw_Label96 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 22.1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label96, 15.3 * u_Einheit)

                Zeile = PrintGetLabel("Label101") & " kg"
                Dim cw_Label101 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 22.1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cw_Label101, 15.7 * u_Einheit)

                ' Same red or black switch for the rear axles total, from LabelHA. The companion
                ' pair Label58 and Label53 meets at 21.6 and 21.7 cm with the usual 0.1 cm gap.
                Dim lblHA As Label = PrintGetLabelSelf("LabelHA")
                If lblHA.ForeColor <> Drawing.Color.Red Then
                    Dim cw_LabelHA As String = CStr(CSng(gr.MeasureString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                    PosX = 22.1 * u_Einheit
                    gr.DrawString(lblHA.Text & " kg", sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), PosX - cw_LabelHA, 16.2 * u_Einheit)

                    Zeile = PrintGetLabel("Label58")
                    Dim cw_Label58 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 21.6 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                      PosX - cw_Label58, 16.6 * u_Einheit)

                    Zeile = PrintGetLabel("Label53")
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 21.7 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                      PosX, 16.6 * u_Einheit)
                Else
                    Dim cw_LabelHA As String = CStr(CSng(gr.MeasureString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold)
                    PosX = 22.1 * u_Einheit
                    gr.DrawString(lblHA.Text & " kg", sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), PosX - cw_LabelHA, 16.2 * u_Einheit)

                    ' The image x is 21.5 units minus the total's width, again 0.6 cm left of the
                    ' text's start at 22.1 units minus the same width.
                    pic = PrintGetPicture("PictureBox3")
                    If Not pic Is Nothing Then
                        Dim hl As New Integer
                        hl = CInt(21.5 * u_Einheit - cw_LabelHA)
                        gr.DrawImage(pic, hl, 15.9 * u_Einheit)
                    End If

                    Zeile = PrintGetLabel("Label58")
                    Dim cw_Label58 As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9)).Width))
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 21.6 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                      PosX - cw_Label58, 16.6 * u_Einheit)

                    Zeile = PrintGetLabel("Label53")
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                    PosX = 21.7 * u_Einheit
                    gr.DrawString(Zeile, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                      PosX, 16.6 * u_Einheit)
                End If

                ' The rear axle percentage starts at 22.3 cm, 0.2 cm right of the column edge, on
                ' the totals line and always black.
                Zeile = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 9)
                PosX = 22.3 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 16.2 * u_Einheit)


                ' Only draw calls that pass sf use it, and for those the x value is the text's
                ' horizontal centre instead of its left edge. For example VA at 12.8 cm is centred
                ' on that point whatever its width.
                Dim sf As New PdfSharp.Drawing.XStringFormat() : sf.Alignment = XStringAlignment.Center

                ' The axle names sit on the 11.44 cm line inside the vehicle picture, centred at
                ' 12.8, 18.8 and 20.9 cm. The VA name shares the x of the VA column heading, but
                ' that heading starts at 12.8 cm rather than being centred there.
                Zeile = "VA"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 12.8 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 11.44 * u_Einheit, sf)

                Zeile = "HA1"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 18.8 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 11.44 * u_Einheit, sf)

                Zeile = "HA2"
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 20.9 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 11.44 * u_Einheit, sf)

                ' The Z, length and Y dimensions are centred along the picture's top edge at 5 cm,
                ' at 13.25, 18.9 and 24.5 cm across; 24.5 cm is near the picture's right end at
                ' about 25.1 cm.
                Zeile = PrintGetLabel("LabelZeichnungZ")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 13.25 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 5 * u_Einheit, sf)

                Zeile = PrintGetLabel("LabelZeichnungLaenge")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 18.9 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 5 * u_Einheit, sf)

                Zeile = PrintGetLabel("LabelZeichnungY")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 24.5 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 5 * u_Einheit, sf)
                '-----------------
                Zeile = PrintGetLabel("LabelZeichnungA1")
                ' A1 grows to the right from 13.9 cm at 6.75 cm down, whereas A2 below grows to
                ' the left from 24.1 cm at 8.6 cm down.
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 13.9 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 6.75 * u_Einheit)
                ' ----------------
                Zeile = PrintGetLabel("LabelZeichnungA2")
                ' LabelZeichnungA2 is right-aligned so it ends at 24.1 units. It is measured and
                ' drawn in bold 8 pt.
                Dim cwLabelZeichnungA As String = CStr(CSng(gr.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)).Width))
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 24.1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX - cwLabelZeichnungA, 8.6 * u_Einheit)
                '-----------------

                Zeile = PrintGetLabel("Label33")
                ' Label33 is centred at 19 cm and 7.7 cm down in regular 8 pt, not bold like the
                ' dimension labels around it.
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 19 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 7.7 * u_Einheit, sf)
                '-----------------
                Zeile = PrintGetLabel("Label61")
                ' Label61 is the only drawing label in 7 pt, left-aligned at 13.85 cm and 9.74 cm
                ' down.
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 7)
                PosX = 13.85 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 9.74 * u_Einheit)
                '-----------------
                Zeile = PrintGetLabel("LabelZeichnungX1")
                ' X1 is centred at 16 cm at 8.75 cm down, while X2 starts at 19.2 cm, 0.25 cm
                ' lower at 9 cm.
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 16 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 8.75 * u_Einheit, sf)

                Zeile = PrintGetLabel("LabelZeichnungX2")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 19.2 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 9 * u_Einheit)
                '-----------------
                Zeile = PrintGetLabel("LabelZeichnungWB")
                ' WB and WB2 are centred at 16.1 and 19.86 cm on the 11.84 cm line, 0.4 cm below
                ' the axle names. WBT follows 0.4 cm lower, still above the picture's bottom edge
                ' at about 12.7 cm.
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 16.1 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 11.84 * u_Einheit, sf)

                Zeile = PrintGetLabel("LabelZeichnungWB2")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 19.86 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 11.84 * u_Einheit, sf)
                '-----------------
                Zeile = PrintGetLabel("LabelZeichnungWBT")
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                PosX = 16.5 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 12.24 * u_Einheit, sf)

                ' The overhang value uses the same red or black switch as the totals, read from
                ' LabelZeichnungUeberhang's ForeColor, and is centred at 22.5 cm on the 11.9 cm
                ' line.
                Dim LabelZeichnungUeberhang As Label = PrintGetLabelSelf("LabelZeichnungUeberhang")
                If LabelZeichnungUeberhang.ForeColor <> Drawing.Color.Red Then
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                    PosX = 22.5 * u_Einheit
                    gr.DrawString(LabelZeichnungUeberhang.Text, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                      PosX, 11.9 * u_Einheit, sf)
                Else
                    sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold)
                    PosX = 22.5 * u_Einheit
                    gr.DrawString(LabelZeichnungUeberhang.Text, sheetFont, _
                      CType(New System.Drawing.SolidBrush(System.Drawing.Color.Red), System.Drawing.Brush), _
                      PosX, 11.9 * u_Einheit, sf)
                    ' In red, the image's left edge is at the text's centre x of 22.5 cm, 0.6 cm
                    ' above the text line.
                    pic = PrintGetPicture("PictureBox3")
                    If Not pic Is Nothing Then
                        gr.DrawImage(pic, PosX, 11.3 * u_Einheit)
                    End If
                End If
                '----
                Zeile = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                ' The overhang percentage is centred under the value on the 12.24 cm line shared
                ' with WBT. Unlike the percentages in the table, it has a space before the percent
                ' sign.
                sheetFont = New System.Drawing.Font("Microsoft Sans Serif", 8)
                PosX = 22.5 * u_Einheit
                gr.DrawString(Zeile, sheetFont, _
                  CType(New System.Drawing.SolidBrush(System.Drawing.Color.Black), System.Drawing.Brush), _
                  PosX, 12.24 * u_Einheit, sf)
                '---------------------------------------------------------------------
                If .FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) = False Then
                    ' The check ignores case, so a name ending in .PDF is kept, and any other
                    ' ending gets .pdf appended, so report.txt becomes report.txt.pdf. Because the
                    ' dialog's FileName changes, the existence test, the save and the shell open
                    ' all use this final name.
                    .FileName = .FileName & ".pdf"
                End If

                ' The in-use check runs only for a file that already exists; a new file name goes
                ' straight to saving.
                If File.Exists(.FileName) = True Then
                    ' The dialog repeats until FileInUse reports the file free or the user
                    ' cancels. Cancel ends the export without saving.
                    While FileInUse(.FileName)
                        ' Retry returns to the loop condition, which calls FileInUse again. The
                        ' prompt shows the full path so the user knows which file to close.
                        If System.Windows.Forms.MessageBox.Show( _
                       "Folgende PDF-Datei bitte schliessen:" & Chr(13) & .FileName & Chr(13) & Chr(13) & " und anschliessend auf ""Wiederholen"" drücken", _
                         "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = System.Windows.Forms.DialogResult.Cancel Then
                            ' Leaving here skips Save, so the finished page is discarded and no
                            ' error message appears.
                            Exit Sub
                        End If
                    End While
                End If

                ' Writes the whole document to the final path. An existing file of that name that
                ' is no longer in use is replaced without a further prompt in this method.
                pdfDoc.Save(.FileName)

                ' MessageBox.Show returns a DialogResult, which is stored as a MsgBoxResult. Both
                ' enums give Yes the value 6, so the comparison below matches the Yes button.
                Dim i As MsgBoxResult = System.Windows.Forms.MessageBox.Show("Erstellte PDF-Datei anzeigen?", _
                                                                             "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If i = MsgBoxResult.Yes Then
                    ' The file is opened through the shell with whatever program is associated
                    ' with .pdf. An error here, such as no associated program, still shows the
                    ' failure message, although the file was already saved.
                    System.Diagnostics.Process.Start(.FileName)
                End If
            End If
        End With
        ' Keeps the normal path, including a dialog cancelled at the start, from running into the
        ' error handler below.
        Exit Sub
Fehler:
        ' Err.Description holds the text of the error that jumped here and is shown under a fixed
        ' English heading; the method then ends without retrying or cleaning up a partly built
        ' document.
        MessageBox.Show("Create PDF operation failed..." & Chr(13) & Chr(13) & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
#End Region
#End Region

End Class
