' Builds a one-page landscape A4 PDF sheet for the axle load calculation with PdfSharp and saves
' it where the user chooses. After the save dialog is confirmed, the method reads the company name
' and logo path from settings.dat, creating a default file first when there is none. It then draws
' the frame, header, vehicle data, legend, the weights table for total, front axle and rear axle,
' and the dimension texts, taking every value by control name through PrintGetLabel,
' PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture. Totals and the overhang that the form
' shows in red come out red in the PDF, with a marker image. Only after all drawing does it add
' the extension, wait until the target file is free, save, and offer to open the result.
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.IO

Partial Public Class Achslast
    Inherits Form

    ''' <summary>
    ''' Takes no parameters and returns nothing: everything it prints comes from the form's controls
    ''' and the settings file. If the save dialog is cancelled, the method ends without any output.
    ''' </summary>
    Private Sub PDF2AKuehlUnterfalt()
        ' Any runtime error from here on jumps to Fehler and shows its description. This
        ' includes the settings file, a bad logo file, a missing comma in Label35 and the
        ' final Save. Nothing is saved unless execution reaches document.Save, and no
        ' exception leaves this method.
        On Error GoTo Fehler

        ' The dialog's FileName is the single target path. It feeds the footer, the extension
        ' check, the lock check, Save and the final open.
        Dim DateiDialog As New SaveFileDialog
        ' aText is a scratch buffer for most of the drawn strings. Each use assigns it again
        ' before drawing, so nothing carries over from one block to the next.
        Dim aText As String = ""

        With DateiDialog
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' The selected tab's Name is treated as a file path, so the dialog opens in that
                ' file's folder. A tab with an empty Name falls back to the root of drive C.
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)

            Else
                .InitialDirectory = "C:\"
            End If

            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The suggested file name is derived from the same tab Name by GetPDFDateiNamen.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Everything below runs only when the user confirms with OK, including reading the
            ' settings. Any other result goes straight to Exit Sub, and nothing is created.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Page and frame sizes are held as Integer, so the PdfSharp sizes are rounded to
                ' whole units when they are assigned.
                Dim PageHeight, PageWidth As Integer
                Dim RahmenHeight, RahmenWidth As Integer
                ' ZeichenbreiteText is a String. Each measured width is stored as text and
                ' converted back to a number when it is subtracted from an x position, which
                ' relies on implicit conversion.
                Dim ZeichenbreiteText As String
                Dim RahmenRect As Rectangle

                Dim m_settings As cls_PropertyBag(Of String, String)
                m_settings = New cls_PropertyBag(Of String, String)

                ' settings.dat is looked up in the application's base directory. That path
                ' normally ends with a separator, which is why the file name can be appended
                ' directly.
                Dim DefaultSettingsName As String = System.AppDomain.CurrentDomain.BaseDirectory
                DefaultSettingsName &= "settings.dat"

                If Not File.Exists(DefaultSettingsName) Then
                    ' Default-Settings-Datei erzeugen
                    Dim einstellungen As New EinstellungenDialog
                    ' A default settings file is written first when none exists, so the read below
                    ' always has a file to parse.
                    einstellungen.ErzeugeStandardEinstellungsFile(DefaultSettingsName)
                End If

                ' All later GetValue calls read from this in-memory copy. The file is not read
                ' again during the export.
                m_settings.ReadContentsFromFile(DefaultSettingsName)

                aText = m_settings.GetValue("Text", "FirmenName")

                ' PDF-Dokument erzeugen
                Dim document As New PdfDocument()
                ' These fields end up in the PDF document properties. The author field carries the
                ' configured company name.
                document.Info.Title = "AXLE-LOAD 2.0"
                document.Info.Author = m_settings.GetValue("Text", "FirmenName")
                document.Info.Subject = "Achslastberechnung"
                document.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"
                ' Seite erzeugen
                Dim page As PdfPage = document.AddPage()
                ' Size is set before Orientation, and both are set before Width and Height are
                ' read. The frame and every position measured from the right or bottom edge
                ' therefore use the final landscape dimensions.
                page.Size = PdfSharp.PageSize.A4


                page.Orientation = PdfSharp.PageOrientation.Landscape
                PageWidth = page.Width
                PageHeight = page.Height
                RahmenWidth = page.Width
                RahmenHeight = page.Height

                ' The frame keeps 5 mm left and right (10 mm in total) and 15 mm at the top plus 5
                ' mm at the bottom (20 mm in total). This matches the 5 mm, 15 mm origin used when
                ' the frame is drawn.
                RahmenWidth -= 10 * mmInPoint
                RahmenHeight -= 20 * mmInPoint
                RahmenRect.Width = RahmenWidth
                RahmenRect.Height = RahmenHeight

                ' All further drawing goes through gfx onto this single page. Coordinates are
                ' measured from the top-left corner, with y growing downwards, and most are
                ' written as millimetres times mmInPoint.
                Dim gfx As XGraphics = XGraphics.FromPdfPage(page)

                Dim redPen As New XPen(XColor.FromArgb(255, 0, 0))
                ' Rahmen zeichnen
                gfx.DrawRectangle(New Pen(Color.Black), 5 * mmInPoint, 15 * mmInPoint, RahmenRect.Width, RahmenRect.Height)
                ' Linie für Unterschrift unten zeichnen
                gfx.DrawLine(New Pen(Color.Black), 5 * mmInPoint, PageHeight - 18 * mmInPoint, PageWidth - 5 * mmInPoint, PageHeight - 18 * mmInPoint)

                ' Logo Kühlwaggonunterfaltung einzeichnen
                Dim picR As Image = PrintGetPicture("PictureBox2")
                ' If PrintGetPicture returns Nothing for PictureBox2, the picture is left out and
                ' the rest of the page is still drawn.
                If Not picR Is Nothing Then
                    ' The position values are passed to DrawImage as they stand, without the
                    ' mmInPoint conversion that width and height get below.
                    Dim ImageXL_0 As Integer = 298
                    Dim ImageYL_0 As Integer = 142
                    Dim ImageWidthR As Integer = 152
                    Dim ImageHeightR As Integer = 77


                    ' Bildgröße in Punkte umrechnen
                    ImageWidthR = ImageWidthR * mmInPoint
                    ImageHeightR = ImageHeightR * mmInPoint

                    gfx.DrawImage(picR, ImageXL_0, ImageYL_0, ImageWidthR, ImageHeightR)

                End If


                ' Firmenname einzeichnen
                aText = m_settings.GetValue("Text", "FirmenName")
                ' The company name sits 10 mm from the left and 10 mm above the page bottom,
                ' between the signature line at 18 mm and the frame edge at 5 mm.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 10 * mmInPoint, PageHeight - 10 * mmInPoint)

                aText = ""
                ' aText now holds the logo path. An empty path or a missing file simply
                ' leaves out the logo.
                aText = m_settings.GetValue("Text", "FirmenLogo")
                If aText <> String.Empty Then
                    If File.Exists(aText) Then
                        Dim imageLogo As Image


                        ' A bitmap loaded from a path keeps its file open until the Dispose call
                        ' further down.
                        imageLogo = New Bitmap(aText)
                        If Not imageLogo Is Nothing Then
                            Dim aImageWidth As Integer = imageLogo.Width
                            Dim aImageHeight As Integer = imageLogo.Height
                            Dim aNewW As Integer = aImageWidth
                            Dim aNewH As Integer = aImageHeight

                            ' The logo box is 50 mm wide and 30 mm high. The bitmap's pixel counts
                            ' are compared directly with these limits, so a logo that fits is
                            ' drawn one page unit per pixel.
                            If aImageWidth <= 5 * 10 * mmInPoint And aImageHeight <= 3 * 10 * mmInPoint Then

                                ' The logo is right-aligned 7 mm from the page's right edge, which
                                ' is 2 mm inside the frame. It starts 17 mm from the top, 2 mm
                                ' below the frame's upper edge.
                                gfx.DrawImage(imageLogo, PageWidth - aImageWidth - 7 * mmInPoint, 17 * mmInPoint, aImageWidth, aImageHeight)
                            Else
                                ' Logo einzeichnen ... maximal 5 cm 
                                If aImageWidth > 5 * 10 * mmInPoint Then
                                    ' A logo that is too wide has both sides divided by the same
                                    ' factor, width / 50 mm. This sets the width to the limit and
                                    ' keeps the aspect ratio up to Integer rounding. Example, with
                                    ' L standing for 50 mm: a 2L by L logo gives factor 2 and
                                    ' becomes L by L/2. That is below the height limit of 0.6L, so
                                    ' it is drawn at that size.
                                    aNewW = aImageWidth / (aImageWidth / (5 * 10 * mmInPoint))
                                    aNewH = aImageHeight / (aImageWidth / (5 * 10 * mmInPoint))
                                    aImageWidth = aNewW
                                    aImageHeight = aNewH
                                    ' If the height still exceeds 30 mm after the first step, it
                                    ' is scaled again to that height. Example: a 2L by 2L logo
                                    ' first becomes L by L. Then the factor L / 0.6L brings it to
                                    ' 0.6L by 0.6L, a 30 mm square.
                                    If aNewH > 3 * 10 * mmInPoint Then
                                        Dim aNewW2 As Integer = aNewW / (aNewH / (3 * 10 * mmInPoint))
                                        Dim aNewH2 As Integer = aNewH / (aNewH / (3 * 10 * mmInPoint))

                                        aImageWidth = aNewW2
                                        aImageHeight = aNewH2
                                    End If

                                    gfx.DrawImage(imageLogo, PageWidth - aImageWidth - 7 * mmInPoint, 17 * mmInPoint, aImageWidth, aImageHeight)
                                ElseIf aImageHeight > 3 * 10 * mmInPoint Then
                                    ' A logo that is only too high has both sides divided by
                                    ' height / 30 mm, which sets the height to 30 mm. The width
                                    ' shrinks by the same factor.
                                    aNewW = aImageWidth / (aImageHeight / (3 * 10 * mmInPoint))
                                    aNewH = aImageHeight / (aImageHeight / (3 * 10 * mmInPoint))
                                    aImageWidth = aNewW
                                    aImageHeight = aNewH
                                    If aNewW > 5 * 10 * mmInPoint Then
                                        Dim aNewH2 As Integer = aNewH / (aNewH / (5 * 10 * mmInPoint))
                                        Dim aNewW2 As Integer = aNewW / (aNewH / (5 * 10 * mmInPoint))

                                        aImageWidth = aNewW2
                                        aImageHeight = aNewH2
                                    End If

                                    gfx.DrawImage(imageLogo, PageWidth - aImageWidth - 7 * mmInPoint, 17 * mmInPoint, aImageWidth, aImageHeight)
                                End If
                            End If
                        End If
                        ' Disposing releases the bitmap and its file once the logo has been drawn,
                        ' whichever size branch was taken.
                        imageLogo.Dispose()
                    End If
                End If

                ' The footer starts with the current date and time in the system's format, then
                ' the value GetFileNameWithoutPath gives for the chosen path. It sits 2 mm above
                ' the page bottom, below the frame's lower edge.
                aText = Date.Now & "   " & GetFileNameWithoutPath(DateiDialog.FileName)
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 5 * mmInPoint, PageHeight - 2 * mmInPoint)
                aText = "AXLE-LOAD 2.0"
                ' The program name is right-aligned by subtracting its measured width from the
                ' right margin. For a width of 40 units, the text starts at PageWidth - 40 - 5 mm
                ' and so ends 5 mm from the edge.
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 7)).Width)

                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), PageWidth - ZeichenbreiteText - 5 * mmInPoint, PageHeight - 2 * mmInPoint)

                aText = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
                ' The title combines fixed text with two label texts from the form. It is set in
                ' 11 pt bold at 22 mm, just inside the top of the frame.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 10 * mmInPoint, 22 * mmInPoint)


                aText = PrintGetTextBox("TextKunde")
                ' Customer and vehicle lines follow at 27 and 32 mm. The same 5 mm spacing
                ' continues for the lines down to 52 mm.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 10 * mmInPoint, 27 * mmInPoint)

                aText = PrintGetTextBox("TextFzg")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 10 * mmInPoint, 32 * mmInPoint)

                ' Text für zulässige Achslasten und Gesamtgewicht einzeichnen

                Dim VAZul As String = PrintGetTextBox("TextZulVA")
                Dim HAZul As String = PrintGetTextBox("TextZulHA")
                Dim GGZul As String = PrintGetTextBox("TextZulGG")

                ' An empty permitted value is replaced by underscores, so the printed line keeps a
                ' blank in place of each missing figure.
                If VAZul = String.Empty Then
                    VAZul = "____"
                End If
                If HAZul = String.Empty Then
                    HAZul = "____"
                End If
                If GGZul = String.Empty Then
                    GGZul = "____"
                End If

                aText = "Zul. Achslast VA: " & VAZul & " kg | Zul. Achslast HA: " & HAZul & " kg | Zul. GG: " & GGZul & " kg"
                ' The three permitted values share a single smaller 8 pt line at 37 mm, between
                ' the vehicle line and the body line.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 * mmInPoint, 37 * mmInPoint)


                aText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 10 * mmInPoint, 42 * mmInPoint)

                aText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 10 * mmInPoint, 47 * mmInPoint)

                aText = "Kühlgerät: " & PrintGetTextBox("TextKuehlGeraet")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 10 * mmInPoint, 52 * mmInPoint)

                '############################## Legende ###########################

                aText = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                ' The legend lines are 3 mm apart, from 99 to 117 mm.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 * mmInPoint, 99 * mmInPoint)

                aText = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 * mmInPoint, 102 * mmInPoint)

                aText = "WB =" & vbTab & "Radstand"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 * mmInPoint, 105 * mmInPoint)

                aText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 * mmInPoint, 108 * mmInPoint)

                aText = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 * mmInPoint, 111 * mmInPoint)

                aText = "A1 =" & vbTab & "Schwerpunkt des Kühlgerätes"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 * mmInPoint, 114 * mmInPoint)

                aText = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 10 * mmInPoint, 117 * mmInPoint)

                ' #############################################################

                ' ab jetzt Gewichte einzeichnen
                aText = "Gewichte"
                ' The column headers sit at 133 mm: row names at 10 mm, Gesamt at 46 mm, VA at 128
                ' mm and HA at 210 mm. The x factors are centimetres times 10; for example, 4.6 *
                ' 10 gives 46 mm.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 10 * mmInPoint, 133 * mmInPoint)
                aText = "Gesamt"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 4.6 * 10 * mmInPoint, 133 * mmInPoint)
                aText = "VA"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 12.8 * 10 * mmInPoint, 133 * mmInPoint)
                aText = "HA"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 21 * 10 * mmInPoint, 133 * mmInPoint)

                ' Trennlinien
                gfx.DrawLine(New Pen(Color.Black, 0.2), 10 * mmInPoint, 134 * mmInPoint, PageWidth - 25 * mmInPoint, 134 * mmInPoint)

                ' Leergewicht .... 
                aText = PrintGetLabel("Label80")
                ' The six weight rows are 4 mm apart, from 137 to 157 mm. Each row name lines up
                ' with the values drawn later at the same y in the total, VA and HA columns.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 * mmInPoint, 137 * mmInPoint)

                aText = PrintGetLabel("Label85")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 * mmInPoint, 141 * mmInPoint)

                aText = PrintGetLabel("Label90")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 * mmInPoint, 145 * mmInPoint)

                ' BW
                aText = PrintGetLabel("Label95")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 * mmInPoint, 149 * mmInPoint)

                ' ZFM
                aText = PrintGetLabel("Label100")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 * mmInPoint, 153 * mmInPoint)

                'Kuehlgeraet
                aText = PrintGetLabel("Label105")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 * mmInPoint, 157 * mmInPoint)

                ' Trennlinien
                gfx.DrawLine(New Pen(Color.Black, 0.2), 10 * mmInPoint, 158 * mmInPoint, PageWidth - 25 * mmInPoint, 158 * mmInPoint)


                ' Gesamtgewichte
                aText = PrintGetLabel("Label115") & " kg"
                ' Total column values are right-aligned at 60 mm by subtracting the measured width
                ' from that x. Every number therefore ends at the same edge, whatever its length.
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * 10 * mmInPoint - ZeichenbreiteText, 137 * mmInPoint)

                aText = PrintGetLabel("Label113") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * 10 * mmInPoint - ZeichenbreiteText, 141 * mmInPoint)

                aText = PrintGetLabel("Label111") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * 10 * mmInPoint - ZeichenbreiteText, 145 * mmInPoint)

                aText = PrintGetLabel("Label109") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' BW
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * 10 * mmInPoint - ZeichenbreiteText, 149 * mmInPoint)

                aText = PrintGetLabel("Label77") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' ZFM
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * 10 * mmInPoint - ZeichenbreiteText, 153 * mmInPoint)

                aText = PrintGetLabel("Label73") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'Kuehlgeraet
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * 10 * mmInPoint - ZeichenbreiteText, 157 * mmInPoint)


                ' PrintGetLabelSelf returns the label itself because both its text and its
                ' ForeColor are needed. A red total on the form becomes a red total with a marker
                ' picture in the PDF.
                Dim aLabel As Label = PrintGetLabelSelf("LabelGG")
                If aLabel.ForeColor <> Color.Red Then
                    ' The total row sits at 162 mm, bold and right-aligned at 60 mm like the rows
                    ' above. Below it, Label64 is right-aligned to 55 mm and Label65 starts at 56
                    ' mm, leaving a 1 mm gap on the remark row at 166 mm.
                    ZeichenbreiteText = CSng(gfx.MeasureString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 6 * 10 * mmInPoint - ZeichenbreiteText, 162 * mmInPoint)

                    aText = PrintGetLabel("Label64")
                    ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5.5 * 10 * mmInPoint - ZeichenbreiteText, 166 * mmInPoint)

                    aText = PrintGetLabel("Label65")

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5.6 * 10 * mmInPoint, 166 * mmInPoint)
                Else
                    ZeichenbreiteText = CSng(gfx.MeasureString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 6 * 10 * mmInPoint - ZeichenbreiteText, 162 * mmInPoint)


                    Dim picA As Image = PrintGetPicture("PictureBox3")
                    If Not picA Is Nothing Then
                        ' Bild einzeichnen
                        Dim aLocationX As Integer
                        ' The marker is placed at 54 mm minus the measured total width, i.e. 6 mm
                        ' left of where the number starts. Its top is at 159 mm, 3 mm above the
                        ' total row. aLocationX is an Integer, so this position is rounded.
                        aLocationX = 5.4 * 10 * mmInPoint - ZeichenbreiteText
                        gfx.DrawImage(picA, CDbl(aLocationX), 159 * mmInPoint)

                    End If

                    aText = PrintGetLabel("Label64")
                    ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 5.5 * 10 * mmInPoint - ZeichenbreiteText, 166 * mmInPoint)

                    aText = PrintGetLabel("Label65")

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 5.6 * 10 * mmInPoint, 166 * mmInPoint)

                End If

                'Prozente
                aText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                ' The percentage text for the total column starts at 62 mm, 2 mm right of the edge
                ' where the totals end.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6.2 * 10 * mmInPoint, 162 * mmInPoint)


                'Streuung  Zahlen

                aText = PrintGetLabel("Label127")
                ' Spread values use two left-aligned columns at 62 mm and 90 mm, on the weight
                ' rows from 141 to 157 mm. The first weight row, at 137 mm, gets no spread entry.
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6.2 * 10 * mmInPoint, 141 * mmInPoint)


                aText = PrintGetLabel("Label132")
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * 10 * mmInPoint, 141 * mmInPoint)


                aText = PrintGetLabel("Label126")
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6.2 * 10 * mmInPoint, 145 * mmInPoint)

                aText = PrintGetLabel("Label131")
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * 10 * mmInPoint, 145 * mmInPoint)


                aText = PrintGetLabel("Label125")
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' BW
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6.2 * 10 * mmInPoint, 149 * mmInPoint)


                aText = PrintGetLabel("Label130")
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' BW
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * 10 * mmInPoint, 149 * mmInPoint)


                aText = PrintGetLabel("Label124")
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' ZFM
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6.2 * 10 * mmInPoint, 153 * mmInPoint)

                aText = PrintGetLabel("Label129")
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' ZFM
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * 10 * mmInPoint, 153 * mmInPoint)


                aText = PrintGetLabel("Label118")
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' Kuehlgeraet
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6.2 * 10 * mmInPoint, 157 * mmInPoint)


                aText = PrintGetLabel("Label128")
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' Kuehlgeraet
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * 10 * mmInPoint, 157 * mmInPoint)


                ' ################## Sep 2012 neu:


                aText = PrintGetLabel("Label78") & " kg"
                ' Front axle values use the same rows and are right-aligned at 138 mm, 10 mm right
                ' of the VA header at 128 mm.
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'VA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * 10 * mmInPoint - ZeichenbreiteText, 137 * mmInPoint)


                aText = PrintGetLabel("Label83") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'VA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * 10 * mmInPoint - ZeichenbreiteText, 141 * mmInPoint)

                aText = PrintGetLabel("Label88") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'VA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * 10 * mmInPoint - ZeichenbreiteText, 145 * mmInPoint)

                aText = PrintGetLabel("Label93") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'VA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * 10 * mmInPoint - ZeichenbreiteText, 149 * mmInPoint)


                aText = PrintGetLabel("Label98") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'VA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * 10 * mmInPoint - ZeichenbreiteText, 153 * mmInPoint)


                aText = PrintGetLabel("Label103") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'VA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * 10 * mmInPoint - ZeichenbreiteText, 157 * mmInPoint)

                aText = "Total:"

                ' The Total: label is drawn once and serves all three total columns on the 162 mm
                ' row.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 10 * mmInPoint, 162 * mmInPoint)

                ' The front axle total follows the same red or black rule as the overall total,
                ' with the marker offset measured from 138 mm.
                aLabel = PrintGetLabelSelf("LabelVA")
                If aLabel.ForeColor <> Color.Red Then
                    ZeichenbreiteText = CSng(gfx.MeasureString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 13.8 * 10 * mmInPoint - ZeichenbreiteText, 162 * mmInPoint)


                    aText = PrintGetLabel("Label57")
                    ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.3 * 10 * mmInPoint - ZeichenbreiteText, 166 * mmInPoint)

                    aText = PrintGetLabel("Label35")
                    ' Label35 texts shorter than 20 characters print on one line. Longer texts are
                    ' split at commas: the first part goes on the remark row, the second part goes
                    ' in red one row lower at 170 mm, and the marker image is placed at 120 mm.
                    ' Parts after a second comma are not printed.
                    If aText.Length < 20 Then
                        gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.4 * 10 * mmInPoint, 166 * mmInPoint)
                    Else
                        ' Split keeps the spaces around each comma. A long text "A, B" prints "A"
                        ' and then " B" with its leading space.
                        Dim aTeile As String() = aText.Split(","c)
                        gfx.DrawString(aTeile(0), New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.4 * 10 * mmInPoint, 166 * mmInPoint)
                        ' In this black branch the second part starts at 125 mm, left of the first
                        ' part at 134 mm. The red branch below places it at 134 mm.
                        gfx.DrawString(aTeile(1), New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 12.5 * 10 * mmInPoint, 170 * mmInPoint)
                        Dim picA As Image = PrintGetPicture("PictureBox3")
                        If Not picA Is Nothing Then
                            gfx.DrawImage(picA, 12 * 10 * mmInPoint, 166 * mmInPoint)
                        End If
                    End If
                Else
                    ZeichenbreiteText = CSng(gfx.MeasureString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 13.8 * 10 * mmInPoint - ZeichenbreiteText, 162 * mmInPoint)


                    Dim picA As Image = PrintGetPicture("PictureBox3")
                    If Not picA Is Nothing Then
                        ' Bild einzeichnen
                        Dim aLocationX As Integer
                        ' The front axle marker goes at 132 mm minus the measured width, again 6
                        ' mm left of the number's start.
                        aLocationX = 13.2 * 10 * mmInPoint - ZeichenbreiteText
                        gfx.DrawImage(picA, CDbl(aLocationX), 159 * mmInPoint)

                    End If


                    aText = PrintGetLabel("Label57")
                    ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 13.3 * 10 * mmInPoint - ZeichenbreiteText, 166 * mmInPoint)

                    aText = PrintGetLabel("Label35")
                    If aText.Length < 20 Then
                        gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 13.4 * 10 * mmInPoint, 166 * mmInPoint)
                    Else
                        Dim aTeile As String() = aText.Split(","c)
                        gfx.DrawString(aTeile(0), New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.4 * 10 * mmInPoint, 166 * mmInPoint)
                        gfx.DrawString(aTeile(1), New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 13.4 * 10 * mmInPoint, 170 * mmInPoint)
                        picA = PrintGetPicture("PictureBox3")
                        If Not picA Is Nothing Then
                            gfx.DrawImage(picA, 12 * 10 * mmInPoint, 166 * mmInPoint)
                        End If
                    End If

                End If

                'Prozente
                aText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                ' The front axle percentage sits at 140 mm on the total row.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 14 * 10 * mmInPoint, 162 * mmInPoint)

                aText = PrintGetLabel("Label74") & " kg"
                ' Rear axle values are right-aligned at 221 mm, 11 mm right of the HA header at
                ' 210 mm.
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' HA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * 10 * mmInPoint - ZeichenbreiteText, 137 * mmInPoint)

                aText = PrintGetLabel("Label81") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' HA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * 10 * mmInPoint - ZeichenbreiteText, 141 * mmInPoint)


                aText = PrintGetLabel("Label86") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                ' HA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * 10 * mmInPoint - ZeichenbreiteText, 145 * mmInPoint)

                aText = PrintGetLabel("Label91") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'HA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * 10 * mmInPoint - ZeichenbreiteText, 149 * mmInPoint)

                aText = PrintGetLabel("Label96") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'HA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * 10 * mmInPoint - ZeichenbreiteText, 153 * mmInPoint)

                aText = PrintGetLabel("Label101") & " kg"
                ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                'HA
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * 10 * mmInPoint - ZeichenbreiteText, 157 * mmInPoint)

                'Total
                aLabel = PrintGetLabelSelf("LabelHA")
                ' The rear axle total repeats the same pattern. Its remark pair splits at 216 and
                ' 217 mm, and the marker goes at 215 mm minus the total width.
                If aLabel.ForeColor <> Color.Red Then
                    ZeichenbreiteText = CSng(gfx.MeasureString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 22.1 * 10 * mmInPoint - ZeichenbreiteText, 162 * mmInPoint)


                    aText = PrintGetLabel("Label58")
                    ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 21.6 * 10 * mmInPoint - ZeichenbreiteText, 166 * mmInPoint)


                    aText = PrintGetLabel("Label53")

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 21.7 * 10 * mmInPoint, 166 * mmInPoint)
                Else
                    ZeichenbreiteText = CSng(gfx.MeasureString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(aLabel.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 22.1 * 10 * mmInPoint - ZeichenbreiteText, 162 * mmInPoint)

                    Dim picA As Image = PrintGetPicture("PictureBox3")
                    If Not picA Is Nothing Then
                        ' Bild einzeichnen
                        Dim aLocationX As Integer
                        aLocationX = 21.5 * 10 * mmInPoint - ZeichenbreiteText
                        gfx.DrawImage(picA, CDbl(aLocationX), 159 * mmInPoint)

                    End If



                    aText = PrintGetLabel("Label58")
                    ZeichenbreiteText = CSng(gfx.MeasureString(aText, New Drawing.Font("Microsoft Sans Serif", 9)).Width)

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 21.6 * 10 * mmInPoint - ZeichenbreiteText, 166 * mmInPoint)


                    aText = PrintGetLabel("Label53")

                    gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 21.7 * 10 * mmInPoint, 166 * mmInPoint)

                End If

                'Prozente
                aText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                ' The rear axle percentage sits at 223 mm on the total row.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.3 * 10 * mmInPoint, 162 * mmInPoint)


                Dim sf As New XStringFormat
                ' With Center alignment, the x passed to DrawString is the middle of the text.
                ' Annotations using sf therefore stay centred on their x whatever their length.
                sf.Alignment = PdfSharp.Drawing.XStringAlignment.Center
                aText = "VA"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 13 * 10 * mmInPoint, 112 * mmInPoint, sf)
                aText = "HA"
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 21.2 * 10 * mmInPoint, 112 * mmInPoint, sf)

                ' The dimension texts go into the drawing area: Z and body length at 49 mm, X1, X2
                ' and overhang at 116 mm, and wheelbase at 121 mm.
                aText = PrintGetLabel("LabelZeichnungZ")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 13.5 * 10 * mmInPoint, 49 * mmInPoint, sf)
                aText = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 19.4 * 10 * mmInPoint, 49 * mmInPoint, sf)


                aText = PrintGetLabel("LabelZeichnungA2")
                ' A2 and A1 are drawn without sf, so their x is the left edge of the text rather
                ' than its centre.
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 23.7 * 10 * mmInPoint, 83 * mmInPoint)

                aText = PrintGetLabel("LabelZeichnungA1")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 14.1 * 10 * mmInPoint, 72 * mmInPoint)

                ' Appending an empty string turns a Nothing result into an empty string before it
                ' is drawn.
                aText = PrintGetLabel("Label33") & ""
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 19.4 * 10 * mmInPoint, 81 * mmInPoint, sf)

                aText = PrintGetLabel("Label61") & ""
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 14 * 10 * mmInPoint, 96 * mmInPoint)

                aText = PrintGetLabel("LabelZeichnungX1")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 16.3 * 10 * mmInPoint, 116 * mmInPoint, sf)

                aText = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 20.3 * 10 * mmInPoint, 116 * mmInPoint, sf)


                aText = PrintGetLabel("LabelZeichnungWB")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 17.3 * 10 * mmInPoint, 121 * mmInPoint, sf)

                ' The overhang value is handled like the totals. If it is red on the form, it is
                ' drawn red and the marker image is placed at the same x, 6 mm above the text at
                ' 110 mm.
                aLabel = PrintGetLabelSelf("LabelZeichnungUeberhang")
                If aLabel.ForeColor <> Color.Red Then
                    gfx.DrawString(aLabel.Text, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 23.1 * 10 * mmInPoint, 116 * mmInPoint, sf)
                Else
                    gfx.DrawString(aLabel.Text, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 23.1 * 10 * mmInPoint, 116 * mmInPoint, sf)

                    Dim picA As Image = PrintGetPicture("PictureBox3")
                    If Not picA Is Nothing Then
                        ' Bild einzeichnen
                        gfx.DrawImage(picA, 23.1 * 10 * mmInPoint, 110 * mmInPoint)

                    End If
                End If
                ' The overhang percentage is centred under its value, 4 mm lower at 120 mm.
                aText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                gfx.DrawString(aText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 23.1 * 10 * mmInPoint, 120 * mmInPoint, sf)

                ' The check ignores case, so a name ending in ".PDF" is kept as chosen.
                If Not DateiDialog.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                    ' The extension is added after all drawing, so the footer drawn earlier shows
                    ' the name without any extension added here.
                    DateiDialog.FileName = DateiDialog.FileName & ".pdf"
                End If

                ' test, ob die Datei bereits verwendet wird
                If File.Exists(DateiDialog.FileName) Then
                    ' Retry checks the lock again. Cancel ends the export without saving.
                    While FileInUse(DateiDialog.FileName)
                        ' Each pass shows the path and waits. Retry returns to FileInUse, so the
                        ' loop ends only when the file is free or the user cancels. A file that
                        ' does not exist yet skips this check entirely.
                        Dim Msg As DialogResult = MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & _
                        DateiDialog.FileName & _
                        vbCr & vbCr & _
                        " und anschliessend auf ""Wiederholen"" drücken", _
                        "PDF-Datei noch geöffnet", _
                        MessageBoxButtons.RetryCancel, _
                        MessageBoxIcon.Warning)

                        ' Cancel leaves the method before Save and bypasses the error handler, so
                        ' no file is written and no further message appears.
                        If Msg = System.Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If
                    End While
                End If

                ' Datei danach speichern
                document.Save(DateiDialog.FileName)

                ' This prompt appears only after a successful Save. Yes hands the path to
                ' Process.Start, which opens it with the program registered for PDF files.
                Dim aMsg As DialogResult = MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", _
                                    MessageBoxButtons.YesNo, _
                                    MessageBoxIcon.Question)
                If aMsg = System.Windows.Forms.DialogResult.Yes Then

                    ' PDF-Datei anzeigen
                    Process.Start(DateiDialog.FileName)
                End If

            End If
        End With

        ' Exit Sub keeps the normal path from running into the error handler below.
        Exit Sub

' Errors raised after Save, such as a failing Process.Start, also land here. The failure message
' can therefore appear even though the PDF file was written.
Fehler:
        ' The error description is shown, and the unsaved document is discarded.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)


    End Sub

End Class
