' Prints one report page from the form's current state, in millimetres relative to a drawn frame.
' PrintDocument2AFrontkran_PrintPage draws the frame and footer strip, then a picture from
' PictureBox2 with measurement labels laid over it. It adds header and legend text and a weight
' table whose values are fetched by control name through PrintGetLabel, PrintGetTextBox,
' PrintGetLabelSelf and PrintGetPicture. The footer's company name and logo path are read from
' settings.dat in the application's base directory, which is first created with defaults if
' absent. Labels that are red on the form print red with a warning icon, and a runtime error
' cancels the job through the L0 handler.
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs for each page the print system requests; e.HasMorePages is never set, so it stays False
    ''' and every job ends after this one page. iCurrPage is a form field raised by one on each
    ''' call. Every drawing position below is in millimetres, measured from the frame's top-left
    ''' corner once the transform at the top has been applied.
    ''' </summary>
    Private Sub PrintDocument2AFrontkran_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2AFrontkran.PrintPage
        Dim PaperSizeX As Rectangle '-- PaperSize
        Dim PrintRect As Rectangle '-- Printoutline
        ' From here on, any runtime error in the method jumps to L0, so no exception leaves the
        ' handler.
        On Error GoTo L0
        iCurrPage += 1
        Dim printLabel As Label
        Dim marginRect As Rectangle = e.MarginBounds
        ' offSetX and offSetY are form fields; the extra 2 and 10 mm push the frame's corner right
        ' and down from them, and the translation below moves the origin to that corner.
        Dim offX As Double = offSetX + 2 '-- Offset border
        Dim offY As Double = offSetY + 10 '-- Offset border
        ' drX and drY become the frame size; they are Doubles but go into Integer Rectangle
        ' fields, so they are rounded there. For example, BlattBreite 210 and offSetX 5 give drX
        ' 200 mm.
        Dim drX As Double = BlattBreite - offSetX - 5 '-- Width of drawing-area
        Dim drY As Double = BlattHoehe - offSetY - 15 '-- Height of drawing-area
        Dim printW, printH, printTempH, printTempB As Integer

        ' PaperSizeX keeps its default position of 0,0 and is used only as the clip area: the
        ' sheet size plus 2 mm.
        PaperSizeX.Width = BlattBreite + 2
        PaperSizeX.Height = BlattHoehe + 2

        Dim printText As String = ""
        Dim datpfad As String
        Dim settingsBag As cls_PropertyBag(Of String, String)
        Dim settingsDialog As EinstellungenDialog

        ' PrintRect also stays at 0,0, so Top and Left are 0, Bottom equals Height and Right
        ' equals Width. Many positions below depend on that, including the few that leave out
        ' PrintRect.Top.
        PrintRect.Width = drX
        PrintRect.Height = drY

        ' Switching to millimetres before anything is drawn makes every number below a length in
        ' mm, and the widths returned by MeasureString come back in mm as well.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip is set before the translation, so it applies in untranslated page coordinates
        ' while all later drawing is shifted by offX and offY.
        e.Graphics.SetClip(PaperSizeX)
        e.Graphics.TranslateTransform(offX, offY)

        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), PrintRect) 'Rahmenoutline

        ' This line sits 13 mm above the frame's bottom edge and closes off the footer strip,
        ' where the company name is drawn at Bottom - 10.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, PrintRect.Bottom - 13, PrintRect.Width, PrintRect.Bottom - 13)


        ' iOffsetY moves the weight table up on short frames. With Top at 0 the test means Height
        ' < 172, and the shift is 172 - Height, capped at 10: Height 165 gives 7, and Height 150
        ' gives 22, cut to 10. Only the table rows subtract it; the header, the legend and the
        ' labels over the picture stay put.
        Dim iOffsetY As Integer = 0
        If PrintRect.Top + 153 > PrintRect.Bottom - 19 Then
            iOffsetY = PrintRect.Top + 153 - (PrintRect.Bottom - 19)
            If iOffsetY > 10 Then
                iOffsetY = 10
            End If
        End If

        ' The picture is stretched into a fixed 152 x 77 mm box at x 100, y 30, covering x 100 to
        ' 252 and y 30 to 107. The labels drawn near the end are placed on or near that area, and
        ' they are drawn even when no picture is returned.
        Dim prImage As Image = PrintGetPicture("PictureBox2")
        If Not prImage Is Nothing Then
            printW = 152
            printH = 77
            e.Graphics.DrawImage(prImage, 100, 30, printW, printH)
        End If


        settingsBag = New cls_PropertyBag(Of String, String)

        'Firmenname
        datpfad = AppDomain.CurrentDomain.BaseDirectory
        ' The settings path is built by plain string concatenation onto the base directory, and
        ' the file is read again on every printed page.
        datpfad &= "settings.dat"

        ' When the file does not exist, the settings dialog writes a default file first, so that
        ' ReadContentsFromFile below always has a file to read.
        If Not System.IO.File.Exists(datpfad) Then
            settingsDialog = New EinstellungenDialog
            settingsDialog.ErzeugeStandardEinstellungsFile(datpfad)
        End If

        settingsBag.ReadContentsFromFile(datpfad)
        ' The company name is drawn 16 pt bold at x 5 inside the footer strip, 3 mm below the
        ' footer line.
        printText = settingsBag.GetValue("Text", "FirmenName")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, PrintRect.Bottom - 10)
        printText = ""
        'Firmenlogo
        printText = settingsBag.GetValue("Text", "FirmenLogo")
        ' The logo path comes from the same settings. An empty value, or a path that does not
        ' exist on disk, skips the logo entirely.
        If printText <> String.Empty AndAlso System.IO.File.Exists(printText) Then
            Dim prImageLogo As New Bitmap(printText)
            If Not prImageLogo Is Nothing Then
                ' Pixels become millimetres as 254 / dpi * pixels / 10, which is pixels * 25.4 /
                ' dpi. A 600 px wide image at 300 dpi gives 50.8 mm, stored as 51 because the
                ' target is an Integer.
                printTempB = CSng((254 / prImageLogo.HorizontalResolution) * prImageLogo.Width / 10)
                printTempH = CSng((254 / prImageLogo.VerticalResolution) * prImageLogo.Height / 10)

                printW = printTempB
                printH = printTempH

                ' The logo must fit a 50 x 30 mm box whose right edge is 2 mm inside the frame's
                ' right edge and whose top is 2 mm below the frame's top. A logo already inside
                ' that box is drawn at its natural size.
                If printTempB <= 50 And printTempH <= 30 Then
                    e.Graphics.DrawImage(prImageLogo, PrintRect.Right - printTempB - 2, PrintRect.Top + 2, printTempB, printTempH)
                Else
                    ' If the logo is wider than 50 mm, both sides are divided by width / 50, so
                    ' the width becomes exactly 50 and the aspect ratio is kept. If the height is
                    ' still above 30, it is scaled again to 30. For example, 100 x 80 mm becomes
                    ' 50 x 40, then 30 high and 50 / (40 / 30) = 37.5 wide, which CInt rounds to
                    ' 38.
                    If printTempB > 50 Then
                        printW = CInt(printTempB / (printTempB / 50))
                        printH = CInt(printTempH / (printTempB / 50))

                        printTempB = printW
                        printTempH = printH

                        If printH > 30 Then
                            printTempH = CInt(printH / (printH / 30))
                            printTempB = CInt(printW / (printH / 30))
                        End If

                        e.Graphics.DrawImage(prImageLogo, PrintRect.Right - printTempB - 2, PrintRect.Top + 2, printTempB, printTempH)
                    ElseIf printTempH > 30 Then

                        printW = CInt(printTempB / (printTempH / 30))
                        printH = CInt(printTempH / (printTempH / 30))

                        printTempB = printW
                        printTempH = printH

                        If printW > 50 Then
                            printTempH = CInt(printH / (printH / 50))
                            printTempB = CInt(printW / (printH / 50))
                        End If

                        e.Graphics.DrawImage(prImageLogo, PrintRect.Right - printTempB - 2, PrintRect.Top + 2, printTempB, printTempH)
                    End If
                End If
                ' Disposing the bitmap releases it, and with it the logo file it was loaded from,
                ' after each page.
                prImageLogo.Dispose()
            End If
        End If
        'schöne Datumsanzeige
        printText = System.DateTime.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        ' Below the frame, at Bottom + 1, this prints the current date and time, formatted by the
        ' current culture, followed by the selected RegisterKarte tab's name as returned by
        ' GetFileNameWithoutPath.
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Color.Black), 0, PrintRect.Bottom + 1)

        printText = "AXLE-LOAD 2.0"
        Dim stringSizeFromPrint As System.Drawing.SizeF
        stringSizeFromPrint = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 7))
        ' textLength is a String. Each use converts it back with CDbl, which parses with
        ' the same current culture that formatted it.
        Dim textLength As String = stringSizeFromPrint.Width
        ' The fixed caption is measured in the same regular 7 pt face it is drawn in. Drawing it
        ' at Width + 1 minus that width puts its right end 1 mm past the frame's right edge, on
        ' the same line as the timestamp.
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Color.Black), CSng(PrintRect.Width + 1 - CDbl(textLength)), PrintRect.Bottom + 1)

        ' The header block is stacked at x 5 from Top + 5 down to Top + 30, in fixed steps that do
        ' not depend on the length of the texts.
        printText = "Achslastberechnung  " & PrintGetLabel("Label1")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, PrintRect.Top + 5)

        printText = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 10)

        printText = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 16)

        Dim vZul As String = PrintGetTextBox("TextZulVA")
        Dim hZul As String = PrintGetTextBox("TextZulHA")
        Dim gZul As String = PrintGetTextBox("TextZulGG")

        ' Each empty limit is replaced by four underscores, so the three-part line keeps its shape
        ' and its kg units.
        If vZul = String.Empty Then vZul = "____"
        If hZul = String.Empty Then hZul = "____"
        If gZul = String.Empty Then gZul = "____"

        printText = "Zul. Achslast VA: " & vZul & " kg | " & "Zul. Achslast HA: " & hZul & " kg | " & "Zul. GG: " & gZul & " kg"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 20)

        printText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 25)

        printText = "Kran: " & PrintGetTextBox("TextKran")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 30)

        ' The legend lines are 3 mm apart, from Top + 82 to Top + 100. In each line a tab
        ' separates the symbol from its description, and none of them is shifted by iOffsetY.
        printText = "Z =" & vbTab & "Mitte VA bis Kranbeginn"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 82)

        printText = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 85)

        printText = "Y =" & vbTab & "Breite des Krans"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 88)

        printText = "WB =" & vbTab & "Radstand"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 91)

        printText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 94)

        printText = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 97)

        printText = "A =" & vbTab & "Schwerpunkt des Krans"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 100)

        ' The column headings sit at Top + 116 - iOffsetY. Their x positions 5, 41, 123 and 205
        ' put them over the name column and over the three weight columns, which end at x 55, 133
        ' and 216.
        printText = "Gewichte"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, PrintRect.Top + 116 - iOffsetY)

        printText = "Gesamt"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, PrintRect.Top + 116 - iOffsetY)

        printText = "VA"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, PrintRect.Top + 116 - iOffsetY)

        printText = "HA"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 205, PrintRect.Top + 116 - iOffsetY)

        'Horizontale Linien
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - iOffsetY, PrintRect.Right - 20, 120 - iOffsetY)

        ' The rule drawn just above uses y 120 without PrintRect.Top, which is the same value
        ' because Top is 0; it stops 20 mm short of the frame's right edge. Six row names follow
        ' at x 5, one every 4 mm from Top + 120 to Top + 140. Every value column reuses exactly
        ' these y positions, so a new row needs the same y in each column.
        printText = PrintGetLabel("Label80")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 120 - iOffsetY)

        printText = PrintGetLabel("Label85")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 124 - iOffsetY)

        printText = PrintGetLabel("Label90")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 128 - iOffsetY)

        printText = PrintGetLabel("Label95")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 132 - iOffsetY)

        printText = PrintGetLabel("Label100")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 136 - iOffsetY)

        printText = PrintGetLabel("Label105")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 140 - iOffsetY)

        'Horizontale Linien
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - iOffsetY, PrintRect.Right - 20, 144 - iOffsetY)

        ' This is right-alignment by hand: the text is measured in the same 9 pt regular face and
        ' drawn at 55 minus its width, so every value in the column ends at x 55 whatever its
        ' length. A string 14 mm wide, for example, starts at x 41. The rule above, at y 144,
        ' closes the six rows just before the total row at 145.
        printText = PrintGetLabel("Label115") & " kg"
        Dim stringSizeTemp As System.Drawing.SizeF = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(55 - CDbl(textLength)), PrintRect.Top + 120 - iOffsetY)

        printText = PrintGetLabel("Label113") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(55 - CDbl(textLength)), PrintRect.Top + 124 - iOffsetY)

        printText = PrintGetLabel("Label111") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(55 - CDbl(textLength)), PrintRect.Top + 128 - iOffsetY)

        printText = PrintGetLabel("Label109") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(55 - CDbl(textLength)), PrintRect.Top + 132 - iOffsetY)

        printText = PrintGetLabel("Label77") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(55 - CDbl(textLength)), PrintRect.Top + 136 - iOffsetY)

        printText = PrintGetLabel("Label73") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(55 - CDbl(textLength)), PrintRect.Top + 140 - iOffsetY)

        'Gesamtgewicht
        printLabel = PrintGetLabelSelf("LabelGG")
        ' PrintGetLabelSelf returns the label itself rather than its text, so its ForeColor can be
        ' checked. Red on the form prints the total and its second line in red and adds a warning
        ' icon.
        If printLabel.ForeColor <> Color.Red Then
            ' The total is both measured and drawn in bold, so its right edge still lands on x 55
            ' even though the bold face is wider.
            stringSizeTemp = e.Graphics.MeasureString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), CSng(55 - CDbl(textLength)), PrintRect.Top + 145 - iOffsetY)

            ' The second line under the total is split at x 51: Label64 is right-aligned to that
            ' point and Label65 starts there, so the two pieces meet.
            printText = PrintGetLabel("Label64")
            stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(51 - CDbl(textLength)), PrintRect.Top + 149 - iOffsetY)

            printText = PrintGetLabel("Label65")
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 51, PrintRect.Top + 149 - iOffsetY)
        Else
            stringSizeTemp = e.Graphics.MeasureString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), CSng(55 - CDbl(textLength)), PrintRect.Top + 145 - iOffsetY)
            ' The total starts at 55 minus its width, so an icon at 49 minus the same width sits 6
            ' mm to the left of it. No size is passed, so the icon is drawn at its own size.
            Dim warnIcon As Image = PrintGetPicture("PictureBox3")
            If Not warnIcon Is Nothing Then
                e.Graphics.DrawImage(warnIcon, CInt(49 - CDbl(textLength)), PrintRect.Top + 145 - iOffsetY)
            End If
            printText = PrintGetLabel("Label64")
            stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), CSng(51 - CDbl(textLength)), PrintRect.Top + 149 - iOffsetY)

            printText = PrintGetLabel("Label65")
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 51, PrintRect.Top + 149 - iOffsetY)
        End If

        ' The percentage and Label117 follow the total at x 57, just right of the column's 55 mm
        ' edge, on the same row.
        printText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, PrintRect.Top + 145 - iOffsetY)

        ' Two extra columns are filled here, starting at x 57 and x 85, for rows 124 to 140; row
        ' 120 has no entry. They are drawn left-aligned, so the widths measured for them are not
        ' used.
        printText = PrintGetLabel("Label127")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, PrintRect.Top + 124 - iOffsetY)

        printText = PrintGetLabel("Label132")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, PrintRect.Top + 124 - iOffsetY)

        printText = PrintGetLabel("Label126")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, PrintRect.Top + 128 - iOffsetY)

        printText = PrintGetLabel("Label131")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, PrintRect.Top + 128 - iOffsetY)

        printText = PrintGetLabel("Label125")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, PrintRect.Top + 132 - iOffsetY)

        printText = PrintGetLabel("Label130")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, PrintRect.Top + 132 - iOffsetY)

        printText = PrintGetLabel("Label124")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, PrintRect.Top + 136 - iOffsetY)

        printText = PrintGetLabel("Label129")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, PrintRect.Top + 136 - iOffsetY)

        printText = PrintGetLabel("Label118")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, PrintRect.Top + 140 - iOffsetY)

        printText = PrintGetLabel("Label128")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, PrintRect.Top + 140 - iOffsetY)

        ' The VA column holds the same six rows, right-aligned to x 133 by the same
        ' measure-and-subtract step.
        printText = PrintGetLabel("Label78") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(133 - CDbl(textLength)), PrintRect.Top + 120 - iOffsetY)

        printText = PrintGetLabel("Label83") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(133 - CDbl(textLength)), PrintRect.Top + 124 - iOffsetY)

        printText = PrintGetLabel("Label88") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(133 - CDbl(textLength)), PrintRect.Top + 128 - iOffsetY)

        printText = PrintGetLabel("Label93") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(133 - CDbl(textLength)), PrintRect.Top + 132 - iOffsetY)

        printText = PrintGetLabel("Label98") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(133 - CDbl(textLength)), PrintRect.Top + 136 - iOffsetY)

        printText = PrintGetLabel("Label103") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(133 - CDbl(textLength)), PrintRect.Top + 140 - iOffsetY)

        'Summenzuladung
        printText = "Total:"
        ' The caption for the total row goes in the name column, level with the three bold totals
        ' at Top + 145.
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, PrintRect.Top + 145 - iOffsetY)

        'Vorderachse
        printLabel = PrintGetLabelSelf("LabelVA")
        ' This repeats the red check for the VA total, with the column edge at 133. Its second
        ' line meets at x 129.
        If printLabel.ForeColor <> Color.Red Then
            stringSizeTemp = e.Graphics.MeasureString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), CSng(133 - CDbl(textLength)), PrintRect.Top + 145 - iOffsetY)

            printText = PrintGetLabel("Label57")
            stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(129 - CDbl(textLength)), PrintRect.Top + 149 - iOffsetY)

            printText = PrintGetLabel("Label35")
            ' A Label35 text shorter than 20 characters is drawn whole beside Label57. A longer
            ' one is split at commas, and only the first two pieces are drawn: the first beside
            ' Label57 and the second on the extra line.
            If printText.Length < 20 Then
                e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 129, PrintRect.Top + 149 - iOffsetY)
            Else
                Dim arrForLeft() As String = printText.Split(","c)
                e.Graphics.DrawString(arrForLeft(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 129, PrintRect.Top + 149 - iOffsetY)
                ' The part after the comma goes on an extra line at y 153, shifted left to x
                ' 120. The icon sits at x 115 on that line. This extra line is the bottom edge
                ' that iOffsetY is based on.
                e.Graphics.DrawString(arrForLeft(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 120, PrintRect.Top + 153 - iOffsetY)
                Dim warnIcon As Image = PrintGetPicture("PictureBox3")
                If Not warnIcon Is Nothing Then
                    ' This y uses 153 without PrintRect.Top, which is the same value because Top
                    ' is 0.
                    e.Graphics.DrawImage(warnIcon, 115, 153 - iOffsetY)
                End If
            End If
        Else
            stringSizeTemp = e.Graphics.MeasureString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), CSng(133 - CDbl(textLength)), PrintRect.Top + 145 - iOffsetY)
            ' The icon goes 6 mm left of the red bold total: 127 against the column edge at 133.
            Dim warnIcon As Image = PrintGetPicture("PictureBox3")
            If Not warnIcon Is Nothing Then
                e.Graphics.DrawImage(warnIcon, CInt(127 - CDbl(textLength)), PrintRect.Top + 145 - iOffsetY)
            End If
            printText = PrintGetLabel("Label57")
            stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), CSng(129 - CDbl(textLength)), PrintRect.Top + 149 - iOffsetY)

            printText = PrintGetLabel("Label35")
            If printText.Length < 20 Then
                e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 129, PrintRect.Top + 149 - iOffsetY)
            Else
                Dim arrForLeft() As String = printText.Split(","c)
                ' In the split case the first piece stays black even in this red branch, and only
                ' the piece on the extra line is red, as in the other branch.
                e.Graphics.DrawString(arrForLeft(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 129, PrintRect.Top + 149 - iOffsetY)
                e.Graphics.DrawString(arrForLeft(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 120, PrintRect.Top + 153 - iOffsetY)
                Dim warnIcon2 As Image = PrintGetPicture("PictureBox3")
                If Not warnIcon2 Is Nothing Then
                    e.Graphics.DrawImage(warnIcon2, 115, 153 - iOffsetY)
                End If
            End If
        End If


        ' The percentage and Label69 follow the VA total at x 135, 2 mm right of the column edge.
        printText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 135, PrintRect.Top + 145 - iOffsetY)

        'Achslast hinten 
        printText = PrintGetLabel("Label74") & " kg"
        ' The HA column holds the same six rows, right-aligned to x 216.
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(216 - CDbl(textLength)), PrintRect.Top + 120 - iOffsetY)

        printText = PrintGetLabel("Label81") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(216 - CDbl(textLength)), PrintRect.Top + 124 - iOffsetY)

        printText = PrintGetLabel("Label86") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(216 - CDbl(textLength)), PrintRect.Top + 128 - iOffsetY)

        printText = PrintGetLabel("Label91") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(216 - CDbl(textLength)), PrintRect.Top + 132 - iOffsetY)

        printText = PrintGetLabel("Label96") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(216 - CDbl(textLength)), PrintRect.Top + 136 - iOffsetY)

        printText = PrintGetLabel("Label101") & " kg"
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
        textLength = stringSizeTemp.Width
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(216 - CDbl(textLength)), PrintRect.Top + 140 - iOffsetY)

        'Hinterachse
        printLabel = PrintGetLabelSelf("LabelHA")
        ' This is the same red check for the HA total: the edge is 216, the second line meets at
        ' 212, and a red total puts the icon at 210 minus the text width.
        If printLabel.ForeColor <> Color.Red Then
            stringSizeTemp = e.Graphics.MeasureString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), CSng(216 - CDbl(textLength)), PrintRect.Top + 145 - iOffsetY)

            printText = PrintGetLabel("Label58")
            stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), CSng(212 - CDbl(textLength)), PrintRect.Top + 149 - iOffsetY)

            printText = PrintGetLabel("Label53")
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 212, PrintRect.Top + 149 - iOffsetY)
        Else
            stringSizeTemp = e.Graphics.MeasureString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), CSng(216 - CDbl(textLength)), PrintRect.Top + 145 - iOffsetY)

            Dim warnIcon As Image = PrintGetPicture("PictureBox3")
            If Not warnIcon Is Nothing Then
                e.Graphics.DrawImage(warnIcon, CInt(210 - CDbl(textLength)), PrintRect.Top + 145 - iOffsetY)
            End If

            printText = PrintGetLabel("Label58")
            stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular))
            textLength = stringSizeTemp.Width
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), CSng(212 - CDbl(textLength)), PrintRect.Top + 149 - iOffsetY)

            printText = PrintGetLabel("Label53")
            e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 212, PrintRect.Top + 149 - iOffsetY)
        End If

        ' The HA percentage line starts at x 218, 2 mm right of the column edge.
        printText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 218, PrintRect.Top + 145 - iOffsetY)

        ' With centre alignment, the x given to DrawString is the middle of the text rather than
        ' its left edge. This format is used for most of the captions laid over the picture below.
        Dim oStringFormat As New StringFormat
        oStringFormat.Alignment = StringAlignment.Center

        ' These captions are centred at x 125 and x 207, at Top + 92 inside the picture area. Like
        ' everything over the picture, they ignore iOffsetY.
        printText = "VA"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 125, PrintRect.Top + 92, oStringFormat)

        printText = "HA"
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 207, PrintRect.Top + 92, oStringFormat)

        printText = PrintGetLabel("LabelZeichnungZ")
        stringSizeTemp = e.Graphics.MeasureString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
        textLength = stringSizeTemp.Width
        ' The width is measured in the bold face the text is drawn in, so its right edge lands on
        ' x 132.
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CSng(132 - CDbl(textLength)), PrintRect.Top + 29)

        ' The measurement labels over the picture have fixed positions; their text comes from the
        ' form, and longer values spread out from the centre.
        printText = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 193, PrintRect.Top + 29, oStringFormat)

        printText = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 141, PrintRect.Top + 29, oStringFormat)

        ' LabelZeichnungA and Label61 are passed no format, so they start at x 150 and x 149
        ' instead of being centred there.
        printText = PrintGetLabel("LabelZeichnungA")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 150, PrintRect.Top + 45)

        printText = PrintGetLabel("Label33")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 193, PrintRect.Top + 56, oStringFormat)

        printText = PrintGetLabel("Label61")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Color.Black), 149, PrintRect.Top + 71)

        printText = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 159, PrintRect.Top + 96, oStringFormat)

        printText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 200, PrintRect.Top + 96, oStringFormat)

        printText = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 165, PrintRect.Top + 101, oStringFormat)

        ' The label at x 226 gets the same red check as the totals. When it is red, its icon is
        ' drawn 6 mm above it, at Top + 90, with its left edge at the text's centre line.
        printLabel = PrintGetLabelSelf("LabelZeichnungUeberhang")
        If printLabel.ForeColor <> Color.Red Then
            e.Graphics.DrawString(printLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 226, PrintRect.Top + 96, oStringFormat)
        Else
            e.Graphics.DrawString(printLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 226, PrintRect.Top + 96, oStringFormat)
            Dim warnIcon As Image = PrintGetPicture("PictureBox3")
            If Not warnIcon Is Nothing Then
                e.Graphics.DrawImage(warnIcon, 226, PrintRect.Top + 90)
            End If
        End If

        ' The percentage line is centred under the label above it, at x 226 and Top + 100.
        printText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        e.Graphics.DrawString(printText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 226, PrintRect.Top + 100, oStringFormat)

        ' Exit Sub stops the normal path from running on into the error handler below.
        Exit Sub
L0:
        ' After the message the handler returns normally. The print job is cancelled, so a partly
        ' drawn page is not printed.
        e.Cancel = True
        ' Err.Description holds the message of the error that triggered the jump to L0, and it is
        ' shown below a blank line.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
