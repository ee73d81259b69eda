' Prints the axle-load calculation as one page. A PrintPage handler lays out that page in
' millimetres. It takes its values from the form's labels, text boxes and picture boxes, and it
' reads the company name and logo path from a settings file. Drawing runs top to bottom in a fixed
' order: frame and footer, company picture and logo, header data, legend, the weight table with
' its Total, VA and HA columns, and finally the dimension labels over the vehicle picture. A
' result label shown red on screen is printed red and, in most cases, gets the triangle picture
' beside it. Every position is a fixed millimetre offset from the inner frame corner, and only the
' weight table moves: it is lifted by up to 10 mm when the frame is too short.
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "Print-Vorschau Funktionen erzeugen"

    'Erzeugt Seite für den Druck
    Private Sub PrintDocument2ALBW_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2ALBW.PrintPage
        ' Draws the single printed page: frame, footer, logo, header data, legend, the three
        ' weight columns and the drawing dimensions. Any runtime error jumps to Fehler, which
        ' cancels the half-drawn page. HasMorePages stays False, so printing stops after it.
        On Error GoTo Fehler
        ' Form-level page counter; this handler only increments it and never reads it.
        iCurrPage = iCurrPage + 1

        Dim oEinstellungen As cls_PropertyBag(Of String, String)
        Dim i As Integer
        Dim cPfad As String
        Dim Rechteck As Rectangle = e.MarginBounds
        Dim sText As String
        Dim sFirmenname As String = ""
        Dim oStringFormat As StringFormat
        ' These values are millimetres once PageUnit is set below. Assigning them to the Integer
        ' Width and Height of the rectangles rounds them to whole millimetres.
        Dim BlattBreiteVSeite, BlattHoeheVSeite, iInnenRandLinks, iInnenRandOben As Double
        Dim CurrentImage As Image = Nothing
        Dim PaintArea, zeichneArea As Rectangle
        'Print-Linie
        iInnenRandLinks = offSetX + 2
        ' Inner margins: the frame starts 2 mm right of offSetX and 10 mm below offSetY. Its size
        ' shrinks by offSetX + 5 in width and offSetY + 15 in height. Example: BlattBreite 297
        ' with offSetX 5 gives iInnenRandLinks 7 and a frame 287 mm wide.
        iInnenRandOben = offSetY + 10
        BlattBreiteVSeite = BlattBreite - offSetX - 5
        BlattHoeheVSeite = BlattHoehe - offSetY - 15
        ' Only the sizes of PaintArea and zeichneArea are set, so both keep location (0,0).
        ' zeichneArea.Top is therefore 0 and zeichneArea.Bottom equals the frame height, which
        ' every Top + n and Bottom - n offset below relies on.
        PaintArea.Width = BlattBreite + 2
        PaintArea.Height = BlattHoehe + 2
        zeichneArea.Width = BlattBreiteVSeite
        zeichneArea.Height = BlattHoeheVSeite

        ' From here on, every coordinate, rectangle and pen width is read as millimetres. Font
        ' sizes stay in points, because a Font created with only a size uses the point unit.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip is set before the translation, so it covers the sheet plus 2 mm, measured from
        ' the untranslated page origin. Anything drawn outside that rectangle is cut off on the
        ' page.
        e.Graphics.SetClip(PaintArea)
        ' Moves the origin to the inner frame corner. All later x and y values, including the
        ' fixed column positions of the table, are offsets from this corner.
        e.Graphics.TranslateTransform(iInnenRandLinks, iInnenRandOben)
        e.Graphics.DrawRectangle(New System.Drawing.Pen(Color.Black, 0.3), zeichneArea)
        '*** Dinge eintragen, die keinen Schatten erzeugen sollen ***
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, zeichneArea.Bottom - 13, zeichneArea.Width, zeichneArea.Bottom - 13)
        '*** Veränderbare Offset-Werte auf null setzen

        Dim iOffsetY As Integer = 0
        Dim iPosHA As Integer
        ' The lowest possible text row sits at Top + 153, the second line of a split VA status. If
        ' that row would reach into the 19 mm above the frame bottom, the table rows are lifted by
        ' the overlap, capped at 10 mm. Example: a 165 mm frame gives 153 - 146 = 7; a 150 mm
        ' frame would need 22 and is clamped to 10. The legend, header and drawing labels never
        ' move.
        If (zeichneArea.Top + 153) > zeichneArea.Bottom - 19 Then
            iOffsetY = (zeichneArea.Top + 153) - (zeichneArea.Bottom - 19)
            If iOffsetY > 10 Then
                iOffsetY = 10
            End If
        End If
        ' Company picture, requested from PictureBox2; when it comes back Nothing, the area simply
        ' stays empty.
        CurrentImage = PrintGetPicture("PictureBox2") 'Bild der Firma beziehen
        If CurrentImage IsNot Nothing Then
            '*** Bild der Firma anzeigen
            Dim x, y As Integer
            x = 152
            y = 77
            ' DrawImage with a width and height stretches the picture to 152 x 77 mm whatever its
            ' own aspect ratio. It is placed at (100,30) from the frame corner, and the dimension
            ' labels further down are positioned inside this box.
            e.Graphics.DrawImage(CurrentImage, 100, 30, x, y)
        End If
        ' settings.dat is looked up in the application's base directory. When it does not exist, a
        ' default file is generated there first, so the read below has a file to load.
        oEinstellungen = New cls_PropertyBag(Of String, String)
        cPfad = System.AppDomain.CurrentDomain.BaseDirectory
        cPfad = cPfad & "settings.dat"
        If Not System.IO.File.Exists(cPfad) Then
            Dim oDlg As New EinstellungenDialog
            oDlg.ErzeugeStandardEinstellungsFile(cPfad)
        End If
        ' Read on every printed page; FirmenName and FirmenLogo both come from the "Text" section
        ' of this file.
        oEinstellungen.ReadContentsFromFile(cPfad)
        ' Company name, printed bold in the footer strip 10 mm above the frame bottom. sFirmenname
        ' is then reused as a scratch string for later texts.
        sFirmenname = oEinstellungen.GetValue("Text", "FirmenName")
        Dim Strings() As String
        Dim Strings2() As String


        '******************* Firmen Daten eintragen
        e.Graphics.DrawString(sFirmenname, _
                               New Font("Microsoft Sans Serif", 16, FontStyle.Bold), _
                               New SolidBrush(Color.Black), 5, zeichneArea.Bottom - 10)

        Dim bmpLogo As Bitmap
        bmpLogo = Nothing

        sFirmenname = ""
        ' The logo is optional. An empty FirmenLogo value, or a path that does not exist, leaves
        ' bmpLogo as Nothing and skips the whole logo block.
        Dim FirmenLogoname As String = oEinstellungen.GetValue("Text", "FirmenLogo")
        If Not FirmenLogoname = String.Empty Then
            If System.IO.File.Exists(FirmenLogoname) Then bmpLogo = New Bitmap(FirmenLogoname)
        End If

        ' The three branches below cover every size: a logo that does not fit both limits must be
        ' wider than 50 mm or higher than 30 mm.
        If bmpLogo IsNot Nothing Then
            Dim FirmenLogoname_size_X, FirmenLogoname_size_Y As Integer
            ' Converts pixel size to millimetres: 254 / dpi is tenths of a millimetre per pixel,
            ' and the / 10 turns that into mm. Example: 600 px at 300 dpi gives 254 / 300 * 600 /
            ' 10 = 50.8, which CInt rounds to 51 mm.
            FirmenLogoname_size_X = CInt(((254.0F / bmpLogo.HorizontalResolution) * bmpLogo.Width) / 10)
            FirmenLogoname_size_Y = CInt(((254.0F / bmpLogo.VerticalResolution) * bmpLogo.Height) / 10)

            ' The new_PL values hold the first scaling step, and neu_with/neu_Height hold the size
            ' that is finally drawn.
            Dim new_PL_with, new_with, new_PL_Height, new_Height, neu_with, neu_Height As Integer
            new_PL_with = FirmenLogoname_size_X
            new_PL_Height = FirmenLogoname_size_Y
            ' The logo box is 50 mm wide by 30 mm high, with its top right corner 2 mm inside the
            ' frame's top right corner. A logo that fits is drawn at its natural millimetre size.
            If FirmenLogoname_size_X <= 50 And FirmenLogoname_size_Y <= 30 Then
                e.Graphics.DrawImage(bmpLogo, zeichneArea.Right - FirmenLogoname_size_X - 2, zeichneArea.Top + 2, FirmenLogoname_size_X, FirmenLogoname_size_Y)
            ElseIf (FirmenLogoname_size_X > 50) Then
                '*** Sinkmaß berechnen
                new_PL_with = CInt(FirmenLogoname_size_X / (FirmenLogoname_size_X / 50))
                ' Dividing by X / 50 brings the width to 50 and scales the height by the same
                ' ratio, so the aspect ratio is kept. Example: a 100 x 80 mm logo has factor 2 and
                ' becomes 50 x 40.
                new_PL_Height = CInt(FirmenLogoname_size_Y / (FirmenLogoname_size_X / 50)) ' auf 50 breit gefaktort
                '*** wenn die höhe immernoch zu hoch ist, muss nochmal gefaktort werden
                neu_with = new_PL_with : neu_Height = new_PL_Height
                If new_PL_Height > 30 Then
                    ' Still over 30 mm high, so both sides are divided again, this time by height
                    ' / 30. Continuing the example: 40 / 30 = 1.333 gives a height of 30 and a
                    ' width of 50 / 1.333 = 37.5. CInt rounds 37.5 to the even integer 38.
                    new_Height = CInt(new_PL_Height / (new_PL_Height / 30))
                    new_with = CInt(new_PL_with / (new_PL_Height / 30))
                    '*** und neues Zeichnen von der Höhe gefaktort
                    neu_with = new_with : neu_Height = new_Height
                End If
                ' The x position is computed from the final width, so the logo's right edge stays
                ' 2 mm from the frame edge whatever size the scaling produced.
                e.Graphics.DrawImage(bmpLogo, zeichneArea.Right - neu_with - 2, zeichneArea.Top + 2, neu_with, neu_Height)
            ElseIf (FirmenLogoname_size_Y > 30) Then
                '*** Sinkmaß berechnen
                new_PL_with = CInt(FirmenLogoname_size_X / (FirmenLogoname_size_Y / 30))
                ' Reached only when the width is at most 50 and the height is over 30. Both sides
                ' are divided by height / 30; for example, 40 x 60 mm becomes 20 x 30.
                new_PL_Height = CInt(FirmenLogoname_size_Y / (FirmenLogoname_size_Y / 30))
                '*** wenn die Breite immernoch zu breit ist, muss nochmal gefaktort werden
                neu_with = new_PL_with : neu_Height = new_PL_Height
                If new_PL_with > 50 Then
                    new_Height = CInt(new_PL_Height / (new_PL_Height / 50))
                    new_with = CInt(new_PL_with / (new_PL_Height / 50))
                    '*** und neues Zeichnen von der Höhe gefaktort
                    neu_with = new_with : neu_Height = new_Height
                End If
                e.Graphics.DrawImage(bmpLogo, zeichneArea.Right - neu_with - 2, zeichneArea.Top + 2, neu_with, neu_Height)
            End If
            ' The bitmap is loaded from disk for each page, so it is disposed once drawn, which
            ' also releases the file it was opened from.
            bmpLogo.Dispose()
        End If
        ' Footer left, 1 mm below the frame: the current date and time in their default string
        ' form, followed by the name of the selected tab passed through GetFileNameWithoutPath.
        sFirmenname = CType(Date.Now, String) & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(sFirmenname, _
                               New Font("Microsoft Sans Serif", 7), _
                               New SolidBrush(Color.Black), 0, zeichneArea.Bottom + 1)
        ' The product name in the footer is measured in 7 pt so that it can be right-aligned.
        sFirmenname = "AXLE-LOAD 2.0"
        Dim sString As String = ""
        ' The measured width places the text at frame width + 1 - text width, so it ends 1 mm past
        ' the frame's right edge. Example: a 22 mm text on a 287 mm frame starts at 266.
        Dim oGroesse As SizeF = e.Graphics.MeasureString(sFirmenname, New Font("Microsoft Sans Serif", 7))
        sString = oGroesse.Width
        e.Graphics.DrawString(sFirmenname, _
                                New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), _
                                zeichneArea.Width + 1 - CType(sString, Double), zeichneArea.Bottom + 1)
        '* Äurße Eckdaten
        sFirmenname = "Achslastberechnung  " & PrintGetLabel("Label1")
        ' Header block: the title with the Label1 text, the customer and vehicle text boxes, then
        ' the permitted loads, body type and tail lift, on rows 5 to 30 mm below the frame top.
        e.Graphics.DrawString(sFirmenname, _
                                New Font("Microsoft Sans Serif", 11, FontStyle.Bold), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 5)
        ' Customer and vehicle come straight from their text boxes. An empty box prints nothing,
        ' unlike the permitted loads below.
        sFirmenname = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(sFirmenname, _
                               New Font("Microsoft Sans Serif", 10), _
                               New SolidBrush(Color.Black), 5, zeichneArea.Top + 10)
        sFirmenname = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(sFirmenname, _
                               New Font("Microsoft Sans Serif", 10), _
                               New SolidBrush(Color.Black), 5, zeichneArea.Top + 16)
        Dim sZulVA, sZulHA, sZulGG As String
        sZulVA = PrintGetTextBox("TextZulVA") 'zul Achslast vorn
        sZulHA = PrintGetTextBox("TextZulHA") 'zul Achslast hinten
        sZulGG = PrintGetTextBox("TextZulGG") 'zul Gesamtgewicht
        ' An empty permitted-load field prints as underscores instead of leaving a gap, e.g. "Zul.
        ' Achslast VA: ____ kg".
        If sZulVA = String.Empty Then sZulVA = "____"
        If sZulHA = String.Empty Then sZulHA = "____"
        If sZulGG = String.Empty Then sZulGG = "____"
        ' All three permitted loads go on one 8 pt line, e.g. "Zul. Achslast VA: 3500 kg | Zul.
        ' Achslast HA: ____ kg | Zul. GG: 7490 kg".
        sText = "Zul. Achslast VA: " & sZulVA & " kg | Zul. Achslast HA: " & sZulHA & " kg | Zul. GG: " & sZulGG & " kg"
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 8), _
                              New SolidBrush(Color.Black), 5, zeichneArea.Top + 20)
        sText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 10), _
                              New SolidBrush(Color.Black), 5, zeichneArea.Top + 25)
        sText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 10), _
                              New SolidBrush(Color.Black), 5, zeichneArea.Top + 30)
        '*** Formel Zeichen
        sText = "Z =" + vbTab + "Mitte VA bis Aufbaubeginn"
        ' Legend of the drawing symbols, one 8 pt row every 3 mm from 82 to 100 mm below the frame
        ' top, all at x = 5.
        e.Graphics.DrawString(sText, _
                               New Font("Microsoft Sans Serif", 8), _
                               New SolidBrush(Color.Black), 5, zeichneArea.Top + 82)
        sText = "AL =" + vbTab + "Aufbaulänge außen"
        e.Graphics.DrawString(sText, _
                               New Font("Microsoft Sans Serif", 8), _
                               New SolidBrush(Color.Black), 5, zeichneArea.Top + 85)
        sText = "Y =" + vbTab + "Breite der Ladebordwand"
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 8), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 88)
        sText = "WB =" + vbTab + "Radstand"
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 8), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 91)
        sText = "X1 =" + vbTab + "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 8), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 94)
        sText = "X2 =" + vbTab + "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 8), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 97)
        sText = "A =" + vbTab + "Schwerpunkt der Ladebordwand"
        e.Graphics.DrawString(sText, _
                               New Font("Microsoft Sans Serif", 8), _
                               New SolidBrush(Color.Black), 5, zeichneArea.Top + 100)
        ' *** Gewichte Formulare eintragen ***
        sText = "Gewichte"
        ' Column headings of the weight table, lifted by iOffsetY like every table row. Gesamt, VA
        ' and HA start at 41, 123 and 205 mm.
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 116 - iOffsetY)
        sText = "Gesamt"
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                New SolidBrush(Color.Black), 41, zeichneArea.Top + 116 - iOffsetY)
        sText = "VA"
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                New SolidBrush(Color.Black), 123, zeichneArea.Top + 116 - iOffsetY)
        sText = "HA"
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                New SolidBrush(Color.Black), 205, zeichneArea.Top + 116 - iOffsetY)
        ' Rule under the headings. Its y leaves out zeichneArea.Top, which is 0, so 120 - iOffsetY
        ' matches the top of the first row.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - iOffsetY, zeichneArea.Right - 20, 120 - iOffsetY)
        '*** linke seite drucken
        sText = PrintGetLabel("Label80") ' Leergewicht gesamt
        ' Row captions in the first column, 4 mm apart from 120 to 140. Every numeric column below
        ' uses the same six y values, so captions and values line up.
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 120 - iOffsetY)
        sText = PrintGetLabel("Label85") ' Leergew VA
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 124 - iOffsetY)
        sText = PrintGetLabel("Label90") ' Leergew HA
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 128 - iOffsetY)
        sText = PrintGetLabel("Label95") ' gemessenes Achslast VA
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 132 - iOffsetY)
        sText = PrintGetLabel("Label100") ' gemessenes Achslast HA
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 136 - iOffsetY)
        sText = PrintGetLabel("Label105") ' Ladung
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9), _
                                New SolidBrush(Color.Black), 5, zeichneArea.Top + 140 - iOffsetY)
        ' Rule closing the six rows. The totals row follows at 145 and the status row at 149.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - iOffsetY, zeichneArea.Right - 20, 144 - iOffsetY)


        ' *** rechte seite Zahlen drucken ***
        sText = PrintGetLabel("Label115") & " kg" ' Leergewicht gesamt
        ' Right-aligned value: the text is measured in the same 9 pt font and drawn at 55 minus
        ' its width, so every Total entry ends at x = 55. Example: a 12.5 mm wide string starts at
        ' 42.5.
        oGroesse = e.Graphics.MeasureString(sText, _
                              New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                              CType(55 - CType(sString, Double), Single), zeichneArea.Top + 120 - iOffsetY)
        sText = PrintGetLabel("Label113") & " kg" ' gemessenes ACH-Gewicht VA
        oGroesse = e.Graphics.MeasureString(sText, _
                              New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                              CType(55 - CType(sString, Double), Single), zeichneArea.Top + 124 - iOffsetY)
        sText = PrintGetLabel("Label111") & " kg" ' gemessenes ACH-Gewicht HA
        oGroesse = e.Graphics.MeasureString(sText, _
                              New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                              CType(55 - CType(sString, Double), Single), zeichneArea.Top + 128 - iOffsetY)
        sText = PrintGetLabel("Label109") & " kg" ' Gemessene Gesamtgewicht
        oGroesse = e.Graphics.MeasureString(sText, _
                              New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                              CType(55 - CType(sString, Double), Single), zeichneArea.Top + 132 - iOffsetY)
        sText = PrintGetLabel("Label77") & " kg" ' Gemessene Gesamtladung
        oGroesse = e.Graphics.MeasureString(sText, _
                              New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                              CType(55 - CType(sString, Double), Single), zeichneArea.Top + 136 - iOffsetY)
        sText = PrintGetLabel("Label73") & " kg" ' Gemessene Gesamtladung
        oGroesse = e.Graphics.MeasureString(sText, _
                              New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                              CType(55 - CType(sString, Double), Single), zeichneArea.Top + 140 - iOffsetY)

        ' The on-screen colour decides the print styling. A label whose ForeColor is red is
        ' printed red with the triangle picture; any other colour prints black. PrintGetLabelSelf
        ' is used here instead of PrintGetLabel because the Label's colour is needed as well as
        ' its text.
        Dim LabelSelf As Label = PrintGetLabelSelf("LabelGG")
        If Not LabelSelf.ForeColor = Color.Red Then
            sText = LabelSelf.Text & " kg"
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), _
                                  CType(55 - CType(sString, Double), Single), zeichneArea.Top + 145 - iOffsetY)
            ' Status line under the total: Label64 is right-aligned to 51 and Label65 starts at
            ' 51, so the two texts meet at one point.
            sText = PrintGetLabel("Label64") ' gemessenes Gesamtgewicht
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                                  CType(51 - CType(sString, Double), Single), zeichneArea.Top + 149 - iOffsetY)
            sText = PrintGetLabel("Label65") ' gemessenes Gesamtgewicht
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                                   51, zeichneArea.Top + 149 - iOffsetY)
        Else
            ' Red branch: the bold total is measured before drawing, because its width also places
            ' the triangle.
            sText = LabelSelf.Text & " kg"
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), _
                                  CType(55 - CType(sString, Double), Single), zeichneArea.Top + 145 - iOffsetY)
            CurrentImage = PrintGetPicture("PictureBox3") 'Bild des Dreiecks beziehen
            If CurrentImage IsNot Nothing Then
                '*** Bild des Dreiecks anzeigen
                i = CType(49 - CType(sString, Double), Integer)
                ' The triangle sits at 49 - width, 6 mm left of where the bold total starts (55 -
                ' width), so it appears just before the number. Drawn without a size, the image
                ' keeps its own physical size.
                e.Graphics.DrawImage(CurrentImage, i, zeichneArea.Top + 145 - iOffsetY)
            End If
            sText = PrintGetLabel("Label64") ' gemessenes Gesamtgewicht
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), _
                                  CType(51 - CType(sString, Double), Single), zeichneArea.Top + 149 - iOffsetY)
            sText = PrintGetLabel("Label65") ' gemessenes Gesamtgewicht
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), _
                                   51, zeichneArea.Top + 149 - iOffsetY)
        End If
        ' The percentage text for the total starts at 57, 2 mm right of the Total column's right
        ' edge.
        sText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117") ' gemessen Gesamtgewicht Prozent
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 9), _
                              New SolidBrush(Color.Black), 57, zeichneArea.Top + 145 - iOffsetY)

        ' Between the Total column (ending at 55) and the VA column, labels 127, 126, 125, 124 and
        ' 118 fill x = 57 and labels 132, 131, 130, 129 and 128 fill x = 85. They run from row 124
        ' to row 140, one row each; row 120 has no entry there. These texts are left-aligned, so
        ' the measured width is not used for placement.
        sText = PrintGetLabel("Label127") ' Offset zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         57, zeichneArea.Top + 124 - iOffsetY)


        sText = PrintGetLabel("Label132") ' Actual kg VA zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         85, zeichneArea.Top + 124 - iOffsetY)


        sText = PrintGetLabel("Label126") ' Offset zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         57, zeichneArea.Top + 128 - iOffsetY)


        sText = PrintGetLabel("Label131") ' Actual kg HA zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         85, zeichneArea.Top + 128 - iOffsetY)

        sText = PrintGetLabel("Label125") ' Offset zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         57, zeichneArea.Top + 132 - iOffsetY)


        sText = PrintGetLabel("Label130") ' Actual kg HA zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         85, zeichneArea.Top + 132 - iOffsetY)

        sText = PrintGetLabel("Label124") ' Offset zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         57, zeichneArea.Top + 136 - iOffsetY)


        sText = PrintGetLabel("Label129") ' Actual kg HA zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         85, zeichneArea.Top + 136 - iOffsetY)

        sText = PrintGetLabel("Label118") ' Offset zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         57, zeichneArea.Top + 140 - iOffsetY)


        sText = PrintGetLabel("Label128") ' Actual kg HA zeichnen
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         85, zeichneArea.Top + 140 - iOffsetY)

        ' VA column: the same six rows, right-aligned to 133 mm with the width subtraction used
        ' for the Total column.
        sText = PrintGetLabel("Label78") & " kg" ' Eig Ach Gew VA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(133 - CType(sString, Double), Single), zeichneArea.Top + 120 - iOffsetY)
        sText = PrintGetLabel("Label83") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(133 - CType(sString, Double), Single), zeichneArea.Top + 124 - iOffsetY)
        sText = PrintGetLabel("Label88") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(133 - CType(sString, Double), Single), zeichneArea.Top + 128 - iOffsetY)
        sText = PrintGetLabel("Label93") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(133 - CType(sString, Double), Single), zeichneArea.Top + 132 - iOffsetY)
        sText = PrintGetLabel("Label98") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(133 - CType(sString, Double), Single), zeichneArea.Top + 136 - iOffsetY)
        sText = PrintGetLabel("Label103") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(133 - CType(sString, Double), Single), zeichneArea.Top + 140 - iOffsetY)
        '*** Achslast Gewicht VA
        sText = "Total:" ' Titel
        ' Caption of the totals row. The bold totals for the three columns end at 55, 133 and 216.
        e.Graphics.DrawString(sText, _
                                New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                                5, zeichneArea.Top + 145 - iOffsetY)

        ' The VA total follows the same colour rule as the overall total. Its right edge is 133,
        ' the status pair meets at 129 and the triangle goes at 127 - width when red.
        LabelSelf = PrintGetLabelSelf("LabelVA")
        If Not LabelSelf.ForeColor = Color.Red Then
            sText = LabelSelf.Text & " kg"
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), _
                                  CType(133 - CType(sString, Double), Single), zeichneArea.Top + 145 - iOffsetY)
            sText = PrintGetLabel("Label57") ' Achslast VA
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                                  CType(129 - CType(sString, Double), Single), zeichneArea.Top + 149 - iOffsetY)
            ' A Label35 text of 20 or more characters is treated as two parts separated by a
            ' comma. The first part stays on the status row; the second goes one row lower, at
            ' 153, in red at x 120, with the triangle at 115. That lower row is the Top + 153 used
            ' when computing iOffsetY. The text is expected to contain a comma: without one,
            ' Strings(1) raises an error and the On Error handler cancels the page.
            sText = PrintGetLabel("Label35")
            '*** Abfragen, ob der Bezeichner zweizeilig ist in der Liste
            If sText.Length < 20 Then
                e.Graphics.DrawString(sText, _
                             New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                             129, zeichneArea.Top + 149 - iOffsetY)
            Else
                ' The split breaks at every comma, but only the first two parts are printed.
                Strings = sText.Split(CChar(","))
                e.Graphics.DrawString(Strings(0), _
                             New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                             129, zeichneArea.Top + 149 - iOffsetY)
                e.Graphics.DrawString(Strings(1), _
                               New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), _
                               120, zeichneArea.Top + 153 - iOffsetY)
                ' The triangle's y leaves out zeichneArea.Top, which is 0, so it lines up with the
                ' second-part row.
                CurrentImage = PrintGetPicture("PictureBox3") 'Bild des Dreiecks beziehen
                If CurrentImage IsNot Nothing Then
                    '*** Bild des Dreiecks anzeigen
                    e.Graphics.DrawImage(CurrentImage, 115, 153 - iOffsetY)
                End If
            End If
        Else
            ' Red VA branch: the total, the triangle before it and the short status are red. The
            ' first part of a split status is still drawn black here, and only its second part is
            ' red.
            sText = LabelSelf.Text & " kg"
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), _
                                  CType(133 - CType(sString, Double), Single), zeichneArea.Top + 145 - iOffsetY)
            CurrentImage = PrintGetPicture("PictureBox3") 'Bild des Dreiecks beziehen
            If CurrentImage IsNot Nothing Then
                '*** Bild des Dreiecks anzeigen
                Dim iPosVA As Integer = CType(127 - CType(sString, Double), Integer)
                e.Graphics.DrawImage(CurrentImage, iPosVA, zeichneArea.Top + 145 - iOffsetY)
            End If
            sText = PrintGetLabel("Label57") ' Achslast VA
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), _
                                  CType(129 - CType(sString, Double), Single), zeichneArea.Top + 149 - iOffsetY)
            sText = PrintGetLabel("Label35")
            '*** Abfragen, ob der Bezeichner zweizeilig ist in der Liste
            If sText.Length < 20 Then
                e.Graphics.DrawString(sText, _
                             New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), _
                             129, zeichneArea.Top + 149 - iOffsetY)
            Else
                ' The split layout here matches the non-red branch: the first part black at 129,
                ' the second part red at 120 one row lower, with the triangle at 115.
                Strings2 = sText.Split(CChar(","))
                e.Graphics.DrawString(Strings2(0), _
                             New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                             129, zeichneArea.Top + 149 - iOffsetY)
                e.Graphics.DrawString(Strings2(1), _
                               New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), _
                               120, zeichneArea.Top + 153 - iOffsetY)
                CurrentImage = PrintGetPicture("PictureBox3") 'Bild des Dreiecks beziehen
                If CurrentImage IsNot Nothing Then
                    '*** Bild des Dreiecks anzeigen
                    e.Graphics.DrawImage(CurrentImage, 115, 153 - iOffsetY)
                End If
            End If
        End If
        ' The VA percentage starts at 135, 2 mm past the VA column's right edge at 133.
        sText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69") ' Achslast VA Prozent
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 9), _
                              New SolidBrush(Color.Black), 135, zeichneArea.Top + 145 - iOffsetY)
        '*** Achslast Gewicht HA
        sText = PrintGetLabel("Label74") & " kg" ' Eig Ach Gew VA
        ' HA column: values right-aligned to 216 mm on the same six rows.
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(216 - CType(sString, Double), Single), zeichneArea.Top + 120 - iOffsetY)
        sText = PrintGetLabel("Label81") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(216 - CType(sString, Double), Single), zeichneArea.Top + 124 - iOffsetY)
        sText = PrintGetLabel("Label86") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(216 - CType(sString, Double), Single), zeichneArea.Top + 128 - iOffsetY)
        sText = PrintGetLabel("Label91") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(216 - CType(sString, Double), Single), zeichneArea.Top + 132 - iOffsetY)
        sText = PrintGetLabel("Label96") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(216 - CType(sString, Double), Single), zeichneArea.Top + 136 - iOffsetY)
        sText = PrintGetLabel("Label101") & " kg" ' Eig Ach Gew HA
        oGroesse = e.Graphics.MeasureString(sText, _
                         New Font("Microsoft Sans Serif", 9))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                         New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                         CType(216 - CType(sString, Double), Single), zeichneArea.Top + 140 - iOffsetY)


        ' The HA total follows the colour rule with its right edge at 216. When it is red, the
        ' triangle goes at 210 - width, again 6 mm before the number.
        LabelSelf = PrintGetLabelSelf("LabelHA")
        If Not LabelSelf.ForeColor = Color.Red Then
            sText = LabelSelf.Text & " kg"
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), _
                                  CType(216 - CType(sString, Double), Single), zeichneArea.Top + 145 - iOffsetY)
            ' Label58 is right-aligned to 212 and Label53 starts at 212, forming one status text
            ' under the HA total. Label53 is drawn whole, without the comma split used for
            ' Label35.
            sText = PrintGetLabel("Label58") ' Achslast VA
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                                  CType(212 - CType(sString, Double), Single), zeichneArea.Top + 149 - iOffsetY)
            sText = PrintGetLabel("Label53")
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), _
                                  212, zeichneArea.Top + 149 - iOffsetY)
        Else
            sText = LabelSelf.Text & " kg"
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), _
                                  CType(216 - CType(sString, Double), Single), zeichneArea.Top + 145 - iOffsetY)
            CurrentImage = PrintGetPicture("PictureBox3") 'Bild des Dreiecks beziehen
            If CurrentImage IsNot Nothing Then
                '*** Bild des Dreiecks anzeigen
                iPosHA = CType(210 - CType(sString, Double), Integer)
                e.Graphics.DrawImage(CurrentImage, iPosHA, zeichneArea.Top + 145 - iOffsetY)
            End If
            sText = PrintGetLabel("Label58") ' Achslast VA
            oGroesse = e.Graphics.MeasureString(sText, _
                                  New Font("Microsoft Sans Serif", 9))
            sString = oGroesse.Width
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), _
                                  CType(212 - CType(sString, Double), Single), zeichneArea.Top + 149 - iOffsetY)
            sText = PrintGetLabel("Label53")
            e.Graphics.DrawString(sText, _
                                  New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), _
                                  212, zeichneArea.Top + 149 - iOffsetY)
        End If

        ' The HA percentage starts at 218, 2 mm right of the HA column.
        sText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68") ' Achslast VA Prozent
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 9), _
                              New SolidBrush(Color.Black), 218, zeichneArea.Top + 145 - iOffsetY)

        '*** Zeichnung
        oStringFormat = New StringFormat()
        ' With this StringFormat, the x passed to DrawString is the horizontal centre of the text.
        ' The dimension labels therefore stay centred on fixed points inside the vehicle picture
        ' box (x 100 to 252, y 30 to 107) whatever their length.
        oStringFormat.Alignment = StringAlignment.Center
        sText = "VA" ' VA
        e.Graphics.DrawString(sText, _
                               New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                               New SolidBrush(Color.Black), 125, zeichneArea.Top + 92, oStringFormat)

        sText = "HA" ' HA
        e.Graphics.DrawString(sText, _
                               New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                               New SolidBrush(Color.Black), 207, zeichneArea.Top + 92, oStringFormat)

        ' Dimension labels use fixed positions without iOffsetY, because the picture they annotate
        ' does not move. Z, the body length and the tail-lift width share the row at 29.
        sText = PrintGetLabel("LabelZeichnungZ") 'Z
        e.Graphics.DrawString(sText, _
                               New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                               New SolidBrush(Color.Black), 130, zeichneArea.Top + 29, oStringFormat)

        ' The body length label is centred at 189, between Z at 130 and Y at 247.
        sText = PrintGetLabel("LabelZeichnungLaenge") ' Länge
        e.Graphics.DrawString(sText, _
                               New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                               New SolidBrush(Color.Black), 189, zeichneArea.Top + 29, oStringFormat)

        sText = PrintGetLabel("LabelZeichnungY") ' Label Ladebordwand breit
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New SolidBrush(Color.Black), 247, zeichneArea.Top + 29, oStringFormat)

        ' Label A is right-aligned to 244 by measuring, not centred like its neighbours.
        sText = PrintGetLabel("LabelZeichnungA") 'A
        oGroesse = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 8))
        sString = oGroesse.Width
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New SolidBrush(Color.Black), CType(244 - CType(sString, Double), Single), zeichneArea.Top + 61)

        ' Label33 is centred at 189 on row 61 in regular 8 pt.
        sText = PrintGetLabel("Label33") 'WB
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 8), _
                              New SolidBrush(Color.Black), 189, zeichneArea.Top + 61, oStringFormat)

        ' Label61 is left-aligned at 135 in 7 pt, unlike the centred labels around it.
        sText = PrintGetLabel("Label61") ' Rahmen
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 7), _
                              New SolidBrush(Color.Black), 135, zeichneArea.Top + 74)

        ' X1 and X2 are centred at 158 and 198 on row 96; the wheelbase value is centred at 168, 5
        ' mm lower.
        sText = PrintGetLabel("LabelZeichnungX1") 'X1
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New SolidBrush(Color.Black), 158, zeichneArea.Top + 96, oStringFormat)

        sText = PrintGetLabel("LabelZeichnungX2") 'X2
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New SolidBrush(Color.Black), 198, zeichneArea.Top + 96, oStringFormat)

        sText = PrintGetLabel("LabelZeichnungWB") 'WB
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New SolidBrush(Color.Black), 168, zeichneArea.Top + 101, oStringFormat)

        ' The rear overhang follows the colour rule: red text, plus a triangle, when the label is
        ' red on screen.
        LabelSelf = PrintGetLabelSelf("LabelZeichnungUeberhang") 'hinterer Überhang Prozent
        If Not LabelSelf.ForeColor = Color.Red Then
            e.Graphics.DrawString(LabelSelf.Text, _
                              New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New SolidBrush(Color.Black), 228, zeichneArea.Top + 96, oStringFormat)
        Else
            e.Graphics.DrawString(LabelSelf.Text, _
                              New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New SolidBrush(Color.Red), 228, zeichneArea.Top + 96, oStringFormat)
            ' The triangle goes at (228, 90), 6 mm above the overhang text row at 96, with its
            ' left edge at the text's centre x.
            CurrentImage = PrintGetPicture("PictureBox3") 'Bild des Dreiecks beziehen
            If CurrentImage IsNot Nothing Then
                '*** Bild des Dreiecks anzeigen
                e.Graphics.DrawImage(CurrentImage, 228, zeichneArea.Top + 90)
            End If
        End If
        ' The overhang percentage is centred under the overhang value, 4 mm lower, and is printed
        ' black whatever the label's colour.
        sText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63") 'hinterer Überhang Prozent
        e.Graphics.DrawString(sText, _
                              New Font("Microsoft Sans Serif", 8), _
                              New SolidBrush(Color.Black), 228, zeichneArea.Top + 100, oStringFormat)
        ' Exit Sub keeps a successful run from falling into the error handler.
        Exit Sub
Fehler:
        ' The message shows Err.Description; the job is cancelled.
        e.Cancel = True
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region

End Class
