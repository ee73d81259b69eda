' Exports the calculation shown on the selected tab as a one-page landscape A4 PDF built with
' PDFsharp. After the user picks a target path, it loads settings.dat, first creating a default
' file if none exists. It then draws a frame, the diagram from PictureBox2, the company name and
' logo, header texts, a legend and a weights table. All drawn values are read from form controls
' by name through the PrintGet* helpers. Totals whose form labels are red are repeated in red with
' a warning image. The file is saved only after every element is drawn, and it waits while the
' target is open elsewhere. Positions are written in millimetres and turned into PDF points by
' /25.4*72.
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "Code"

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reads the selected tab of RegisterKarte and named
    ''' controls on this form, and shows its dialogs modally, so it must run on the UI thread.
    ''' </summary>
    Private Sub PDF2ASattelFront()
        ' Any runtime error from here on jumps to ES and shows its description, including
        ' errors in the helper calls and in the save. An error after Pdf.Save, such as in
        ' Process.Start, still shows the failure message although the file exists.
        On Error GoTo ES
        Dim SaveFileDialog1 As New SaveFileDialog
        Dim strText As String = ""
        Dim strBreite As String
        Dim Breite As Integer
        Dim Hoehe As Integer
        Dim StandardBreite As Integer
        Dim StandardHoehe As Integer
        Dim img As System.Drawing.Image = Nothing
        Dim Pdf As PdfDocument
        Dim Pb As cls_PropertyBag(Of String, String)
        Dim xgr As XGraphics
        Dim Page As PdfPage
        Dim pen As XPen
        Dim Datei As String
        Dim strZulGG As String
        Dim strZulHA As String
        Dim strZulVA As String
        Dim FormatZeile As XStringFormat
        Dim BildX As Integer
        Dim Einstellung As EinstellungenDialog
        ' Every dialog property is set before ShowDialog because the dialog reads them only when
        ' it opens. Inside the With block, .FileName and SaveFileDialog1.FileName refer to the
        ' same property.
        With SaveFileDialog1
            ' The selected tab's Name (the calculation's file path) gives both the start folder
            ' and the default file name. An empty Name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The suggested name comes from GetPDFDateiNamen applied to the same tab Name that
            ' gives the start folder.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            ' Nothing is built or written unless the user confirms with OK. Cancel falls through
            ' to End With and Exit Sub without a message.
            If .ShowDialog() = DialogResult.OK Then

                Pb = New cls_PropertyBag(Of String, String)
                ' The settings file sits next to the executable, not in a user folder, so every
                ' user of this installation shares it.
                Datei = System.AppDomain.CurrentDomain.BaseDirectory
                Datei = Datei & "settings.dat"
                ' The default file must exist before ReadContentsFromFile runs, so a first export
                ' on a fresh installation still finds the "Text" section.
                If System.IO.File.Exists(Datei) = False Then
                    Einstellung = New EinstellungenDialog
                    Einstellung.ErzeugeStandardEinstellungsFile(Datei)
                End If
                Pb.ReadContentsFromFile(Datei)
                strText = Pb.GetValue("Text", "FirmenName")

                Pdf = New PdfDocument()
                Pdf.Info.Title = "AXLE-LOAD 2.0"
                ' The PDF metadata author is the same FirmenName setting that is later printed at
                ' the bottom of the page.
                Pdf.Info.Author = Pb.GetValue("Text", "FirmenName")
                Pdf.Info.Subject = "Achslastberechnung"
                Pdf.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"
                ' First page
                Page = Pdf.AddPage()
                ' Size and orientation are both set before Width and Height are read below, so
                ' Width is the long A4 side and Height the short one.
                Page.Size = PageSize.A4
                Page.Orientation = PageOrientation.Landscape

                ' StandardBreite and StandardHoehe keep the full page size for positions measured
                ' from the right or bottom edge. Breite and Hoehe are reduced to the frame size.
                ' Assigning to Integer rounds to whole points.
                StandardBreite = Page.Width
                StandardHoehe = Page.Height
                Breite = Page.Width
                Hoehe = Page.Height
                ' Example: 10 mm is 10/25.4*72, about 28.35 pt. The frame starts 5 mm from the
                ' left, so removing 10 mm leaves 5 mm on the right. It starts 15 mm from the top,
                ' so removing 20 mm leaves 5 mm at the bottom.
                Breite = Breite - (10 / 25.4 * 72)
                Hoehe = Hoehe - (20 / 25.4 * 72)
                Dim rec As System.Drawing.Rectangle
                rec.Width = Breite
                rec.Height = Hoehe
                ' Get an XGraphics object for drawing
                xgr = XGraphics.FromPdfPage(Page)
                pen = New XPen(XColor.FromArgb(255, 0, 0))
                ' The System.Drawing pen, font and brush objects used throughout are turned into
                ' PDFsharp's XPen, XFont and XBrush by the library's implicit conversions.
                xgr.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Black), (5 / 25.4 * 72), (15 / 25.4 * 72), rec.Width, rec.Height)
                ' This horizontal rule runs 18 mm above the bottom edge, from 5 mm to 5 mm short
                ' of the right edge. It separates the footer band with the company name and the
                ' timestamp from the content.
                xgr.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black), (5 / 25.4 * 72), StandardHoehe - (18 / 25.4 * 72), StandardBreite - (5 / 25.4 * 72), StandardHoehe - (18 / 25.4 * 72))
                ' If PictureBox2 has no picture, the diagram is skipped. The dimension labels
                ' drawn near the end are still placed at their fixed positions inside this image's
                ' area, so moving or resizing the image also means moving them.
                img = PrintGetPicture("PictureBox2")
                If img Is Nothing = False Then
                    ' BildX and BildY are given directly in points, unlike the other positions:
                    ' 298 pt is about 105.1 mm and 142 pt about 50.1 mm. Br and Hoe start in mm
                    ' and are converted: 152 mm becomes 431 pt and 77 mm becomes 218 pt after
                    ' Integer rounding.
                    BildX = 298
                    Dim Br As Integer = 152
                    Dim Hoe As Integer = 77
                    Dim BildY As Integer
                    Br = Br * (72 / 25.4)
                    Hoe = Hoe * (72 / 25.4)
                    BildY = 142
                    xgr.DrawImage(img, BildX, BildY, Br, Hoe)
                End If
                ' strText is a scratch string reused for every text below; only here does it
                ' hold the company name.
                strText = Pb.GetValue("Text", "FirmenName")
                ' The company name is drawn 10 mm from the left, with its y position 10 mm above
                ' the bottom edge, inside the footer band below the rule.
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 16, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, StandardHoehe - (10 / 25.4 * 72))
                strText = ""

                ' An empty FirmenLogo setting, or a path to a file that does not exist, simply
                ' leaves out the logo. No error is raised for these cases.
                strText = Pb.GetValue("Text", "FirmenLogo")
                If strText <> String.Empty Then
                    If System.IO.File.Exists(strText) = True Then
                        ' The Bitmap keeps the image file open until the Dispose call after
                        ' drawing.
                        img = New System.Drawing.Bitmap(strText)
                        If img Is Nothing = False Then
                            Dim BildbreiteOrgina As Integer = img.Width
                            Dim BildhoeheOrgina As Integer = img.Height
                            Dim BildbreiteNeu As Integer = img.Width
                            Dim BildhoeheNeu As Integer = img.Height
                            ' The logo box is 50 x 30 mm, about 141.7 x 85.0 pt. The image's pixel
                            ' width and height are used directly as point sizes. A logo that fits
                            ' both limits keeps that size, with its right edge 7 mm from the page
                            ' edge and its top 17 mm from the top.
                            If BildbreiteOrgina <= (50 / 25.4 * 72) And BildhoeheOrgina <= (30 / 25.4 * 72) Then
                                ' Bild ist kleiner als die Zielgrösse
                                xgr.DrawImage(img, StandardBreite - BildbreiteOrgina - (7 / 25.4 * 72), (17 / 25.4 * 72), BildbreiteOrgina, BildhoeheOrgina)
                            ElseIf BildbreiteOrgina > (50 / 25.4 * 72) Then
                                BildbreiteNeu = BildbreiteOrgina / (BildbreiteOrgina / (50 / 25.4 * 72))
                                BildhoeheNeu = BildhoeheOrgina / (BildbreiteOrgina / (50 / 25.4 * 72))
                                BildbreiteOrgina = BildbreiteNeu
                                BildhoeheOrgina = BildhoeheNeu
                                ' Here the height is checked again after width scaling. Example: a
                                ' 600 x 400 image first becomes 142 x 94. Since 94 is more than
                                ' 85.04, it is scaled by 94/85.04, giving 128 x 85 pt.
                                If BildhoeheNeu > (30 / 25.4 * 72) Then
                                    Dim BildhoeheNeu2 As Integer
                                    Dim BildbreiteNeu2 As Integer
                                    ' Bild ist immer noch zu hoch
                                    BildbreiteNeu2 = BildbreiteNeu / (BildhoeheNeu / (30 / 25.4 * 72))
                                    BildhoeheNeu2 = BildhoeheNeu / (BildhoeheNeu / (30 / 25.4 * 72))
                                    BildhoeheOrgina = BildhoeheNeu2
                                    BildbreiteOrgina = BildbreiteNeu2
                                End If
                                xgr.DrawImage(img, StandardBreite - BildbreiteOrgina - (7 / 25.4 * 72), (17 / 25.4 * 72), BildbreiteOrgina, BildhoeheOrgina)
                            ElseIf BildhoeheOrgina > (30 / 25.4 * 72) Then
                                BildbreiteNeu = BildbreiteOrgina / (BildhoeheOrgina / (30 / 25.4 * 72))
                                BildhoeheNeu = BildhoeheOrgina / (BildhoeheOrgina / (30 / 25.4 * 72))
                                BildbreiteOrgina = BildbreiteNeu
                                BildhoeheOrgina = BildhoeheNeu

                                If BildbreiteNeu > (50 / 25.4 * 72) Then
                                    Dim BildhoeheNeu2, BildbreiteNeu2 As Integer
                                    ' Bild ist immer noch zu breit! 
                                    BildbreiteNeu2 = BildbreiteNeu / (BildhoeheNeu / (50 / 25.4 * 72))
                                    BildhoeheNeu2 = BildhoeheNeu / (BildhoeheNeu / (50 / 25.4 * 72))
                                    BildhoeheOrgina = BildhoeheNeu2
                                    BildbreiteOrgina = BildbreiteNeu2
                                End If
                                xgr.DrawImage(img, StandardBreite - BildbreiteOrgina - (7 / 25.4 * 72), (17 / 25.4 * 72), BildbreiteOrgina, BildhoeheOrgina)
                            End If
                            ' Disposing here releases the logo file. The variable img is reused
                            ' for the PictureBox3 warning image further down.
                            img.Dispose()
                        End If
                    End If
                End If

                ' The footer line shows the current time, formatted by the current culture, and
                ' the chosen file name without its folder. It sits 2 mm above the bottom edge at 5
                ' mm from the left.
                strText = Now & "   " & GetFileNameWithoutPath(.FileName)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 7), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 5 / 25.4 * 72, StandardHoehe - (2 / 25.4 * 72))

                strText = "AXLE-LOAD 2.0"
                ' Right-aligned: the measured width is subtracted from the right margin.
                ' strBreite holds that width as text and is converted back to a number where it
                ' is subtracted.
                Dim GroesseFormatString As XSize = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 7))
                ' The Single width is stored in a String and read back with CDbl. Both conversions
                ' use the current culture, so the number makes the round trip unchanged.
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 7), New System.Drawing.SolidBrush(System.Drawing.Color.Black), StandardBreite - CDbl(strBreite) - (5 / 25.4 * 72), StandardHoehe - (2 / 25.4 * 72))

                ' Überschrift Achslastberechnung
                strText = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 11, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (22 / 25.4 * 72))
                strText = PrintGetTextBox("TextKunde")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (27 / 25.4 * 72))
                strText = PrintGetTextBox("TextFzg")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (32 / 25.4 * 72))

                ' These texts are printed as entered and are not checked as numbers.
                strZulVA = PrintGetTextBox("TextZulVA")
                strZulHA = PrintGetTextBox("TextZulHA")
                strZulGG = PrintGetTextBox("TextZulGG")

                ' An empty permitted value is printed as a blank "____", so the printed sheet
                ' shows a line to fill in by hand instead of a bare "kg".
                If strZulVA = String.Empty Then
                    strZulVA = "____"
                End If
                If strZulHA = String.Empty Then
                    strZulHA = "____"
                End If
                If strZulGG = String.Empty Then
                    strZulGG = "____"
                End If
                strText = "Zul. Achslast VA: " & strZulVA & " kg" & " | Zul. Achslast HA: " & strZulHA & " kg" & " | Zul. GG: " & strZulGG & " kg"

                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (37 / 25.4 * 72))

                strText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (42 / 25.4 * 72))
                strText = "Kran: " & PrintGetTextBox("TextKran")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (47 / 25.4 * 72))

                ' The legend rows are 3 mm apart, from 99 mm to 117 mm, all at 10 mm from the left
                ' in 8 pt text.
                strText = "Z =" & vbTab & "Mitte VA bis Kranbeginn"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (99 / 25.4 * 72))
                strText = "Y =" & vbTab & "Breite des Krans"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (102 / 25.4 * 72))
                strText = "A =" & vbTab & "Schwerpunkt des Krans"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (105 / 25.4 * 72))
                strText = "SV =" & vbTab & "Sattelvormaß"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (108 / 25.4 * 72))
                strText = "WB =" & vbTab & "Radstand"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (111 / 25.4 * 72))
                strText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (114 / 25.4 * 72))
                strText = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (117 / 25.4 * 72))

                ' These are the table column headings at 10, 46, 128 and 210 mm. The value columns
                ' below are right-aligned so they end at 60, 138 and 221 mm, just right of their
                ' headings.
                strText = "Gewichte"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (133 / 25.4 * 72))
                strText = "Gesamt"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 46 / 25.4 * 72, (133 / 25.4 * 72))
                strText = "VA"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 128 / 25.4 * 72, (133 / 25.4 * 72))
                strText = "HA"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 210 / 25.4 * 72, (133 / 25.4 * 72))
                ' This thin rule sits 1 mm below the headings and runs from 10 mm to 25 mm short
                ' of the right page edge. A second rule at 158 mm closes the six detail rows.
                xgr.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), 10 / 25.4 * 72, (134 / 25.4 * 72), (StandardBreite - (25 / 25.4 * 72)), (134 / 25.4 * 72))

                ' The six row captions are spaced 4 mm apart, from 137 mm to 157 mm. Each value
                ' and text column below uses the same y positions, so a row added here needs
                ' matching entries in every column.
                strText = PrintGetLabel("Label80")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (137 / 25.4 * 72))
                strText = PrintGetLabel("Label85")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (141 / 25.4 * 72))
                strText = PrintGetLabel("Label90")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (145 / 25.4 * 72))
                strText = PrintGetLabel("Label95")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (149 / 25.4 * 72))
                strText = PrintGetLabel("Label100")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (153 / 25.4 * 72))
                strText = PrintGetLabel("Label105")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (157 / 25.4 * 72))
                xgr.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), 10 / 25.4 * 72, (158 / 25.4 * 72), (StandardBreite - (25 / 25.4 * 72)), (158 / 25.4 * 72))


                ' The Gesamt values are right-aligned on 60 mm, about 170.08 pt, with x = 170.08
                ' minus the text width. Example: a 30 pt wide "1234 kg" starts at 140.08 pt. The
                ' label order 115, 113, 111, 109, 77, 73 follows the rows from top to bottom.
                strText = PrintGetLabel("Label115") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 25.4 * 72) - strBreite, (137 / 25.4 * 72))
                strText = PrintGetLabel("Label113") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 25.4 * 72) - strBreite, (141 / 25.4 * 72))
                strText = PrintGetLabel("Label111") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 25.4 * 72) - strBreite, (145 / 25.4 * 72))
                strText = PrintGetLabel("Label109") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 25.4 * 72) - strBreite, (149 / 25.4 * 72))
                strText = PrintGetLabel("Label77") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 25.4 * 72) - strBreite, (153 / 25.4 * 72))
                strText = PrintGetLabel("Label73") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 25.4 * 72) - strBreite, (157 / 25.4 * 72))

                ' The Label control itself is fetched, not just its text, because its ForeColor
                ' decides the colour. A total shown in red on the form is printed in red with a
                ' warning image.
                Dim LGG As Label
                LGG = PrintGetLabelSelf("LabelGG")
                ' In the normal case the total is bold black at 162 mm. Below it, Label64 is
                ' right-aligned on 55 mm and Label65 starts at 56 mm, so the two texts meet with a
                ' 1 mm gap.
                If LGG.ForeColor <> System.Drawing.Color.Red Then
                    GroesseFormatString = xgr.MeasureString(LGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(LGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (60 / 25.4 * 72) - strBreite, (162 / 25.4 * 72))
                    strText = PrintGetLabel("Label64")
                    GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (55 / 25.4 * 72) - strBreite, (166 / 25.4 * 72))
                    strText = PrintGetLabel("Label65")
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (56 / 25.4 * 72), (166 / 25.4 * 72))
                Else
                    ' In the red case the warning image from PictureBox3 is drawn at its own size.
                    ' Its left edge is 54 mm minus the total's width, 6 mm left of where the total
                    ' starts. Example: a 40 pt total starts at 130.08 pt and the image at 113.07
                    ' pt.
                    GroesseFormatString = xgr.MeasureString(LGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(LGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (60 / 25.4 * 72) - strBreite, (162 / 25.4 * 72))
                    img = PrintGetPicture("PictureBox3")
                    If img Is Nothing = False Then
                        ' Assigning to Integer rounds the image position to a whole point.
                        Dim linksneu As Integer = (54 / 25.4 * 72) - CDbl(strBreite)
                        xgr.DrawImage(img, linksneu, (159 / 25.4 * 72))
                    End If
                    strText = PrintGetLabel("Label64")
                    GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (55 / 25.4 * 72) - strBreite, (166 / 25.4 * 72))
                    strText = PrintGetLabel("Label65")
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (56 / 25.4 * 72), (166 / 25.4 * 72))
                End If
                ' The total's percentage and its Label117 text follow on the same 162 mm row,
                ' starting at 62 mm. This line stays black in both colour cases.
                strText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 25.4 * 72), (162 / 25.4 * 72))

                ' These label pairs form two left-aligned text columns, at 62 and 90 mm, on rows
                ' 141 to 157. The 137 mm row has no entry here.
                strText = PrintGetLabel("Label127")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 25.4 * 72), (141 / 25.4 * 72))
                strText = PrintGetLabel("Label132")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 25.4 * 72), (141 / 25.4 * 72))
                strText = PrintGetLabel("Label126")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 25.4 * 72), (145 / 25.4 * 72))
                strText = PrintGetLabel("Label131")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 25.4 * 72), (145 / 25.4 * 72))
                strText = PrintGetLabel("Label125")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 25.4 * 72), (149 / 25.4 * 72))
                strText = PrintGetLabel("Label130")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 25.4 * 72), (149 / 25.4 * 72))
                strText = PrintGetLabel("Label124")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 25.4 * 72), (153 / 25.4 * 72))
                strText = PrintGetLabel("Label129")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 25.4 * 72), (153 / 25.4 * 72))
                strText = PrintGetLabel("Label118")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (62 / 25.4 * 72), (157 / 25.4 * 72))
                strText = PrintGetLabel("Label128")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (90 / 25.4 * 72), (157 / 25.4 * 72))

                ' The VA values are right-aligned on 138 mm, using the same six row positions as
                ' the Gesamt column.
                strText = PrintGetLabel("Label78") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 25.4 * 72) - strBreite, (137 / 25.4 * 72))
                strText = PrintGetLabel("Label83") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 25.4 * 72) - strBreite, (141 / 25.4 * 72))
                strText = PrintGetLabel("Label88") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 25.4 * 72) - strBreite, (145 / 25.4 * 72))
                strText = PrintGetLabel("Label93") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 25.4 * 72) - strBreite, (149 / 25.4 * 72))
                strText = PrintGetLabel("Label98") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 25.4 * 72) - strBreite, (153 / 25.4 * 72))
                strText = PrintGetLabel("Label103") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 25.4 * 72) - strBreite, (157 / 25.4 * 72))

                ' "Total:" labels the 162 mm row that holds the three bold totals.
                strText = "Total:"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 10 / 25.4 * 72, (162 / 25.4 * 72))

                ' The VA total follows the same red-or-black rule as LabelGG. Label57 is
                ' right-aligned on 133 mm and Label35 starts at 134 mm.
                Dim LVA As Label
                LVA = PrintGetLabelSelf("LabelVA")
                If LVA.ForeColor <> System.Drawing.Color.Red Then
                    GroesseFormatString = xgr.MeasureString(LVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(LVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 25.4 * 72) - strBreite, (162 / 25.4 * 72))
                    strText = PrintGetLabel("Label57")
                    GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (133 / 25.4 * 72) - strBreite, (166 / 25.4 * 72))
                    strText = PrintGetLabel("Label35")
                    ' A Label35 text under 20 characters is printed on one line. A longer one is
                    ' split at commas: the first part stays on the 166 mm row, and the second goes
                    ' in red on the 170 mm row beside the warning image at 120 mm. Text after a
                    ' second comma is not printed.
                    If strText.Length < 20 Then
                        xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (134 / 25.4 * 72), (166 / 25.4 * 72))
                    Else
                        Dim str() As String
                        ' If a text of 20 or more characters has no comma, str(1) raises an error
                        ' and the export ends with the failure message before anything is saved.
                        str = strText.Split(CType(",", Char))
                        xgr.DrawString(str(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (134 / 25.4 * 72), (166 / 25.4 * 72))
                        ' In this black branch the red second line starts at 125 mm. In the red
                        ' branch further down, the same line starts at 134 mm.
                        xgr.DrawString(str(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (125 / 25.4 * 72), (170 / 25.4 * 72))
                        img = PrintGetPicture("PictureBox3")
                        If img Is Nothing = False Then
                            xgr.DrawImage(img, (120 / 25.4 * 72), (166 / 25.4 * 72))
                        End If
                    End If
                Else
                    ' Same red-case layout as the Gesamt total, moved to the VA column. The
                    ' image's left edge is 132 mm minus the total's width.
                    GroesseFormatString = xgr.MeasureString(LVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(LVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (138 / 25.4 * 72) - strBreite, (162 / 25.4 * 72))
                    img = PrintGetPicture("PictureBox3")
                    If img Is Nothing = False Then
                        Dim linksneu As Integer = (132 / 25.4 * 72) - CDbl(strBreite)
                        xgr.DrawImage(img, linksneu, (159 / 25.4 * 72))
                    End If
                    strText = PrintGetLabel("Label57")
                    GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (133 / 25.4 * 72) - strBreite, (166 / 25.4 * 72))
                    strText = PrintGetLabel("Label35")
                    If strText.Length < 20 Then
                        xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (134 / 25.4 * 72), (166 / 25.4 * 72))
                    Else
                        Dim str() As String
                        str = strText.Split(CType(",", Char))
                        xgr.DrawString(str(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (134 / 25.4 * 72), (166 / 25.4 * 72))
                        xgr.DrawString(str(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (134 / 25.4 * 72), (170 / 25.4 * 72))
                        img = PrintGetPicture("PictureBox3")
                        If img Is Nothing = False Then
                            xgr.DrawImage(img, (120 / 25.4 * 72), (166 / 25.4 * 72))
                        End If
                    End If
                End If
                ' The VA percentage line starts at 140 mm, just right of the VA total that ends at
                ' 138 mm.
                strText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (140 / 25.4 * 72), (162 / 25.4 * 72))
                ' The HA values are right-aligned on 221 mm, using the same six rows.
                strText = PrintGetLabel("Label74") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 25.4 * 72) - strBreite, (137 / 25.4 * 72))
                strText = PrintGetLabel("Label81") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 25.4 * 72) - strBreite, (141 / 25.4 * 72))
                strText = PrintGetLabel("Label86") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 25.4 * 72) - strBreite, (145 / 25.4 * 72))
                strText = PrintGetLabel("Label91") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 25.4 * 72) - strBreite, (149 / 25.4 * 72))
                strText = PrintGetLabel("Label96") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 25.4 * 72) - strBreite, (153 / 25.4 * 72))
                strText = PrintGetLabel("Label101") & " kg"
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                strBreite = CSng(GroesseFormatString.Width)
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 25.4 * 72) - strBreite, (157 / 25.4 * 72))

                ' The HA total follows the same colour rule. Label58 is right-aligned on 216 mm
                ' and Label53 starts at 217 mm. Unlike Label35, the Label53 text is never split.
                Dim LHA As Label
                LHA = PrintGetLabelSelf("LabelHA")
                If LHA.ForeColor <> System.Drawing.Color.Red Then
                    GroesseFormatString = xgr.MeasureString(LHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(LHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (221 / 25.4 * 72) - strBreite, (162 / 25.4 * 72))
                    strText = PrintGetLabel("Label58")
                    GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (216 / 25.4 * 72) - strBreite, (166 / 25.4 * 72))
                    strText = PrintGetLabel("Label53")
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (217 / 25.4 * 72), (166 / 25.4 * 72))
                Else
                    GroesseFormatString = xgr.MeasureString(LHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(LHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (221 / 25.4 * 72) - strBreite, (162 / 25.4 * 72))
                    img = PrintGetPicture("PictureBox3")
                    If img Is Nothing = False Then
                        ' The warning image's left edge is 215 mm minus the HA total's width.
                        Dim linksneu As Integer = (215 / 25.4 * 72) - CDbl(strBreite)
                        xgr.DrawImage(img, linksneu, (159 / 25.4 * 72))
                    End If
                    strText = PrintGetLabel("Label58")
                    GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    strBreite = CSng(GroesseFormatString.Width)
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (216 / 25.4 * 72) - strBreite, (166 / 25.4 * 72))
                    strText = PrintGetLabel("Label53")
                    xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), (217 / 25.4 * 72), (166 / 25.4 * 72))
                End If

                ' The HA percentage line starts at 223 mm, right of the HA total.
                strText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (223 / 25.4 * 72), (162 / 25.4 * 72))

                ' With centre alignment the x value is the middle of the text, not its start.
                ' Texts drawn with FormatZeile stay centred on their mark whatever their length.
                ' The others are left-aligned, or right-aligned by measuring as for Z.
                FormatZeile = New XStringFormat
                FormatZeile.Alignment = XStringAlignment.Center
                strText = "VA"
                ' The axis captions sit at 130 and 200 mm, 112 mm from the top, inside the diagram
                ' area drawn from PictureBox2.
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (130 / 25.4 * 72), (112 / 25.4 * 72), FormatZeile)
                strText = "HA"
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (200 / 25.4 * 72), (112 / 25.4 * 72), FormatZeile)

                strText = PrintGetLabel("LabelZeichnungZ")
                GroesseFormatString = xgr.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold))
                strBreite = CSng(GroesseFormatString.Width)
                ' Z is right-aligned so that it ends at 137 mm.
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (137 / 25.4 * 72) - CDbl(strBreite), (52 / 25.4 * 72))

                ' The remaining dimension values are copied from the form's drawing labels to
                ' fixed points over the diagram, in bold 8 pt, except Label33 and Label61.
                strText = PrintGetLabel("LabelZeichnungLaenge")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (191 / 25.4 * 72), (91 / 25.4 * 72))

                strText = PrintGetLabel("LabelZeichnungY")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (146 / 25.4 * 72), (49 / 25.4 * 72), FormatZeile)
                strText = PrintGetLabel("LabelZeichnungA")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (156 / 25.4 * 72), (68 / 25.4 * 72))
                strText = PrintGetLabel("Label33")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (186 / 25.4 * 72), (77 / 25.4 * 72), FormatZeile)
                strText = PrintGetLabel("Label61")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 7), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (138 / 25.4 * 72), (115 / 25.4 * 72))

                strText = PrintGetLabel("LabelZeichnungX1")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (160 / 25.4 * 72), (116 / 25.4 * 72), FormatZeile)
                strText = PrintGetLabel("LabelZeichnungX2")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (193 / 25.4 * 72), (116 / 25.4 * 72), FormatZeile)
                strText = PrintGetLabel("LabelZeichnungWB")
                xgr.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), (167 / 25.4 * 72), (121 / 25.4 * 72), FormatZeile)

                ' Save the document...
                If SaveFileDialog1.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) = False Then
                    SaveFileDialog1.FileName = SaveFileDialog1.FileName & ".pdf"
                End If
                ' If FileInUse reports the target as open elsewhere, the user is asked to close it
                ' and retry. Cancel ends the export without saving.
                If System.IO.File.Exists(SaveFileDialog1.FileName) = True Then
                    ' Each Retry tests the file again, and the loop ends once FileInUse returns
                    ' False. A file that does not exist yet skips the check entirely.
                    Do While FileInUse(SaveFileDialog1.FileName) = True
                        Dim AB As DialogResult = MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & Chr(13) & SaveFileDialog1.FileName & Chr(13) & Chr(13) & " und anschliessend auf " & Chr(34) & "Wiederholen" & Chr(34) & " drücken",
                                           "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation)
                        If AB = Windows.Forms.DialogResult.Cancel Then
                            ' Leaving here skips the save. The built document is discarded and no
                            ' PDF is written.
                            Exit Sub
                        End If
                    Loop
                End If
                ' This is the only place the PDF is written. Any error raised while drawing jumps
                ' to ES before this line, so no half-finished PDF is left on disk.
                Pdf.Save(SaveFileDialog1.FileName)
                ' ...and start a viewer.
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Passing a file path opens it with whatever application the system associates
                    ' with .pdf files.
                    Process.Start(SaveFileDialog1.FileName)
                End If
            End If
        End With
        ' Without this Exit Sub, a successful export would fall through into ES and also show the
        ' failure message.
        Exit Sub
' Reached through On Error GoTo from any failing statement above. Err still holds that error's
' details when the message is built.
ES:
        ' The message carries the error description from Err.
        MessageBox.Show("Create PDF operation failed..." & Chr(13) & Chr(13) & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region ' Code

End Class
