' Exports the axle-load calculation shown on the form as a one-page A3 landscape PDF, drawn with
' PdfSharp's XGraphics. The routine first asks for a target file. It then loads settings.dat from
' the application folder to get the company name and logo path. Next it draws a frame, the header
' lines, a legend, a weight table with total, front-axle and rear-axle columns, and the dimension
' labels of the vehicle drawing; most values come from form controls through PrintGetLabel,
' PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture. Only after all drawing does it settle
' the .pdf extension, wait until an existing file of that name is free, save, and offer to open
' the result.
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.IO
Imports System.Drawing.Printing

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Imports System.Math

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds the A3 landscape report as one PDF page and saves it where the user chooses. Every
    ''' position is given in millimetres times 2.834645669291339, the number of PDF points per
    ''' millimetre (72 / 25.4), so "mmInPoint * 22" means 22 mm from the top or left page
    ''' edge. Red on the form carries over: a value shown red on screen is drawn red in the PDF,
    ''' with the PictureBox3 image beside it.
    ''' </summary>
    Private Sub PDF2AFrontUnterfalt()

        ' The dialog's FileName serves twice: as the name printed in the footer, and, after the
        ' extension check near the end, as the save target.
        Dim sfd As New SaveFileDialog
        Dim strText As String = ""
        ' Holds a measured text width in points. Right-aligned items are placed at a column edge
        ' minus this width.
        Dim strBreite As String
        ' Page size in whole points, used for every position measured from the right or bottom
        ' page edge.
        Dim intPageWidth, intPageHeight As Integer
        ' Frame size: the page size less the margins subtracted after the page is created.
        Dim intRahmenWidth, intRahmenHeight As Integer
        ' Holds, in turn, the PictureBox2 image, the logo loaded from the settings path and the
        ' PictureBox3 image.
        Dim objPicture As Image = Nothing
        Dim objRect As New Rectangle

        ' From here on, any runtime error jumps to ERRORHANDLER. Nothing is written to disk unless
        ' document.Save near the end is reached.
        On Error GoTo ERRORHANDLER
        ' PDF-File erstellen
        With sfd
            ' The folder of the selected tab's Name (the file path) is the start folder; only an
            ' empty name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' GetDirectoryName strips the file part from the tab's Name, so the dialog opens
                ' in the folder that holds that file.
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                ' Used only when the selected tab has an empty Name.
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' GetPDFDateiNamen builds the suggested file name from the same tab Name used for the
            ' start folder.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            ' Everything below, including reading the settings, runs only after OK. Cancel leaves
            ' the method with no file written.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' first we need the settings
                Dim m_PropertyBag As New cls_PropertyBag(Of String, String)

                ' exe and bin folder
                Dim strSettingsFile = System.AppDomain.CurrentDomain.BaseDirectory
                ' BaseDirectory ends with a path separator, so plain concatenation yields a file
                ' inside the application folder.
                strSettingsFile += "settings.dat"

                ' create file when not exists 
                If File.Exists(strSettingsFile) = False Then
                    ' A missing settings file is first written with default values, so the read
                    ' that follows finds a file to load.
                    Dim dlgEinstellungen As New EinstellungenDialog
                    dlgEinstellungen.ErzeugeStandardEinstellungsFile(strSettingsFile)
                End If

                ' read
                m_PropertyBag.ReadContentsFromFile(strSettingsFile)
                strText = m_PropertyBag.GetValue(Of String)("Text", New [String]() {"FirmenName"})

                ' Create a new PDF document
                Dim document As New PdfDocument
                document.Info.Title = "AXLE-LOAD 2.0"
                ' The PDF metadata author is the company name taken from the settings file.
                document.Info.Author = m_PropertyBag.GetValue(Of String)("Text", New [String]() {"FirmenName"})
                document.Info.Subject = "Achslastberechnung"
                document.Info.Keywords = "AXLE-LOAD 2.0, www.lastrechner.example , Achslastberechnung, axle load calculation"

                ' Create an empty page
                Dim page As PdfPage = document.AddPage()
                ' Width and Height are read only after size and orientation are set, so every
                ' edge-relative position below depends on these two lines.
                page.Size = PageSize.A3
                page.Orientation = PageOrientation.Landscape

                ' Assigning to Integer rounds the page size to whole points.
                intPageWidth = page.Width
                intPageHeight = page.Height

                intRahmenWidth = page.Width
                intRahmenHeight = page.Height

                ' The frame is drawn from (5 mm, 15 mm). Taking 10 mm off the width and 20 mm off
                ' the height leaves margins of 5 mm left, right and bottom, and 15 mm at the top.
                intRahmenWidth -= mmInPoint * 10
                intRahmenHeight -= mmInPoint * 20
                objRect.Width = intRahmenWidth
                objRect.Height = intRahmenHeight

                ' Get an XGraphics object for drawing
                Dim gfx As XGraphics = XGraphics.FromPdfPage(page)
                Dim RedPen As New XPen(XColor.FromArgb(255, 0, 0))

                ' Draw the border
                gfx.DrawRectangle(New Pen(Color.Black), mmInPoint * 5, mmInPoint * 15, objRect.Width, objRect.Height)
                ' This rule, 18 mm above the bottom edge, spans the frame's width and divides off
                ' the strip at the bottom of the frame where the company name is drawn.
                gfx.DrawLine(New Pen(Color.Black), mmInPoint * 5, intPageHeight - (mmInPoint * 18), intPageWidth - (mmInPoint * 5), intPageHeight - (mmInPoint * 18))   ' Horizontal

                ' Firmenlogo
                objPicture = PrintGetPicture("PictureBox2")
                ' PictureBox2's image is drawn only when PrintGetPicture returns one.
                If objPicture Is Nothing = False Then
                    Dim PictureBoxLeft As Integer = 298
                    Dim PictureBoxTop As Integer = 142
                    Dim PictureBoxWidth As Integer = 152
                    Dim PictureBoxHeight As Integer = 77

                    ' Width and height start as millimetre counts and are turned into points here.
                    PictureBoxWidth *= mmInPoint
                    PictureBoxHeight *= mmInPoint
                    gfx.DrawImage(objPicture, PictureBoxLeft, PictureBoxTop, PictureBoxWidth, PictureBoxHeight)

                End If

                ' Firmenname
                strText = m_PropertyBag.GetValue(Of String)("Text", New [String]() {"FirmenName"})
                ' Drawn 10 mm from the left and 10 mm above the bottom edge, inside the strip
                ' below the rule at 18 mm.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 10, intPageHeight - (mmInPoint * 10))

                'Firmenlogo
                strText = ""
                ' strText now holds the logo path. An empty value or a missing file means no
                ' file logo is drawn.
                strText = m_PropertyBag.GetValue(Of String)("Text", New [String]() {"FirmenLogo"})
                If strText <> String.Empty Then

                    If File.Exists(strText) Then

                        ' A file that exists but is not a readable image makes the Bitmap
                        ' constructor throw, and the export ends in ERRORHANDLER.
                        objPicture = New Bitmap(strText)

                        If objPicture Is Nothing = False Then
                            ' Pixel sizes are compared with a 50 mm by 30 mm box. 141.732283464567
                            ' and 85.0393700787402 are 50 and 30 times the points-per-millimetre
                            ' factor.
                            Dim intWidth As Integer = objPicture.Width
                            Dim intHeihgt As Integer = objPicture.Height

                            Dim intWidthNeu As Integer = intWidth
                            Dim intHeihgtNeu As Integer = intHeihgt

                            ' A logo that fits the box is drawn at its pixel size, used directly
                            ' as points. Its right edge sits 7 mm from the right page edge and its
                            ' top 17 mm (48.18897637795276 points) from the top.
                            If (intWidth <= 141.732283464567) And (intHeihgt <= 85.0393700787402) Then
                                gfx.DrawImage(objPicture, intPageWidth - intWidth - (7 * mmInPoint), 48.18897637795276, intWidth, intHeihgt)
                            ElseIf (intWidth > 141.732283464567) Then
                                intWidthNeu = intWidth / (intWidth / 141.732283464567)
                                intHeihgtNeu = intHeihgt / (intWidth / 141.732283464567)

                                intWidth = intWidthNeu
                                intHeihgt = intHeihgtNeu

                                ' Still too tall after fitting the width. Example: 200 × 180 first
                                ' becomes 142 × 128. Scaling again by 128 / 85.04 ≈ 1.505 gives 94
                                ' × 85.
                                If intHeihgt > 85.0393700787402 Then
                                    intWidthNeu = intWidthNeu / (intHeihgtNeu / 85.0393700787402)
                                    intHeihgtNeu = intHeihgtNeu / (intHeihgtNeu / 85.0393700787402)

                                    intWidth = intWidthNeu
                                    intHeihgt = intHeihgtNeu
                                End If

                                gfx.DrawImage(objPicture, intPageWidth - intWidth - (7 * mmInPoint), 48.18897637795276, intWidth, intHeihgt)
                            ElseIf (intHeihgt > 85.0393700787402) Then
                                intWidthNeu = intWidth / (intHeihgt / 85.0393700787402)
                                intHeihgtNeu = intHeihgt / (intHeihgt / 85.0393700787402)

                                intWidth = intWidthNeu
                                intHeihgt = intHeihgtNeu

                                If intWidth > 141.732283464567 Then
                                    intWidthNeu = intWidthNeu / (intWidthNeu / 141.732283464567)
                                    intHeihgtNeu = intHeihgtNeu / (intWidthNeu / 141.732283464567)

                                    intWidth = intWidthNeu
                                    intHeihgt = intHeihgtNeu
                                End If

                                gfx.DrawImage(objPicture, intPageWidth - intWidth - (7 * mmInPoint), 48.18897637795276, intWidth, intHeihgt)
                            End If
                        End If
                        ' Disposing releases the lock the Bitmap holds on the logo file while it
                        ' is loaded.
                        objPicture.Dispose()
                    End If
                End If

                ' Footer in PDF
                strText = Date.Now & "   " & GetFileNameWithoutPath(sfd.FileName)
                ' The footer sits 2 mm above the bottom edge, below the frame, which ends 5 mm
                ' above it.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 5, intPageHeight - (mmInPoint * 2))

                strText = "AXLE-LOAD 2.0"
                ' Measuring the fixed text lets it end exactly 5 mm from the right page edge.
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Color.Black), intPageWidth - CDbl(strBreite) - (mmInPoint * 5), intPageHeight - (mmInPoint * 2))

                ' Titel
                strText = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
                ' The title sits 22 mm from the top, 7 mm inside the frame. The header lines below
                ' follow every 5 mm at 27, 32, 37, 42, 47 and 52 mm.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 22)

                strText = PrintGetTextBox("TextKunde")
                ' Customer and vehicle text are printed as entered, with no label in front.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 27)
                strText = PrintGetTextBox("TextFzg")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 32)

                Dim strVA As String = PrintGetTextBox("TextZulVA")
                Dim strHA As String = PrintGetTextBox("TextZulHA")
                Dim strGG As String = PrintGetTextBox("TextZulGG")
                ' An empty permitted load prints as a blank to fill in by hand, for example "Zul.
                ' GG: ____ kg".
                If strVA = String.Empty Then strVA = "____"
                If strHA = String.Empty Then strHA = "____"
                If strGG = String.Empty Then strGG = "____"
                strText = "Zul. Achslast VA: " & strVA & " kg" & " | " & "Zul. Achslast HA: " & strHA & " kg" & " | " & "Zul. GG: " & strGG & " kg"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 37)

                ' Aufbau
                strText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                ' Body, crane and tail-lift lines continue the 5 mm header spacing at 42, 47 and
                ' 52 mm.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 42)
                ' Kran
                strText = "Kran: " & PrintGetTextBox("TextKran")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 47)
                strText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 10, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 52)

                ' Erklärung
                strText = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                ' Legend of the drawing's dimension letters, one line every 3 mm from 96 to 117
                ' mm. vbTab separates each letter from its meaning.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 96)
                strText = "Y =" & vbTab & "Breite des Krans"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 99)
                strText = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 102)
                strText = "WB =" & vbTab & "Radstand"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 105)
                strText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 108)
                strText = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 111)
                strText = "A1 =" & vbTab & "Schwerpunkt des Krans"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 114)
                strText = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 117)

                strText = "Gewichte"
                ' Each column title sits left of the right edge used for its values: Gesamt at 46
                ' mm for values ending at 60 mm, VA at 128 mm for 138 mm, HA at 210 mm for 221 mm.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 133)
                strText = "Gesamt"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 46, mmInPoint * 133)
                strText = "VA"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 128, mmInPoint * 133)
                strText = "HA"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 210, mmInPoint * 133)
                ' This rule lies 1 mm below the header and ends 25 mm from the right page edge.
                gfx.DrawLine(New Pen(Color.Black, 0.2F), mmInPoint * 10, mmInPoint * 134, intPageWidth - (mmInPoint * 25), mmInPoint * 134)   ' Horizontal

                strText = PrintGetLabel("Label80")
                ' Names of the six weight rows, every 4 mm from 137 to 157 mm. The value columns
                ' reuse these y positions, so adding a row means changing all three columns and
                ' both rules.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 137)
                strText = PrintGetLabel("Label85")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 141)
                strText = PrintGetLabel("Label90")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 145)
                strText = PrintGetLabel("Label95")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 149)
                strText = PrintGetLabel("Label100")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 153)
                strText = PrintGetLabel("Label105")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 157)
                ' This rule lies 1 mm below the last row at 157 mm and above the Total line at 162
                ' mm.
                gfx.DrawLine(New Pen(Color.Black, 0.2F), mmInPoint * 10, mmInPoint * 158, intPageWidth - (mmInPoint * 25), mmInPoint * 158)   ' Horizontal

                strText = PrintGetLabel("Label115") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                ' Right-aligns the value at 60 mm by starting it at 60 mm minus its measured
                ' width. Example: a text 40 points wide starts at about 170.1 − 40 = 130.1 points.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 60 - CDbl(strBreite), mmInPoint * 137)
                strText = PrintGetLabel("Label113") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 60 - CDbl(strBreite), mmInPoint * 141)
                strText = PrintGetLabel("Label111") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 60 - CDbl(strBreite), mmInPoint * 145)
                strText = PrintGetLabel("Label109") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 60 - CDbl(strBreite), mmInPoint * 149)
                strText = PrintGetLabel("Label77") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 60 - CDbl(strBreite), mmInPoint * 153)
                strText = PrintGetLabel("Label73") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 60 - CDbl(strBreite), mmInPoint * 157)

                ' PrintGetLabelSelf returns the Label itself, so its ForeColor can be read. Color
                ' equality also compares named-colour state, so a ForeColor built with
                ' Color.FromArgb(255, 0, 0) does not count as Color.Red here.
                Dim LabelGG As Label = PrintGetLabelSelf("LabelGG")
                If LabelGG.ForeColor <> Color.Red Then
                    strBreite = CStr(gfx.MeasureString(LabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    ' The bold total is right-aligned at 60 mm on the Total line at 162 mm, in
                    ' black.
                    gfx.DrawString(LabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 60 - CDbl(strBreite), mmInPoint * 162)

                    strText = PrintGetLabel("Label64")
                    strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 55 - CDbl(strBreite), mmInPoint * 166)
                    strText = PrintGetLabel("Label65")
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 56, mmInPoint * 166)
                Else
                    strBreite = CStr(gfx.MeasureString(LabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    ' Same position as the black branch; only the brush colour differs.
                    gfx.DrawString(LabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), mmInPoint * 60 - CDbl(strBreite), mmInPoint * 162)

                    objPicture = PrintGetPicture("PictureBox3")
                    If objPicture Is Nothing = False Then
                        ' The value starts at 60 mm minus its width. The image's left edge sits 6
                        ' mm further left, its top at 159 mm, and it is drawn at its own size. The
                        ' Integer assignment rounds to a whole point.
                        Dim intluecke As Integer = mmInPoint * 54 - CDbl(strBreite)

                        gfx.DrawImage(objPicture, intluecke, mmInPoint * 159)
                    End If

                    strText = PrintGetLabel("Label64")
                    strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                    ' In the red case both parts of the phrase below the total are red as well.
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), mmInPoint * 55 - CDbl(strBreite), mmInPoint * 166)
                    strText = PrintGetLabel("Label65")
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), mmInPoint * 56, mmInPoint * 166)
                End If
                strText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                ' The percentage text starts 2 mm right of the total column's edge.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 62, mmInPoint * 162)

                strText = PrintGetLabel("Label127")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                ' These texts are left-aligned in pairs at 62 mm and 90 mm on rows 141 to 157 mm.
                ' Row 137 has no entry in these two columns.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 62, mmInPoint * 141)
                strText = PrintGetLabel("Label132")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 90, mmInPoint * 141)
                strText = PrintGetLabel("Label126")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 62, mmInPoint * 145)
                strText = PrintGetLabel("Label131")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 90, mmInPoint * 145)
                strText = PrintGetLabel("Label125")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 62, mmInPoint * 149)
                strText = PrintGetLabel("Label130")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 90, mmInPoint * 149)
                strText = PrintGetLabel("Label124")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 62, mmInPoint * 153)
                strText = PrintGetLabel("Label129")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 90, mmInPoint * 153)
                strText = PrintGetLabel("Label118")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 62, mmInPoint * 157)
                strText = PrintGetLabel("Label128")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 90, mmInPoint * 157)

                strText = PrintGetLabel("Label78") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                ' Front-axle values are right-aligned at 138 mm, on the same row positions as the
                ' total column.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 138 - CDbl(strBreite), mmInPoint * 137)
                strText = PrintGetLabel("Label83") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 138 - CDbl(strBreite), mmInPoint * 141)
                strText = PrintGetLabel("Label88") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 138 - CDbl(strBreite), mmInPoint * 145)
                strText = PrintGetLabel("Label93") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 138 - CDbl(strBreite), mmInPoint * 149)
                strText = PrintGetLabel("Label98") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 138 - CDbl(strBreite), mmInPoint * 153)
                strText = PrintGetLabel("Label103") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 138 - CDbl(strBreite), mmInPoint * 157)

                strText = "Total:"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 10, mmInPoint * 162)
                ' The same red rule as for LabelGG, applied to the front-axle total with its edge
                ' at 138 mm.
                Dim LabelVA As Label = PrintGetLabelSelf("LabelVA")
                If LabelVA.ForeColor <> Color.Red Then
                    strBreite = CStr(gfx.MeasureString(LabelVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(LabelVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 138 - CDbl(strBreite), mmInPoint * 162)

                    ' Label57 ends at 133 mm and Label35 starts at 134 mm, mirroring the 1 mm gap
                    ' of the total column.
                    strText = PrintGetLabel("Label57")
                    strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 133 - CDbl(strBreite), mmInPoint * 166)

                    strText = PrintGetLabel("Label35")
                    ' A Label35 text shorter than 20 characters goes on one line. A longer one is
                    ' split at commas: the first part is drawn in black at 166 mm, the second in
                    ' red 4 mm lower starting at 125 mm, with the PictureBox3 image at 120 mm
                    ' beside them.
                    If strText.Length < 20 Then
                        gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 134, mmInPoint * 166)
                    Else
                        Dim splitAry(-1) As String
                        ' Only the first two parts are drawn. A text of 20 or more characters with
                        ' no comma has no second part, so indexing it raises an error;
                        ' ERRORHANDLER then ends the export without saving.
                        splitAry = strText.Split(","c)
                        gfx.DrawString(splitAry(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 134, mmInPoint * 166)
                        gfx.DrawString(splitAry(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), mmInPoint * 125, mmInPoint * 170)

                        objPicture = PrintGetPicture("PictureBox3")
                        If objPicture Is Nothing = False Then
                            ' The image is drawn at its own size with its top at the 166 mm line.
                            gfx.DrawImage(objPicture, mmInPoint * 120, mmInPoint * 166)
                        End If
                    End If
                Else
                    ' The red front-axle total keeps the same placement, with the image edge 6 mm
                    ' left of the value at 132 mm rather than 138 mm.
                    strBreite = CStr(gfx.MeasureString(LabelVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(LabelVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), mmInPoint * 138 - CDbl(strBreite), mmInPoint * 162)

                    objPicture = PrintGetPicture("PictureBox3")
                    If objPicture Is Nothing = False Then
                        Dim intluecke As Integer = mmInPoint * 132 - CDbl(strBreite)

                        gfx.DrawImage(objPicture, intluecke, mmInPoint * 159)
                    End If

                    strText = PrintGetLabel("Label57")
                    strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), mmInPoint * 133 - CDbl(strBreite), mmInPoint * 166)

                    ' In this branch a short Label35 is drawn red. A split one keeps its first
                    ' part black and places the red second part at 134 mm instead of 125 mm.
                    strText = PrintGetLabel("Label35")
                    If strText.Length < 20 Then
                        gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), mmInPoint * 134, mmInPoint * 166)
                    Else
                        Dim splitAry(-1) As String
                        splitAry = strText.Split(","c)
                        gfx.DrawString(splitAry(0), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 134, mmInPoint * 166)
                        gfx.DrawString(splitAry(1), New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), mmInPoint * 134, mmInPoint * 170)

                        objPicture = PrintGetPicture("PictureBox3")
                        If objPicture Is Nothing = False Then
                            gfx.DrawImage(objPicture, mmInPoint * 120, mmInPoint * 166)
                        End If
                    End If
                End If


                ' The front-axle share in percent, with its label, starts 2 mm right of the column
                ' edge.
                strText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 140, mmInPoint * 162)

                strText = PrintGetLabel("Label74") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                ' Rear-axle values are right-aligned at 221 mm, on the same rows as the other two
                ' columns.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 221 - CDbl(strBreite), mmInPoint * 137)
                strText = PrintGetLabel("Label81") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 221 - CDbl(strBreite), mmInPoint * 141)
                strText = PrintGetLabel("Label86") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 221 - CDbl(strBreite), mmInPoint * 145)
                strText = PrintGetLabel("Label91") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 221 - CDbl(strBreite), mmInPoint * 149)
                strText = PrintGetLabel("Label96") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 221 - CDbl(strBreite), mmInPoint * 153)
                strText = PrintGetLabel("Label101") & " kg"
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 221 - CDbl(strBreite), mmInPoint * 157)

                'LabelHA
                Dim LabelHA As Label = PrintGetLabelSelf("LabelHA")
                ' The same red rule as for the total and front-axle columns, applied to the
                ' rear-axle total.
                If LabelHA.ForeColor <> Color.Red Then
                    strBreite = CStr(gfx.MeasureString(LabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(LabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 221 - CDbl(strBreite), mmInPoint * 162)

                    strText = PrintGetLabel("Label58")
                    strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                    ' Label58 ends at 216.2 mm and Label53 starts at 216.95 mm, a 0.75 mm gap
                    ' instead of the 1 mm used in the other columns.
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 216.2 - CDbl(strBreite), mmInPoint * 166)
                    strText = PrintGetLabel("Label53")
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 216.95, mmInPoint * 166)
                Else
                    strBreite = CStr(gfx.MeasureString(LabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
                    gfx.DrawString(LabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), mmInPoint * 221 - CDbl(strBreite), mmInPoint * 162)

                    objPicture = PrintGetPicture("PictureBox3")
                    If objPicture Is Nothing = False Then
                        ' The image edge lies 6 mm left of where the red value starts, as in the
                        ' other two columns.
                        Dim intluecke As Integer = mmInPoint * 215 - CDbl(strBreite)

                        gfx.DrawImage(objPicture, intluecke, mmInPoint * 159)
                    End If

                    strText = PrintGetLabel("Label58")
                    strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular)).Width)
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), mmInPoint * 216.2 - CDbl(strBreite), mmInPoint * 166)
                    strText = PrintGetLabel("Label53")
                    gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Red), mmInPoint * 216.95, mmInPoint * 166)
                End If
                strText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                ' The rear-axle share in percent starts 2 mm right of the 221 mm edge.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 223, mmInPoint * 162)

                Dim fmt As New XStringFormat
                ' With Center alignment, x is the middle of the text for every call that passes
                ' fmt. Calls without fmt start the text at x.
                fmt.Alignment = XStringAlignment.Center

                strText = "VA"
                ' VA and HA mark the axle positions in the drawing area, 82 mm apart at 130 and
                ' 212 mm.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 130, mmInPoint * 112, fmt)
                strText = "HA"
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 212, mmInPoint * 112, fmt)
                strText = PrintGetLabel("LabelZeichnungZ")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold)).Width)
                ' The Z dimension ends at 137 mm, right-aligned by its measured width.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 137 - CDbl(strBreite), mmInPoint * 52)
                strText = PrintGetLabel("LabelZeichnungLaenge")
                ' Body length and crane width are centred at 199 mm and 146 mm on the 49 mm line.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 199, mmInPoint * 49, fmt)
                strText = PrintGetLabel("LabelZeichnungY")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 146, mmInPoint * 49, fmt)
                strText = PrintGetLabel("LabelZeichnungA2")
                strBreite = CStr(gfx.MeasureString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold)).Width)
                ' The A2 value is right-aligned at 247 mm.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 247 - CDbl(strBreite), mmInPoint * 84)
                strText = PrintGetLabel("LabelZeichnungA1")
                ' A1 is left-aligned at 156 mm, 68 mm from the top.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 156, mmInPoint * 68)
                strText = PrintGetLabel("Label33")
                ' Label33 is centred at 199 mm, and Label61 is drawn in 7-point type at 155.1 mm.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 199, mmInPoint * 77, fmt)
                strText = PrintGetLabel("Label61")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 7, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 155.1, mmInPoint * 94)

                strText = PrintGetLabel("LabelZeichnungX1")
                ' X1 and X2 are centred at 165 mm and 205 mm on the 116 mm line, with the
                ' wheelbase centred 5 mm below at 172 mm.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 165, mmInPoint * 116, fmt)
                strText = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 205, mmInPoint * 116, fmt)
                strText = PrintGetLabel("LabelZeichnungWB")
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 172, mmInPoint * 121, fmt)
                Dim LabelZeichnungUeberhang As Label = PrintGetLabelSelf("LabelZeichnungUeberhang")
                ' The overhang value follows the same red rule, centred at 231 mm.
                If LabelZeichnungUeberhang.ForeColor <> Color.Red Then
                    gfx.DrawString(LabelZeichnungUeberhang.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), mmInPoint * 231, mmInPoint * 116, fmt)
                Else
                    gfx.DrawString(LabelZeichnungUeberhang.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), mmInPoint * 231, mmInPoint * 116, fmt)
                    objPicture = PrintGetPicture("PictureBox3")
                    If objPicture Is Nothing = False Then
                        ' In the red case the image's left edge is at the text's centre x of 231
                        ' mm, with its top 6 mm above the text's y.
                        gfx.DrawImage(objPicture, mmInPoint * 231, mmInPoint * 110)
                    End If
                End If

                strText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                ' The overhang percentage is centred under the overhang value, 4 mm lower.
                gfx.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Regular), New SolidBrush(Color.Black), mmInPoint * 231, mmInPoint * 120, fmt)

                ' EndsWith ignores case here, so a name ending in ".PDF" gets no second
                ' extension.
                If Not sfd.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                    sfd.FileName &= ".pdf"
                End If

                ' Asks the user to close a file that is still open, for example in a viewer, and
                ' then checks again. Cancel ends the export without saving.
                If File.Exists(sfd.FileName) Then
                    ' A new file name skips this loop. An existing file is replaced by the save
                    ' below once it is free.
                    While FileInUse(sfd.FileName)
                        ' Exit Sub here also skips the error handler, and the drawn document is
                        ' discarded.
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & sfd.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then
                            Exit Sub
                        End If
                    End While
                End If

                ' Save the document...
                document.Save(sfd.FileName)

                ' Launch a viewer
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Starting a process with a file path opens it in the program registered for
                    ' .pdf files. A failure at this point reaches ERRORHANDLER after the file has
                    ' already been saved.
                    System.Diagnostics.Process.Start(sfd.FileName)
                End If
            End If
        End With

        ' Keeps the normal path from running into the error handler below.
        Exit Sub

ERRORHANDLER:
        ' The error description is shown and there is no Resume, so the method ends here.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)


    End Sub

End Class
