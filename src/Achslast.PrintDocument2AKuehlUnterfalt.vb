' Prints a one-page axle-load report for the Achslast form by copying the form's current labels,
' text boxes and pictures onto the page, so the printout shows what is on screen. The PrintPage
' handler switches the page to millimetres and moves the origin to a frame built from the form's
' offSetX, offSetY, BlattBreite and BlattHoehe. It then draws in a fixed order: the frame and
' footer band, the drawing picture, the name and logo taken from settings.dat, the date line, the
' header fields, the legend, the three-column weight table, and the texts laid over the drawing.
' Controls are looked up by name through PrintGetLabel, PrintGetTextBox, PrintGetLabelSelf and
' PrintGetPicture. A red fore color on some form labels turns the printed value red and adds the
' PictureBox3 marker. HasMorePages is never set, so a job ends after this one page.
Imports System.Drawing.Color
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.IO
Imports System.Math

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads the live form each time it runs, so the page shows the values on screen at that
    ''' moment. All positions below are fixed millimetre offsets from the frame's top-left corner.
    ''' The only computed shifts are toffset, which moves the weight table up, and the measured text
    ''' widths used for right alignment.
    ''' </summary>
    Private Sub PrintDocument2AKuehlUnterfalt_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2AKuehlUnterfalt.PrintPage
        ' Any runtime error on this page jumps to the handler at the end. The print job is then
        ' cancelled, so a partly drawn page is not printed.
        On Error GoTo PrintDocument2AKuehlUnterfalt_PrintPageError

        ' iCurrPage is a field of the form and is raised before any drawing, so it also counts a
        ' page whose drawing later fails and is cancelled.
        iCurrPage += 1

        Dim rectBild As Rectangle = e.MarginBounds


        ' ***********************************
        ' ***** Formularameter laden ********

        Dim sText As String = ""

        Dim sZul_VA As String
        Dim sZul_GG As String
        Dim sZul_HA As String


        ' ***********************************
        ' ***** Logo nach rechts oben *******


        Dim g As System.Drawing.Graphics = e.Graphics

        ' The offsets cancel out at the far edges. The frame's bottom lands at offSetY + 10 +
        ' BlattHoehe - offSetY - 15 = BlattHoehe - 5 on the page, and its right edge at
        ' BlattBreite - 3, whatever the offsets are. For example, offSetX 10 gives a frame that
        ' starts 12 mm from the left.
        Dim frameX As Double = offSetX + 2
        Dim frameY As Double = offSetY + 10
        Dim frameW As Double = BlattBreite - offSetX - 5
        Dim frameH As Double = BlattHoehe - offSetY - 15

        ' New Rectangle has location (0,0), so rFrame.Top and rFrame.Left are 0, and Right and
        ' Bottom equal Width and Height. Code further down relies on this.
        Dim rClipping As New Rectangle
        Dim rPageSize As New Rectangle
        Dim rFrame As New Rectangle

        rClipping.Width = BlattBreite + 2 ' iPageWidth
        rClipping.Height = BlattHoehe + 2 ' iPageHeight

        ' Storing a Double in an Integer width rounds to the nearest whole millimetre, and .5 goes
        ' to the even number. For example, 271.5 becomes 272, so the frame may differ from frameW
        ' by up to half a millimetre.
        rFrame.Width = frameW
        rFrame.Height = frameH

        ' Must come before SetClip and all drawing. From here on, clip sizes, pen widths such as
        ' 0.3, coordinates and MeasureString widths are all in millimetres.
        g.PageUnit = GraphicsUnit.Millimeter


        ' The clip is set while the transform is still the identity, so it covers the page from
        ' its origin to BlattBreite + 2 by BlattHoehe + 2. The footer text drawn just below the
        ' frame (around BlattHoehe - 4) still lies inside it.
        g.SetClip(rClipping)

        ' After this call, x 5 means 5 mm right of the frame's left edge, and every later
        ' coordinate is relative to the frame.
        g.TranslateTransform(frameX, frameY) ' to point at which you want to anchor the drawing


        Dim penRechteck As New Pen(Black, 0.3)
        g.DrawRectangle(penRechteck, rFrame)

        ' Separates a footer band 13 mm tall at the bottom of the frame. The name from the
        ' settings file is drawn inside it at Bottom - 10.
        g.DrawLine(penRechteck, 0, rFrame.Bottom - 13, rFrame.Width, rFrame.Bottom - 13)

        Dim toffset As Integer = 0

        ' rFrame.Top is always 0 here, so this tests whether the frame is shorter than 172 mm.
        ' The lowest table line sits at Top + 153 and must stay above the footer band that starts
        ' 19 mm above the bottom. For example, a frame 165 mm high gives toffset = 172 - 165 = 7,
        ' so every table row moves up 7 mm. Any frame 162 mm high or less stops at the 10 mm cap.
        If rFrame.Top + 153 > rFrame.Bottom - 19 Then
            ' Fläche reicht nicht aus
            toffset = (rFrame.Top + 153) - (rFrame.Bottom - 19)
            If toffset > 10 Then
                toffset = 10
            End If

        End If

        Dim pImg As System.Drawing.Image

        ' The picture is stretched to 152 x 77 mm at (100, 30), so it covers x 100 to 252 and y 30
        ' to 107. The texts in the Zeichnung region sit at fixed points inside this area, and
        ' toffset does not move them. Moving or resizing the picture means moving those texts too.
        pImg = PrintGetPicture("PictureBox2")
        If Not (pImg Is Nothing) Then
            Dim ww As Integer = 152
            Dim wh As Integer = 77
            g.DrawImage(pImg, 100, 30, ww, wh)
        End If

