' Draws the single printed page of the axle-load report for a body with a cooling unit, as the
' PrintPage handler of PrintDocument3AKuehl. It pulls every value from the form through
' PrintGetLabel, PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture, and reads the company
' name and logo path from settings.dat. It works from class state: the sheet size
' BlattBreite/BlattHoehe, the offsets offSetX/offSetY and the page counter iCurrPage. Drawing uses
' GDI+ in millimetres, in a fixed order: page unit, then clip, then translation to the frame
' corner, then fixed-position text and pictures. Labels shown in red on screen are printed in red
' with the PictureBox3 image beside them.
Imports Achslastberechnung.CalculationPoints
Imports System.Drawing.Printing
Imports System.IO
Imports System.Security.Permissions
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits Form

    ''' <summary>
    ''' Draws the one printed page. All positions are millimetres relative to the frame's top-left
    ''' corner. Any runtime error jumps to endHere, which cancels the partly drawn page.
    ''' </summary>
    Private Sub PrintDocument3AKuehl_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3AKuehl.PrintPage
        ' The handler covers every later statement, including a missing control, an unreadable
        ' logo file or a failed split of Label35. Any of these sends control straight to endHere,
        ' so nothing after the failing statement is drawn.
        On Error GoTo endHere
        ' iCurrPage is a class field, so it keeps counting across PrintPage calls. HasMorePages is
        ' never set here and stays False, so the job ends after this one page.
        iCurrPage += 1

        ' The frame corner sits 2 mm right of offSetX and 10 mm below offSetY. The frame is 5 mm
        ' narrower and 15 mm shorter than the sheet minus the offset, which leaves room for the
        ' footer text printed under it. For example, BlattBreite 297 with offSetX 0 gives
        ' frameWidth 292.
        Dim posX As Double = offSetX + 2
        Dim posY As Double = offSetY + 10
        Dim frameWidth As Double = BlattBreite - offSetX - 5
        Dim frameHeight As Double = BlattHoehe - offSetY - 15
        ' Both Rectangles keep X = Y = 0, so rect.Top and rect.Left are 0, every "rect.Top + n"
        ' below is simply n mm, and rect.Bottom equals the frame height. Assigning the Double
        ' sizes to the Integer Width/Height rounds them to whole millimetres.
        Dim rectBackground As Rectangle
        Dim rect As Rectangle
        Dim margPage As Rectangle = e.MarginBounds
        Dim strWidthOfString As String
        Dim sngWidthOfString As Single

        rectBackground.Width = BlattBreite + 2
        rectBackground.Height = BlattHoehe + 2

        rect.Width = frameWidth
        rect.Height = frameHeight

        ' This must come before SetClip and TranslateTransform so their numbers are read as
        ' millimetres. Pen widths such as 0.3 and 0.2 also become millimetres, while the fonts
        ' keep their point sizes.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip is set before the translation, so it is measured from the page origin and is 2
        ' mm larger than the sheet in each direction.
        e.Graphics.SetClip(rectBackground)

        'Seitenrand
        e.Graphics.TranslateTransform(posX, posY)
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), rect)
        ' This rule, 13 mm above the frame bottom, marks off the footer strip in which the company
        ' name is drawn at Bottom - 10.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, rect.Bottom - 13, rect.Width, rect.Bottom - 13)

        ' The lowest table content reaches 153 mm, and the test keeps it 19 mm above the frame
        ' bottom, so frames shorter than 172 mm move the whole weights table up by the shortfall.
        ' For example, a height of 165 gives 153 > 146, a shift of 7, and a header at 109 instead
        ' of 116.
        Dim CorrectorHoehe As Integer = 0
        If (rect.Top + 115 + 38) > (rect.Bottom - 19) Then
            CorrectorHoehe = ((rect.Top + 115 + 38) - (rect.Bottom - 19))

            ' The shift is capped, so a 150 mm frame (shortfall 22) only moves the table up 10 mm.
            If CorrectorHoehe > 10 Then
                CorrectorHoehe = 10
            End If

        End If

        ' The PictureBox2 image is stretched into a fixed 145 × 74 mm box at (100, 30), spanning x
        ' 100–245 and y 30–104. The axle names and dimension labels near the end are drawn at
        ' fixed coordinates inside this box, so moving or resizing the picture means moving them
        ' too.
        Dim imgBMP As Image = Nothing
        imgBMP = PrintGetPicture("PictureBox2")
        If Not imgBMP Is Nothing Then

            Dim resizedWidth As Integer = 145
            Dim resizedHeight As Integer = 74

            e.Graphics.DrawImage(imgBMP, 100, 30, resizedWidth, resizedHeight)

        End If

        ' settings.dat is looked up in the application's base directory. If it is missing, a
        ' default file is generated first, so the read on the next lines finds a file.
        Dim s As String = ""
        Dim m As cls_PropertyBag(Of String, String) = New cls_PropertyBag(Of String, String)
        Dim configFile As String = AppDomain.CurrentDomain.BaseDirectory
        configFile += "settings.dat"

        If Not File.Exists(configFile) Then
            Dim dlgs As EinstellungenDialog = New EinstellungenDialog
            dlgs.ErzeugeStandardEinstellungsFile(configFile)
        End If

        m.ReadContentsFromFile(configFile)

        ' The company name is read from section "Text", key "FirmenName", and drawn 16 pt bold
        ' into the footer strip, 5 mm from the frame's left edge.
        s = m.GetValue("Text", New String() {"FirmenName"})
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, rect.Bottom - 10)
        s = ""

        '********************** Firma Logo **********************************************
        s = m.GetValue("Text", New String() {"FirmenLogo"})
        If s <> String.Empty Then
            If File.Exists(s) Then
                imgBMP = New Bitmap(s)
                If Not imgBMP Is Nothing Then
                    ' Pixels are converted to millimetres: 254 / dpi is tenths of a millimetre per
                    ' pixel, and the division by 10 yields millimetres. For example, 600 × 200 px
                    ' at 96 dpi gives 158.75 × 52.9, stored in the Integers as 159 × 53.
                    Dim resizedWidth As Integer = ((254 / imgBMP.HorizontalResolution) * imgBMP.Width) / 10
                    Dim resizedHeight As Integer = ((254 / imgBMP.VerticalResolution) * imgBMP.Height) / 10

                    Dim tempResWidth1 As Integer = resizedWidth
                    Dim tempResHeight1 As Integer = resizedHeight
                    Dim tempResWidth2 As Integer
                    Dim tempResHeight2 As Integer

                    ' The logo must fit a 50 × 30 mm box in the frame's top-right corner, 2 mm
                    ' from the right and top edges. A logo already inside that box is drawn at its
                    ' natural size.
                    If (resizedWidth <= 50) And (resizedHeight <= 30) Then
                        e.Graphics.DrawImage(imgBMP, rect.Right - resizedWidth - 2, rect.Top + 2, resizedWidth, resizedHeight)
                    ElseIf resizedWidth > 50 Then
                        tempResWidth1 = resizedWidth / (resizedWidth / 50)
                        tempResHeight1 = resizedHeight / (resizedWidth / 50)
                        resizedWidth = tempResWidth1
                        resizedHeight = tempResHeight1

                        ' When the width-scaled logo is still taller than 30 mm, it is scaled
                        ' again to a height of 30. For example, 100 × 80 becomes 50 × 40, then a
                        ' factor of 1.33 gives 38 × 30.
                        If tempResHeight1 > 30 Then
                            tempResHeight2 = tempResHeight1 / (tempResHeight1 / 30)
                            tempResWidth2 = tempResWidth1 / (tempResHeight1 / 30)
                            resizedWidth = tempResWidth2
                            resizedHeight = tempResHeight2
                        End If
                        e.Graphics.DrawImage(imgBMP, rect.Right - resizedWidth - 2, rect.Top + 2, resizedWidth, resizedHeight)

                    ElseIf resizedHeight > 30 Then
                        ' This branch is reached only when the width is at most 50 mm. The height
                        ' is brought to 30, so 40 × 60 gives a factor of 2 and a result of 20 ×
                        ' 30.
                        tempResWidth1 = resizedWidth / (resizedHeight / 30)
                        tempResHeight1 = resizedHeight / (resizedHeight / 30)
                        resizedWidth = tempResWidth1
                        resizedHeight = tempResHeight1

                        If tempResWidth1 > 50 Then
                            tempResHeight2 = tempResHeight1 / (tempResHeight1 / 50)
                            tempResWidth2 = tempResWidth1 / (tempResHeight1 / 50)
                            resizedWidth = tempResWidth2
                            resizedHeight = tempResHeight2
                        End If
                        e.Graphics.DrawImage(imgBMP, rect.Right - resizedWidth - 2, rect.Top + 2, resizedWidth, resizedHeight)
                    End If

                    ' The bitmap loaded from the logo file was created here, so it is disposed
                    ' here once drawn. A Bitmap built from a path holds the file open until
                    ' disposal.
                    imgBMP.Dispose()
                    imgBMP = Nothing
                End If
            End If
        End If
        '********************************************************************************************************

        s = Date.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        ' The footer line sits 1 mm below the frame. It holds the current date and time, formatted
        ' by the current culture, plus the selected tab's name passed through
        ' GetFileNameWithoutPath.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Color.Black), 0, rect.Bottom + 1)
        s = "AXLE-LOAD 2.0"
        ' Right-aligns the program name so that it ends 1 mm past the frame's right edge. strWidthOfString
        ' holds the measured width as text, and the subtraction converts it back to a number.
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 7, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString

        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Color.Black), rect.Width + 1 - strWidthOfString, rect.Bottom + 1)

        ' The header block stacks the title, customer and vehicle 5, 10 and 16 mm below the frame
        ' top, each 5 mm from the left edge.
        s = "Achslastberechnung  " & PrintGetLabel("Label17") & " " & PrintGetLabel("Label1")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, rect.Top + 5)
        s = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 10)
        s = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 16)

        ' Empty permitted-load fields print as "____", so the summary line keeps its layout and
        ' its kg units with a blank to fill in by hand.
        Dim strZulVA As String = PrintGetTextBox("TextZulVA")
        Dim strZulHA As String = PrintGetTextBox("TextZulHA")
        Dim strZulHA2 As String = PrintGetTextBox("TextZulHA2")
        Dim strZulGG As String = PrintGetTextBox("TextZulGG")

        If strZulVA = String.Empty Then
            strZulVA = "____"
        End If
        If strZulHA = String.Empty Then
            strZulHA = "____"
        End If
        If strZulHA2 = String.Empty Then
            strZulHA2 = "____"
        End If
        If strZulGG = String.Empty Then
            strZulGG = "____"
        End If
        s = "Zul. Achslast VA: " & strZulVA & " kg | Zul. Achslast 1. HA: " & strZulHA & " kg | Zul. Achslast 2. HA: " & strZulHA2 & " kg | Zul. GG: " & strZulGG & " kg"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 20)
        s = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 25)
        s = "Kühlgerät: " & PrintGetTextBox("TextKuehlGeraet")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 30)

        ' The abbreviation legend runs in 3 mm steps from 79 to 100 mm, with a tab separating each
        ' abbreviation from its meaning.
        s = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 79)
        s = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 82)
        s = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 85)
        s = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 88)
        s = "WBT =" & vbTab & "Theoretischer Radstand"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 91)
        s = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 94)
        s = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 97)
        s = "A =" & vbTab & "Schwerpunkt des Kühlgerätes"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 100)


        ' The weights table has header texts at x 5, 41, 123 and 195. Values are right-aligned
        ' against x 55 (total), 133 (front axle) and 216 (rear axles). Rows run every 4 mm from
        ' 120 to 140, the sum row is at 145 and an extra line at 149, all raised by
        ' CorrectorHoehe.
        s = "Gewichte"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, rect.Top + 116 - CorrectorHoehe)
        s = "Gesamt"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, rect.Top + 116 - CorrectorHoehe)
        s = "VA"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, rect.Top + 116 - CorrectorHoehe)
        s = "Hinterachsen gesamt"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 195, rect.Top + 116 - CorrectorHoehe)
        ' This y has no rect.Top, which gives the same result because rect.Top is 0. The rule
        ' stops 20 mm before the frame's right edge.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - CorrectorHoehe, rect.Right - 20, 120 - CorrectorHoehe)
        s = PrintGetLabel("Label80")
        ' The row captions come from six form labels, stacked 4 mm apart in the first column.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 120 - CorrectorHoehe)
        s = PrintGetLabel("Label85")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 124 - CorrectorHoehe)
        s = PrintGetLabel("Label90")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 128 - CorrectorHoehe)
        s = PrintGetLabel("Label95")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 132 - CorrectorHoehe)
        s = PrintGetLabel("Label100")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 136 - CorrectorHoehe)
        s = PrintGetLabel("Label105")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 140 - CorrectorHoehe)

        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - CorrectorHoehe, rect.Right - 20, 144 - CorrectorHoehe)

        ' Each value is measured in the same 9 pt font and drawn starting at 55 minus its width,
        ' so it ends at x 55. For example, a 12.4 mm wide text starts at 42.6.
        s = PrintGetLabel("Label115") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 55 - strWidthOfString, rect.Top + 120 - CorrectorHoehe)

        s = PrintGetLabel("Label113") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 55 - strWidthOfString, rect.Top + 124 - CorrectorHoehe)

        s = PrintGetLabel("Label111") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 55 - strWidthOfString, rect.Top + 128 - CorrectorHoehe)

        s = PrintGetLabel("Label109") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 55 - strWidthOfString, rect.Top + 132 - CorrectorHoehe)

        s = PrintGetLabel("Label77") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 55 - strWidthOfString, rect.Top + 136 - CorrectorHoehe)

        s = PrintGetLabel("Label73") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 55 - strWidthOfString, rect.Top + 140 - CorrectorHoehe)

        Dim lGG As Label
        ' PrintGetLabelSelf returns the Label itself rather than its text, so its ForeColor can
        ' decide how the sum is printed. Red on screen prints the sum in red with the PictureBox3
        ' image; any other colour prints it in black.
        lGG = PrintGetLabelSelf("LabelGG")

        If lGG.ForeColor <> Color.Red Then

            sngWidthOfString = e.Graphics.MeasureString(lGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(lGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - strWidthOfString, rect.Top + 145 - CorrectorHoehe)
            ' Label64 is right-aligned to x 51 and Label65 starts at x 51, so the two read as one
            ' line centred on that point.
            s = PrintGetLabel("Label64")
            sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 51 - strWidthOfString, rect.Top + 149 - CorrectorHoehe)
            s = PrintGetLabel("Label65")
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 51, rect.Top + 149 - CorrectorHoehe)

        Else
            sngWidthOfString = e.Graphics.MeasureString(lGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(lGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - strWidthOfString, rect.Top + 145 - CorrectorHoehe)
            Dim img As Image
            img = PrintGetPicture("PictureBox3")
            If Not img Is Nothing Then
                ' The image is placed 6 mm left of where the red sum begins (49 versus 55). For
                ' example, a 15 mm wide sum starts at 40, so the image goes at 34, with the
                ' Integer rounding the position.
                Dim tmpX As Integer = 49 - strWidthOfString
                ' This DrawImage overload uses the image's own physical size, taken from its
                ' resolution, so the icon is not scaled to the row.
                e.Graphics.DrawImage(img, tmpX, rect.Top + 145 - CorrectorHoehe)
            End If

            s = PrintGetLabel("Label64")
            sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 51 - strWidthOfString, rect.Top + 149 - CorrectorHoehe)
            s = PrintGetLabel("Label65")
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 51, rect.Top + 149 - CorrectorHoehe)
        End If

        ' The percentage text sits just right of the total column, on the sum row.
        s = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, rect.Top + 145 - CorrectorHoehe)

        ' The second-column values for rows 124–140 are drawn left-aligned in pairs at x 57 and x
        ' 85.
        s = PrintGetLabel("Label127")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, rect.Top + 124 - CorrectorHoehe)

        s = PrintGetLabel("Label132")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, rect.Top + 124 - CorrectorHoehe)

        s = PrintGetLabel("Label126")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, rect.Top + 128 - CorrectorHoehe)

        s = PrintGetLabel("Label131")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, rect.Top + 128 - CorrectorHoehe)

        s = PrintGetLabel("Label125")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, rect.Top + 132 - CorrectorHoehe)

        s = PrintGetLabel("Label130")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, rect.Top + 132 - CorrectorHoehe)

        s = PrintGetLabel("Label124")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, rect.Top + 136 - CorrectorHoehe)

        s = PrintGetLabel("Label129")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, rect.Top + 136 - CorrectorHoehe)

        s = PrintGetLabel("Label118")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 57, rect.Top + 140 - CorrectorHoehe)

        s = PrintGetLabel("Label128")
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 85, rect.Top + 140 - CorrectorHoehe)

        'VA

        s = PrintGetLabel("Label78") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 133 - strWidthOfString, rect.Top + 120 - CorrectorHoehe)

        s = PrintGetLabel("Label83") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 133 - strWidthOfString, rect.Top + 124 - CorrectorHoehe)

        s = PrintGetLabel("Label88") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 133 - strWidthOfString, rect.Top + 128 - CorrectorHoehe)

        s = PrintGetLabel("Label93") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 133 - strWidthOfString, rect.Top + 132 - CorrectorHoehe)

        s = PrintGetLabel("Label98") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 133 - strWidthOfString, rect.Top + 136 - CorrectorHoehe)

        s = PrintGetLabel("Label103") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 133 - strWidthOfString, rect.Top + 140 - CorrectorHoehe)

        s = "Total:"
        ' "Total:" captions the sum row in the first column.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 5, rect.Top + 145 - CorrectorHoehe)

        Dim lVA As Label
        lVA = PrintGetLabelSelf("LabelVA")

        ' The front-axle sum follows the same red/black rule, but Label35 gets special treatment
        ' in both branches.
        If lVA.ForeColor <> Color.Red Then
            sngWidthOfString = e.Graphics.MeasureString(lVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(lVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - strWidthOfString, rect.Top + 145 - CorrectorHoehe)

            s = PrintGetLabel("Label57")
            sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 129 - strWidthOfString, rect.Top + 149 - CorrectorHoehe)
            s = PrintGetLabel("Label35")
            ' A Label35 text of 20 or more characters is split at commas. The first piece stays on
            ' row 149 and the second goes one row lower (153) in red from x 120, with the
            ' PictureBox3 image at x 115. The text must contain a comma, otherwise mystrarr(1)
            ' raises an error and control jumps to endHere. Pieces after the second are not
            ' printed.
            If s.Length < 20 Then
                e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 129, rect.Top + 149 - CorrectorHoehe)
            Else
                Dim mystrarr() As String = s.Split(",")
                e.Graphics.DrawString(mystrarr(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 129, rect.Top + 149 - CorrectorHoehe)
                e.Graphics.DrawString(mystrarr(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 120, rect.Top + 153 - CorrectorHoehe)
                Dim img As Image
                img = PrintGetPicture("PictureBox3")
                If Not img Is Nothing Then
                    ' The y has no rect.Top, which is equivalent because rect.Top is 0. It is
                    ' still shifted by CorrectorHoehe so the icon stays on the same line as the
                    ' red piece.
                    e.Graphics.DrawImage(img, 115, (153 - CorrectorHoehe))
                End If
            End If
        Else
            sngWidthOfString = e.Graphics.MeasureString(lVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(lVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - strWidthOfString, rect.Top + 145 - CorrectorHoehe)
            Dim img As Image
            img = PrintGetPicture("PictureBox3")
            If Not img Is Nothing Then
                ' The same 6 mm gap is used here: 127 is the column edge 133 minus 6.
                Dim tmph As Integer = 127 - strWidthOfString
                e.Graphics.DrawImage(img, tmph, rect.Top + 145 - CorrectorHoehe)
            End If

            s = PrintGetLabel("Label57")
            sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 129 - strWidthOfString, rect.Top + 149 - CorrectorHoehe)
            s = PrintGetLabel("Label35")
            If s.Length < 20 Then
                e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 129, rect.Top + 149 - CorrectorHoehe)
            Else
                ' In the red branch a short Label35 prints entirely in red, while a split one
                ' keeps its first piece black and only the second piece red.
                Dim mystrarr() As String = s.Split(",")
                e.Graphics.DrawString(mystrarr(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 129, rect.Top + 149 - CorrectorHoehe)
                e.Graphics.DrawString(mystrarr(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 120, rect.Top + 153 - CorrectorHoehe)
                Dim img2 As Image
                img2 = PrintGetPicture("PictureBox3")
                If Not img2 Is Nothing Then
                    e.Graphics.DrawImage(img2, 115, (153 - CorrectorHoehe))
                End If
            End If

        End If

        ' The front-axle percentage is printed right of its column edge at x 135.
        s = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 135, rect.Top + 145 - CorrectorHoehe)

        '1. Hinterachse   

        s = PrintGetLabel("Label74") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        ' The rear-axle values use the same right-alignment, against x 216.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 216 - strWidthOfString, rect.Top + 120 - CorrectorHoehe)

        s = PrintGetLabel("Label81") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 216 - strWidthOfString, rect.Top + 124 - CorrectorHoehe)

        s = PrintGetLabel("Label86") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 216 - strWidthOfString, rect.Top + 128 - CorrectorHoehe)

        s = PrintGetLabel("Label91") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 216 - strWidthOfString, rect.Top + 132 - CorrectorHoehe)

        s = PrintGetLabel("Label96") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 216 - strWidthOfString, rect.Top + 136 - CorrectorHoehe)

        s = PrintGetLabel("Label101") & " kg"
        sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
        strWidthOfString = sngWidthOfString
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 216 - strWidthOfString, rect.Top + 140 - CorrectorHoehe)

        Dim lHA As Label
        lHA = PrintGetLabelSelf("LabelHA")

        ' Label58 is right-aligned to x 212 and Label53 starts there, mirroring the
        ' Label64/Label65 pair of the total column.
        If lHA.ForeColor <> Color.Red Then
            sngWidthOfString = e.Graphics.MeasureString(lHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(lHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - strWidthOfString, rect.Top + 145 - CorrectorHoehe)
            s = PrintGetLabel("Label58")
            sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 212 - strWidthOfString, rect.Top + 149 - CorrectorHoehe)
            s = PrintGetLabel("Label53")
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 212, rect.Top + 149 - CorrectorHoehe)
        Else
            sngWidthOfString = e.Graphics.MeasureString(lHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(lHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - strWidthOfString, rect.Top + 145 - CorrectorHoehe)
            Dim img As Image
            img = PrintGetPicture("PictureBox3")
            If Not img Is Nothing Then
                ' 210 is the column edge 216 minus the same 6 mm icon gap.
                Dim tmpw As Integer = 210 - strWidthOfString
                e.Graphics.DrawImage(img, tmpw, rect.Top + 145 - CorrectorHoehe)
            End If

            s = PrintGetLabel("Label58")
            sngWidthOfString = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width
            strWidthOfString = sngWidthOfString
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 212 - strWidthOfString, rect.Top + 149 - CorrectorHoehe)
            s = PrintGetLabel("Label53")
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), 212, rect.Top + 149 - CorrectorHoehe)
        End If

        ' The rear-axle percentage is printed at x 218, just past the column edge.
        s = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), 218, rect.Top + 145 - CorrectorHoehe)

        Dim stringFormatCenter As New StringFormat
        ' With Center alignment, the x given to DrawString is the text's horizontal midpoint
        ' instead of its left edge.
        stringFormatCenter.Alignment = StringAlignment.Center

        s = "VA"
        ' The axle names are centred at x 122.9, 182.1 and 202.9 mm on the same line, inside the
        ' 100–245 mm span of the PictureBox2 image.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 122.9, rect.Top + 91.7, stringFormatCenter)
        s = "HA1"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 182.1, rect.Top + 91.7, stringFormatCenter)
        s = "HA2"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 202.9, rect.Top + 91.7, stringFormatCenter)

        ' The dimension values are placed over the drawing. Z, length, X1, the wheelbases and
        ' Label33 are centred on their x, while A, Label61 and X2 start at their x.
        s = PrintGetLabel("LabelZeichnungZ")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 127, rect.Top + 30, stringFormatCenter)
        s = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 183, rect.Top + 30, stringFormatCenter)
        s = PrintGetLabel("LabelZeichnungA")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 134, rect.Top + 44.2)
        s = PrintGetLabel("Label33")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 184, rect.Top + 55.5, stringFormatCenter)
        s = PrintGetLabel("Label61")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Color.Black), 132.5, rect.Top + 73.5)

        s = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 153, rect.Top + 65.5, stringFormatCenter)
        s = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 185.7, rect.Top + 65.5)
        s = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 155, rect.Top + 95.5, stringFormatCenter)
        s = PrintGetLabel("LabelZeichnungWB2")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 192.5, rect.Top + 95.5, stringFormatCenter)
        s = PrintGetLabel("LabelZeichnungWBT")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 159, rect.Top + 99.5, stringFormatCenter)

        Dim lZeichenUberhang As Label
        lZeichenUberhang = PrintGetLabelSelf("LabelZeichnungUeberhang")

        ' A red overhang value is printed in red with the PictureBox3 image 6 mm above it, at
        ' (219, 90). That image's left edge is at 219, while the text is centred there.
        If lZeichenUberhang.ForeColor <> Color.Red Then
            e.Graphics.DrawString(lZeichenUberhang.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 219, rect.Top + 96, stringFormatCenter)
        Else
            e.Graphics.DrawString(lZeichenUberhang.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 219, rect.Top + 96, stringFormatCenter)
            Dim img As Image
            img = PrintGetPicture("PictureBox3")
            If Not img Is Nothing Then
                e.Graphics.DrawImage(img, 219, rect.Top + 90)
            End If
        End If
        s = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        ' The overhang percentage is centred on the same x, 3.5 mm below the overhang value.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), 219, rect.Top + 99.5, stringFormatCenter)

        ' This keeps the normal path from falling through into the error handler below it.
        Exit Sub
endHere:
        ' Setting Cancel stops the print job, and the message box shows the text of the error that
        ' was raised.
        e.Cancel = True
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
End Class
