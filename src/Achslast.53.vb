' Draws one page of an axle-load report in the PrintPage event: a framed sheet in millimetres, a
' company header and optional logo taken from settings.dat, customer and vehicle details, a
' legend, the truck picture with its dimension values laid over it, and a results table of weights
' per axle. Every value is copied from controls on the form through the PrintGet helpers. A
' control shown in red on screen is printed in red with a warning icon. Page size and margins come
' from the fields BlattBreite, BlattHoehe, offSetX and offSetY, and any runtime error cancels the
' page and shows a message.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.IO


Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "drawing Results Print"

    ''' <summary>
    ''' Handles each page of PrintDocument3ASattelFront. e.HasMorePages is never set, so a print job
    ''' ends after this one page. iCurrPage is a field of the class: each page adds one to it, and
    ''' the count carries over between print jobs unless it is reset. All positions below are
    ''' millimetres from the translated origin, where r2 starts at (0, 0), so r2.Top is 0 and
    ''' r2.Bottom equals the frame height.
    ''' </summary>
    Private Sub PrintDocument3ASattelFront_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3ASattelFront.PrintPage
        ' Any runtime error in the statements below, for example from reading the settings or
        ' loading the logo bitmap, jumps to ErrorHandler instead of reaching the print loop.
        On Error GoTo ErrorHandler
        'Anzahl Seiten um 1 erhöhen
        iCurrPage = iCurrPage + 1

        'Umschliessendes Rechteck wird festgelegt
        Dim rect As Drawing.Rectangle = e.MarginBounds

        'Druck in MM - Einheiten
        Dim druckEinheit As System.Drawing.GraphicsUnit = GraphicsUnit.Millimeter

        'BBox Rectangle
        Dim r1 As New Drawing.Rectangle
        ' r2 is the printed frame. Its size is set from the clip values below and its Location
        ' stays (0, 0), so after the transform its top left corner lands at (offSetX + 2, offSetY
        ' + 10) on the sheet.
        Dim r2 As New Drawing.Rectangle
        Dim fp As Single = e.PageSettings.HardMarginX
        Dim i As Integer
        Dim sDataDir As String
        ' A new property bag is made for each page and is filled only by ReadContentsFromFile
        ' below.
        Dim einstellungen As New cls_PropertyBag(Of String, String)
        Dim druckText As String = ""
        Dim TabellenVersatz As Integer

        'Werte für Clip
        Dim xClipMM As Double
        Dim xClip2MM As Double
        Dim yClipMM As Double
        Dim yClip2MM As Double
        ' bild is reused for the truck picture, the logo bitmap and the warning icon. Only the
        ' logo bitmap, which this method creates itself, is disposed here.
        Dim bild As Drawing.Image = Nothing

        ' The origin moves 2 mm right of offSetX and 10 mm below offSetY. Example: with
        ' BlattBreite 297 and offSetX 10, the origin is at 12 mm and r2 is 282 mm wide, so its
        ' right edge lies at 294 mm on the sheet.
        xClipMM = offSetX + 2
        yClipMM = offSetY + 10

        ' The height follows the same way: BlattHoehe 210 and offSetY 10 put the frame top at 20
        ' mm and give a 185 mm frame ending at 205 mm, which leaves room for the footer text drawn
        ' at r2.Bottom + 1.
        xClip2MM = BlattBreite - offSetX - 5
        yClip2MM = BlattHoehe - offSetY - 15

        'Schoenerer Rahmen -> ohne Detail
        r1.Width = CInt(BlattBreite + 2)
        ' r1 sits at the untransformed origin and is 2 mm larger than the sheet in each direction,
        ' so the clip set with it cuts nothing off the sheet. CInt rounds a fractional sheet size
        ' to the nearest whole millimetre.
        r1.Height = CInt(BlattHoehe + 2)

        r2.Width = CInt(xClip2MM)
        r2.Height = CInt(yClip2MM)

        ' PageUnit has to be set before SetClip and the first drawing call, because every number
        ' passed afterwards, the clip rectangle included, is read as millimetres.
        e.Graphics.PageUnit = druckEinheit
        e.Graphics.SetClip(r1)

        ' The translation comes after the clip, so r1 is measured from the sheet corner while
        ' everything drawn afterwards, r2 included, is measured from the shifted origin.
        e.Graphics.TranslateTransform(xClipMM, yClipMM)

        'Rechteck die Gesamtseite füllen
        e.Graphics.DrawRectangle(New Drawing.Pen(Drawing.Color.Black, 0.3F), r2)

        'Linie unter Kopfdaten
        e.Graphics.DrawLine(New Drawing.Pen(Drawing.Color.Black, 0.3F), 0, r2.Bottom - 13, r2.Width, r2.Bottom - 13)

        'TabellenVersatz = 0 -> keine Verschiebung, TabellenVersatz >0 -> Verschiebung nötig
        TabellenVersatz = 0
        ' TabellenVersatz is how far the table must move up so its lowest row, the red overflow text at
        ' r2.Top + 153, stays above r2.Bottom - 19. The shift is capped at 10 mm. Example: a frame
        ' 165 mm high gives 153 - 146 = 7; a frame 130 mm high gives 42, which is cut to 10. Every
        ' table row subtracts this value.
        If r2.Top + 153 > r2.Bottom - 19 Then
            TabellenVersatz = (r2.Top + 153) - (r2.Bottom - 19)
            If TabellenVersatz > 10 Then TabellenVersatz = 10
        End If


        'TruckPicture aus dem Formular holen und im Bericht einfügen
        bild = PrintGetPicture("PictureBox2")
        Dim TruckPictureWidth As Integer = 0
        Dim TruckPictureHeigth As Integer = 0

        ' When PrintGetPicture returns Nothing, the picture is left out but the dimension labels
        ' near the end of this method are still printed at their fixed positions.
        If Not IsNothing(bild) Then
            TruckPictureWidth = 145
            TruckPictureHeigth = 74
            ' The picture fills the box from (100, 30) to (245, 104). The axle names and dimension
            ' values drawn later use fixed points inside this box, so they line up only with this
            ' size and place.
            e.Graphics.DrawImage(bild, 100, 30, TruckPictureWidth, TruckPictureHeigth)
        End If

        'Laden der evtl geänderten Informationen aus dem Settings.File.
        '########################################################
        sDataDir = System.AppDomain.CurrentDomain.BaseDirectory
        ' The settings file is read again on every page, so saved changes to the company name or
        ' logo path appear on the next printout.
        sDataDir = sDataDir + "settings.dat"


        ' A missing settings.dat is first created with default contents through the settings
        ' dialog class, before the read below.
        If (Not File.Exists(sDataDir)) Then
            Dim dlgEinst As New EinstellungenDialog
            dlgEinst.ErzeugeStandardEinstellungsFile(sDataDir)
        End If

        einstellungen.ReadContentsFromFile(sDataDir)


        '1. Firmen Header
        '#################################################################################################
        druckText = einstellungen.GetValue("Text", {"FirmenName"})
        ' The company name is drawn 10 mm above the frame bottom, just under the divider drawn 13
        ' mm above it, so this strip at the foot of the frame holds the company header.
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 5, r2.Bottom - 10)

        'Firmen Logo aus dem Formular holen und im Bericht einfügen
        '##########################################################
        druckText = ""

        ' FirmenLogo holds a file path. An empty value, or a path to a file that does not exist,
        ' skips the logo completely.
        druckText = einstellungen.GetValue("Text", {"FirmenLogo"})

        If (druckText <> String.Empty AndAlso File.Exists(druckText)) Then
            ' A Bitmap loaded from a file keeps that file open until bild.Dispose() runs at the
            ' end of this block.
            bild = New System.Drawing.Bitmap(druckText)
            Dim ImageWidth As Integer
            Dim ImageHeigth As Integer
            Dim a As Integer
            Dim b As Integer
            Dim c As Integer
            Dim d As Integer

            If Not IsNothing(bild) Then
                ' Pixel counts are turned into millimetres at 25.4 mm per inch, as 254 / dpi *
                ' pixels / 10. Example: 600 pixels at 300 dpi give 50.8, which is stored in the
                ' Integer as 51.
                ImageWidth = 254.0F / bild.HorizontalResolution * bild.Width / 10.0F
                ImageHeigth = 254.0F / bild.VerticalResolution * bild.Height / 10.0F

                a = ImageWidth
                b = ImageHeigth

                ' The logo has to fit a 50 mm by 30 mm box at the top right of the frame, 2 mm in
                ' from the top and right edges. A logo already inside the box is drawn at its own
                ' size. A larger one is scaled down and keeps its aspect ratio.
                If ImageWidth <= 50 And ImageHeigth <= 30 Then
                    e.Graphics.DrawImage(bild, r2.Right - ImageWidth - 2, r2.Top + 2, ImageWidth, ImageHeigth)
                Else
                    ' Too wide: the width becomes 50 and the height shrinks by the same factor. If
                    ' the height is still above 30, both shrink again so the height becomes 30.
                    ' Example: 100 x 80 mm becomes 50 x 40, then 37.5 x 30, which is stored as 38
                    ' x 30 because Integer conversion rounds half to even.
                    If ImageWidth > 50 Then
                        a = ImageWidth / (ImageWidth / 50)
                        b = ImageHeigth / (ImageWidth / 50)
                        ImageWidth = a
                        ImageHeigth = b
                        If ImageHeigth > 30 Then
                            d = ImageHeigth / (ImageHeigth / 30)
                            c = a / (ImageHeigth / 30)
                            ImageWidth = c
                            ImageHeigth = d
                        End If

                        e.Graphics.DrawImage(bild, r2.Right - ImageWidth - 2, r2.Top + 2, ImageWidth, ImageHeigth)

                    ElseIf ImageHeigth > 30 Then
                        a = ImageWidth / (ImageHeigth / 30)
                        b = ImageHeigth / (ImageHeigth / 30)
                        ImageWidth = a
                        ImageHeigth = b
                        If a > 50 Then
                            d = ImageHeigth / (ImageHeigth / 50)
                            c = a / (ImageHeigth / 50)
                            ImageWidth = c
                            ImageHeigth = d
                        End If

                        e.Graphics.DrawImage(bild, r2.Right - ImageWidth - 2, r2.Top + 2, ImageWidth, ImageHeigth)

                    End If
                End If

            End If
            ' Disposing releases the logo file right after drawing. bild is assigned again before
            ' each later use.
            bild.Dispose()
        End If

        ' The footer sits 1 mm under the frame, outside it. It shows the print time in the current
        ' culture's date format and the name of the selected tab, passed through
        ' GetFileNameWithoutPath.
        druckText = CStr(Date.Now) & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 7),
                                New SolidBrush(Drawing.Color.Black), 0, r2.Bottom + 1)
        druckText = "AXLE-LOAD 2.0"

        ' The program name is right-aligned so that it ends 1 mm past the frame's right edge.
        ' Example: a measured width of 20 mm and an r2.Width of 282 make it start at 263.
        Dim stringSize1 As SizeF = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 7))
        Dim stringSize2 As String = stringSize1.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 7),
                                New SolidBrush(Drawing.Color.Black), r2.Width + 1 - stringSize2, r2.Bottom + 1)

        'Kopf
        druckText = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")    'Label43 Label1

        ' The header rows run down the left of the frame from r2.Top + 5 to + 30. The truck
        ' picture starts at x 100, so the rows stay clear of it.
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 5)


        'Kundendaten                                        TextBox-Objektnamen
        'Kunde
        druckText = PrintGetTextBox("TextKunde")            'TextKunde
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 10)

        'Fahrzeuginformationen
        druckText = PrintGetTextBox("TextFzg")              'TextFzg
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 16)

        Dim VAzGG, H_AzGG, H_AzGG2, GG As String

        VAzGG = PrintGetTextBox("TextZulVA")
        H_AzGG = PrintGetTextBox("TextZulHA")
        H_AzGG2 = PrintGetTextBox("TextZulHA2")
        GG = PrintGetTextBox("TextZulGG")

        ' An empty permissible load prints as a line of underscores, so the printed line keeps its
        ' shape and shows a blank. All four values share one 8-point line at r2.Top + 20.
        If VAzGG = String.Empty Then VAzGG = "____"
        If H_AzGG = String.Empty Then H_AzGG = "____"
        If H_AzGG2 = String.Empty Then H_AzGG2 = "____"
        If GG = String.Empty Then GG = "____"

        druckText = "Zul. Achslast VA: " & VAzGG & " kg | Zul. Achslast 1. HA: " & H_AzGG & " kg | Zul. Achslast 2. HA: " & H_AzGG2 & " kg | Zul. GG: " & GG & " kg"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                              New SolidBrush(Drawing.Color.Black), 5, r2.Top + 20)

        'Aufbau
        druckText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 25)
        'Kran
        druckText = "Kran: " & PrintGetTextBox("TextKran")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 30)
        '4. LEGENDE TRUCK ZEICHNUNG
        '#####################################################################

        druckText = "Z =" & vbTab & "Mitte VA bis Kranbeginn"
        ' Legend entries are 3 mm apart, from r2.Top + 76 to + 100, left of the truck drawing.
        ' They are not shifted by TabellenVersatz.
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                                New SolidBrush(Drawing.Color.Black), 5, r2.Top + 76)

        druckText = "Y =" & vbTab & "Breite des Krans"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                                New SolidBrush(Drawing.Color.Black), 5, r2.Top + 79)

        druckText = "A =" & vbTab & "Schwerpunkt des Krans"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                                New SolidBrush(Drawing.Color.Black), 5, r2.Top + 82)

        druckText = "SV =" & vbTab & "Sattelvormaß"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                                New SolidBrush(Drawing.Color.Black), 5, r2.Top + 85)

        druckText = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                                New SolidBrush(Drawing.Color.Black), 5, r2.Top + 88)

        druckText = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                                New SolidBrush(Drawing.Color.Black), 5, r2.Top + 91)

        druckText = "WBT =" & vbTab & "Theoretischer Radstand"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                                New SolidBrush(Drawing.Color.Black), 5, r2.Top + 94)

        druckText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                                New SolidBrush(Drawing.Color.Black), 5, r2.Top + 97)

        druckText = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8),
                                New SolidBrush(Drawing.Color.Black), 5, r2.Top + 100)


        '4. Ergebnistabelle ausgeben
        '#####################################################################
        'Überschriften Ergebnistabelle

        druckText = "Gewichte"
        ' Table headings sit 4 mm above the first row. Like every table element, they move up by
        ' TabellenVersatz.
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 116 - TabellenVersatz)
        ' The headings start at x 41, 123 and 195, above the value columns below, which end at x
        ' 55, 133 and 216.
        druckText = "Gesamt"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 41, r2.Top + 116 - TabellenVersatz)
        druckText = "VA"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 123, r2.Top + 116 - TabellenVersatz)
        druckText = "Hinterachsen gesamt"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 195, r2.Top + 116 - TabellenVersatz)

        ' This rule uses the absolute 120 rather than r2.Top + 120. The two are equal because
        ' r2.Top is 0. The rule stops 20 mm short of the frame's right edge.
        e.Graphics.DrawLine(New Drawing.Pen(Drawing.Color.Black, 0.2F), 5, 120 - TabellenVersatz, r2.Right - 20, 120 - TabellenVersatz)

        'Labels
        druckText = PrintGetLabel("Label80")
        ' Row labels come from the form and fill rows 4 mm apart, from r2.Top + 120 to + 140.
        ' Every column uses the same row positions, so the label and the values of one row stay on
        ' one line.
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 120 - TabellenVersatz)
        druckText = PrintGetLabel("Label85")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 124 - TabellenVersatz)
        druckText = PrintGetLabel("Label90")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 128 - TabellenVersatz)
        druckText = PrintGetLabel("Label95")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 132 - TabellenVersatz)
        druckText = PrintGetLabel("Label100")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 136 - TabellenVersatz)
        druckText = PrintGetLabel("Label105")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 140 - TabellenVersatz)
        ' A second rule at 144 closes the six rows. The bold totals row follows at 145, and the
        ' row of percentages or limits at 149.
        e.Graphics.DrawLine(New Drawing.Pen(Drawing.Color.Black, 0.2F), 5, 144 - TabellenVersatz, r2.Right - 20, 144 - TabellenVersatz)

        'Werte
        druckText = PrintGetLabel("Label115") & " kg"
        ' Each value is measured in the font it is drawn with and starts at 55 minus its width, so
        ' every number in this column ends at x 55. Example: a text 12 mm wide starts at 43. x
        ' holds that measured width.
        Dim stringSize As SizeF = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        Dim x As String = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 55 - x, r2.Top + 120 - TabellenVersatz)
        druckText = PrintGetLabel("Label113") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 55 - x, r2.Top + 124 - TabellenVersatz)
        druckText = PrintGetLabel("Label111") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 55 - x, r2.Top + 128 - TabellenVersatz)
        druckText = PrintGetLabel("Label109") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))

        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 55 - x, r2.Top + 132 - TabellenVersatz)
        druckText = PrintGetLabel("Label77") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 55 - x, r2.Top + 136 - TabellenVersatz)
        druckText = PrintGetLabel("Label73") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 55 - x, r2.Top + 140 - TabellenVersatz)

        ' The label object is fetched, not just its text, because its ForeColor sets the print
        ' style. Red on the form means the total is printed in red, with the warning icon from
        ' PictureBox3.
        Dim labelRef1 As Label = PrintGetLabelSelf("LabelGG")

        If Not labelRef1.ForeColor = Drawing.Color.Red Then
            stringSize = e.Graphics.MeasureString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            x = stringSize.Width
            e.Graphics.DrawString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 55 - x, r2.Top + 145 - TabellenVersatz)

            'Prozent
            druckText = PrintGetLabel("Label64")
            stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
            x = stringSize.Width
            ' Label64 is right-aligned and Label65 left-aligned at the same x of 51, so the two
            ' parts of the line meet at that point.
            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 51 - x, r2.Top + 149 - TabellenVersatz)
            druckText = PrintGetLabel("Label65")
            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 51, r2.Top + 149 - TabellenVersatz)

        Else    'Pic anzeigen wenn Wert rot markiert
            stringSize = e.Graphics.MeasureString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            x = stringSize.Width
            e.Graphics.DrawString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 55 - x, r2.Top + 145 - TabellenVersatz)
            bild = PrintGetPicture("PictureBox3")
            If Not IsNothing(bild) Then
                ' The icon starts 6 mm left of where the value text begins (49 - x against 55 -
                ' x), so it sits just before the red number. It is drawn at the image's own
                ' resolution-based size.
                Dim iconX As Integer = 49 - x
                e.Graphics.DrawImage(bild, iconX, r2.Top + 145 - TabellenVersatz)
            End If

            'Prozent
            druckText = PrintGetLabel("Label64")
            stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
            x = stringSize.Width
            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Red), 51 - x, r2.Top + 149 - TabellenVersatz)
            druckText = PrintGetLabel("Label65")
            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Red), 51, r2.Top + 149 - TabellenVersatz)
        End If

        ' The percentage text starts at x 57, 2 mm right of the end of the total column, on the
        ' totals row.
        druckText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 57, r2.Top + 145 - TabellenVersatz)


        ' The two middle columns are left-aligned at the fixed x values 57 and 85, with one pair
        ' per row from 120 to 136. The 140 row has no entry in these columns.
        druckText = PrintGetLabel("Label127")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 57, r2.Top + 120 - TabellenVersatz)
        druckText = PrintGetLabel("Label132")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 85, r2.Top + 120 - TabellenVersatz)

        druckText = PrintGetLabel("Label126")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 57, r2.Top + 124 - TabellenVersatz)
        druckText = PrintGetLabel("Label131")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 85, r2.Top + 124 - TabellenVersatz)

        druckText = PrintGetLabel("Label125")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 57, r2.Top + 128 - TabellenVersatz)
        druckText = PrintGetLabel("Label130")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 85, r2.Top + 128 - TabellenVersatz)

        druckText = PrintGetLabel("Label124")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 57, r2.Top + 132 - TabellenVersatz)
        druckText = PrintGetLabel("Label129")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 85, r2.Top + 132 - TabellenVersatz)

        druckText = PrintGetLabel("Label118")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 57, r2.Top + 136 - TabellenVersatz)
        druckText = PrintGetLabel("Label128")
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 85, r2.Top + 136 - TabellenVersatz)


        ' VA column: its values end at x 133, using the same right-alignment rule as the total
        ' column.
        druckText = PrintGetLabel("Label78") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 133 - x, r2.Top + 120 - TabellenVersatz)
        druckText = PrintGetLabel("Label83") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 133 - x, r2.Top + 124 - TabellenVersatz)
        druckText = PrintGetLabel("Label88") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 133 - x, r2.Top + 128 - TabellenVersatz)
        druckText = PrintGetLabel("Label93") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 133 - x, r2.Top + 132 - TabellenVersatz)
        druckText = PrintGetLabel("Label98") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 133 - x, r2.Top + 136 - TabellenVersatz)
        druckText = PrintGetLabel("Label103") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 133 - x, r2.Top + 140 - TabellenVersatz)


        druckText = "Total:"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 5, r2.Top + 145 - TabellenVersatz)


        Dim myChars() As Char            'Char-Array für die Zerlegung
        Dim zStringArray() As String     'Array für den Text mit 0-basierender Indizierung

        ' The front-axle total gets the same red check. Its limit line joins Label57,
        ' right-aligned, and Label35, left-aligned, at x 129.
        labelRef1 = PrintGetLabelSelf("LabelVA")

        'Import VA - DruckeinstellungLabel35(ExportNachParMatNr)
        If Not labelRef1.ForeColor = Drawing.Color.Red Then
            stringSize = e.Graphics.MeasureString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            x = stringSize.Width
            e.Graphics.DrawString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 133 - x, r2.Top + 145 - TabellenVersatz)

            druckText = PrintGetLabel("Label57")
            stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
            x = stringSize.Width
            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 129 - x, r2.Top + 149 - TabellenVersatz)
            druckText = PrintGetLabel("Label35")

            ' A Label35 text shorter than 20 characters prints whole. A longer one is split at
            ' commas: the first part stays on row 149, and the second goes in red to a new row at
            ' 153, starting 9 mm further left at x 120, with the warning icon at x 115. Parts
            ' after the second are not printed. A long text without a comma makes zStringArray(1)
            ' raise an error, which cancels the page through ErrorHandler.
            If druckText.Length < 20 Then
                e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 129, r2.Top + 149 - TabellenVersatz)
            Else
                'erst auf die einzelnen Entries zugreifen.-->String in String-Array zerlegen 
                zStringArray = druckText.Split(","c)

                'evtl. auch vorher auf Länge des Strings prüfen.
                e.Graphics.DrawString(zStringArray(0), New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 129, r2.Top + 149 - TabellenVersatz)
                ' Row 153 is the lowest text on the page, and TabellenVersatz is computed from its
                ' position.
                e.Graphics.DrawString(zStringArray(1), New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Red), 120, r2.Top + 153 - TabellenVersatz)

                bild = PrintGetPicture("PictureBox3")
                If Not IsNothing(bild) Then
                    ' r2.Top is 0, so 153 - TabellenVersatz is the same height as the overflow text beside
                    ' it.
                    e.Graphics.DrawImage(bild, 115, 153 - TabellenVersatz)
                End If
            End If
        Else    'Pic anzeigen wenn Wert rot markiert
            ' Red branch: the same layout as above, with the value, the limit and the short
            ' Label35 text in red, and the icon 6 mm before the value at 127 - x.
            stringSize = e.Graphics.MeasureString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            x = stringSize.Width
            e.Graphics.DrawString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 133 - x, r2.Top + 145 - TabellenVersatz)
            bild = PrintGetPicture("PictureBox3")
            If Not IsNothing(bild) Then
                Dim iconX As Integer = 127 - x
                e.Graphics.DrawImage(bild, iconX, r2.Top + 145 - TabellenVersatz)
            End If
            druckText = PrintGetLabel("Label57")
            stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
            x = stringSize.Width
            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Red), 129 - x, r2.Top + 149 - TabellenVersatz)
            druckText = PrintGetLabel("Label35")

            If druckText.Length < 20 Then
                e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Red), 129, r2.Top + 149 - TabellenVersatz)
            Else
                'erst auf die einzelnen Entries zugreifen.-->String in String-Array zerlegen 
                zStringArray = druckText.Split(","c)

                'evtl. auch vorher auf Länge des Strings prüfen.
                e.Graphics.DrawString(zStringArray(0), New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 129, r2.Top + 149 - TabellenVersatz)
                e.Graphics.DrawString(zStringArray(1), New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Red), 120, r2.Top + 153 - TabellenVersatz)

                bild = PrintGetPicture("PictureBox3")
                If Not IsNothing(bild) Then
                    e.Graphics.DrawImage(bild, 115, 153 - TabellenVersatz)
                End If
            End If
        End If

        ' The VA percentage starts at x 135, 2 mm after the end of the VA column.
        druckText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 135, r2.Top + 145 - TabellenVersatz)


        'Gesamtanteile
        druckText = PrintGetLabel("Label74") & " kg"
        ' Rear-axle column: its values end at x 216.
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 216 - x, r2.Top + 120 - TabellenVersatz)
        druckText = PrintGetLabel("Label81") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 216 - x, r2.Top + 124 - TabellenVersatz)
        druckText = PrintGetLabel("Label86") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 216 - x, r2.Top + 128 - TabellenVersatz)
        druckText = PrintGetLabel("Label91") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 216 - x, r2.Top + 132 - TabellenVersatz)
        druckText = PrintGetLabel("Label96") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 216 - x, r2.Top + 136 - TabellenVersatz)
        druckText = PrintGetLabel("Label101") & " kg"
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 216 - x, r2.Top + 140 - TabellenVersatz)

        ' The rear-axle total gets the same red check. Its limit line joins Label58 and Label53 at
        ' x 212, and in the red case the icon goes to 210 - x.
        labelRef1 = PrintGetLabelSelf("LabelHA")

        If Not labelRef1.ForeColor = Drawing.Color.Red Then
            stringSize = e.Graphics.MeasureString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            x = stringSize.Width
            e.Graphics.DrawString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 216 - x, r2.Top + 145 - TabellenVersatz)

            druckText = PrintGetLabel("Label58")
            stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
            x = stringSize.Width
            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 212 - x, r2.Top + 149 - TabellenVersatz)
            druckText = PrintGetLabel("Label53")
            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 212, r2.Top + 149 - TabellenVersatz)
        Else    'Pic anzeigen wenn Wert rot markiert
            stringSize = e.Graphics.MeasureString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            x = stringSize.Width
            e.Graphics.DrawString(labelRef1.Text & " kg", New Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Drawing.Color.Red), 216 - x, r2.Top + 145 - TabellenVersatz)
            bild = PrintGetPicture("PictureBox3")
            If Not IsNothing(bild) Then
                Dim iconX As Integer = 210 - x
                e.Graphics.DrawImage(bild, iconX, r2.Top + 145 - TabellenVersatz)
            End If

            druckText = PrintGetLabel("Label58")
            stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 9))
            x = stringSize.Width

            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Red), 212 - x, r2.Top + 149 - TabellenVersatz)
            druckText = PrintGetLabel("Label53")
            e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Red), 212, r2.Top + 149 - TabellenVersatz)
        End If

        ' The rear-axle percentage starts at x 218, 2 mm after the end of its column.
        druckText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(Drawing.Color.Black), 218, r2.Top + 145 - TabellenVersatz)

        ' sf centres the text on the given x, so entries drawn with it are placed by their
        ' midpoint. Entries drawn without it start at their x.
        Dim sf As New System.Drawing.StringFormat()

        sf.Alignment = System.Drawing.StringAlignment.Center
        druckText = "VA"
        ' The axle names and dimension values fall inside the truck picture's box (x 100 to 245, y
        ' 30 to 104) and are not shifted by TabellenVersatz, so they stay aligned with the
        ' picture. The x for VA is written as r2.Top + 122.4, which equals 122.4 because r2.Top is
        ' 0.
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), r2.Top + 122.4, r2.Top + 91.7, sf)
        druckText = "HA1"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 176, r2.Top + 91.7, sf)

        druckText = "HA2"
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 196.5, r2.Top + 91.7, sf)

        'Z
        druckText = PrintGetLabel("LabelZeichnungZ")
        ' Z is right-aligned so that it ends at x 129, just left of the centred Y value at 138 on
        ' the same line.
        stringSize = e.Graphics.MeasureString(druckText, New Drawing.Font("Microsoft Sans Serif", 8))
        x = stringSize.Width
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 129 - x, r2.Top + 30)

        'Laenge
        druckText = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 186.5, r2.Top + 59.5)

        'Y
        druckText = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 138, r2.Top + 30, sf)
        'A
        druckText = PrintGetLabel("LabelZeichnungA")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 147.5, r2.Top + 46.2)

        'SV
        druckText = PrintGetLabel("Label33")
        ' SV is centred at x 180 in regular 8-point type. Fahrer below it uses regular 7-point
        ' type, while the dimension values around them are bold.
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(Drawing.Color.Black), 180, r2.Top + 50.5, sf)

        'Fahrer
        druckText = PrintGetLabel("Label61")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(Drawing.Color.Black), 128.5, r2.Top + 92)

        'X1
        druckText = PrintGetLabel("LabelZeichnungX1")
        ' X1 is centred at x 161. X2 starts at x 180.5 and grows to the right from that fixed left
        ' edge.
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 161, r2.Top + 68, sf)
        'X2
        druckText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 180.5, r2.Top + 67.6)

        'WB
        druckText = PrintGetLabel("LabelZeichnungWB")
        ' WB and WB2 are centred on x 151 and 186.3, on one line at 95.5. WBT is centred on x 156,
        ' 4 mm lower.
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 151, r2.Top + 95.5, sf)
        'WB2
        druckText = PrintGetLabel("LabelZeichnungWB2")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 186.3, r2.Top + 95.5, sf)
        'WBT
        druckText = PrintGetLabel("LabelZeichnungWBT")
        e.Graphics.DrawString(druckText, New Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Drawing.Color.Black), 156, r2.Top + 99.5, sf)

        ' Exit Sub keeps the normal path from running into ErrorHandler, which would cancel the
        ' finished page.
        Exit Sub

ErrorHandler:

        ' The error details are shown and e.Cancel is set, so the partly drawn page is not printed.
        e.Cancel = True
        ' Err.Description holds the text of the error that caused the jump here.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

        Exit Sub

    End Sub

#End Region

End Class
