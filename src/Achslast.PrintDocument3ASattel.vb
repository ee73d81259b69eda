' Prints one report page for a vehicle with a front axle (VA) and two rear axles (HA1, HA2),
' copying texts and values from the form's controls by name onto a fixed millimetre grid. The
' handler first draws a frame and footer band, then the vehicle picture and the company name and
' logo from the settings file, the header texts, a three-column weight table (total, VA, rear
' axles) and finally the dimension labels placed over the picture. It shares form-level fields
' with the rest of the form: offSetX, offSetY, BlattBreite and BlattHoehe set the page geometry,
' and iCurrPage counts pages. The unit and origin are changed before anything is drawn, so every
' later coordinate is in millimetres measured from the frame's top-left corner.
Imports Achslastberechnung.DatenbankZugriff
Imports System.Math
Imports System.IO
Imports Achslastberechnung.basROCWerte.TyroAchsen
Imports System.Drawing.Text
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports PdfSharp.Fonts
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form


    Private Sub PrintDocument3ASattel_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3ASattel.PrintPage
        ' Any runtime error jumps to L0, which shows a message and cancels the job, so the partly
        ' drawn page is not printed. e.HasMorePages is never set, so the job ends with this page.
        On Error GoTo L0

        ' Each PrintPage event adds one to the form-level page counter; nothing in this handler
        ' reads it back.
        iCurrPage += 1

        Dim rand As Rectangle = e.MarginBounds
        Dim str As String
        Dim strAktenText As String = ""
        Dim useBox As Rectangle

        Dim strZulGG, strZulVA, strZulHA, strZulHA2, strWidth As String
        Dim osf As StringFormat

        Dim startPageX As Double
        Dim startPageY As Double
        Dim pageBreite As Double
        Dim pageHoehe As Double
        Dim picImage As Image = Nothing

        ' The frame starts 2 mm right and 10 mm below the form's offsets, and its size is cut by
        ' the offsets plus 5 mm across and 15 mm down. Example: BlattBreite 297 and offSetX 5 give
        ' startPageX 7 and pageBreite 287, so the frame spans x 7 to 294.
        startPageX = offSetX + 2
        startPageY = offSetY + 10
        pageBreite = BlattBreite - offSetX - 5
        pageHoehe = BlattHoehe - offSetY - 15
        ' The clip area is the full sheet size plus 2 mm in each direction, anchored at 0,0, so
        ' drawing that runs slightly past the sheet is not cut off at its exact edge.
        Dim realArea As Rectangle = New Rectangle()
        realArea.Width = BlattBreite + 2
        realArea.Height = BlattHoehe + 2

        ' useBox keeps X and Y at 0, so Top is 0 and Bottom equals the height. Every "useBox.Top +
        ' n" below therefore means n mm below the translated origin. The Double sizes are rounded
        ' into the Integer rectangle.
        useBox = New Rectangle()
        useBox.Width = pageBreite
        useBox.Height = pageHoehe

        ' PageUnit is set first so that the clip rectangle, the translation and all later
        ' coordinates, pen widths and MeasureString results are in millimetres.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        e.Graphics.SetClip(realArea)
        ' After this translation, point 0,0 is the frame's top-left corner, so the hard-coded
        ' positions below need no page offsets of their own.
        e.Graphics.TranslateTransform(startPageX, startPageY)


        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), useBox)
        ' This rule 13 mm above the frame bottom separates a footer strip, into which the company
        ' name is drawn 10 mm above the bottom.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, useBox.Bottom - 13, useBox.Width, useBox.Bottom - 13)
        ' Vergrößerungsversatz, falls zu viele Achsen vorhanden sind
        Dim vergr As Integer = 0
        If useBox.Top + 153 > useBox.Bottom - 19 Then
            vergr = useBox.Top + 153 - (useBox.Bottom - 19)
            If vergr > 10 Then vergr = 10
        End If
        ' The vehicle picture is stretched into a fixed 145 x 74 mm box at x 100, y 30, whatever
        ' its aspect ratio. The dimension labels at the end of the handler are positioned to fall
        ' on top of it.
        picImage = PrintGetPicture("PictureBox2")
        If Not picImage Is Nothing Then
            Dim pictureWidth As Integer = 145
            Dim pictureHeight As Integer = 74
            e.Graphics.DrawImage(picImage, 100, 30, pictureWidth, pictureHeight)
        End If
        Dim einstellungen As cls_PropertyBag(Of String, String) = New cls_PropertyBag(Of String, String)()

        Dim fnameEinstellungsdatei As String = AppDomain.CurrentDomain.BaseDirectory
        fnameEinstellungsdatei &= "settings.dat"
        ' If settings.dat is missing next to the executable, a default file is written first, so
        ' ReadContentsFromFile always has a file to read.
        If Not File.Exists(fnameEinstellungsdatei) Then
            Dim dlg As EinstellungenDialog = New EinstellungenDialog()
            dlg.ErzeugeStandardEinstellungsFile(fnameEinstellungsdatei)
        End If
        einstellungen.ReadContentsFromFile(fnameEinstellungsdatei)
        strAktenText = einstellungen.GetValue("Text", {"FirmenName"})
        ' The company name is drawn in bold 16 pt, 10 mm above the frame bottom, which places it
        ' inside the footer strip.
        e.Graphics.DrawString(strAktenText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, useBox.Bottom - 10)
        strAktenText = ""
        strAktenText = einstellungen.GetValue("Text", {"FirmenLogo"})
        ' A logo is drawn only when the configured path is non-empty and the file exists;
        ' otherwise the top-right corner stays empty.
        If strAktenText <> String.Empty AndAlso File.Exists(strAktenText) Then
            Dim img As Image = New Bitmap(strAktenText)
            Dim scaleX As Integer
            Dim scaleY As Integer
            If Not img Is Nothing Then
                ' Pixel size divided by DPI gives inches, and 254 / 10 = 25.4 turns that into
                ' millimetres. Example: 600 x 300 px at 300 DPI gives 50.8 and 25.4, which CInt
                ' rounds to 51 x 25 mm.
                scaleX = CInt(254 / img.HorizontalResolution * img.Width / 10)
                scaleY = CInt(254 / img.VerticalResolution * img.Height / 10)
                Dim zw1 As Integer = scaleX
                Dim zw2 As Integer = scaleY
                ' The logo must fit a 50 x 30 mm box in the top-right corner, 2 mm inside the
                ' frame. A logo that already fits is drawn at its natural millimetre size,
                ' right-aligned through useBox.Right - scaleX - 2.
                If scaleX <= 50 And scaleY <= 30 Then
                    e.Graphics.DrawImage(img, useBox.Right - scaleX - 2, useBox.Top + 2, scaleX, scaleY)
                ElseIf scaleX > 50 Then
                    ' Dividing both sides by scaleX / 50 keeps the aspect ratio and makes the
                    ' width 50. Example: 51 x 25 becomes 50 x CInt(25 / 1.02) = 50 x 25.
                    zw1 = CInt(scaleX / (scaleX / 50))
                    zw2 = CInt(scaleY / (scaleX / 50))
                    scaleX = zw1
                    scaleY = zw2
                    ' If the logo is still taller than 30 mm after the width was fitted, both
                    ' sides are divided again by zw2 / 30. This makes the height exactly 30 and
                    ' narrows the width in the same ratio.
                    If zw2 > 30 Then
                        Dim zwi1 As Integer = CInt(zw2 / (zw2 / 30))
                        Dim zwi2 As Integer = CInt(zw1 / (zw2 / 30))
                        scaleX = zwi2
                        scaleY = zwi1

                    End If
                    e.Graphics.DrawImage(img, useBox.Right - scaleX - 2, useBox.Top + 2, scaleX, scaleY)
                ElseIf scaleY > 30 Then
                    zw1 = CInt(scaleX / (scaleY / 30))
                    zw2 = CInt(scaleY / (scaleY / 30))
                    scaleX = zw1
                    scaleY = zw2
                    If zw1 > 50 Then
                        Dim zwi1 As Integer = CInt(zw2 / (zw2 / 50))
                        Dim zwi2 As Integer = CInt(zw1 / (zw2 / 50))
                        scaleX = zwi2
                        scaleY = zwi1
                    End If
                    e.Graphics.DrawImage(img, useBox.Right - scaleX - 2, useBox.Top + 2, scaleX, scaleY)
                End If
                ' The bitmap is disposed once it has been drawn, which releases the logo file
                ' before the next page or the next print.
                img.Dispose()
            End If
        End If

        ' The footer line just below the frame combines the current date and time, formatted by
        ' the current culture, with the selected tab's name as returned by GetFileNameWithoutPath.
        str = Date.Now() & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)


        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, useBox.Bottom + 1)
        str = "AXLE-LOAD 2.0"
        ' MeasureString returns millimetres here, because of the page unit. The width is stored in
        ' a String and converted back implicitly when it is subtracted, which right-aligns the
        ' title at the frame's right edge plus 1 mm.
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 7)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), useBox.Width + 1 - strWidth, useBox.Bottom + 1)


        ' The header block stacks the title, customer, vehicle, permitted loads and body type at y
        ' offsets of 5 to 25 mm inside the frame.
        str = "Achslastberechnung  " & PrintGetLabel("Label1")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, useBox.Top + 5)
        str = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, useBox.Top + 10)
        str = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, useBox.Top + 16)
        strZulVA = PrintGetTextBox("TextZulVA")
        strZulHA = PrintGetTextBox("TextZulHA")
        strZulHA2 = PrintGetTextBox("TextZulHA2")
        strZulGG = PrintGetTextBox("TextZulGG")

        ' Empty permitted-load fields are printed as underscores, so the "kg" units in the summary
        ' line still follow a visible field.
        If strZulVA = String.Empty Then strZulVA = "____"
        If strZulHA = String.Empty Then strZulHA = "____"
        If strZulHA2 = String.Empty Then strZulHA2 = "____"
        If strZulGG = String.Empty Then strZulGG = "____"
        str = "Zul. Achslast VA: " & strZulVA & " kg | " & _
        "Zul. Achslast 1. HA: " & strZulHA & " kg | " & _
        "Zul. Achslast 2. HA: " & strZulHA2 & " kg | " & _
        "Zul. GG: " & strZulGG & " kg"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, useBox.Top + 20)

        str = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, useBox.Top + 25)
        ' This legend of dimension abbreviations sits at fixed 3 mm steps from y 85 to 100. It is
        ' not shifted by vergr, because only the table below moves.
        str = "SV =" & vbTab & "Sattelvormaß"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, useBox.Top + 85)
        str = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, useBox.Top + 88)
        str = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, useBox.Top + 91)
        str = "WBT =" & vbTab & "Theoretischer Radstand"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, useBox.Top + 94)
        str = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, useBox.Top + 97)
        str = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, useBox.Top + 100)
        str = "Gewichte"
        ' The column headings line up with the value columns below: total right-aligned at x 55,
        ' VA at 133 and the rear axles at 216. The table rows are 4 mm apart, from y 120 to 140.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, useBox.Top + 116 - vergr)
        str = "Gesamt"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, useBox.Top + 116 - vergr)
        str = "VA"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, useBox.Top + 116 - vergr)
        str = "Hinterachsen gesamt"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 195, useBox.Top + 116 - vergr)

        ' These two rules use 120 - vergr and 144 - vergr directly rather than useBox.Top + n.
        ' Because Top is 0, they still frame the six rows exactly.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - vergr, useBox.Right - 20, 120 - vergr)

        str = PrintGetLabel("Label80")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, useBox.Top + 120 - vergr)
        str = PrintGetLabel("Label85")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, useBox.Top + 124 - vergr)
        str = PrintGetLabel("Label90")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, useBox.Top + 128 - vergr)
        str = PrintGetLabel("Label95")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, useBox.Top + 132 - vergr)
        str = PrintGetLabel("Label100")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, useBox.Top + 136 - vergr)
        str = PrintGetLabel("Label105")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, useBox.Top + 140 - vergr)

        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - vergr, useBox.Right - 20, 144 - vergr)

        ' Each value has " kg" appended and is drawn at 55 minus its measured width, so all six
        ' totals end at x 55 whatever their length.
        str = PrintGetLabel("Label115") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - strWidth, useBox.Top + 120 - vergr)
        str = PrintGetLabel("Label113") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - strWidth, useBox.Top + 124 - vergr)
        str = PrintGetLabel("Label111") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - strWidth, useBox.Top + 128 - vergr)
        str = PrintGetLabel("Label109") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - strWidth, useBox.Top + 132 - vergr)
        str = PrintGetLabel("Label77") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - strWidth, useBox.Top + 136 - vergr)
        str = PrintGetLabel("Label73") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - strWidth, useBox.Top + 140 - vergr)
        ' The on-form colour of the total label selects the print style. When it is red, the total
        ' and its note are printed in red and the PictureBox3 image is placed to the left of the
        ' value.
        Dim labelg As Label = PrintGetLabelSelf("LabelGG")
        If labelg.ForeColor <> Color.Red Then
            strWidth = CStr(e.Graphics.MeasureString(labelg.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            ' In the normal case the row under the total is split at x 51: Label64 is
            ' right-aligned to end at 51 and Label65 starts at 51.
            e.Graphics.DrawString(labelg.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - strWidth, useBox.Top + 145 - vergr)
            str = PrintGetLabel("Label64")
            strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - strWidth, useBox.Top + 149 - vergr)
            str = PrintGetLabel("Label65")
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, useBox.Top + 149 - vergr)
        Else
            strWidth = CStr(e.Graphics.MeasureString(labelg.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(labelg.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - strWidth, useBox.Top + 145 - vergr)
            picImage = PrintGetPicture("PictureBox3")
            If Not picImage Is Nothing Then
                Dim x1 As Integer
                ' The image goes 6 mm left of where the value starts (55 - width). Example: a 20
                ' mm wide value starts at 35, so the image starts at 29. The Double result is
                ' rounded into the Integer x1.
                x1 = 49 - CDbl(strWidth)
                e.Graphics.DrawImage(picImage, x1, useBox.Top + 145 - vergr)
            End If
            str = PrintGetLabel("Label64")
            strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - strWidth, useBox.Top + 149 - vergr)
            str = PrintGetLabel("Label65")
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, useBox.Top + 149 - vergr)
        End If
        ' The percentage line is drawn just right of the total column, at x 57, on the same row as
        ' the bold total.
        str = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, useBox.Top + 145 - vergr)

        ' These label pairs fill two narrow columns at x 57 and x 85 between the total and VA
        ' columns, on rows 124 to 140. Unlike the kg columns they are left-aligned, so the widths
        ' measured here do not affect placement.
        str = PrintGetLabel("Label127")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, useBox.Top + 124 - vergr)
        str = PrintGetLabel("Label132")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, useBox.Top + 124 - vergr)
        str = PrintGetLabel("Label126")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, useBox.Top + 128 - vergr)
        str = PrintGetLabel("Label131")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, useBox.Top + 128 - vergr)
        str = PrintGetLabel("Label125")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, useBox.Top + 132 - vergr)
        str = PrintGetLabel("Label130")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, useBox.Top + 132 - vergr)
        str = PrintGetLabel("Label124")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, useBox.Top + 136 - vergr)
        str = PrintGetLabel("Label129")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, useBox.Top + 136 - vergr)
        str = PrintGetLabel("Label118")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, useBox.Top + 140 - vergr)
        str = PrintGetLabel("Label128")
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, useBox.Top + 140 - vergr)

        ' The VA column repeats the total column's pattern, right-aligned at x 133 on the same six
        ' row positions.
        str = PrintGetLabel("Label78") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - strWidth, useBox.Top + 120 - vergr)
        str = PrintGetLabel("Label83") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - strWidth, useBox.Top + 124 - vergr)
        str = PrintGetLabel("Label88") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - strWidth, useBox.Top + 128 - vergr)
        str = PrintGetLabel("Label93") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - strWidth, useBox.Top + 132 - vergr)
        str = PrintGetLabel("Label98") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - strWidth, useBox.Top + 136 - vergr)
        str = PrintGetLabel("Label103") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - strWidth, useBox.Top + 140 - vergr)
        ' "Total:" labels the bold row at 145, which carries the sums for all three columns.
        str = "Total:"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, useBox.Top + 145 - vergr)
        ' The VA sum follows the same red-or-black rule as the total. The image offset is 127 -
        ' width, which again puts the image 6 mm left of the value that ends at 133.
        Dim labelvw As Label = PrintGetLabelSelf("LabelVA")
        If labelvw.ForeColor <> Color.Red Then
            strWidth = CStr(e.Graphics.MeasureString(labelvw.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(labelvw.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - strWidth, useBox.Top + 145 - vergr)
            str = PrintGetLabel("Label57")
            strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - strWidth, useBox.Top + 149 - vergr)
            str = PrintGetLabel("Label35")
            ' A Label35 text shorter than 20 characters fits on the note row at x 129. Longer text
            ' is split at commas: the first part stays on that row in black, and the second goes
            ' one row lower in red at x 120, with the PictureBox3 image at x 115.
            If str.Length < 20 Then
                e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, useBox.Top + 149 - vergr)
            Else
                Dim zwstr() As String = str.Split(",")
                e.Graphics.DrawString(zwstr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, useBox.Top + 149 - vergr)
                e.Graphics.DrawString(zwstr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, useBox.Top + 153 - vergr)
                picImage = PrintGetPicture("PictureBox3")
                If Not picImage Is Nothing Then
                    ' This image is placed at y 153 - vergr without useBox.Top, which is the same
                    ' row as the red second part because Top is 0.
                    e.Graphics.DrawImage(picImage, 115, 153 - vergr)
                End If
            End If

        Else
            strWidth = CStr(e.Graphics.MeasureString(labelvw.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(labelvw.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - strWidth, useBox.Top + 145 - vergr)
            picImage = PrintGetPicture("PictureBox3")
            If Not picImage Is Nothing Then
                Dim x2 As Integer
                x2 = 127 - CDbl(strWidth)
                e.Graphics.DrawImage(picImage, x2, useBox.Top + 145 - vergr)
            End If
            str = PrintGetLabel("Label57")
            strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - strWidth, useBox.Top + 149 - vergr)
            str = PrintGetLabel("Label35")
            If str.Length < 20 Then
                e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, useBox.Top + 149 - vergr)
            Else
                Dim zwstr() As String = str.Split(",")
                e.Graphics.DrawString(zwstr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, useBox.Top + 149 - vergr)
                e.Graphics.DrawString(zwstr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, useBox.Top + 153 - vergr)

                picImage = PrintGetPicture("PictureBox3")
                If Not picImage Is Nothing Then
                    e.Graphics.DrawImage(picImage, 115, 153 - vergr)
                End If
            End If

        End If
        ' The VA percentage line starts at x 135, 2 mm right of the VA column's right edge at 133.
        str = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, useBox.Top + 145 - vergr)

        ' The rear-axle column uses the same layout again, right-aligned at x 216. The red case
        ' puts the image at 210 - width, and the note row is split at x 212.
        str = PrintGetLabel("Label74") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - strWidth, useBox.Top + 120 - vergr)
        str = PrintGetLabel("Label81") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - strWidth, useBox.Top + 124 - vergr)
        str = PrintGetLabel("Label86") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - strWidth, useBox.Top + 128 - vergr)
        str = PrintGetLabel("Label91") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - strWidth, useBox.Top + 132 - vergr)
        str = PrintGetLabel("Label96") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - strWidth, useBox.Top + 136 - vergr)
        str = PrintGetLabel("Label101") & " kg"
        strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - strWidth, useBox.Top + 140 - vergr)
        Dim labelhw As Label = PrintGetLabelSelf("LabelHA")
        If labelhw.ForeColor <> Color.Red Then
            strWidth = CStr(e.Graphics.MeasureString(labelhw.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(labelhw.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - strWidth, useBox.Top + 145 - vergr)
            str = PrintGetLabel("Label58")
            strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - strWidth, useBox.Top + 149 - vergr)
            str = PrintGetLabel("Label53")
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, useBox.Top + 149 - vergr)
        Else
            strWidth = CStr(e.Graphics.MeasureString(labelhw.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width)
            e.Graphics.DrawString(labelhw.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - strWidth, useBox.Top + 145 - vergr)
            picImage = PrintGetPicture("PictureBox3")
            If Not picImage Is Nothing Then
                Dim x3 As Integer
                x3 = 210 - CDbl(strWidth)
                e.Graphics.DrawImage(picImage, x3, useBox.Top + 145 - vergr)
            End If
            str = PrintGetLabel("Label58")
            strWidth = CStr(e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9)).Width)
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - strWidth, useBox.Top + 149 - vergr)
            str = PrintGetLabel("Label53")
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, useBox.Top + 149 - vergr)
        End If
        ' The rear-axle percentage starts at x 218, 2 mm right of the column edge at 216, and is
        ' the last entry of the table.
        str = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, useBox.Top + 145 - vergr)
        ' **************  Zeichnung***************************************************


        osf = New StringFormat()
        ' With centred alignment, the x given to DrawString is the horizontal centre of the text
        ' rather than its left edge. This applies only to the calls below that pass osf; the
        ' others stay left-aligned.
        osf.Alignment = StringAlignment.Center


        ' The axle names are centred at fixed x positions on one line at y 91.7 mm, which falls
        ' inside the vehicle picture drawn at the top of the handler.
        str = "VA"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 122.9, useBox.Top + 91.7, osf)
        str = "HA1"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 168.5, useBox.Top + 91.7, osf)
        str = "HA2"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 189, useBox.Top + 91.7, osf)
        ' The dimension values (length, X1, X2, WB, WB2, WBT) are copied from the on-screen
        ' drawing's labels to fixed points on the picture. They are neither shifted by vergr nor
        ' scaled to the picture's content.
        str = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 179, useBox.Top + 60)
        str = PrintGetLabel("Label33")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 172.5, useBox.Top + 50, osf)
        str = PrintGetLabel("Label61")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 190, useBox.Top + 95.5)
        str = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 152, useBox.Top + 68, osf)
        str = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 173, useBox.Top + 68)
        str = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 147, useBox.Top + 95.5, osf)
        str = PrintGetLabel("LabelZeichnungWB2")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 179, useBox.Top + 95.5, osf)
        str = PrintGetLabel("LabelZeichnungWBT")

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 152, useBox.Top + 99.5, osf)

        ' This exit is required; without it a successful page would fall through into L0, cancel
        ' the job and show the error message.
        Exit Sub
L0:
        e.Cancel = True
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

    End Sub


End Class
