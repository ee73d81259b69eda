' Draws one printed page of an axle-load calculation sheet by reading the values currently shown
' on the form's labels, text boxes and picture boxes and drawing them with GDI+ at fixed
' millimetre positions. The PrintPage handler first sets up the coordinate system (millimetre
' units, a clip, and a translation to the margin offsets), then draws the frame, the vehicle
' sketch, the company name and logo taken from a settings file, the header texts, a legend and a
' weight table with total, front-axle and rear-axle columns. Last come the texts placed over the
' sketch. Values that the form shows in red are printed in red, with a warning picture beside
' them. Page geometry comes from the form fields offSetX, offSetY, BlattBreite and BlattHoehe,
' which must be set before printing starts.
Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs once for each page the PrintDocument asks for. HasMorePages is never set here, so it
    ''' keeps its default of False and the job ends after this single page. Nothing is computed in
    ''' this handler: every number and text comes from a control on the form, looked up by its name
    ''' through the PrintGet* helpers. The page therefore matches whatever the form displays at the
    ''' moment printing starts.
    ''' </summary>
    Private Sub PrintDocument3ANormal_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3ANormal.PrintPage
        ' Any runtime error in this handler jumps to mycatch, which cancels the print job, so a
        ' partly drawn page is not printed, and shows a message box.
        On Error GoTo mycatch

        Dim sString As String = ""
        Dim ZulGG, ZulVA, ZulHA, ZulHA2 As String
        Dim sFormat As StringFormat
        Dim StringLength As String
        ' The local BlattBreite and BlattHoehe hide the form fields of the same name, so the code
        ' below must write Me.BlattBreite to reach the full sheet size and the bare name to reach
        ' the reduced drawable size.
        Dim PrintX, PrintY, BlattBreite, BlattHoehe As Double

        ' The X and Y of both rectangles are never set, so they stay zero. AllowedRectangle.Top is
        ' therefore 0 and Bottom equals Height. Every "AllowedRectangle.Top + n" below is simply n
        ' millimetres below the translated origin.
        Dim CustomRectangle As Rectangle
        Dim AllowedRectangle As Rectangle

        Dim einstellungen As cls_PropertyBag(Of String, String)

        Dim imageBox As Image = Nothing

        ' A form field shared with other code of the form; it is advanced once for each page this
        ' handler renders.
        iCurrPage += 1

        ' Moves the origin 2 mm right of the horizontal offset and 10 mm below the vertical one.
        ' With offSetX = 10 and offSetY = 5, drawing starts at (12, 15) mm on the sheet.
        PrintX = offSetX + 2
        PrintY = offSetY + 10
        ' The drawable area is the sheet minus its offset and a fixed reserve: 5 mm on the right,
        ' 15 mm at the bottom. The 15 mm also covers the 10 mm that the origin was moved down. For
        ' a 297 mm wide sheet with offSetX = 10, the frame is 282 mm wide.
        BlattBreite = Me.BlattBreite - offSetX - 5
        BlattHoehe = Me.BlattHoehe - offSetY - 15
        ' The clip is 2 mm larger than the whole sheet in each direction, so it limits drawing to
        ' about the sheet itself rather than to the frame. The footer line drawn below the frame
        ' therefore remains visible.
        CustomRectangle.Width = CInt(Me.BlattBreite + 2)
        CustomRectangle.Height = CInt(Me.BlattHoehe + 2)
        ' Rectangle holds integers, so CInt rounds the drawable size to whole millimetres before
        ' the frame is drawn.
        AllowedRectangle.Width = CInt(BlattBreite)
        AllowedRectangle.Height = CInt(BlattHoehe)

        ' Switches every coordinate and size below to millimetres, including the 0.3 and 0.2 pen
        ' widths. Font sizes given in the Font constructors stay in points.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip is set before the translation, so it is placed in page coordinates starting at
        ' the sheet corner, not at the shifted origin.
        e.Graphics.SetClip(CustomRectangle)
        e.Graphics.TranslateTransform(PrintX, PrintY)
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), AllowedRectangle)                       ' Umrandung
        ' Horizontal rule 13 mm above the bottom edge of the frame. It separates the company-name
        ' strip, drawn at Bottom - 10, from the content above it.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, AllowedRectangle.Bottom - 13, _
                            AllowedRectangle.Width, _
                            AllowedRectangle.Bottom - 13)

        ' Moves the lower table rows up on short pages. Row 153 holds the second line of a wrapped
        ' front-axle result, and it must stay at least 19 mm above the frame bottom, which keeps
        ' it clear of the rule 13 mm above the bottom. Because Top is 0, the test reads 153 >
        ' Height - 19, i.e. Height < 172. For Height = 165 the shift is 172 - 165 = 7 mm. For
        ' Height = 150 it would be 22, which is capped to 10 mm. The legend and the sketch do not
        ' use this shift.
        Dim yOffset As Integer = 0
        If AllowedRectangle.Top + 153 > AllowedRectangle.Bottom - 19 Then
            yOffset = AllowedRectangle.Top + 153 - (AllowedRectangle.Bottom - 19)
            If yOffset > 10 Then
                yOffset = 10
            End If
        End If

        ' Gets the image of the form's PictureBox2 by control name. It is drawn into a fixed 145 x
        ' 74 mm box with its top-left corner at (100, 30). All the sketch annotations near the end
        ' of this handler are placed by coordinates inside this box. When no image comes back, the
        ' sketch is skipped but its annotations are still drawn.
        imageBox = PrintGetPicture("PictureBox2")
        If Not imageBox Is Nothing Then
            Dim BildBreite, BildHoehe As Integer
            BildBreite = 145
            BildHoehe = 74
            e.Graphics.DrawImage(imageBox, 100, 30, BildBreite, BildHoehe)
        End If

        ' Company name and logo path come from settings.dat in the application's base directory.
        ' If that file is missing, EinstellungenDialog writes a default one first, so the read
        ' that follows always has a file to open.
        einstellungen = New cls_PropertyBag(Of String, String)
        'Properties FirmenName und FirmenLogo einlesen vom Dialog "Einstellungen"
        Dim myFullname As String = AppDomain.CurrentDomain.BaseDirectory
        myFullname = myFullname & "settings.dat"
        If Not System.IO.File.Exists(myFullname) Then
            Dim frm As EinstellungenDialog = New EinstellungenDialog
            frm.ErzeugeStandardEinstellungsFile(myFullname)
        End If
        einstellungen.ReadContentsFromFile(myFullname)

        ' The value stored under the key FirmenName in the "Text" group is drawn bold in the
        ' footer strip, 10 mm above the frame bottom and below the separating rule.
        sString = einstellungen.GetValue("Text", New String() {"FirmenName"})
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Bottom - 10)

        sString = ""
        ' FirmenLogo holds a file path. The logo is drawn only when the path is non-empty and the
        ' file exists. Otherwise this block is skipped and the page has no logo.
        sString = einstellungen.GetValue("Text", New String() {"FirmenLogo"})
        If sString <> String.Empty AndAlso File.Exists(sString) Then
            ' Only this bitmap is created by the handler itself, so it is the one disposed after
            ' drawing. The images returned by PrintGetPicture are left alone.
            imageBox = New Bitmap(sString)
            If Not imageBox Is Nothing Then
                Dim BildBreite, BildHoehe As Integer
                Dim BildBreite_Bak, BildHoehe_Bak As Integer
                ' Converts pixels to millimetres: 254 / dpi * pixels / 10 equals 25.4 mm per inch
                ' times pixels / dpi. A 300 px wide logo at 96 dpi gives 79.375. Storing that into
                ' an Integer rounds it to 79 mm. The logo must fit a 50 mm wide by 30 mm high box
                ' in the top-right corner of the frame.
                BildBreite = CType(254 / imageBox.HorizontalResolution * imageBox.Width / 10, Single)
                BildHoehe = CType(254 / imageBox.VerticalResolution * imageBox.Height / 10, Single)
                BildBreite_Bak = BildBreite
                BildHoehe_Bak = BildHoehe
                ' A logo that already fits 50 x 30 mm is drawn at its natural size. Its right edge
                ' sits 2 mm inside the frame's right side and its top 2 mm below the frame's top.
                If BildBreite <= 50 And BildHoehe <= 30 Then
                    e.Graphics.DrawImage(imageBox, AllowedRectangle.Right - BildBreite - 2, AllowedRectangle.Top + 2, BildBreite, BildHoehe)
                ElseIf BildBreite > 50 Then
                    'Proportional herunterrechnen
                    BildBreite_Bak = CInt(BildBreite / (BildBreite / 50))
                    ' Width over 50 mm: both sides are divided by the same factor, width / 50, so
                    ' the width becomes exactly 50 and the aspect ratio is kept. Example: 79 x 26
                    ' mm gives a factor of 1.58 and a result of 50 x 16 mm.
                    BildHoehe_Bak = CInt(BildHoehe / (BildBreite / 50))
                    BildBreite = BildBreite_Bak
                    BildHoehe = BildHoehe_Bak
                    If BildHoehe_Bak > 30 Then
                        'Proportional herunterrechnen
                        Dim BildBreiteNeu, BildHoeheNeu As Integer
                        ' If the height is still above 30 mm after the width step, both sides are
                        ' divided again by height / 30. Example: 60 x 80 mm first becomes 50 x 67.
                        ' Then 67 / 30 = 2.233 gives 22 x 30 mm, so the logo fits both limits.
                        BildHoeheNeu = CInt(BildHoehe_Bak / (BildHoehe_Bak / 30))
                        BildBreiteNeu = CInt(BildBreite_Bak / (BildHoehe_Bak / 30))
                        BildBreite = BildBreiteNeu
                        BildHoehe = BildHoeheNeu
                    End If
                    e.Graphics.DrawImage(imageBox, AllowedRectangle.Right - BildBreite - 2, AllowedRectangle.Top + 2, BildBreite, BildHoehe)
                ElseIf BildHoehe > 30 Then
                    'Proportional herunterrechnen
                    BildBreite_Bak = CInt(BildBreite / (BildHoehe / 30))
                    ' Only the height exceeds 30 mm, since the width is at most 50 here. Both
                    ' sides are divided by height / 30. Example: 40 x 60 mm gives a factor of 2
                    ' and a result of 20 x 30 mm.
                    BildHoehe_Bak = CInt(BildHoehe / (BildHoehe / 30))
                    BildBreite = BildBreite_Bak
                    BildHoehe = BildHoehe_Bak
                    If BildBreite_Bak > 50 Then
                        'Proportional herunterrechnen
                        Dim BildBreiteNeu, BildHoeheNeu As Integer
                        BildHoeheNeu = CInt(BildHoehe_Bak / (BildHoehe_Bak / 50))
                        BildBreiteNeu = CInt(BildBreite_Bak / (BildHoehe_Bak / 50))
                        BildBreite = BildBreiteNeu
                        BildHoehe = BildHoeheNeu
                    End If
                    e.Graphics.DrawImage(imageBox, AllowedRectangle.Right - BildBreite - 2, AllowedRectangle.Top + 2, BildBreite, BildHoehe)
                End If
                ' Releases the file-backed bitmap once it has been drawn, or once it was too large
                ' for every branch to draw.
                imageBox.Dispose()
            End If
        End If

        ' Footer line below the frame: the current date and time in the current culture's default
        ' format, followed by the result of GetFileNameWithoutPath for the Name of the tab
        ' currently selected in RegisterKarte.
        sString = Date.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 7), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              0 + 0, _
                              AllowedRectangle.Bottom + 1)

        sString = "AXLE-LOAD 2.0"
        Dim StringSize As SizeF
        ' Measures the product string so it can be right-aligned. The string is drawn at Width + 1
        ' - its measured width, so its right edge ends 1 mm past the frame's right side, on the
        ' same footer line as the date.
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 7))
        ' The measured width is kept as text and turned back into a number with CDbl. Both
        ' conversions use the same current culture, so the value comes back intact.
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 7), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              AllowedRectangle.Width + 1 - CDbl(StringLength), _
                              AllowedRectangle.Bottom + 1)

        ' Title row: a fixed caption followed by the text of the form's Label1, drawn bold at the
        ' top left of the frame.
        sString = "Achslastberechnung  " & PrintGetLabel("Label1")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 5)

        ' Customer text, then vehicle text 6 mm lower, both copied directly from their text boxes.
        sString = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 10), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 10)

        sString = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 10), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 16)

        ' The four permitted loads (front axle, first and second rear axle, gross weight) are read
        ' as plain text and are not parsed. They are printed exactly as typed.
        ZulVA = PrintGetTextBox("TextZulVA")
        ZulHA = PrintGetTextBox("TextZulHA")
        ZulHA2 = PrintGetTextBox("TextZulHA2")
        ZulGG = PrintGetTextBox("TextZulGG")

        ' An empty box is printed as a "____" blank, so the permitted-load line always keeps all
        ' four fields and can be filled in by hand.
        If ZulVA = String.Empty Then
            ZulVA = "____"
        End If
        If ZulHA = String.Empty Then
            ZulHA = "____"
        End If
        If ZulHA2 = String.Empty Then
            ZulHA2 = "____"
        End If
        If ZulGG = String.Empty Then
            ZulGG = "____"
        End If

        sString = "Zul. Achslast VA: " + _
                  ZulVA + _
                  " kg | Zul. Achslast 1. HA: " + _
                  ZulHA + _
                  " kg | Zul. Achslast 2. HA: " + _
                  ZulHA2 + _
                  " kg | Zul. GG: " + _
                  ZulGG + _
                  " kg"
        ' The whole permitted-load line is drawn in 8 pt, one row below the vehicle text, as a
        ' single string with no wrapping. A long entry can run under the sketch, which starts at x
        ' = 100.
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 20)

        sString = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 10), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 25)

        'Legende
        sString = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        ' The legend explains the sketch abbreviations in 8 pt rows spaced 3 mm apart, from 82 to
        ' 100 mm. Unlike the weight table, these rows are not moved by yOffset. The tab inside
        ' each string separates the abbreviation from its text.
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 82)

        sString = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 85)

        sString = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 88)
        sString = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 91)

        sString = "WBT =" & vbTab & "Theoretischer Radstand"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 94)

        sString = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 97)

        sString = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 100)

        sString = "Gewichte"
        ' Weight-table header, shifted up by yOffset like every table row. The columns start at x
        ' = 5 (row names), 41 (total), 123 (front axle) and 195 (rear axles). These headers sit
        ' just left of the right edges 55, 133 and 216 that the values below are aligned to.
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 116 - yOffset)
        sString = "Gesamt"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 36 + 0, _
                              AllowedRectangle.Top + 116 - yOffset)

        sString = "VA"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 118, _
                              AllowedRectangle.Top + 116 - yOffset)
        sString = "Hinterachsen gesamt"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 190, _
                              AllowedRectangle.Top + 116 - yOffset)
        ' Rule under the header. Its y is given without AllowedRectangle.Top, which is equivalent
        ' because Top is 0. It runs from x = 5 to 20 mm short of the frame's right side.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - yOffset, AllowedRectangle.Right - 20, 120 - yOffset)

        'leichtes Fahrzeug
        sString = PrintGetLabel("Label80")
        ' Row captions, taken from form labels and set 4 mm apart, from 120 to 140. Each value
        ' drawn later for the same row uses the same y, so changing a pitch here means changing it
        ' in every column.
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 120 - yOffset)

        'Gesamlast
        sString = PrintGetLabel("Label85")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 124 - yOffset)

        'Vorderachsdruck
        sString = PrintGetLabel("Label90")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 128 - yOffset)

        'Summe Hinterachslast
        sString = PrintGetLabel("Label95")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 132 - yOffset)

        'Hinterachslast 1
        sString = PrintGetLabel("Label100")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 136 - yOffset)

        'Hinterachslast 2
        sString = PrintGetLabel("Label105")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 140 - yOffset)

        ' Rule under the six value rows and above the result row at 145.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - yOffset, AllowedRectangle.Right - 20, 144 - yOffset)

        'Werte
        'leichtes Fahrzeug
        sString = PrintGetLabel("Label115") & " kg"
        ' Right-alignment pattern used across the table: measure the text, then draw it at column
        ' edge minus width. A 12.3 mm wide "1234 kg" is drawn at 55 - 12.3 = 42.7, so it ends
        ' exactly at x = 55, and the numbers line up on their last digit.
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              55 - CDbl(StringLength), _
                              AllowedRectangle.Top + 120 - yOffset)

        'Gesamtlast
        sString = PrintGetLabel("Label113") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              55 - CDbl(StringLength), _
                              AllowedRectangle.Top + 124 - yOffset)

        'Vorderachsdruck
        sString = PrintGetLabel("Label111") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              55 - CDbl(StringLength), _
                              AllowedRectangle.Top + 128 - yOffset)

        'Summe Hinterachslast
        sString = PrintGetLabel("Label109") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              55 - CDbl(StringLength), _
                              AllowedRectangle.Top + 132 - yOffset)

        'Hinterachslast 1
        sString = PrintGetLabel("Label77") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              55 - CDbl(StringLength), _
                              AllowedRectangle.Top + 136 - yOffset)

        'Hinterachslast 2
        sString = PrintGetLabel("Label73") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              55 - CDbl(StringLength), _
                              AllowedRectangle.Top + 140 - yOffset)

        'Total
        Dim lblGG As Label = PrintGetLabelSelf("LabelGG")
        ' Result row of the total column. The printout copies the on-screen state: if the form has
        ' coloured LabelGG red, the value is printed in red with a warning picture. Otherwise it
        ' is printed in black. The colour test compares the label's ForeColor with Color.Red only.
        If lblGG.ForeColor <> Color.Red Then
            StringSize = e.Graphics.MeasureString(lblGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(lblGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                  55 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 145 - yOffset)

            ' Label64 is right-aligned to end at x = 51 and Label65 starts at x = 51, so the two
            ' labels read as one line joined at that point, 4 mm left of the value column's right
            ' edge.
            sString = PrintGetLabel("Label64")
            StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                  51 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 149 - yOffset)
            sString = PrintGetLabel("Label65")
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                  51 + 0, _
                                  AllowedRectangle.Top + 149 - yOffset)
        Else
            StringSize = e.Graphics.MeasureString(lblGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            StringLength = CStr(StringSize.Width)
            ' Same position as the black case, only the brush differs, so a red value lines up
            ' with black values in other rows.
            e.Graphics.DrawString(lblGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                  55 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 145 - yOffset)

            ' The warning picture is drawn at its own physical size in millimetres, with its left
            ' edge 6 mm before the start of the red value (49 - width versus 55 - width). It
            ' therefore sits just left of the number.
            imageBox = PrintGetPicture("PictureBox3")
            If Not imageBox Is Nothing Then
                e.Graphics.DrawImage(imageBox, _
                        CInt(49 - CDbl(StringLength)), _
                        AllowedRectangle.Top + 145 - yOffset)
            End If

            sString = PrintGetLabel("Label64")
            StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                  51 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 149 - yOffset)
            sString = PrintGetLabel("Label65")
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                  51 + 0, _
                                  AllowedRectangle.Top + 149 - yOffset)
        End If

        ' Percentage text for the total column, built as Label119 followed by "% " and Label117,
        ' placed at x = 57 on the result row, just right of the values.
        sString = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 52, _
                              AllowedRectangle.Top + 145 - yOffset)

        ' Extra notes for rows 124 to 140 are drawn left-aligned in two sub-columns, at x = 57 and
        ' x = 85, between the total and the front-axle values. Each row has one label in each
        ' sub-column. These positions do not depend on the measured width.
        sString = PrintGetLabel("Label127")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 52, _
                              AllowedRectangle.Top + 124 - yOffset)
        sString = PrintGetLabel("Label132")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 80, _
                              AllowedRectangle.Top + 124 - yOffset)

        sString = PrintGetLabel("Label126")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 52, _
                              AllowedRectangle.Top + 128 - yOffset)
        sString = PrintGetLabel("Label131")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 80, _
                              AllowedRectangle.Top + 128 - yOffset)

        sString = PrintGetLabel("Label125")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 52, _
                              AllowedRectangle.Top + 132 - yOffset)
        sString = PrintGetLabel("Label130")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 80, _
                              AllowedRectangle.Top + 132 - yOffset)

        sString = PrintGetLabel("Label124")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 52, _
                              AllowedRectangle.Top + 136 - yOffset)
        sString = PrintGetLabel("Label129")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 80, _
                              AllowedRectangle.Top + 136 - yOffset)

        sString = PrintGetLabel("Label118")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 52, _
                              AllowedRectangle.Top + 140 - yOffset)
        sString = PrintGetLabel("Label128")
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 80, _
                              AllowedRectangle.Top + 140 - yOffset)

        ' Front-axle column: the same six rows as the total column, right-aligned to x = 133.
        sString = PrintGetLabel("Label78") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              133 - CDbl(StringLength), _
                              AllowedRectangle.Top + 120 - yOffset)

        sString = PrintGetLabel("Label83") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              133 - CDbl(StringLength), _
                              AllowedRectangle.Top + 124 - yOffset)

        sString = PrintGetLabel("Label88") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              133 - CDbl(StringLength), _
                              AllowedRectangle.Top + 128 - yOffset)

        sString = PrintGetLabel("Label93") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              133 - CDbl(StringLength), _
                              AllowedRectangle.Top + 132 - yOffset)
        sString = PrintGetLabel("Label98") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              133 - CDbl(StringLength), _
                              AllowedRectangle.Top + 136 - yOffset)
        sString = PrintGetLabel("Label103") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              133 - CDbl(StringLength), _
                              AllowedRectangle.Top + 140 - yOffset)

        'Pruefergebnis leichtes Fahrzeug
        sString = "Total:"
        ' Caption for the result row, level with the three bold totals at 145.
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 0 + 0, _
                              AllowedRectangle.Top + 145 - yOffset)

        ' Front-axle result, handled like the total column but aligned to 133. In both colour
        ' branches the label pair below joins at x = 129.
        Dim lblVA As Label = PrintGetLabelSelf("LabelVA")
        If lblVA.ForeColor <> Color.Red Then
            StringSize = e.Graphics.MeasureString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                  133 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 145 - yOffset)
            sString = PrintGetLabel("Label57")
            StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                  129 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 149 - yOffset)
            sString = PrintGetLabel("Label35")
            ' Label35 texts shorter than 20 characters fit on the result line. Longer ones are
            ' split at commas and printed on two lines, using row 153 that yOffset keeps clear of
            ' the footer strip.
            If sString.Length < 20 Then
                e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                      New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                      129, _
                                      AllowedRectangle.Top + 149 - yOffset)
            Else
                'Zeilenumbruch wird genutzt
                Dim arrText As String()
                ' Only the first two comma parts are printed. "a, b" prints "a" at x = 129 and "
                ' b" in red at x = 120 one row lower. A text of 20 or more characters with no
                ' comma has no second part, so the index raises an error and the page is cancelled
                ' through mycatch.
                arrText = sString.Split(",")
                e.Graphics.DrawString(arrText(0), New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                      New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                      129, _
                                      AllowedRectangle.Top + 149 - yOffset)
                e.Graphics.DrawString(arrText(1), New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                      New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                      120, _
                                      AllowedRectangle.Top + 153 - yOffset)
                ' Warning picture left of the red second line, at x = 115 versus the text at 120.
                ' Its y omits Top, which is equivalent because Top is 0.
                imageBox = PrintGetPicture("PictureBox3")
                If Not imageBox Is Nothing Then
                    e.Graphics.DrawImage(imageBox, _
                            115, _
                            153 - yOffset)
                End If
            End If
        Else
            ' Red variant: the value is red, with the warning picture 6 mm before it (127 - width
            ' versus 133 - width). The wrapped Label35 output that follows has the same layout as
            ' in the black branch.
            StringSize = e.Graphics.MeasureString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                  133 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 145 - yOffset)

            imageBox = PrintGetPicture("PictureBox3")
            If Not imageBox Is Nothing Then
                e.Graphics.DrawImage(imageBox, _
                        CInt(127 - CDbl(StringLength)), _
                        AllowedRectangle.Top + 145 - yOffset)
            End If

            sString = PrintGetLabel("Label57")
            StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                  129 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 149 - yOffset)
            sString = PrintGetLabel("Label35")
            If sString.Length < 20 Then
                e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                      New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                      129, _
                                      AllowedRectangle.Top + 149 - yOffset)
            Else
                'Zeilenumbruch wird genutzt
                Dim arrText As String()
                arrText = sString.Split(",")
                e.Graphics.DrawString(arrText(0), New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                      New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                      129, _
                                      AllowedRectangle.Top + 149 - yOffset)
                e.Graphics.DrawString(arrText(1), New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                      New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                      120, _
                                      AllowedRectangle.Top + 153 - yOffset)
                imageBox = PrintGetPicture("PictureBox3")
                If Not imageBox Is Nothing Then
                    e.Graphics.DrawImage(imageBox, _
                            115, _
                            153 - yOffset)
                End If
            End If
        End If

        ' Percentage text for the front-axle column, starting 2 mm right of that column's edge at
        ' x = 135.
        sString = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              5 + 130, _
                              AllowedRectangle.Top + 145 - yOffset)

        ' Rear-axle column: the same six rows again, right-aligned to x = 216.
        sString = PrintGetLabel("Label74") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              216 - CDbl(StringLength), _
                              AllowedRectangle.Top + 120 - yOffset)
        sString = PrintGetLabel("Label81") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              216 - CDbl(StringLength), _
                              AllowedRectangle.Top + 124 - yOffset)
        sString = PrintGetLabel("Label86") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              216 - CDbl(StringLength), _
                              AllowedRectangle.Top + 128 - yOffset)
        sString = PrintGetLabel("Label91") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              216 - CDbl(StringLength), _
                              AllowedRectangle.Top + 132 - yOffset)
        sString = PrintGetLabel("Label96") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              216 - CDbl(StringLength), _
                              AllowedRectangle.Top + 136 - yOffset)
        sString = PrintGetLabel("Label101") & " kg"
        StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
        StringLength = CStr(StringSize.Width)
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              216 - CDbl(StringLength), _
                              AllowedRectangle.Top + 140 - yOffset)

        'Pruefergebnis leichtes Fahrzeug
        Dim linkerEinzug As Integer = 212

        ' Rear-axle result, using the same red or black logic as the other two columns. Its label
        ' pair joins at x = 212, the value held in linkerEinzug. The right-aligned Label58 uses
        ' the literal 212, so both must change together.
        Dim lblHA As Label = PrintGetLabelSelf("LabelHA")
        If lblHA.ForeColor <> Color.Red Then
            StringSize = e.Graphics.MeasureString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                  216 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 145 - yOffset)
            sString = PrintGetLabel("Label58")
            StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                  212 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 149 - yOffset)
            sString = PrintGetLabel("Label53")
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                  linkerEinzug, _
                                  AllowedRectangle.Top + 149 - yOffset)

        Else
            StringSize = e.Graphics.MeasureString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                  216 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 145 - yOffset)
            ' Warning picture 6 mm before the red rear-axle value, at 210 - width versus 216 -
            ' width.
            imageBox = PrintGetPicture("PictureBox3")
            If Not imageBox Is Nothing Then
                e.Graphics.DrawImage(imageBox, _
                            CInt(210 - CDbl(StringLength)), _
                            AllowedRectangle.Top + 145 - yOffset)
            End If
            sString = PrintGetLabel("Label58")
            StringSize = e.Graphics.MeasureString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9))
            StringLength = CStr(StringSize.Width)
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                  212 - CDbl(StringLength), _
                                  AllowedRectangle.Top + 149 - yOffset)
            sString = PrintGetLabel("Label53")
            e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                  linkerEinzug, _
                                  AllowedRectangle.Top + 149 - yOffset)
        End If

        ' Percentage text for the rear-axle column at x = 218, 2 mm past the column edge, as in
        ' the front-axle column.
        sString = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              218, _
                              AllowedRectangle.Top + 145 - yOffset)

        '*********************************************************************************************************
        'Punkt Skizze	
        '*********************************************************************************************************
        sFormat = New StringFormat()
        ' With center alignment, the x given to DrawString is the horizontal centre of the text.
        ' Most sketch labels use it, so they stay centred on their axle or dimension line whatever
        ' their length. Label61 and LabelZeichnungX2 are drawn without this format and start at
        ' their x instead.
        sFormat.Alignment = StringAlignment.Center

        ' Axle names on one line at 91.7 mm, centred at x = 122.9, 182.1 and 202.9. They lie
        ' inside the sketch box that starts at (100, 30).
        sString = "VA"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(122.9), _
                              CSng(AllowedRectangle.Top + 91.7), _
                              sFormat)
        sString = "HA1"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(182.1), _
                              CSng(AllowedRectangle.Top + 91.7), _
                              sFormat)
        sString = "HA2"
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(202.9), _
                              CSng(AllowedRectangle.Top + 91.7), _
                              sFormat)

        ' Dimension values copied from the form's sketch labels and laid over the printed sketch
        ' image. The fixed x and y values only line up while the sketch is drawn at (100, 30) with
        ' size 145 x 74.
        sString = PrintGetLabel("LabelZeichnungZ")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(127), _
                              CSng(AllowedRectangle.Top + 30), _
                              sFormat)
        sString = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(183), _
                              CSng(AllowedRectangle.Top + 30), _
                              sFormat)
        sString = PrintGetLabel("Label33")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(184), _
                              CSng(AllowedRectangle.Top + 56), _
                              sFormat)
        sString = PrintGetLabel("Label61")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 7), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(132), _
                              CSng(AllowedRectangle.Top + 73))

        sString = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(153), _
                              CSng(AllowedRectangle.Top + 65), _
                              sFormat)
        sString = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(186), _
                              CSng(AllowedRectangle.Top + 65))

        ' Wheelbase values: first to second axle centred at 155, second to third at 192.5, and the
        ' theoretical wheelbase one row lower, centred at 159.
        sString = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(155), _
                              CSng(AllowedRectangle.Top + 95.5), _
                              sFormat)
        sString = PrintGetLabel("LabelZeichnungWB2")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(192.5), _
                              CSng(AllowedRectangle.Top + 95.5), _
                              sFormat)
        sString = PrintGetLabel("LabelZeichnungWBT")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(159), _
                              CSng(AllowedRectangle.Top + 99.5), _
                              sFormat)

        'Überhang Display
        Dim lblUeberhang As Label = PrintGetLabelSelf("LabelZeichnungUeberhang")
        ' Overhang value at 96 mm, centred at x = 219. A red label on the form gives red text plus
        ' the warning picture at (219, 90), above the value.
        If lblUeberhang.ForeColor <> Color.Red Then
            e.Graphics.DrawString(lblUeberhang.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                                  CSng(219), _
                                  CSng(AllowedRectangle.Top + 96), _
                                  sFormat)
        Else
            e.Graphics.DrawString(lblUeberhang.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
                                  New System.Drawing.SolidBrush(System.Drawing.Color.Red), _
                                  CSng(219), _
                                  CSng(AllowedRectangle.Top + 96), _
                                  sFormat)
            imageBox = PrintGetPicture("PictureBox3")
            If Not imageBox Is Nothing Then
                e.Graphics.DrawImage(imageBox, _
                        219, _
                        AllowedRectangle.Top + 90)
            End If
        End If

        ' Overhang percentage and its caption, centred under the overhang value at 99.5 mm.
        sString = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        e.Graphics.DrawString(sString, New System.Drawing.Font("Microsoft Sans Serif", 8), _
                              New System.Drawing.SolidBrush(System.Drawing.Color.Black), _
                              CSng(219), _
                              CSng(AllowedRectangle.Top + 99.5), _
                              sFormat)
        ' Leaves before the handler label. Without this, a fully drawn page would fall through
        ' into mycatch and be cancelled.
        Exit Sub
mycatch:
        e.Cancel = True
        ' Err.Description holds the text of the runtime error that triggered the jump.
        MessageBox.Show(("The printing operation failed..." + vbCr + vbCr + Err.Description), "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
End Class