#Region "Firmenlogo"

        ' Key/value store filled from settings.dat. It is read again on every printed page, so
        ' changes to the file show up on the next print.
        Dim cEGList As New cls_PropertyBag(Of String, String)
        Dim cEinstellungen As EinstellungenDialog

        Dim EGFilename As String = AppDomain.CurrentDomain.BaseDirectory
        EGFilename &= "settings.dat"

        ' If the file is missing, a default settings file is written first so that
        ' ReadContentsFromFile below has a file to load.
        If Not File.Exists(EGFilename) Then
            cEinstellungen = New EinstellungenDialog
            cEinstellungen.ErzeugeStandardEinstellungsFile(EGFilename)
        End If

        cEGList.ReadContentsFromFile(EGFilename)

        Dim FirmaName As String = ""

        ' Drawn bold at 16 pt at x 5, 10 mm above the frame bottom, inside the footer band.
        FirmaName = cEGList.GetValue("Text", "FirmenName")
        g.DrawString(FirmaName, New Font("Microsoft Sans Serif", 16, FontStyle.Bold),
                     New SolidBrush(Black), 5, rFrame.Bottom - 10)

        FirmaName = ""
        FirmaName = cEGList.GetValue("Text", "FirmenLogo")

        ' An empty FirmenLogo value or a path that does not exist skips the logo without any
        ' message.
        If Not FirmaName = String.Empty AndAlso IO.File.Exists(FirmaName) Then
            ' A Bitmap built from a file keeps that file open until Dispose is called further
            ' down.
            Dim Logo As System.Drawing.Bitmap = New Bitmap(FirmaName)

            Dim dimX As Single
            Dim dimY As Single

            Dim iWidth As Integer
            Dim iHeight As Integer

            If Not (Logo Is Nothing) Then
                ' Converts pixels to millimetres: 254 / dpi gives tenths of a millimetre per
                ' pixel, and dividing by 10 gives millimetres. For example, 300 px at 96 dpi gives
                ' 2.6458 * 300 / 10 = 79.375 mm, which is stored as 79 in iWidth.
                dimX = (254 / Logo.HorizontalResolution) * Logo.Width / 10
                dimY = (254 / Logo.VerticalResolution) * Logo.Height / 10

                iWidth = dimX
                iHeight = dimY

                Dim xx As Integer = iWidth
                Dim yy As Integer = iHeight

                ' The logo must fit a box 50 mm wide and 30 mm high, with its top-right corner 2
                ' mm inside the frame's top-right corner. A logo that already fits is drawn at its
                ' own physical size.
                If iWidth <= 50 And iHeight <= 30 Then
                    g.DrawImage(Logo, rFrame.Right - iWidth - 2, rFrame.Top + 2, iWidth, iHeight)
                ElseIf iWidth > 50 Then
                    xx = iWidth / (iWidth / 50)
                    yy = iHeight / (iWidth / 50)
                    iWidth = xx
                    iHeight = yy
                    ' If the height is still over 30 mm, both sides are scaled again so the height
                    ' becomes 30. For example, 100 x 80 mm first becomes 50 x 40, then 30 high and
                    ' 50 / 1.333 = 37.5 wide, which rounds to 38.
                    If yy > 30 Then
                        Dim zz As Integer = yy / (yy / 30)
                        Dim xxx As Integer = xx / (yy / 30)
                        iWidth = xxx
                        iHeight = zz
                    End If
                    g.DrawImage(Logo, rFrame.Right - iWidth - 2, rFrame.Top + 2, iWidth, iHeight)
                ElseIf iHeight > 30 Then
                    xx = iWidth / (iHeight / 30)
                    yy = iHeight / (iHeight / 30)
                    iWidth = xx
                    iHeight = yy
                    If xx > 50 Then
                        Dim zz As Integer = yy / (yy / 50)
                        Dim xxx As Integer = xx / (yy / 50)
                        iWidth = xxx
                        iHeight = zz
                    End If
                    g.DrawImage(Logo, rFrame.Right - iWidth - 2, rFrame.Top + 2, iWidth, iHeight)
                End If
                ' Releases the image file that the Bitmap held open since it was loaded.
                Logo.Dispose()
            End If
        End If

