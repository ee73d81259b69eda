' Builds a one-page landscape A4 PDF report of the axle load calculation shown on the form and
' saves it to a path the user chooses. PDF2AFrontSELLAVIO runs strictly top to bottom. A
' SaveFileDialog supplies the target path, and settings.dat, read through cls_PropertyBag,
' supplies the company name and the logo path. The form's text boxes, labels and picture boxes,
' read through the PrintGet helpers, supply the calculated values. Every string, line and image is
' placed at fixed point coordinates on one XGraphics for the page, and the document is saved only
' after the whole page is drawn. A result label whose ForeColor is Color.Red prints its row in red
' with a warning image taken from PictureBox3.
Imports System.IO

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form


#Region "PDF - Funktionen"

    ''' <summary>
    ''' Takes no arguments and returns nothing. It reports its outcome only through message boxes,
    ''' so callers cannot tell success from cancel or failure. Nothing is written to disk unless the
    ''' user confirms the save dialog and every drawing step before the save completes. The Exit Sub
    ''' placed just before ErrorHandler keeps the normal path from falling into the error message.
    ''' </summary>
    Private Sub PDF2AFrontSELLAVIO()
        ' Any runtime error from here on jumps to ErrorHandler, which shows the error description
        ' and ends the Sub. This includes a missing control, an unreadable settings file or a
        ' failed save.
        On Error GoTo ErrorHandler

        ' The dialog outlives its ShowDialog call: its FileName is the target path for the save
        ' and the in-use check, and it also feeds the date line in the footer.
        Dim Datei As System.Windows.Forms.SaveFileDialog = New System.Windows.Forms.SaveFileDialog()
        Dim Zeile As String = ""
        Dim Textbreite As String

        ' Declared as Integer, so any Double assigned to these variables is rounded to whole
        ' points. VB rounds a value exactly halfway between two integers to the nearest even one.
        ' This affects the page size and the rescaled company-logo size below.
        Dim bildwidth As Integer
        Dim bildheight As Integer
        Dim pageWidth As Integer
        Dim pageheight As Integer

        Dim bild As System.Drawing.Image = Nothing

        ' Only Width and Height of this structure are ever set. X and Y keep their default of 0
        ' and are not read, because the frame's position is passed to DrawRectangle as separate
        ' literals.
        Dim rec_Rahmen As Rectangle
        Dim widthclient As Integer
        Dim heightclient As Integer

        Dim PDFDokument As PdfDocument
        ' Holds the key/value pairs read from settings.dat. Values are looked up by a section and
        ' a key, for example "Text" and "FirmenName".
        Dim cpb As cls_PropertyBag(Of String, String)

        Dim gfx As XGraphics
        Dim pdfseite As PdfPage

        Dim xpen As XPen
        Dim zvatxt As String
        Dim zhatxt As String
        Dim zgesamttxt As String

        ' Created once further down and reused for every centred string on the drawing, so
        ' changing its properties affects all of those calls.
        Dim format As XStringFormat
        Dim cbwidth As Integer
        Dim cbheight As Integer
        Dim eigesettings As EinstellungenDialog

        With Datei
            ' The folder of the selected tab's Name (the file path) is the start folder, and an
            ' empty Name falls back to C:\. The proposed file name is built from the same tab Name.
            If Me.RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' Path.GetDirectoryName returns an empty string when the Name has no folder part,
                ' and the dialog then receives that empty string as its start folder.
                .InitialDirectory = System.IO.Path.GetDirectoryName(Me.RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If

            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            'Dateinamen setzen
            .FileName = Me.GetPDFDateiNamen(Me.RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Only an OK result builds the PDF. Cancel or closing the dialog goes straight to the
            ' Exit Sub at the end, with no settings read and no file touched.
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                cpb = New cls_PropertyBag(Of String, String)

                ' BaseDirectory is joined directly with "settings.dat", without Path.Combine, so
                ' the settings file is always looked up in the application's own folder.
                Dim datname As String = System.AppDomain.CurrentDomain.BaseDirectory
                datname += "settings.dat"

                ' When settings.dat is missing, ErzeugeStandardEinstellungsFile is called with
                ' that same path before the read below. The read therefore always targets the path
                ' just checked.
                If File.Exists(datname) = False Then
                    eigesettings = New EinstellungenDialog
                    eigesettings.ErzeugeStandardEinstellungsFile(datname)
                End If

                ' All later GetValue calls depend on this read. A read error jumps to ErrorHandler
                ' before any page exists.
                cpb.ReadContentsFromFile(datname)

                Zeile = cpb.GetValue("Text", "FirmenName")

                'Lege neues PDF-Dokument an
                PDFDokument = New PdfDocument()

                'Setzte Eigenschaften
                PDFDokument.Info.Title = "AXLE-LOAD 2.0"
                ' The document's Author metadata and the printed company line further down both
                ' come from the FirmenName entry, so they always match.
                PDFDokument.Info.Author = cpb.GetValue("Text", "FirmenName")
                PDFDokument.Info.Subject = "Achslastberechnung"
                PDFDokument.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"

                'Erzeuge Seite
                pdfseite = PDFDokument.AddPage()
                ' Size is set before Orientation, and the page dimensions are read only after both
                ' are set. The values stored in pageWidth and pageheight are therefore those of
                ' the landscape page.
                pdfseite.Size = PdfSharp.PageSize.A4
                pdfseite.Orientation = PdfSharp.PageOrientation.Landscape

                'A4 Maximale Breite, Max Höhe
                pageWidth = pdfseite.Width
                ' These Integer copies of the page size anchor everything measured from the right
                ' or bottom edge: the frame, the footer separator, the footer text and the company
                ' logo.
                pageheight = pdfseite.Height

                ' widthclient and heightclient start at the full page size and shrink by the
                ' margins on the next lines. They exist only to size the frame.
                widthclient = pdfseite.Width 'Unnsere Breite am A4 Blatt
                heightclient = pdfseite.Height 'Unsere Höhe am A4 Blatt

                'Rand ziehen
                widthclient = widthclient - PDF_CM '1cm
                ' The frame starts 5 mm from the left (14.17 points) and 15 mm from the top (42.52
                ' points). Its height is the page minus 20 mm (56.69 points), so its bottom edge
                ' is at 42.52 + pageheight - 56.69 = pageheight - 14.17, which is 5 mm above the
                ' bottom edge. With PDF_CM as the 1 cm noted beside it, the right edge also lands
                ' 5 mm inside the page.
                heightclient = heightclient - 56.69291338582678 '2cm

                ' Rectangle holds Integers, so the margin-reduced sizes are stored rounded.
                rec_Rahmen.Width = widthclient
                rec_Rahmen.Height = heightclient

                'Neue Seite und Unterlage zum zeichnen holen 
                gfx = XGraphics.FromPdfPage(pdfseite)

                xpen = New XPen(XColor.FromArgb(255, 0, 0))

                '---- Setze Rahmen ----

                gfx.DrawRectangle(New Pen(Color.Black),
                                  14.173228346456694, 42.51968503937008, rec_Rahmen.Width, rec_Rahmen.Height)
                ' A horizontal rule 18 mm above the bottom edge (51.02 points), running from 5 mm
                ' inside the left edge to 5 mm inside the right edge. It separates the footer
                ' band, which holds the company name, from the report body.
                gfx.DrawLine(New Pen(Color.Black), 14.173228346456694, pageheight - 51.0236220472441,
                             pageWidth - 14.173228346456694, pageheight - 51.0236220472441)

                'Logo hinzufügen
                'logo neu holen
                bild = PrintGetPicture("PictureBox2")

                ' PrintGetPicture returns Nothing when there is no image to take, and the drawing
                ' is then skipped. Its position 298/142 is given in plain points, while its size
                ' below is given in millimetres and scaled by mmInPoint.
                If Not bild Is Nothing Then

                    Dim logox As Integer = 298
                    Dim logoy As Integer = 142
                    Dim logowidth As Integer = 152
                    Dim logoHeight As Integer = 77

                    ' Both sizes are Integers, so the product with mmInPoint is rounded back to
                    ' whole points. For example, a product of 430.87 is stored as 431.
                    logowidth = logowidth * mmInPoint
                    logoHeight = logoHeight * mmInPoint

                    ' This DrawImage overload stretches the image to exactly logowidth by
                    ' logoHeight points, whatever its own aspect ratio.
                    gfx.DrawImage(bild, logox, logoy, logowidth, logoHeight)

                End If

                'Firmenname schreiben------------------
                Zeile = cpb.GetValue("Text", "FirmenName")
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 16, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               (pageheight - PDF_CM))
                '---------------------------------------
                'Firmenlogo check 
                Zeile = ""
                ' The same property bag instance is reused. FirmenLogo holds a file path, and that
                ' path is tested below both for emptiness and for existence.
                Zeile = cpb.GetValue("Text", "FirmenLogo")

                ' Zeile is reused as a general text buffer; here it holds the logo path. An
                ' empty setting, or a path that does not exist, skips the company logo.
                If Zeile <> String.Empty Then

                    ' File.Exists returns False for a missing file and also for a path it cannot
                    ' check, so the logo is silently left out in either case rather than raising
                    ' an error.
                    If File.Exists(Zeile) = True Then
                        '--------Firmenlogo 
                        bild = New System.Drawing.Bitmap(Zeile)

                        If Not bild Is Nothing Then

                            ' The bitmap's pixel counts are used directly as point sizes; the
                            ' image's resolution plays no part. The logo box is 141.73 by 85.04
                            ' points, which is 50 by 30 mm.
                            cbwidth = bild.Width
                            cbheight = bild.Height

                            bildwidth = cbwidth
                            bildheight = cbheight
                            'Firmenlogo ist kleiner als Logo
                            If cbwidth <= 141.73228346456693 And cbheight <= 85.03937007874016 Then

                                ' The logo is right-aligned 7 mm (19.84 points) inside the right
                                ' page edge and starts 17 mm (48.19 points) from the top, just
                                ' below the frame's top edge at 15 mm.
                                gfx.DrawImage(bild, (pageWidth - cbwidth) - 19.84251968503937,
                                              48.18897637795276, cbwidth, cbheight)

                                'Firmenlogo ist breiter als hoher
                            ElseIf cbwidth > 141.73228346456693 Then
                                ' Dividing by cbwidth / 141.73 keeps the aspect ratio. For
                                ' example, a 300 by 100 pixel logo has a factor of 2.1167, which
                                ' gives a width of 141.73 stored as 142 and a height of 47.24
                                ' stored as 47. VB's / operator divides as Double, and only the
                                ' assignment to Integer rounds the result.
                                bildwidth = cbwidth / (cbwidth / 141.73228346456693)
                                bildheight = cbheight / (cbwidth / 141.73228346456693)
                                'Bild steht quer,Bild neu skallieren, Rest entspricht sich ungefähr
                                cbwidth = bildwidth
                                cbheight = bildheight

                                'Logo höher als Breiter,neu skalliert auf passende Höhe, mzt max möglichen logowert
                                If bildheight > 85.03937007874016 Then

                                    bildheight = cbheight / (cbheight / 85.03937007874016)
                                    bildwidth = cbwidth / (cbheight / 85.03937007874016)

                                    cbwidth = bildwidth
                                    cbheight = bildheight

                                End If

                                ' The same right-aligned anchor is used in all three branches, so
                                ' the gap to the right edge stays 7 mm whatever the scaled width.
                                gfx.DrawImage(bild, (pageWidth - cbwidth) - 19.84251968503937,
                                              48.18897637795276, cbwidth, cbheight)
                            ElseIf cbheight > 85.03937007874016 Then
                                'Logo ist höher als breiter,neu skalliert auf passende Höhe, mzt max möglichen logowert
                                bildwidth = cbwidth / (cbheight / 85.03937007874016)
                                ' Entered only when the width already fits but the height is above
                                ' 85.04. For example, a 100 by 200 logo has a factor of 200 /
                                ' 85.04 = 2.352, which gives 42.52 stored as 43 wide and 85 high.
                                bildheight = cbheight / (cbheight / 85.03937007874016)
                                'Bild steht quer,Bild neu skallieren, Rest entspricht sich ungefähr
                                cbwidth = bildwidth
                                cbheight = bildheight

                                'Logo höher als Breiter,neu skalliert auf passende Höhe, mzt max möglichen logowert
                                If bildwidth > 141.73228346456693 Then

                                    ' Runs only when the height-scaled width is still above
                                    ' 141.73. Both values are then divided by cbheight / 141.73.
                                    bildheight = cbheight / (cbheight / 141.73228346456693)
                                    bildwidth = cbwidth / (cbheight / 141.73228346456693)

                                    cbwidth = bildwidth
                                    cbheight = bildheight

                                End If

                                gfx.DrawImage(bild, (pageWidth - cbwidth) - 19.84251968503937,
                                              48.18897637795276, cbwidth, cbheight)

                            End If

                        End If

                        ' The bitmap is disposed right after drawing. A Bitmap created from a file
                        ' keeps that file locked until it is disposed.
                        bild.Dispose()

                    End If

                End If
                '-------------------------------------------------------
                'Datum Drucken
                Zeile = ""
                ' Date.Now is turned into text with the current culture's date and time format.
                ' The file name comes from Datei.FileName as the dialog returned it, which is
                ' before the .pdf check near the end.
                Zeile = Date.Now & "   " & Me.GetFileNameWithoutPath(Datei.FileName)


                ' The footer line starts 5 mm from the left edge and sits 2 mm (5.67 points) above
                ' the bottom edge, outside the frame, whose bottom is 5 mm up.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 7, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 14.173228346456694,
                               (pageheight - 5.669291338582678))

                'Text rechtsbündig
                Zeile = ""
                Zeile = "AXLE-LOAD 2.0"

                ' The measuring font must match the drawing font exactly. A size or style mismatch
                ' would make the right alignment below land off by the difference in width.
                Dim textsize As XSize = gfx.MeasureString(Zeile,
                                                         New System.Drawing.Font("Microsoft Sans Serif", 7,
                                                                                 System.Drawing.FontStyle.Regular))
                ' Textbreite is a String, so the measured width is stored as text here and converted
                ' back to a number in the arithmetic below; every later use of Textbreite works the
                ' same way. The version text ends 5 mm from the right page edge at pageWidth -
                ' width - 14.17.
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 7, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), pageWidth - Textbreite - 14.173228346456694,
                               (pageheight - 5.669291338582678))

                'Header drucken----------------------
                Zeile = ""
                ' The header joins a fixed title with the texts of two form labels, with two
                ' spaces after the title and one between the labels.
                Zeile = "Achslastberechnung  " & Me.PrintGetLabel("Label43") & " " &
                             Me.PrintGetLabel("Label1")


                ' The header lines step down 5 mm each: 22 mm here, then 27, 32, 37, 42, 47 and 52
                ' mm (62.36 to 147.40 points), all starting at x PDF_CM.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 11, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               62.36220472440945)

                'Kundenname
                Zeile = ""
                ' The customer and vehicle lines print the text box contents unchanged. An empty
                ' box leaves a blank line at its fixed position, and the lines below do not move
                ' up.
                Zeile = Me.PrintGetTextBox("TextKunde")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               76.53543307086615)

                'Kennzeichen / Fahrzeug
                Zeile = ""

                Zeile = Me.PrintGetTextBox("TextFzg")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               90.70866141732284)

                'Zulässige Achslasten
                zvatxt = Me.PrintGetTextBox("TextZulVA")
                zhatxt = Me.PrintGetTextBox("TextZulHA")
                zgesamttxt = Me.PrintGetTextBox("TextZulGG")

                ' Each empty permitted-load field prints as four underscores instead of nothing.
                ' The " kg" units in the sentence below then still read in order.
                If zvatxt = String.Empty Then
                    zvatxt = "____"
                End If
                If zhatxt = String.Empty Then
                    zhatxt = "____"
                End If
                If zgesamttxt = String.Empty Then
                    zgesamttxt = "____"
                End If

                Zeile = ""

                ' For example, with the front field 3500, the rear field empty and the total 7490,
                ' this yields "Zul. Achslast VA: 3500 kg | Zul. Achslast HA: ____ kg | Zul. GG:
                ' 7490 kg".
                Zeile = "Zul. Achslast VA: " & zvatxt & " kg | Zul. Achslast HA: " & zhatxt & " kg | Zul. GG: " &
                             zgesamttxt & " kg"

                ' This line uses 8 pt instead of the 10 pt of its neighbours, which lets the
                ' longer combined text fit on one line.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               104.88188976377954)

                'Aufbau
                Zeile = ""
                ' The Aufbau, Kran and Ladebordwand lines each prefix a fixed caption to a text
                ' box value and keep the 5 mm line spacing.
                Zeile = "Aufbau: " & Me.PrintGetTextBox("TextAufbauArt")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               119.05511811023624)

                'Kran
                Zeile = ""
                Zeile = "Kran: " & Me.PrintGetTextBox("TextKran")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               133.22834645669292)
                'SELLAVIO
                Zeile = ""
                Zeile = "Ladebordwand: " & Me.PrintGetTextBox("TextSELLAVIO")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 10, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               147.40157480314963)




                '-----------------------------------------------------------------
                'Legende
                '-----------------------------------------------------------------

                'Z
                Zeile = ""
                ' The legend is nine fixed lines from 93 mm (263.62 points) to 117 mm (331.65
                ' points), each 3 mm (8.50 points) below the last. The lines contain no form data.
                Zeile = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"

                ' Each legend entry joins its symbol and its description with a vbTab character.
                ' How that tab appears in the PDF depends on how XGraphics renders the control
                ' character.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               263.6220472440945)

                'Y1
                Zeile = ""
                Zeile = "Y1 =" & vbTab & "Breite des Krans"

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               272.12598425196853)

                'Aufbaulänge
                Zeile = ""
                Zeile = "AL =" & vbTab & "Aufbaulänge außen"

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               280.62992125984255)
                'Y2
                Zeile = ""
                Zeile = "Y2 =" & vbTab & "Breite der Ladebordwand"

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               289.13385826771656)
                'Radstand
                Zeile = ""
                Zeile = "WB =" & vbTab & "Radstand"

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               297.6377952755906)
                'Abstand Schwerpunkt Krans zu VA
                Zeile = ""
                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               306.1417322834646)
                'Abstand Schwerpunkt Kran zu HA
                Zeile = ""
                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               314.6456692913386)
                'Schwerpunkt Kran
                Zeile = ""
                Zeile = "A1 =" & vbTab & "Schwerpunkt des Krans"

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               323.1496062992126)
                'Schwerpunkt SELLAVIO
                Zeile = ""
                Zeile = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               331.65354330708664)


                '-----------------------------------------------------------------
                'Tabelle 
                '--------------------------------------------------------------


                'Gewichte
                Zeile = ""
                ' The table's heading row is at 133 mm (377.01 points). Its column headings sit at
                ' PDF_CM, 46 mm, 128 mm and 210 mm (130.39, 362.83 and 595.28 points).
                Zeile = "Gewichte"


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               377.0078740157481)

                'Gesamt
                Zeile = ""
                Zeile = "Gesamt"


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 130.3937007874016,
                               377.0078740157481)
                'Gesamt VA
                Zeile = ""
                Zeile = "VA"

                ' These column headings are left-aligned at their x. The values below are
                ' right-aligned to separate edges, so moving a heading does not move its column of
                ' figures.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 362.8346456692914,
                               377.0078740157481)

                'Gesamt HA
                Zeile = ""
                Zeile = "HA"

                ' The thin rules that follow run from PDF_CM to 25 mm (70.87 points) inside the
                ' right edge. They sit 1 mm below the heading row (134 mm) and 1 mm below the last
                ' data row (158 mm).
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 595.2755905511812,
                               377.0078740157481)
                'Linie Gesamt
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), PDF_CM,
                             379.8425196850394, pageWidth - 70.86614173228347, 379.8425196850394)

                'Leer
                Zeile = ""
                ' The row captions come from form labels, not literals, so they print whatever the
                ' form currently shows. The rows are 4 mm (11.34 points) apart, from 137 mm to 157
                ' mm.
                Zeile = Me.PrintGetLabel("Label80")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               388.3464566929134)

                'Kran
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label85")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               399.68503937007875)
                'Fahrzeug
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label90")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               411.02362204724415)
                'Fahrer
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label95")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               422.3622047244095)
                'Fahrer +
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label100")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               433.70078740157487)
                'Aufbau
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label105")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               445.0393700787402)

                'Linie GG
                gfx.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), PDF_CM,
                             447.8740157480315, pageWidth - 70.86614173228347, 447.8740157480315)


                'LEER
                'VA

                Zeile = ""
                ' Right alignment: x is the column edge minus the measured width. If "850 kg"
                ' measures 30 points, x is 60 mm in points minus 30, so the text ends exactly at
                ' 60 mm whatever its length.
                Zeile = Me.PrintGetLabel("Label115") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                ' The same measure-then-subtract pattern repeats for every row of this column. The
                ' only things that change are the label read and the row's y.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (60 * mmInPoint) - Textbreite, 388.3464566929134) 'Mitte

                'Kran VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label113") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (60 * mmInPoint) - Textbreite, 399.68503937007875)

                'Fahrzeug VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label111") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (60 * mmInPoint) - Textbreite, 411.02362204724415)

                'Fahrer VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label109") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (60 * mmInPoint) - Textbreite, 422.3622047244095)

                'Fahrer + VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label77") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (60 * mmInPoint) - Textbreite, 433.70078740157487)
                'Aufbau VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label73") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (60 * mmInPoint) - Textbreite, 445.0393700787402)

                'GG VA
                Zeile = ""

                ' PrintGetLabelSelf yields the Label control itself, so its ForeColor can be
                ' tested. The PrintGetLabel calls elsewhere yield only text.
                Dim lbl_gg As Label = Me.PrintGetLabelSelf("LabelGG")

                ' Red marks the total as out of limits. System.Drawing.Color equality compares the
                ' named-colour state as well as the ARGB value, so only a ForeColor set to
                ' Color.Red takes the red branch; an ARGB colour of the same value does not.
                If lbl_gg.ForeColor <> Color.Red Then
                    Zeile = lbl_gg.Text & " kg"

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Bold))
                    Textbreite = textsize.Width

                    ' The total is drawn in bold at the 162 mm row (459.21 points), right-aligned
                    ' to 60 mm. Its measurement used the bold font, because bold text is wider
                    ' than regular text.
                    gfx.DrawString(lbl_gg.Text & " kg",
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                                   (60 * mmInPoint) - Textbreite, 459.2125984251969)
                    'Zusätzlich den erweiterungstext
                    Zeile = Me.PrintGetLabel("Label64")

                    ' The next row (166 mm) pairs two labels around a 2 mm gap. Label64 is
                    ' right-aligned to end at 54 mm, and Label65 starts at 56 mm.
                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Regular))
                    Textbreite = textsize.Width

                    gfx.DrawString(Zeile,
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                                   (54 * mmInPoint) - Textbreite, 470.55118110236225)

                    gfx.DrawString(Me.PrintGetLabel("Label65"),
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                                   56 * mmInPoint, 470.55118110236225)

                Else

                    ' The red branch keeps every position of the normal branch. It changes only
                    ' the colours to red and adds the warning image.
                    Zeile = lbl_gg.Text & " kg"

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Bold))
                    Textbreite = textsize.Width

                    gfx.DrawString(lbl_gg.Text & " kg",
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                   (60 * mmInPoint) - Textbreite, 459.2125984251969)

                    ' PictureBox3 supplies the warning image for every red case in this report:
                    ' the total, the front and rear axle values, and the overhang.
                    bild = Me.PrintGetPicture("PictureBox3")
                    If Not bild Is Nothing Then

                        ' The warning image sits left of the red total. Its x is 54 mm minus the
                        ' width of the bold total still held in Textbreite, and its y is 477.17 - 27.01
                        ' = 450.16 points. lxo is Integer, so x is rounded.
                        Dim lxo As Integer = (54 * mmInPoint) - Textbreite
                        gfx.DrawImage(bild, lxo, 477.16535433070874 - 27.0078740157477)

                    End If

                    'Zusätzlich den erweiterungstext
                    Zeile = Me.PrintGetLabel("Label64")

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Regular))
                    Textbreite = textsize.Width

                    gfx.DrawString(Zeile,
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                   (54 * mmInPoint) - Textbreite, 470.55118110236225)

                    gfx.DrawString(Me.PrintGetLabel("Label65"),
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                   56 * mmInPoint, 470.55118110236225)

                End If

                'GG PRoz VA
                Zeile = Me.PrintGetLabel("Label119") & "% " & Me.PrintGetLabel("Label117")


                ' The percentage text is left-aligned at 62 mm on the total row, just right of the
                ' total that ends at 60 mm.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 62 * mmInPoint,
                               459.2125984251969)
                '----------------------------
                'HA
                'Leer
                Zeile = ""
                ' These labels print without a " kg" suffix. Each row pairs a value right-aligned
                ' to 62 mm with another label left-aligned at 90 mm on the same y. The pairs
                ' occupy the rows from 141 mm to 157 mm.
                Zeile = Me.PrintGetLabel("Label127")

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (62 * mmInPoint) - Textbreite, 399.68503937007875)
                'Leer
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label132")

                ' Left-aligned text needs no measurement, so this half of each pair is drawn
                ' directly at 90 mm.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               90 * mmInPoint, 399.68503937007875)
                'Kran HA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label126")

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (62 * mmInPoint) - Textbreite, 411.02362204724415)
                'Kran VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label131")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               90 * mmInPoint, 411.02362204724415)

                'Fahrzeug HA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label125")

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (62 * mmInPoint) - Textbreite, 422.3622047244095)
                'Fahrzeug VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label130")


                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               90 * mmInPoint, 422.3622047244095)
                'Fahrer HA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label124")

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (62 * mmInPoint) - Textbreite, 433.70078740157487)
                'Fahrer VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label129")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               90 * mmInPoint, 433.70078740157487)
                'Aufbau HA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label118")

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (62 * mmInPoint) - Textbreite, 445.0393700787402)
                'Aufbau VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label128")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               90 * mmInPoint, 445.0393700787402)
                'GG VA
                Zeile = ""
                ' This column's values are right-aligned to 138 mm and cover the same six rows as
                ' the first column.
                Zeile = Me.PrintGetLabel("Label78") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (138 * mmInPoint) - Textbreite, 388.3464566929134)
                'Kran Hinterachse
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label83") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (138 * mmInPoint) - Textbreite, 399.68503937007875)
                'Fahrzeug VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label88") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (138 * mmInPoint) - Textbreite, 411.02362204724415)
                'Fahrer VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label93") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (138 * mmInPoint) - Textbreite, 422.3622047244095)
                'Fahrer HA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label98") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (138 * mmInPoint) - Textbreite, 433.70078740157487)
                'Aufbau VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label103") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (138 * mmInPoint) - Textbreite, 445.0393700787402)
                'Gesamt
                gfx.DrawString("Total:",
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM,
                               459.2125984251969)
                'VA
                Dim lbl_va As Label = Me.PrintGetLabelSelf("LabelVA")

                ' The front axle total follows the same red and normal pattern as the total
                ' weight, but with a 138 mm value edge and a second text line that may split onto
                ' a third row.
                If lbl_va.ForeColor <> Color.Red Then

                    Zeile = lbl_va.Text & " kg"

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Bold))
                    Textbreite = textsize.Width

                    gfx.DrawString(Zeile,
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                                   (138 * mmInPoint) - Textbreite, 459.2125984251969)
                    'Divisionszelle
                    Zeile = Me.PrintGetLabel("Label57")

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Regular))
                    Textbreite = textsize.Width

                    ' The literal 2.834645669291341 is points per millimetre (72 / 25.4). So
                    ' Label57 ends at 133 mm, 1 mm left of where Label35 starts.
                    gfx.DrawString(Zeile,
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                                   (133 * 2.834645669291341) - Textbreite, 470.55118110236225)

                    Zeile = Me.PrintGetLabel("Label35")

                    ' Texts shorter than 20 characters print on one line. Longer ones are split at
                    ' commas into two printed parts.
                    If Zeile.Length < 20 Then
                        gfx.DrawString(Zeile,
                                       New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                               System.Drawing.FontStyle.Regular),
                                       New System.Drawing.SolidBrush(System.Drawing.Color.Black), 134 * mmInPoint,
                                       470.55118110236225)
                    Else

                        Dim str() As String

                        ' Only the first two parts are printed, and any text after a second comma
                        ' is dropped. The Else path needs at least one comma: without one, str(1)
                        ' raises an error, and ErrorHandler ends the export before anything is
                        ' saved.
                        str = Zeile.Split(",")

                        gfx.DrawString(str(0),
                                       New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                               System.Drawing.FontStyle.Regular),
                                       New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                                       134 * mmInPoint, 470.55118110236225)

                        ' The second part drops to the 170 mm row (481.89 points) in red. It
                        ' starts at 125 mm, further left than the first part at 134 mm.
                        gfx.DrawString(str(1),
                                       New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                               System.Drawing.FontStyle.Regular),
                                       New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                       125 * 2.834645669291341, 481.8897637795276)

                        bild = Me.PrintGetPicture("PictureBox3")
                        If Not bild Is Nothing Then

                            ' This image goes at a fixed 120 by 85 mm position, unlike the
                            ' red-total images, which are placed relative to the measured text
                            ' width.
                            gfx.DrawImage(bild, 120 * 2.834645669291341, 85 * 2.834645669291341)

                        End If

                    End If
                Else

                    ' The red total here differs from the normal branch only in colour, and the
                    ' image and Label57 follow below.
                    Zeile = lbl_va.Text & " kg"

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Bold))
                    Textbreite = textsize.Width

                    gfx.DrawString(Zeile,
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                   (138 * mmInPoint) - Textbreite, 459.2125984251969)

                    bild = Me.PrintGetPicture("PictureBox3")
                    If Not bild Is Nothing Then

                        ' Textbreite still holds the width of the bold total measured just above,
                        ' because the Label57 measurement comes after this line. The image is
                        ' therefore placed at 132 mm minus that width. Moving the Label57
                        ' measurement before this line would shift the image.
                        Dim lxo As Integer = (132 * mmInPoint) - Textbreite

                        gfx.DrawImage(bild, lxo, 477.16535433070874 - 27.0078740157477)

                    End If


                    'Divisionszelle
                    Zeile = Me.PrintGetLabel("Label57")

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Regular))
                    Textbreite = textsize.Width

                    gfx.DrawString(Zeile,
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                   (133 * 2.834645669291341) - Textbreite, 470.55118110236225)

                    ' In the red branch, the short text starts at 133 mm instead of 134 mm. The
                    ' split text also uses 133 mm for both lines and prints its first part in
                    ' black.
                    Zeile = Me.PrintGetLabel("Label35")

                    If Zeile.Length < 20 Then
                        gfx.DrawString(Zeile,
                                       New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                               System.Drawing.FontStyle.Regular),
                                       New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                       (133 * 2.834645669291341), 470.55118110236225)
                    Else

                        Dim str() As String

                        ' The same comma rule as the normal branch applies: a text of 20 or more
                        ' characters with no comma makes str(1) fail.
                        str = Zeile.Split(",")

                        gfx.DrawString(str(0),
                                       New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                               System.Drawing.FontStyle.Regular),
                                       New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                                       (133 * 2.834645669291341), 470.55118110236225)

                        gfx.DrawString(str(1),
                                       New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                               System.Drawing.FontStyle.Regular),
                                       New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                       (133 * 2.834645669291341), 481.8897637795276)

                        bild = Me.PrintGetPicture("PictureBox3")
                        If Not bild Is Nothing Then

                            gfx.DrawImage(bild, 120 * 2.834645669291341, 85 * 2.834645669291341)

                        End If

                    End If
                End If


                'VA Prozentzelle
                Zeile = Me.PrintGetLabel("LabelProzVA") & "% " & Me.PrintGetLabel("Label69")

                ' 139.96 is multiplied by mmInPoint, so this x is also in millimetres: the
                ' percentage starts just right of the 138 mm value edge.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 139.9606299212599 * mmInPoint,
                               459.2125984251969)
                'Aufbau GG
                Zeile = ""
                ' The last value column ends at 221.09 mm. It reuses the six row y positions of
                ' the columns to its left.
                Zeile = Me.PrintGetLabel("Label74") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (221.0934796381334 * mmInPoint) - Textbreite, 388.3464566929134)
                '------------------------
                'Aufbau VA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label81") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (221.0934796381334 * mmInPoint) - Textbreite, 399.68503937007875)

                'Aufbau Mitte

                Zeile = ""
                Zeile = Me.PrintGetLabel("Label86") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (221.0934796381334 * mmInPoint) - Textbreite, 411.02362204724415)

                'Fahrer VA + Aufbau + GG
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label91") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (221.0934796381334 * mmInPoint) - Textbreite, 422.3622047244095)

                'Fahrer HA + Aufbau 
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label96") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (221.0934796381334 * mmInPoint) - Textbreite, 433.70078740157487)

                'Fahrer + HA
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label101") & " kg"

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                    System.Drawing.FontStyle.Regular))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (221.0934796381334 * mmInPoint) - Textbreite, 445.0393700787402)
                'HA
                Dim lbl_ha As Label = Me.PrintGetLabelSelf("LabelHA")

                ' The rear axle total mirrors the front axle logic. It uses Label58 and Label53
                ' around a gap of about 0.7 mm, at 216.39 and 217.08 mm, on the 166 mm row.
                If lbl_ha.ForeColor <> Color.Red Then
                    Zeile = lbl_ha.Text & " kg"

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Bold))
                    Textbreite = textsize.Width

                    gfx.DrawString(lbl_ha.Text & " kg",
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                                   (221.0934796381334 * mmInPoint) - Textbreite, 459.2125984251969)

                    Zeile = Me.PrintGetLabel("Label58")

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Regular))
                    Textbreite = textsize.Width

                    ' Label58 is right-aligned so that it ends at 216.39 mm, and Label53 starts at
                    ' 217.08 mm on the same y.
                    gfx.DrawString(Zeile,
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                                   (216.39371983595116 * mmInPoint) - Textbreite, 470.55118110236225)

                    gfx.DrawString(Me.PrintGetLabel("Label53"),
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Black), 217.08439703537655 * mmInPoint, 470.55118110236225)
                Else
                    Zeile = lbl_ha.Text & " kg"

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Bold))
                    Textbreite = textsize.Width

                    gfx.DrawString(lbl_ha.Text & " kg",
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                   (221.0934796381334 * mmInPoint) - Textbreite, 459.2125984251969)

                    bild = Me.PrintGetPicture("PictureBox3")
                    If Not bild Is Nothing Then

                        ' For example, if the bold rear total measures 40 points, the image goes
                        ' at 215 mm in points minus 40, left of the total that ends at 221.09 mm.
                        ' The Integer lxo rounds the position.
                        Dim lxo As Integer = (215 * mmInPoint) - Textbreite

                        gfx.DrawImage(bild, lxo, 477.16535433070874 - 27.0078740157477)

                    End If

                    Zeile = Me.PrintGetLabel("Label58")

                    textsize = gfx.MeasureString(Zeile,
                                                New System.Drawing.Font("Microsoft Sans Serif", 9,
                                                                        System.Drawing.FontStyle.Regular))
                    Textbreite = textsize.Width

                    gfx.DrawString(Zeile,
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Red),
                                   (216.39371983595116 * mmInPoint) - Textbreite, 470.55118110236225)

                    gfx.DrawString(Me.PrintGetLabel("Label53"),
                                   New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Red), 217.08439703537655 * mmInPoint, 470.55118110236225)

                End If
                'prozent HA
                Zeile = Me.PrintGetLabel("LabelProzHA") & "% " & Me.PrintGetLabel("Label68")

                ' The rear percentage starts at 223 mm, just right of the 221.09 mm value edge, on
                ' the total row.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (222.99606299212599 * mmInPoint), 459.2125984251969)

                'Füge Taxbuchstaben beim Drehkranz ein VA /HA
                format = New XStringFormat()
                ' Only Alignment is set, so x is the horizontal centre of each string drawn with
                ' this format. The vertical placement keeps XStringFormat's default line
                ' alignment.
                format.Alignment = XStringAlignment.Center

                Zeile = ""
                Zeile = "VA"

                ' VA and HA are centred at 130.08 and 212.04 mm, 112 mm from the top.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 130.0757874015748 * mmInPoint,
                               112 * mmInPoint, format)

                Zeile = ""
                Zeile = "HA"

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               212.03937007874015 * mmInPoint, 112 * mmInPoint, format)

                'Variablenwerte einfügen

                'hole Text Z
                Zeile = ""
                ' From here on, values are placed at fixed millimetre positions in the upper right
                ' part of the page. Z is right-aligned to end at 137 mm, on the 52 mm line.
                Zeile = Me.PrintGetLabel("LabelZeichnungZ")

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 8,
                                                                    System.Drawing.FontStyle.Bold))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (137 * mmInPoint) - Textbreite, 147.40157480314963)

                'Text der Varialbe Null (ehemals bei x2 Null setzen)
                Zeile = ""
                Zeile = Me.PrintGetLabel("LabelZeichnungLaenge")

                ' Strings drawn with format are centred on their x. Here the length value is
                ' centred on 199 mm at 49 mm from the top, sharing that height with Y1 and Y2.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 199 * mmInPoint,
                               49 * mmInPoint, format)

                'hole Y1 Text gesamt länge
                Zeile = ""
                Zeile = Me.PrintGetLabel("LabelZeichnungY1")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 146.03346456692915 * mmInPoint,
                               49 * mmInPoint, format)

                'hole Y2 Text Aufbau
                Zeile = ""
                Zeile = Me.PrintGetLabel("LabelZeichnungY2")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 252 * mmInPoint, 49 * mmInPoint, format)


                'hole A2 Text wert
                Zeile = ""
                ' A2 is the only value here that is right-aligned, ending at 247 mm. A1 below is
                ' left-aligned at 156 mm.
                Zeile = Me.PrintGetLabel("LabelZeichnungA2")

                textsize = gfx.MeasureString(Zeile,
                                            New System.Drawing.Font("Microsoft Sans Serif", 8,
                                                                    System.Drawing.FontStyle.Bold))
                Textbreite = textsize.Width

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black),
                               (247 * mmInPoint) - Textbreite, 84 * mmInPoint)

                'hole A1 Text Wert
                Zeile = ""
                Zeile = Me.PrintGetLabel("LabelZeichnungA1")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 156 * mmInPoint, 68 * mmInPoint)


                'hole X1 Text Hinweis
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label33")

                ' Label33 is drawn in regular style, centred on 199 mm, 77 mm from the top. The
                ' values around it are bold.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 199 * mmInPoint,
                               77 * mmInPoint, format)


                'Text für Zeichnung B1 holen-----------------------------------------------
                Zeile = ""
                Zeile = Me.PrintGetLabel("Label61")

                ' This label uses 7 pt, the smallest font on the drawing, left-aligned at 155 by
                ' 94 mm.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 7, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 155 * mmInPoint,
                               94 * mmInPoint)

                'hole X1 Text Wert
                Zeile = ""
                Zeile = Me.PrintGetLabel("LabelZeichnungX1")

                ' X1, X2 and WB are centred at 165, 205 and 172 mm. X1 and X2 share the 116 mm
                ' height, and WB sits 5 mm lower.
                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 165 * mmInPoint,
                               116 * mmInPoint, format)

                'hole X2 Text Wert
                Zeile = ""
                Zeile = Me.PrintGetLabel("LabelZeichnungX2")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 205 * mmInPoint,
                               116 * mmInPoint, format)

                'hole WB Text Wert
                Zeile = ""
                Zeile = Me.PrintGetLabel("LabelZeichnungWB")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 172 * mmInPoint,
                               121 * mmInPoint, format)


                'Überhang Vorne
                Dim lbl_ueber As Label = Me.PrintGetLabelSelf("LabelZeichnungUeberhang")

                ' The overhang value follows the same red rule as the totals. In the red case the
                ' warning image is added at 233 by 110 mm, above the text centred on 233 mm.
                If lbl_ueber.ForeColor <> Color.Red Then

                    gfx.DrawString(lbl_ueber.Text,
                                   New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Black), 233 * mmInPoint,
                                   116 * mmInPoint, format)

                Else

                    gfx.DrawString(lbl_ueber.Text,
                                   New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold),
                                   New System.Drawing.SolidBrush(System.Drawing.Color.Red), 233 * mmInPoint,
                                   116 * mmInPoint, format)

                    bild = Me.PrintGetPicture("PictureBox3")
                    If Not bild Is Nothing Then

                        gfx.DrawImage(bild, 233 * mmInPoint, 110 * mmInPoint)

                    End If

                End If

                ' The percentage is centred under the overhang value at 120 mm. Unlike the table
                ' percentages, it has a space before the % sign.
                Zeile = Me.PrintGetLabel("LabelProzUeberhang") & " % " & Me.PrintGetLabel("Label63")

                gfx.DrawString(Zeile,
                               New System.Drawing.Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Regular),
                               New System.Drawing.SolidBrush(System.Drawing.Color.Black), 233 * mmInPoint,
                               120 * mmInPoint, format)


                ' The comparison ignores case, so a name ending in ".PDF" is kept as it is.
                If Datei.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) = False Then
                    ' Appending ".pdf" here changes the path used for the in-use check, the save
                    ' and the viewer. The footer was already drawn with the name as the dialog
                    ' returned it.
                    Datei.FileName += ".pdf"
                End If

                ' The in-use check runs only for an existing file, so a new file goes straight to
                ' the save.
                If File.Exists(Datei.FileName) = True Then

                    ' The loop repeats until FileInUse reports the file as free. Retry checks
                    ' again, and the user may close the file in another program between attempts.
                    While FileInUse(Datei.FileName)

                        Dim bdl As System.Windows.Forms.DialogResult =
                                System.Windows.Forms.MessageBox.Show(
                                    "Folgende PDF-Datei bitte schliessen:" & vbCr & Datei.FileName &
                                    vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken",
                                    "PDF-Datei noch geöffnet", System.Windows.Forms.MessageBoxButtons.RetryCancel,
                                    System.Windows.Forms.MessageBoxIcon.Warning)

                        If bdl = System.Windows.Forms.DialogResult.Cancel Then
                            ' Cancel leaves the Sub without saving. The fully drawn document is
                            ' discarded, and the existing file stays untouched.
                            Exit Sub
                        End If

                    End While

                End If

                ' If Save fails, ErrorHandler shows the message. A failure in Process.Start after
                ' the save also reaches ErrorHandler, so the failure message can appear even
                ' though the file was already written. Opening the file relies on the shell
                ' association for .pdf.
                PDFDokument.Save(Datei.FileName)

                'oeffnen
                If System.Windows.Forms.MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?",
                                                 System.Windows.Forms.MessageBoxButtons.YesNo,
                                                 System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    'läuft nur unter Windows!
                    System.Diagnostics.Process.Start(Datei.FileName)
                End If

            End If
        End With '-----------------------------------------------------------------
        ' Also reached when the save dialog was cancelled. The Exit Sub that follows keeps the
        ' normal path away from ErrorHandler.
        Datei = Nothing
        Exit Sub
' Reached only through On Error. The error description is shown; the page drawn so far is not
' saved, because saving happens only at the end.
ErrorHandler:
        ' Err.Description carries the text of whatever runtime error caused the jump.
        System.Windows.Forms.MessageBox.Show(
            "Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed",
            System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)

    End Sub

#End Region

End Class
