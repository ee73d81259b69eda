' Prints one page of the axle-load calculation for the vehicle currently shown on the form. Every
' value is read from form controls through PrintGetLabel, PrintGetTextBox, PrintGetLabelSelf and
' PrintGetPicture, and drawn at fixed millimetre coordinates. The page is built in this order:
' frame and footer band, the PictureBox2 drawing, the company name and logo from the settings
' file, header texts, the symbol legend, the weights table (total, front axle and rear-axle
' columns), and finally the dimension values over the drawing. The shared fields offSetX, offSetY,
' BlattBreite and BlattHoehe set the page geometry, and iCurrPage counts the page events. When a
' result label is red on screen, it is also printed in red with the PictureBox3 image beside it.
Imports System.Math
Imports System.IO



Imports System.Drawing.Printing

Imports System.Exception
Imports System.Data.OleDb

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once for each page the print framework requests; e.Graphics is only valid during this
    ''' call. HasMorePages is never set and keeps its default of False, so a print run ends after
    ''' this single page.
    ''' </summary>
    Private Sub PrintDocument3AKuehlSELLAVIO_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3AKuehlSELLAVIO.PrintPage

        ' Any runtime error below jumps to Fehler, which cancels the job. Examples are an
        ' unreadable logo file passed to New Bitmap, or an index error when splitting Label35.
        On Error GoTo Fehler

        ' iCurrPage is a class field that keeps counting across page events; it is not reset here.
        iCurrPage = iCurrPage + 1

        ' Rectangle1 is the clip area and Rectangle is the drawn frame. Neither gets an X or Y, so
        ' both sit at 0,0: Top is 0, Right equals Width and Bottom equals Height. That is why
        ' "Rectangle.Top + n" and plain "n" give the same position further down.
        Dim Rectangle1 As New Rectangle
        Dim Rectangle As New Rectangle
        Dim PageMarginBounds As Rectangle = e.MarginBounds

        Dim i As Integer

        Dim strInput As String = ""

        Dim strGesamt As String
        Dim strVA As String
        Dim strHA1 As String
        Dim strHA2 As String

        Dim strLabel As String

        Dim sf As StringFormat

        Dim dbOffsetX, dbOffsetY, BWidth, BHeight As Double
        Dim PictureBox As Image = Nothing

        ' The origin is shifted 2 mm right of offSetX and 10 mm below offSetY. These values only
        ' become millimetres once PageUnit is set below.
        dbOffsetX = offSetX + 2
        dbOffsetY = offSetY + 10

        ' Together with the translation, the frame always ends at BlattBreite - 3 and BlattHoehe -
        ' 5, whatever the offsets are. For example, offSetX 10 gives origin 12 and width
        ' BlattBreite - 15, so 12 + BlattBreite - 15 = BlattBreite - 3.
        BWidth = BlattBreite - offSetX - 5
        BHeight = BlattHoehe - offSetY - 15

        ' The clip is 2 mm larger than the sheet, so the footer texts drawn just below the frame
        ' bottom (Bottom + 1) still lie inside it.
        Rectangle1.Width = BlattBreite + 2
        Rectangle1.Height = BlattHoehe + 2

        ' BWidth and BHeight are Doubles but the Rectangle fields are Integers, so the frame size
        ' is rounded to whole millimetres.
        Rectangle.Width = BWidth
        Rectangle.Height = BHeight

        ' PageUnit must be set before the clip and the transform, so that every following number
        ' is interpreted in millimetres.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip is set before TranslateTransform, so it stays anchored at the page origin
        ' instead of moving with the frame.
        e.Graphics.SetClip(Rectangle1)

        e.Graphics.TranslateTransform(dbOffsetX, dbOffsetY)

        ' Draw the rectangle.
        e.Graphics.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Black, 0.3F), Rectangle)
        ' The footer band starts 13 mm above the frame bottom; the company name is drawn inside it
        ' at Bottom - 10.
        e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.3F), 0, Rectangle.Bottom - 13, Rectangle.Width, Rectangle.Bottom - 13)

        ' iOffset lifts the whole weights table so that its lowest row, at 153, stays above Bottom
        ' - 19. Because Top is 0, the test is 153 > BHeight - 19. For example, BHeight 166 gives
        ' iOffset 172 - 166 = 6; BHeight 150 would give 22, which is capped at 10.
        Dim iOffset As Integer = 0

        If Rectangle.Top + 153 > Rectangle.Bottom - 19 Then
            iOffset = Rectangle.Top + 153 - (Rectangle.Bottom - 19)
            If iOffset > 10 Then
                iOffset = 10
            End If
        End If

        ' The PictureBox2 image covers x 100 to 245 and y 30 to 104. The VA/HA markers and the
        ' LabelZeichnung values near the end are positioned inside this area, so moving or
        ' resizing the image means moving them too.
        PictureBox = PrintGetPicture("PictureBox2")

        Dim BildWidth As Integer
        Dim BildHeight As Integer
        Dim iWidth As Integer
        Dim iHeight As Integer

        If Not PictureBox Is Nothing Then
            iWidth = 145
            iHeight = 74
            e.Graphics.DrawImage(PictureBox, 100, 30, iWidth, iHeight)
        End If

        Dim einstellungen As New cls_PropertyBag(Of String, String)

        Dim textTeile() As String

        ' settings.dat is looked up next to the executable, in the application base directory, not
        ' in the current working directory.
        Dim strWorkingPath As String = System.AppDomain.CurrentDomain.BaseDirectory
        strWorkingPath = strWorkingPath & "settings.dat"

        ' If the file is absent, ErzeugeStandardEinstellungsFile is called with the same path
        ' before ReadContentsFromFile reads it.
        If Not File.Exists(strWorkingPath) Then
            Dim CEinst As New EinstellungenDialog
            CEinst.ErzeugeStandardEinstellungsFile(strWorkingPath)
        End If

        einstellungen.ReadContentsFromFile(strWorkingPath)
        ' The FirmenName entry of the Text section is printed in 16 pt bold, 5 mm in from the left
        ' inside the footer band.
        strInput = einstellungen.GetValue("Text", New String() {"FirmenName"})

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), _
                             New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Bottom - 10)

        strInput = ""

        ' FirmenLogo holds a file path. An empty value or a path that does not exist simply leaves
        ' the logo out.
        strInput = einstellungen.GetValue("Text", New String() {"FirmenLogo"})
        If Not strInput = String.Empty Then
            If File.Exists(strInput) Then
                ' New Bitmap throws on a file that is not a readable image, and that error sends
                ' control to Fehler.
                PictureBox = New Bitmap(strInput)
                If Not PictureBox Is Nothing Then
                    ' This converts pixels to millimetres: 254 / dpi * pixels / 10 equals pixels /
                    ' dpi * 25.4. For example, 600 px at 300 dpi gives 50.8, which the Integer
                    ' stores as 51.
                    BildWidth = 254 / PictureBox.HorizontalResolution * PictureBox.Width / 10
                    BildHeight = 254 / PictureBox.VerticalResolution * PictureBox.Height / 10
                    iWidth = BildWidth
                    iHeight = BildHeight
                    ' The logo must fit a 50 x 30 mm box anchored at the frame's top-right corner,
                    ' 2 mm inside. A logo that already fits is drawn at its own size. A wider one
                    ' is scaled to 50 mm wide, and afterwards to 30 mm high if still too tall. A
                    ' logo within the width but taller than 30 mm is scaled to 30 mm high.
                    If BildWidth <= 50 And BildHeight <= 30 Then
                        e.Graphics.DrawImage(PictureBox, Rectangle.Right - BildWidth - 2, Rectangle.Top + 2, BildWidth, BildHeight)
                    ElseIf BildWidth > 50 Then
                        ' The division is floating-point, so iWidth becomes 50 and iHeight becomes
                        ' BildHeight * 50 / BildWidth. For example, a 100 x 40 logo becomes 50 x
                        ' 20.
                        iWidth = BildWidth / (BildWidth / 50)
                        iHeight = BildHeight / (BildWidth / 50)
                        BildWidth = iWidth
                        BildHeight = iHeight
                        ' For example, a 100 x 80 logo first becomes 50 x 40. Its height is then
                        ' over 30, so the width becomes 50 / (40 / 30) = 37.5, which the Integer
                        ' rounds to even (38), and the height becomes 30.
                        If iHeight > 30 Then
                            BildWidth = iWidth / (iHeight / 30)
                            BildHeight = iHeight / (iHeight / 30)
                            iWidth = BildWidth
                            iHeight = BildHeight
                        End If
                        e.Graphics.DrawImage(PictureBox, Rectangle.Right - BildWidth - 2, Rectangle.Top + 2, BildWidth, BildHeight)
                    ElseIf BildHeight > 30 Then
                        ' The width here is at most 50, and both sides are scaled by 30 / height.
                        ' For example, 40 x 60 becomes 20 x 30.
                        iWidth = BildWidth / (BildHeight / 30)
                        iHeight = BildHeight / (BildHeight / 30)
                        BildWidth = iWidth
                        BildHeight = iHeight
                        If iWidth > 50 Then
                            BildWidth = iWidth / (iHeight / 50)
                            BildHeight = iHeight / (iHeight / 50)
                            iWidth = BildWidth
                            iHeight = BildHeight
                        End If
                        e.Graphics.DrawImage(PictureBox, Rectangle.Right - BildWidth - 2, Rectangle.Top + 2, BildWidth, BildHeight)
                    End If
                    ' Only the bitmap loaded from the logo file is disposed here. The PictureBox
                    ' variable is then reused for later PrintGetPicture results.
                    PictureBox.Dispose()
                End If
            End If
        End If

        ' The current date and time is converted with the current culture's format and followed by
        ' the selected tab's name. It is printed in 7 pt just below the frame, at Bottom + 1.
        strInput = Date.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 7), _
                                        New SolidBrush(System.Drawing.Color.Black), 0, Rectangle.Bottom + 1)

        ' The program name is right-aligned so that it ends 1 mm past the frame's right edge
        ' (Right equals Width here). Its x position is Width + 1 minus the measured text width.
        strInput = "AXLE-LOAD 2.0"
        Dim newSizeF As SizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 7))
        Dim SizeFWidth As String = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 7), _
                                        New SolidBrush(System.Drawing.Color.Black), Rectangle.Width + 1 - SizeFWidth, Rectangle.Bottom + 1)

        ' The title line joins fixed text with the contents of Label43 and Label1. It is followed
        ' by the customer and vehicle text boxes at 5 mm and 6 mm steps below.
        strInput = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 5)
        strInput = PrintGetTextBox("TextKunde")

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 10), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 10)


        strInput = PrintGetTextBox("TextFzg")

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 10), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 16)

        ' Empty permitted-load fields are printed as "____", so the line keeps a blank space for
        ' each value instead of collapsing.
        strVA = PrintGetTextBox("TextZulVA")
        strHA1 = PrintGetTextBox("TextZulHA")
        strHA2 = PrintGetTextBox("TextZulHA2")
        strGesamt = PrintGetTextBox("TextZulGG")
        If strVA = String.Empty Then
            strVA = "____"
        End If
        If strHA1 = String.Empty Then
            strHA1 = "____"
        End If
        If strHA2 = String.Empty Then
            strHA2 = "____"
        End If
        If strGesamt = String.Empty Then
            strGesamt = "____"
        End If

        ' All four permitted loads share one 8 pt line at y 20, separated by " | ".
        strInput = "Zul. Achslast VA: " & strVA & " kg" & " | " & _
                   "Zul. Achslast 1. HA: " & strHA1 & " kg" & " | " & _
                   "Zul. Achslast 2. HA: " & strHA2 & " kg" & " | " & _
                   "Zul. GG: " & strGesamt & " kg"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 20)

        strInput = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 10), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 25)

        strInput = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 10), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 30)

        strInput = "Kühlgerät: " & PrintGetTextBox("TextKuehlGeraet")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 10), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 35)

        ' The legend explains the symbols used on the drawing. It runs from y 76 to 103 in 3 mm
        ' steps, with a tab between each symbol and its text.
        strInput = "Z =" & vbTab & "Mitte VA bis " & "Aufbaubeginn"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 76)

        strInput = "AL =" & vbTab & "Aufbaulänge" & " außen"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 79)

        strInput = "Y =" & vbTab & "Breite der" & " Ladebordwand"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 82)

        strInput = "WB1 =" & vbTab & "Radstand von 1. - 2." & " Achse"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 85)

        strInput = "WB2 =" & vbTab & "Radstand von 2. - 3." & " Achse"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 88)

        strInput = "WBT =" & vbTab & "Theoretischer" & " Radstand"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 91)

        strInput = "X1 =" & vbTab & "Schwerpunktsabstand" & " von Mitte VA"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 94)

        strInput = "X2 =" & vbTab & "Schwerpunktsabstand vom " & "theoretischen Radstand"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 97)

        strInput = "A1 =" & vbTab & "Schwerpunkt des" & " Kühlgerätes"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 100)

        strInput = "A2 =" & vbTab & "Schwerpunkt der" & " Ladebordwand"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 103)


        ' The weights table headings sit at x 5, 41, 123 and 195. This row and every table row
        ' below are moved up by iOffset.
        strInput = "Gewichte"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 116 - iOffset)

        strInput = "Gesamt"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                        New SolidBrush(System.Drawing.Color.Black), 41, Rectangle.Top + 116 - iOffset)

        strInput = "VA"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                        New SolidBrush(System.Drawing.Color.Black), 123, Rectangle.Top + 116 - iOffset)

        strInput = "Hinterachsen gesamt"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                        New SolidBrush(System.Drawing.Color.Black), 195, Rectangle.Top + 116 - iOffset)

        ' The upper rule lies at 120 - iOffset, level with the first data row. It runs from x 5 to
        ' 20 mm short of the frame's right edge; with Top 0, this is the same as Top + 120.
        e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2F), 5, 120 - iOffset, Rectangle.Right - 20, 120 - iOffset)

        ' The row captions occupy rows 120 to 140 in 4 mm steps. Each caption lines up with the
        ' value drawn later at the same y in every column.
        strLabel = PrintGetLabel("Label80")
        e.Graphics.DrawString(strLabel, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 120 - iOffset)

        strLabel = PrintGetLabel("Label85")
        e.Graphics.DrawString(strLabel, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 124 - iOffset)

        strLabel = PrintGetLabel("Label90")
        e.Graphics.DrawString(strLabel, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 128 - iOffset)

        strLabel = PrintGetLabel("Label95")
        e.Graphics.DrawString(strLabel, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 132 - iOffset)

        strLabel = PrintGetLabel("Label100")
        e.Graphics.DrawString(strLabel, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 136 - iOffset)

        strLabel = PrintGetLabel("Label105")
        e.Graphics.DrawString(strLabel, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 140 - iOffset)

        ' The lower rule at 144 - iOffset separates the six data rows from the totals row at 145.
        e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2F), 5, 144 - iOffset, Rectangle.Right - 20, 144 - iOffset)

        ' The total column is right-aligned on x 55 by subtracting the measured text width. For
        ' example, a value 15 mm wide starts at x 40.
        strInput = PrintGetLabel("Label115") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 55 - SizeFWidth, Rectangle.Top + 120 - iOffset)

        strInput = PrintGetLabel("Label113") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 55 - SizeFWidth, Rectangle.Top + 124 - iOffset)

        strInput = PrintGetLabel("Label111") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 55 - SizeFWidth, Rectangle.Top + 128 - iOffset)

        strInput = PrintGetLabel("Label109") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 55 - SizeFWidth, Rectangle.Top + 132 - iOffset)

        strInput = PrintGetLabel("Label77") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 55 - SizeFWidth, Rectangle.Top + 136 - iOffset)

        strInput = PrintGetLabel("Label73") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 55 - SizeFWidth, Rectangle.Top + 140 - iOffset)

        ' The on-screen ForeColor of LabelGG decides how the total weight is printed. Red means
        ' the value and its note are printed in red, with the PictureBox3 image next to it. Any
        ' other color prints them in black.
        Dim lblGGColor As Label
        lblGGColor = PrintGetLabelSelf("LabelGG")
        If lblGGColor.ForeColor <> Color.Red Then

            newSizeF = e.Graphics.MeasureString(lblGGColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(lblGGColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                            New SolidBrush(System.Drawing.Color.Black), 55 - SizeFWidth, Rectangle.Top + 145 - iOffset)

            ' Label64 is right-aligned and Label65 left-aligned on the same x of 51, so the two
            ' texts meet at that point on row 149.
            strInput = PrintGetLabel("Label64")
            newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Black), 51 - SizeFWidth, Rectangle.Top + 149 - iOffset)

            strInput = PrintGetLabel("Label65")

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Black), 51, Rectangle.Top + 149 - iOffset)
        Else
            newSizeF = e.Graphics.MeasureString(lblGGColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(lblGGColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                            New SolidBrush(System.Drawing.Color.Red), 55 - SizeFWidth, Rectangle.Top + 145 - iOffset)

            PictureBox = PrintGetPicture("PictureBox3")
            If Not PictureBox Is Nothing Then
                ' SizeFWidth still holds the width of the bold total, whose text starts at 55 -
                ' width. The image therefore starts 6 mm further left, at 49 - width: a 20 mm
                ' total starts at 35 and the image at 29.
                i = 49 - SizeFWidth
                e.Graphics.DrawImage(PictureBox, i, Rectangle.Top + 145 - iOffset)
            End If

            strInput = PrintGetLabel("Label64")
            newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Red), 51 - SizeFWidth, Rectangle.Top + 149 - iOffset)

            strInput = PrintGetLabel("Label65")

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Red), 51, Rectangle.Top + 149 - iOffset)

        End If

        ' The percentage text starts at x 57, 2 mm right of the column's right edge, on the totals
        ' row.
        strInput = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 57, Rectangle.Top + 145 - iOffset)

        ' This block is a two-column group left-aligned at x 57 and x 85, covering rows 124 to
        ' 140; row 120 has no entry here.
        strInput = PrintGetLabel("Label127")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 57, Rectangle.Top + 124 - iOffset)
        strInput = PrintGetLabel("Label132")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 85, Rectangle.Top + 124 - iOffset)

        strInput = PrintGetLabel("Label126")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 57, Rectangle.Top + 128 - iOffset)
        strInput = PrintGetLabel("Label131")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 85, Rectangle.Top + 128 - iOffset)

        strInput = PrintGetLabel("Label125")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 57, Rectangle.Top + 132 - iOffset)

        strInput = PrintGetLabel("Label130")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 85, Rectangle.Top + 132 - iOffset)

        strInput = PrintGetLabel("Label124")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 57, Rectangle.Top + 136 - iOffset)

        strInput = PrintGetLabel("Label129")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 85, Rectangle.Top + 136 - iOffset)

        strInput = PrintGetLabel("Label118")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 57, Rectangle.Top + 140 - iOffset)

        strInput = PrintGetLabel("Label128")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 85, Rectangle.Top + 140 - iOffset)


        ' The VA column follows the same pattern as the total column, right-aligned on x 133 with
        ' the same row positions.
        strInput = PrintGetLabel("Label78") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 133 - SizeFWidth, Rectangle.Top + 120 - iOffset)

        strInput = PrintGetLabel("Label83") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 133 - SizeFWidth, Rectangle.Top + 124 - iOffset)

        strInput = PrintGetLabel("Label88") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 133 - SizeFWidth, Rectangle.Top + 128 - iOffset)

        strInput = PrintGetLabel("Label93") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 133 - SizeFWidth, Rectangle.Top + 132 - iOffset)

        strInput = PrintGetLabel("Label98") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 133 - SizeFWidth, Rectangle.Top + 136 - iOffset)

        strInput = PrintGetLabel("Label103") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 133 - SizeFWidth, Rectangle.Top + 140 - iOffset)

        ' "Total:" labels the bold totals row at 145; the three column totals are drawn on the
        ' same y.
        strInput = "Total:"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 5, Rectangle.Top + 145 - iOffset)
        ' LabelVA's on-screen ForeColor selects black or red for the VA total, the same way as for
        ' LabelGG. The note below it pairs Label57 and Label35 around x 129.
        Dim lblVAColor As Label
        lblVAColor = PrintGetLabelSelf("LabelVA")
        If lblVAColor.ForeColor <> Color.Red Then

            newSizeF = e.Graphics.MeasureString(lblVAColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(lblVAColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                            New SolidBrush(System.Drawing.Color.Black), 133 - SizeFWidth, Rectangle.Top + 145 - iOffset)
            strInput = PrintGetLabel("Label57")
            newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Black), 129 - SizeFWidth, Rectangle.Top + 149 - iOffset)

            ' A Label35 text shorter than 20 characters is drawn whole. A longer text is split at
            ' commas: the first piece goes on row 149 and the second, in red, one row lower at x
            ' 120, with PictureBox3 at x 115.
            strInput = PrintGetLabel("Label35")

            If (strInput).Length < 20 Then
                e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Black), 129, Rectangle.Top + 149 - iOffset)
            Else

                ' Only pieces 0 and 1 are drawn. A text of 20 or more characters with no comma
                ' gives a single piece, so textTeile(1) raises an error that jumps to Fehler.
                textTeile = (strInput).Split(CChar(","))
                e.Graphics.DrawString(textTeile(0), New Font("Microsoft Sans Serif", 9), _
                                 New SolidBrush(System.Drawing.Color.Black), 129, Rectangle.Top + 149 - iOffset)

                e.Graphics.DrawString(textTeile(1), New Font("Microsoft Sans Serif", 9), _
                                                New SolidBrush(System.Drawing.Color.Red), 120, Rectangle.Top + 153 - iOffset)

                ' The image's y is 153 - iOffset without Rectangle.Top, which is the same position
                ' as the text row because Top is 0.
                PictureBox = PrintGetPicture("PictureBox3")
                If Not PictureBox Is Nothing Then
                    e.Graphics.DrawImage(PictureBox, 115, 153 - iOffset)
                End If
            End If

        Else

            newSizeF = e.Graphics.MeasureString(lblVAColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(lblVAColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                            New SolidBrush(System.Drawing.Color.Red), 133 - SizeFWidth, Rectangle.Top + 145 - iOffset)

            ' The warning image starts 6 mm left of the red VA total: the text starts at 133 -
            ' width and the image at 127 - width.
            PictureBox = PrintGetPicture("PictureBox3")
            If Not PictureBox Is Nothing Then
                i = 127 - SizeFWidth
                e.Graphics.DrawImage(PictureBox, i, Rectangle.Top + 145 - iOffset)
            End If
            strInput = PrintGetLabel("Label57")
            newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Red), 129 - SizeFWidth, Rectangle.Top + 149 - iOffset)

            strInput = PrintGetLabel("Label35")

            If (strInput).Length < 20 Then
                e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Red), 129, Rectangle.Top + 149 - iOffset)
            Else

                textTeile = (strInput).Split(CChar(","))
                e.Graphics.DrawString(textTeile(0), New Font("Microsoft Sans Serif", 9), _
                                 New SolidBrush(System.Drawing.Color.Black), 129, Rectangle.Top + 149 - iOffset)

                e.Graphics.DrawString(textTeile(1), New Font("Microsoft Sans Serif", 9), _
                                                New SolidBrush(System.Drawing.Color.Red), 120, Rectangle.Top + 153 - iOffset)

                PictureBox = PrintGetPicture("PictureBox3")
                If Not PictureBox Is Nothing Then
                    e.Graphics.DrawImage(PictureBox, 115, 153 - iOffset)
                End If
            End If
        End If

        ' The VA percentage starts at x 135, 2 mm right of the VA column edge at 133.
        strInput = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 135, Rectangle.Top + 145 - iOffset)

        ' The rear-axle column is right-aligned on x 216, with the same six rows as the other two
        ' columns.
        strInput = PrintGetLabel("Label74") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 216 - SizeFWidth, Rectangle.Top + 120 - iOffset)
        strInput = PrintGetLabel("Label81") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 216 - SizeFWidth, Rectangle.Top + 124 - iOffset)

        strInput = PrintGetLabel("Label86") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 216 - SizeFWidth, Rectangle.Top + 128 - iOffset)

        strInput = PrintGetLabel("Label91") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 216 - SizeFWidth, Rectangle.Top + 132 - iOffset)

        strInput = PrintGetLabel("Label96") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 216 - SizeFWidth, Rectangle.Top + 136 - iOffset)

        strInput = PrintGetLabel("Label101") & " kg"
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 216 - SizeFWidth, Rectangle.Top + 140 - iOffset)

        ' LabelHA's on-screen ForeColor selects black or red for the rear-axle total. Label58 and
        ' Label53 meet at x 212 on the row below.
        Dim lblHAColor As Label
        lblHAColor = PrintGetLabelSelf("LabelHA")
        If lblHAColor.ForeColor <> Color.Red Then
            newSizeF = e.Graphics.MeasureString(lblHAColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(lblHAColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                            New SolidBrush(System.Drawing.Color.Black), 216 - SizeFWidth, Rectangle.Top + 145 - iOffset)

            strInput = PrintGetLabel("Label58")
            newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Black), 212 - SizeFWidth, Rectangle.Top + 149 - iOffset)

            strInput = PrintGetLabel("Label53")

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Black), 212, Rectangle.Top + 149 - iOffset)
        Else
            newSizeF = e.Graphics.MeasureString(lblHAColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(lblHAColor.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                            New SolidBrush(System.Drawing.Color.Red), 216 - SizeFWidth, Rectangle.Top + 145 - iOffset)

            ' Here iHeight holds the image's x position, 210 - width, which is again 6 mm left of
            ' where the red total starts (216 - width).
            PictureBox = PrintGetPicture("PictureBox3")
            If Not PictureBox Is Nothing Then
                iHeight = 210 - SizeFWidth
                e.Graphics.DrawImage(PictureBox, iHeight, Rectangle.Top + 145 - iOffset)
            End If
            strInput = PrintGetLabel("Label58")
            newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 9))
            SizeFWidth = newSizeF.Width

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Red), 212 - SizeFWidth, Rectangle.Top + 149 - iOffset)

            strInput = PrintGetLabel("Label53")

            e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                            New SolidBrush(System.Drawing.Color.Red), 212, Rectangle.Top + 149 - iOffset)
        End If

        ' The rear-axle percentage starts at x 218, 2 mm right of that column's edge.
        strInput = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 9), _
                                        New SolidBrush(System.Drawing.Color.Black), 218, Rectangle.Top + 145 - iOffset)

        ' With sf, the x passed to DrawString is the horizontal center of the text. Calls made
        ' without sf treat x as the left edge.
        sf = New StringFormat()
        sf.Alignment = StringAlignment.Center

        ' The axle markers VA, HA1 and HA2 are centered at x 122.9, 182.1 and 202.9 at y 91.7,
        ' over the PictureBox2 drawing.
        strInput = "VA"
        e.Graphics.DrawString(strInput, New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
                                        New SolidBrush(System.Drawing.Color.Black), 122.9, Rectangle.Top + 91.7, sf)

        strInput = "HA1"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                        New SolidBrush(System.Drawing.Color.Black), 182.1, Rectangle.Top + 91.7, sf)

        strInput = "HA2"
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                        New SolidBrush(System.Drawing.Color.Black), 202.9, Rectangle.Top + 91.7, sf)

        ' The dimension values Z, length and Y are centered at x 127, 183 and 239 along y 30, the
        ' top edge of the drawing.
        strInput = PrintGetLabel("LabelZeichnungZ")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                              New SolidBrush(System.Drawing.Color.Black), 127, Rectangle.Top + 30, sf)

        strInput = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                              New SolidBrush(System.Drawing.Color.Black), 183, Rectangle.Top + 30, sf)

        strInput = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                             New SolidBrush(System.Drawing.Color.Black), 239, Rectangle.Top + 30, sf)

        ' The A2 value is right-aligned so that it ends at x 235.6.
        strInput = PrintGetLabel("LabelZeichnungA2")
        newSizeF = e.Graphics.MeasureString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
        SizeFWidth = newSizeF.Width

        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                       New SolidBrush(System.Drawing.Color.Black), 235.6 - SizeFWidth, Rectangle.Top + 62)

        strInput = PrintGetLabel("LabelZeichnungA1")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                              New SolidBrush(System.Drawing.Color.Black), 133, Rectangle.Top + 44.5)

        strInput = PrintGetLabel("Label33")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                             New SolidBrush(System.Drawing.Color.Black), 184, Rectangle.Top + 55.5, sf)

        strInput = PrintGetLabel("Label61")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 7), _
                                               New SolidBrush(System.Drawing.Color.Black), 132.5, Rectangle.Top + 73)

        strInput = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                              New SolidBrush(System.Drawing.Color.Black), 153, Rectangle.Top + 65, sf)

        strInput = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                             New SolidBrush(System.Drawing.Color.Black), 186, Rectangle.Top + 65)

        strInput = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                              New SolidBrush(System.Drawing.Color.Black), 155, Rectangle.Top + 95.5, sf)

        strInput = PrintGetLabel("LabelZeichnungWB2")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                              New SolidBrush(System.Drawing.Color.Black), 192.5, Rectangle.Top + 95.5, sf)

        strInput = PrintGetLabel("LabelZeichnungWBT")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                              New SolidBrush(System.Drawing.Color.Black), 159, Rectangle.Top + 99.5, sf)

        ' LabelZeichnungUeberhang's on-screen color is copied. When it is red, PictureBox3 is also
        ' drawn at y 90, above the value centered at x 219 on y 96.
        Dim lblColor As Label
        lblColor = PrintGetLabelSelf("LabelZeichnungUeberhang")
        If lblColor.ForeColor <> Color.Red Then

            e.Graphics.DrawString(lblColor.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                              New SolidBrush(System.Drawing.Color.Black), 219, Rectangle.Top + 96, sf)

        Else

            e.Graphics.DrawString(lblColor.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                              New SolidBrush(System.Drawing.Color.Red), 219, Rectangle.Top + 96, sf)

            PictureBox = PrintGetPicture("PictureBox3")
            If Not PictureBox Is Nothing Then
                e.Graphics.DrawImage(PictureBox, 219, Rectangle.Top + 90)
            End If

        End If
        ' The overhang percentage is centered under the overhang value, at the same x of 219.
        strInput = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        e.Graphics.DrawString(strInput, New Font("Microsoft Sans Serif", 8), _
                                          New SolidBrush(System.Drawing.Color.Black), 219, Rectangle.Top + 99.5, sf)

        ' Exit Sub keeps a normal pass from falling into the error handler below.
        Exit Sub
Fehler:
        ' Setting e.Cancel stops the print job. The message shows Err.Description from the error
        ' that caused the jump.
        e.Cancel = True
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, _
                            "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
    End Sub
End Class
