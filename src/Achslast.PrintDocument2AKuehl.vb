' Draws the single printed page of the axle-load calculation for the refrigerated-vehicle case on
' a millimetre grid, reading every value from controls already filled on the form. The layout is
' built in a fixed order: frame and footer rule, the sketch picture, company name and logo from
' the settings file, header text, a legend, the weight table with totals, and finally the
' dimension labels laid over the sketch. A label whose ForeColor is red on the form is printed in
' red with the PictureBox3 image beside it. Any runtime error cancels the page through the handler
' at the end.
Option Strict Off
Option Explicit On

Imports PdfSharp.Drawing
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf
Imports System.IO
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic

Partial Public Class Achslast
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles one PrintPage call and never sets HasMorePages, so each print job ends after this
    ''' page. All coordinates below are millimetres relative to the translated frame origin; font
    ''' sizes stay in points.
    ''' </summary>
    Private Sub PrintDocument2AKuehl_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2AKuehl.PrintPage
        ' Any runtime error while drawing jumps to ErrHandler, which cancels the print job, so a
        ' partly drawn page is not printed.
        On Error GoTo ErrHandler
        ' Counts how many times a page has been rendered; the counter lives on the form and is not
        ' reset here.
        iCurrPage += 1
        Dim PropertyBag As cls_PropertyBag(Of String, String)
        Dim rect, RectBlattinhalt As Rectangle
        Dim ma As Rectangle = e.MarginBounds

        Dim txt As String = ""
        Dim XL As System.Windows.Forms.Label
        Dim Breite As String
        Dim ZulVa, ZulHa, ZulGG As String
        Dim sf As StringFormat
        Dim sextra As Integer
        ' The origin shift and the frame size are coupled so the frame's far edges do not depend
        ' on the offsets: right edge = offSetX+2 + BlattBreite-offSetX-5 = BlattBreite-3, bottom =
        ' offSetY+10 + BlattHoehe-offSetY-15 = BlattHoehe-5 (before rounding to whole
        ' millimetres).
        Dim verschiebungX As Double = Me.offSetX + 2
        Dim verschiebungY As Double = Me.offSetY + 10
        Dim bl As Double = Me.BlattBreite - Me.offSetX - 5
        Dim hl As Double = Me.BlattHoehe - Me.offSetY - 15
        Dim pic As Image = Nothing

        ' The clip rectangle is set before the translation, so it stays in untransformed page
        ' coordinates and covers the sheet plus 2 mm, leaving room for the footer text drawn just
        ' below the frame.
        rect = New Rectangle(0, 0, Me.BlattBreite + 2, Me.BlattHoehe + 2)
        ' Rectangle takes integers, so with Option Strict Off the Double sizes bl and hl are
        ' rounded here; Top and Left are 0, which later lets some lines use absolute Y values
        ' interchangeably with RectBlattinhalt.Top + n.
        RectBlattinhalt = New Rectangle(0, 0, bl, hl)
        'Muss auf Mill gesetzt werden
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' Clipping keeps anything drawn past the sheet size, such as an oversized picture, from
        ' reaching the printer.
        e.Graphics.SetClip(rect)

        ' The translation must come after SetClip; reversing the order would shift the clip region
        ' together with the drawing.
        e.Graphics.TranslateTransform(verschiebungX, verschiebungY)
        'Ausgabebereich einzeichnen
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), RectBlattinhalt)
        ' Separates the 13 mm company-name strip at the bottom of the frame from the content above
        ' it.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, RectBlattinhalt.Bottom - 13, RectBlattinhalt.Width, RectBlattinhalt.Bottom - 13)


        ' sextra is the number of millimetres by which the whole weight table is lifted when the
        ' frame is too short; it is subtracted from every table Y coordinate.
        sextra = 0
        'Tabelle an den unteren Rand des Arbeitsbereichs anpassen
        If RectBlattinhalt.Top + 153 > RectBlattinhalt.Bottom - 19 Then
            sextra = (RectBlattinhalt.Top + 153) - (RectBlattinhalt.Bottom - 19)
            If sextra > 10 Then
                sextra = 10
            End If
        End If

        'Print picture2

        pic = PrintGetPicture("PictureBox2")

        ' PictureBox2 holds the vehicle sketch; when it is missing the sketch labels further down
        ' are still printed, just without the drawing beneath them.
        If pic IsNot Nothing Then

            Dim x, y As Integer
            x = 152
            y = 77
            ' The sketch is stretched into a fixed 152 x 77 mm box starting at (100, 30),
            ' regardless of the image's own aspect ratio; the dimension labels at the end are
            ' positioned to fall inside this box.
            e.Graphics.DrawImage(pic, 100, 30, x, y)

        End If


        Dim firmen_name As String = ""
        Dim firmen_logo As String = ""

        'Print company name and logo
        PropertyBag = New cls_PropertyBag(Of String, String)
        ' The settings file sits next to the executable; if it is absent, a default one is written
        ' first so the read below always finds a file.
        Dim einstellungs_file As String = AppDomain.CurrentDomain.BaseDirectory
        einstellungs_file = einstellungs_file & "settings.dat"
        If Not System.IO.File.Exists(einstellungs_file) Then
            Dim form As New EinstellungenDialog
            form.ErzeugeStandardEinstellungsFile(einstellungs_file)
        End If
        PropertyBag.ReadContentsFromFile(einstellungs_file)
        ' The company name is read from section "Text", key "FirmenName" and printed in the bottom
        ' strip under the separator line.
        firmen_name = PropertyBag.GetValue("Text", "FirmenName")
        e.Graphics.DrawString(firmen_name, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Bottom - 10)
        firmen_logo = ""
        firmen_logo = PropertyBag.GetValue("Text", "FirmenLogo")


        ' The logo is drawn only when a path is configured and the file exists; a file that exists
        ' but is not a valid image makes the Bitmap constructor throw, which cancels the page via
        ' the handler.
        If firmen_logo <> String.Empty AndAlso System.IO.File.Exists(firmen_logo) Then
            Dim img As New System.Drawing.Bitmap(firmen_logo)


            If img IsNot Nothing Then
                Dim x, y As Integer
                Dim a, b As Integer
                ' Converts pixels to millimetres: 254 / dpi * pixels / 10 equals pixels / dpi *
                ' 25.4. Example: 1000 px wide at 96 dpi gives 2645.8 / 10 = 264.58, rounded to 265
                ' mm.
                x = (254 / img.HorizontalResolution * img.Width) / 10
                y = (254 / img.VerticalResolution * img.Height) / 10
                a = x
                b = y

                ' The logo box is at most 50 mm wide and 30 mm high; a logo that already fits is
                ' drawn at its physical size, right-aligned 2 mm inside the top-right corner of
                ' the frame.
                If (x <= 50 And y <= 30) Then
                    e.Graphics.DrawImage(img, RectBlattinhalt.Right - x - 2, RectBlattinhalt.Top + 2, x, y)
                ElseIf (x > 50) Then
                    ' Scales by the factor x/50 so the width becomes exactly 50 and the height
                    ' keeps the ratio. Example: 265 x 132 mm gives factor 5.3, so a = 50 and b =
                    ' 132/5.3 = 24.9, rounded to 25; 25 is not above 30, so the logo prints at 50
                    ' x 25 mm.
                    a = x / (x / 50)
                    b = y / (x / 50)
                    x = a
                    y = b
                    ' If the width-scaled height still exceeds 30, it is scaled again by b/30.
                    ' Example: 529 x 529 mm becomes 50 x 50, then c = 30 and d = 50*30/50 = 30,
                    ' giving 30 x 30 mm.
                    If (b > 30) Then
                        Dim c, d As Integer
                        c = b / (b / 30)
                        d = a / (b / 30)
                        x = d
                        y = c
                    End If
                    e.Graphics.DrawImage(img, RectBlattinhalt.Right - x - 2, RectBlattinhalt.Top + 2, x, y)
                ElseIf y > 30 Then
                    ' Reached only when x is 50 or less, so the height is scaled to 30 and the
                    ' width follows. Example: 150 x 300 px at 96 dpi is 40 x 79 mm; the factor
                    ' 79/30 = 2.63 gives 15 x 30 mm.
                    a = x / (y / 30)
                    b = y / (y / 30)
                    x = a
                    y = b
                    If (a > 50) Then
                        Dim c, d As Integer
                        c = b / (b / 50)
                        d = a / (b / 50)
                        x = d
                        y = c
                    End If
                    e.Graphics.DrawImage(img, RectBlattinhalt.Right - x - 2, RectBlattinhalt.Top + 2, x, y)
                End If

            End If
            ' Releases the bitmap and its file handle after drawing so the logo file is not kept
            ' open between print jobs.
            img.Dispose()

        End If


        'Print Date and File
        txt = Date.Now & "   " & GetFileNameWithoutPath(Me.RegisterKarte.SelectedTab.Name)
        ' Date.Now is turned into text with the current culture's default format, followed by the
        ' name of the selected tab with the path removed; it is printed 1 mm below the frame on
        ' the left.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 7), System.Drawing.Brushes.Black, 0, RectBlattinhalt.Bottom + 1)
        'Print Program Version
        txt = "AXLE-LOAD 2.0"
        ' The measured width right-aligns the program name so it ends 1 mm past the frame's right
        ' edge, on the same footer line as the date.
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 7)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 7), System.Drawing.Brushes.Black, RectBlattinhalt.Width + 1 - Breite, RectBlattinhalt.Bottom + 1)

        'Print Label1
        txt = "Achslastberechnung " & " " & Me.PrintGetLabel("Label1")
        ' Title line; Label1 supplies the part after the fixed heading text.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 5)

        'Print Traget and object
        txt = Me.PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 10), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 10)
        txt = Me.PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 10), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 16)
        'Print Angaben
        ZulVa = Me.PrintGetTextBox("TextZulVA")
        ZulHa = Me.PrintGetTextBox("TextZulHA")
        ZulGG = Me.PrintGetTextBox("TextZulGG")
        ' Empty permitted-load fields print as a blank line to be filled in by hand, so the kg
        ' units still read correctly on paper.
        If ZulVa = String.Empty Then ZulVa = "____"
        If ZulHa = String.Empty Then ZulHa = "____"
        If ZulGG = String.Empty Then ZulGG = "____"
        txt = "Zul. Achslast VA: " & ZulVa & " kg | Zul. Achslast HA: " & ZulHa & " kg | Zul. GG: " & ZulGG & " kg"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 20)
        txt = "Aufbau: " & Me.PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 10), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 25)
        txt = "Kühlgerät: " & Me.PrintGetTextBox("TextKuehlGeraet")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 10), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 30)

        'Print Skizze Daten
        txt = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        ' A legend for the abbreviations used in the sketch, one entry every 3 mm from Top+85 to
        ' Top+100, with a tab separating code and meaning.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 85)
        txt = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 88)
        txt = "WB =" & vbTab & "Radstand"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 91)
        txt = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 94)
        txt = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 97)
        txt = "A =" & vbTab & "Schwerpunkt des Kühlgerätes"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 100)

        'Print Gewichte in Tabelle
        txt = "Gewichte"
        ' Column headings of the weight table; the Gesamt, VA and HA headings sit at 41, 123 and
        ' 205 mm, just left of the right edges 55, 133 and 216 mm that the numbers below are
        ' aligned to.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 116 - sextra)
        'Print Gesamt VA HA
        txt = "Gesamt"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), System.Drawing.Brushes.Black, 41, RectBlattinhalt.Top + 116 - sextra)
        txt = "VA"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), System.Drawing.Brushes.Black, 123, RectBlattinhalt.Top + 116 - sextra)
        txt = "HA"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), System.Drawing.Brushes.Black, 205, RectBlattinhalt.Top + 116 - sextra)
        ' Rule under the headings; it uses 120 directly because Top is 0, which equals
        ' RectBlattinhalt.Top + 120 used for the first data row.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - sextra, RectBlattinhalt.Right - 20, 120 - sextra)

        'Print Left Table
        txt = Me.PrintGetLabel("Label80")
        ' Row captions of the table, one every 4 mm from Top+120 to Top+140; every number column
        ' uses the same row positions, so adding a row means changing all columns together.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 120 - sextra)
        txt = Me.PrintGetLabel("Label85")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 124 - sextra)
        txt = Me.PrintGetLabel("Label90")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 128 - sextra)
        txt = Me.PrintGetLabel("Label95")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 132 - sextra)
        txt = Me.PrintGetLabel("Label100")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 136 - sextra)
        txt = Me.PrintGetLabel("Label105")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 140 - sextra)
        ' Rule above the totals row at 144, between the last data row (140) and the totals (145).
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - sextra, RectBlattinhalt.Right - 20, 144 - sextra)
        'Print Daten Kühlwagen und Aufbau
        txt = Me.PrintGetLabel("Label115") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        ' Subtracting the measured width makes each value end at 55 mm, so the Gesamt column is
        ' right-aligned; the same pattern gives the VA column an edge at 133 and the HA column at
        ' 216.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 55 - Breite, RectBlattinhalt.Top + 120 - sextra)
        txt = Me.PrintGetLabel("Label113") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 55 - Breite, RectBlattinhalt.Top + 124 - sextra)
        txt = Me.PrintGetLabel("Label111") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 55 - Breite, RectBlattinhalt.Top + 128 - sextra)
        txt = Me.PrintGetLabel("Label109") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 55 - Breite, RectBlattinhalt.Top + 132 - sextra)

        'Print Ladung
        txt = Me.PrintGetLabel("Label77") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 55 - Breite, RectBlattinhalt.Top + 136 - sextra)
        txt = Me.PrintGetLabel("Label73") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 55 - Breite, RectBlattinhalt.Top + 140 - sextra)
        'Print GG
        XL = Me.PrintGetLabelSelf("LabelGG")
        ' A red label on the form marks a value out of range; the printout mirrors that choice by
        ' colour rather than recomputing any limit.
        If XL.ForeColor <> Color.Red Then

            ' The total is bold and right-aligned at 55 mm on the totals row, 1 mm below the rule.
            Breite = e.Graphics.MeasureString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), System.Drawing.Brushes.Black, 55 - Breite, RectBlattinhalt.Top + 145 - sextra)
            txt = Me.PrintGetLabel("Label64")
            Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
            ' Label64 is right-aligned to 51 and Label65 starts at 51, so the two texts meet at 51
            ' mm on the line below the total.
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 51 - Breite, RectBlattinhalt.Top + 149 - sextra)
            txt = Me.PrintGetLabel("Label65")
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 51, RectBlattinhalt.Top + 149 - sextra)

        Else

            Breite = e.Graphics.MeasureString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            ' Same layout as the normal case, but in red and with the PictureBox3 image placed as
            ' a marker.
            e.Graphics.DrawString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), System.Drawing.Brushes.Red, 55 - Breite, RectBlattinhalt.Top + 145 - sextra)
            pic = PrintGetPicture("PictureBox3")
            If pic IsNot Nothing Then
                Dim x As Integer
                ' The marker starts 6 mm left of where the total text begins (55 - Breite), and is
                ' drawn at its own physical size since no box is given.
                x = 49 - Breite
                e.Graphics.DrawImage(pic, x, RectBlattinhalt.Top + 145 - sextra)
            End If

            txt = Me.PrintGetLabel("Label64")
            Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Red, 51 - Breite, RectBlattinhalt.Top + 149 - sextra)
            txt = Me.PrintGetLabel("Label65")
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Red, 51, RectBlattinhalt.Top + 149 - sextra)

        End If

        txt = Me.PrintGetLabel("Label119") & "% " & Me.PrintGetLabel("Label117")
        ' Percentage and its caption start at 57 mm, just right of the Gesamt column, on the
        ' totals row.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 57, RectBlattinhalt.Top + 145 - sextra)

        'Print Daten Fahrzeug
        txt = Me.PrintGetLabel("Label127")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        ' These vehicle and support values are left-aligned in two columns starting at 57 and 85
        ' mm, on the same rows as the table captions; the measured width is not used for their
        ' position.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 57, RectBlattinhalt.Top + 124 - sextra)
        txt = Me.PrintGetLabel("Label132")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 85, RectBlattinhalt.Top + 124 - sextra)

        txt = Me.PrintGetLabel("Label126")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 57, RectBlattinhalt.Top + 128 - sextra)
        txt = Me.PrintGetLabel("Label131")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 85, RectBlattinhalt.Top + 128 - sextra)

        txt = Me.PrintGetLabel("Label125")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 57, RectBlattinhalt.Top + 132 - sextra)
        txt = Me.PrintGetLabel("Label130")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 85, RectBlattinhalt.Top + 132 - sextra)

        'Print Auflagerntabelle
        txt = Me.PrintGetLabel("Label124")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 57, RectBlattinhalt.Top + 136 - sextra)
        txt = Me.PrintGetLabel("Label129")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 85, RectBlattinhalt.Top + 136 - sextra)

        txt = Me.PrintGetLabel("Label118")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 57, RectBlattinhalt.Top + 140 - sextra)
        txt = Me.PrintGetLabel("Label128")
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 85, RectBlattinhalt.Top + 140 - sextra)

        txt = Me.PrintGetLabel("Label78") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        ' VA column of the table, right-aligned to 133 mm on the same six rows.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 133 - Breite, RectBlattinhalt.Top + 120 - sextra)
        txt = Me.PrintGetLabel("Label83") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 133 - Breite, RectBlattinhalt.Top + 124 - sextra)
        txt = Me.PrintGetLabel("Label88") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 133 - Breite, RectBlattinhalt.Top + 128 - sextra)
        txt = Me.PrintGetLabel("Label93") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 133 - Breite, RectBlattinhalt.Top + 132 - sextra)
        txt = Me.PrintGetLabel("Label98") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 133 - Breite, RectBlattinhalt.Top + 136 - sextra)
        txt = Me.PrintGetLabel("Label103") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 133 - Breite, RectBlattinhalt.Top + 140 - sextra)
        'Print Summen
        txt = "Total:"
        ' Caption for the totals row in the first column, level with the three bold totals.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 5, RectBlattinhalt.Top + 145 - sextra)
        XL = Me.PrintGetLabelSelf("LabelVA")
        ' The front-axle total follows the same red/normal rule as the overall total, with its
        ' edge at 133 and the secondary line meeting at 129.
        If XL.ForeColor <> Color.Red Then

            Breite = e.Graphics.MeasureString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), System.Drawing.Brushes.Black, 133 - Breite, RectBlattinhalt.Top + 145 - sextra)
            txt = Me.PrintGetLabel("Label57")
            Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 129 - Breite, RectBlattinhalt.Top + 149 - sextra)
            txt = Me.PrintGetLabel("Label35")
            ' Texts of fewer than 20 characters print on one line; longer ones are split at the
            ' comma, the first part staying in place and the second part printed in red one line
            ' lower with the marker image.
            If txt.Length < 20 Then
                e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 129, RectBlattinhalt.Top + 149 - sextra)
            Else
                ' A text of 20 or more characters must contain a comma: without one, txt2(1)
                ' raises an error and the handler cancels the whole page.
                Dim txt2() As String = txt.Split(",")
                e.Graphics.DrawString(txt2(0), New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 129, RectBlattinhalt.Top + 149 - sextra)
                e.Graphics.DrawString(txt2(1), New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Red, 120, RectBlattinhalt.Top + 153 - sextra)
                pic = PrintGetPicture("PictureBox3")
                If pic IsNot Nothing Then
                    ' The Y value 153 - sextra is the same as RectBlattinhalt.Top + 153 - sextra
                    ' because Top is 0; the image sits 5 mm left of the red second part at 120.
                    e.Graphics.DrawImage(pic, 115, 153 - sextra)
                End If
            End If

        Else

            Breite = e.Graphics.MeasureString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), System.Drawing.Brushes.Red, 133 - Breite, RectBlattinhalt.Top + 145 - sextra)
            pic = PrintGetPicture("PictureBox3")
            If pic IsNot Nothing Then
                Dim x As Integer
                ' Marker 6 mm left of the start of the red VA total, as for the overall total.
                x = 127 - Breite
                e.Graphics.DrawImage(pic, x, RectBlattinhalt.Top + 145 - sextra)
            End If
            txt = Me.PrintGetLabel("Label57")
            Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Red, 129 - Breite, RectBlattinhalt.Top + 149 - sextra)
            txt = Me.PrintGetLabel("Label35")
            ' In the red case a short text is red too, while a split text keeps its first part
            ' black and only the second part red, matching the normal branch.
            If txt.Length < 20 Then
                e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Red, 129, RectBlattinhalt.Top + 149 - sextra)
            Else
                Dim txt2() As String = txt.Split(",")
                e.Graphics.DrawString(txt2(0), New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 129, RectBlattinhalt.Top + 149 - sextra)
                e.Graphics.DrawString(txt2(1), New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Red, 120, RectBlattinhalt.Top + 153 - sextra)
                pic = PrintGetPicture("PictureBox3")
                If pic IsNot Nothing Then
                    e.Graphics.DrawImage(pic, 115, 153 - sextra)
                End If
            End If

        End If

        txt = Me.PrintGetLabel("LabelProzVA") & "% " & Me.PrintGetLabel("Label69")
        ' VA percentage and caption start at 135, 2 mm right of the VA column edge.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 135, RectBlattinhalt.Top + 145 - sextra)
        txt = Me.PrintGetLabel("Label74") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        ' HA column, right-aligned to 216 mm on the same six rows.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 216 - Breite, RectBlattinhalt.Top + 120 - sextra)
        txt = Me.PrintGetLabel("Label81") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 216 - Breite, RectBlattinhalt.Top + 124 - sextra)
        txt = Me.PrintGetLabel("Label86") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 216 - Breite, RectBlattinhalt.Top + 128 - sextra)
        txt = Me.PrintGetLabel("Label91") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 216 - Breite, RectBlattinhalt.Top + 132 - sextra)
        txt = Me.PrintGetLabel("Label96") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 216 - Breite, RectBlattinhalt.Top + 136 - sextra)
        txt = Me.PrintGetLabel("Label101") & " kg"
        Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 216 - Breite, RectBlattinhalt.Top + 140 - sextra)

        XL = Me.PrintGetLabelSelf("LabelHA")
        ' The rear-axle total follows the same rule, with its edge at 216 and the secondary line
        ' meeting at 212.
        If XL.ForeColor <> Color.Red Then

            Breite = e.Graphics.MeasureString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), System.Drawing.Brushes.Black, 216 - Breite, RectBlattinhalt.Top + 145 - sextra)
            txt = Me.PrintGetLabel("Label58")
            Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 212 - Breite, RectBlattinhalt.Top + 149 - sextra)
            txt = Me.PrintGetLabel("Label53")
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 212, RectBlattinhalt.Top + 149 - sextra)
        Else
            Breite = e.Graphics.MeasureString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(XL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), System.Drawing.Brushes.Red, 216 - Breite, RectBlattinhalt.Top + 145 - sextra)
            pic = PrintGetPicture("PictureBox3")
            If pic IsNot Nothing Then
                Dim x As Integer
                ' Marker 6 mm left of the start of the red HA total.
                x = 210 - Breite
                e.Graphics.DrawImage(pic, x, RectBlattinhalt.Top + 145 - sextra)
            End If
            txt = Me.PrintGetLabel("Label58")
            Breite = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Red, 212 - Breite, RectBlattinhalt.Top + 149 - sextra)
            txt = Me.PrintGetLabel("Label53")
            e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Red, 212, RectBlattinhalt.Top + 149 - sextra)

        End If
        txt = Me.PrintGetLabel("LabelProzHA") & "% " & Me.PrintGetLabel("Label68")
        ' HA percentage and caption start 2 mm right of the HA column edge.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 9), System.Drawing.Brushes.Black, 218, RectBlattinhalt.Top + 145 - sextra)


        'Skizze drucken
        sf = New StringFormat()
        ' With centre alignment the X coordinate is the middle of the text, so labels using sf are
        ' centred over the matching point of the sketch, which lies in the 100 to 252 mm, 30 to
        ' 107 mm box drawn earlier.
        sf.Alignment = StringAlignment.Center
        txt = "VA"
        ' VA and HA names are centred at 125 and 207 mm, the axle positions in the sketch; the
        ' dimension labels below sit between or beyond them.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Black, 125, RectBlattinhalt.Top + 92, sf)
        txt = "HA"
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Black, 207, RectBlattinhalt.Top + 92, sf)
        txt = Me.PrintGetLabel("LabelZeichnungZ")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Black, 130, RectBlattinhalt.Top + 29, sf)
        txt = Me.PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Black, 189, RectBlattinhalt.Top + 29, sf)
        txt = Me.PrintGetLabel("LabelZeichnungA")
        ' LabelZeichnungA and Label61 are drawn without sf, so their X value is the left edge
        ' rather than the centre.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Black, 135, RectBlattinhalt.Top + 49)
        txt = Me.PrintGetLabel("Label33")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), System.Drawing.Brushes.Black, 189, RectBlattinhalt.Top + 61, sf)
        txt = Me.PrintGetLabel("Label61")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 7), System.Drawing.Brushes.Black, 135, RectBlattinhalt.Top + 74)
        txt = Me.PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Black, 158, RectBlattinhalt.Top + 96, sf)
        txt = Me.PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Black, 198, RectBlattinhalt.Top + 96, sf)
        txt = Me.PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Black, 168, RectBlattinhalt.Top + 101, sf)

        XL = Me.PrintGetLabelSelf("LabelZeichnungUeberhang")
        ' The overhang value is coloured by the same red rule; in the red case the marker image is
        ' drawn at the same X, 6 mm above the text.
        If XL.ForeColor <> Color.Red Then
            e.Graphics.DrawString(XL.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Black, 226, RectBlattinhalt.Top + 96, sf)
        Else

            e.Graphics.DrawString(XL.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), System.Drawing.Brushes.Red, 226, RectBlattinhalt.Top + 96, sf)
            pic = PrintGetPicture("PictureBox3")
            If pic IsNot Nothing Then

                e.Graphics.DrawImage(pic, 226, RectBlattinhalt.Top + 90)

            End If

        End If

        txt = Me.PrintGetLabel("LabelProzUeberhang") & " % " & Me.PrintGetLabel("Label63")
        ' Overhang percentage and caption, centred below the overhang value at 226 mm.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), System.Drawing.Brushes.Black, 226, RectBlattinhalt.Top + 100, sf)


        ' Leaves before the handler label so a successful page is not cancelled.
        Exit Sub

ErrHandler:
        ' The print job is cancelled and the error description is shown. It is not rethrown.
        e.Cancel = True
        ' Err.Description comes from the error that jumped here, so the message names the failure
        ' even though the page itself is discarded.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)


    End Sub


End Class
