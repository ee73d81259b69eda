' Exports the form's current axle-load calculation as a one-page A4 landscape PDF drawn with
' PdfSharp. After the user confirms a target in a save dialog, the code reads settings.dat from
' the application folder, creating it with defaults first if it is missing. It then draws a frame,
' logos, footer, customer and vehicle data, a symbol legend, a weight table and dimension values
' onto the page. Every figure comes from form controls fetched by name through PrintGetLabel,
' PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture, so those controls must already hold the
' computed values. A red foreground on a total or overhang label is carried into the PDF as red
' text plus a warning image, and the file is written only at the end, once it is no longer locked.
Imports System.IO
Imports System.IO.File
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.OleDb
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Math

Partial Public Class Achslast
    Inherits Form

#Region "Drucken Zeichnung V3a.Front"

    ''' <summary>
    ''' Builds the page in one pass: dialog, settings, drawing, save and optional viewing. Positions
    ''' are point values measured from the top-left page corner. The weight table uses fixed right
    ''' edges (170.08, 391.18 and 626.46). Figures drawn at x = edge minus their measured width
    ''' therefore line up on their last character.
    ''' </summary>
    Private Sub PDF3AFrontUnterfalt()

        ' Any runtime error below jumps to ERR_Handler, which shows the error description.
        ' document.Save is the last drawing-related step, so an error while drawing leaves no file
        ' written. Errors in Save or Process.Start land in the handler as well.
        On Error GoTo ERR_Handler

        ' The dialog's FileName is the one source for the target path. It is printed in the
        ' footer, extended with .pdf if needed, checked for a lock and passed to Save, so changing
        ' it in one place affects all four uses.
        Dim fileDlg As New SaveFileDialog()
        ' Zeile is a scratch string for the text currently being drawn. It is reassigned before
        ' each DrawString or MeasureString that uses it.
        Dim Zeile As String = ""

        With fileDlg
            ' The selected tab's Name is treated as a file path, so the dialog opens in that
            ' file's folder. An empty tab name starts the dialog at the drive root instead.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If

            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' GetPDFDateiNamen derives the proposed file name from the same tab Name used for the
            ' start folder.
            .FileName = GetPDFDateiNamen(Me.RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Everything below runs only when the user confirms. Cancel ends the method with
            ' nothing drawn or written.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                'Pfad einstellungen lesen
                Dim PropertyBag As New cls_PropertyBag(Of String, String)
                ' The settings file is looked up in the application's base directory, so its
                ' location does not depend on the current working directory.
                Dim SettingsFile As String = AppDomain.CurrentDomain.BaseDirectory
                SettingsFile += "settings.dat"

                'Wenn die File noch nicht existiert neue erzeugen
                If Not File.Exists(SettingsFile) Then
                    ' A missing settings file is first created with standard contents by the
                    ' settings dialog. This gives ReadContentsFromFile a file to parse on the very
                    ' first export.
                    Dim settingsform As New EinstellungenDialog
                    settingsform.ErzeugeStandardEinstellungsFile(SettingsFile)
                End If

                'Lesen
                PropertyBag.ReadContentsFromFile(SettingsFile)

                ' FirmenName aus Settings lesen.
                Zeile = PropertyBag.GetValue("Text", "FirmenName")

                ' The document exists only in memory until document.Save near the end. Leaving
                ' early through Cancel or through an error discards it.
                Dim document As PdfDocument = New PdfDocument

                ' These values go into the PDF's document information. Author repeats the company
                ' name read from the settings.
                document.Info.Title = "AXLE-LOAD 2.0"
                document.Info.Author = PropertyBag.GetValue("Text", "FirmenName")
                document.Info.Subject = "Achslastberechnung"
                document.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"

                ' Add pages to this document.
                Dim page As PdfPage = document.AddPage()
                ' Size is set before Orientation. With landscape set, Width is the long A4 side of
                ' about 841.89 points, and the Integer variables below round it to 842 and Height
                ' to 595.
                page.Size = PageSize.A4
                page.Orientation = PageOrientation.Landscape

                ' Width and Height are the full page size and anchor right- and bottom-relative
                ' positions. For example, the footer rule at Height - 51.02 lands at about y 544
                ' on a 595-point page.
                Dim Width As Integer = page.Width   '297mm
                Dim Height As Integer = page.Height '210mm

                ' uWidth and uHeight are reduced to the inner frame size. Because they are
                ' Integers, 595 - 56.69 = 538.31 is stored as 538.
                Dim uWidth As Integer = page.Width   '297mm
                Dim uHeight As Integer = page.Height '210mm

                ' PDF_CM is the shared margin constant. It also serves as the x of the left text
                ' column and the footer offset further down.
                uWidth -= PDF_CM
                uHeight -= 56.69291338582678

                ' The rectangle carries only the frame size. Its position is passed separately to
                ' DrawRectangle.
                Dim ZeichnungsRechteck As New Rectangle
                ZeichnungsRechteck.Width = uWidth
                ZeichnungsRechteck.Height = uHeight

                ' All shapes, text and images go to this single page through graph, in points,
                ' with y growing downwards.
                Dim graph As XGraphics = XGraphics.FromPdfPage(page)
                Dim redPen As XPen = New XPen(XColor.FromArgb(255, 0, 0))

                ' The frame starts 14.17 points (5 mm) from the left and 42.52 from the top. With
                ' its 538-point height it ends at about y 580.5, leaving the bottom strip for the
                ' date line.
                graph.DrawRectangle(New Pen(Color.Black), 14.173228346456694, 42.51968503937008, ZeichnungsRechteck.Width, ZeichnungsRechteck.Height)
                ' This rule across the page at Height - 51.02 separates the footer strip holding
                ' the company name from the content above it.
                graph.DrawLine(New Pen(Color.Black), 14.173228346456694, Height - 51.0236220472441, Width - 14.173228346456694, Height - 51.0236220472441)  'Unterste Linie

                Dim img As Image = Nothing
                ' The image is taken from the form's PictureBox2 by control name. The check below
                ' expects Nothing when no image is available.
                img = PrintGetPicture("PictureBox2")

                'Firmen Logo rauf bei Nullpunktschild
                If (Not img Is Nothing) Then
                    ' x and y are passed to DrawImage as they are. Only w and h are multiplied by
                    ' mmInPoint, and the products are rounded back to Integer.
                    Dim x As Integer = 298
                    Dim y As Integer = 142
                    Dim w As Integer = 146
                    Dim h As Integer = 77

                    w = w * mmInPoint
                    h = h * mmInPoint

                    graph.DrawImage(img, x, y, w, h)
                End If

                'Firmen Name ganz unten links
                Zeile = PropertyBag.GetValue("Text", "FirmenName")
                ' The company name goes in the footer strip, starting PDF_CM from the left page
                ' edge and PDF_CM above the bottom edge.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, Height - PDF_CM)

                'Firmenlogo oben rechts
                Zeile = ""
                ' FirmenLogo is used as a path to an image file. The logo is drawn only when this
                ' path is non-empty and the file exists.
                Zeile = PropertyBag.GetValue("Text", "FirmenLogo")

                If Zeile <> String.Empty AndAlso File.Exists(Zeile) Then

                    ' A Bitmap loaded from a file keeps that file open until it is disposed. The
                    ' Dispose at the end of this block releases it.
                    img = New Bitmap(Zeile)
                    'Wenn vorhanden
                    If (Not img Is Nothing) Then

                        ' The logo must fit a box of 141.73 x 85.04 points (50 x 30 mm). It is
                        ' placed 19.84 points from the right page edge and 48.19 from the top, and
                        ' its pixel size is used directly as its size in points.
                        Dim iWidth As Integer = img.Width
                        Dim iHeight As Integer = img.Height

                        'Bild Größe anpassen?
                        If iWidth <= 141.73228346456693 And iHeight <= 85.03937007874016 Then

                            ' The logo fits in both directions, so it is drawn at its native size,
                            ' right-aligned to end 19.84 points inside the page edge.
                            graph.DrawImage(img, Width - iWidth - 19.84251968503937, 48.18897637795276, iWidth, iHeight)
                        ElseIf iWidth > 141.73228346456693 Then
                            ' A logo that is too wide is divided by iWidth/141.73, which brings
                            ' the width to 142 after rounding and scales the height in proportion.
                            ' Example 300 x 100: the factor is 2.117, giving width 142 and height
                            ' 47. Since 47 is within 85, the logo is drawn at x = 842 - 142 -
                            ' 19.84 = 680.16.
                            Dim i1 As Integer = iWidth / (iWidth / 141.73228346456693)
                            Dim i2 As Integer = iHeight / (iWidth / 141.73228346456693)

                            iWidth = i1
                            iHeight = i2

                            ' A logo that is still taller than 85.04 after the width fit is scaled
                            ' a second time by iHeight/85.04. This brings the height to 85 and
                            ' shrinks the width by the same ratio.
                            If iHeight > 85.03937007874016 Then

                                Dim i3 As Integer = iHeight / (iHeight / 85.03937007874016)
                                Dim i4 As Integer = i1 / (iHeight / 85.03937007874016)

                                iWidth = i4
                                iHeight = i3
                            End If

                            graph.DrawImage(img, Width - iWidth - 19.84251968503937, 48.18897637795276, iWidth, iHeight)
                        ElseIf iHeight > 85.03937007874016 Then
                            ' A logo that is only too tall is scaled by iHeight/85.04. Example 100
                            ' x 200: the factor is 2.352, giving width 43 and height 85, and 43
                            ' stays within the width limit, so no second step runs.
                            Dim i1 As Integer = iWidth / (iHeight / 85.03937007874016)
                            Dim i2 As Integer = iHeight / (iHeight / 85.03937007874016)

                            iWidth = i1
                            iHeight = i2

                            ' A width still above 141.73 after the height fit goes through a
                            ' second adjustment before drawing.
                            If iWidth > 141.73228346456693 Then

                                Dim i3 As Integer = iHeight / (iHeight / 141.73228346456693)
                                Dim i4 As Integer = i1 / (iHeight / 141.73228346456693)

                                iWidth = i4
                                iHeight = i3
                            End If

                            graph.DrawImage(img, Width - iWidth - 19.84251968503937, 48.18897637795276, iWidth, iHeight)
                        End If

                    End If 'If (Not img Is Nothing)
                    ' This releases the bitmap loaded from the logo file. By now img no longer
                    ' refers to the PictureBox2 image.
                    img.Dispose()
                End If   'If Zeile <> String.Empty AndAlso File.Exists(Zeile)

                'Datum ganz unten links mit PDF File Name
                Zeile = DateTime.Now & "   " & GetFileNameWithoutPath(fileDlg.FileName)
                ' The current date and time, in the current culture's format, and the chosen file
                ' name without its folder are drawn in 7-point type. The text sits 5.67 points
                ' above the bottom edge, below the frame.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 14.173228346456694, Height - 5.669291338582678)

                '+++++++++++++
                'Achslast 
                '+++++++++++++
                Zeile = "AXLE-LOAD 2.0"
                ' sF is declared as String, so each measured width is stored as text and turned
                ' back into a number where it is subtracted. This requires Option Strict Off and
                ' uses the current culture in both directions.
                Dim sF As String

                ' The text is measured first so that it can be right-aligned. x = Width -
                ' textWidth - 14.17 makes the text end 5 mm from the right edge, mirroring the
                ' date on the left.
                Dim fs As XSize = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 7))
                sF = CSng(fs.Width)

                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), Width - sF - 14.173228346456694, Height - 5.669291338582678)


                '+++++++++++++++++++++++++++++++++++++++++++++	
                '+++++++++++++++
                'Achslastberechnung wer wann
                '+++++++++++++++
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
                ' The heading combines a fixed word with the texts of Label43 and Label1. It is
                ' the first of the header rows, which step down 14.17 points (5 mm) each, from y
                ' 62.36 to 147.40.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, 62.36220472440945)

                '+++++++++++++++++++++
                'Kundenname string und und fahrzeug nehmen
                '+++++++++++++++++++++
                Zeile = PrintGetTextBox("TextKunde")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 76.53543307086615)

                '+++++++++++++++++++++
                'Fahrzeug
                '+++++++++++++++++++++
                Zeile = PrintGetTextBox("TextFzg")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 90.70866141732284)

                ' The permitted axle loads and the gross weight are read as raw text from their
                ' boxes. An empty box is replaced by underscores so the printed line still shows a
                ' blank field, e.g. an empty VA box gives "Zul. Achslast VA: ____ kg".
                Dim vaZul As String = PrintGetTextBox("TextZulVA")
                Dim haZul As String = PrintGetTextBox("TextZulHA")
                Dim ha2Zul As String = PrintGetTextBox("TextZulHA2")
                Dim ggZul As String = PrintGetTextBox("TextZulGG")

                If vaZul = String.Empty Then
                    vaZul = "____"
                End If
                If haZul = String.Empty Then
                    haZul = "____"
                End If
                If ha2Zul = String.Empty Then
                    ha2Zul = "____"
                End If
                If ggZul = String.Empty Then
                    ggZul = "____"
                End If

                Zeile = "Zul. Achslast VA: " & vaZul & " kg | Zul. Achslast 1. HA: " & haZul & " kg | Zul. Achslast 2. HA: " & ha2Zul & " kg | Zul. GG: " & ggZul & " kg"
                ' All four limits go on one 8-point line. DrawString does not wrap, so long
                ' entries extend the line to the right.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 104.88188976377954)

                '+++++++++++++++++++++++++++++++++++++++++++++	
                '+++++++++++++++
                'Aufbauart Kran SELLAVIO
                '+++++++++++++++
                Zeile = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
                ' The body, crane and tail-lift rows continue the 14.17-point spacing at y 119.06,
                ' 133.23 and 147.40. Each row prefixes its text box content with a fixed caption.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 119.05511811023624)

                Zeile = "Kran: " & PrintGetTextBox("TextKran")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 133.22834645669292)

                Zeile = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM, 147.40157480314963)

                '++++++++++++++++++++++++++++++++++++++++++++++++++++++
                'Beschriftung der Zeichnung
                '++++++++++++++++++++++++++++++++++++++++++++++++++++++
                'Z = Mitte VA bis krankbeginn
                Zeile = "Z =" & vbTab & "Mitte VA bis Kranbeginn"
                ' The legend explains the symbols used on the drawing. It is printed in 8-point
                ' rows 8.50 points (3 mm) apart, from y 255.12 to 331.65, with a tab between
                ' symbol and description.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 255.1181102362205)

                'Y = Breite des Krans
                Zeile = "Y =" & vbTab & "Breite des Krans"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 263.6220472440945)

                'Aufbaulänge
                Zeile = "AL =" & vbTab & "Aufbaulänge außen"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 272.12598425196853)

                'Radstand VA erste Achse
                Zeile = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 280.62992125984255)

                'Radstand HA erste Achse
                Zeile = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 289.13385826771656)

                'Radstand Theoretisch
                Zeile = "WBT =" & vbTab & "Theoretischer Radstand"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 297.6377952755906)

                'X1
                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 306.1417322834646)

                'X2
                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 314.6456692913386)

                'A1
                Zeile = "A1 =" & vbTab & "Schwerpunkt des Krans"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 323.1496062992126)

                'A2
                Zeile = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM, 331.65354330708664)

                ''+++++++++++++++++++++
                ''Spaltentitel für die LKW Daten
                ''+++++++++++++++++++++
                Zeile = "Gewichte"
                ' These are the column headings of the weight table at y 377.01. A 0.2-point rule
                ' below them runs from the left margin to 70.87 points short of the right page
                ' edge.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM, 377.0078740157481)

                'Gesamt spalte erste Spalte
                Zeile = "Gesamt"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 130.3937007874016, 377.0078740157481)

                'VA spalte
                Zeile = "VA"
                ' The VA heading starts at x 362.83, the same x used later for the centred VA axle
                ' label.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 362.8346456692914, 377.0078740157481)

                'HA gesamt
                Zeile = "Hinterachsen gesamt"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 566.9291338582677, 377.0078740157481)

                '++++++++++++++++++++++++++++++
                'Linie drunter!
                '++++++++++++++++++++++++++++++
                graph.DrawLine(New Pen(Color.Black, 0.2F), PDF_CM, 379.8425196850394, Width - 70.86614173228347, 379.8425196850394)

                '+++++++++++++++++++++++++++++++++++++++++++++	
                '+++++++++++++++
                'Zugfahrzeug
                '++++++++++++++++++++++++++++++	
                Zeile = PrintGetLabel("Label80")
                ' The row captions come from labels, in six rows 11.34 points (4 mm) apart from y
                ' 388.35 to 445.04. Every value drawn later reuses these y values to stay on its
                ' row.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 388.3464566929134)

                '++++++++++++
                'Kran
                '+++++++++++
                Zeile = PrintGetLabel("Label85")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 399.68503937007875)

                '++++++++++++
                'SELLAVIO
                '+++++++++++
                Zeile = PrintGetLabel("Label90")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 411.02362204724415)

                '++++++++++++
                'Aufbau
                '+++++++++++
                Zeile = PrintGetLabel("Label95")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 422.3622047244095)

                '++++++++++++++++++++++++++++++++++++
                'Container oder sonstiges Fahrzeug
                '++++++++++++++++++++++++++++++++++++
                'Container
                Zeile = PrintGetLabel("Label100")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 433.70078740157487)

                ' Container Typ
                Zeile = PrintGetLabel("Label105")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 445.0393700787402)

                '++++++++++++++++++++++++++++++
                'Linie drunter!
                '++++++++++++++++++++++++++++++
                graph.DrawLine(New Pen(Color.Black, 0.2F), PDF_CM, 447.8740157480315, Width - 70.86614173228347, 447.8740157480315)

                '^++++++++++++++++++++++++++++++++++++
                ' Gewids.angaben GG * Z
                '^++++++++++++++++++++++++++++++++++++
                Zeile = PrintGetLabel("Label115") & " kg"
                ' A second rule at y 447.87 closes the six rows. The Gesamt values follow, each
                ' with " kg" appended and right-aligned at x 170.08 (60 mm). Example: a string
                ' measuring 40 points starts at 130.08.
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - sF, 388.3464566929134)

                '^++++++++++++++++++++++++++++++++++++
                ' Gewids.angaben GG *Y
                '^++++++++++++++++++++++++++++++++++++
                Zeile = PrintGetLabel("Label113") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - sF, 399.68503937007875)

                '^++++++++++++++++++++++++++++++++++++
                ' Gewids.angaben GG AL
                '^++++++++++++++++++++++++++++++++++++
                Zeile = PrintGetLabel("Label111") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - sF, 411.02362204724415)

                '^++++++++++++++++++++++++++++++++++++
                ' Gewids.angaben GG WB1
                '^++++++++++++++++++++++++++++++++++++
                Zeile = PrintGetLabel("Label109") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - sF, 422.3622047244095)

                '^++++++++++++++++++++++++++++++++++++
                ' Gewids.angaben GG [VA 1 + VA1]
                '^++++++++++++++++++++++++++++++++++++
                Zeile = PrintGetLabel("Label77") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - sF, 433.70078740157487)

                '^++++++++++++++++++++++++++++++++++++
                ' Gewids.angaben Container GG
                '^++++++++++++++++++++++++++++++++++++
                Zeile = PrintGetLabel("Label73") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 170.07874015748033 - sF, 445.0393700787402)

                'zul GG Text
                Dim myLabelgg As Label
                ' PrintGetLabelSelf returns the Label control itself rather than its text, so its
                ' ForeColor can be read. A red gross-weight total on the form switches this block
                ' to the warning layout.
                myLabelgg = PrintGetLabelSelf("LabelGG")
                Dim farb As Color = myLabelgg.ForeColor

                '++++++++++++++++++++++++++++++
                ' zul GG kg
                '++++++++++++++++++++++++++++++
                If farb <> Color.Red Then
                    ' In the normal case the bold total is drawn in black at the column edge. On
                    ' the row below, Label64 ends at 155.91 and Label65 starts at 158.74, leaving
                    ' a 2.83-point (1 mm) gap between them.
                    fs = graph.MeasureString(myLabelgg.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sF = CSng(fs.Width)

                    graph.DrawString(myLabelgg.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 170.07874015748033 - sF, 459.2125984251969)

                    Zeile = PrintGetLabel("Label64")
                    fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    sF = CSng(fs.Width)
                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 155.90551181102364 - sF, 470.55118110236225)

                    Zeile = PrintGetLabel("Label65")
                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 158.74015748031496, 470.55118110236225)

                Else
                    ' The warning case uses the same positions, but the total and both following
                    ' texts are red. The PictureBox3 image is drawn at y 450.71, starting 17.01
                    ' points left of the total text (153.07 - sF against 170.08 - sF).
                    fs = graph.MeasureString(myLabelgg.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sF = CSng(fs.Width)

                    graph.DrawString(myLabelgg.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 170.07874015748033 - sF, 459.2125984251969)

                    'Bild das Warndreieck
                    Dim pic As Image = PrintGetPicture("PictureBox3")
                    If Not pic Is Nothing Then
                        graph.DrawImage(pic, CInt(153.0708661417323 - sF), 450.7086614173229)
                    End If

                    Zeile = PrintGetLabel("Label64")
                    fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    sF = CSng(fs.Width)
                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 155.90551181102364 - sF, 470.55118110236225)

                    Zeile = PrintGetLabel("Label65")
                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 158.74015748031496, 470.55118110236225)
                End If	'If farb <> Color.Red Then

                ' The gross-weight percentage and its label text are drawn left-aligned at x
                ' 175.75, just right of the Gesamt column edge on the total row.
                Zeile = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 459.2125984251969)

                '++++++++++++++++++++
                ' Gewichtsangaben von der VA
                '++++++++++++++++++++
                Zeile = PrintGetLabel("Label127")
                ' These values fill rows two to six of the table. Texts from Label127 to Label118
                ' start at x 175.75 and those from Label132 to Label128 at x 255.12, both
                ' left-aligned.
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 399.68503937007875)

                Zeile = PrintGetLabel("Label132")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)

                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 399.68503937007875)

                '++++++++++++++++++++
                'Gewichtsangeben von der VA1
                '++++++++++++++++++++
                Zeile = PrintGetLabel("Label126")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)

                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 411.02362204724415)

                Zeile = PrintGetLabel("Label131")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 411.02362204724415)

                '++++++++++++++++++++
                'Gewichtsangeben von der VA2
                '++++++++++++++++++++
                Zeile = PrintGetLabel("Label125")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 422.3622047244095)

                Zeile = PrintGetLabel("Label130")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 422.3622047244095)

                '++++++++++++++++++++
                ' Gewichtsangeben von der VA3
                '++++++++++++++++++++
                Zeile = PrintGetLabel("Label124")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 433.70078740157487)

                Zeile = PrintGetLabel("Label129")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 433.70078740157487)

                Zeile = PrintGetLabel("Label118")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 175.74803149606302, 445.0393700787402)

                Zeile = PrintGetLabel("Label128")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 255.1181102362205, 445.0393700787402)

                'Label78.kg
                Zeile = PrintGetLabel("Label78") & " kg"
                ' The VA column holds six values from Label78 to Label103, each with " kg"
                ' appended and right-aligned at x 391.18 on the caption rows.
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - sF, 388.3464566929134)

                'Label83.kg
                Zeile = PrintGetLabel("Label83") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - sF, 399.68503937007875)

                'Label88.kg
                Zeile = PrintGetLabel("Label88") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - sF, 411.02362204724415)

                'Label93.kg
                Zeile = PrintGetLabel("Label93") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - sF, 422.3622047244095)

                'Label98.kg
                Zeile = PrintGetLabel("Label98") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - sF, 433.70078740157487)

                'Label103.kg
                Zeile = PrintGetLabel("Label103") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 391.18110236220474 - sF, 445.0393700787402)

                '++++++Total text
                Zeile = "Total:"
                ' The total caption sits at y 459.21, the row on which the three column totals are
                ' drawn.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM, 459.2125984251969)

                '++++++++++++++++++++++++++++++
                ' Total VA
                '++++++++++++++++++++++++++++++
                Dim myLabelva As Label
                ' The VA total gets the same colour test as the gross weight. Its right edge is
                ' 391.18, and the Label57 text on the next row ends at 377.01.
                myLabelva = PrintGetLabelSelf("LabelVA")
                Dim farb_va As Color = myLabelva.ForeColor
                If farb_va <> Color.Red Then
                    fs = graph.MeasureString(myLabelva.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sF = CSng(fs.Width)

                    graph.DrawString(myLabelva.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 391.18110236220474 - sF, 459.2125984251969)

                    Zeile = PrintGetLabel("Label57")

                    fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    sF = CSng(fs.Width)

                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 377.0078740157481 - sF, 470.55118110236225)

                    Zeile = PrintGetLabel("Label35")
                    ' Label35 is drawn on one line when it has fewer than 20 characters. A longer
                    ' text is split at commas: the first part stays at y 470.55 and the second
                    ' goes one row lower at 481.89, with the warning image at x 340.16. A long
                    ' text without a comma yields one element, so Strings(1) raises an error,
                    ' ERR_Handler runs and nothing is saved. Parts after the second are not drawn.
                    If Zeile.Length < 20 Then
                        graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                    Else
                        Dim Strings() As String = Zeile.Split(","c)
                        graph.DrawString(Strings(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                        graph.DrawString(Strings(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 354.33070866141736, 481.8897637795276)
                        Dim pic As Image = PrintGetPicture("PictureBox3")
                        If Not pic Is Nothing Then
                            graph.DrawImage(pic, 340.15748031496065, 470.55118110236225)
                        End If
                    End If
                Else
                    ' For the red VA total, the warning image is again placed 17.01 points left of
                    ' the total text, at 374.17 - sF.
                    fs = graph.MeasureString(myLabelva.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sF = CSng(fs.Width)
                    graph.DrawString(myLabelva.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 391.18110236220474 - sF, 459.2125984251969)

                    'Bild das Warndreieck
                    Dim pic As Image = PrintGetPicture("PictureBox3")
                    If Not pic Is Nothing Then
                        graph.DrawImage(pic, CInt(374.1732283464567 - sF), 450.7086614173229)
                    End If

                    Zeile = PrintGetLabel("Label57")

                    fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    sF = CSng(fs.Width)

                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 377.0078740157481 - sF, 470.55118110236225)

                    Zeile = PrintGetLabel("Label35")
                    If Zeile.Length < 20 Then
                        graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 379.8425196850394, 470.55118110236225)
                    Else
                        ' In this red branch the second part is drawn at x 379.84, aligned with
                        ' the first part, whereas the black branch places it at 354.33.
                        Dim Strings() As String = Zeile.Split(","c)
                        graph.DrawString(Strings(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 379.8425196850394, 470.55118110236225)
                        graph.DrawString(Strings(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 379.8425196850394, 481.8897637795276)
                        'Bild das Warndreieck
                        pic = PrintGetPicture("PictureBox3")
                        If Not pic Is Nothing Then
                            graph.DrawImage(pic, 340.15748031496065, 470.55118110236225)
                        End If
                    End If
                End If	'If farb_va <> Color.Red Then

                '++++++++++++++++++++++++++++++
                ' Total VA %
                '++++++++++++++++++++++++++++++
                Zeile = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
                ' The VA percentage starts at x 396.85, 5.67 points right of the VA column edge.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 396.85039370078744, 459.2125984251969)

                '++++++++++++++++++++++++++++++
                ' Total HA gesamt kg
                '++++++++++++++++++++++++++++++
                Zeile = PrintGetLabel("Label74") & " kg"
                ' The rear-axle column holds six values from Label74 to Label101, each with " kg"
                ' appended and right-aligned at x 626.46.
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)

                'Label74.kg
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - sF, 388.3464566929134)

                'Label81.kg
                Zeile = PrintGetLabel("Label81") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - sF, 399.68503937007875)

                'Label86.kg
                Zeile = PrintGetLabel("Label86") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - sF, 411.02362204724415)

                'Label91.kg
                Zeile = PrintGetLabel("Label91") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - sF, 422.3622047244095)

                'Label96.kg
                Zeile = PrintGetLabel("Label96") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - sF, 433.70078740157487)

                'Label101.kg
                Zeile = PrintGetLabel("Label101") & " kg"
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                sF = CSng(fs.Width)
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 626.4566929133858 - sF, 445.0393700787402)

                '++++++++++++++++++++++++++++++
                ' Total HA
                '++++++++++++++++++++++++++++++
                Dim myLabelha As Label
                ' The rear-axle total follows the same scheme. Label58 ends at 612.28, Label53
                ' starts at 615.12, and in the red case the warning image starts at 609.45 - sF.
                myLabelha = PrintGetLabelSelf("LabelHA")
                Dim farb_ha As Color = myLabelha.ForeColor

                If farb_ha <> Color.Red Then
                    fs = graph.MeasureString(myLabelha.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sF = CSng(fs.Width)

                    graph.DrawString(myLabelha.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 626.4566929133858 - sF, 459.2125984251969)

                    Zeile = PrintGetLabel("Label58")
                    fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    sF = CSng(fs.Width)
                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 612.2834645669292 - sF, 470.55118110236225)

                    Zeile = PrintGetLabel("Label53")
                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 615.1181102362206, 470.55118110236225)
                Else
                    fs = graph.MeasureString(myLabelha.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    sF = CSng(fs.Width)
                    graph.DrawString(myLabelha.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 626.4566929133858 - sF, 459.2125984251969)

                    'Bild das Warndreieck
                    Dim pic As Image = PrintGetPicture("PictureBox3")
                    If Not pic Is Nothing Then
                        graph.DrawImage(pic, CInt(609.4488188976378 - sF), 450.7086614173229)
                    End If

                    Zeile = PrintGetLabel("Label58")
                    fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    sF = CSng(fs.Width)
                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 612.2834645669292 - sF, 470.55118110236225)

                    Zeile = PrintGetLabel("Label53")
                    graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 615.1181102362206, 470.55118110236225)
                End If	'If farb_ha <> Color.Red Then

                '++++++++++++++++++++++++++++++
                ' HA %
                '++++++++++++++++++++++++++++++
                Zeile = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
                ' The rear-axle percentage starts at x 632.13, 5.67 points right of that column
                ' edge.
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 632.1259842519686, 459.2125984251969)

                ' With this centred format, the x passed to DrawString is the horizontal middle of
                ' the text. It is used for the axle names and most dimension values below.
                Dim format As New XStringFormat()
                format.Alignment = XStringAlignment.Center

                ' The axle names sit at y 324.28 and are centred at x 362.83 (VA), 532.91 (HA1)
                ' and 592.44 (HA2).
                Zeile = "VA"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 362.8346456692914, 324.2834645669292, format)

                Zeile = "HA1"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 532.9133858267717, 324.2834645669292, format)

                Zeile = "HA2"
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 592.4409448818898, 324.2834645669292, format)

                ' The dimension values are copied from the on-screen drawing labels. Z is
                ' right-aligned to end at 379.84; the others are either centred on their x with
                ' format or start at it.
                Zeile = PrintGetLabel("LabelZeichnungZ")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                sF = CSng(fs.Width)

                'LabelZeichnungZ
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 379.8425196850394 - sF, 148.8188976377953)

                Zeile = PrintGetLabel("LabelZeichnungLaenge")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 544.2519685039371, 141.73228346456693, format)

                Zeile = PrintGetLabel("LabelZeichnungY")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 406.77165354330714, 141.73228346456693, format)

                Zeile = PrintGetLabel("LabelZeichnungA1")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 436.5354330708662, 197.00787401574806)

                Zeile = PrintGetLabel("LabelZeichnungA2")
                fs = graph.MeasureString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                sF = CSng(fs.Width)

                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 683.1496062992127 - sF, 246.6141732283465)

                Zeile = PrintGetLabel("Label33")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 544.2519685039371, 218.2677165354331, format)

                Zeile = PrintGetLabel("Label61")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 432.2834645669292, 270.4251968503937)

                Zeile = PrintGetLabel("LabelZeichnungX1")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 464.88188976377955, 248.03149606299215, format)

                Zeile = PrintGetLabel("LabelZeichnungX2")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 548.5039370078741, 255.1181102362205)

                Zeile = PrintGetLabel("LabelZeichnungWB")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 456.37795275590554, 335.6220472440945, format)

                Zeile = PrintGetLabel("LabelZeichnungWB2")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 562.9606299212599, 335.6220472440945, format)

                Zeile = PrintGetLabel("LabelZeichnungWBT")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 467.71653543307093, 346.9606299212599, format)

                Dim myLabel As Label
                ' The overhang value uses the same red-colour test. In the red case the value
                ' turns red and the warning image is drawn just above it at y 320.31.
                myLabel = PrintGetLabelSelf("LabelZeichnungUeberhang")
                Dim farb_ue As Color = myLabel.ForeColor

                If farb_ue <> Color.Red Then
                    'LabelZeichnungUeberhang 
                    graph.DrawString(myLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 637.7952755905512, 337.32283464566933, format)
                Else
                    'LabelZeichnungUeberhang 
                    graph.DrawString(myLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 637.7952755905512, 337.32283464566933, format)

                    Dim pic As Image = PrintGetPicture("PictureBox3")
                    If Not pic Is Nothing Then
                        graph.DrawImage(pic, 637.7952755905512, 320.3149606299213)
                    End If
                End If

                ' The overhang percentage and its label text are centred under the overhang value
                ' at y 346.96.
                Zeile = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
                graph.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 637.7952755905512, 346.9606299212599, format)

                'Der pdf File endung hinzufügen
                If Not fileDlg.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                    ' The extension is added only when the name does not already end in .pdf in
                    ' any letter case. For example, "report" becomes "report.pdf", "report.PDF" is
                    ' kept, and "report.txt" becomes "report.txt.pdf".
                    fileDlg.FileName += ".pdf"
                End If

                ' Only an existing file is checked for a lock before it is overwritten. A new file
                ' name skips the retry loop.
                If System.IO.File.Exists(fileDlg.FileName) Then
                    ' This repeats until FileInUse reports the file free. Cancel ends the export
                    ' without saving.
                    While FileInUse(fileDlg.FileName)
                        ' Exit Sub here bypasses ERR_Handler and Save, so the drawn page is
                        ' dropped.
                        If System.Windows.Forms.MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & fileDlg.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    End While
                End If
                'muss geschrieben werden, um die Namensänderung zu übernehmen
                document.Save(fileDlg.FileName)

                '-----------------------------------------------------------
                ' PDF-Datei auch ansehen 
                '-----------------------------------------------------------
                If System.Windows.Forms.MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' The saved file is opened with the program associated with .pdf. If this
                    ' fails, ERR_Handler reports the error even though the file has already been
                    ' written.
                    Process.Start(fileDlg.FileName)
                End If
            End If 'If .ShowDialog() = Windows.Forms.DialogResult.OK Then
        End With

        ' Without this exit, the normal path would fall through into ERR_Handler and show a
        ' failure message after a successful export.
        Exit Sub 'Notwendig
ERR_Handler:
        ' Err.Description holds the message of the statement that failed. The method then ends
        ' without a retry.
        System.Windows.Forms.MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub
#End Region

End Class
