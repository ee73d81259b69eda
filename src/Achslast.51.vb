' Prints one page of an axle-load calculation sheet in millimetre units, drawn inside a frame that
' depends on the sheet size and margin fields. The company name and an optional logo come from a
' settings file, which is created with defaults if it is missing. All other text and images are
' read from the form's own controls through the PrintGet helpers, so the page shows whatever the
' form currently displays. A label whose ForeColor is red is treated as an exceeded limit: it is
' printed in red with a warning image beside it. The weight table moves up by as much as 10 mm on
' short pages, and any runtime error cancels the page and shows a message.
Imports System
Imports System.IO
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms


Partial Public Class Achslast
    Inherits System.Windows.Forms.Form


#Region "Druckvorschau"

    ''' <summary>
    ''' PrintPage handler for PrintDocument3AFrontUnterfalt. HasMorePages is never set, so it keeps
    ''' its default of False and each print run produces exactly one page.
    ''' </summary>
    Private Sub PrintDocument3AFrontUnterfalt_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3AFrontUnterfalt.PrintPage
        'Hier wird gedruckt
        Dim rect As Rectangle
        ' rect and rectM are given only a width and height, so both stay at location (0,0). As a
        ' result rectM.Top is 0 and rectM.Bottom equals its height, which is why some lines below
        ' can use bare y values such as 120 or 153 in place of rectM.Top + 120.
        Dim rectM As Rectangle
        ' Any runtime error from here on jumps to Fehler. The remaining elements are skipped, no
        ' exception reaches the print controller, and the partly drawn page is cancelled.
        On Error GoTo Fehler
        ' iCurrPage is a form field that rises by one for each page printed. Nothing in this
        ' handler reads it.
        iCurrPage = iCurrPage + 1
        'Startposition des Drucks festlegen (entspricht linker oberer Ecke des Drucks)
        Dim rectA As Rectangle = e.MarginBounds
        Dim pInfo As cls_PropertyBag(Of String, String)
        Dim strXmlFilePath As String
        Dim strText As String = ""
        Dim ZulVA, ZulHA, ZulHA2, ZulGG, w As String

        Dim pic As Image = Nothing
        Dim sf As StringFormat
        Dim offset As Integer
        Dim PageWidth As Double
        Dim PageHeight As Double
        Dim tlX As Double
        Dim tlY As Double

        ' The drawing origin sits 2 mm right and 10 mm down from the offSetX/offSetY position.
        ' Every later coordinate is relative to this point, because of the TranslateTransform call
        ' below.
        tlX = offSetX + 2
        tlY = offSetY + 10
        ' The frame is 5 mm narrower and 15 mm shorter than what remains of the sheet after the
        ' offset. For example, BlattHoehe 210 and offSetY 10 give a PageHeight of 185.
        PageWidth = BlattBreite - offSetX - 5
        PageHeight = BlattHoehe - offSetY - 15


        ' The clip rectangle covers the whole sheet plus 2 mm, measured from the untranslated page
        ' origin.
        rect.Width = BlattBreite + 2
        rect.Height = BlattHoehe + 2
        ' Assigning a Double to Rectangle.Width or Height converts it to an Integer by rounding to
        ' the nearest value, with ties going to even. PageWidth 282.5, for example, becomes 282.
        rectM.Width = PageWidth
        rectM.Height = PageHeight

        ' From here on, every coordinate, font-independent length and pen width is in millimetres.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip is set while the transform is still the identity, so it stays fixed to the
        ' sheet after the origin is moved.
        e.Graphics.SetClip(rect)
        ' Shifts the origin to (tlX, tlY). rectM, at (0,0), is then drawn at that point on paper.
        e.Graphics.TranslateTransform(tlX, tlY)

        ' The outer frame of the sheet uses a 0.3 mm pen.
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), rectM)
        ' This line divides off a 13 mm footer strip inside the frame. The company name is drawn
        ' into that strip at Bottom - 10.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, rectM.Bottom - 13, rectM.Width, rectM.Bottom - 13)

        offset = 0

        ' The table rows reach as far down as y = 153. If that row would fall below Bottom - 19,
        ' the whole table block is moved up by the overlap, up to a maximum of 10 mm. For example,
        ' PageHeight 165 gives 153 > 146, so offset = 7; PageHeight 150 gives 23, which is capped
        ' to 10.
        If rectM.Top + 153 > rectM.Bottom - 19 Then
            offset = rectM.Top + 153 - (rectM.Bottom - 19)
            If offset > 10 Then
                offset = 10
            End If
        End If

        ' The form's main drawing is scaled to a fixed 145 x 74 mm box at (100, 30). The drawing
        ' labels further down are placed at fixed positions over this box.
        pic = PrintGetPicture("PictureBox2")

        If Not pic Is Nothing Then
            Dim w2 As Integer = 145
            Dim h2 As Integer = 74
            e.Graphics.DrawImage(pic, 100, 30, w2, h2)
        End If

        'Bestimmung der Einstellungen in XML für den Ausdruck


        pInfo = New cls_PropertyBag(Of String, String)

        ' settings.dat is looked up in the application's base directory, not in the current
        ' working directory.
        strXmlFilePath = System.AppDomain.CurrentDomain.BaseDirectory
        strXmlFilePath += "settings.dat"
        ' den Dialog laden
        If Not (System.IO.File.Exists(strXmlFilePath)) Then
            ' A missing settings file is written with default content first. This ensures the read
            ' below always has a file to load.
            Dim objDialog = New EinstellungenDialog()
            objDialog.ErzeugeStandardEinstellungsFile(strXmlFilePath)
        End If

        ' Entries are read as (section, key) pairs. Both values used here come from the "Text"
        ' section.
        pInfo.ReadContentsFromFile(strXmlFilePath)

        strText = pInfo.GetValue("Text", "FirmenName")

        ' The company name is drawn in bold 16 pt, 5 mm in from the left, within the footer strip
        ' below the separator line.
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, rectM.Bottom - 10)


        ' Firmenlogo

        strText = ""
        ' FirmenLogo contains a file path. If the value is empty or the file does not exist, the
        ' logo is skipped without any error.
        strText = pInfo.GetValue("Text", "FirmenLogo")
        If strText <> String.Empty Then
            'Load a file
            If System.IO.File.Exists(strText) Then

                ' A failed image load raises an error, which jumps to Fehler and cancels the page.
                pic = New System.Drawing.Bitmap(strText)

                'If not successful don't run the code
                If Not pic Is Nothing Then
                    ' Pixels divided by dpi, multiplied by 25.4, gives the printed size in mm at
                    ' the image's native resolution. For example, 600 px at 300 dpi comes to 50.8,
                    ' which CInt rounds to 51 mm.
                    Dim iWidth As Integer = CInt(254 / pic.HorizontalResolution * pic.Width / 10)
                    Dim iHeight As Integer = CInt(254 / pic.VerticalResolution * pic.Height / 10)
                    Dim iw As Integer = iWidth
                    Dim ih As Integer = iHeight
                    ' The logo must fit a box of 50 mm wide by 30 mm high in the top right corner,
                    ' 2 mm in from the frame. An image that already fits is drawn at its native
                    ' size.
                    If iWidth <= 50 And iHeight <= 30 Then
                        e.Graphics.DrawImage(pic, rectM.Right - iWidth - 2, rectM.Top + 2, iWidth, iHeight)
                    Else

                        ' When the logo is too wide, it is first scaled so that its width is
                        ' exactly 50 mm while keeping its proportions. For example, 100 x 40 mm
                        ' becomes 50 x 20 and fits.
                        If iWidth > 50 Then
                            iw = CInt(iWidth / (iWidth / 50))
                            ih = CInt(iHeight / (iWidth / 50))
                            iWidth = iw
                            iHeight = ih
                            ' If the height still exceeds 30 after width scaling, both sides are
                            ' scaled again to bring the height to 30. For example, 60 x 60 becomes
                            ' 50 x 50 and then 30 x 30.
                            If ih > 30 Then
                                Dim ihh As Integer
                                Dim iww As Integer
                                ihh = CInt(ih / (ih / 30))
                                iww = CInt(iw / (ih / 30))
                                iWidth = iww
                                iHeight = ihh
                            End If
                            e.Graphics.DrawImage(pic, rectM.Right - iWidth - 2, rectM.Top + 2, iWidth, iHeight)
                        Else
                            ' This branch is reached when the width is within 50 but the height is
                            ' over 30. The height is scaled to 30 mm and the width is scaled in
                            ' proportion.
                            If iHeight > 30 Then
                                iw = CInt(iWidth / (iHeight / 30))
                                ih = CInt(iHeight / (iHeight / 30))
                                iWidth = iw
                                iHeight = ih
                                If iw > 50 Then
                                    Dim ihh As Integer
                                    Dim iww As Integer
                                    ihh = CInt(ih / (ih / 50))
                                    iww = CInt(iw / (ih / 50))
                                    iWidth = iww
                                    iHeight = ihh
                                End If
                                e.Graphics.DrawImage(pic, rectM.Right - iWidth - 2, rectM.Top + 2, iWidth, iHeight)
                            End If
                        End If
                    End If
                End If
                ' The bitmap loaded from the file is released here, because pic is reused further
                ' down for images taken from the form.
                pic.Dispose()
                pic = Nothing
            End If
        End If

        ' The footer line, just below the frame, shows the print time followed by a name derived
        ' from the selected tab's Name property.
        strText = DateTime.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, rectM.Bottom + 1)
        strText = "AXLE-LOAD 2.0"
        ' Measures the text so that it can be right-aligned with the frame's right edge. Its x
        ' position is the frame width plus 1, minus the measured width.
        Dim len As SizeF = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 7))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), rectM.Width + 1 - w, rectM.Bottom + 1)


        ' The title line joins the fixed caption with the form's Label43 and Label1 texts.
        strText = "Achslastberechnung" & "  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, rectM.Top + 5)
        strText = PrintGetTextBox("TextKunde")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, rectM.Top + 10)

        strText = PrintGetTextBox("TextFzg")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, rectM.Top + 16)

        'zugelassene Achslasten
        ZulVA = PrintGetTextBox("TextZulVA")
        ZulHA = PrintGetTextBox("TextZulHA")
        ZulHA2 = PrintGetTextBox("TextZulHA2")
        ZulGG = PrintGetTextBox("TextZulGG")

        ' Any empty permitted load is printed as a blank line for manual entry, so that the " kg"
        ' suffix never follows an empty value.
        If ZulVA = String.Empty Then ZulVA = "____"
        If ZulHA = String.Empty Then ZulHA = "____"
        If ZulHA2 = String.Empty Then ZulHA2 = "____"
        If ZulGG = String.Empty Then ZulGG = "____"

        ' All four permitted loads are placed on one 8 pt line, separated by vertical bars.
        strText = "Zul. Achslast VA: " & ZulVA & " kg | " & _
                "Zul. Achslast 1. HA: " & ZulHA & " kg | " & _
                "Zul. Achslast 2. HA: " & ZulHA2 & " kg | " & _
                "Zul. GG: " & ZulGG & " kg"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 20)

        strText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, rectM.Top + 25)

        strText = "Kran: " & PrintGetTextBox("TextKran")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, rectM.Top + 30)

        strText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, rectM.Top + 35)


        'zusätzliche Bemassung
        strText = "Z =" & vbTab & "Mitte VA bis Kranbeginn"

        ' This legend of dimension abbreviations is drawn at 3 mm steps from y 73 to 100. Unlike
        ' the table, it is never moved by offset.
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 73)

        strText = "Y =" & vbTab & "Breite des Krans"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 76)

        strText = "AL =" & vbTab & "Aufbaulänge außen"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 79)

        strText = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 82)

        strText = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 85)

        strText = "WBT =" & vbTab & "Theoretischer Radstand"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 88)

        strText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 91)

        strText = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 94)

        strText = "A1 =" & vbTab & "Schwerpunkt des Krans"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 97)

        strText = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectM.Top + 100)

        strText = "Gewichte"

        ' The table header uses four column start positions: 5, 41, 123 and 195 mm. Every table
        ' row subtracts offset so that the whole block moves up together.
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, rectM.Top + 116 - offset)
        strText = "Gesamt"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, rectM.Top + 116 - offset)
        strText = "VA"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, rectM.Top + 116 - offset)
        strText = "Hinterachsen gesamt"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 195, rectM.Top + 116 - offset)
        ' The y value has no rectM.Top term. That gives the same position as the other rows only
        ' because rectM.Top is 0.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - offset, rectM.Right - 20, 120 - offset)

        ' Six row captions run at 4 mm steps from y 120 to 140. The following three blocks fill
        ' the same rows for the total, front axle and rear axle columns.
        strText = PrintGetLabel("Label80")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectM.Top + 120 - offset)
        strText = PrintGetLabel("Label85")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectM.Top + 124 - offset)
        strText = PrintGetLabel("Label90")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectM.Top + 128 - offset)
        strText = PrintGetLabel("Label95")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectM.Top + 132 - offset)
        strText = PrintGetLabel("Label100")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectM.Top + 136 - offset)
        strText = PrintGetLabel("Label105")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectM.Top + 140 - offset)

        ' The rule under the six rows sits at y 144. The sum row is drawn at 145, and a second row
        ' of values at 149.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - offset, rectM.Right - 20, 144 - offset)

        ' The total-weight column is right-aligned at x 55: each value is placed at 55 minus its
        ' measured width. This pattern is repeated with right edges at 133 and 216 for the axle
        ' columns.
        strText = PrintGetLabel("Label115") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - w, rectM.Top + 120 - offset)


        strText = PrintGetLabel("Label113") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - w, rectM.Top + 124 - offset)


        strText = PrintGetLabel("Label111") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - w, rectM.Top + 128 - offset)


        strText = PrintGetLabel("Label109") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - w, rectM.Top + 132 - offset)


        strText = PrintGetLabel("Label77") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - w, rectM.Top + 136 - offset)


        strText = PrintGetLabel("Label73") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - w, rectM.Top + 140 - offset)

        Dim ueberGGText As System.Windows.Forms.Label

        ' The label's ForeColor is the only signal used for an exceeded limit. The value is
        ' therefore printed red only if the form has already coloured that label red.
        ueberGGText = PrintGetLabelSelf("LabelGG")

        ' When the limit is not exceeded, the gross-weight sum is printed in black bold and
        ' right-aligned at 55. Label64 is then right-aligned at 51, and Label65 starts at 51, so
        ' the two parts meet at that position.
        If ueberGGText.ForeColor <> Color.Red Then

            len = e.Graphics.MeasureString(ueberGGText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            w = len.Width

            e.Graphics.DrawString(ueberGGText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - w, rectM.Top + 145 - offset)

            strText = PrintGetLabel("Label64")
            len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            w = len.Width
            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - w, rectM.Top + 149 - offset)
            strText = PrintGetLabel("Label65")

            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, rectM.Top + 149 - offset)

        Else

            len = e.Graphics.MeasureString(ueberGGText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            w = len.Width

            e.Graphics.DrawString(ueberGGText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - w, rectM.Top + 145 - offset)

            pic = PrintGetPicture("PictureBox3")

            If Not pic Is Nothing Then

                Dim picX As Integer
                ' The warning image is placed 6 mm to the left of where the red value starts: 49 -
                ' w, compared with the text's 55 - w.
                picX = CInt(49 - w)
                e.Graphics.DrawImage(pic, picX, rectM.Top + 145 - offset)

            End If

            strText = PrintGetLabel("Label64")
            len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            w = len.Width
            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - w, rectM.Top + 149 - offset)
            strText = PrintGetLabel("Label65")

            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, rectM.Top + 149 - offset)

        End If

        ' The percentage text is drawn left-aligned, starting 2 mm to the right of the total
        ' column's right edge at 55.
        strText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectM.Top + 145 - offset)

        ' These pairs are drawn left-aligned at x 57 and 85 in rows 124 to 140. They are not
        ' right-aligned, even though their widths are measured.
        strText = PrintGetLabel("Label127")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectM.Top + 124 - offset)
        strText = PrintGetLabel("Label132")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectM.Top + 124 - offset)
        strText = PrintGetLabel("Label126")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectM.Top + 128 - offset)
        strText = PrintGetLabel("Label131")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectM.Top + 128 - offset)
        strText = PrintGetLabel("Label125")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectM.Top + 132 - offset)
        strText = PrintGetLabel("Label130")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectM.Top + 132 - offset)
        strText = PrintGetLabel("Label124")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectM.Top + 136 - offset)
        strText = PrintGetLabel("Label129")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectM.Top + 136 - offset)
        strText = PrintGetLabel("Label118")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectM.Top + 140 - offset)
        strText = PrintGetLabel("Label128")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectM.Top + 140 - offset)

        ' The front-axle column is right-aligned at x 133, using the same measure-then-subtract
        ' steps as the total column.
        strText = PrintGetLabel("Label78") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - w, rectM.Top + 120 - offset)

        strText = PrintGetLabel("Label83") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - w, rectM.Top + 124 - offset)

        strText = PrintGetLabel("Label88") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - w, rectM.Top + 128 - offset)

        strText = PrintGetLabel("Label93") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - w, rectM.Top + 132 - offset)

        strText = PrintGetLabel("Label98") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - w, rectM.Top + 136 - offset)

        strText = PrintGetLabel("Label103") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - w, rectM.Top + 140 - offset)

        ' "Total:" labels the sum row at y 145 in the caption column.
        strText = "Total:"
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectM.Top + 145 - offset)

        Dim ueberVAText As System.Windows.Forms.Label

        ' The front-axle sum follows the same red/black rule as the gross-weight sum, with a right
        ' edge of 133, a split position of 129 for the second row, and the warning image at 127 -
        ' w.
        ueberVAText = PrintGetLabelSelf("LabelVA")

        If ueberVAText.ForeColor <> Color.Red Then

            len = e.Graphics.MeasureString(ueberVAText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            w = len.Width

            e.Graphics.DrawString(ueberVAText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - w, rectM.Top + 145 - offset)

            strText = PrintGetLabel("Label57")
            len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            w = len.Width
            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - w, rectM.Top + 149 - offset)

            strText = PrintGetLabel("Label35")
            ' A Label35 text of 20 characters or more is split at its commas. The first part stays
            ' on row 149 at x 129, and the second part is printed in red one row lower, at 153,
            ' starting at x 120.
            If strText.Length < 20 Then
                e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, rectM.Top + 149 - offset)

            Else
                Dim s As String = strText
                ' This split expects at least one comma. A longer text without a comma has no
                ' element 1, so reading teile(1) raises an error that jumps to Fehler.
                Dim teile() As String = s.Split(","c)

                e.Graphics.DrawString(teile(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, rectM.Top + 149 - offset)

                e.Graphics.DrawString(teile(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, rectM.Top + 153 - offset)

                pic = PrintGetPicture("PictureBox3")

                If Not pic Is Nothing Then

                    ' The warning image for the second-row text goes 5 mm to the left of that
                    ' text, at x 115. The bare y value works because rectM.Top is 0.
                    e.Graphics.DrawImage(pic, 115, 153 - offset)

                End If

            End If
        Else

            ' When the front-axle limit is exceeded, the sum is red and the warning image sits 6
            ' mm to the left of it. In this branch, the first part of a split Label35 text is
            ' still drawn in black.
            len = e.Graphics.MeasureString(ueberVAText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            w = len.Width

            e.Graphics.DrawString(ueberVAText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - w, rectM.Top + 145 - offset)

            pic = PrintGetPicture("PictureBox3")

            If Not pic Is Nothing Then
                Dim picX As Integer
                picX = CInt(127 - w)
                e.Graphics.DrawImage(pic, picX, rectM.Top + 145 - offset)
            End If

            strText = PrintGetLabel("Label57")
            len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            w = len.Width
            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - w, rectM.Top + 149 - offset)

            strText = PrintGetLabel("Label35")
            If strText.Length < 20 Then
                e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, rectM.Top + 149 - offset)

            Else
                Dim s As String = strText
                Dim teile() As String = s.Split(","c)

                e.Graphics.DrawString(teile(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, rectM.Top + 149 - offset)

                e.Graphics.DrawString(teile(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, rectM.Top + 153 - offset)

                pic = PrintGetPicture("PictureBox3")

                If Not pic Is Nothing Then

                    e.Graphics.DrawImage(pic, 115, 153 - offset)

                End If

            End If

        End If

        ' The front-axle percentage starts 2 mm to the right of the column's right edge at 133.
        strText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, rectM.Top + 145 - offset)


        strText = PrintGetLabel("Label74") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        ' The rear-axle column is right-aligned at x 216 for rows 120 to 140.
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - w, rectM.Top + 120 - offset)

        strText = PrintGetLabel("Label81") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - w, rectM.Top + 124 - offset)

        strText = PrintGetLabel("Label86") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - w, rectM.Top + 128 - offset)

        strText = PrintGetLabel("Label91") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - w, rectM.Top + 132 - offset)

        strText = PrintGetLabel("Label96") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - w, rectM.Top + 136 - offset)

        strText = PrintGetLabel("Label101") & " kg"
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - w, rectM.Top + 140 - offset)


        Dim ueberHAText As System.Windows.Forms.Label

        ' The rear-axle sum follows the same rule with a right edge of 216, a second-row split at
        ' 212, and the warning image at 210 - w.
        ueberHAText = PrintGetLabelSelf("LabelHA")

        If ueberHAText.ForeColor <> Color.Red Then

            len = e.Graphics.MeasureString(ueberHAText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            w = len.Width

            e.Graphics.DrawString(ueberHAText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - w, rectM.Top + 145 - offset)

            strText = PrintGetLabel("Label58")
            len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            w = len.Width
            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - w, rectM.Top + 149 - offset)

            strText = PrintGetLabel("Label53")
            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, rectM.Top + 149 - offset)

        Else

            len = e.Graphics.MeasureString(ueberHAText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            w = len.Width

            e.Graphics.DrawString(ueberHAText.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - w, rectM.Top + 145 - offset)


            pic = PrintGetPicture("PictureBox3")

            If Not pic Is Nothing Then
                Dim picX As Integer
                picX = CInt(210 - w)
                e.Graphics.DrawImage(pic, picX, rectM.Top + 145 - offset)
            End If

            strText = PrintGetLabel("Label58")
            len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            w = len.Width
            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - w, rectM.Top + 149 - offset)

            strText = PrintGetLabel("Label53")
            e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, rectM.Top + 149 - offset)


        End If

        ' The rear-axle percentage starts at x 218, 2 mm to the right of the column's right edge.
        strText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, rectM.Top + 145 - offset)

        'Grafik mit Beschriftung
        sf = New StringFormat()
        ' With a centred StringFormat and a point location, the given x becomes the horizontal
        ' centre of the text. Each DrawString that passes sf therefore centres its text on that x.
        sf.Alignment = StringAlignment.Center
        strText = "VA"

        ' The axle names are centred under the drawing at fixed x positions (122.9, 182.1, 202.9).
        ' These positions match the fixed placement of PictureBox2 at x 100.
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 122.9, rectM.Top + 91.7, sf)

        strText = "HA1"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 182.1, rectM.Top + 91.7, sf)

        strText = "HA2"

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 202.9, rectM.Top + 91.7, sf)

        ' The Z dimension is right-aligned at x 129, so that it ends at that point on the drawing.
        strText = PrintGetLabel("LabelZeichnungZ")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8))
        w = len.Width
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 129 - w, rectM.Top + 30)
        strText = PrintGetLabel("LabelZeichnungLaenge")
        ' The length and Y dimensions are centred on their x positions. The A1 dimension, by
        ' contrast, starts at its x position.
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 186.5, rectM.Top + 30, sf)

        strText = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 138, rectM.Top + 30, sf)
        strText = PrintGetLabel("LabelZeichnungA1")
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 147.5, rectM.Top + 46.2)
        strText = PrintGetLabel("LabelZeichnungA2")
        len = e.Graphics.MeasureString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold))
        w = len.Width
        ' The A2 dimension is right-aligned so that it ends at x 235.
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 235 - w, rectM.Top + 63)

        strText = PrintGetLabel("Label33")

        ' Label33 and Label61 use smaller 8 pt and 7 pt regular fonts. Label33 is centred, while
        ' Label61 is left-aligned.
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 186.5, rectM.Top + 55.5, sf)

        strText = PrintGetLabel("Label61")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 146.5, rectM.Top + 71.4)

        strText = PrintGetLabel("LabelZeichnungX1")
        ' X1 is centred at 165, while X2 starts at 187.5. Both are on the same baseline at 65.8.
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 165, rectM.Top + 65.8, sf)
        strText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 187.5, rectM.Top + 65.8)


        ' The WB and WB2 wheelbases are centred on one line at y 95.5, and WBT is centred 4 mm
        ' below them.
        strText = PrintGetLabel("LabelZeichnungWB")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 155, rectM.Top + 95.5, sf)

        strText = PrintGetLabel("LabelZeichnungWB2")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 192.5, rectM.Top + 95.5, sf)

        strText = PrintGetLabel("LabelZeichnungWBT")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 159, rectM.Top + 99.5, sf)

        Dim ueberUeberhangText As System.Windows.Forms.Label

        ' The overhang value uses the same red-label rule. When it is red, the warning image is
        ' placed at x 219, 6 mm above the value.
        ueberUeberhangText = PrintGetLabelSelf("LabelZeichnungUeberhang")

        If ueberUeberhangText.ForeColor <> Color.Red Then
            e.Graphics.DrawString(ueberUeberhangText.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 219, rectM.Top + 96, sf)

        Else
            e.Graphics.DrawString(ueberUeberhangText.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 219, rectM.Top + 96, sf)

            pic = PrintGetPicture("PictureBox3")

            If Not pic Is Nothing Then

                e.Graphics.DrawImage(pic, 219, rectM.Top + 90)

            End If
        End If

        ' The overhang percentage is centred at x 219, below the overhang value.
        strText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")

        e.Graphics.DrawString(strText, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 219, rectM.Top + 99.5, sf)


        ' Returning here keeps a successful page from running into the error block below.
        Return
Fehler:
        ' Shown once per failed page with the error text. The error is not rethrown; the print job
        ' is cancelled.
        e.Cancel = True
        ' Err.Description carries the text of the error that stopped drawing.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub


#End Region

End Class
