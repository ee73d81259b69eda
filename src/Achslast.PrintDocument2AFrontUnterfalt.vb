' Draws the single printed axle-load page for PrintDocument2AFrontUnterfalt in millimetres, from a
' translated origin, so every coordinate is measured from the top-left corner of the main frame.
' The company name and logo come from a settings file in the application directory, which is
' created with defaults first if it is missing. All other texts and images are pulled from the
' form's controls through PrintGetLabel, PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture
' and placed at fixed positions. Result labels whose ForeColor is red on screen are printed in
' red, with the PictureBox3 image beside them. All weights-table rows share one vertical shift,
' iOffSet, which pulls the table up on short pages.
Imports System.IO
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the single axle-load page. HasMorePages is left False, so the job ends after this
    ''' page. Any runtime error jumps to Fehler, which shows a message and cancels the print job,
    ''' so a partly drawn page is not printed.
    ''' </summary>
    Private Sub PrintDocument2AFrontUnterfalt_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2AFrontUnterfalt.PrintPage

        On Error GoTo Fehler
        ' iCurrPage is a class-level counter that this handler only increments; it is not reset
        ' anywhere in this method.
        iCurrPage = iCurrPage + 1

        Dim DispBounds As Rectangle = e.MarginBounds

        'Define the framing and other markers on the form: 
        Dim recFramePage, recFrameMain As Rectangle
        Dim strDrawText As String
        Dim drawFormat As StringFormat

        Dim x, y As Double
        Dim iOffSet, iPosGG, iPosVA, iPosHA As Integer
        ' imgPicture is reused for the PictureBox2 image, the logo bitmap and the PictureBox3
        ' image, and each use assigns it afresh before drawing.
        Dim imgPicture As Image = Nothing

        ' width holds each MeasureString result as text, and expressions such as 55 - width turn
        ' it back into a number through VB's implicit conversion. Every measurement is taken after
        ' PageUnit is set below, so width is a millimetre value.
        Dim width As String
        Dim frameWidth, frameHeight As Double


        ' x and y put the drawing origin 2 mm right of offSetX and 10 mm below offSetY. After
        ' TranslateTransform every later coordinate is relative to this point, including
        ' recFrameMain at location 0,0.
        x = offSetX + 2
        y = offSetY + 10

        ' Frame right edge = (offSetX + 2) + (BlattBreite - offSetX - 5) = BlattBreite - 3 mm,
        ' whatever offSetX is. Likewise the bottom edge is BlattHoehe - 5 mm. Example: BlattBreite
        ' 297 and offSetX 10 give frameWidth = 282.
        frameWidth = BlattBreite - offSetX - 5
        ' Worked number: BlattHoehe 210 and offSetY 10 give y = 20 and frameHeight = 185, so the
        ' frame bottom lies at 20 + 185 = 205 mm.
        frameHeight = BlattHoehe - offSetY - 15

        ' recFramePage keeps location 0,0 and is set as the clip before the translation. It
        ' therefore covers the sheet from the page origin plus 2 mm in each direction, and
        ' anything drawn beyond that is cut off.
        recFramePage.Width = BlattBreite + 2
        recFramePage.Height = BlattHoehe + 2

        ' recFrameMain also stays at location 0,0, so its Top and Left are 0, Right equals Width
        ' and Bottom equals Height. Every "recFrameMain.Top + n" below is therefore just n mm
        ' below the origin. CInt rounds the sizes to whole millimetres.
        recFrameMain.Width = CInt(frameWidth)
        recFrameMain.Height = CInt(frameHeight)

        ' From here on, coordinates, pen widths such as 0.3 and MeasureString widths are in
        ' millimetres. Font sizes stay in points, so the text size does not depend on this
        ' setting.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        e.Graphics.SetClip(recFramePage)
        e.Graphics.TranslateTransform(x, y)
        'draw main frame 
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), recFrameMain)

        'Draw horizontal Lines:
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, recFrameMain.Bottom - 13, recFrameMain.Width, recFrameMain.Bottom - 13)

        'offset bestimmen, Achtung hartcodiert
        iOffSet = 0
        ' Since Top is 0, the test reads 153 > Height - 19, which is true when the frame is under
        ' 172 mm tall; 153 is the lowest row used below. Example: frameHeight 165 gives iOffSet =
        ' 172 - 165 = 7, and every table row from 116 downwards moves up 7 mm.
        If recFrameMain.Top + 153 > recFrameMain.Bottom - 19 Then
            'Offset nötig
            iOffSet = recFrameMain.Top + 153 - (recFrameMain.Bottom - 19)
            ' The cap keeps the table header at 116 - 10 = 106 mm or lower, below the legend that
            ' ends at 100 mm. Example: with frameHeight 150 the raw shift of 22 is cut to 10.
            If iOffSet > 10 Then iOffSet = 10
        End If


        'Read the print picture and draw it, if its not nothing:
        imgPicture = PrintGetPicture("PictureBox2")
        Dim iWidth As Integer
        Dim iHeight As Integer
        If imgPicture IsNot Nothing Then
            ' The PictureBox2 image is stretched to 152 x 77 mm at position 100,30. The dimension
            ' labels drawn at the end of this method are overlaid on this area.
            iWidth = 152
            iHeight = 77
            e.Graphics.DrawImage(imgPicture, 100, 30, iWidth, iHeight)
        End If


        '#############################################################################################

        Dim settings As cls_PropertyBag(Of String, String) = New cls_PropertyBag(Of String, String)
        Dim sPath As String
        Dim strFirmenName As String = ""

        sPath = AppDomain.CurrentDomain.BaseDirectory
        sPath = sPath & "settings.dat"

        ' A missing settings file is first written with default values by EinstellungenDialog, so
        ' that ReadContentsFromFile below finds a file. An exception in either call lands in
        ' Fehler.
        If Not File.Exists(sPath) Then
            Dim SettingsDialog As EinstellungenDialog = New EinstellungenDialog
            SettingsDialog.ErzeugeStandardEinstellungsFile(sPath)
        End If
        ' The file is read on every call of this handler, so a change to it takes effect on the
        ' next printed page.
        settings.ReadContentsFromFile(sPath)


        ' The company name is printed 16 pt bold at 5 mm from the left and 10 mm above the frame
        ' bottom. That puts it in the band below the horizontal line drawn 13 mm above the bottom.
        strFirmenName = settings.GetValue("Text", "FirmenName")

        e.Graphics.DrawString(strFirmenName, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, recFrameMain.Bottom - 10)
        strFirmenName = ""
        ' strFirmenName is reused here for the logo file path stored under "Text", "FirmenLogo".
        strFirmenName = settings.GetValue("Text", "FirmenLogo")

        'Check if there is a logo to show:
        If strFirmenName <> String.Empty AndAlso File.Exists(strFirmenName) Then

            ' Loading a file that is not a valid image throws. That ends in Fehler and cancels the
            ' whole page, rather than only skipping the logo.
            imgPicture = New Bitmap(strFirmenName)

            'Get logo properties to draw it onto the paper:
            If imgPicture IsNot Nothing Then

                'Scale image to fit into portion of printing page
                Dim fWidth As Single = CSng(((254.0F / imgPicture.HorizontalResolution) * imgPicture.Width) / 10.0F)
                ' These lines convert pixels to millimetres: 254 / dpi * pixels / 10 equals pixels
                ' / dpi * 25.4. Example: a 600-pixel-wide image at 300 dpi gives 254 / 300 * 600 /
                ' 10 = 50.8 mm, which CInt rounds to 51.
                Dim fHeight As Single = CSng(((254.0F / imgPicture.VerticalResolution) * imgPicture.Height) / 10.0F)

                Dim intWidth As Integer = CInt(fWidth)
                Dim intHeight As Integer = CInt(fHeight)
                Dim temp1 As Integer = intWidth
                Dim temp2 As Integer = intHeight
                ' The branches below fit the logo into a 50 x 30 mm box at the frame's top-right
                ' corner. The size tests run on the rounded whole-millimetre values.
                Dim temp3, temp4 As Integer

                'Max größe des Zeichenbereichs bei minimalen Rändern 5x3 cm, also:
                If intWidth <= 50 And intHeight <= 30 Then

                    'Image ist bereits klein genug, weder hoch noch breit größer als die einzuhaltende Maßgabe

                    e.Graphics.DrawImage(imgPicture, recFrameMain.Right - intWidth - 2, recFrameMain.Top + 2, intWidth, intHeight)

                ElseIf intWidth > 50 Then

                    'Breite des Bildes war größer als die maximale Breite, Seitenverhältnis wird beibehalten
                    temp1 = CInt((intWidth / (intWidth / 50)))
                    ' Dividing by intWidth / 50 scales both sides by 50 / intWidth, so temp1
                    ' becomes 50 and temp2 becomes the height at that width. Example: a 100 x 80
                    ' mm logo becomes 50 x 40.
                    temp2 = CInt((intHeight / (intWidth / 50)))

                    intWidth = temp1
                    intHeight = temp2

                    ' This second pass runs when the height is still over 30, and scaling by 30 /
                    ' temp2 fixes the height at 30. Continuing the example, 50 x 40 becomes 37.5 x
                    ' 30, and CInt rounds 37.5 to the even 38, giving 38 x 30 mm.
                    If temp2 > 30 Then
                        temp4 = CInt((temp2 / (temp2 / 30)))
                        temp3 = CInt((temp1 / (temp2 / 30)))

                        intWidth = temp3
                        intHeight = temp4
                    End If

                    ' The left edge is Right - intWidth - 2, so the logo ends 2 mm inside the
                    ' frame's right edge and starts 2 mm below its top.
                    e.Graphics.DrawImage(imgPicture, recFrameMain.Right - intWidth - 2, recFrameMain.Top + 2, intWidth, intHeight)

                ElseIf intHeight > 30 Then

                    'Höhe des Bildes war größer als die maximale Höhe, Seitenverhältnis wird beibehalten
                    temp1 = CInt((intWidth / (intHeight / 30)))
                    ' This branch is reached only when the width is at most 50, and scaling by 30
                    ' / intHeight fixes the height at 30. Example: 40 x 60 mm becomes 20 x 30.
                    temp2 = CInt((intHeight / (intHeight / 30)))

                    intWidth = temp1
                    intHeight = temp2

                    If temp1 > 50 Then
                        temp4 = CInt((temp2 / (temp2 / 50)))
                        temp3 = CInt((temp1 / (temp2 / 50)))

                        intWidth = temp3
                        intHeight = temp4
                    End If
                    e.Graphics.DrawImage(imgPicture, recFrameMain.Right - intWidth - 2, recFrameMain.Top + 2, intWidth, intHeight)

                End If

            End If
            ' The logo bitmap is created in this method and disposed here, which also releases the
            ' file it was loaded from. The images returned by PrintGetPicture are not disposed in
            ' this method.
            imgPicture.Dispose()
            imgPicture = Nothing
        End If
        '#############################################################################################

        strDrawText = Date.Now & "   " & GetFileNameWithoutPath(Me.RegisterKarte.SelectedTab.Name)
        ' The footer line sits 1 mm below the frame. It holds the current date and time in the
        ' current culture's format, then the selected tab's Name passed through
        ' GetFileNameWithoutPath.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, recFrameMain.Bottom + 1)
        strDrawText = "AXLE-LOAD 2.0"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 7)).Width)
        ' The text is right-aligned: its start is Width + 1 minus the measured width, so it ends 1
        ' mm past the frame's right edge. Example: Width 282 and a measured 20.5 mm start it at
        ' 262.5.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), recFrameMain.Width + 1 - width, recFrameMain.Bottom + 1)

        'Add text for top of the page.
        strDrawText = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
        ' The header block starts 5 mm from the left and steps down from Top + 5 to Top + 35 in
        ' rows of about 5 mm.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, recFrameMain.Top + 5)
        'Add text for top of the page.

        strDrawText = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, recFrameMain.Top + 10)
        'Add text for top of the page.
        strDrawText = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, recFrameMain.Top + 16)

        '############################################################################################################
        Dim sWertVA, sWertHA, sWertGG As String

        sWertVA = PrintGetTextBox("TextZulVA")
        sWertHA = PrintGetTextBox("TextZulHA")
        sWertGG = PrintGetTextBox("TextZulGG")


        ' Empty permissible loads are replaced by underscores, so a blank to fill in by hand is
        ' printed before "kg" instead of nothing.
        If sWertVA = String.Empty Then sWertVA = "____"
        If sWertHA = String.Empty Then sWertHA = "____"
        If sWertGG = String.Empty Then sWertGG = "____"

        strDrawText = "Zul. Achslast VA: " & sWertVA & " kg | Zul. Achslast HA: " & sWertHA & " kg | Zul. GG: " & sWertGG & " kg"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, recFrameMain.Top + 20)
        '############################################################################################################

        'Add text for top of the page.
        strDrawText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, recFrameMain.Top + 25)

        'Add text for top of the page.
        strDrawText = "Kran: " & PrintGetTextBox("TextKran")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, recFrameMain.Top + 30)

        'Add text for top of the page.
        strDrawText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, recFrameMain.Top + 35)

        ' The legend rows for the drawing's dimension letters are 3 mm apart, from Top + 79 to Top
        ' + 100, in 8 pt.
        strDrawText = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, recFrameMain.Top + 79)
        strDrawText = "Y =" & vbTab & "Breite des Krans"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, recFrameMain.Top + 82)
        strDrawText = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, recFrameMain.Top + 85)
        strDrawText = "WB =" & vbTab & "Radstand"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, recFrameMain.Top + 88)
        strDrawText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, recFrameMain.Top + 91)
        strDrawText = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, recFrameMain.Top + 94)
        strDrawText = "A1 =" & vbTab & "Schwerpunkt des Krans"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, recFrameMain.Top + 97)
        strDrawText = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, recFrameMain.Top + 100)

        'Add text in page center:

        'Add text for center of the page.
        strDrawText = "Gewichte"
        ' The column headings of the weights table start at 5, 41, 123 and 205 mm, and every table
        ' row below subtracts iOffSet.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, recFrameMain.Top + 116 - iOffSet)
        strDrawText = "Gesamt"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, recFrameMain.Top + 116 - iOffSet)
        strDrawText = "VA"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, recFrameMain.Top + 116 - iOffSet)
        strDrawText = "HA"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 205, recFrameMain.Top + 116 - iOffSet)
        ' The rule line omits recFrameMain.Top; since Top is 0, it lies at the same 120 mm as the
        ' first row.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - iOffSet, recFrameMain.Right - 20, 120 - iOffSet)

        ' The row captions step down 4 mm at a time from 120 to 140. The value for each row is
        ' drawn afterwards in the Gesamt, VA and HA columns.
        strDrawText = PrintGetLabel("Label80")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, recFrameMain.Top + 120 - iOffSet)
        strDrawText = PrintGetLabel("Label85")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, recFrameMain.Top + 124 - iOffSet)
        strDrawText = PrintGetLabel("Label90")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, recFrameMain.Top + 128 - iOffSet)
        strDrawText = PrintGetLabel("Label95")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, recFrameMain.Top + 132 - iOffSet)
        strDrawText = PrintGetLabel("Label100")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, recFrameMain.Top + 136 - iOffSet)

        strDrawText = PrintGetLabel("Label105")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, recFrameMain.Top + 140 - iOffSet)
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - iOffSet, recFrameMain.Right - 20, 144 - iOffSet)

        ' This value is right-aligned against 55 mm, the Gesamt column's right edge: x is 55 minus
        ' the measured width. Example: a measured width of 12.3 mm starts the text at 42.7. The VA
        ' and HA columns below do the same against 133 and 216 mm.
        strDrawText = PrintGetLabel("Label115") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - width, recFrameMain.Top + 120 - iOffSet)

        strDrawText = PrintGetLabel("Label113") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - width, recFrameMain.Top + 124 - iOffSet)

        strDrawText = PrintGetLabel("Label111") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - width, recFrameMain.Top + 128 - iOffSet)

        strDrawText = PrintGetLabel("Label109") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - width, recFrameMain.Top + 132 - iOffSet)

        strDrawText = PrintGetLabel("Label77") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - width, recFrameMain.Top + 136 - iOffSet)

        strDrawText = PrintGetLabel("Label73") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - width, recFrameMain.Top + 140 - iOffSet)

        'Berechnung für GG

        Dim mylabel As Label
        ' PrintGetLabelSelf returns the label itself rather than its text, so its ForeColor can be
        ' tested. A label shown in red on the form is printed in red here.
        mylabel = PrintGetLabelSelf("LabelGG")

        ' Color equality also compares how the colour was created. Only a ForeColor set to
        ' Color.Red itself takes the red branch, not an equal ARGB value.
        If mylabel.ForeColor <> Color.Red Then
            'Normale Farbe:

            width = CStr(e.Graphics.MeasureString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            ' The bold total sits on row 145 and is right-aligned at 55 like the rows above it.
            e.Graphics.DrawString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - width, recFrameMain.Top + 145 - iOffSet)

            strDrawText = PrintGetLabel("Label64")
            'Bestimmen der width, damit in ei.normalen Weißraum geschrieben werden kann, Rand = 1mm
            width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
            ' Label64 is right-aligned and Label65 left-aligned at 51 mm, so the two texts meet at
            ' that point on row 149.
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - width, recFrameMain.Top + 149 - iOffSet)
            strDrawText = PrintGetLabel("Label65")
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, recFrameMain.Top + 149 - iOffSet)

        Else
            'Rote Farbe:
            'erst draw das Symbol, dann den Text, aby nicht ungewollt abgeschnitten wird:

            width = CStr(e.Graphics.MeasureString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - width, recFrameMain.Top + 145 - iOffSet)

            'Bestimmen der width, damit in ei.normalen Weißraum geschrieben werden kann, Rand = 1mm
            imgPicture = PrintGetPicture("PictureBox3")

            If imgPicture IsNot Nothing Then
                ' The text starts at 55 - width, so the image goes 6 mm further left. Assigning to
                ' the Integer iPosGG rounds the position: a width of 14.6 gives 49 - 14.6 = 34.4,
                ' drawn at 34. DrawImage with only a position uses the image's own size and
                ' resolution.
                iPosGG = 49 - width
                e.Graphics.DrawImage(imgPicture, iPosGG, recFrameMain.Top + 145 - iOffSet)
            End If

            strDrawText = PrintGetLabel("Label64")
            width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - width, recFrameMain.Top + 149 - iOffSet)
            strDrawText = PrintGetLabel("Label65")
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, recFrameMain.Top + 149 - iOffSet)

        End If

        ' The percentage and the Label117 text follow the total, starting at 57 mm on row 145.
        strDrawText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, recFrameMain.Top + 145 - iOffSet)
        'Add text for center of the page.
        strDrawText = PrintGetLabel("Label127")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        ' The second text block starts at 57 mm, with a paired column at 85 mm, on the same rows
        ' 124 to 140 as the table.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, recFrameMain.Top + 124 - iOffSet)
        strDrawText = PrintGetLabel("Label132")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, recFrameMain.Top + 124 - iOffSet)

        strDrawText = PrintGetLabel("Label126")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, recFrameMain.Top + 128 - iOffSet)
        strDrawText = PrintGetLabel("Label131")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, recFrameMain.Top + 128 - iOffSet)

        strDrawText = PrintGetLabel("Label125")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, recFrameMain.Top + 132 - iOffSet)
        strDrawText = PrintGetLabel("Label130")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, recFrameMain.Top + 132 - iOffSet)

        strDrawText = PrintGetLabel("Label124")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, recFrameMain.Top + 136 - iOffSet)
        strDrawText = PrintGetLabel("Label129")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, recFrameMain.Top + 136 - iOffSet)

        strDrawText = PrintGetLabel("Label118")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, recFrameMain.Top + 140 - iOffSet)
        strDrawText = PrintGetLabel("Label128")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, recFrameMain.Top + 140 - iOffSet)

        'Add text for center of the page.
        strDrawText = PrintGetLabel("Label78") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - width, recFrameMain.Top + 120 - iOffSet)

        strDrawText = PrintGetLabel("Label83") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - width, recFrameMain.Top + 124 - iOffSet)

        strDrawText = PrintGetLabel("Label88") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - width, recFrameMain.Top + 128 - iOffSet)

        strDrawText = PrintGetLabel("Label93") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - width, recFrameMain.Top + 132 - iOffSet)

        strDrawText = PrintGetLabel("Label98") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - width, recFrameMain.Top + 136 - iOffSet)

        strDrawText = PrintGetLabel("Label103") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - width, recFrameMain.Top + 140 - iOffSet)

        strDrawText = "Total:"
        ' "Total:" sits on row 145, level with the bold totals.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, recFrameMain.Top + 145 - iOffSet)




        'Berechnung für VA

        mylabel = PrintGetLabelSelf("LabelVA")

        ' The same colour test is applied to the VA total, which is right-aligned against 133 mm
        ' instead of 55.
        If mylabel.ForeColor <> Color.Red Then
            'Normale Farbe:

            width = CStr(e.Graphics.MeasureString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - width, recFrameMain.Top + 145 - iOffSet)

            strDrawText = PrintGetLabel("Label57")
            'Bestimmen der width, damit in ei.normalen Weißraum geschrieben werden kann, Rand = 1mm
            width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
            ' Label57 ends and Label35 starts at 129 mm on row 149.
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129.0 - width, recFrameMain.Top + 149 - iOffSet)

            strDrawText = PrintGetLabel("Label35")
            ' Texts under 20 characters print whole. Longer ones are split at commas: the first
            ' part prints in black at 129 on row 149, the second in red at 120 on row 153, with
            ' the PictureBox3 image at 115. A text of 20 or more characters without a comma has no
            ' second part, so sTeile(1) throws and Fehler cancels the page. Parts after the second
            ' are not printed.
            If strDrawText.Length < 20 Then
                e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, recFrameMain.Top + 149 - iOffSet)
            Else
                Dim sTeile As String() = strDrawText.Split(",")
                e.Graphics.DrawString(sTeile(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, recFrameMain.Top + 149 - iOffSet)
                e.Graphics.DrawString(sTeile(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, recFrameMain.Top + 153 - iOffSet)

                imgPicture = PrintGetPicture("PictureBox3")

                If imgPicture IsNot Nothing Then
                    ' This image position omits recFrameMain.Top, which is 0, so it matches row
                    ' 153 - iOffSet. Row 153 is the lowest row the offset check at the top
                    ' accounts for.
                    e.Graphics.DrawImage(imgPicture, 115, 153 - iOffSet)
                End If

            End If

        Else
            'Rote Farbe:

            'erst draw das Symbol, dann den Text, aby nicht ungewollt abgeschnitten wird:

            width = CStr(e.Graphics.MeasureString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - width, recFrameMain.Top + 145 - iOffSet)

            'Bestimmen der width, damit in ei.normalen Weißraum geschrieben werden kann, Rand = 1mm
            imgPicture = PrintGetPicture("PictureBox3")

            If imgPicture IsNot Nothing Then
                ' The image is placed 6 mm left of where the VA total starts (133 - width),
                ' rounded to whole millimetres by the Integer variable.
                iPosVA = 127 - width
                e.Graphics.DrawImage(imgPicture, iPosVA, recFrameMain.Top + 145 - iOffSet)
            End If

            strDrawText = PrintGetLabel("Label57")
            'Bestimmen der width, damit in ei.normalen Weißraum geschrieben werden kann, Rand = 1mm
            width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - width, recFrameMain.Top + 149 - iOffSet)

            strDrawText = PrintGetLabel("Label35")
            If strDrawText.Length < 20 Then
                e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, recFrameMain.Top + 149 - iOffSet)
            Else
                Dim sTeile As String() = strDrawText.Split(",")
                ' In the red branch the first part of a split text is still printed in black. Only
                ' a short, unsplit text is printed wholly in red.
                e.Graphics.DrawString(sTeile(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, recFrameMain.Top + 149 - iOffSet)
                e.Graphics.DrawString(sTeile(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, recFrameMain.Top + 153 - iOffSet)
                imgPicture = PrintGetPicture("PictureBox3")

                If imgPicture IsNot Nothing Then
                    e.Graphics.DrawImage(imgPicture, 115, 153 - iOffSet)
                End If

            End If

        End If

        ' The VA percentage starts 2 mm right of the VA column edge, at 135 mm.
        strDrawText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, recFrameMain.Top + 145 - iOffSet)

        strDrawText = PrintGetLabel("Label74") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        ' The HA values are right-aligned against 216 mm.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - width, recFrameMain.Top + 120 - iOffSet)

        strDrawText = PrintGetLabel("Label81") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - width, recFrameMain.Top + 124 - iOffSet)

        strDrawText = PrintGetLabel("Label86") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - width, recFrameMain.Top + 128 - iOffSet)

        strDrawText = PrintGetLabel("Label91") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - width, recFrameMain.Top + 132 - iOffSet)

        strDrawText = PrintGetLabel("Label96") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - width, recFrameMain.Top + 136 - iOffSet)

        strDrawText = PrintGetLabel("Label101") & " kg"
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - width, recFrameMain.Top + 140 - iOffSet)



        'Berechnung für HA
        mylabel = PrintGetLabelSelf("LabelHA")

        ' The same colour test is applied to the HA total. Its image goes to 210 - width, and its
        ' two texts meet at 212 mm.
        If mylabel.ForeColor <> Color.Red Then
            'Normale Farbe:
            width = CStr(e.Graphics.MeasureString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - width, recFrameMain.Top + 145 - iOffSet)

            strDrawText = PrintGetLabel("Label58")
            'Bestimmen der width, damit in ei.normalen Weißraum geschrieben werden kann, Rand = 1mm
            width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - width, recFrameMain.Top + 149 - iOffSet)
            strDrawText = PrintGetLabel("Label53")
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, recFrameMain.Top + 149 - iOffSet)

        Else
            'Rote Farbe:

            'erst draw das Symbol, dann den Text, aby nicht ungewollt abgeschnitten wird:

            width = CStr(e.Graphics.MeasureString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(mylabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - width, recFrameMain.Top + 145 - iOffSet)

            'Bestimmen der width, damit in ei.normalen Weißraum geschrieben werden kann, Rand = 1mm
            imgPicture = PrintGetPicture("PictureBox3")

            If imgPicture IsNot Nothing Then
                iPosHA = 210 - width
                e.Graphics.DrawImage(imgPicture, iPosHA, recFrameMain.Top + 145 - iOffSet)
            End If

            strDrawText = PrintGetLabel("Label58")
            'Bestimmen der width, damit in ei.normalen Weißraum geschrieben werden kann, Rand = 1mm
            width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - width, recFrameMain.Top + 149 - iOffSet)
            strDrawText = PrintGetLabel("Label53")
            e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, recFrameMain.Top + 149 - iOffSet)

        End If

        ' The HA percentage starts at 218 mm.
        strDrawText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, recFrameMain.Top + 145 - iOffSet)

        'NEUE ZEICHNUNG
        drawFormat = New StringFormat()
        ' With Center alignment, the x passed to DrawString is the text's horizontal centre, not
        ' its left edge. Only the calls that pass drawFormat use it.
        drawFormat.Alignment = StringAlignment.Center

        strDrawText = "VA"
        ' These labels are overlaid on the PictureBox2 image area (100 to 252 by 30 to 107 mm).
        ' Their rows use fixed Top offsets and do not move with iOffSet.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 125, recFrameMain.Top + 92, drawFormat)
        strDrawText = "HA"
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 207, recFrameMain.Top + 92, drawFormat)

        strDrawText = PrintGetLabel("LabelZeichnungZ")
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold)).Width)
        ' Z is right-aligned to end at 132 mm, while the length and Y are centred at 193 and 141.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 132 - width, recFrameMain.Top + 29)
        strDrawText = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 193, recFrameMain.Top + 29, drawFormat)
        strDrawText = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 141, recFrameMain.Top + 29, drawFormat)

        strDrawText = PrintGetLabel("LabelZeichnungA1")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 150, recFrameMain.Top + 45)

        strDrawText = PrintGetLabel("LabelZeichnungA2")
        'Bestimmen der width, damit in ei.normalen Weißraum geschrieben werden kann, Rand = 1mm
        width = CStr(e.Graphics.MeasureString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold)).Width)
        ' A2 is right-aligned to end at 241 mm.
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 241 - width, recFrameMain.Top + 61)
        strDrawText = PrintGetLabel("Label33")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 193, recFrameMain.Top + 56, drawFormat)
        strDrawText = PrintGetLabel("Label61")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 149, recFrameMain.Top + 71)

        strDrawText = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 159, recFrameMain.Top + 96, drawFormat)
        strDrawText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 200, recFrameMain.Top + 96, drawFormat)

        strDrawText = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 168, recFrameMain.Top + 101, drawFormat)

        'rot zeichnen bei Überlast
        mylabel = PrintGetLabelSelf("LabelZeichnungUeberhang")

        ' The overhang value is centred at 226 mm on row 96. When its label is red, the
        ' PictureBox3 image is drawn at 226 on row 90, with its left edge at the text's centre.
        If mylabel.ForeColor <> Color.Red Then
            e.Graphics.DrawString(mylabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 226, recFrameMain.Top + 96, drawFormat)
        Else
            e.Graphics.DrawString(mylabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 226, recFrameMain.Top + 96, drawFormat)
            imgPicture = PrintGetPicture("PictureBox3")
            If imgPicture IsNot Nothing Then
                e.Graphics.DrawImage(imgPicture, 226, recFrameMain.Top + 90)
            End If

        End If


        ' The overhang percentage is centred below the overhang value, on row 100.
        strDrawText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        e.Graphics.DrawString(strDrawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 226, recFrameMain.Top + 100, drawFormat)

        ' Without this exit, the successful path would fall through into Fehler and cancel the
        ' page it has just drawn.
        Exit Sub

Fehler:
        ' The print job is cancelled, so a partly drawn page is not printed. After the message the
        ' handler returns.
        e.Cancel = True
        ' Err.Description carries the message of the exception that jumped here, and the two vbCr
        ' put it in a separate paragraph.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

End Class
