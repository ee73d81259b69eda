' Builds a one-page landscape A4 PDF report of the axle load calculation shown on the form and
' saves it to a file the user picks. The single method PDF3AKuehlUnterfalt first reads the company
' name and logo path from settings.dat. It then draws onto one XGraphics surface in a fixed order:
' frame and separator line, the form's vehicle picture, company name, logo, footer, header texts,
' legend, weight table with totals, and the dimension labels of the drawing. Every position is a
' hard-coded point value, and every value comes from form controls through PrintGetLabel,
' PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture. Only after everything is drawn is the
' target file checked for a lock, the document saved and the viewer offered.
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "PDF"

    ''' <summary>
    ''' Work happens only when the user confirms the save dialog; Cancel there leaves without
    ''' building a document. The report does not recompute any limit. A red ForeColor on the form's
    ''' result labels is what switches a total into red text with the PictureBox3 image, so the PDF
    ''' mirrors the marking the form already shows.
    ''' </summary>
    Private Sub PDF3AKuehlUnterfalt()
        ' Any runtime error from here on jumps to FEHLERBEARBEITUNG. That includes an unreadable
        ' logo file, a failed comma split, a locked target file and a failed viewer start. The
        ' user then sees the failure box with the error description, and nothing after the
        ' failing step is drawn or saved.
        On Error GoTo FEHLERBEARBEITUNG

        ' The dialog's FileName is the one source for the output path, the footer text and the
        ' lock check, and each later step reads it through the With block.
        Dim Speichern As New System.Windows.Forms.SaveFileDialog
        Dim RechteckZeichnung As Rectangle
        Dim TextAktuell As String = ""
        Dim TextBreite As String
        Dim SeitenBreite As Integer
        Dim RahmenBreite As Integer
        Dim RahmenHoehe As Integer
        Dim SeitenHoehe As Integer
        Dim PictureNew As Image = Nothing
        Dim PdfDoc As PdfSharp.Pdf.PdfDocument
        Dim cls As Achslastberechnung.cls_PropertyBag(Of String, String)
        Dim gfx As PdfSharp.Drawing.XGraphics
        Dim page As PdfSharp.Pdf.PdfPage
        Dim Rot As PdfSharp.Drawing.XPen
        Dim GGText As String
        Dim HAText2 As String
        Dim HAText As String
        Dim VAText As String
        Dim format As PdfSharp.Drawing.XStringFormat
        ' Box the logo must fit into, in points; set just before the logo is scaled.
        Dim MaxWidth As Double
        Dim MaxHeight As Double
        Dim OptionDialog As EinstellungenDialog
        ' Pixel sizes of the logo and its scaled sizes. They are Integer, so each scaled value is
        ' rounded to a whole point when it is assigned.
        Dim CurrentWidth As Integer
        Dim CurrentHeight As Integer
        Dim NewWidth As Integer
        Dim NewHeight As Integer
        Dim NewWidth2 As Integer
        Dim NewHeight2 As Integer
        With Speichern
            '
            'SET-Startpfad
            '
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                ' The folder of the selected tab's Name (the calculation's file path) is used as
                ' the starting folder, and an empty Name falls back to C:\.
                .InitialDirectory = Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' GetPDFDateiNamen derives the suggested name from the tab's Name. With DefaultExt set
            ' and the dialog's default AddExtension, a name typed without an extension normally
            ' comes back with .pdf already added.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"
            ' Everything up to the matching End If runs only on OK. On Cancel, control goes
            ' straight to Exit Sub with nothing drawn or written.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then

                ' The property bag is filled from settings.dat and then queried by section and
                ' key, here section Text with the keys FirmenName and FirmenLogo.
                cls = New Achslastberechnung.cls_PropertyBag(Of String, String)

                'Einstellungsdatei pruefen
                Dim SettingsDatei As String = System.AppDomain.CurrentDomain.BaseDirectory
                ' The application base directory ends with a directory separator, so plain
                ' concatenation gives the full path of settings.dat next to the program.
                SettingsDatei = SettingsDatei + "settings.dat"

                'Datei gefunden?
                If System.IO.File.Exists(SettingsDatei) = False Then
                    ' When the file is absent, ErzeugeStandardEinstellungsFile is called with the
                    ' same path before the read below. The dialog instance exists only for this
                    ' call and is never shown.
                    OptionDialog = New EinstellungenDialog
                    OptionDialog.ErzeugeStandardEinstellungsFile(SettingsDatei)
                End If

                ' The GetValue calls that follow depend on this read having run first.
                cls.ReadContentsFromFile(SettingsDatei)

                TextAktuell = cls.GetValue("Text", "FirmenName")

                'INIT
                PdfDoc = New PdfSharp.Pdf.PdfDocument()

                'PDF DOC PROPERTIES
                PdfDoc.Info.Title = "AXLE-LOAD 2.0"
                ' The configured company name appears twice: here in the PDF's Author property,
                ' and further down as bold 16-point text near the bottom-left of the page.
                PdfDoc.Info.Author = cls.GetValue("Text", "FirmenName")
                PdfDoc.Info.Subject = "Achslastberechnung"
                PdfDoc.Info.Keywords = "AXLE-LOAD 2.0, www.axleload-software.example , Achslastberechnung, axle load calculation"

                'ADD PAGE
                page = PdfDoc.AddPage()

                'PAGE PROPERTIES
                page.Size = PageSize.A4
                page.Orientation = PageOrientation.Landscape

                ' Width and Height are read only after Size and Orientation are set, so the frame,
                ' footer and logo positions use the page as finally laid out. Both targets are
                ' Integer, so the page size in points is rounded to whole points before any margin
                ' is subtracted.
                SeitenBreite = page.Width
                SeitenHoehe = page.Height
                'Text wird oben rechts angedruckt
                RahmenBreite = page.Width
                RahmenHoehe = page.Height

                '1 mm sind 2,834645669291339
                RahmenBreite -= PDF_CM '1 cm

                'KOPFTEXT
                RahmenHoehe -= 56.69291338582678

                'GFX
                gfx = PdfSharp.Drawing.XGraphics.FromPdfPage(page)

                Rot = New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(255, 0, 0))

                'Rahmen
                RechteckZeichnung.Width = RahmenBreite
                RechteckZeichnung.Height = RahmenHoehe

                ' The frame starts 14.17 points (5 mm at the stated 2.8346 points per millimetre)
                ' from the left and 42.52 points (15 mm) from the top. Its width is the page width
                ' less PDF_CM, and its height is the page height less 56.69 points (20 mm). The
                ' bottom edge therefore lies at 42.52 + height − 56.69, which is 14.17 points (5
                ' mm) above the page edge. The Rectangle only carries these two sizes.
                gfx.DrawRectangle(New Pen(System.Drawing.Color.Black), 14.173228346456694, 42.51968503937008, RechteckZeichnung.Width, RechteckZeichnung.Height)

                'HORIZONTALE LINIE bis zum Bildrand
                'x1, y1, x2, y2 Koordinaten
                gfx.DrawLine(New Pen(System.Drawing.Color.Black), 14.173228346456694, SeitenHoehe - 51.0236220472441, SeitenBreite - 14.173228346456694, SeitenHoehe - 51.0236220472441)

                '
                ' PICTURE
                '

                PictureNew = PrintGetPicture("PictureBox2")

                ' The vehicle drawing comes from the form's PictureBox2. When PrintGetPicture
                ' returns Nothing, the page gets no drawing, but the axis and dimension labels
                ' further down are still printed at their fixed points.
                If PictureNew Is Nothing = False Then

                    Dim BildX As Integer
                    Dim BildY As Integer
                    Dim BildBreite As Integer
                    Dim BildHoehe As Integer

                    ' Top-left corner of the drawing in points. The axis and dimension texts near
                    ' the end are placed by fixed coordinates over this area and do not follow the
                    ' image if it is moved or resized.
                    BildX = 298
                    BildY = 142

                    'zugewiesene Maße in mm
                    BildBreite = 146
                    BildHoehe = 77

                    'Konvertierung der Bildgrösse von mm in Points
                    BildBreite = BildBreite * mmInPoint
                    ' Multiplying by mmInPoint turns the millimetre sizes into points, and the
                    ' Integer targets round each product to a whole point.
                    BildHoehe = BildHoehe * mmInPoint

                    ' The image is stretched to exactly this box, so its own aspect ratio is not
                    ' preserved.
                    gfx.DrawImage(PictureNew, BildX, BildY, BildBreite, BildHoehe)

                End If

                'Namen ueber Parameter
                TextAktuell = cls.GetValue("Text", "FirmenName")

                ' Drawn PDF_CM in from the left edge and PDF_CM up from the page bottom, using the
                ' settings value read again here.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, SeitenHoehe - PDF_CM)

                TextAktuell = ""

                'LOGO
                TextAktuell = cls.GetValue("Text", "FirmenLogo")

                ' FirmenLogo holds a file path. An empty value, or a path with no file behind it,
                ' leaves the logo area blank without raising an error.
                If TextAktuell <> String.Empty Then

                    If System.IO.File.Exists(TextAktuell) = True Then

                        ' A Bitmap loaded from a file keeps that file open until it is disposed,
                        ' which happens after drawing below.
                        PictureNew = New Bitmap(TextAktuell)

                        If PictureNew Is Nothing = False Then

                            ' The limits are 141.73 by 85.04 points (50 by 30 mm). The logo's
                            ' pixel Width and Height are compared against them directly, as if
                            ' they were points.
                            MaxWidth = 141.73228346456693
                            MaxHeight = 85.03937007874016

                            ' Whichever case applies below, the logo is right-aligned: x is the
                            ' page width minus the drawn width minus 19.84 points (7 mm), and y is
                            ' 48.19 points (17 mm). Its right edge thus keeps the same distance
                            ' from the page edge whatever its final size.
                            CurrentWidth = PictureNew.Width
                            CurrentHeight = PictureNew.Height

                            'Neue Grössen zuweisen
                            NewWidth = CurrentWidth
                            NewHeight = CurrentHeight

                            ' There are three cases. A logo within both limits is drawn at its
                            ' pixel size. A logo that is too wide is scaled by width first. A logo
                            ' that fits in width but is too tall is scaled by height. One that is
                            ' both too wide and too tall goes to the width case, which then checks
                            ' height again.
                            If CurrentWidth <= MaxWidth And CurrentHeight <= MaxHeight Then

                                'Zeichnen des Bildes
                                gfx.DrawImage(PictureNew, SeitenBreite - CurrentWidth - 19.84251968503937, 48.18897637795276, CurrentWidth, CurrentHeight)

                            ElseIf CurrentWidth > MaxWidth Then

                                'WIDTH zu groß
                                NewWidth = CurrentWidth / (CurrentWidth / MaxWidth)
                                ' Dividing both sides by the same factor, CurrentWidth / MaxWidth,
                                ' keeps the aspect ratio. Example: 300 × 100 pixels gives a factor
                                ' of about 2.117, so 141.73 rounds to 142 and 47.24 rounds to 47.
                                ' Since 47 is within 85.04, the logo is drawn at 142 × 47.
                                NewHeight = CurrentHeight / (CurrentWidth / MaxWidth)

                                'neue Werte zuweisen für Abprüfung Height
                                CurrentWidth = NewWidth
                                CurrentHeight = NewHeight

                                ' A result that is still taller than 85.04 is scaled a second time
                                ' by NewHeight / MaxHeight. Example: 300 × 400 first becomes 142 ×
                                ' 189. Then 189 / 85.04 ≈ 2.222, which gives a height of 85 and a
                                ' width of 142 / 2.222 ≈ 63.9, rounded to 64, so the logo is drawn
                                ' at 64 × 85.
                                If NewHeight > MaxHeight Then
                                    NewHeight2 = NewHeight / (NewHeight / MaxHeight)
                                    NewWidth2 = NewWidth / (NewHeight / MaxHeight)

                                    CurrentWidth = NewWidth2
                                    CurrentHeight = NewHeight2

                                End If

                                'Zeichnen des Bildes
                                gfx.DrawImage(PictureNew, SeitenBreite - CurrentWidth - 19.84251968503937, 48.18897637795276, CurrentWidth, CurrentHeight)

                            ElseIf CurrentHeight > MaxHeight Then
                                'HEIGHT zu groß
                                NewWidth = CurrentWidth / (CurrentHeight / MaxHeight)
                                ' Reached only when the width fits but the height exceeds 85.04.
                                ' Example: 100 × 200 gives a factor of 200 / 85.04 ≈ 2.352, so the
                                ' width becomes 42.52, rounded to 43, and the height becomes 85.
                                NewHeight = CurrentHeight / (CurrentHeight / MaxHeight)

                                'neue Werte zuweisen für Abprüfung Width
                                CurrentWidth = NewWidth
                                CurrentHeight = NewHeight

                                If NewWidth > MaxWidth Then

                                    NewHeight2 = NewHeight / (NewHeight / MaxWidth)
                                    NewWidth2 = NewWidth / (NewHeight / MaxWidth)

                                    CurrentWidth = NewWidth2
                                    CurrentHeight = NewHeight2
                                End If

                                'Zeichnen des Bildes
                                gfx.DrawImage(PictureNew, SeitenBreite - CurrentWidth - 19.84251968503937, 48.18897637795276, CurrentWidth, CurrentHeight)

                            End If

                        End If
                        ' Releases the logo file after drawing. PictureNew is assigned again from
                        ' PrintGetPicture before each later use.
                        PictureNew.Dispose()

                    End If

                End If

                ' The footer text is the current date and time in the local format, three spaces,
                ' and whatever GetFileNameWithoutPath returns for the chosen name. It is built
                ' before the .pdf check near the end, so a name that only gets the extension
                ' appended there is printed without it.
                TextAktuell = Date.Now & "   " & GetFileNameWithoutPath(.FileName)

                ' The footer sits 5.67 points (2 mm) above the page bottom, below the frame, which
                ' ends 5 mm above that edge.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 7), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 14.173228346456694, SeitenHoehe - 5.669291338582678)

                TextAktuell = "AXLE-LOAD 2.0"
                Dim size As PdfSharp.Drawing.XSize = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 7))
                TextBreite = CSng(size.Width)

                ' The program name is right-aligned by subtracting its measured width from the
                ' page width minus 5 mm. Measuring and drawing both use the 7-point font, so any
                ' font change must be made in both calls or the alignment shifts.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 7), New System.Drawing.SolidBrush(System.Drawing.Color.Black), SeitenBreite - TextBreite - 14.173228346456694, SeitenHoehe - 5.669291338582678)

                ' The title line is a fixed word followed by the texts of Label43 and Label1,
                ' separated by a space.
                TextAktuell = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 62.36220472440945)

                'Textfeld Kunde
                TextAktuell = PrintGetTextBox("TextKunde")
                ' Header lines from here down step by 14.17 points (5 mm), from 76.54 to 147.40:
                ' customer, vehicle, permissible loads, body, tail lift and refrigeration unit.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 76.53543307086615)

                'Textfeld Fahrzeug
                TextAktuell = PrintGetTextBox("TextFzg")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 90.70866141732284)

                'TextFeld Kurzinfo der einzelnen zul. Achslasten
                VAText = PrintGetTextBox("TextZulVA")
                HAText = PrintGetTextBox("TextZulHA")
                HAText2 = PrintGetTextBox("TextZulHA2")
                GGText = PrintGetTextBox("TextZulGG")

                ' Empty permissible values become ____ so the summary sentence keeps its shape.
                ' For example, an empty TextZulHA2 prints "Zul. Achslast 2. HA: ____ kg".
                ' Non-empty text is used as typed, with no number check.
                If VAText = String.Empty Then
                    VAText = "____"
                End If

                If HAText = String.Empty Then
                    HAText = "____"
                End If

                If HAText2 = String.Empty Then
                    HAText2 = "____"
                End If

                If GGText = String.Empty Then
                    GGText = "____"
                End If

                TextAktuell = "Zul. Achslast VA: " & VAText & " kg | Zul. Achslast 1. HA: " & HAText & " kg | Zul. Achslast 2. HA: " & HAText2 & " kg | Zul. GG: " & GGText & " kg"
                ' The summary uses 8-point type instead of 10 because it holds all four limits in
                ' one line at y 104.88.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 104.88188976377954)

                'Textfeld Aufbau
                TextAktuell = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 119.05511811023624)

                'Textfeld Ladebordwand
                TextAktuell = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 133.22834645669292)

                'Textfeld Kühlgerät
                TextAktuell = "Kühlgerät: " & PrintGetTextBox("TextKuehlGeraet")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 10), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 147.40157480314963)

                'Legende
                TextAktuell = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
                ' Legend entries run downward from 272.13, 8.5 points (3 mm) apart. A tab
                ' separates each abbreviation from its meaning.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 272.12598425196853)
                TextAktuell = "AL =" & vbTab & "Aufbaulänge außen"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 280.62992125984255)
                TextAktuell = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 289.13385826771656)
                TextAktuell = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 297.6377952755906)
                TextAktuell = "WBT =" & vbTab & "Theoretischer Radstand"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 306.1417322834646)
                TextAktuell = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 314.6456692913386)
                TextAktuell = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 323.1496062992126)
                TextAktuell = "A1 =" & vbTab & "Schwerpunkt des Kühlgerätes"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 331.65354330708664)
                TextAktuell = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 340.15748031496065)

                'Tabelle I
                TextAktuell = "Gewichte"
                ' The header row sits at y 377.01. The VA title at 362.83 lies just left of that
                ' column's right edge at 391.18, so the VA values line up beneath it.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 377.0078740157481)

                'Tabelle GESAMT
                TextAktuell = "Gesamt"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 130.3937007874016, 377.0078740157481)

                'Tabelle VA
                TextAktuell = "VA"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 362.8346456692914, 377.0078740157481)

                'Tabelle HA
                TextAktuell = "Hinterachsen gesamt"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 566.9291338582677, 377.0078740157481)

                'HORIZONTALE LINIE unter dem Tabellenkopf
                'x1, y1, x2, y2 Koordinaten
                gfx.DrawLine(New Pen(System.Drawing.Color.Black, 0.2), PDF_CM, 379.8425196850394, SeitenBreite - 70.86614173228347, 379.8425196850394)

                'TABELLENINHALT BEZEICHNUNGEN
                TextAktuell = PrintGetLabel("Label80")
                ' The six row captions come from labels 80, 85, 90, 95, 100 and 105, at rows
                ' 388.35 to 445.04 and 11.34 points (4 mm) apart. Every value column below reuses
                ' exactly these y values, so adding a row means adding one entry per column at the
                ' next y. Thin rules at 379.84 and 447.87 frame these rows.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 388.3464566929134)

                TextAktuell = PrintGetLabel("Label85")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 399.68503937007875)

                TextAktuell = PrintGetLabel("Label90")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 411.02362204724415)

                TextAktuell = PrintGetLabel("Label95")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 422.3622047244095)

                TextAktuell = PrintGetLabel("Label100")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 433.70078740157487)

                TextAktuell = PrintGetLabel("Label105")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 445.0393700787402)

                'HORIZONTALE LINIE WO TABELLE ENDET
                'x1, y1, x2, y2 Koordinaten
                gfx.DrawLine(New Pen(System.Drawing.Color.Black, 0.2), PDF_CM, 447.8740157480315, SeitenBreite - 70.86614173228347, 447.8740157480315)

                'TABELLENINHALT GESAMT
                TextAktuell = PrintGetLabel("Label115") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                ' Every kg value is right-aligned: the text is measured, then drawn at the column
                ' edge minus its width. Example: if "1200 kg" measures 30 points, it starts at
                ' 170.08 − 30 = 140.08 and ends on the Gesamt edge at 170.08. VA uses 391.18 and
                ' HA uses 626.46 in the same way.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 170.07874015748033 - TextBreite, 388.3464566929134)

                TextAktuell = PrintGetLabel("Label113") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 170.07874015748033 - TextBreite, 399.68503937007875)

                TextAktuell = PrintGetLabel("Label111") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 170.07874015748033 - TextBreite, 411.02362204724415)

                TextAktuell = PrintGetLabel("Label109") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 170.07874015748033 - TextBreite, 422.3622047244095)

                TextAktuell = PrintGetLabel("Label77") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 170.07874015748033 - TextBreite, 433.70078740157487)

                TextAktuell = PrintGetLabel("Label73") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 170.07874015748033 - TextBreite, 445.0393700787402)

                Dim LabelAufAchsGG As Windows.Forms.Label
                ' PrintGetLabelSelf returns the Label control itself, so both its Text and its
                ' ForeColor can be used. A red ForeColor on the form selects the red branch below.
                LabelAufAchsGG = PrintGetLabelSelf("LabelGG")

                ' In the normal case, the bold total is right-aligned at 170.08 in the total row
                ' (459.21). One row lower (470.55), Label64 is right-aligned at 155.91 and Label65
                ' starts 2.83 points (1 mm) to its right.
                If LabelAufAchsGG.ForeColor <> Color.Red Then
                    'TABELLENINHALT GESAMT
                    size = gfx.MeasureString(LabelAufAchsGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(LabelAufAchsGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 170.07874015748033 - TextBreite, 459.2125984251969)

                    TextAktuell = PrintGetLabel("Label64") '"%"
                    size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 155.90551181102364 - TextBreite, 470.55118110236225)

                    TextAktuell = PrintGetLabel("Label65") '"zulässig"
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 158.74015748031496, 470.55118110236225)
                Else
                    'TABELLENINHALT GESAMT
                    size = gfx.MeasureString(LabelAufAchsGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(size.Width)
                    ' Same layout as the normal branch, except that the value and both texts below
                    ' it are red and the PictureBox3 image is added to the left of the value.
                    gfx.DrawString(LabelAufAchsGG.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 170.07874015748033 - TextBreite, 459.2125984251969)

                    'Bild als Kreuzerl zeichnen!
                    PictureNew = PrintGetPicture("PictureBox3")

                    If PictureNew Is Nothing = False Then

                        Dim NewDrawX As Integer

                        'gegen den Text ausrichten
                        NewDrawX = 153.0708661417323 - TextBreite
                        ' TextBreite still holds the width of the bold total just drawn. The
                        ' image's x, 153.07 − TextBreite, therefore lies 17.01 points (6 mm) left
                        ' of where that value starts (170.08 − TextBreite), rounded to a whole
                        ' point by the Integer. Its y of 450.71 is 8.5 points above the total
                        ' row's y.
                        gfx.DrawImage(PictureNew, NewDrawX, 450.7086614173229)

                    End If

                    TextAktuell = PrintGetLabel("Label64") '"%"
                    size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 155.90551181102364 - TextBreite, 470.55118110236225)

                    TextAktuell = PrintGetLabel("Label65") '"zulässig"
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 158.74015748031496, 470.55118110236225)
                End If

                ' The percentage text is left-aligned at 175.75 in the total row and stays black
                ' in both branches.
                TextAktuell = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117") '"zulässig"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 175.74803149606302, 459.2125984251969)

                'TABELLENINHALT TMZ
                TextAktuell = PrintGetLabel("Label127")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                ' Rows two to six carry two more left-aligned text columns, at 175.75 (labels 127
                ' down to 118) and at 255.12 (labels 132 down to 128), on the same row heights as
                ' the captions.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 175.74803149606302, 399.68503937007875)

                'TABELLENINHALT TMZ
                TextAktuell = PrintGetLabel("Label132")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 255.1181102362205, 399.68503937007875)

                'TABELLENINHALT TMU
                TextAktuell = PrintGetLabel("Label126")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 175.74803149606302, 411.02362204724415)

                'TABELLENINHALT TMU
                TextAktuell = PrintGetLabel("Label131")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 255.1181102362205, 411.02362204724415)

                'TABELLENINHALT TMN
                TextAktuell = PrintGetLabel("Label125")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 175.74803149606302, 422.3622047244095)

                'TABELLENINHALT TMN
                TextAktuell = PrintGetLabel("Label130")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 255.1181102362205, 422.3622047244095)

                'TABELLENINHALT SBO
                TextAktuell = PrintGetLabel("Label124")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 175.74803149606302, 433.70078740157487)

                'TABELLENINHALT SBO
                TextAktuell = PrintGetLabel("Label129")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 255.1181102362205, 433.70078740157487)

                'TABELLENINHALT SGO
                TextAktuell = PrintGetLabel("Label118")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 175.74803149606302, 445.0393700787402)

                'TABELLENINHALT SGO
                TextAktuell = PrintGetLabel("Label128")
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 255.1181102362205, 445.0393700787402)

                'TABELLENINHALT VA
                TextAktuell = PrintGetLabel("Label78") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                ' The VA column repeats the right-alignment pattern against the edge at 391.18 for
                ' the six data rows.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 391.18110236220474 - TextBreite, 388.3464566929134)

                TextAktuell = PrintGetLabel("Label83") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 391.18110236220474 - TextBreite, 399.68503937007875)

                TextAktuell = PrintGetLabel("Label88") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 391.18110236220474 - TextBreite, 411.02362204724415)

                TextAktuell = PrintGetLabel("Label93") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 391.18110236220474 - TextBreite, 422.3622047244095)

                TextAktuell = PrintGetLabel("Label98") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 391.18110236220474 - TextBreite, 433.70078740157487)

                TextAktuell = PrintGetLabel("Label103") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 391.18110236220474 - TextBreite, 445.0393700787402)

                'GESAMT TEXT IN DER TABELLE
                TextAktuell = "Total:"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), PDF_CM, 459.2125984251969)

                'TABELLENINHALT VA GESAMT
                Dim LabelAufAchsVA As Windows.Forms.Label
                Dim VorderAchse() As String
                LabelAufAchsVA = PrintGetLabelSelf("LabelVA")

                ' The VA total follows the same scheme as the overall total. The value is
                ' right-aligned at 391.18, Label57 at 377.01, and Label35 starts at 379.84.
                If LabelAufAchsVA.ForeColor <> Color.Red Then
                    'TABELLENINHALT VA GESAMT
                    size = gfx.MeasureString(LabelAufAchsVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(LabelAufAchsVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 391.18110236220474 - TextBreite, 459.2125984251969)

                    TextAktuell = PrintGetLabel("Label57") '"%"
                    size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 377.0078740157481 - TextBreite, 470.55118110236225)

                    TextAktuell = PrintGetLabel("Label35") '"zulässig"
                    ' Label35 texts shorter than 20 characters are drawn as one line. Longer ones
                    ' are split at commas. The part before the first comma stays on the row in
                    ' black, the part after it goes in red on an extra row at 481.89, and the
                    ' PictureBox3 image is drawn at 340.16, 470.55. Anything after a second comma
                    ' is not drawn.
                    If TextAktuell.Length < 20 Then
                        gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 379.8425196850394, 470.55118110236225)
                    Else
                        VorderAchse = TextAktuell.Split(",")
                        gfx.DrawString(VorderAchse(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 379.8425196850394, 470.55118110236225)
                        gfx.DrawString(VorderAchse(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 354.33070866141736, 481.8897637795276)

                        PictureNew = PrintGetPicture("PictureBox3")

                        If PictureNew Is Nothing = False Then
                            gfx.DrawImage(PictureNew, 340.15748031496065, 470.55118110236225)
                        End If
                    End If
                Else
                    'TABELLENINHALT VA GESAMT
                    size = gfx.MeasureString(LabelAufAchsVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(size.Width)
                    ' In the red case, the image x is 374.17 − TextBreite, which again places it
                    ' 17.01 points left of where the bold VA value starts.
                    gfx.DrawString(LabelAufAchsVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 391.18110236220474 - TextBreite, 459.2125984251969)

                    'Bild als Kreuzerl zeichnen!
                    PictureNew = PrintGetPicture("PictureBox3")

                    If PictureNew Is Nothing = False Then

                        Dim NewDrawX As Integer

                        'gegen den Text ausrichten
                        NewDrawX = 374.1732283464567 - TextBreite
                        gfx.DrawImage(PictureNew, NewDrawX, 450.7086614173229)

                    End If

                    TextAktuell = PrintGetLabel("Label57") '"%"
                    size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 377.0078740157481 - TextBreite, 470.55118110236225)

                    TextAktuell = PrintGetLabel("Label35") '"zulässig"
                    ' In this branch, short Label35 text is red. A long text still prints its
                    ' first part in black, and the second part in red on the extra row.
                    If TextAktuell.Length < 20 Then
                        gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 379.8425196850394, 470.55118110236225)
                    Else
                        VorderAchse = TextAktuell.Split(",")
                        gfx.DrawString(VorderAchse(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 379.8425196850394, 470.55118110236225)
                        gfx.DrawString(VorderAchse(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 379.8425196850394, 481.8897637795276)

                        PictureNew = PrintGetPicture("PictureBox3")

                        If PictureNew Is Nothing = False Then
                            gfx.DrawImage(PictureNew, 340.15748031496065, 470.55118110236225)
                        End If
                    End If
                End If

                'VA PROZENT TEXT IN DER TABELLE
                TextAktuell = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                ' The VA percentage line at 396.85 is drawn in black whatever state the VA total
                ' is in.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 396.85039370078744, 459.2125984251969)

                'HA TEXT IN DER TABELLE
                TextAktuell = PrintGetLabel("Label74") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                ' The HA column uses the same six rows, right-aligned against 626.46.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 626.4566929133858 - TextBreite, 388.3464566929134)

                TextAktuell = PrintGetLabel("Label81") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 626.4566929133858 - TextBreite, 399.68503937007875)

                TextAktuell = PrintGetLabel("Label86") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 626.4566929133858 - TextBreite, 411.02362204724415)

                TextAktuell = PrintGetLabel("Label91") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 626.4566929133858 - TextBreite, 422.3622047244095)

                TextAktuell = PrintGetLabel("Label96") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 626.4566929133858 - TextBreite, 433.70078740157487)

                TextAktuell = PrintGetLabel("Label101") & " kg"
                size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(size.Width)
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 626.4566929133858 - TextBreite, 445.0393700787402)

                'TABELLENINHALT HA GESAMT
                Dim LabelAufAchsHA As Windows.Forms.Label
                LabelAufAchsHA = PrintGetLabelSelf("LabelHA")

                ' For the HA total, the value is right-aligned at 626.46, Label58 at 612.28, and
                ' Label53 starts at 615.12. The red case puts the image at 609.45 − TextBreite,
                ' 17.01 points left of the value.
                If LabelAufAchsHA.ForeColor <> Color.Red Then
                    'TABELLENINHALT HA GESAMT
                    size = gfx.MeasureString(LabelAufAchsHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(LabelAufAchsHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 626.4566929133858 - TextBreite, 459.2125984251969)

                    TextAktuell = PrintGetLabel("Label58") '"%"
                    size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 612.2834645669292 - TextBreite, 470.55118110236225)

                    TextAktuell = PrintGetLabel("Label53") '"zulässig"
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 615.1181102362206, 470.55118110236225)
                Else
                    'TABELLENINHALT HA GESAMT
                    size = gfx.MeasureString(LabelAufAchsHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(LabelAufAchsHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 626.4566929133858 - TextBreite, 459.2125984251969)

                    'Bild als Kreuzerl zeichnen!
                    PictureNew = PrintGetPicture("PictureBox3")

                    If PictureNew Is Nothing = False Then

                        Dim NewDrawX As Integer

                        'gegen den Text ausrichten
                        NewDrawX = 609.4488188976378 - TextBreite
                        gfx.DrawImage(PictureNew, NewDrawX, 450.7086614173229)

                    End If

                    TextAktuell = PrintGetLabel("Label58") '"%"
                    size = gfx.MeasureString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(size.Width)
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 612.2834645669292 - TextBreite, 470.55118110236225)

                    TextAktuell = PrintGetLabel("Label53") '"zulässig"
                    gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 615.1181102362206, 470.55118110236225)

                End If

                'HA PROZENT TEXT IN DER TABELLE
                TextAktuell = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                ' The HA percentage at 632.13 stays black in both branches.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 9), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 632.1259842519686, 459.2125984251969)

                '
                'ZEICHNUNG
                '

                'zentrierte Ausrichtung der Beschriftungen
                format = New PdfSharp.Drawing.XStringFormat
                ' With Center alignment, the x passed to DrawString is the middle of the text, so
                ' centred labels stay over their point whatever the length of the value. The A1,
                ' A2, Label61 and X2 texts are drawn without this format and start at their x.
                format.Alignment = XStringAlignment.Center

                'ACHSBEZEICHNUNGEN
                TextAktuell = "VA"
                ' The axis names sit at y 324.28, at x 362.83, 532.91 and 592.44. The VA x matches
                ' the VA column title of the table.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 362.8346456692914, 324.2834645669292, format)

                TextAktuell = "HA1"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 532.9133858267717, 324.2834645669292, format)

                TextAktuell = "HA2"
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 592.4409448818898, 324.2834645669292, format)

                'ZEICHNUNGZ
                TextAktuell = PrintGetLabel("LabelZeichnungZ")
                ' The Z and length values are centred on the top line at y 141.73, just above the
                ' drawing's top edge at 142.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 375.5905511811024, 141.73228346456693, format)

                'ZEICHNUNGLAENGE
                TextAktuell = PrintGetLabel("LabelZeichnungLaenge")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 535.748031496063, 141.73228346456693, format)

                'ZEICHNUNGA1
                TextAktuell = PrintGetLabel("LabelZeichnungA1")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 394.0157480314961, 191.33858267716536)

                'ZEICHNUNGA2
                TextAktuell = PrintGetLabel("LabelZeichnungA2")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 650.5511811023623, 247.18110236220477)

                TextAktuell = PrintGetLabel("Label33")
                ' Label33 is centred at 538.58 in 8-point regular type, and Label61 below uses 7
                ' points. These are the only drawing texts here that are not bold.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 538.5826771653544, 218.2677165354331, format)

                TextAktuell = PrintGetLabel("Label61")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 7), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 392.5984251968504, 276.0944881889764)

                'ZEICHNUNGX1
                TextAktuell = PrintGetLabel("LabelZeichnungX1")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 453.5433070866142, 248.03149606299215, format)

                'ZEICHNUNGX2
                TextAktuell = PrintGetLabel("LabelZeichnungX2")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 544.2519685039371, 255.1181102362205)

                'R 1.RADSTAND
                TextAktuell = PrintGetLabel("LabelZeichnungWB")
                ' The wheelbase values are centred at y 335.62, just below the axis names. The
                ' theoretical wheelbase sits one line lower at 346.96.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 456.37795275590554, 335.6220472440945, format)

                'R 2.RADSTAND
                TextAktuell = PrintGetLabel("LabelZeichnungWB2")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 562.9606299212599, 335.6220472440945, format)

                'Theoretischer Radstand
                TextAktuell = PrintGetLabel("LabelZeichnungWBT")
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 467.71653543307093, 346.9606299212599, format)

                'UEBERHANG
                Dim LabelUeberhang As Windows.Forms.Label
                ' Overhang follows the same red rule as the totals. In the red case, the image
                ' goes at the text's centre x and 17.01 points above it, with no shift for the
                ' text width.
                LabelUeberhang = PrintGetLabelSelf("LabelZeichnungUeberhang")
                If LabelUeberhang.ForeColor <> Color.Red Then
                    gfx.DrawString(LabelUeberhang.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 637.7952755905512, 337.32283464566933, format)
                Else
                    gfx.DrawString(LabelUeberhang.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New System.Drawing.SolidBrush(System.Drawing.Color.Red), 637.7952755905512, 337.32283464566933, format)
                    PictureNew = PrintGetPicture("PictureBox3")

                    If PictureNew Is Nothing = False Then
                        gfx.DrawImage(PictureNew, 637.7952755905512, 320.3149606299213)
                    End If
                End If

                'PROZENT VOM UEBERHANG
                TextAktuell = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                ' The overhang percentage and Label63 are centred under the overhang value, on the
                ' same y as the theoretical wheelbase.
                gfx.DrawString(TextAktuell, New System.Drawing.Font("Microsoft Sans Serif", 8), New System.Drawing.SolidBrush(System.Drawing.Color.Black), 637.7952755905512, 346.9606299212599, format)

                '
                'BITTE FILENAME PRÜFEN OB ".pdf" angehängt ist, wenn nicht hinzufügen
                '
                If .FileName.EndsWith(".pdf", System.StringComparison.OrdinalIgnoreCase) = False Then
                    ' EndsWith ignores case here, so a name ending in ".PDF" is kept as it
                    ' is.
                    .FileName = .FileName + ".pdf"
                End If

                '
                ' Abprüfung ob Datei schon offen
                '
                If System.IO.File.Exists(.FileName) Then
                    ' Retry checks the lock again. Cancel ends the export without saving. When the
                    ' file does not exist yet, no check is made.
                    Do While FileInUse(.FileName)
                        'Wenn Dialog abgebrochen wird, dann Export beenden
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & Chr(13) & .FileName & Chr(13) & Chr(13) & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = System.Windows.Forms.DialogResult.Cancel Then
                            ' Leaving here skips the save and the viewer prompt, and the drawn
                            ' document is dropped. No error box is shown.
                            Exit Sub
                        End If
                    Loop
                End If

                'ABSPEICHERN PDF
                PdfDoc.Save(.FileName)

                'Datei anzeigen
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                    ' The saved file is started by its path, so the system's handler for that file
                    ' type opens it.
                    System.Diagnostics.Process.Start(.FileName)
                End If

            End If 'Speichern OK Dialog

        End With

        ' Ends the normal path so execution does not fall through into FEHLERBEARBEITUNG below.
        Exit Sub

        '###############################
FEHLERBEARBEITUNG:
        '###############################
        MessageBox.Show("Create PDF operation failed..." & Chr(13) & Chr(13) & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
#End Region

End Class
