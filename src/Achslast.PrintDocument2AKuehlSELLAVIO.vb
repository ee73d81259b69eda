' Draws the single printed page of the axle-load report: a millimetre-based frame with header
' data, the vehicle drawing with its dimension labels laid over it, a legend, and a weight table
' with total, front-axle (VA) and rear-axle (HA) columns. Every value is read by control name from
' the form's own labels, text boxes and picture boxes at print time, so the page reflects what the
' screen currently shows. The company name and logo come from settings.dat beside the executable,
' and that file is created with defaults first if it is missing. A screen label shown in red
' switches its printed value to red and adds a warning image.
Option Strict Off
Option Explicit On
Partial Public Class Achslast
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs as the PrintPage event of PrintDocument2AKuehlSELLAVIO. HasMorePages is never set, so
    ''' it keeps its default of False and the job ends after this one page. Positions are fixed
    ''' millimetre offsets from the frame's top-left corner; only the weight table moves, shifted up
    ''' by DownSize.
    ''' </summary>
    Private Sub PrintDocument2AKuehlSELLAVIO_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2AKuehlSELLAVIO.PrintPage
        ' A runtime error anywhere below jumps to errorhandler at the end, for example when the
        ' logo file cannot be loaded as a bitmap.
        On Error GoTo errorhandler

        ' Receives the comma-separated parts of Label35 when that text is too long for one table
        ' cell.
        Dim arr() As String
        Dim imgLogo As Image

        ' iCurrPage is class-level state, so it keeps counting across pages and print jobs until
        ' other code resets it; this handler only increments it.
        iCurrPage = iCurrPage + 1
        ' Hintergrund (Rahmen usw.) zeichnen

        Dim drawingArea As Rectangle = e.MarginBounds
        ' Rect1 keeps X and Y at 0, so the clip covers the sheet plus 2 mm from the untranslated
        ' origin. It is set before TranslateTransform, so the offsets do not move the clip.
        Dim Rect1 As Rectangle
        Rect1.Width = BlattBreite + 2
        Rect1.Height = BlattHoehe + 2
        ' Rect3 is the drawn frame. Its X and Y stay 0, so Top is 0 and Bottom equals Height, and
        ' every later "Rect3.Top + n" is simply n mm below the translated origin.
        Dim Rect3 As Rectangle

        ' Permitted axle and gross weights as typed, replaced by "____" further down when left
        ' empty.
        Dim xt_zul_va As String
        Dim xt_zul_ha As String
        Dim xt_zul_gg As String


        ' Full path of settings.dat, which supplies the company name and logo path.
        Dim m_szSettingsFile As String

        ' The frame is the sheet size minus the offsets, less a further 5 mm in width and 15 mm in
        ' height. Example: BlattHoehe 210 and offSetY 5 give a Height of 190 mm.
        Rect3.Width = BlattBreite - offSetX - 5
        Rect3.Height = BlattHoehe - offSetY - 15
        Dim pagex As Double
        Dim pagey As Double
        Dim m_szText As String = ""
        Dim DownSize As Integer = 0
        Dim imgBild As Image = Nothing

        ' Origin shift for everything drawn: 2 mm right of offSetX and 10 mm below offSetY.
        pagex = offSetX + 2
        pagey = offSetY + 10

        ' From here on, coordinates, rectangle sizes, pen widths and MeasureString results are all
        ' in millimetres. Font sizes stay in points because the Font constructor used here
        ' defaults to GraphicsUnit.Point.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        e.Graphics.SetClip(Rect1)
        e.Graphics.TranslateTransform(CSng(pagex), CSng(pagey))
        ' Frame outline with a 0.3 mm pen, its corner at the translated origin.
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), Rect3)


        ' Footer separator 13 mm above the frame bottom. The company name goes in the band between
        ' this line and the frame edge.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, Rect3.Bottom - 13, Rect3.Width, Rect3.Bottom - 13)
        DownSize = 0
        ' 183 mm (32+74+26+16+35) of content must fit above Bottom - 19. DownSize is the overflow,
        ' capped at 10. Height 190: 183 - 171 = 12, capped to 10. Height 200: 183 - 181 = 2.
        ' Height 202 or more: 0.
        If Rect3.Top + 32 + 74 + 26 + 16 + 35 > Rect3.Bottom - 19 Then
            DownSize = (Rect3.Top + 32 + 74 + 26 + 16 + 35) - (Rect3.Bottom - 19)
            If DownSize > 10 Then DownSize = 10
        End If


        ' Vehicle drawing from PictureBox2, stretched to 152 x 77 mm at x 100, y 30 whatever its
        ' aspect ratio. The dimension labels drawn near the end (x 125 to 247, y 29 to 101) fall
        ' over this area.
        imgBild = PrintGetPicture("PictureBox2")
        If Not imgBild Is Nothing Then
            Dim wp As Integer = 152
            Dim hp As Integer = 77
            e.Graphics.DrawImage(imgBild, 100, 30, wp, hp)
        End If


        'Logo einfügen
        'Stanadardeinstellungen zurücklesen
        Dim extPropertyBag As New cls_PropertyBag(Of String, String)
        ' Settings are read from the application base directory, not from the current working
        ' directory.
        m_szSettingsFile = AppDomain.CurrentDomain.BaseDirectory
        m_szSettingsFile = String.Concat(m_szSettingsFile, "settings.dat")
        'Einstellung lesen
        If IO.File.Exists(m_szSettingsFile) = False Then
            ' Writes a default settings file first, so the following ReadContentsFromFile always
            ' has a file to read.
            Dim einstellDialog As EinstellungenDialog = New EinstellungenDialog
            einstellDialog.ErzeugeStandardEinstellungsFile(m_szSettingsFile)
        End If
        extPropertyBag.ReadContentsFromFile(m_szSettingsFile)

        ' Company name in 16 pt bold, 5 mm in from the left and 10 mm above the frame bottom.
        m_szText = extPropertyBag.GetValue("Text", "FirmenName")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, Rect3.Bottom - 10)


        'Logo zeichnen
        m_szText = ""
        ' Logo path from the same "Text" group. Drawing is skipped when the value is empty or no
        ' such file exists.
        m_szText = extPropertyBag.GetValue("Text", "FirmenLogo")
        If Not m_szText = String.Empty Then
            If Not IO.File.Exists(m_szText) = False Then
                imgLogo = New Bitmap(m_szText)
                If Not imgLogo Is Nothing Then
                    ' Converts pixels to millimetres (25.4 mm per inch divided by dpi, times
                    ' pixels). A 1000 px wide image at 100 dpi gives 254 mm. Storing the result in
                    ' an Integer rounds it.
                    Dim w As Integer = 254 / imgLogo.HorizontalResolution * imgLogo.Width / 10
                    Dim h As Integer = 254 / imgLogo.VerticalResolution * imgLogo.Height / 10

                    Dim nw As Integer = w
                    Dim nh As Integer = h

                    ' The logo must fit a 50 x 30 mm box while keeping its aspect ratio. An image
                    ' already inside that box is drawn at its physical size.
                    If w <= 50 And h <= 30 Then
                        ' Bild beibehalten
                        ' nichts muss getan werden
                    ElseIf w > 50 Then
                        ' Width is reduced to 50 first and height by the same factor. Example: 254
                        ' x 76 mm, factor 5.08, gives 50 x 15 mm.
                        nw = w / (w / 50)
                        nh = h / (w / 50)
                        w = nw
                        h = nh
                        ' Second pass if the width-scaled logo is still taller than 30 mm.
                        ' Example: 100 x 80 mm becomes 50 x 40, then factor 40/30 gives 38 x 30
                        ' mm.
                        If nh > 30 Then
                            Dim nh2 As Integer = nh / (nh / 30)
                            Dim nw2 As Integer = nw / (nh / 30)
                            w = nw2
                            h = nh2
                        End If
                    ElseIf h > 30 Then
                        ' Reached only when the width is at most 50 and the height exceeds 30.
                        ' Height is scaled to 30 and width by the same factor. Example: 40 x 60
                        ' mm, factor 2, gives 20 x 30 mm.
                        nw = w / (h / 30)
                        nh = h / (h / 30)
                        w = nw
                        h = nh
                        If nw > 50 Then
                            Dim nh2 As Integer = nh / (nh / 50)
                            Dim nw2 As Integer = nw / (nh / 50)
                            w = nw2
                            h = nh2
                        End If
                    End If
                    ' Logo goes in the top-right corner, 2 mm in from the frame's right and top
                    ' edges.
                    e.Graphics.DrawImage(imgLogo, Rect3.Right - w - 2, Rect3.Top + 2, w, h)
                End If
                ' Disposing releases the bitmap and the file handle it holds on the logo file. It
                ' runs only on the path where the file existed and was loaded.
                imgLogo.Dispose()

            End If
        End If
        ' Footer line just below the frame: current date and time, then the selected tab's name
        ' passed through GetFileNameWithoutPath.
        m_szText = Date.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, Rect3.Bottom + 1)


        Dim stringToPrint As String = "AXLE-LOAD 2.0"
        Dim stringSize As System.Drawing.SizeF
        Dim breiteString As String

        ' MeasureString returns the width in millimetres because of the page unit. Drawing at
        ' Width + 1 - width right-aligns the program name so it ends 1 mm past the frame's right
        ' edge.
        stringSize = e.Graphics.MeasureString(stringToPrint, New Font("Microsoft Sans Serif", 7))
        ' breiteString holds a number as text. With Option Strict Off, expressions like "55 -
        ' breiteString" convert it back to a number implicitly. The same right-alignment pattern
        ' is used for every table cell below.
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(stringToPrint, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), Rect3.Width + 1 - breiteString, Rect3.Bottom + 1)

        ' Title line in 11 pt bold: fixed text followed by two form labels.
        m_szText = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, Rect3.Top + 5)

        ' Header block rows are stacked at 10, 16, 20, 25, 30 and 35 mm below the frame top.
        m_szText = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, Rect3.Top + 10)

        m_szText = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, Rect3.Top + 16)

        xt_zul_va = PrintGetTextBox("TextZulVA")
        xt_zul_ha = PrintGetTextBox("TextZulHA")
        xt_zul_gg = PrintGetTextBox("TextZulGG")
        ' A blank permitted weight prints as an underscore placeholder rather than as an empty
        ' gap.
        If xt_zul_va = String.Empty Then
            xt_zul_va = "____"
        End If
        If xt_zul_ha = String.Empty Then
            xt_zul_ha = "____"
        End If
        If xt_zul_gg = String.Empty Then
            xt_zul_gg = "____"
        End If

        ' All three permitted weights share one 8 pt line, separated by vertical bars.
        m_szText = "Zul. Achslast VA: " & xt_zul_va & " kg | " & "Zul. Achslast HA: " & xt_zul_ha & " kg | Zul. GG: " & xt_zul_gg & " kg"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Rect3.Top + 20)

        m_szText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, Rect3.Top + 25)

        m_szText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, Rect3.Top + 30)

        ' Kühlgerät
        m_szText = "Kühlgerät: " & PrintGetTextBox("TextKuehlGeraet")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, Rect3.Top + 35)

        ' Legend of eight symbol rows, 3 mm apart from 82 to 103 mm, with a tab between each
        ' symbol and its meaning. DownSize does not move the legend.
        m_szText = "Z =" & Chr(9) & "Mitte VA bis Aufbaubeginn"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Rect3.Top + 82)

        m_szText = "AL =" & Chr(9) & "Aufbaulänge außen"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Rect3.Top + 85)


        m_szText = "Y =" & Chr(9) & "Breite der Ladebordwand"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Rect3.Top + 88)

        m_szText = "WB =" & Chr(9) & "Radstand"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Rect3.Top + 91)

        m_szText = "X1 =" & Chr(9) & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Rect3.Top + 94)

        m_szText = "X2 =" & Chr(9) & "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Rect3.Top + 97)

        m_szText = "A1 =" & Chr(9) & "Schwerpunkt des Kühlgerätes"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Rect3.Top + 100)

        m_szText = "A2 =" & Chr(9) & "Schwerpunkt der Ladebordwand"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Rect3.Top + 103)

        m_szText = "Gewichte"
        ' Table headings sit at 116 mm minus DownSize. Label column at x 5, total column at 41, VA
        ' at 123, HA at 205.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, Rect3.Top + 116 - DownSize)

        m_szText = "Gesamt"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, Rect3.Top + 116 - DownSize)


        m_szText = "VA"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, Rect3.Top + 116 - DownSize)

        m_szText = "HA"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 205, Rect3.Top + 116 - DownSize)

        ' Linie ziehen
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - DownSize, Rect3.Right - 20, 120 - DownSize)
        ' Row captions: six rows 4 mm apart from 120 to 140 mm, each shifted up by DownSize like
        ' every table row.
        m_szText = PrintGetLabel("Label80")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Rect3.Top + 120 - DownSize)

        m_szText = PrintGetLabel("Label85")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Rect3.Top + 124 - DownSize)

        m_szText = PrintGetLabel("Label90")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Rect3.Top + 128 - DownSize)

        m_szText = PrintGetLabel("Label95")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Rect3.Top + 132 - DownSize)

        m_szText = PrintGetLabel("Label100")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Rect3.Top + 136 - DownSize)

        m_szText = PrintGetLabel("Label105")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Rect3.Top + 140 - DownSize)

        ' Größere Linie
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - DownSize, Rect3.Right - 20, 144 - DownSize)


        'A1 ======================================================================================================================
        m_szText = PrintGetLabel("Label115") & " kg"
        ' Total column values are right-aligned so they end at x 55. A value 12 mm wide starts at
        ' x 43.
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - breiteString, Rect3.Top + 120 - DownSize)

        'A2 ======================================================================================================================
        m_szText = PrintGetLabel("Label113") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - breiteString, Rect3.Top + 124 - DownSize)

        'B1B2 ======================================================================================================================
        m_szText = PrintGetLabel("Label111") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - breiteString, Rect3.Top + 128 - DownSize)

        'B1B2rad ======================================================================================================================
        m_szText = PrintGetLabel("Label109") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - breiteString, Rect3.Top + 132 - DownSize)

        'Fahrzeug Ok ======================================================================================================================
        m_szText = PrintGetLabel("Label77") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - breiteString, Rect3.Top + 136 - DownSize)

        'Geplante Beladung ======================================================================================================================
        m_szText = PrintGetLabel("Label73") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - breiteString, Rect3.Top + 140 - DownSize)

        ' Gesamtgewicht
        Dim LabelR As System.Windows.Forms.Label
        ' LabelGG supplies both the printed total and, through its ForeColor, the choice between
        ' the black and red layouts below.
        LabelR = PrintGetLabelSelf("LabelGG")


        ' Compares Color structures. Color.Red is a named color, so this is true unless the
        ' label's ForeColor is that same named color value.
        If LabelR.ForeColor <> Color.Red Then

            stringSize = e.Graphics.MeasureString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            breiteString = CStr(stringSize.Width)
            ' Bold total on the summary row at 145 mm.
            e.Graphics.DrawString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - breiteString, Rect3.Top + 145 - DownSize)

            'Ladegew.Vorlad ======================================================================================================================

            m_szText = PrintGetLabel("Label64")
            stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
            breiteString = CStr(stringSize.Width)
            ' Label64 is right-aligned to x 51 and Label65 starts at x 51, so the two texts meet
            ' at x 51 on row 149.
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - breiteString, Rect3.Top + 149 - DownSize)

            m_szText = PrintGetLabel("Label65")
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, Rect3.Top + 149 - DownSize)
        Else
            stringSize = e.Graphics.MeasureString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            breiteString = CStr(stringSize.Width)
            ' Red layout: same positions as the black one, with the total drawn in red.
            e.Graphics.DrawString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - breiteString, Rect3.Top + 145 - DownSize)

            imgBild = PrintGetPicture("PictureBox3")
            If Not imgBild Is Nothing Then
                ' The warning image sits 6 mm left of where the total starts (49 - width against
                ' 55 - width). It is drawn at its own physical size because no size is passed.
                Dim xp As Integer = 49 - breiteString
                e.Graphics.DrawImage(imgBild, xp, Rect3.Top + 145 - DownSize)
            End If


            'Ladegew.Vorlad ======================================================================================================================

            m_szText = PrintGetLabel("Label64")
            stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
            breiteString = CStr(stringSize.Width)
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - breiteString, Rect3.Top + 149 - DownSize)

            m_szText = PrintGetLabel("Label65")
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, Rect3.Top + 149 - DownSize)

        End If

        'ProzGG
        m_szText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        ' Total percentage and its label start just right of the total column, at x 57.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Rect3.Top + 145 - DownSize)

        '.. A1
        'A1VA
        m_szText = PrintGetLabel("Label127")
        ' Axle split of the total column: the VA part is left-aligned at x 57 and the HA part at x
        ' 85, on rows 124 to 140.
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Rect3.Top + 124 - DownSize)

        'A1HA
        m_szText = PrintGetLabel("Label132")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Rect3.Top + 124 - DownSize)

        '.. A1V
        'A1VA
        m_szText = PrintGetLabel("Label126")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Rect3.Top + 128 - DownSize)

        'A1HA
        m_szText = PrintGetLabel("Label131")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Rect3.Top + 128 - DownSize)

        '.. A2
        'A2VA
        m_szText = PrintGetLabel("Label125")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Rect3.Top + 132 - DownSize)

        'A2HA
        m_szText = PrintGetLabel("Label130")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Rect3.Top + 132 - DownSize)

        '.. B1B2 Geplante Beladung
        'B1B2VA
        m_szText = PrintGetLabel("Label124")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Rect3.Top + 136 - DownSize)

        'B1B2HA
        m_szText = PrintGetLabel("Label129")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Rect3.Top + 136 - DownSize)

        '.. B1B2rad Geplante Beladung
        'B1B2VA
        m_szText = PrintGetLabel("Label118")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Rect3.Top + 140 - DownSize)

        'B1B2HA
        m_szText = PrintGetLabel("Label128")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Rect3.Top + 140 - DownSize)

        'B1B2A2 Geplante Beladung ======================================================================================================================
        m_szText = PrintGetLabel("Label78") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        ' VA column values are right-aligned to end at x 133, on the same rows as the total
        ' column.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - breiteString, Rect3.Top + 120 - DownSize)

        'Fahrzeug Ok ======================================================================================================================
        m_szText = PrintGetLabel("Label83") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - breiteString, Rect3.Top + 124 - DownSize)

        m_szText = PrintGetLabel("Label88") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - breiteString, Rect3.Top + 128 - DownSize)

        'Beladung Rad Ok  ======================================================================================================================
        m_szText = PrintGetLabel("Label93") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - breiteString, Rect3.Top + 132 - DownSize)

        'Geplante Beladung ======================================================================================================================
        m_szText = PrintGetLabel("Label98") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - breiteString, Rect3.Top + 136 - DownSize)

        'Geplante Beladung Rad ======================================================================================================================
        m_szText = PrintGetLabel("Label103") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - breiteString, Rect3.Top + 140 - DownSize)

        'Gesamt ======================================================================================================================
        m_szText = "Total:"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Rect3.Top + 145 - DownSize)

        ' LabelVA decides between the black and red layouts for the VA summary, using the same
        ' color test as LabelGG.
        LabelR = PrintGetLabelSelf("LabelVA") 'Beladung 

        If LabelR.ForeColor <> Color.Red Then

            stringSize = e.Graphics.MeasureString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            breiteString = CStr(stringSize.Width)
            e.Graphics.DrawString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - breiteString, Rect3.Top + 145 - DownSize)


            'Ladegew.Vorlad ======================================================================================================================
            m_szText = PrintGetLabel("Label57")
            stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
            breiteString = CStr(stringSize.Width)
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - breiteString, Rect3.Top + 149 - DownSize)

            m_szText = PrintGetLabel("Label35")
            ' Label35 shorter than 20 characters is printed on row 149. Longer text is split at
            ' commas: the first part stays on row 149 and the second part goes red on row 153,
            ' with the warning image beside it. The text needs at least one comma, otherwise
            ' arr(1) raises an error that goes to errorhandler.
            If m_szText.Length < 20 Then
                e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, Rect3.Top + 149 - DownSize)
            Else
                arr = m_szText.Split(",")
                e.Graphics.DrawString(arr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, Rect3.Top + 149 - DownSize)

                e.Graphics.DrawString(arr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, Rect3.Top + 153 - DownSize)
                imgBild = PrintGetPicture("PictureBox3")
                If Not imgBild Is Nothing Then
                    e.Graphics.DrawImage(imgBild, 115, 153 - DownSize)
                End If
            End If
        Else

            stringSize = e.Graphics.MeasureString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            breiteString = CStr(stringSize.Width)
            e.Graphics.DrawString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - breiteString, Rect3.Top + 145 - DownSize)

            imgBild = PrintGetPicture("PictureBox3")
            If Not imgBild Is Nothing Then
                ' Warning image 6 mm left of the red VA total, mirroring the total column.
                Dim xp As Integer = 127 - breiteString
                e.Graphics.DrawImage(imgBild, xp, Rect3.Top + 145 - DownSize)
            End If

            'Ladegew.Vorlad ======================================================================================================================
            m_szText = PrintGetLabel("Label57")
            stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
            breiteString = CStr(stringSize.Width)
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - breiteString, Rect3.Top + 149 - DownSize)

            m_szText = PrintGetLabel("Label35")
            If m_szText.Length < 20 Then
                e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, Rect3.Top + 149 - DownSize)
            Else
                arr = m_szText.Split(",")
                e.Graphics.DrawString(arr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, Rect3.Top + 149 - DownSize)

                e.Graphics.DrawString(arr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, Rect3.Top + 153 - DownSize)
                imgBild = PrintGetPicture("PictureBox3")
                If Not imgBild Is Nothing Then
                    e.Graphics.DrawImage(imgBild, 115, 153 - DownSize)
                End If
            End If


        End If

        'Gesamt ProzVa ======================================================================================================================
        m_szText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        ' VA percentage starts at x 135, just right of the VA column's right edge.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, Rect3.Top + 145 - DownSize)


        'A1H Geplante Beladung ======================================================================================================================
        m_szText = PrintGetLabel("Label74") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        ' HA column values are right-aligned to end at x 216.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - breiteString, Rect3.Top + 120 - DownSize)

        'Fahrzeug Ok ======================================================================================================================
        m_szText = PrintGetLabel("Label81") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - breiteString, Rect3.Top + 124 - DownSize)

        m_szText = PrintGetLabel("Label86") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - breiteString, Rect3.Top + 128 - DownSize)

        'Beladung Rad Ok  ======================================================================================================================
        m_szText = PrintGetLabel("Label91") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - breiteString, Rect3.Top + 132 - DownSize)

        'Geplante Beladung ======================================================================================================================
        m_szText = PrintGetLabel("Label96") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - breiteString, Rect3.Top + 136 - DownSize)

        'Geplante Beladung Rad ======================================================================================================================
        m_szText = PrintGetLabel("Label101") & " kg"
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - breiteString, Rect3.Top + 140 - DownSize)

        ' LabelHA decides between the black and red layouts for the HA summary, using the same
        ' color test.
        LabelR = PrintGetLabelSelf("LabelHA")

        'Beladung 
        If LabelR.ForeColor <> Color.Red Then

            stringSize = e.Graphics.MeasureString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            breiteString = CStr(stringSize.Width)
            e.Graphics.DrawString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - breiteString, Rect3.Top + 145 - DownSize)


            'Ladegew.Vorlad ======================================================================================================================
            m_szText = PrintGetLabel("Label58")
            stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
            breiteString = CStr(stringSize.Width)
            ' Label58 is right-aligned to x 212 and Label53 starts there, so the pair meets at x
            ' 212 on row 149.
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - breiteString, Rect3.Top + 149 - DownSize)
            m_szText = PrintGetLabel("Label53")
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, Rect3.Top + 149 - DownSize)
        Else

            stringSize = e.Graphics.MeasureString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            breiteString = CStr(stringSize.Width)
            e.Graphics.DrawString(LabelR.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - breiteString, Rect3.Top + 145 - DownSize)

            imgBild = PrintGetPicture("PictureBox3")
            If Not imgBild Is Nothing Then
                ' Warning image 6 mm left of the red HA total.
                Dim xp As Integer = 210 - breiteString
                e.Graphics.DrawImage(imgBild, xp, Rect3.Top + 145 - DownSize)
            End If

            'Ladegew.Vorlad ======================================================================================================================
            m_szText = PrintGetLabel("Label58")
            stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 9))
            breiteString = CStr(stringSize.Width)
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - breiteString, Rect3.Top + 149 - DownSize)
            m_szText = PrintGetLabel("Label53")
            e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, Rect3.Top + 149 - DownSize)

        End If

        'Gesamt ProzHA ======================================================================================================================
        m_szText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        ' HA percentage starts at x 218.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, Rect3.Top + 145 - DownSize)


        ' With centered alignment, the x passed to DrawString is the horizontal centre of the text
        ' rather than its left edge.
        Dim centerFormat2 As New StringFormat()
        centerFormat2.Alignment = StringAlignment.Center

        m_szText = "VA"
        ' Axle markers VA and HA are centred at x 125 and 207, 92 mm down, inside the vehicle
        ' drawing's area.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 125, Rect3.Top + 92, centerFormat2)


        m_szText = "HA"
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 207, Rect3.Top + 92, centerFormat2)

        m_szText = PrintGetLabel("LabelZeichnungZ")
        ' Dimension values on the row at 29 mm, just above the drawing's top edge at 30 mm: Z
        ' centred at 130, body length at 189, Y at 247.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 130, Rect3.Top + 29, centerFormat2)

        m_szText = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 189, Rect3.Top + 29, centerFormat2)

        m_szText = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 247, Rect3.Top + 29, centerFormat2)

        m_szText = PrintGetLabel("LabelZeichnungA1")
        ' A1 is left-aligned at x 135 on 49 mm. A2 is right-aligned to end at x 244 on 61 mm.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 135, Rect3.Top + 49)

        m_szText = PrintGetLabel("LabelZeichnungA2")
        stringSize = e.Graphics.MeasureString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
        breiteString = CStr(stringSize.Width)
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 244 - breiteString, Rect3.Top + 61)

        m_szText = PrintGetLabel("Label33")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 189, Rect3.Top + 61, centerFormat2)

        m_szText = PrintGetLabel("Label61")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 135, Rect3.Top + 74)

        m_szText = PrintGetLabel("LabelZeichnungX1")
        ' X1 and X2 are centred at x 158 and 198 on 96 mm. The wheelbase below them is centred at
        ' x 168 on 101 mm.
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 158, Rect3.Top + 96, centerFormat2)
        m_szText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 198, Rect3.Top + 96, centerFormat2)

        m_szText = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 168, Rect3.Top + 101, centerFormat2)

        ' Overhang label follows the same red test as the totals.
        LabelR = PrintGetLabelSelf("LabelZeichnungUeberhang")


        If LabelR.ForeColor <> Color.Red Then

            e.Graphics.DrawString(LabelR.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 228, Rect3.Top + 96, centerFormat2)

        Else

            e.Graphics.DrawString(LabelR.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 228, Rect3.Top + 96, centerFormat2)

            imgBild = PrintGetPicture("PictureBox3")
            If Not imgBild Is Nothing Then
                ' When the overhang is red, the warning image sits at x 228, 90 mm down, above the
                ' overhang value.
                e.Graphics.DrawImage(imgBild, 228, Rect3.Top + 90)
            End If

        End If

        ' Overhang percentage is centred under the overhang value, at 100 mm.
        m_szText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        e.Graphics.DrawString(m_szText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 228, Rect3.Top + 100, centerFormat2)

        ' Normal completion leaves here, so the error handler runs only after a jump from On
        ' Error.
        Exit Sub
errorhandler:
        ' The print job is cancelled, so a partly drawn page is not printed. The message shows the
        ' error description.
        e.Cancel = True
        ' The message box is modal, so the PrintPage handler returns only after the user closes
        ' it.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, _
        "AXLE-LOAD 2.0 - Printing operation failed", _
        MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
