' Exports the current axle-load calculation as a one-page landscape A4 PDF using PdfSharp. A save
' dialog supplies the target path. The settings.dat file next to the program supplies the company
' name and an optional logo path. PDF2AKuehl then pulls texts, labels and pictures by control name
' through the PrintGet helpers and draws each one at a fixed centimetre position converted with
' CMDot. Values that the form shows in red are printed in red and marked with the PictureBox3
' picture. At the end the method ensures a ".pdf" ending, waits while an existing file of that
' name is in use, saves the file and offers to open it.
Imports System.IO
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "Funktionen für PDF-Erzeugung AKuehl "

    ' Points per millimetre and per centimetre (PDF units are points, 72 per inch).
    Private Const DotPixel As Double = 72 / 25.4
    ''' <summary>
    ''' One centimetre is 72 / 2.54 ≈ 28.35 points and one millimetre is about 2.835 points. Every
    ''' position below is given as centimetres times CMDot, so 13.8 * CMDot is about 391.2 points
    ''' from the page's left or top edge.
    ''' </summary>
    Private Const CMDot As Double = 72 / 2.54

    ''' <summary>
    ''' Builds the whole page in memory and writes nothing to disk until doc.Save near the end.
    ''' Leaving through Cancel in the save dialog, Cancel in the in-use prompt, or an error before
    ''' the save therefore produces no file. It takes no parameters and prints whatever the form's
    ''' labels and text boxes hold at the moment of the call.
    ''' </summary>
    Private Sub PDF2AKuehl()
        'AXLE-LOAD 2.0

        On Error GoTo Fehler1

        ' The dialog only chooses the target path. Its .FileName is read again later for the
        ' footer text, the extension check, the in-use loop and the save.
        Dim SFD = New SaveFileDialog
        Dim FirmenName As String = ""
        Dim Wert As String
        Dim i, j As Integer
        ' Bild holds whichever image is being drawn at the moment: first the preview picture, then
        ' the logo bitmap, then the PictureBox3 picture for each value shown in red.
        Dim Bild As Image = Nothing
        Dim doc As PdfDocument
        ' Filled from settings.dat and queried by section and key; only section "Text" is used
        ' here, for the company name and the logo path.
        Dim L As cls_PropertyBag(Of String, String)
        Dim gfx As XGraphics
        Dim pPage As PdfPage
        Dim pPen As XPen
        Dim Zeile As String
        Dim Inhalt As String
        ' Rec only carries the frame's width and height. Its X and Y stay at the structure's
        ' default, and the frame position is passed separately to DrawRectangle.
        Dim Rec As Rectangle
        Dim fmt As XStringFormat
        ' wx and hy first hold the frame size in points and are later reused for the preview
        ' picture size.
        Dim wx As Integer = 0
        Dim hy As Integer = 0

        With SFD
            ' The selected tab's Name (the file path) gives both the start folder and the
            ' suggested file name. An empty Name falls back to C:\ as the start folder.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' GetDirectoryName yields the folder part of the tab's stored path, so the dialog
                ' opens in that file's folder.
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                ' Fallback start folder when the selected tab has an empty Name.
                .InitialDirectory = "C:\"
            End If

            ' The filter offers only PDF files. DefaultExt lets the dialog append ".pdf" to a
            ' typed name without an extension, and the check before saving covers any name that
            ' still lacks it.
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' GetPDFDateiNamen derives the proposed name from the same tab Name. The user can
            ' still change it, and .FileName then holds the full chosen path.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Every step below runs only on OK. Any other result falls through to Exit Sub, so no
            ' document is built and no file is written.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' Create a new document
                L = New cls_PropertyBag(Of String, String)
                '---------
                Zeile = AppDomain.CurrentDomain.BaseDirectory
                ' settings.dat is looked up in the application's base directory, not in the folder
                ' of the chosen PDF.
                Zeile = Zeile & "settings.dat"

                'Settings-Datei prüfen
                If Not File.Exists(Zeile) Then
                    'wenn nicht vorhanden, dann eine erzeugen mit Standardwerten
                    Dim dlg = New EinstellungenDialog
                    ' Writing a default settings file first ensures that ReadContentsFromFile
                    ' below always has a file to read.
                    dlg.ErzeugeStandardEinstellungsFile(Zeile)
                End If
                ' From here on, every L.GetValue call reads from the values loaded by this line.
                L.ReadContentsFromFile(Zeile)
                ' Section "Text", key "FirmenName" supplies the company name used as the document
                ' author and in the footer. It is fetched again just before the footer is drawn.
                FirmenName = L.GetValue("Text", "FirmenName")

                ' The document lives only in memory until doc.Save. Every exit before that point
                ' discards it.
                doc = New PdfDocument()
                doc.Info.Title = "AXLE-LOAD 2.0"
                doc.Info.Author = L.GetValue("Text", "FirmenName")
                doc.Info.Subject = "Achslastberechnung"
                doc.Info.Keywords = "AXLE-LOAD 2.0, www.axle-load.example , Achslastberechnung, axle load calculation"

                ' Create a new page
                pPage = doc.AddPage()
                ' Size is set before Orientation, so the page first gets A4 dimensions and is then
                ' turned to landscape. All fixed centimetre positions below assume this landscape
                ' page.
                pPage.Size = PdfSharp.PageSize.A4
                pPage.Orientation = PdfSharp.PageOrientation.Landscape

                ' i and j keep the full page width and height in points. They anchor everything
                ' placed from the right or bottom edge, such as the footer rows at j minus a few
                ' tenths of a centimetre and the logo at i - w - 0.7 cm.
                i = CInt(pPage.Width)
                j = CInt(pPage.Height)
                wx = CInt(pPage.Width)
                hy = CInt(pPage.Height)
                ' Example for a page 842 points wide: 842 - 28.35 = 813.65, which CInt rounds to
                ' 814.
                wx = CInt(wx - 1 * CMDot)  'Abzug von 1 cm 
                hy = CInt(hy - 2 * CMDot)  'Abzug von 2 cm
                Rec.Width = wx
                Rec.Height = hy

                ' Get an XGraphics object for drawing
                gfx = XGraphics.FromPdfPage(pPage)
                pPen = New XPen(XColor.FromArgb(255, 0, 0))
                ' The frame starts at 0.5 cm from the left and 1.5 cm from the top, and is the
                ' page size minus 1 cm wide and minus 2 cm high. This leaves margins of 0.5 cm on
                ' the left, right and bottom and 1.5 cm at the top.
                gfx.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Black), 0.5 * CMDot, 1.5 * CMDot, Rec.Width, Rec.Height) 'Rahmen
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black), 0.5 * CMDot, j - 1.8 * CMDot, i - 0.5 * CMDot, j - 1.8 * CMDot)

                'Druckvorschau mit Bild und Test darüber
                Bild = PrintGetPicture("PictureBox2")
                ' When PrintGetPicture returns Nothing, the drawing area stays empty and the rest
                ' of the page is still drawn.
                If Bild IsNot Nothing Then
                    Dim g, h As Integer
                    ' g and h are the fixed left and top position of the picture, in points.
                    g = 298
                    h = 142
                    wx = 152 'Breite der PictureBox aus dem Formular Druck Vorschau
                    hy = 77 'Höhe der PictureBox aus dem Formular Druck Vorschau
                    ' Millimetres are converted to points: 152 mm * 2.835 ≈ 430.9, rounded to 431,
                    ' and 77 mm * 2.835 ≈ 218.3, rounded to 218.
                    wx = CInt(wx * DotPixel)
                    hy = CInt(hy * DotPixel)
                    gfx.DrawImage(Bild, g, h, wx, hy)
                End If

                'Firmenname ausdrucken
                FirmenName = L.GetValue("Text", "FirmenName")
                ' The company name is drawn in 16-point bold, 1 cm from the left and 1 cm above
                ' the page bottom, inside the footer band below the separator line.
                gfx.DrawString(FirmenName, New System.Drawing.Font("Microsoft Sans Serif", 16, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, j - 1 * CMDot)

                ' Zeile is reused from here on as a holder for any text being drawn, not only
                ' for file names.
                Zeile = ""
                ' Key "FirmenLogo" holds a path to an image file. An empty value or a path to a
                ' missing file skips the logo without any message.
                Zeile = L.GetValue("Text", "FirmenLogo")

                If Zeile <> String.Empty Then
                    'Logo in Header
                    If File.Exists(Zeile) Then
                        'Bitmap laden
                        Bild = New Bitmap(Zeile)
                        If Bild IsNot Nothing Then
                            'Bild in Rectangle zeichnen...
                            Dim w, h, x, y As Integer
                            ' The bitmap's width and height are used directly as point sizes. The
                            ' logo must fit a box of 5 cm by 3 cm, about 141.7 by 85.0 points.
                            w = Bild.Width
                            h = Bild.Height
                            x = w
                            y = h

                            ' A logo that already fits is drawn at its own size. Its right edge
                            ' sits 0.7 cm from the page's right edge, and its top is 1.7 cm from
                            ' the top, just inside the frame.
                            If w <= 5.0 * CMDot And h <= 3.0 * CMDot Then
                                gfx.DrawImage(Bild, i - w - 0.7 * CMDot, 1.7 * CMDot, w, h)
                            Else
                                ' For a logo that is too wide, both sides are divided by w / 5 cm,
                                ' so the width becomes 5 cm and the aspect ratio is kept. Example:
                                ' 400 x 200 gives a factor of 400 / 141.73 ≈ 2.82, so x = 142 and
                                ' y = 71, which already fits the 3 cm height.
                                If w > 5 * CMDot Then
                                    x = CInt(w / (w / (5 * CMDot)))
                                    y = CInt(h / (w / (5 * CMDot)))
                                    w = x
                                    h = y
                                    ' If the width-scaled logo is still taller than 3 cm, it is
                                    ' scaled again by y / 3 cm. Example: 300 x 300 first becomes
                                    ' 142 x 142, then yy = 85 and xx = 85.
                                    If y > 3 * CMDot Then
                                        Dim xx, yy As Integer
                                        yy = CInt(y / (y / (3 * CMDot)))
                                        xx = CInt(x / (y / (3 * CMDot)))
                                        w = xx
                                        h = yy
                                    End If

                                    gfx.DrawImage(Bild, i - w - 0.7 * CMDot, 1.7 * CMDot, w, h)
                                ElseIf h > 3 * CMDot Then
                                    x = CInt(w / (h / (3 * CMDot)))
                                    y = CInt(h / (h / (3 * CMDot)))
                                    w = x
                                    h = y
                                    If x > 5 * CMDot Then
                                        Dim xx, yy As Integer
                                        yy = CInt(y / (y / (5 * CMDot)))
                                        xx = CInt(x / (y / (5 * CMDot)))
                                        w = xx
                                        h = yy
                                    End If

                                    gfx.DrawImage(Bild, i - w - 0.7 * CMDot, 1.7 * CMDot, w, h)
                                End If
                            End If
                        End If
                        ' Only the bitmap loaded from the logo file is disposed here. The preview
                        ' and PictureBox3 images come from PrintGetPicture and are not disposed in
                        ' this method.
                        Bild.Dispose()
                    End If
                End If

                ' The footer shows the current date and time, formatted by the current culture,
                ' followed by the target file name without its folder. It is drawn at j - 0.2 cm,
                ' below the frame's bottom edge at j - 0.5 cm.
                Zeile = System.DateTime.Now & "   " & GetFileNameWithoutPath(.FileName)
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 0.5 * CMDot, j - 0.2 * CMDot)

                ' The program name is right-aligned on the same footer row. Its measured width is
                ' subtracted from i - 0.5 cm, so the text ends at the frame's right edge.
                Inhalt = "AXLE-LOAD 2.0"
                Dim size = gfx.MeasureString(Inhalt, New System.Drawing.Font("Microsoft Sans Serif", 7))
                ' Wert only carries the measured width to the next DrawString. CStr and CDbl both
                ' use the current culture, so the number converts back consistently. The same
                ' measure-then-subtract pattern repeats for every right-aligned value below.
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Inhalt, New System.Drawing.Font("Microsoft Sans Serif", 7), New System.Drawing.SolidBrush(System.Drawing.Color.Black), i - CDbl(Wert) - 0.5 * CMDot, j - 0.2 * CMDot)

                'Kunde / Fahrzeug
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label1")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 11, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 2.2 * CMDot)
                Zeile = PrintGetTextBox("TextKunde")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 2.7 * CMDot)
                Zeile = PrintGetTextBox("TextFzg")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 3.2 * CMDot)

                ' These hold the permitted front-axle, rear-axle and gross weights exactly as
                ' typed. They are printed as text and not checked or converted.
                Dim ZVA, ZHA, ZGG As String
                ZVA = PrintGetTextBox("TextZulVA")
                ZHA = PrintGetTextBox("TextZulHA")
                ZGG = PrintGetTextBox("TextZulGG")
                ' An empty field prints as "____", so each "kg" in the line still has a
                ' placeholder in front of it.
                If ZVA = String.Empty Then ZVA = "____"
                If ZHA = String.Empty Then ZHA = "____"
                If ZGG = String.Empty Then ZGG = "____"
                ' All three permitted weights share one 8-point line at 3.7 cm.
                Zeile = "Zul. Achslast VA: " & ZVA & " kg | Zul. Achslast HA: " & ZHA & " kg | Zul. GG: " & ZGG & " kg"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 3.7 * CMDot)

                'Aufbau , Kühlgerät
                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                ' Body type and cooling unit continue the 0.5 cm line spacing, at 4.2 and 4.7 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 4.2 * CMDot)
                Zeile = "Kühlgerät: " & PrintGetTextBox("TextKuehlGeraet")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 4.7 * CMDot)

                'Bemassung das Kühlgerätes in seiner Fahrzeuganordnung
                Zeile = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                ' The legend for the drawing's abbreviations uses 8 point, with rows 0.3 cm apart
                ' from 10.2 to 11.7 cm. vbTab separates each abbreviation from its meaning.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 10.2 * CMDot)
                Zeile = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 10.5 * CMDot)
                Zeile = "WB =" & vbTab & "Radstand"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 10.8 * CMDot)
                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 11.1 * CMDot)
                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 11.4 * CMDot)
                Zeile = "A =" & vbTab & "Schwerpunkt des Kühlgerätes"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 11.7 * CMDot)

                ' This is the header row of the weight table. The numeric columns below are
                ' right-aligned on 6 cm (total), 13.8 cm (VA) and 22.1 cm (HA), just right of
                ' their headings at 4.6, 12.8 and 21 cm.
                Zeile = "Gewichte"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 13.3 * CMDot)
                Zeile = "Gesamt"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 4.6 * CMDot, 13.3 * CMDot)
                Zeile = "VA"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 12.8 * CMDot, 13.3 * CMDot)
                Zeile = "HA"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 21 * CMDot, 13.3 * CMDot)
                ' Thin 0.2-point rules at 13.4 and 15.8 cm enclose the six item rows. Both end at
                ' i - 2.5 cm, not at the frame edge.
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2!), 1 * CMDot, 13.4 * CMDot, i - 2.5 * CMDot, 13.4 * CMDot)
                Zeile = PrintGetLabel("Label80")
                ' The six item descriptions sit on rows 0.4 cm apart, from 13.7 to 15.7 cm. Each
                ' value column below reuses these six heights in the same order, so adding a row
                ' here needs a matching entry in every column.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 13.7 * CMDot)
                Zeile = PrintGetLabel("Label85")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 14.1 * CMDot)
                Zeile = PrintGetLabel("Label90")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 14.5 * CMDot)
                Zeile = PrintGetLabel("Label95")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 14.9 * CMDot)
                Zeile = PrintGetLabel("Label100")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 15.3 * CMDot)
                Zeile = PrintGetLabel("Label105")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 15.7 * CMDot)
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2!), 1 * CMDot, 15.8 * CMDot, i - 2.5 * CMDot, 15.8 * CMDot)

                Zeile = PrintGetLabel("Label115") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                ' The value ends exactly at 6 cm. Example: a string measured at 40 points starts
                ' at 170.08 - 40 = 130.08 points.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6 * CMDot - CDbl(Wert), 13.7 * CMDot)
                Zeile = PrintGetLabel("Label113") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6 * CMDot - CDbl(Wert), 14.1 * CMDot)
                Zeile = PrintGetLabel("Label111") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6 * CMDot - CDbl(Wert), 14.5 * CMDot)
                Zeile = PrintGetLabel("Label109") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6 * CMDot - CDbl(Wert), 14.9 * CMDot)
                Zeile = PrintGetLabel("Label77") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6 * CMDot - CDbl(Wert), 15.3 * CMDot)
                Zeile = PrintGetLabel("Label73") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6 * CMDot - CDbl(Wert), 15.7 * CMDot)

                ' PrintGetLabelSelf returns the label itself rather than its text, so its
                ' ForeColor can be read. lbl is reused for LabelVA, LabelHA and
                ' LabelZeichnungUeberhang.
                Dim lbl As Label = PrintGetLabelSelf("LabelGG")
                ' The label's colour on the form decides the print colour. Normally the value is
                ' printed in black. When the form shows the label in red, the value is printed in
                ' red, the PictureBox3 picture is added, and the caption line below it is also
                ' red.
                If lbl.ForeColor <> Color.Red Then
                    size = gfx.MeasureString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold))
                    Wert = CStr(CSng(size.Width))
                    ' The bold total is drawn at 16.2 cm, right-aligned on 6 cm like the column
                    ' above it.
                    gfx.DrawString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6 * CMDot - CDbl(Wert), 16.2 * CMDot)
                    Zeile = PrintGetLabel("Label64")
                    size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    Wert = CStr(CSng(size.Width))
                    ' Label64 ends at 5.5 cm and Label65 starts at 5.6 cm. The pair forms one line
                    ' at 16.6 cm with a 0.1 cm gap between the two texts.
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 5.5 * CMDot - CDbl(Wert), 16.6 * CMDot)
                    Zeile = PrintGetLabel("Label65")
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 5.6 * CMDot, 16.6 * CMDot)
                Else
                    size = gfx.MeasureString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold))
                    Wert = CStr(CSng(size.Width))
                    gfx.DrawString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 6 * CMDot - CDbl(Wert), 16.2 * CMDot)
                    Bild = PrintGetPicture("PictureBox3")
                    If Bild IsNot Nothing Then
                        Dim xx As Integer
                        ' The picture's left edge is 0.6 cm left of where the value text starts
                        ' (5.4 cm versus 6 cm, minus the same width). It sits at 15.9 cm, slightly
                        ' higher than the 16.2 cm value row.
                        xx = CInt(5.4 * CMDot - CDbl(Wert))
                        gfx.DrawImage(Bild, xx, 15.9 * CMDot)
                    End If
                    Zeile = PrintGetLabel("Label64")
                    size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    Wert = CStr(CSng(size.Width))
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 5.5 * CMDot - CDbl(Wert), 16.6 * CMDot)
                    Zeile = PrintGetLabel("Label65")
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 5.6 * CMDot, 16.6 * CMDot)
                End If

                ' The percentage and its caption are placed right of the bold total, starting at
                ' 6.2 cm.
                Zeile = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6.2 * CMDot, 16.2 * CMDot)

                Zeile = PrintGetLabel("Label127")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                ' Two further text columns sit between the total and VA columns, left-aligned at
                ' 6.2 and 9 cm. They fill the rows from 14.1 to 15.7 cm; the 13.7 cm row has no
                ' entry in these columns.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6.2 * CMDot, 14.1 * CMDot)
                Zeile = PrintGetLabel("Label132")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 9 * CMDot, 14.1 * CMDot)

                Zeile = PrintGetLabel("Label126")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6.2 * CMDot, 14.5 * CMDot)
                Zeile = PrintGetLabel("Label131")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 9 * CMDot, 14.5 * CMDot)

                Zeile = PrintGetLabel("Label125")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6.2 * CMDot, 14.9 * CMDot)
                Zeile = PrintGetLabel("Label130")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 9 * CMDot, 14.9 * CMDot)

                Zeile = PrintGetLabel("Label124")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6.2 * CMDot, 15.3 * CMDot)
                Zeile = PrintGetLabel("Label129")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 9 * CMDot, 15.3 * CMDot)

                Zeile = PrintGetLabel("Label118")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 6.2 * CMDot, 15.7 * CMDot)
                Zeile = PrintGetLabel("Label128")
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 9 * CMDot, 15.7 * CMDot)

                Zeile = PrintGetLabel("Label78") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                ' The VA column follows the same right-alignment pattern, with right edges at 13.8
                ' cm and rows in the same order as the item descriptions.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.8 * CMDot - CDbl(Wert), 13.7 * CMDot)
                Zeile = PrintGetLabel("Label83") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.8 * CMDot - CDbl(Wert), 14.1 * CMDot)
                Zeile = PrintGetLabel("Label88") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.8 * CMDot - CDbl(Wert), 14.5 * CMDot)
                Zeile = PrintGetLabel("Label93") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.8 * CMDot - CDbl(Wert), 14.9 * CMDot)
                Zeile = PrintGetLabel("Label98") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.8 * CMDot - CDbl(Wert), 15.3 * CMDot)
                Zeile = PrintGetLabel("Label103") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.8 * CMDot - CDbl(Wert), 15.7 * CMDot)

                Zeile = "Total:"
                ' Row caption for the bold totals at 16.2 cm. The overall total on this row was
                ' drawn earlier, in the total-weight section.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 1 * CMDot, 16.2 * CMDot)
                ' lbl now refers to the front-axle total, and the same colour rule as for the
                ' overall total applies to it.
                lbl = PrintGetLabelSelf("LabelVA")

                If lbl.ForeColor <> Color.Red Then
                    'normale Ausdruck
                    size = gfx.MeasureString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold))
                    Wert = CStr(CSng(size.Width))
                    gfx.DrawString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.8 * CMDot - CDbl(Wert), 16.2 * CMDot)
                    Zeile = PrintGetLabel("Label57")
                    size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    Wert = CStr(CSng(size.Width))
                    ' Label57 ends at 13.3 cm, and the Label35 text after it starts at 13.4 cm.
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.3 * CMDot - CDbl(Wert), 16.6 * CMDot)
                    Zeile = PrintGetLabel("Label35")
                    'hier kann die Laenge des Ueberstandes zum Problem werden, also > 20 Zeichen
                    If Zeile.Length < 20 Then
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.4 * CMDot, 16.6 * CMDot)
                    Else
                        Dim MyArr() As String
                        ' Only the first two comma-separated pieces are printed.
                        MyArr = Zeile.Split(",")
                        gfx.DrawString(MyArr(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.4 * CMDot, 16.6 * CMDot)
                        ' In this branch the second piece starts at 12.5 cm, slightly left of the
                        ' first piece.
                        gfx.DrawString(MyArr(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 12.5 * CMDot, 17 * CMDot)
                        Bild = PrintGetPicture("PictureBox3")
                        If Bild IsNot Nothing Then
                            gfx.DrawImage(Bild, 12 * CMDot, 16.6 * CMDot)
                        End If
                    End If
                Else
                    'Ausdruck hervorheben mit Rot
                    size = gfx.MeasureString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold))
                    Wert = CStr(CSng(size.Width))
                    gfx.DrawString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 13.8 * CMDot - CDbl(Wert), 16.2 * CMDot)
                    Bild = PrintGetPicture("PictureBox3")
                    If Bild IsNot Nothing Then
                        Dim xx As Integer
                        ' The picture is placed 0.6 cm left of the value's start (13.2 cm versus
                        ' 13.8 cm, minus the width), as for the total weight.
                        xx = CInt(13.2 * CMDot - CDbl(Wert))
                        gfx.DrawImage(Bild, xx, 15.9 * CMDot)
                    End If
                    Zeile = PrintGetLabel("Label57")
                    size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    Wert = CStr(CSng(size.Width))
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 13.3 * CMDot - CDbl(Wert), 16.6 * CMDot)
                    Zeile = PrintGetLabel("Label35")
                    If Zeile.Length < 20 Then
                        gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 13.4 * CMDot, 16.6 * CMDot)
                    Else
                        Dim MyArr() As String
                        MyArr = Zeile.Split(",")
                        ' In the red branch the first piece is still printed black. Only the
                        ' second piece, starting at 13.4 cm on the 17 cm line, is red.
                        gfx.DrawString(MyArr(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.4 * CMDot, 16.6 * CMDot)
                        gfx.DrawString(MyArr(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 13.4 * CMDot, 17 * CMDot)
                        Bild = PrintGetPicture("PictureBox3")
                        If Bild IsNot Nothing Then
                            gfx.DrawImage(Bild, 12 * CMDot, 16.6 * CMDot)
                        End If
                    End If
                End If

                Zeile = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                ' The VA percentage line starts at 14 cm, 0.2 cm right of the VA column's right
                ' edge.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 14 * CMDot, 16.2 * CMDot)

                Zeile = PrintGetLabel("Label74") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                ' The HA column follows the same pattern, with right edges at 22.1 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 22.1 * CMDot - CDbl(Wert), 13.7 * CMDot)
                Zeile = PrintGetLabel("Label81") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 22.1 * CMDot - CDbl(Wert), 14.1 * CMDot)
                Zeile = PrintGetLabel("Label86") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 22.1 * CMDot - CDbl(Wert), 14.5 * CMDot)
                Zeile = PrintGetLabel("Label91") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 22.1 * CMDot - CDbl(Wert), 14.9 * CMDot)
                Zeile = PrintGetLabel("Label96") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 22.1 * CMDot - CDbl(Wert), 15.3 * CMDot)
                Zeile = PrintGetLabel("Label101") & " kg"
                size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                Wert = CStr(CSng(size.Width))
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 22.1 * CMDot - CDbl(Wert), 15.7 * CMDot)

                ' Same colour rule for the rear-axle total. Label58 ends at 21.6 cm, and Label53
                ' starts at 21.7 cm.
                lbl = PrintGetLabelSelf("LabelHA")
                If lbl.ForeColor <> Color.Red Then
                    'normaler Ausdruck
                    size = gfx.MeasureString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold))
                    Wert = CStr(CSng(size.Width))
                    gfx.DrawString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 22.1 * CMDot - CDbl(Wert), 16.2 * CMDot)
                    Zeile = PrintGetLabel("Label58")
                    size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    Wert = CStr(CSng(size.Width))
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 21.6 * CMDot - CDbl(Wert), 16.6 * CMDot)
                    Zeile = PrintGetLabel("Label53") ' "In Fahrerhaus"
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 21.7 * CMDot, 16.6 * CMDot)
                Else
                    'Ausdruck mit Rot versehen
                    size = gfx.MeasureString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold))
                    Wert = CStr(CSng(size.Width))
                    gfx.DrawString(lbl.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 22.1 * CMDot - CDbl(Wert), 16.2 * CMDot)
                    Bild = PrintGetPicture("PictureBox3")
                    If Bild IsNot Nothing Then
                        Dim xx As Integer
                        ' The picture is placed 0.6 cm left of the value's start (21.5 cm versus
                        ' 22.1 cm, minus the width).
                        xx = CInt(21.5 * CMDot - CDbl(Wert))
                        gfx.DrawImage(Bild, xx, 15.9 * CMDot)
                    End If
                    Zeile = PrintGetLabel("Label58")
                    size = gfx.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    Wert = CStr(CSng(size.Width))
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 21.6 * CMDot - CDbl(Wert), 16.6 * CMDot)
                    Zeile = PrintGetLabel("Label53") ' "In Fahrerhaus"
                    gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 21.7 * CMDot, 16.6 * CMDot)
                End If
                Zeile = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                ' The HA percentage starts at 22.3 cm, 0.2 cm right of the HA column edge.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 22.3 * CMDot, 16.2 * CMDot)

                'Bemassung
                fmt = New XStringFormat
                ' In every DrawString call that passes fmt, x is the horizontal centre of the text
                ' rather than its left edge. Dimension values of any length therefore stay centred
                ' on their marks.
                fmt.Alignment = XStringAlignment.Center
                Zeile = "VA"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13 * CMDot, 11.2 * CMDot, fmt)
                Zeile = "HA"
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 21.2 * CMDot, 11.2 * CMDot, fmt)

                ' The Z and length dimensions sit at 4.9 cm, centred on 13.5 and 19.4 cm.
                ' LabelZeichnungA and Label61 are drawn without fmt, so their x values are left
                ' edges.
                Zeile = PrintGetLabel("LabelZeichnungZ")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 13.5 * CMDot, 4.9 * CMDot, fmt)
                Zeile = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 19.4 * CMDot, 4.9 * CMDot, fmt)
                Zeile = PrintGetLabel("LabelZeichnungA")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 14.1 * CMDot, 7.2 * CMDot)
                Zeile = PrintGetLabel("Label33")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 19.4 * CMDot, 8.1 * CMDot, fmt)
                Zeile = PrintGetLabel("Label61")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 14 * CMDot, 9.6 * CMDot)
                Zeile = PrintGetLabel("LabelZeichnungX1")
                ' X1, X2 and the wheelbase sit below the drawing, centred on 16.3, 20.3 and 17.3
                ' cm. These lie between the VA and HA marks at 13 and 21.2 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 16.3 * CMDot, 11.6 * CMDot, fmt)
                Zeile = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 20.3 * CMDot, 11.6 * CMDot, fmt)
                Zeile = PrintGetLabel("LabelZeichnungWB")
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 17.3 * CMDot, 12.1 * CMDot, fmt)
                lbl = PrintGetLabelSelf("LabelZeichnungUeberhang")
                ' The overhang value keeps the form's colour. When it is red, the PictureBox3
                ' picture is drawn with its left edge on the value's centre line at 23.1 cm and
                ' higher up, at 11 cm.
                If lbl.ForeColor <> Color.Red Then
                    gfx.DrawString(lbl.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 23.1 * CMDot, 11.6 * CMDot, fmt)
                Else
                    gfx.DrawString(lbl.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, Drawing.FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 23.1 * CMDot, 11.6 * CMDot, fmt)
                    Bild = PrintGetPicture("PictureBox3")
                    If Bild IsNot Nothing Then
                        gfx.DrawImage(Bild, 23.1 * CMDot, 11 * CMDot)
                    End If
                End If
                Zeile = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                ' The overhang percentage is centred on the same 23.1 cm line, at 12 cm.
                gfx.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 23.1 * CMDot, 12 * CMDot, fmt)

                ' EndsWith ignores case, so only a name without a ".pdf" ending gets ".pdf"
                ' appended. The in-use check and the save both use the adjusted name.
                If .FileName.EndsWith(".pdf", System.StringComparison.OrdinalIgnoreCase) = False Then
                    ' Example: "Bericht.PDF" stays unchanged, while "Bericht" becomes
                    ' "Bericht.pdf".
                    .FileName = .FileName & ".pdf"
                End If

                ' The in-use check only runs when a file with this name already exists. A new name
                ' goes straight to the save.
                If File.Exists(.FileName) = True Then
                    ' Cancel ends the export without saving.
                    While FileInUse(.FileName)
                        'File is used
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & .FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = DialogResult.Cancel Then Exit Sub
                    End While
                End If

                ' The whole document is written in this one call. An exception here jumps to
                ' Fehler1 and shows its message.
                doc.Save(.FileName)

                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                    ' The saved path is handed to Process.Start, so the system opens the file with
                    ' its associated program.
                    System.Diagnostics.Process.Start(.FileName)
                End If
            End If
        End With
        ' Exit Sub stops the successful path, and the early end after a non-OK dialog result, from
        ' falling into the error handler below.
        Exit Sub
Fehler1:
        ' This is the target of On Error GoTo Fehler1. Any run-time error in the method lands
        ' here, shows Err.Description and ends the method. If the error happened before doc.Save,
        ' no file is written.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region
End Class
