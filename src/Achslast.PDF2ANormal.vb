' Builds a one-page landscape A4 PDF of the axle load calculation shown on the form and saves it
' under a path the user picks. The save dialog starts in the folder of the selected tab's
' calculation file. The company name and logo path are read from settings.dat next to the program,
' which is created with defaults when missing. The page then gets a frame and header, the header
' data, an abbreviation legend, a weights table with Gesamt, VA and HA columns, and centred labels
' around the vehicle area, with every text and picture pulled by name from the form's controls. A
' result label shown in red on the form is carried over as red text plus the PictureBox3 picture,
' and before saving the code waits until an existing target file is no longer in use.
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Takes no arguments and returns nothing. All input comes from the selected tab, the settings
    ''' file and form controls looked up by name through the PrintGet helpers, so a control renamed
    ''' on the form must be renamed here too. Every position below is an absolute PDF coordinate in
    ''' points, measured from the top-left corner of the page, with 28.3465 points to the centimetre
    ''' (0.5 cm = 14.17, 1.5 cm = 42.52).
    ''' </summary>
    Private Sub PDF2ANormal()

        ' Any runtime error from here on jumps to fehler, which shows the error description. Nothing
        ' is saved unless the code reaches doc_Export.Save, so a failure in the drawing aborts the
        ' whole export.
        On Error GoTo fehler


        ' The dialog's FileName, once the user confirms, is the single target path used by the
        ' footer text, the extension check, the in-use check, the save and the optional viewer
        ' launch.
        Dim speicherndialog As New System.Windows.Forms.SaveFileDialog

        ' Inside this With block every member written with a leading dot, such as .FileName,
        ' refers to the dialog, even long after it has closed and the PDF is being drawn.
        With speicherndialog


            ' The folder of the selected tab's Name (the calculation's file path) is the starting
            ' folder. An empty Name falls back to the drive root.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = System.IO.Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)

            Else
                .InitialDirectory = "C:\"

            End If


            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' The suggested name comes from GetPDFDateiNamen applied to the same tab Name that
            ' picked the starting folder, so folder and name both follow the calculation's file.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            ' DefaultExt lets the dialog add .pdf to a typed name without an extension; the
            ' explicit EndsWith check before saving still covers any name that reaches it without
            ' one.
            .DefaultExt = "pdf"
            ' Only OK proceeds. Cancelling the dialog skips everything below, including the
            ' settings read, and the method ends at the Exit Sub just before the error handler.
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Holds the settings read from settings.dat; every lookup below calls GetValue
                ' with "Text" as its first argument and a key name as the second.
                Dim custom_bag As cls_PropertyBag(Of String, String)
                custom_bag = New cls_PropertyBag(Of String, String)
                Dim ini_Pfad As String

                ' BaseDirectory ends with a path separator, so appending the bare file name gives
                ' a path inside the application's own folder, independent of the current working
                ' directory.
                ini_Pfad = System.AppDomain.CurrentDomain.BaseDirectory
                ini_Pfad = ini_Pfad + "settings.dat"


                'settings.dat-File suchen und öffnen
                If Not System.IO.File.Exists(ini_Pfad) Then
                    ' When the settings file is missing, a default one is written through this
                    ' dialog object first, so ReadContentsFromFile always finds a file. The dialog
                    ' is only created for that call and is not shown.
                    Dim dlg As New EinstellungenDialog

                    dlg.ErzeugeStandardEinstellungsFile(ini_Pfad)

                End If

                'Werte holen
                custom_bag.ReadContentsFromFile(ini_Pfad)

                ' The company name read here is drawn bottom-left on the page further down; the
                ' same variable is later reused to hold the logo's file path.
                Dim firmenname As String = ""

                firmenname = custom_bag.GetValue("Text", "FirmenName")

                ' The document is built entirely in memory. Nothing is written to disk until
                ' doc_Export.Save near the end, which is why an error anywhere in the drawing
                ' leaves no partial file.
                Dim doc_Export As New PdfSharp.Pdf.PdfDocument

                '###########################################
                'Headerdaten mit Firmendaten und Firmenlogo

                doc_Export.Info.Title = "AXLE-LOAD 2.0"
                ' The author entry of the PDF metadata uses the same settings value as the printed
                ' company name, so changing that setting changes both.
                doc_Export.Info.Author = custom_bag.GetValue("Text", "FirmenName")
                doc_Export.Info.Subject = "Achslastberechnung"
                doc_Export.Info.Keywords = "AXLE-LOAD 2.0, www.axleload-vendor.example , Achslastberechnung, axle load calculation"
                '###########################################
                Dim page_Export As PdfSharp.Pdf.PdfPage = doc_Export.AddPage
                ' Size is set before Orientation, and Width and Height are read only after both,
                ' so they describe the landscape page with the longer A4 side as the width.
                page_Export.Size = PdfSharp.PageSize.A4
                page_Export.Orientation = PdfSharp.PageOrientation.Landscape

                'Orientation Landscape (ganze A4-Seite)
                Dim width_Export As Integer = page_Export.Width
                ' Integer copies of the page size. height_Export anchors everything measured from
                ' the bottom edge (footer rule, company name, footer texts) and width_Export
                ' everything measured from the right edge (company logo, program name, table
                ' rules).
                Dim height_Export As Integer = page_Export.Height

                ' These become the frame's size once the margins are subtracted below; because the
                ' variables are Integer, each result is rounded to a whole point.
                Dim max_width_Export As Integer = page_Export.Width
                Dim max_height_Export As Integer = page_Export.Height

                'Minus links und rechts 1cm=28.34645669291339
                max_width_Export -= PDF_CM
                'Minus oben und unten 2cm=56.69291338582678
                max_height_Export -= 56.69291338582678

                ' Used only to carry the frame's width and height into DrawRectangle; its X and Y
                ' are never set, and the frame's position is passed separately.
                Dim r As Rectangle
                r.Width = max_width_Export
                r.Height = max_height_Export


                ' All drawing goes through this single XGraphics bound to the only page, so
                ' everything drawn becomes part of the document that Save writes.
                Dim gfx_Export = PdfSharp.Drawing.XGraphics.FromPdfPage(page_Export)

                Dim myPen As New PdfSharp.Drawing.XPen(PdfSharp.Drawing.XColor.FromArgb(255, 0, 0))

                'Achslastdaten
                'Rechteckausschnitt 1cm oben=28.34645669291339 'bei 10cm = 28.34645669291339*10=283.4645669291339
                'top=42.51968503937008 von oben aus gemessen
                'links=14.173228346456694=28.34645669291339 'bei 0,5cm = 14.173228346456694 und 1cm = 28.34645669291339
                gfx_Export.DrawRectangle(Pens.Black, 14.173228346456694, 42.51968503937008, r.Width, r.Height)

                ' The frame drawn just before this starts 0.5 cm from the left and 1.5 cm from the
                ' top. This rule runs 1.8 cm (51.02 pt) above the bottom edge, from 0.5 cm to 0.5
                ' cm short of the right edge, and separates the body from the company name and
                ' footer texts.
                gfx_Export.DrawLine(Pens.Black, 14.173228346456694, height_Export - 51.0236220472441, width_Export - 14.173228346456694, height_Export - 51.0236220472441)

                'Kleines AL-Logo setzen
                Dim img_Export As Image

                ' The picture is taken from the form's PictureBox2 control; when it holds no image
                ' the whole block is skipped and the page is drawn without it.
                img_Export = PrintGetPicture("PictureBox2")

                If Not img_Export Is Nothing Then
                    ' Fixed position and size. Width and height are multiplied by mmInPoint, and
                    ' because the variables are Integer the products are rounded to whole numbers
                    ' before DrawImage uses them.
                    Dim x_img_Export As Integer = 298
                    Dim y_img_Export As Integer = 142
                    Dim bw_img_Export As Integer = 146
                    Dim bh_img_Export As Integer = 77
                    bw_img_Export *= mmInPoint
                    bh_img_Export *= mmInPoint


                    gfx_Export.DrawImage(img_Export, x_img_Export, y_img_Export, bw_img_Export, bh_img_Export)

                End If


                ' The company name is drawn bold at size 16, PDF_CM in from the left and PDF_CM up
                ' from the bottom edge, below the footer rule.
                firmenname = custom_bag.GetValue("Text", "FirmenName")

                gfx_Export.DrawString(firmenname, _
                        New Font("Microsoft Sans Serif", 16, FontStyle.Bold), Brushes.Black, PDF_CM, height_Export - PDF_CM)

                ' A scratch string reused for nearly every text drawn from here to the end of the
                ' method; each block overwrites it before drawing.
                Dim CustomerHeader As String

                firmenname = ""
                ' From here firmenname holds the logo's file path, not the company name.
                firmenname = custom_bag.GetValue("Text", "FirmenLogo")

                ' An empty path, or a path to a file that does not exist, skips the logo without
                ' an error. An existing file that cannot be read as an image makes New Bitmap
                ' throw, which ends the export through fehler.
                If Not firmenname = String.Empty Then
                    'Prüfen ob Datei exitiert
                    If System.IO.File.Exists(firmenname) Then
                        'neu Standardgröße Firmenlogo in das header rechts oben
                        img_Export = New Bitmap(firmenname)

                        If Not img_Export Is Nothing Then
                            ' The bitmap's pixel counts are used directly as sizes in points, so a
                            ' logo that already fits is drawn at one point per pixel.
                            Dim i_Export As Integer = img_Export.Width
                            Dim j_Export As Integer = img_Export.Height

                            'Suchgröße vorgeben

                            Dim is_width_Export As Integer = i_Export
                            Dim is_height_Export As Integer = j_Export
                            Dim temp_width_Export As Integer
                            Dim temp_height_Export As Integer

                            ' The logo box limits in points, 5 cm wide and 3 cm high. The three
                            ' branches below cover every size: fits, too wide, or within the width
                            ' limit but too tall. Each keeps the aspect ratio, and every result is
                            ' stored in an Integer and so rounded.
                            Const max_iw_calc_Export As Double = 141.73228346456693 '5cm
                            Const max_ih_calc_Export As Double = 85.03937007874016  '3cm

                            ' Case 1, for example a 120 x 80 logo: both sides are within 141.73 x
                            ' 85.04, so it is drawn at its own size, with its right edge 0.7 cm
                            ' (19.84 pt) from the page's right edge and its top 1.7 cm (48.19 pt)
                            ' down.
                            If i_Export <= max_iw_calc_Export And j_Export <= max_ih_calc_Export Then
                                'Vergrößern/Verkleinern geht sich so aus
                                'Original Größe beibehalten
                                '-------------------------------------------
                                'Standard rechts oben
                                'X1=width_Export Seitenbreite-img_Export.Width-19.84251968503937
                                gfx_Export.DrawImage(img_Export, width_Export - i_Export - 19.84251968503937, 48.18897637795276, i_Export, j_Export)
                            ElseIf i_Export > max_iw_calc_Export Then
                                'Breite > als maximal erlaubte breite
                                'Breite hat sich so oder so verkleinert
                                'Prozent errechnen
                                '-------------------------------------------
                                is_width_Export = i_Export / (i_Export / max_iw_calc_Export)

                                'Höhe hat sich entsprechend dem
                                'Prozentsatz der neuen Breite mit verringert
                                is_height_Export = j_Export / (i_Export / max_iw_calc_Export)

                                ' Case 2, too wide: both sides were divided by width/141.73, which
                                ' makes the width exactly the limit. For 300 x 400 the factor is
                                ' 2.1167, the width 141.73 is stored as 142 and the height 188.98
                                ' as 189; a 300 x 100 logo ends at 142 x 47 and skips the next
                                ' check.
                                i_Export = is_width_Export
                                j_Export = is_height_Export

                                ' Still taller than 85.04 after the width scaling, so both sides
                                ' are divided again by height/85.04. Continuing 300 x 400:
                                ' 189/85.04 = 2.2225, the height becomes 85 and the width
                                ' 142/2.2225 = 63.89 becomes 64, and the logo is drawn 64 x 85.
                                If is_height_Export > max_ih_calc_Export Then
                                    'Verkleinern!!!
                                    'Prozent errechnen
                                    '-------------------------------------------
                                    temp_height_Export = is_height_Export / (is_height_Export / max_ih_calc_Export)

                                    'Breite hat sich entsprechend dem
                                    'Prozentsatz der neuen Höhe mit verringert
                                    temp_width_Export = is_width_Export / (is_height_Export / max_ih_calc_Export)

                                    i_Export = temp_width_Export
                                    j_Export = temp_height_Export
                                End If

                                '-------------------------------------------
                                gfx_Export.DrawImage(img_Export, width_Export - i_Export - 19.84251968503937, 48.18897637795276, i_Export, j_Export)

                            ElseIf j_Export > max_ih_calc_Export Then
                                'Höhe > als maximal erlaubte Höhe

                                'Prozent errechnen
                                '-------------------------------------------
                                'Breite hat sich entsprechend dem
                                'Prozentsatz der neuen Höhe mit verringert
                                is_width_Export = i_Export / (j_Export / max_ih_calc_Export)
                                ' Case 3, within the width limit but too tall: both sides are
                                ' divided by height/85.04. For 100 x 200 the factor is 2.352, the
                                ' width 42.52 is stored as 43 and the height 85.04 as 85.
                                is_height_Export = j_Export / (j_Export / max_ih_calc_Export)

                                i_Export = is_width_Export
                                j_Export = is_height_Export

                                If is_width_Export > max_iw_calc_Export Then
                                    'Breite muss auch verringert werden
                                    '-------------------------------------------
                                    temp_height_Export = is_height_Export / (is_height_Export / max_iw_calc_Export)
                                    temp_width_Export = is_width_Export / (is_height_Export / max_iw_calc_Export)

                                    i_Export = temp_width_Export
                                    j_Export = temp_height_Export

                                End If

                                ' The position is anchored on the right as in the other cases, so
                                ' the logo's right edge stays 0.7 cm from the page edge whatever
                                ' its scaled width.
                                gfx_Export.DrawImage(img_Export, width_Export - i_Export - 19.84251968503937, 48.18897637795276, i_Export, j_Export)

                            End If

                            ' The bitmap loaded from the logo file is disposed once drawn, which
                            ' frees its memory and releases the file before the PDF is saved.
                            img_Export.Dispose()
                        End If

                    End If

                End If

                ' Left footer text: the current date and time, formatted by the current culture,
                ' then three spaces and the chosen file name without its folder. It is drawn at 7
                ' pt, 0.5 cm from the left and 0.2 cm above the bottom edge.
                CustomerHeader = Date.Now & "   " & GetFileNameWithoutPath(.FileName)

                ' Drawing Set FileName in Footer
                gfx_Export.DrawString(CustomerHeader, _
                        New Font("Microsoft Sans Serif", 7), Brushes.Black, 14.173228346456694, height_Export - 5.669291338582678)

                CustomerHeader = "AXLE-LOAD 2.0"
                ' The program name is right-aligned: its measured width is subtracted from the
                ' page width minus 0.5 cm, so the text ends 0.5 cm from the right edge. cw holds
                ' that width, and the same measure-then-subtract pattern aligns every value column
                ' below.
                Dim currentWidth_Export As Single = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 7)).Width
                Dim cw As String = CStr(currentWidth_Export)

                ' Drawing set Program-AXLE-LOAD 2.0 in Footer rechts
                gfx_Export.DrawString(CustomerHeader, _
                        New Font("Microsoft Sans Serif", 7), Brushes.Black, width_Export - cw - 14.173228346456694, height_Export - 5.669291338582678)

                'Achslastdaten
                CustomerHeader = "Achslastberechnung  " & PrintGetLabel("Label1")

                ' Bold 11 pt title with the form's Label1 text appended. The following header
                ' lines (customer, vehicle, permitted loads, body type) each step 0.5 cm (14.17
                ' pt) further down.
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 11, FontStyle.Bold), Brushes.Black, PDF_CM, 62.36220472440945)

                ' Customer and vehicle texts are printed as entered. Each line has a fixed y
                ' position, so an empty box leaves an empty slot and does not move the lines below
                ' it.
                CustomerHeader = PrintGetTextBox("TextKunde")

                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 10), Brushes.Black, PDF_CM, 76.53543307086615)

                CustomerHeader = PrintGetTextBox("TextFzg")

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 10), Brushes.Black, PDF_CM, 90.70866141732284)

                Dim zul_VA As String
                Dim zul_HA As String
                Dim zul_GG As String

                ' Permitted front-axle, rear-axle and gross weights are read from the text boxes,
                ' and each blank one is replaced by "____" before the line is assembled.
                zul_VA = PrintGetTextBox("TextZulVA")
                zul_HA = PrintGetTextBox("TextZulHA")
                zul_GG = PrintGetTextBox("TextZulGG")

                If zul_VA = String.Empty Then
                    zul_VA = "____"

                End If

                If zul_HA = String.Empty Then
                    zul_HA = "____"

                End If

                If zul_GG = String.Empty Then
                    zul_GG = "____"

                End If

                ' The three limits are joined into one 8 pt line separated by " | ". With VA set
                ' to 4000 and the others blank it reads "Zul. Achslast VA: 4000 kg | Zul. Achslast
                ' HA: ____ kg | Zul. GG: ____ kg".
                CustomerHeader = "Zul. Achslast VA: " & zul_VA & " kg" & " | Zul. Achslast HA: " & zul_HA & " kg" & " | Zul. GG: " & zul_GG & " kg"

                'Zul. Achslast VA: ____ kg | Zul. Achslast HA: ____ kg | Zul. GG: ____ kg
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 8), Brushes.Black, PDF_CM, 104.88188976377954)

                ' The body type is prefixed with its caption; the result is the last header line,
                ' at 4.2 cm from the top.
                CustomerHeader = "Aufbau: " + PrintGetTextBox("TextAufbauArt")
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 10), Brushes.Black, PDF_CM, 119.05511811023624)

                ' Fixed legend of the drawing's abbreviations in 8 pt, starting 10.5 cm down with
                ' 0.3 cm (8.50 pt) per line. Chr(9) puts a tab character between each abbreviation
                ' and its explanation.
                CustomerHeader = "Z =" + Chr(9) + "Mitte VA bis Aufbaubeginn"
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 8), Brushes.Black, PDF_CM, 297.6377952755906)

                CustomerHeader = "AL =" + Chr(9) + "Aufbaulänge außen"
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 8), Brushes.Black, PDF_CM, 306.1417322834646)

                CustomerHeader = "WB =" + Chr(9) + "Radstand"
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 8), Brushes.Black, PDF_CM, 314.6456692913386)

                CustomerHeader = "X1 =" + Chr(9) + "Schwerpunktsabstand von Mitte VA"
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 8), Brushes.Black, PDF_CM, 323.1496062992126)

                CustomerHeader = "X2 =" + Chr(9) + "Schwerpunktsabstand von Mitte HA"
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 8), Brushes.Black, PDF_CM, 331.65354330708664)

                'Gewichte
                CustomerHeader = "Gewichte"
                ' Header row of the weights table, 13.3 cm down. Columns are the row caption at
                ' PDF_CM, Gesamt at 4.6 cm, VA at 12.8 cm and HA at 21 cm.
                gfx_Export.DrawString(CustomerHeader, _
        New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, PDF_CM, 377.0078740157481)

                CustomerHeader = "Gesamt"
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 130.3937007874016, 377.0078740157481)

                'Static Labels
                CustomerHeader = "VA"

                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 362.8346456692914, 377.0078740157481)

                CustomerHeader = "HA"
                gfx_Export.DrawString(CustomerHeader, _
        New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 595.2755905511812, 377.0078740157481)

                ' A thin rule of width 0.2 runs under the header row, from PDF_CM to 2.5 cm short
                ' of the right edge; the same rule is repeated under the last data row.
                gfx_Export.DrawLine(New Pen(Color.Black, 0.2), PDF_CM, 379.8425196850394, width_Export - 70.86614173228347, 379.8425196850394)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label80") 'G
                ' Row captions come from the form's labels. The six data rows sit 0.4 cm (11.34
                ' pt) apart, from 13.7 cm to 15.7 cm, and every column below reuses these exact y
                ' values so the cells line up.
                gfx_Export.DrawString(CustomerHeader, _
        New Font("Microsoft Sans Serif", 9), Brushes.Black, PDF_CM, 388.3464566929134)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label85") 'Tara VA
                gfx_Export.DrawString(CustomerHeader, _
        New Font("Microsoft Sans Serif", 9), Brushes.Black, PDF_CM, 399.68503937007875)

                CustomerHeader = PrintGetLabel("Label90") 'Tara HA
                gfx_Export.DrawString(CustomerHeader, _
        New Font("Microsoft Sans Serif", 9), Brushes.Black, PDF_CM, 411.02362204724415)

                CustomerHeader = PrintGetLabel("Label95") 'Nutz VA
                gfx_Export.DrawString(CustomerHeader, _
        New Font("Microsoft Sans Serif", 9), Brushes.Black, PDF_CM, 422.3622047244095)

                CustomerHeader = PrintGetLabel("Label100") 'Nutz HA
                gfx_Export.DrawString(CustomerHeader, _
        New Font("Microsoft Sans Serif", 9), Brushes.Black, PDF_CM, 433.70078740157487)

                CustomerHeader = PrintGetLabel("Label105") 'Sattellast
                gfx_Export.DrawString(CustomerHeader, _
        New Font("Microsoft Sans Serif", 9), Brushes.Black, PDF_CM, 445.0393700787402)

                'Linie zwischen Gesamt vor Total
                gfx_Export.DrawLine(New Pen(Color.Black, 0.2), PDF_CM, 447.8740157480315, width_Export - 70.86614173228347, 447.8740157480315)

                'Gesamt
                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label115") & " kg" 'G

                ' Gesamt values are right-aligned at 6 cm (170.08 pt). A value measuring 30 pt
                ' starts at 140.08 and ends at 170.08. " kg" is appended before measuring, so the
                ' unit is part of the aligned width.
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 170.07874015748033 - cw, 388.3464566929134)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label113") & " kg" 'Tara VA

                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 170.07874015748033 - cw, 399.68503937007875)

                CustomerHeader = PrintGetLabel("Label111") & " kg" 'Tara HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 170.07874015748033 - cw, 411.02362204724415)

                CustomerHeader = PrintGetLabel("Label109") & " kg" 'Nutz VA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 170.07874015748033 - cw, 422.3622047244095) 'Rechtsbündig anstatt 193.70078740157483 - 47.00787401574803

                CustomerHeader = PrintGetLabel("Label77") & " kg" 'Nutz HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 170.07874015748033 - cw, 433.70078740157487)

                CustomerHeader = PrintGetLabel("Label73") & " kg" 'Saettellast
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 170.07874015748033 - cw, 445.0393700787402)

                'Total (gesamt)
                Dim TextLabel_Export As Label = Nothing

                ' PrintGetLabelSelf returns the Label control itself rather than its text, because
                ' the PDF needs its ForeColor. A Nothing result would make the next line throw and
                ' end the export through fehler.
                TextLabel_Export = PrintGetLabelSelf("LabelGG")
                Dim TextLabel_fore_Export As Color
                TextLabel_fore_Export = TextLabel_Export.ForeColor

                ' A red ForeColor on the form's label selects the red branch: red total, red
                ' caption line and the PictureBox3 picture. Only a colour equal to Color.Red
                ' counts; any other colour takes the black branch.
                If Not TextLabel_fore_Export = Color.Red Then

                    CustomerHeader = TextLabel_Export.Text & " kg" 'Gesamt Rechtsbündig anstatt 193.70078740157483 - 60.283464566929134, 459.2125984251969
                    ' The total is measured in the bold font it is drawn in, so its right edge
                    ' lands exactly on 6 cm like the regular values above it.
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                   New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 170.07874015748033 - cw, 459.2125984251969)

                    ' Second total line, 16.6 cm down. Label64 is right-aligned at 5.5 cm and
                    ' Label65 starts at 5.6 cm, which leaves a 0.1 cm gap between the two texts.
                    CustomerHeader = PrintGetLabel("Label64") 'Total
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Black, 155.90551181102364 - cw, 470.55118110236225)

                    CustomerHeader = PrintGetLabel("Label65") ' <= zulässiges GG

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Black, 158.74015748031496, 470.55118110236225)
                Else

                    CustomerHeader = TextLabel_Export.Text & " kg" 'Gesamt
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                   New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Red, 170.07874015748033 - cw, 459.2125984251969)
                    Dim k_Export As Image

                    k_Export = PrintGetPicture("PictureBox3")
                    If Not k_Export Is Nothing Then
                        'X-Koordinate Pfeil
                        Dim xoPfeil_Export As Integer
                        ' The picture is placed 0.6 cm (17.01 pt) left of where the red total
                        ' starts. With a 40 pt total the text starts at 130.08 and the picture at
                        ' 113.07, stored as 113 in the Integer.
                        xoPfeil_Export = 153.0708661417323 - cw

                        gfx_Export.DrawImage(k_Export, xoPfeil_Export, 450.7086614173229)

                    End If

                    ' Same two caption texts as in the black branch, drawn with the red brush
                    ' instead.
                    CustomerHeader = PrintGetLabel("Label64") 'Total
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Red, 155.90551181102364 - cw, 470.55118110236225)

                    CustomerHeader = PrintGetLabel("Label65")

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Red, 158.74015748031496, 470.55118110236225)

                End If

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label119") & "%" & " " & PrintGetLabel("Label117") ' < zulässiges GG
                ' The percentage and its caption are left-aligned at 6.2 cm on the total row, just
                ' right of the Gesamt column's 6 cm edge.
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 175.74803149606302, 459.2125984251969)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label127") 'kg zulässige Achslast VA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                ' Limit texts for the data rows are drawn in two left-aligned columns, at 6.2 cm
                ' and 9 cm, each on the row it belongs to, starting at those fixed x positions.
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 175.74803149606302, 399.68503937007875)

                CustomerHeader = PrintGetLabel("Label132") 'kg zulässige Achslast VA

                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 255.1181102362205, 399.68503937007875)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label126") 'kg zulässige Achslast HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 175.74803149606302, 411.02362204724415)

                CustomerHeader = PrintGetLabel("Label131") 'kg zulässige Achslast HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 255.1181102362205, 411.02362204724415)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label125") 'kg zul. Gesamtgewicht
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 175.74803149606302, 422.3622047244095)

                CustomerHeader = PrintGetLabel("Label130") 'kg zul. Gesamtgewicht
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 255.1181102362205, 422.3622047244095)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label124") 'kg Zul Achslast VA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 175.74803149606302, 433.70078740157487)

                CustomerHeader = PrintGetLabel("Label129") 'kg Zul Achslast VA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 255.1181102362205, 433.70078740157487)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label118") 'kg Zulässige Anhängelast
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 175.74803149606302, 445.0393700787402)

                CustomerHeader = PrintGetLabel("Label128") 'kg Zulässige Anhängelast
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 255.1181102362205, 445.0393700787402)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label78") & " kg" 'G
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                ' VA values are right-aligned at 13.8 cm (391.18 pt), on the same rows as the
                ' Gesamt column.
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 391.18110236220474 - cw, 388.3464566929134) 'Rechtsbündig 391.18110236220474

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label83") & " kg" 'Tara VA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 391.18110236220474 - cw, 399.68503937007875)

                CustomerHeader = PrintGetLabel("Label88") & " kg" 'Tara HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 391.18110236220474 - cw, 411.02362204724415)

                CustomerHeader = PrintGetLabel("Label93") & " kg" 'Nutz VA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 391.18110236220474 - cw, 422.3622047244095)

                CustomerHeader = PrintGetLabel("Label98") & " kg" 'Nutz HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 391.18110236220474 - cw, 433.70078740157487)

                CustomerHeader = PrintGetLabel("Label103") & " kg" 'Nutz HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 391.18110236220474 - cw, 445.0393700787402)

                'Total
                CustomerHeader = "Total:"
                ' Caption for the total row at 16.2 cm, shared by the totals of all three columns.
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, PDF_CM, 459.2125984251969)

                '#############################################
                '###############TOTAL#########################
                '#############################################
                TextLabel_Export = PrintGetLabelSelf("LabelVA")
                ' The same red/black switch as for the gross total, applied to the front-axle
                ' total label.
                TextLabel_fore_Export = TextLabel_Export.ForeColor
                If Not TextLabel_fore_Export = Color.Red Then
                    CustomerHeader = TextLabel_Export.Text & " kg" 'VA
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 391.18110236220474 - cw, 459.2125984251969) 'Rechtsbündig 391.18110236220474

                    CustomerHeader = PrintGetLabel("Label57") 'Total
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Black, 377.0078740157481 - cw, 470.55118110236225)

                    CustomerHeader = PrintGetLabel("Label35") 'kg <= zulässiges GG
                    ' A Label35 text under 20 characters is drawn whole after the right-aligned
                    ' Label57. A longer text is split at commas: the part before the first comma
                    ' stays on this row, and the part after it goes one row lower, at 17 cm, in
                    ' red, next to the PictureBox3 picture at 12 cm. Anything after a second comma
                    ' is not drawn.
                    If CustomerHeader.Length < 20 Then
                        gfx_Export.DrawString(CustomerHeader, _
                        New Font("Microsoft Sans Serif", 9), Brushes.Black, 379.8425196850394, 470.55118110236225)

                    Else
                        ' A text of 20 or more characters without a comma has no second element,
                        ' and indexing it raises an error that ends the export through fehler.
                        Dim arrsh As String() = CustomerHeader.Split(",")

                        gfx_Export.DrawString(arrsh(0), _
                        New Font("Microsoft Sans Serif", 9), Brushes.Black, 379.8425196850394, 470.55118110236225)
                        gfx_Export.DrawString(arrsh(1), _
                        New Font("Microsoft Sans Serif", 9), Brushes.Red, 354.33070866141736, 481.8897637795276)

                        Dim k_Export As Image
                        k_Export = PrintGetPicture("PictureBox3")
                        If Not k_Export Is Nothing Then
                            gfx_Export.DrawImage(k_Export, 340.15748031496065, 470.55118110236225)
                        End If

                    End If

                Else
                    CustomerHeader = TextLabel_Export.Text & " kg" 'VA
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Red, 391.18110236220474 - cw, 459.2125984251969) 'Rechtsbündig 391.18110236220474

                    Dim k_Export As Image

                    k_Export = PrintGetPicture("PictureBox3")
                    If Not k_Export Is Nothing Then
                        'X-Koordinate Pfeil
                        Dim xoPfeil_Export As Integer
                        ' The picture is placed 0.6 cm left of the start of the red VA total, as
                        ' in the Gesamt column.
                        xoPfeil_Export = 374.1732283464567 - cw

                        gfx_Export.DrawImage(k_Export, xoPfeil_Export, 450.7086614173229)
                    End If

                    CustomerHeader = PrintGetLabel("Label57") 'Total
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Red, 377.0078740157481 - cw, 470.55118110236225)

                    CustomerHeader = PrintGetLabel("Label35") 'kg zulässige Anhängelast
                    If CustomerHeader.Length < 20 Then
                        gfx_Export.DrawString(CustomerHeader, _
                        New Font("Microsoft Sans Serif", 9), Brushes.Red, 379.8425196850394, 470.55118110236225)

                    Else
                        ' Same split as in the black branch, but here the second part is drawn at
                        ' 13.4 cm, aligned with the first part.
                        Dim arrsh As String() = CustomerHeader.Split(",")

                        gfx_Export.DrawString(arrsh(0), _
                        New Font("Microsoft Sans Serif", 9), Brushes.Black, 379.8425196850394, 470.55118110236225)
                        gfx_Export.DrawString(arrsh(1), _
                        New Font("Microsoft Sans Serif", 9), Brushes.Red, 379.8425196850394, 481.8897637795276)

                        k_Export = PrintGetPicture("PictureBox3")
                        If Not k_Export Is Nothing Then
                            gfx_Export.DrawImage(k_Export, 340.15748031496065, 470.55118110236225)
                        End If

                    End If

                End If

                ' The front-axle percentage and its caption are left-aligned at 14 cm, just right
                ' of the VA column's 13.8 cm edge.
                CustomerHeader = PrintGetLabel("LabelProzVA") & "%" & " " & PrintGetLabel("Label69") 'G
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 396.85039370078744, 459.2125984251969)

                'Static Labels Data
                CustomerHeader = PrintGetLabel("Label74") & " kg" 'G
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)

                ' HA values are right-aligned at 22.1 cm (626.46 pt), on the same six rows.
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 626.4566929133858 - cw, 388.3464566929134)

                CustomerHeader = PrintGetLabel("Label81") & " kg" 'Tara VA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 626.4566929133858 - cw, 399.68503937007875)

                CustomerHeader = PrintGetLabel("Label86") & " kg" 'Tara HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 626.4566929133858 - cw, 411.02362204724415)

                CustomerHeader = PrintGetLabel("Label91") & " kg" 'Nutz VA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 626.4566929133858 - cw, 422.3622047244095)

                CustomerHeader = PrintGetLabel("Label96") & " kg" 'Nutz HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 626.4566929133858 - cw, 433.70078740157487)

                CustomerHeader = PrintGetLabel("Label101") & " kg" 'Nutz HA
                currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                cw = CStr(currentWidth_Export)
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 626.4566929133858 - cw, 445.0393700787402)

                ' The same switch for the rear-axle total; unlike Label35, the caption Label53 is
                ' always drawn on one line.
                TextLabel_Export = PrintGetLabelSelf("LabelHA")
                TextLabel_fore_Export = TextLabel_Export.ForeColor

                If Not TextLabel_fore_Export = Color.Red Then

                    CustomerHeader = TextLabel_Export.Text & " kg" 'HA
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Black, 626.4566929133858 - cw, 459.2125984251969) 'Rechtsbündig anstatt 598.0314960629921 + 11.338582677165356, 459.2125984251969

                    CustomerHeader = PrintGetLabel("Label58") 'Total
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                    cw = CStr(currentWidth_Export)
                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Black, 612.2834645669292 - cw, 470.55118110236225)
                    CustomerHeader = PrintGetLabel("Label53") '<= zulässiges GG
                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Black, 615.1181102362206, 470.55118110236225)

                Else


                    CustomerHeader = TextLabel_Export.Text & " kg" 'HA
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9, FontStyle.Bold), Brushes.Red, 626.4566929133858 - cw, 459.2125984251969) 'Rechtsbündig anstatt 598.0314960629921 + 11.338582677165356, 459.2125984251969

                    Dim k_Export As Image

                    k_Export = PrintGetPicture("PictureBox3")
                    If Not k_Export Is Nothing Then

                        Dim xoPfeil_Export As Integer
                        ' The picture is placed 0.6 cm left of the start of the red HA total,
                        ' matching the other two columns.
                        xoPfeil_Export = 609.4488188976378 - cw

                        gfx_Export.DrawImage(k_Export, xoPfeil_Export, 450.7086614173229)
                    End If


                    CustomerHeader = PrintGetLabel("Label58") 'Total
                    currentWidth_Export = gfx_Export.MeasureString(CustomerHeader, New Font("Microsoft Sans Serif", 9)).Width
                    cw = CStr(currentWidth_Export)

                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Red, 612.2834645669292 - cw, 470.55118110236225)
                    CustomerHeader = PrintGetLabel("Label53") '<= zulässiges GG
                    gfx_Export.DrawString(CustomerHeader, _
                    New Font("Microsoft Sans Serif", 9), Brushes.Red, 615.1181102362206, 470.55118110236225)

                End If

                ' The rear-axle percentage and its caption start at 22.3 cm, just right of the HA
                ' column's edge.
                CustomerHeader = PrintGetLabel("LabelProzHA") & "%" & " " & PrintGetLabel("Label68")
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 9), Brushes.Black, 632.1259842519686, 459.2125984251969) '< zulässiges GG

                'Static Labels VA/HA
                'Alignment values

                Dim centerFormat_Export As New PdfSharp.Drawing.XStringFormat()
                ' With Center alignment, the x passed to DrawString is the horizontal middle of
                ' the text, so the labels below stay centred on their marks whatever their length.
                centerFormat_Export.Alignment = PdfSharp.Drawing.XStringAlignment.Center

                CustomerHeader = "VA"
                ' VA and HA markers 11.2 cm down, centred at 13 cm and 21.2 cm.
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 368.5039370078741, 317.4803149606299, centerFormat_Export)
                CustomerHeader = "HA"
                gfx_Export.DrawString(CustomerHeader, _
        New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 600.9448818897638, 317.4803149606299, centerFormat_Export)

                'Static labels Zeichnung Z, L
                CustomerHeader = PrintGetLabel("LabelZeichnungZ")
                ' Dimension labels from the form, centred at fixed points between about 4.9 cm and
                ' 12.1 cm from the top. Only Label61 is drawn left-aligned and in 7 pt.
                gfx_Export.DrawString(CustomerHeader, _
            New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 382.6771653543307, 138.8976377952756, centerFormat_Export)

                CustomerHeader = PrintGetLabel("LabelZeichnungLaenge")
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 549.9212598425197, 138.8976377952756, centerFormat_Export)

                'Static labels Zeichnung
                CustomerHeader = PrintGetLabel("Label33") 'Z = Mitte VA bis Aufbaubeginn
                gfx_Export.DrawString(CustomerHeader, _
           New Font("Microsoft Sans Serif", 8), Brushes.Black, 549.9212598425197, 229.60629921259846, centerFormat_Export)

                CustomerHeader = PrintGetLabel("Label61") 'AL = Aufbaulänge außen
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 7), Brushes.Black, 396.85039370078744, 272.12598425196853)

                'Static Labels Zeichnung WB
                CustomerHeader = PrintGetLabel("LabelZeichnungX1") 'X1 = Schwerpunktsabstand von Mitte VA
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 462.04724409448824, 328.8188976377953, centerFormat_Export)

                CustomerHeader = PrintGetLabel("LabelZeichnungX2") 'X2 = Schwerpunktsabstand von Mitte HA
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 575.4330708661417, 328.8188976377953, centerFormat_Export)

                CustomerHeader = PrintGetLabel("LabelZeichnungWB") 'WB = Radstand
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 490.3937007874016, 342.992125984252, centerFormat_Export)

                'Label Überhang
                TextLabel_Export = PrintGetLabelSelf("LabelZeichnungUeberhang") 'LU= Überhang
                TextLabel_fore_Export = TextLabel_Export.ForeColor
                ' The overhang label follows the same red convention. When it is red, the
                ' PictureBox3 picture is placed at the same x, 23.1 cm, and 0.6 cm above the text.
                If Not TextLabel_fore_Export = Color.Red Then
                    gfx_Export.DrawString(TextLabel_Export.Text, _
                    New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Black, 654.8031496062993, 328.8188976377953, centerFormat_Export)
                Else

                    gfx_Export.DrawString(TextLabel_Export.Text, _
                    New Font("Microsoft Sans Serif", 8, FontStyle.Bold), Brushes.Red, 654.8031496062993, 328.8188976377953, centerFormat_Export)

                    Dim k_Export As Image

                    k_Export = PrintGetPicture("PictureBox3")
                    If Not k_Export Is Nothing Then
                        gfx_Export.DrawImage(k_Export, 654.8031496062993, 311.8110236220473)
                    End If


                End If

                ' Overhang percentage centred below the overhang label. It puts spaces on both
                ' sides of the % sign, unlike the other percentage lines.
                CustomerHeader = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63") '< zulässige GG
                gfx_Export.DrawString(CustomerHeader, _
                New Font("Microsoft Sans Serif", 8), Brushes.Black, 654.8031496062993, 340.15748031496065, centerFormat_Export)

                ' The check ignores case, so a name ending in .PDF is kept as it is. Any other
                ' name gets .pdf appended, and the in-use check, Save and the viewer all use that
                ' new name.
                If Not .FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
                    .FileName = .FileName & ".pdf"
                End If
                'behebt Abstürze, wenn mehrere gleichnamige pdfs erstellt werden und die letzte offen ist
                If System.IO.File.Exists(.FileName) Then
                    ' Retry checks the file again. Cancel ends the export without saving.
                    Do While (FileInUse(.FileName))
                        ' A target file that does not exist skips this loop and is written
                        ' straight away. For an existing one, the prompt names the blocked file,
                        ' and Chr(13) breaks the message into lines.
                        If System.Windows.Forms.MessageBox.Show("Folgende PDF-Datei bitte schliessen:" + Chr(13) + .FileName + Chr(13) + Chr(13) + " und anschliessend auf " + Chr(34) + "Wiederholen" + Chr(34) + " drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = DialogResult.Cancel Then
                            Exit Sub
                        End If

                    Loop

                End If

                ' The in-memory document is written to the chosen path in one step; for an
                ' existing file this happens only after FileInUse has reported it free.
                doc_Export.Save(.FileName)

                ' The answer is stored as an Integer and compared with DialogResult.Yes; only Yes
                ' passes the saved path to Process.Start.
                Dim PDFInNewWindowAnsehen As Integer = MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question)

                If PDFInNewWindowAnsehen = DialogResult.Yes Then
                    Process.Start(.FileName)
                End If

            End If

        End With


        ' Normal end of the method. Without this line execution would fall through into fehler and
        ' show the failure message after a successful export.
        Exit Sub
fehler:

        ' Err.Description carries the message of whatever runtime error jumped here. If the error
        ' came after Save, for example while starting the viewer, the PDF file already exists even
        ' though this message reports a failure.
        MessageBox.Show("Create PDF operation failed..." + Chr(13) + Chr(13) + Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)


    End Sub

End Class