#End Region

#Region "Datum und Filename"

        ' The current date and time in the current culture's format, followed by the selected
        ' tab's name passed through GetFileNameWithoutPath. It is printed at 7 pt, 1 mm below the
        ' frame, outside it.
        sText = CStr(DateTime.Now) & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        g.DrawString(sText, New Font("Microsoft Sans Serif", 7),
                    New SolidBrush(Black), 0, rFrame.Bottom + 1)

        ' Right-aligned so its right edge lands 1 mm beyond the frame's right edge, on the same
        ' baseline as the date line.
        sText = "AXLE-LOAD 2.0"
        Dim textsize2 As SizeF = g.MeasureString(sText, New Font("Microsoft Sans Serif", 7))
        ' The measured width passes through a String and back through CDbl. Both steps use the
        ' current culture, so the number comes back unchanged.
        Dim sText2 As String = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 7),
                    New SolidBrush(Black), rFrame.Width + 1 - CDbl(sText2), rFrame.Bottom + 1)

#End Region


#Region "Am Kopf des Blattes"

        ' The title line is a fixed word followed by the texts of Label43 and Label1, separated by
        ' spaces.
        sText = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold),
                        New SolidBrush(Black), 5, rFrame.Top + 5)

        sText = PrintGetTextBox("TextKunde")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 10),
                        New SolidBrush(Black), 5, rFrame.Top + 10)

        sText = PrintGetTextBox("TextFzg")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 10),
                        New SolidBrush(Black), 5, rFrame.Top + 16)

        ' The three values are printed in one combined line below. An empty text box becomes
        ' "____" so that a blank still shows on paper.
        sZul_VA = PrintGetTextBox("TextZulVA")
        sZul_HA = PrintGetTextBox("TextZulHA")
        sZul_GG = PrintGetTextBox("TextZulGG")

        If sZul_VA = String.Empty Then sZul_VA = "____"
        If sZul_HA = String.Empty Then sZul_HA = "____"
        If sZul_GG = String.Empty Then sZul_GG = "____"

        ' All three values share one 8 pt line at Top + 20, between the vehicle line at Top + 16
        ' and the Aufbau line at Top + 25. A long entry could run toward the frame edge.
        sText = "Zul. Achslast VA: " & sZul_VA & " kg" & " | " & "Zul. Achslast HA: " & sZul_HA & " kg" & " | " & "Zul. GG: " & sZul_GG & " kg"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Black), 5, rFrame.Top + 20)

        sText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 10),
                        New SolidBrush(Black), 5, rFrame.Top + 25)

        sText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 10),
                        New SolidBrush(Black), 5, rFrame.Top + 30)

        sText = "Kühlgerät: " & PrintGetTextBox("TextKuehlGeraet")

        g.DrawString(sText, New Font("Microsoft Sans Serif", 10),
                        New SolidBrush(Black), 5, rFrame.Top + 35)

#End Region

