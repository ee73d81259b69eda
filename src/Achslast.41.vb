' Draws one printed page of an axle-load calculation from the current state of the Achslast form,
' as the PrintPage handler of PrintDocument2ASattelFront. It first fixes the page geometry:
' millimetre units, a clip at the sheet size, and an origin shifted by the offSetX and offSetY
' fields. Every later coordinate depends on that setup. Values come from the form's controls
' through PrintGetLabel, PrintGetLabelSelf, PrintGetTextBox and PrintGetPicture, while the company
' name and logo path come from a settings.dat file in the application directory. The page is built
' in order: frame, header, drawing with dimension labels, a three-column weight table with red
' warnings, and a footer.
Imports System.Drawing.Printing

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads only what the form's controls hold at the moment the page is rendered, so the printout
    ''' reflects whatever the form currently shows.
    ''' </summary>
    Private Sub PrintDocument2ASattelFront_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2ASattelFront.PrintPage

        ' Any runtime error, for example a logo file that cannot be loaded as a Bitmap, jumps to
        ' ErrorHandler, which cancels the print job. HasMorePages is never set, so this always
        ' prints a single page.
        On Error GoTo ErrorHandler

        ' iCurrPage is a form field shared across calls; it goes up by one each time this handler
        ' runs, and nothing in this handler reads it back.
        iCurrPage = iCurrPage + 1

        Dim rcPage As Rectangle = New Rectangle()
        rcPage = e.MarginBounds
        Dim sep As Integer
        Dim sText As String
        Dim pic5 As Image
        Dim ZnVa, ZnHa, ZnGG, sT() As String
        Dim col As Integer
        Dim s As SizeF
        Dim sBreite As String
        Dim pBlattBreite As Integer
        Dim pBlattHoehe As Integer
        pic5 = Nothing

        ' The inner frame is shifted 2 mm right and 10 mm down from the offsets and loses 5 mm of
        ' width and 15 mm of height, so with BlattBreite 297, BlattHoehe 210 and both offsets 0 it
        ' is 292 by 195 mm with its top-left corner at (2, 10).
        Dim fOffsetXSeite1 As Double = offSetX + 2
        Dim fOffsetYSeite1 As Double = offSetY + 10
        Dim fBlattBreiteSeite1 As Double = BlattBreite - offSetX - 5
        Dim fBlattHoeheSeite1 As Double = BlattHoehe - offSetY - 15

        '*** konvertiert Blattseite in Rechteck ***
        pBlattBreite = BlattBreite + 2
        pBlattHoehe = BlattHoehe + 2
        ' rectBlatt is the sheet plus 2 mm in each direction and serves only as the clip.
        ' rectDruck starts at (0, 0), so its Top is always 0 and its Bottom equals its height;
        ' that is why a position written as rectDruck.Top + n and a plain n land on the same line.
        Dim rectBlatt As New Rectangle(0, 0, CInt(pBlattBreite), CInt(pBlattHoehe))
        Dim rectDruck As New Rectangle(0, 0, CInt(fBlattBreiteSeite1), CInt(fBlattHoeheSeite1))

        '*** Grafikkontext ****
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' PageUnit is set before the clip and the translation, so the clip rectangle and every
        ' position and pen width below are read in millimetres.
        e.Graphics.SetClip(rectBlatt)
        ' After this translation (0, 0) is the top-left corner of rectDruck on paper, so all
        ' positions below are measured from the inner frame.
        e.Graphics.TranslateTransform(fOffsetXSeite1, fOffsetYSeite1)

        '*** Seitenrahmen zeichnen ***
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), rectDruck)

        ' This rule, 13 mm above the frame bottom, closes off a footer band; the company name is
        ' printed inside it at Bottom - 10.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), _
                                  New Point(0, rectDruck.Bottom - 13), _
                                  New Point(rectDruck.Width, rectDruck.Bottom - 13))

        ' sep moves the weight table up when the frame is short. Because Top is 0, the test
        ' reduces to a frame height below 172 mm. A height of 165 gives sep = 153 - 146 = 7, a
        ' height of 150 gives 22, which is capped at 10, and heights of 172 or more keep sep at 0.
        sep = 0
        If rectDruck.Top + 153 > rectDruck.Bottom - 19 Then
            sep = rectDruck.Top + 153 - (rectDruck.Bottom - 19)
            If sep > 10 Then sep = 10
        End If

        Dim bm As Bitmap

        ' PictureBox2's image is stretched into a fixed 152 by 77 mm box starting at (100, 30),
        ' whatever its own aspect ratio; the dimension labels near the end of this method are
        ' placed over this area.
        pic5 = PrintGetPicture("PictureBox2")
        If pic5 IsNot Nothing Then
            Dim pbw As Integer = 152
            Dim pbh As Integer = 77
            e.Graphics.DrawImage(pic5, 100, 30, pbw, pbh)
        End If

        Dim Eins As New cls_PropertyBag(Of String, String)
        ' settings.dat is looked for in the application base directory. When it is absent, a
        ' default file is written first through EinstellungenDialog, so the read below finds a
        ' file.
        Dim dateiname As String = System.AppDomain.CurrentDomain.BaseDirectory
        dateiname &= "settings.dat"
        If Not IO.File.Exists(dateiname) Then
            Dim Dia As New EinstellungenDialog
            Dia.ErzeugeStandardEinstellungsFile(dateiname)
        End If
        Eins.ReadContentsFromFile(dateiname)

        sText = Eins.GetValue("Text", "FirmenName")
        ' The company name is printed in 16 pt bold inside the footer band, 5 mm from the left
        ' edge of the frame.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, rectDruck.Bottom - 10)

        sText = ""
        sText = Eins.GetValue("Text", "FirmenLogo")

        ' An empty FirmenLogo setting skips the logo, and a path that does not exist is skipped as
        ' well, both without any message.
        If sText = String.Empty Then
        ElseIf IO.File.Exists(sText) Then
            bm = New Bitmap(sText)
            If bm IsNot Nothing Then
                'Bildgröße berechnen
                Dim width As Integer = 254 / bm.HorizontalResolution * bm.Width / 10
                Dim height As Integer = 254 / bm.VerticalResolution * bm.Height / 10
                Dim breite As Integer = width
                Dim hoehe As Integer = height
                ' A logo already inside the 50 by 30 mm box is drawn at its natural size.
                If width <= 50 And height <= 30 Then
                    e.Graphics.DrawImage(bm, rectDruck.Right - width - 2, rectDruck.Top + 2, width, height)
                ElseIf width > 50 Then
                    ' A wider logo is divided by width/50 on both axes: for 102 by 25 mm the
                    ' factor is 2.04, which gives 50 by 12 mm (25 / 2.04 = 12.25).
                    breite = width / (width / 50)
                    hoehe = height / (width / 50)
                    width = breite
                    height = hoehe
                    ' If the height is still above 30 mm after the width scaling, both sides are
                    ' divided again by hoehe/30, so the height ends at 30 and the width shrinks in
                    ' proportion.
                    If hoehe > 30 Then
                        Dim nhoehe As Integer = hoehe / (hoehe / 30)
                        Dim nbreite As Integer = breite / (hoehe / 30)
                        width = nbreite
                        height = nhoehe
                    End If
                    e.Graphics.DrawImage(bm, rectDruck.Right - width - 2, rectDruck.Top + 2, width, height)
                ElseIf height > 30 Then
                    ' This branch runs only when the width is at most 50 and the height exceeds
                    ' 30. Both sides are divided by height/30, so a 300 by 1200 pixel logo at 300
                    ' dpi (25 by 102 mm, factor 3.4) becomes 7 by 30 mm.
                    breite = width / (height / 30)
                    hoehe = height / (height / 30)
                    width = breite
                    height = hoehe
                    If breite > 50 Then
                        Dim nhoehe As Integer = hoehe / (hoehe / 50)
                        Dim nbreite As Integer = breite / (hoehe / 50)
                        width = nbreite
                        height = nhoehe
                    End If
                    e.Graphics.DrawImage(bm, rectDruck.Right - width - 2, rectDruck.Top + 2, width, height)
                End If
                ' A Bitmap built from a file keeps that file open until it is disposed, so it is
                ' released right after drawing.
                bm.Dispose()
            End If
        End If

        ' The footer line below the frame holds the current date and time plus the selected tab's
        ' name, passed through GetFileNameWithoutPath, in 7 pt at the left edge.
        sText = DateTime.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, rectDruck.Bottom + 1)
        sText = "AXLE-LOAD 2.0"
        ' MeasureString reports the width in the Graphics page unit, millimetres here, so
        ' subtracting it from a millimetre position right-aligns the text. The program string
        ' therefore ends 1 mm past the frame's right edge. sBreite holds the width as a String,
        ' and the subtraction converts it back to a number.
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 7))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), rectDruck.Width + 1 - sBreite, rectDruck.Bottom + 1)

        sText = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
        ' The title joins fixed text with two label values separated by a space and sits 5 mm
        ' below the frame top.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, rectDruck.Top + 5)

        sText = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, rectDruck.Top + 10)

        sText = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, rectDruck.Top + 16)

        ZnVa = PrintGetTextBox("TextZulVA")
        ZnHa = PrintGetTextBox("TextZulHA")
        ZnGG = PrintGetTextBox("TextZulGG")

        ' Empty permissible-load fields print as "____", so the line always has something between
        ' each caption and its "kg".
        If ZnVa = String.Empty Then ZnVa = "____"
        If ZnHa = String.Empty Then ZnHa = "____"
        If ZnGG = String.Empty Then ZnGG = "____"

        sText = "Zul. Achslast VA: " & ZnVa & " kg | Zul. Achslast HA: " & ZnHa & " kg | Zul. GG: " & ZnGG & " kg"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectDruck.Top + 20)

        sText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, rectDruck.Top + 25)

        sText = "Kran: " & PrintGetTextBox("TextKran")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, rectDruck.Top + 30)

        sText = "Z =" & vbTab & "Mitte VA bis Kranbeginn"
        ' Legend lines for the drawing's dimension letters run 3 mm apart, from Top + 82 to Top +
        ' 100, in 8 pt.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectDruck.Top + 82)

        sText = "Y =" & vbTab & "Breite des Krans"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectDruck.Top + 85)

        sText = "A =" & vbTab & "Schwerpunkt des Krans"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectDruck.Top + 88)

        sText = "SV =" & vbTab & "Sattelvormaß"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectDruck.Top + 91)

        sText = "WB =" & vbTab & "Radstand"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectDruck.Top + 94)

        sText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectDruck.Top + 97)

        sText = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, rectDruck.Top + 100)

        sText = "Gewichte"
        ' The table header columns start at x = 5, 41, 123 and 205 mm. Every table row subtracts
        ' sep, so the whole table moves up as one block.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, rectDruck.Top + 116 - sep)
        sText = "Gesamt"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, rectDruck.Top + 116 - sep)
        sText = "VA"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, rectDruck.Top + 116 - sep)
        sText = "HA"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 205, rectDruck.Top + 116 - sep)

        ' Both table rules run from 5 mm to 20 mm short of the frame's right edge; they use plain
        ' 120 and 144, which equal Top + 120 and Top + 144.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), New Point(5, 120 - sep), New Point(rectDruck.Right - 20, 120 - sep))

        'Links

        sText = PrintGetLabel("Label80")
        ' Six row captions, Label80 to Label105, fill the rows from 120 to 140 at a 4 mm pitch,
        ' left-aligned at x = 5.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectDruck.Top + 120 - sep)
        sText = PrintGetLabel("Label85")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectDruck.Top + 124 - sep)
        sText = PrintGetLabel("Label90")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectDruck.Top + 128 - sep)
        sText = PrintGetLabel("Label95")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectDruck.Top + 132 - sep)
        sText = PrintGetLabel("Label100")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectDruck.Top + 136 - sep)
        sText = PrintGetLabel("Label105")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectDruck.Top + 140 - sep)

        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), New Point(5, 144 - sep), New Point(rectDruck.Right - 20, 144 - sep))

        'Gesamt
        sText = PrintGetLabel("Label115") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        ' Total-column values are right-aligned to x = 55 by subtracting each measured width, so a
        ' value 12 mm wide starts at 43. " kg" is appended before measuring so the unit is part of
        ' the width.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sBreite, rectDruck.Top + 120 - sep)
        sText = PrintGetLabel("Label113") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sBreite, rectDruck.Top + 124 - sep)
        sText = PrintGetLabel("Label111") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sBreite, rectDruck.Top + 128 - sep)
        sText = PrintGetLabel("Label109") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sBreite, rectDruck.Top + 132 - sep)
        sText = PrintGetLabel("Label77") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sBreite, rectDruck.Top + 136 - sep)
        sText = PrintGetLabel("Label73") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sBreite, rectDruck.Top + 140 - sep)

        ' PrintGetLabelSelf returns the Label itself so its colour can be read; if it returns
        ' nothing, reading ForeColor raises an error that ends in the handler. A red ForeColor on
        ' the form decides whether the sum and its notes print red with the warning picture. The
        ' test uses Color equality, which matches the named Color.Red but not an equal ARGB colour
        ' built with FromArgb.
        Dim nLabelGG As Label = PrintGetLabelSelf("LabelGG")
        If nLabelGG.ForeColor <> Color.Red Then
            sText = nLabelGG.Text & " kg"
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(nLabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New SolidBrush(Color.Black), 55 - sBreite, rectDruck.Top + 145 - sep)
            ' Label64 is right-aligned and Label65 left-aligned against x = 51, so the two texts
            ' meet at that point one row below the sum.
            sText = PrintGetLabel("Label64")
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - sBreite, rectDruck.Top + 149 - sep)
            sText = PrintGetLabel("Label65")
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, rectDruck.Top + 149 - sep)
        Else
            sText = nLabelGG.Text & " kg"
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(nLabelGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New SolidBrush(Color.Red), 55 - sBreite, rectDruck.Top + 145 - sep)

            ' The warning picture starts 6 mm left of the sum's left edge (49 - width against 55 -
            ' width) and is drawn at its own size, with no explicit size.
            pic5 = PrintGetPicture("PictureBox3")
            If pic5 IsNot Nothing Then
                col = 49 - sBreite
                e.Graphics.DrawImage(pic5, col, rectDruck.Top + 145 - sep)
            End If
            sText = PrintGetLabel("Label64")
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - sBreite, rectDruck.Top + 149 - sep)
            sText = PrintGetLabel("Label65")
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, rectDruck.Top + 149 - sep)
        End If

        sText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        ' The percentage for the total column sits at x = 57 on the sum row, built as one label's
        ' text, "% " and a second label.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectDruck.Top + 145 - sep)

        'Mitte
        sText = PrintGetLabel("Label127")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        ' The middle block has five rows from 124 to 140, each holding a pair: Label127 to
        ' Label118 at x = 57 and Label132 to Label128 at x = 85, both left-aligned. Row 120 stays
        ' empty in this block.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectDruck.Top + 124 - sep)
        sText = PrintGetLabel("Label132")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectDruck.Top + 124 - sep)

        sText = PrintGetLabel("Label126")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectDruck.Top + 128 - sep)
        sText = PrintGetLabel("Label131")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectDruck.Top + 128 - sep)

        sText = PrintGetLabel("Label125")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectDruck.Top + 132 - sep)
        sText = PrintGetLabel("Label130")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectDruck.Top + 132 - sep)

        sText = PrintGetLabel("Label124")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectDruck.Top + 136 - sep)
        sText = PrintGetLabel("Label129")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectDruck.Top + 136 - sep)

        sText = PrintGetLabel("Label118")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, rectDruck.Top + 140 - sep)
        sText = PrintGetLabel("Label128")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, rectDruck.Top + 140 - sep)

        'rechts
        'VA Balken
        sText = PrintGetLabel("Label78") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        ' Front-axle values follow the total column's pattern but right-align to x = 133, under
        ' the "VA" heading that starts at 123.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sBreite, rectDruck.Top + 120 - sep)
        sText = PrintGetLabel("Label83") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sBreite, rectDruck.Top + 124 - sep)
        sText = PrintGetLabel("Label88") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sBreite, rectDruck.Top + 128 - sep)
        sText = PrintGetLabel("Label93") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sBreite, rectDruck.Top + 132 - sep)
        sText = PrintGetLabel("Label98") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sBreite, rectDruck.Top + 136 - sep)
        sText = PrintGetLabel("Label103") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sBreite, rectDruck.Top + 140 - sep)

        sText = "Total:"
        ' The "Total:" caption shares row 145 with the three bold sums.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, rectDruck.Top + 145 - sep)

        Dim nLabelVA As Label = PrintGetLabelSelf("LabelVA")
        ' The front-axle sum follows the same red rule as the total: values align to 133, the note
        ' pair meets at 129, and the warning picture starts 6 mm left of the value (127 - width).
        If nLabelVA.ForeColor <> Color.Red Then
            sText = nLabelVA.Text & " kg"
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(nLabelVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New SolidBrush(Color.Black), 133 - sBreite, rectDruck.Top + 145 - sep)

            sText = PrintGetLabel("Label57")
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - sBreite, rectDruck.Top + 149 - sep)
            sText = PrintGetLabel("Label35")

            ' A Label35 text under 20 characters prints whole. A longer one is split at commas:
            ' the first part continues at x = 129, and the second goes red one row lower at x =
            ' 120, with the warning picture at x = 115. A long text must contain a comma, or sT(1)
            ' raises an error that cancels the job; any part after the second is not printed.
            If sText.Length < 20 Then
                e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, rectDruck.Top + 149 - sep)
            Else
                sT = sText.Split(",")
                e.Graphics.DrawString(sT(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, rectDruck.Top + 149 - sep)
                e.Graphics.DrawString(sT(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, rectDruck.Top + 153 - sep)
                pic5 = PrintGetPicture("PictureBox3")
                If pic5 IsNot Nothing Then
                    ' 153 - sep equals rectDruck.Top + 153 - sep because Top is 0; row 153 is the
                    ' same row that the sep calculation checks against Bottom - 19.
                    e.Graphics.DrawImage(pic5, 115, 153 - sep)
                End If
            End If
        Else
            sText = nLabelVA.Text & " kg"
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(nLabelVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New SolidBrush(Color.Red), 133 - sBreite, rectDruck.Top + 145 - sep)
            pic5 = PrintGetPicture("PictureBox3")
            If pic5 IsNot Nothing Then
                col = 127 - sBreite
                e.Graphics.DrawImage(pic5, col, rectDruck.Top + 145 - sep)
            End If

            sText = PrintGetLabel("Label57")
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - sBreite, rectDruck.Top + 149 - sep)
            sText = PrintGetLabel("Label35")

            ' In the red branch a short Label35 text prints red, while a split text keeps the
            ' first part black and the second part red, as in the black branch.
            If sText.Length < 20 Then
                e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, rectDruck.Top + 149 - sep)
            Else
                sT = sText.Split(",")
                e.Graphics.DrawString(sT(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, rectDruck.Top + 149 - sep)
                e.Graphics.DrawString(sT(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, rectDruck.Top + 153 - sep)

                pic5 = PrintGetPicture("PictureBox3")
                If pic5 IsNot Nothing Then
                    e.Graphics.DrawImage(pic5, 115, 153 - sep)
                End If
            End If
        End If
        sText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        ' The front-axle percentage starts at x = 135, 2 mm right of the edge the VA values align
        ' to.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, rectDruck.Top + 145 - sep)

        'HA Balken

        sText = PrintGetLabel("Label74") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        ' Rear-axle values right-align to x = 216, the VA column's pattern shifted 83 mm to the
        ' right (133 + 83).
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sBreite, rectDruck.Top + 120 - sep)
        sText = PrintGetLabel("Label81") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sBreite, rectDruck.Top + 124 - sep)
        sText = PrintGetLabel("Label86") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sBreite, rectDruck.Top + 128 - sep)
        sText = PrintGetLabel("Label91") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sBreite, rectDruck.Top + 132 - sep)
        sText = PrintGetLabel("Label96") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sBreite, rectDruck.Top + 136 - sep)
        sText = PrintGetLabel("Label101") & " kg"
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
        sBreite = CStr(s.Width)
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sBreite, rectDruck.Top + 140 - sep)

        Dim nLabelHA As Label = PrintGetLabelSelf("LabelHA")
        ' The rear-axle sum uses the same red rule: its note pair meets at 212, and the warning
        ' picture starts 6 mm left of the value (210 - width).
        If nLabelHA.ForeColor <> Color.Red Then
            sText = nLabelHA.Text & " kg"
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(nLabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New SolidBrush(Color.Black), 216 - sBreite, rectDruck.Top + 145 - sep)

            sText = PrintGetLabel("Label58")
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - sBreite, rectDruck.Top + 149 - sep)
            sText = PrintGetLabel("Label53")
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, rectDruck.Top + 149 - sep)
        Else
            sText = nLabelHA.Text & " kg"
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(nLabelHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New SolidBrush(Color.Red), 216 - sBreite, rectDruck.Top + 145 - sep)
            pic5 = PrintGetPicture("PictureBox3")
            If pic5 IsNot Nothing Then
                col = 210 - sBreite
                e.Graphics.DrawImage(pic5, col, rectDruck.Top + 145 - sep)
            End If

            sText = PrintGetLabel("Label58")
            s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 9))
            sBreite = CStr(s.Width)
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - sBreite, rectDruck.Top + 149 - sep)
            sText = PrintGetLabel("Label53")
            e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, rectDruck.Top + 149 - sep)

        End If

        sText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        ' The rear-axle percentage starts at x = 218, 2 mm right of the HA alignment edge.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, rectDruck.Top + 145 - sep)

        'Zeichnung

        Dim LGZeich As StringFormat = New StringFormat
        ' With Center alignment the x given to DrawString is the middle of the text, so "VA" and
        ' "HA" are centred at 125 and 195 mm, inside the area covered by the PictureBox2 image (x
        ' 100 to 252, y 30 to 107).
        LGZeich.Alignment = StringAlignment.Center
        sText = "VA"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 125, rectDruck.Top + 92, LGZeich)
        sText = "HA"
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 195, rectDruck.Top + 92, LGZeich)

        sText = PrintGetLabel("LabelZeichnungZ")
        s = e.Graphics.MeasureString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
        sBreite = CStr(s.Width)
        ' The right edge is placed at x = 132 using the width of the bold 8 pt font the text is
        ' drawn in.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 132 - sBreite, rectDruck.Top + 29)

        sText = PrintGetLabel("LabelZeichnungLaenge")
        ' The dimension values sit at fixed spots over the PictureBox2 area. Those drawn with
        ' LGZeich (Y, Label33, X1, X2 and WB) are centred on their x; the others start at their x.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 186, rectDruck.Top + 68)

        sText = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 141, rectDruck.Top + 29, LGZeich)

        sText = PrintGetLabel("LabelZeichnungA")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 150, rectDruck.Top + 45)

        sText = PrintGetLabel("Label33")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 180, rectDruck.Top + 57, LGZeich)

        sText = PrintGetLabel("Label61")
        ' Label61 is drawn in 7 pt, the smallest text in the drawing area, starting at x = 132 on
        ' the same row as the axle captions.
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 132, rectDruck.Top + 92)

        sText = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 154, rectDruck.Top + 96, LGZeich)
        sText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 188, rectDruck.Top + 96, LGZeich)
        ' X1 and X2 share row 96, centred at 154 and 188; WB sits 5 mm lower, centred at 161.
        sText = PrintGetLabel("LabelZeichnungWB")

        e.Graphics.DrawString(sText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 161, rectDruck.Top + 101, LGZeich)

        ' Exit Sub keeps the normal path from falling into the handler, which would cancel a page
        ' that was drawn completely.
        Exit Sub
ErrorHandler:
        ' The print job is cancelled and the error is only shown; nothing is rethrown.
        e.Cancel = True
        ' Err.Description carries the runtime error's message; the two vbCr characters put a blank
        ' line between the fixed text and that message.
        MessageBox.Show("The printing operation failed..." + vbCr + vbCr + Err.Description, _
                               "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, _
                               MessageBoxIcon.Error)

    End Sub

End Class
