' Builds a one-page landscape A4 PDF report of the axle load calculation from the form's controls
' and saves it under a name the user picks. PDF2AUnterfalt asks for the target file first. Only
' after OK does it load settings.dat, creating a default one if it is missing, and then draw the
' frame, pictures, company name, logo and footer. It then copies the contents of labels and text
' boxes to fixed positions through PrintGetLabel, PrintGetTextBox, PrintGetLabelSelf and
' PrintGetPicture; values whose form label is red are drawn in red, with the PictureBox3 icon
' beside them. Positions are mostly centimetres written in points (1 cm = 72 / 2.54 ≈ 28.35 pt, so
' 14.17 is 0.5 cm). Saving happens only after all drawing has succeeded and any lock on an
' existing file is released.
Imports System.Drawing.Text
Imports System.IO

Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "PDF2AUnterfalt"
    ''' <summary>
    ''' Takes no arguments and returns nothing. Its inputs are the selected tab's Name, settings.dat
    ''' and the current state of the form's labels, text boxes and picture boxes. Its outputs are
    ''' the saved PDF file and message boxes. All drawing goes into the in-memory document and
    ''' nothing reaches disk before doc.Save, so an error or a cancel on the way leaves any existing
    ''' file unchanged.
    ''' </summary>
    Private Sub PDF2AUnterfalt()
        ' Any runtime error below jumps to ErrorHandler, which shows the error description.
        ' Examples are an unreadable logo file, a long Label35 text without a comma, or a failed
        ' save. If this happens before doc.Save, no file is written.
        On Error GoTo ErrorHandler

        Dim doc As PdfDocument
        Dim page As PdfPage
        Dim gfx As XGraphics
        Dim pen As XPen
        ' Only Width and Height of boxRect are used, as the frame size; its X and Y stay 0 because
        ' the frame position is passed to DrawRectangle separately.
        Dim boxRect As Rectangle

        ' Integer, so assigning the page size (and the subtractions below) rounds to whole points.
        Dim pdf_width As Integer
        Dim pdf_height As Integer

        Dim label As Windows.Forms.Label
        ' r and s first hold the permitted axle loads. From then on s is reused for every measured
        ' text width used to right-align a value.
        Dim r As String = String.Empty
        Dim s As String = String.Empty

        Dim PDFDialog As New SaveFileDialog
        Dim FirmenName As String = ""
        Dim txt As String
        Dim x As Integer
        Dim y As Integer
        Dim img As Image = Nothing

        Dim XStringFormat As PdfSharp.Drawing.XStringFormat
        Dim dlgEinstellungen As EinstellungenDialog

        Dim Pfad As String
        Dim Settings As cls_PropertyBag(Of String, String)

        ' Logo and picture sizes; the Integer type makes every scaled size round to a whole point
        ' before drawing.
        Dim iBildBreite As Integer
        Dim iBildHoehe As Integer

        Dim iTmpBild_Width As Integer
        Dim iTmpBild_Height As Integer

        Dim iNewWidth As Integer
        Dim iNewHeight As Integer

        Dim iGraphics_X As Integer
        Dim iGraphics_Y As Integer

        ' Left edge of the warning icon, derived from the measured width of the red value it
        ' accompanies.
        Dim iWarnBild_X As Integer
        Dim ausgang As String

        With PDFDialog
            ' The folder of the selected tab's Name (the file path) is the start folder, and an
            ' empty name falls back to C:\. The same name is passed on to build the suggested file name.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If

            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' All work happens inside this branch. Cancel ends the sub without reading settings or
            ' creating a document.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                Settings = New cls_PropertyBag(Of String, String)

                Pfad = AppDomain.CurrentDomain.BaseDirectory
                Pfad += "settings.dat"

                ' A missing settings.dat in the application folder is first created with default
                ' contents, so the read below finds a file.
                If System.IO.File.Exists(Pfad) Then

                Else
                    dlgEinstellungen = New EinstellungenDialog
                    dlgEinstellungen.ErzeugeStandardEinstellungsFile(Pfad)

                End If

                ' Settings are read from disk again on every export, so edits to settings.dat take
                ' effect without restarting.
                Settings.ReadContentsFromFile(Pfad)
                ' The company name from the "Text" section is used for the document author and for
                ' the footer.
                FirmenName = Settings.GetValue("Text", "FirmenName")

                doc = New PdfDocument
                doc.Info.Title = "AXLE-LOAD 2.0"
                doc.Info.Author = Settings.GetValue("Text", "FirmenName")
                doc.Info.Subject = "Achslastberechnung"
                doc.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"


                ' Size is set before Orientation so that the landscape setting applies to the A4
                ' format.
                page = doc.AddPage()
                page.Size = PdfSharp.PageSize.A4
                page.Orientation = PdfSharp.PageOrientation.Landscape

                ' x and y are the page extents in whole points. All right- and bottom-anchored
                ' positions below are computed from them.
                x = page.Width
                y = page.Height

                pdf_width = page.Width
                pdf_height = page.Height

                ' The frame is PDF_CM narrower and 2 cm (56.69 pt) lower than the page. It starts
                ' at 0.5 cm, 1.5 cm, so its bottom edge lands at 42.52 + (y − 56.69) = y − 14.17,
                ' which is 0.5 cm above the page bottom.
                pdf_width = pdf_width - PDF_CM
                pdf_height = pdf_height - 56.69291338582678

                boxRect.Width = pdf_width
                boxRect.Height = pdf_height

                gfx = XGraphics.FromPdfPage(page)

                pen = New XPen(XColor.FromArgb(255, 0, 0))

                ' The outer frame starts 0.5 cm from the left edge and 1.5 cm from the top.
                gfx.DrawRectangle(New Pen(Color.Black), 14.173228346456694, 42.51968503937008, boxRect.Width, boxRect.Height)
                ' The footer rule runs 1.8 cm above the page bottom, from 0.5 cm to 0.5 cm short
                ' of the right edge. The company name and the footer line are drawn below it.
                gfx.DrawLine(New Pen(Color.Black), 14.173228346456694, y - 51.0236220472441, x - 14.173228346456694, y - 51.0236220472441)

                ' The vehicle drawing from PictureBox2 is placed at a fixed spot, and the
                ' dimension labels further down are positioned to sit over it. Without an image
                ' the labels are still drawn.
                img = PrintGetPicture("PictureBox2")

                If img IsNot Nothing Then
                    iGraphics_X = 298
                    iGraphics_Y = 142

                    iBildBreite = 152
                    iBildHoehe = 77

                    ' The product is stored in an Integer, so the drawn size is rounded to whole
                    ' points.
                    iBildBreite = iBildBreite * mmInPoint
                    iBildHoehe = iBildHoehe * mmInPoint

                    gfx.DrawImage(img, iGraphics_X, iGraphics_Y, iBildBreite, iBildHoehe)

                End If

                FirmenName = Settings.GetValue("Text", "FirmenName")
                ' The company name is drawn in 16 pt bold near the left of the band below the
                ' footer rule.
                gfx.DrawString(FirmenName, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, y - PDF_CM)

                txt = ""
                ' FirmenLogo holds a file path. An empty value or a path that does not exist skips
                ' the logo silently, without an error.
                txt = Settings.GetValue("Text", "FirmenLogo")

                If txt = String.Empty Then


                Else


                    If System.IO.File.Exists(txt) = False Then


                    Else
                        ' A file that exists but is not a readable image throws here and jumps to
                        ' ErrorHandler, so no PDF is saved. The bitmap's pixel width and height
                        ' are used directly as sizes in points.
                        img = New Bitmap(txt)

                        If img IsNot Nothing Then

                            iBildBreite = img.Width
                            iBildHoehe = img.Height

                            iTmpBild_Width = iBildBreite
                            iTmpBild_Height = iBildHoehe

                            ' The logo must fit a 5 cm × 3 cm box (141.73 × 85.04 pt). It is
                            ' anchored 0.7 cm left of the right page edge and 1.7 cm from the top,
                            ' just inside the frame. Images that already fit are drawn at their
                            ' own size.
                            If iBildBreite <= 141.73228346456693 And iBildHoehe <= 85.03937007874016 Then
                                gfx.DrawImage(img, x - iBildBreite - 19.84251968503937, 48.18897637795276, iBildBreite, iBildHoehe)
                            ElseIf iBildBreite > 141.73228346456693 Then
                                iNewWidth = iBildBreite / (iBildBreite / 141.73228346456693)
                                iNewHeight = iBildHoehe / (iBildBreite / 141.73228346456693)

                                iBildBreite = iNewWidth
                                iBildHoehe = iNewHeight

                                ' Still too tall after the width fit, so both sides are scaled
                                ' again by height / 85.04. Continuing the 300 × 400 example, 189 /
                                ' 85.04 = 2.222, which gives 64 × 85 pt.
                                If iNewHeight > 85.03937007874016 Then
                                    iTmpBild_Height = iNewHeight / (iNewHeight / 85.03937007874016)
                                    iTmpBild_Width = iNewWidth / (iNewHeight / 85.03937007874016)

                                    iBildBreite = iTmpBild_Width
                                    iBildHoehe = iTmpBild_Height

                                End If

                                gfx.DrawImage(img, x - iBildBreite - 19.84251968503937, 48.18897637795276, iBildBreite, iBildHoehe)
                            ElseIf iBildHoehe > 85.03937007874016 Then
                                iNewWidth = iBildBreite / (iBildHoehe / 85.03937007874016)
                                iNewHeight = iBildHoehe / (iBildHoehe / 85.03937007874016)

                                iBildBreite = iNewWidth
                                iBildHoehe = iNewHeight

                                If iNewWidth > 141.73228346456693 Then
                                    iTmpBild_Height = iNewHeight / (iNewHeight / 141.73228346456693)
                                    iTmpBild_Width = iNewWidth / (iNewHeight / 141.73228346456693)

                                    iBildBreite = iTmpBild_Width
                                    iBildHoehe = iTmpBild_Height

                                End If

                                gfx.DrawImage(img, x - iBildBreite - 19.84251968503937, 48.18897637795276, iBildBreite, iBildHoehe)
                            End If
                        End If
                        ' Only the logo bitmap is disposed here. img is reused afterwards for the
                        ' PictureBox3 warning icon.
                        img.Dispose()
                    End If
                End If

                txt = Now & "   " & GetFileNameWithoutPath(PDFDialog.FileName)
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 14.173228346456694, y - 5.669291338582678)
                txt = "AXLE-LOAD 2.0"

                ' The width is measured with the same 7 pt font that is drawn, so "AXLE-LOAD 2.0"
                ' ends exactly 0.5 cm from the right page edge. len passes through CSng and then
                ' CStr into text, and the subtraction converts it back to a number.
                Dim l As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 7))
                Dim len As String = CStr(CSng(l.Width))


                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), x - len - 14.173228346456694, y - 5.669291338582678)

                ' Header lines start at 2.2 cm and step down 0.5 cm (14.17 pt) at a time, through
                ' 4.7 cm.
                txt = "Achslastberechnung  " & PrintGetLabel("Label42") & " " & PrintGetLabel("Label1")

                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, 62.36220472440945)

                txt = PrintGetTextBox("TextKunde")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 76.53543307086615)

                txt = PrintGetTextBox("TextFzg")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 90.70866141732284)

                s = PrintGetTextBox("TextZulVA")
                r = PrintGetTextBox("TextZulHA")

                Dim gg As String = PrintGetTextBox("TextZulGG")

                ' Empty permitted loads are printed as "____" so that the line keeps its layout.
                If s = String.Empty Then
                    s = "____"
                End If

                If r = String.Empty Then
                    r = "____"
                End If

                If gg = String.Empty Then
                    gg = "____"
                End If

                txt = "Zul. Achslast VA: " & s & " kg | Zul. Achslast HA: " & r & " kg | Zul. GG: " & gg & " kg"

                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 104.88188976377954)

                txt = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 119.05511811023624)

                txt = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 133.22834645669292)

                ' The legend of abbreviations starts at 10.2 cm and steps down 0.3 cm (8.5 pt) per
                ' line. vbTab separates each symbol from its explanation.
                txt = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 289.13385826771656)
                txt = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 297.6377952755906)

                txt = "WB =" & vbTab & "Radstand"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 306.1417322834646)
                txt = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 314.6456692913386)
                txt = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 323.1496062992126)
                txt = "A =" & vbTab & "Schwerpunkt der Ladebordwand"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 331.65354330708664)

                ' Weight table header at 13.3 cm. Columns: row names at the left margin, total at
                ' 4.6 cm, VA at 12.8 cm, HA at 21.0 cm.
                txt = "Gewichte"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, 377.0078740157481)

                txt = "Gesamt"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 130.3937007874016, 377.0078740157481)
                txt = "VA"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 362.8346456692914, 377.0078740157481)
                txt = "HA"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 595.2755905511812, 377.0078740157481)

                ' The thin rule under the header sits at 13.4 cm and ends 2.5 cm before the right
                ' page edge.
                gfx.DrawLine(New Pen(Color.Black, 0.2), PDF_CM, 379.8425196850394, x - 70.86614173228347, 379.8425196850394)

                ' Six row labels, 0.4 cm (11.34 pt) apart, from 13.7 cm to 15.7 cm. The value
                ' columns below reuse exactly these y values, so each value lines up with its row.
                txt = PrintGetLabel("Label80")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 388.3464566929134)
                txt = PrintGetLabel("Label85")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 399.68503937007875)
                txt = PrintGetLabel("Label90")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 411.02362204724415)
                txt = PrintGetLabel("Label95")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 422.3622047244095)
                txt = PrintGetLabel("Label100")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 433.70078740157487)
                txt = PrintGetLabel("Label105")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 445.0393700787402)

                ' The rule at 15.8 cm separates the six rows from the total row at 16.2 cm.
                gfx.DrawLine(New Pen(Color.Black, 0.2), PDF_CM, 447.8740157480315, x - 70.86614173228347, 447.8740157480315)

                ' Right alignment: the text is measured with the drawing font and drawn from
                ' column edge minus width. Example: "1250 kg" measuring 30 pt starts at 170.08 −
                ' 30 = 140.08, so it ends at 6 cm. The same pattern gives the VA column (edge 13.8
                ' cm) and the HA column (edge 22.1 cm).
                txt = PrintGetLabel("Label115") & " kg"
                Dim label115 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label115.Width))

                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - s, 388.3464566929134)


                txt = PrintGetLabel("Label113") & " kg"
                Dim label113 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label113.Width))

                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - s, 399.68503937007875)

                txt = PrintGetLabel("Label111") & " kg"
                Dim label111 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label111.Width))

                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - s, 411.02362204724415)

                txt = PrintGetLabel("Label109") & " kg"
                Dim label109 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label109.Width))

                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - s, 422.3622047244095)

                txt = PrintGetLabel("Label77") & " kg"
                Dim label77 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label77.Width))

                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - s, 433.70078740157487)

                txt = PrintGetLabel("Label73") & " kg"
                Dim label73 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label73.Width))

                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - s, 445.0393700787402)

                ' The form label itself is fetched so that its colour can be read. Only a
                ' ForeColor equal to the named Color.Red selects the warning layout, because
                ' System.Drawing.Color equality also compares the colour's name and known-colour
                ' state.
                label = PrintGetLabelSelf("LabelGG")

                If label.ForeColor <> Color.Red Then

                    Dim ggSize As XSize = gfx.MeasureString(label.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    s = CStr(CSng(ggSize.Width))

                    ' The total of the Gesamt column is right-aligned to 6 cm in bold at 16.2 cm.
                    gfx.DrawString(label.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 170.07874015748033 - s, 459.2125984251969)

                    ' The line below the total is split at 5.5 cm: Label64 is right-aligned to end
                    ' there, and Label65 starts at 5.6 cm.
                    txt = PrintGetLabel("Label64")
                    Dim label64 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    s = CStr(CSng(label64.Width))
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 155.90551181102364 - s, 470.55118110236225)

                    txt = PrintGetLabel("Label65")
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 158.74015748031496, 470.55118110236225)
                Else

                    Dim ggSize As XSize = gfx.MeasureString(label.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    s = CStr(CSng(ggSize.Width))

                    ' In the warning layout the bold total and both texts of the line below it are
                    ' drawn in red.
                    gfx.DrawString(label.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 170.07874015748033 - s, 459.2125984251969)


                    ' The warning icon sits 0.6 cm left of the red value's left edge (170.08 −
                    ' 153.07 = 17.01 pt). iWarnBild_X is Integer, so the position is rounded to a
                    ' whole point.
                    img = PrintGetPicture("PictureBox3")

                    If img IsNot Nothing Then
                        iWarnBild_X = 153.0708661417323 - s

                        gfx.DrawImage(img, iWarnBild_X, 450.7086614173229)
                    End If


                    txt = PrintGetLabel("Label64")
                    Dim label64 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    s = CStr(CSng(label64.Width))
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 155.90551181102364 - s, 470.55118110236225)

                    txt = PrintGetLabel("Label65")
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 158.74015748031496, 470.55118110236225)


                End If

                ' The percentage of the total is drawn from 6.2 cm, just right of the column edge
                ' at 6 cm.
                txt = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 459.2125984251969)

                ' Two left-aligned text columns, at 6.2 cm and 9.0 cm, share the row y values of
                ' rows two to six. The measured widths do not affect these positions.
                txt = PrintGetLabel("Label127")
                Dim label127 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label127.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 399.68503937007875)

                txt = PrintGetLabel("Label132")
                Dim label132 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label132.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 399.68503937007875)

                txt = PrintGetLabel("Label126")
                Dim label126 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label126.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 411.02362204724415)
                txt = PrintGetLabel("Label131")
                Dim label131 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label131.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 411.02362204724415)

                txt = PrintGetLabel("Label125")
                Dim label125 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label125.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 422.3622047244095)
                txt = PrintGetLabel("Label130")
                Dim label130 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label130.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 422.3622047244095)

                txt = PrintGetLabel("Label124")
                Dim label124 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label124.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 433.70078740157487)
                txt = PrintGetLabel("Label129")
                Dim labe129 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(labe129.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 433.70078740157487)


                txt = PrintGetLabel("Label118")
                Dim label118 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label118.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 445.0393700787402)
                txt = PrintGetLabel("Label128")
                Dim label128 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label128.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 445.0393700787402)


                ' Axle loads of the VA column, each right-aligned to 13.8 cm on the same six rows.
                txt = PrintGetLabel("Label78") & " kg"
                Dim label78 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label78.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - s, 388.3464566929134)


                txt = PrintGetLabel("Label83") & " kg"
                Dim label83 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label83.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - s, 399.68503937007875)

                txt = PrintGetLabel("Label88") & " kg"
                Dim label88 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label88.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - s, 411.02362204724415)

                txt = PrintGetLabel("Label93") & " kg"
                Dim label93 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label93.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - s, 422.3622047244095)

                txt = PrintGetLabel("Label98") & " kg"
                Dim label98 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label98.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - s, 433.70078740157487)

                txt = PrintGetLabel("Label103") & " kg"
                Dim label103 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label103.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - s, 445.0393700787402)

                txt = "Total:"

                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 459.2125984251969)


                ' Same red/black decision as the total column, applied to the VA total at 16.2 cm.
                label = PrintGetLabelSelf("LabelVA")

                If label.ForeColor <> Color.Red Then

                    Dim va As XSize = gfx.MeasureString(label.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    s = CStr(CSng(va.Width))

                    gfx.DrawString(label.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 391.18110236220474 - s, 459.2125984251969)
                    txt = PrintGetLabel("Label57")

                    Dim label57 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    s = CStr(CSng(label57.Width))
                    ' Label57 ends at 13.3 cm and Label35 starts at 13.4 cm on the row at 16.6 cm.
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 377.0078740157481 - s, 470.55118110236225)

                    txt = PrintGetLabel("Label35")

                    ' A Label35 text of 20 or more characters is treated as two parts split at
                    ' commas. Text before the first comma stays on the 16.6 cm row, text between
                    ' the first and the second comma goes red on the 17.0 cm row, and anything
                    ' after a second comma is not drawn.
                    If txt.Length < 20 Then
                        gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                    Else
                        Dim arr As String()
                        arr = txt.Split(","c)

                        gfx.DrawString(arr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                        ' In this black layout the red second part starts at 12.5 cm, and the icon
                        ' is placed at 12.0 cm on the 16.6 cm row.
                        gfx.DrawString(arr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 354.33070866141736, 481.8897637795276)

                        img = PrintGetPicture("PictureBox3")

                        If img IsNot Nothing Then
                            gfx.DrawImage(img, 340.15748031496065, 470.55118110236225)
                        End If

                    End If

                Else

                    Dim va As XSize = gfx.MeasureString(label.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    s = CStr(CSng(va.Width))

                    ' The red VA total uses the same right edge of 13.8 cm as the black one.
                    gfx.DrawString(label.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 391.18110236220474 - s, 459.2125984251969)

                    img = PrintGetPicture("PictureBox3")

                    If img IsNot Nothing Then
                        ' The icon is placed 0.6 cm (17.01 pt) left of the red value's left edge
                        ' (13.2 cm − width) and 15.9 cm from the top, as in the total column.
                        iWarnBild_X = 374.1732283464567 - s

                        gfx.DrawImage(img, iWarnBild_X, 450.7086614173229)
                    End If

                    txt = PrintGetLabel("Label57")

                    Dim label57 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    s = CStr(CSng(label57.Width))
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 377.0078740157481 - s, 470.55118110236225)

                    txt = PrintGetLabel("Label35")
                    If txt.Length < 20 Then
                        gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 379.8425196850394, 470.55118110236225)
                    Else


                        Dim arr As String()
                        arr = txt.Split(","c)

                        gfx.DrawString(arr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                        ' In the red layout the second part starts at 13.4 cm, aligned under the
                        ' first part instead of at 12.5 cm.
                        gfx.DrawString(arr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 379.8425196850394, 481.8897637795276)

                        img = PrintGetPicture("PictureBox3")

                        If img IsNot Nothing Then
                            gfx.DrawImage(img, 340.15748031496065, 470.55118110236225)
                        End If

                    End If

                End If

                ' The VA percentage starts at 14.0 cm, just right of the VA column edge.
                txt = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 396.85039370078744, 459.2125984251969)

                ' Axle loads of the HA column, right-aligned to 22.1 cm.
                txt = PrintGetLabel("Label74") & " kg"
                Dim label74 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label74.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - s, 388.3464566929134)


                txt = PrintGetLabel("Label81") & " kg"
                Dim label81 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label81.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - s, 399.68503937007875)

                txt = PrintGetLabel("Label86") & " kg"
                Dim label86 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label86.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - s, 411.02362204724415)

                txt = PrintGetLabel("Label91") & " kg"
                Dim label91 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label91.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - s, 422.3622047244095)

                txt = PrintGetLabel("Label96") & " kg"
                Dim label96 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label96.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - s, 433.70078740157487)

                txt = PrintGetLabel("Label101") & " kg"
                Dim label101 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                s = CStr(CSng(label101.Width))
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - s, 445.0393700787402)

                ' HA total with the same red/black decision. Label58 ends at 21.6 cm and Label53
                ' starts at 21.7 cm.
                label = PrintGetLabelSelf("LabelHA")

                If label.ForeColor <> Color.Red Then

                    Dim ha As XSize = gfx.MeasureString(label.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    s = CStr(CSng(ha.Width))
                    gfx.DrawString(label.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 626.4566929133858 - s, 459.2125984251969)

                    txt = PrintGetLabel("Label58")

                    Dim ha58 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    s = CStr(CSng(ha58.Width))
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 612.2834645669292 - s, 470.55118110236225)

                    txt = PrintGetLabel("Label53")
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 615.1181102362206, 470.55118110236225)
                Else


                    Dim ha As XSize = gfx.MeasureString(label.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    s = CStr(CSng(ha.Width))
                    gfx.DrawString(label.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 626.4566929133858 - s, 459.2125984251969)

                    img = PrintGetPicture("PictureBox3")

                    If img IsNot Nothing Then
                        ' Icon 0.6 cm left of the red HA value (21.5 cm − width).
                        iWarnBild_X = 609.4488188976378 - s

                        gfx.DrawImage(img, iWarnBild_X, 450.7086614173229)
                    End If

                    txt = PrintGetLabel("Label58")

                    Dim ha58 As XSize = gfx.MeasureString(txt, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    s = CStr(CSng(ha58.Width))
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 612.2834645669292 - s, 470.55118110236225)

                    txt = PrintGetLabel("Label53")
                    gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 615.1181102362206, 470.55118110236225)

                End If

                ' The HA percentage starts at 22.3 cm.
                txt = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 632.1259842519686, 459.2125984251969)

                ' With centre alignment, the x given to DrawString is the horizontal centre of the
                ' text, so labels stay centred on their dimension lines whatever their length.
                XStringFormat = New PdfSharp.Drawing.XStringFormat()
                XStringFormat.Alignment = XStringAlignment.Center

                txt = "VA"
                ' Axle markers and dimension values over the vehicle drawing, for example VA
                ' centred at 13.0 cm and HA at 21.2 cm, both 11.2 cm from the top.
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 368.5039370078741, 317.4803149606299, XStringFormat)
                txt = "HA"
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 600.9448818897638, 317.4803149606299, XStringFormat)

                txt = PrintGetLabel("LabelZeichnungZ")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 382.6771653543307, 138.8976377952756, XStringFormat)

                txt = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 549.9212598425197, 138.8976377952756, XStringFormat)

                txt = PrintGetLabel("LabelZeichnungA")
                ' Drawn without the centred format, so the A value starts at 23.8 cm rather than
                ' being centred there.
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 674.6456692913387, 235.27559055118112)

                txt = PrintGetLabel("Label33")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 549.9212598425197, 229.60629921259846, XStringFormat)
                txt = PrintGetLabel("Label61")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 396.85039370078744, 272.12598425196853)

                txt = PrintGetLabel("LabelZeichnungX1")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 462.04724409448824, 328.8188976377953, XStringFormat)
                txt = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 575.4330708661417, 328.8188976377953, XStringFormat)


                txt = PrintGetLabel("LabelZeichnungWB")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 490.3937007874016, 342.992125984252, XStringFormat)


                ' The overhang value is centred at 23.1 cm. In the warning layout the icon sits at
                ' the same x, 11.0 cm from the top, which is above the value at 11.6 cm.
                label = PrintGetLabelSelf("LabelZeichnungUeberhang")

                If label.ForeColor <> Color.Red Then

                    gfx.DrawString(label.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 654.8031496062993, 328.8188976377953, XStringFormat)


                Else

                    gfx.DrawString(label.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 654.8031496062993, 328.8188976377953, XStringFormat)

                    img = PrintGetPicture("PictureBox3")

                    If img IsNot Nothing Then
                        gfx.DrawImage(img, 654.8031496062993, 311.8110236220473)
                    End If
                End If

                ' The overhang percentage line goes centred below the overhang value at 12.0 cm.
                ' Empty label texts still produce the " % " separator.
                txt = PrintGetLabel("LabelProzUeberhang") + " % " + PrintGetLabel("Label63")
                gfx.DrawString(txt, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 654.8031496062993, 340.15748031496065, XStringFormat)


                ' Adds the extension if the dialog returned a name without it; the check
                ' ignores case.
                If PDFDialog.FileName.EndsWith(".pdf", System.StringComparison.OrdinalIgnoreCase) = False Then
                    PDFDialog.FileName += ".pdf"
                End If

                ' Retries while the existing file is held open elsewhere. Cancel ends the export
                ' without saving.
                If System.IO.File.Exists(PDFDialog.FileName) = True Then
                    ' FileInUse is checked again after each Retry, so the loop ends only once the
                    ' file is free or the user cancels.
                    While FileInUse(PDFDialog.FileName)

                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & PDFDialog.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If

                    End While
                End If

                ' The file name already ends in .pdf at this point. An existing free file is
                ' overwritten.
                doc.Save(PDFDialog.FileName)


                ' The DialogResult is stored as a String and converted back for the comparison
                ' below.
                ausgang = MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                If ausgang = Windows.Forms.DialogResult.Yes Then

                    ' Process.Start with a file path opens the PDF in the program associated with
                    ' .pdf files.
                    System.Diagnostics.Process.Start(PDFDialog.FileName)

                End If

            End If
        End With
        ' Leaves before the handler label, so a successful run or a cancelled dialog shows no
        ' error box.
        Exit Sub

ErrorHandler:

        ' Err.Description holds the message of whatever failed, from reading settings through
        ' drawing to saving.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Stop)

    End Sub
#End Region


End Class