#Region "Legende"

        ' The legend lines are 3 mm apart from Top + 82 to Top + 100. They sit to the left of the
        ' drawing picture, which starts at x 100.
        sText = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Black), 5, rFrame.Top + 82)

        sText = "AL =" & vbTab & "Aufbaulänge außen"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Black), 5, rFrame.Top + 85)

        sText = "WB =" & vbTab & "Radstand"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Black), 5, rFrame.Top + 88)

        sText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Black), 5, rFrame.Top + 91)

        sText = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Black), 5, rFrame.Top + 94)

        sText = "A1 =" & vbTab & "Schwerpunkt des Kühlgerätes"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Black), 5, rFrame.Top + 97)

        sText = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Black), 5, rFrame.Top + 100)

#End Region

#Region "Achsberechnung"

        ' Column headers sit at Top + 116. The values under them are right-aligned to x 55
        ' (Gesamt), 133 (VA) and 216 (HA), so each header starts left of its column's right edge.
        sText = "Gewichte"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                        New SolidBrush(Black), 5, rFrame.Top + 116 - toffset)

        sText = "Gesamt"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                        New SolidBrush(Black), 41, rFrame.Top + 116 - toffset)

        sText = "VA"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                        New SolidBrush(Black), 123, rFrame.Top + 116 - toffset)

        sText = "HA"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                        New SolidBrush(Black), 205, rFrame.Top + 116 - toffset)

        Dim penD As New Pen(Black, 0.2)

        ' The separator lines use 120 and 144 without rFrame.Top and rely on Top being 0. If
        ' the frame origin ever moved, they would drift away from the rows drawn at Top + 120 and
        ' Top + 144.
        g.DrawLine(penD, 5, 120 - toffset, rFrame.Right - 20, 120 - toffset)

        ' Row names come from the form's labels. The rows are 4 mm apart from Top + 120 to Top +
        ' 140, and every value column below reuses exactly these six y positions.
        sText = PrintGetLabel("Label80")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 5, rFrame.Top + 120 - toffset)

        sText = PrintGetLabel("Label85")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 5, rFrame.Top + 124 - toffset)

        sText = PrintGetLabel("Label90")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 5, rFrame.Top + 128 - toffset)

        sText = PrintGetLabel("Label95")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 5, rFrame.Top + 132 - toffset)

        sText = PrintGetLabel("Label100")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 5, rFrame.Top + 136 - toffset)

        sText = PrintGetLabel("Label105")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 5, rFrame.Top + 140 - toffset)

        g.DrawLine(penD, 5, 144 - toffset, rFrame.Right - 20, 144 - toffset)


        ' Right-aligns the text by subtracting its measured width from the column edge. For
        ' example, a text 12 mm wide at 9 pt starts at x 43 and ends at x 55.
        sText = PrintGetLabel("Label115") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 55 - CDbl(sText2), rFrame.Top + 120 - toffset)

        sText = PrintGetLabel("Label113") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 55 - CDbl(sText2), rFrame.Top + 124 - toffset)

        sText = PrintGetLabel("Label111") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 55 - CDbl(sText2), rFrame.Top + 128 - toffset)

        sText = PrintGetLabel("Label109") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 55 - CDbl(sText2), rFrame.Top + 132 - toffset)

        sText = PrintGetLabel("Label77") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 55 - CDbl(sText2), rFrame.Top + 136 - toffset)

        sText = PrintGetLabel("Label73") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 55 - CDbl(sText2), rFrame.Top + 140 - toffset)

        ' The Label object itself is fetched, not just its text, so that its on-screen ForeColor
        ' can decide how the total is printed.
        Dim cl As Label = PrintGetLabelSelf("LabelGG")

        If Not (cl.ForeColor = Drawing.Color.Red) Then

            ' The bold total sits at Top + 145, just below the separator at 144, and is
            ' right-aligned to the same x 55 as the rows above.
            textsize2 = g.MeasureString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sText2 = textsize2.Width
            g.DrawString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                     New SolidBrush(Black), 55 - CDbl(sText2), rFrame.Top + 145 - toffset)

            ' Label64 is right-aligned to x 51 and Label65 starts at x 51, so the two texts meet
            ' at one point on row Top + 149.
            sText = PrintGetLabel("Label64")
            textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sText2 = textsize2.Width
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Black), 51 - CDbl(sText2), rFrame.Top + 149 - toffset)

            sText = PrintGetLabel("Label65")
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Black), 51, rFrame.Top + 149 - toffset)

        Else

            ' Same layout as the black branch, but the total and the two texts below it are red.
            textsize2 = g.MeasureString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sText2 = textsize2.Width
            g.DrawString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                     New SolidBrush(Red), 55 - CDbl(sText2), rFrame.Top + 145 - toffset)

            ' The marker goes 6 mm left of where the red total starts (49 - width, against 55 -
            ' width). The Integer conversion rounds this to whole millimetres.
            pImg = PrintGetPicture("PictureBox3")
            If Not (pImg Is Nothing) Then
                Dim ww As Integer = 49 - CDbl(sText2)
                g.DrawImage(pImg, ww, rFrame.Top + 145 - toffset)
            End If

            sText = PrintGetLabel("Label64")
            textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sText2 = textsize2.Width
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Red), 51 - CDbl(sText2), rFrame.Top + 149 - toffset)

            sText = PrintGetLabel("Label65")
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Red), 51, rFrame.Top + 149 - toffset)

        End If


        ' The percentage text starts at x 57, 2 mm right of the total column's right edge, on the
        ' total row.
        sText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 57, rFrame.Top + 145 - toffset)

        ' The middle block has two left-aligned columns at x 57 and 85 on rows Top + 124 to Top +
        ' 140. Row Top + 120 has no entry here.
        sText = PrintGetLabel("Label127")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 57, rFrame.Top + 124 - toffset)

        sText = PrintGetLabel("Label132")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 85, rFrame.Top + 124 - toffset)

        sText = PrintGetLabel("Label126")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 57, rFrame.Top + 128 - toffset)

        sText = PrintGetLabel("Label131")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 85, rFrame.Top + 128 - toffset)

        sText = PrintGetLabel("Label125")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 57, rFrame.Top + 132 - toffset)

        sText = PrintGetLabel("Label130")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 85, rFrame.Top + 132 - toffset)

        sText = PrintGetLabel("Label124")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 57, rFrame.Top + 136 - toffset)

        sText = PrintGetLabel("Label129")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 85, rFrame.Top + 136 - toffset)

        sText = PrintGetLabel("Label118")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 57, rFrame.Top + 140 - toffset)

        sText = PrintGetLabel("Label128")
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 85, rFrame.Top + 140 - toffset)

        'VA

        sText = PrintGetLabel("Label78") & " kg"
        ' The VA column follows the same scheme as the total column, with its right edge at x 133
        ' on the same six row positions.
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 133 - CDbl(sText2), rFrame.Top + 120 - toffset)

        sText = PrintGetLabel("Label83") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 133 - CDbl(sText2), rFrame.Top + 124 - toffset)

        sText = PrintGetLabel("Label88") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 133 - CDbl(sText2), rFrame.Top + 128 - toffset)

        sText = PrintGetLabel("Label93") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 133 - CDbl(sText2), rFrame.Top + 132 - toffset)

        sText = PrintGetLabel("Label98") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 133 - CDbl(sText2), rFrame.Top + 136 - toffset)

        sText = PrintGetLabel("Label103") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 133 - CDbl(sText2), rFrame.Top + 140 - toffset)


        ' This row name shares the total row Top + 145 with the three bold totals.
        sText = "Total:"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 5, rFrame.Top + 145 - toffset)

        ' cl is reused for the VA total. It is checked for red the same way as LabelGG.
        cl = PrintGetLabelSelf("LabelVA")

        ' Set only in the red branch, where it holds the marker's x position.
        Dim pp As Integer

        If Not (cl.ForeColor = Drawing.Color.Red) Then

            textsize2 = g.MeasureString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sText2 = textsize2.Width
            g.DrawString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                     New SolidBrush(Black), 133 - CDbl(sText2), rFrame.Top + 145 - toffset)

            ' Label57 is right-aligned to x 129 and the Label35 text starts at x 129, so the pair
            ' meets there on row Top + 149.
            sText = PrintGetLabel("Label57")
            textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sText2 = textsize2.Width
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Black), 129 - CDbl(sText2), rFrame.Top + 149 - toffset)

            ' ab Achslast 9999, oder 999.99 PLW

            sText = PrintGetLabel("Label35")
            ' A text shorter than 20 characters is printed on one line. A longer one is split at
            ' commas into two lines.
            If sText.Length < 20 Then
                g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Black), 129, rFrame.Top + 149 - toffset)
            Else
                ' A text of 20 or more characters must contain a comma. Without one, sTT(1) raises
                ' an error, the handler cancels the page, and the message box appears. Text after
                ' a second comma is not printed.
                Dim sTT As String() = sText.Split(",")
                g.DrawString(sTT(0), New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Black), 129, rFrame.Top + 149 - toffset)
                ' The second part is printed in red one row lower, at Top + 153 and x 120. This is
                ' the lowest row of the table, the one the toffset calculation keeps clear of the
                ' footer band.
                g.DrawString(sTT(1), New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Red), 120, rFrame.Top + 153 - toffset)
                pImg = PrintGetPicture("PictureBox3")
                If Not (pImg Is Nothing) Then
                    ' The y position omits rFrame.Top and relies on Top being 0. Without a
                    ' size, DrawImage uses the image's own physical size.
                    g.DrawImage(pImg, 115, 153 - toffset)
                End If
            End If


        Else

            ' The red total is right-aligned to x 133 like the black one. Only the colour and the
            ' added marker differ.
            textsize2 = g.MeasureString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sText2 = textsize2.Width
            g.DrawString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                     New SolidBrush(Red), 133 - CDbl(sText2), rFrame.Top + 145 - toffset)

            pImg = PrintGetPicture("PictureBox3")
            If Not (pImg Is Nothing) Then
                ' The marker's left edge is 6 mm before the start of the red total, mirroring the
                ' 49 and 210 offsets used in the other two columns.
                pp = 127 - CDbl(sText2)
                g.DrawImage(pImg, pp, rFrame.Top + 145 - toffset)
            End If

            sText = PrintGetLabel("Label57")
            textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sText2 = textsize2.Width
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Red), 129 - CDbl(sText2), rFrame.Top + 149 - toffset)

            ' ab Achslast 9999, oder 999.99 PLW

            sText = PrintGetLabel("Label35")
            If sText.Length < 20 Then
                g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Red), 129, rFrame.Top + 149 - toffset)
            Else
                ' In this red branch a long text still prints its first part in black, and only
                ' the part after the comma is red. A short text is printed entirely in red.
                Dim sTT As String() = sText.Split(",")
                g.DrawString(sTT(0), New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Black), 129, rFrame.Top + 149 - toffset)
                g.DrawString(sTT(1), New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Red), 120, rFrame.Top + 153 - toffset)
                pImg = PrintGetPicture("PictureBox3")
                If Not (pImg Is Nothing) Then
                    g.DrawImage(pImg, 115, 153 - toffset)
                End If
            End If


        End If

        ' The percentage for VA starts at x 135, 2 mm right of the VA column edge, on the total
        ' row.
        sText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                    New SolidBrush(Black), 135, rFrame.Top + 145 - toffset)

        'HA

        sText = PrintGetLabel("Label74") & " kg"
        ' The HA column uses the same row positions, with its right edge at x 216.
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 216 - CDbl(sText2), rFrame.Top + 120 - toffset)

        sText = PrintGetLabel("Label81") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 216 - CDbl(sText2), rFrame.Top + 124 - toffset)

        sText = PrintGetLabel("Label86") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 216 - CDbl(sText2), rFrame.Top + 128 - toffset)

        sText = PrintGetLabel("Label91") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 216 - CDbl(sText2), rFrame.Top + 132 - toffset)

        sText = PrintGetLabel("Label96") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 216 - CDbl(sText2), rFrame.Top + 136 - toffset)

        sText = PrintGetLabel("Label101") & " kg"
        textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sText2 = textsize2.Width

        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 216 - CDbl(sText2), rFrame.Top + 140 - toffset)

        ' cl now holds the HA total label. Its red fore color picks the branch below.
        cl = PrintGetLabelSelf("LabelHA")

        If Not (cl.ForeColor = Drawing.Color.Red) Then

            textsize2 = g.MeasureString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sText2 = textsize2.Width
            g.DrawString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                     New SolidBrush(Black), 216 - CDbl(sText2), rFrame.Top + 145 - toffset)

            ' Label58 is right-aligned to x 212 and Label53 starts there, so they join at x 212 on
            ' row Top + 149.
            sText = PrintGetLabel("Label58")
            textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sText2 = textsize2.Width
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Black), 212 - CDbl(sText2), rFrame.Top + 149 - toffset)

            sText = PrintGetLabel("Label53")
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Black), 212, rFrame.Top + 149 - toffset)

        Else

            textsize2 = g.MeasureString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sText2 = textsize2.Width
            g.DrawString(cl.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                     New SolidBrush(Red), 216 - CDbl(sText2), rFrame.Top + 145 - toffset)

            pImg = PrintGetPicture("PictureBox3")
            If Not (pImg Is Nothing) Then
                ' The marker goes 6 mm left of the red HA total (210 - width, against 216 -
                ' width).
                Dim ww As Integer = 210 - CDbl(sText2)
                g.DrawImage(pImg, ww, rFrame.Top + 145 - toffset)
            End If

            sText = PrintGetLabel("Label58")
            textsize2 = g.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sText2 = textsize2.Width
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Red), 212 - CDbl(sText2), rFrame.Top + 149 - toffset)

            sText = PrintGetLabel("Label53")
            g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                     New SolidBrush(Red), 212, rFrame.Top + 149 - toffset)

        End If

        ' The percentage for HA starts at x 218, 2 mm right of the HA column edge.
        sText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Black), 218, rFrame.Top + 145 - toffset)

#End Region

#Region "Zeichnung"

        ' *******************************************************
        ' ************ Text in der Zeichnung ********************

        Dim sf As New StringFormat

        ' With centred alignment, the x passed to DrawString is the middle of the text.
        ' LabelZeichnungA1 and Label61 are drawn without sf, so their x is where the text starts.
        sf.Alignment = StringAlignment.Center

        ' The axis names sit at fixed points inside the drawing picture at (100, 30). They do not
        ' move with toffset.
        sText = "VA"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 125, rFrame.Top + 92, sf)

        sText = "HA"
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 207, rFrame.Top + 92, sf)

        ' Dimension values are centred over fixed points of the drawing. A wider text grows
        ' equally to both sides.
        sText = PrintGetLabel("LabelZeichnungZ")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 130, rFrame.Top + 29, sf)


        sText = PrintGetLabel("LabelZeichnungLaenge")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 189, rFrame.Top + 29, sf)


        sText = PrintGetLabel("LabelZeichnungA1")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 135, rFrame.Top + 49)

        sText = PrintGetLabel("LabelZeichnungA2")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 237, rFrame.Top + 61, sf)

        sText = PrintGetLabel("Label33")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                                    New SolidBrush(Black), 189, rFrame.Top + 61, sf)

        sText = PrintGetLabel("Label61")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 7),
                                    New SolidBrush(Black), 135, rFrame.Top + 74)


        sText = PrintGetLabel("LabelZeichnungX1")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 158, rFrame.Top + 96, sf)

        sText = PrintGetLabel("LabelZeichnungX2")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 198, rFrame.Top + 96, sf)

        sText = PrintGetLabel("LabelZeichnungWB")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 168, rFrame.Top + 101, sf)

        ' ab Achslast 9999, oder 999.99 PLW
        Dim lZU As Label = PrintGetLabelSelf("LabelZeichnungUeberhang")
        ' Same colour rule as the totals: a red on-screen label prints red and adds the marker.
        If Not (lZU.ForeColor = Red) Then
            g.DrawString(lZU.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Black), 226, rFrame.Top + 96, sf)
        Else
            g.DrawString(lZU.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                                    New SolidBrush(Red), 226, rFrame.Top + 96, sf)
            pImg = PrintGetPicture("PictureBox3")
            If Not (pImg Is Nothing) Then
                ' The marker sits at Top + 90, above the red text at Top + 96, and its left edge
                ' is at the x where that text is centred.
                g.DrawImage(pImg, 226, rFrame.Top + 90)
            End If
        End If

        ' Printed centred under the overhang value at Top + 100, with a space on both sides of the
        ' percent sign.
        sText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        g.DrawString(sText, New Font("Microsoft Sans Serif", 8),
                                    New SolidBrush(Black), 226, rFrame.Top + 100, sf)


#End Region

        ' Leaves before the handler label. Without this, a successful page would fall into the
        ' handler, cancel the job and show the failure message.
        Exit Sub

PrintDocument2AKuehlUnterfalt_PrintPageError:

        ' The print job is cancelled and a message with the error description is shown. The error
        ' is not raised again.
        e.Cancel = True
        ' Err.Description holds the text of the error that jumped here, for example the index
        ' error from a long Label35 text without a comma.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

End Class
