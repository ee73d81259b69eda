' Builds a one-page A4 landscape PDF report of the axle load calculation shown on the form's
' active tab, using PdfSharp's XGraphics. It asks for a target file and reads the company name and
' logo path from settings.dat, creating a default file first if needed. It then draws a frame,
' header, legend, weight table and dimension labels, taking each text, and each label's red
' warning colour, from form controls through PrintGetLabel, PrintGetLabelSelf, PrintGetTextBox and
' PrintGetPicture. Positions are measured from the page's top-left corner, mostly as centimetres
' times PDF_CM. It waits until an existing file is no longer in use, saves, and offers to open the
' result; any error ends in one message box.
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Data.OleDb
Imports PdfSharp.Drawing

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "PDF Creating Front SELLAVIO Achslastberechnung"


    ' Points per centimetre (PDF units are points, 72 per inch).
    Private Const PDF_CM As Double = 72 / 2.54

    ''' <summary>
    ''' Builds the page in a fixed top-to-bottom order: file choice, settings, document metadata,
    ''' frame and footer, header block, legend, weight table, drawing dimensions, then save and
    ''' optional display. Right-aligned texts are placed by measuring their width in the font they
    ''' are drawn with and subtracting it from a right edge. Nothing is written to disk unless the
    ''' user confirms the dialog and drawing reaches newPDF.Save without an error.
    ''' </summary>
    Private Sub PDF3AFrontSELLAVIO()
        ' From here on, any runtime error jumps to Err_Handler, including exceptions from
        ' PdfSharp, file access or array indexing. No statement after the failing one runs, so an
        ' error before newPDF.Save ends the export without writing a file.
        On Error GoTo Err_Handler


        'Create Save File Dialog
        Dim SaveFileDialog As New SaveFileDialog
        ' The whole export runs inside this With block. The leading-dot members below set up the
        ' dialog instance, and later code reads the chosen path back from SaveFileDialog.FileName.
        With SaveFileDialog
            ' The selected tab's Name (the calculation's file path) gives both the start folder
            ' and the suggested file name. An empty Name falls back to C:\.
            If RegisterKarte.SelectedTab.Name <> String.Empty Then
                .InitialDirectory = Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
            Else
                .InitialDirectory = "C:\"
            End If
            .Filter = "PDF (*.pdf)|*.pdf"
            .Title = "PDF-File"
            ' GetPDFDateiNamen derives the suggested file name from the same tab Name. The user
            ' can still change it in the dialog.
            .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
            .DefaultExt = "pdf"

            ' Any result other than OK skips the whole export, so no settings are read and no PDF
            ' is built.
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then

                Dim Zeile As String = ""
                Dim TextBreite As String

                'Get Firmenname
                Dim Einstellungen As New cls_PropertyBag(Of String, String)
                Dim dlgEinstellungen As EinstellungenDialog
                ' settings.dat is looked up in the application's base folder, not in the folder of
                ' the calculation being exported.
                Dim f As String = AppDomain.CurrentDomain.BaseDirectory
                f &= "settings.dat"
                ' When the settings file does not exist, a default one is written first so that
                ' ReadContentsFromFile has a file to read. The dialog object is only used to write
                ' that file and is never shown.
                If Not IO.File.Exists(f) Then
                    dlgEinstellungen = New EinstellungenDialog
                    dlgEinstellungen.ErzeugeStandardEinstellungsFile(f)
                End If
                Einstellungen.ReadContentsFromFile(f)
                ' The company name comes from section "Text", key "FirmenName". It is read again
                ' for the document's Author field and for the text at the bottom left of the page.
                Zeile = Einstellungen.GetValue("Text", "FirmenName")

                'Create a New PDF Document
                Dim newPDF As New PdfSharp.Pdf.PdfDocument()
                newPDF.Info.Title = "AXLE-LOAD 2.0"
                newPDF.Info.Author = Einstellungen.GetValue("Text", "FirmenName")
                newPDF.Info.Subject = "Achslastberechnung"
                newPDF.Info.Keywords = "AXLE-LOAD 2.0, www.vendor.example , Achslastberechnung, axle load calculation"

                'Add a New Page side
                Dim NewPDFPageSide As PdfSharp.Pdf.PdfPage = newPDF.AddPage()
                ' Size is set before Orientation. After both, Width is the long side and Height
                ' the short side of A4, about 842 × 595 points, and every right-edge and
                ' bottom-edge position below is computed from these.
                NewPDFPageSide.Size = PdfSharp.PageSize.A4
                NewPDFPageSide.Orientation = PdfSharp.PageOrientation.Landscape

                ' The page size is kept twice as Integer values: DocWidth and DocHeight as the
                ' full page, TheDocWidth and TheDocHeight reduced to the frame size. Assigning the
                ' Double page size to an Integer rounds it.
                Dim DocWidth As Integer, DocHeight As Integer
                Dim TheDocWidth As Integer, TheDocHeight As Integer
                DocWidth = NewPDFPageSide.Width
                DocHeight = NewPDFPageSide.Height
                TheDocWidth = NewPDFPageSide.Width
                TheDocHeight = NewPDFPageSide.Height
                ' The frame is 1 cm narrower and 2 cm shorter than the page. On 842 × 595 points,
                ' 842 − 28.35 = 813.65 rounds to 814, and 595 − 56.69 = 538.31 rounds to 538.
                TheDocWidth = TheDocWidth - PDF_CM * 1
                TheDocHeight = TheDocHeight - PDF_CM * 2

                Dim RahmenRec As New Rectangle
                RahmenRec.Width = TheDocWidth
                RahmenRec.Height = TheDocHeight

                'Add Graphic Page Side
                Dim graphicSide As XGraphics = XGraphics.FromPdfPage(NewPDFPageSide)

                Dim PenSide As New XPen(XColor.FromArgb(255, 0, 0))
                ' The frame starts 0.5 cm from the left and 1.5 cm from the top. With the reduced
                ' size it ends 0.5 cm before the right and bottom edges, so only the 1.5 cm band
                ' at the top lies outside it.
                graphicSide.DrawRectangle(New Pen(Color.Black), PDF_CM * 0.5, PDF_CM * 1.5, RahmenRec.Width, RahmenRec.Height)


                'Draw Line In Picture
                graphicSide.DrawLine(New Pen(Color.Black), PDF_CM * 0.5, DocHeight - PDF_CM * 1.8, DocWidth - PDF_CM * 0.5, DocHeight - PDF_CM * 1.8)

                Dim PDF_Logo As Image = Nothing
                ' PictureBox2's image is the drawing on which the dimension labels near the end
                ' are placed. When PrintGetPicture returns Nothing, the page is built without it
                ' and those labels are still drawn.
                PDF_Logo = Me.PrintGetPicture("PictureBox2")
                If PDF_Logo IsNot Nothing Then
                    Dim XOffset As Integer, YOffset As Integer, XPic As Integer, YPic As Integer
                    ' The image's top-left corner is fixed at 298, 142 points, about 10.5 cm in
                    ' and 5.0 cm down. Its size is 146 × 77 multiplied by mmInPoint, and storing
                    ' each product in an Integer rounds it. The centimetre positions of the
                    ' drawing labels further down match this placement, so moving or resizing the
                    ' image means moving them as well.
                    XOffset = 298
                    YOffset = 142
                    XPic = 146
                    YPic = 77
                    XPic = XPic * mmInPoint
                    YPic = YPic * mmInPoint
                    graphicSide.DrawImage(PDF_Logo, XOffset, YOffset, XPic, YPic)
                End If

                'Draw Firmenname in Document
                Zeile = Einstellungen.GetValue("Text", "FirmenName")
                ' The company name is drawn 16 pt bold at 1 cm from the left and 1 cm above the
                ' page bottom, in the strip between the bottom rule and the frame edge.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 1, DocHeight - PDF_CM * 1)

                'Draw FirmenLogo in Document
                Zeile = ""
                ' FirmenLogo holds a file path. An empty value, or a path that does not exist,
                ' skips the logo without raising an error.
                Zeile = Einstellungen.GetValue("Text", "FirmenLogo")
                If Zeile <> String.Empty Then
                    If IO.File.Exists(Zeile) Then
                        ' The logo is loaded from disk into a new Bitmap, replacing the
                        ' PictureBox2 image reference held in PDF_Logo. Only this Bitmap is
                        ' disposed further down.
                        PDF_Logo = New Bitmap(Zeile)
                        If PDF_Logo IsNot Nothing Then
                            Dim XPic As Integer, YPic As Integer

                            ' The bitmap's pixel dimensions are used directly as point sizes. They
                            ' are then fitted into a box of at most 5 cm × 3 cm (about 141.7 ×
                            ' 85.0 points), placed 1.7 cm from the top with its right edge 0.7 cm
                            ' inside the right page edge.
                            XPic = PDF_Logo.Width
                            YPic = PDF_Logo.Height

                            Dim TmpXPic As Integer = XPic
                            Dim TmpYPic As Integer = YPic

                            ' Fits in both directions: drawn at its own size. x = DocWidth − XPic
                            ' − 0.7 cm, so the logo's right edge always lands 0.7 cm from the page
                            ' edge.
                            If XPic <= 5 * PDF_CM And YPic <= 3 * PDF_CM Then
                                graphicSide.DrawImage(PDF_Logo, DocWidth - XPic - 0.7 * PDF_CM, 1.7 * PDF_CM, XPic, YPic)
                            ElseIf XPic > 5 * PDF_CM Then
                                TmpXPic = XPic / (XPic / (5 * PDF_CM))
                                TmpYPic = YPic / (XPic / (5 * PDF_CM))

                                XPic = TmpXPic
                                YPic = TmpYPic

                                ' Still taller than 3 cm after the width fit, so both sides are
                                ' scaled again by TmpYPic / 3 cm. Continuing the example, 106 /
                                ' 85.04 = 1.246, so the height becomes 85 and the width 142 /
                                ' 1.246 = 113.9 → 114. The logo is drawn 114 × 85 points.
                                If TmpYPic > 3 * PDF_CM Then
                                    Dim TmpYPic1 As Integer, TmpXPic1 As Integer
                                    TmpYPic1 = TmpYPic / (TmpYPic / (3 * PDF_CM))
                                    TmpXPic1 = TmpXPic / (TmpYPic / (3 * PDF_CM))

                                    XPic = TmpXPic1
                                    YPic = TmpYPic1
                                End If

                                ' The x position uses the final XPic, so the right edge stays 0.7
                                ' cm from the page edge whatever width the fitting produced.
                                graphicSide.DrawImage(PDF_Logo, DocWidth - XPic - 0.7 * PDF_CM, 1.7 * PDF_CM, XPic, YPic)
                            ElseIf YPic > 3 * PDF_CM Then
                                TmpXPic = XPic / (YPic / (3 * PDF_CM))
                                TmpYPic = YPic / (YPic / (3 * PDF_CM))

                                XPic = TmpXPic
                                YPic = TmpYPic

                                If TmpXPic > 5 * PDF_CM Then
                                    Dim TmpYPic1 As Integer, TmpXPic1 As Integer
                                    TmpYPic1 = TmpYPic / (TmpYPic / (5 * PDF_CM))
                                    TmpXPic1 = TmpXPic / (TmpYPic / (5 * PDF_CM))

                                    XPic = TmpXPic1
                                    YPic = TmpYPic1
                                End If

                                graphicSide.DrawImage(PDF_Logo, DocWidth - XPic - 0.7 * PDF_CM, 1.7 * PDF_CM, XPic, YPic)

                            End If
                        End If
                        ' Releases the Bitmap loaded from the FirmenLogo path. It is reached only
                        ' when that file exists, whichever size branch was taken.
                        PDF_Logo.Dispose()
                    End If
                End If

                'Draw Datum To Document
                Zeile = DateTime.Now & "   " & GetFileNameWithoutPath(SaveFileDialog.FileName)
                ' The footer joins the current date and time, turned into text by string
                ' concatenation in the current culture's format, with the chosen file name without
                ' its folder. It sits 0.2 cm above the bottom page edge, below the frame.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), PDF_CM * 0.5, DocHeight - PDF_CM * 1 / 5)

                'Draw Software Name To Document
                Zeile = "AXLE-LOAD 2.0"

                Dim TmpStringSize As XSize
                ' The software name is right-aligned: its width, measured in the same 7 pt font,
                ' is subtracted from page width − 0.5 cm, the frame's right edge. TextBreite is a
                ' String, so each measured Single is stored as text and turned back into a Double
                ' with CDbl where it is used.
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 7))
                TextBreite = CSng(TmpStringSize.Width)

                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), DocWidth - CDbl(TextBreite) - PDF_CM * 0.5, DocHeight - PDF_CM * 1 / 5)

                'Draw Projektname And Projektnummer To Document
                Zeile = "Achslastberechnung  " & PrintGetLabel("Label43") & " " & PrintGetLabel("Label1")
                ' The heading sits at 2.2 cm. The header fields below follow in 0.5 cm steps down
                ' to 5.2 cm, all starting 1 cm from the left.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 2.2)

                'Print Projektkunde to Document
                Zeile = Me.PrintGetTextBox("TextKunde")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 2.7)

                'Print Fahrzeug name to document
                Zeile = Me.PrintGetTextBox("TextFzg")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 3.2)

                'Print Zul. Achslast to document
                Dim TmpTextZulV As String
                Dim TmpTextZulH As String
                Dim TmpTextZulH2 As String
                Dim TmpTextZulGG As String
                TmpTextZulV = Me.PrintGetTextBox("TextZulVA")
                TmpTextZulH = Me.PrintGetTextBox("TextZulHA")
                TmpTextZulH2 = Me.PrintGetTextBox("TextZulHA2")
                TmpTextZulGG = Me.PrintGetTextBox("TextZulGG")
                ' Each empty permitted load is replaced by "____" so the printed line shows a
                ' placeholder instead of " kg" right after the colon. Example: TextZulVA = "7100"
                ' with the other three empty prints "Zul. Achslast VA: 7100 kg | Zul. Achslast 1.
                ' HA: ____ kg | …".
                If TmpTextZulV = String.Empty Then
                    TmpTextZulV = "____"
                End If
                If TmpTextZulH = String.Empty Then
                    TmpTextZulH = "____"
                End If
                If TmpTextZulH2 = String.Empty Then
                    TmpTextZulH2 = "____"
                End If
                If TmpTextZulGG = String.Empty Then
                    TmpTextZulGG = "____"
                End If
                Zeile = "Zul. Achslast VA: " & TmpTextZulV & " kg | Zul. Achslast 1. HA: " & TmpTextZulH & " kg | Zul. Achslast 2. HA: " & TmpTextZulH2 & " kg | Zul. GG: " & TmpTextZulGG & " kg"
                ' All four permitted values share one 8 pt line at 3.7 cm, between the vehicle
                ' name and the body line.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 3.7)


                'Print Aufbau Art to document
                Zeile = "Aufbau: " & Me.PrintGetTextBox("TextAufbauArt")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 4.2)

                'Print Kran to document
                Zeile = "Kran: " & Me.PrintGetTextBox("TextKran")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 4.7)

                'Print Ladebordwand to document
                Zeile = "Ladebordwand: " & Me.PrintGetTextBox("TextSELLAVIO")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 5.2)


                'Print Gewichtdaten to document
                Zeile = "Z =" & vbTab & "Mitte VA bis Kranbeginn"
                ' The legend of dimension abbreviations runs from 8.7 cm to 11.7 cm in 0.3 cm
                ' steps. Each entry is a single string with a tab between the symbol and its
                ' meaning.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 8.7)

                Zeile = "Y1 =" & vbTab & "Breite des Krans"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 9)

                Zeile = "AL =" & vbTab & "Aufbaulänge außen"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 9.3)

                Zeile = "Y2 =" & vbTab & "Breite der Ladebordwand"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 9.6)

                Zeile = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 9.9)

                Zeile = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 10.2)

                Zeile = "WBT =" & vbTab & "Theoretischer Radstand"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 10.5)

                Zeile = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 10.8)

                Zeile = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 11.1)

                Zeile = "A1 =" & vbTab & "Schwerpunkt des Krans"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 11.4)

                Zeile = "A2 =" & vbTab & "Schwerpunkt der Ladebordwand"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 11.7)


                Zeile = "Gewichte"
                ' The weight table's header row is at 13.3 cm, with column headings at 1, 4.6,
                ' 12.8 and 20 cm.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 13.3)
                Zeile = "Gesamt"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 4.6, PDF_CM * 13.3)
                Zeile = "VA"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 12.8, PDF_CM * 13.3)
                Zeile = "Hinterachsen gesamt"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 20, PDF_CM * 13.3)
                ' A thin rule with a 0.2 pen at 13.4 cm runs from 1 cm to 2.5 cm short of the
                ' right page edge, separating the headings from the rows.
                graphicSide.DrawLine(New Pen(Color.Black, 0.2), PDF_CM * 1, PDF_CM * 13.4, DocWidth - PDF_CM * 2.5, PDF_CM * 13.4)


                Dim TmpLabel As Label
                Zeile = Me.PrintGetLabel("Label80")
                ' The six row captions come from form labels and are drawn at 13.7 cm to 15.7 cm
                ' in 0.4 cm steps. Each value column below uses the same six y positions, so the
                ' rows line up across the table.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 13.7)
                Zeile = Me.PrintGetLabel("Label85")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 14.1)
                Zeile = Me.PrintGetLabel("Label90")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 14.5)
                Zeile = Me.PrintGetLabel("Label95")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 14.9)
                Zeile = Me.PrintGetLabel("Label100")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 15.3)
                Zeile = Me.PrintGetLabel("Label105")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 15.7)
                ' A second rule at 15.8 cm closes the six rows, above the totals line at 16.2 cm.
                graphicSide.DrawLine(New Pen(Color.Black, 0.2), PDF_CM * 1, PDF_CM * 15.8, DocWidth - PDF_CM * 2.5, PDF_CM * 15.8)


                Zeile = Me.PrintGetLabel("Label115") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                ' Total-weight column: each value gets " kg" and is right-aligned to 6 cm by
                ' subtracting its measured 9 pt width. Example: a text 40 points wide starts at
                ' 170.08 − 40 = 130.08 points.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * PDF_CM - CDbl(TextBreite), PDF_CM * 13.7)
                Zeile = Me.PrintGetLabel("Label113") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * PDF_CM - CDbl(TextBreite), PDF_CM * 14.1)
                Zeile = Me.PrintGetLabel("Label111") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * PDF_CM - CDbl(TextBreite), PDF_CM * 14.5)
                Zeile = Me.PrintGetLabel("Label109") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * PDF_CM - CDbl(TextBreite), PDF_CM * 14.9)
                Zeile = Me.PrintGetLabel("Label77") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * PDF_CM - CDbl(TextBreite), PDF_CM * 15.3)
                Zeile = Me.PrintGetLabel("Label73") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 6 * PDF_CM - CDbl(TextBreite), PDF_CM * 15.7)

                ' PrintGetLabelSelf returns the label control itself so that its ForeColor can be
                ' tested. A red label on the form becomes a red bold total plus the PictureBox3
                ' icon; any other colour is printed in black.
                TmpLabel = Me.PrintGetLabelSelf("LabelGG")
                If TmpLabel.ForeColor <> Drawing.Color.Red Then
                    TmpStringSize = graphicSide.MeasureString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 6 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.2)

                    Zeile = Me.PrintGetLabel("Label64")
                    TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(TmpStringSize.Width)
                    ' Label64 is right-aligned to 5.5 cm and Label65 starts at 5.6 cm, so the two
                    ' texts meet across a 0.1 cm gap on the line below the total. The red branch
                    ' uses the same positions in red.
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5.5 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.6)
                    Zeile = Me.PrintGetLabel("Label65")
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5.6 * PDF_CM, PDF_CM * 16.6)
                Else
                    TmpStringSize = graphicSide.MeasureString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 6 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.2)

                    Dim PicUB As Image
                    PicUB = Me.PrintGetPicture("PictureBox3")
                    If PicUB IsNot Nothing Then
                        Dim FillXUB As Integer
                        ' TextBreite still holds the width of the red total drawn just
                        ' above. The icon must be placed before this variable is reused for
                        ' Label64, or it lines up with the wrong text. The icon starts 0.6 PDF_CM
                        ' left of the total's left edge and is drawn at its own size from 15.9
                        ' PDF_CM down.
                        FillXUB = 5.4 * PDF_CM - CDbl(TextBreite)
                        graphicSide.DrawImage(PicUB, FillXUB, PDF_CM * 15.9)
                    End If

                    Zeile = Me.PrintGetLabel("Label64")
                    TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 5.5 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.6)
                    Zeile = Me.PrintGetLabel("Label65")
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 5.6 * PDF_CM, PDF_CM * 16.6)



                End If
                Zeile = Me.PrintGetLabel("Label119") & "% " & Me.PrintGetLabel("Label117")
                ' The percentage text starts at 6.2 cm, right of the 6 cm column edge, and is
                ' always black whatever colour the total had.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 6.2, PDF_CM * 16.2)


                Zeile = Me.PrintGetLabel("Label127")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                ' Two left-aligned text columns at 6.2 cm and 9 cm fill the rows from 14.1 cm to
                ' 15.7 cm. The 13.7 cm row gets no entry in these columns.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 6.2, PDF_CM * 14.1)
                Zeile = Me.PrintGetLabel("Label132")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * PDF_CM, PDF_CM * 14.1)
                Zeile = Me.PrintGetLabel("Label126")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 6.2, PDF_CM * 14.5)
                Zeile = Me.PrintGetLabel("Label131")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * PDF_CM, PDF_CM * 14.5)
                Zeile = Me.PrintGetLabel("Label125")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 6.2, PDF_CM * 14.9)
                Zeile = Me.PrintGetLabel("Label130")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * PDF_CM, PDF_CM * 14.9)
                Zeile = Me.PrintGetLabel("Label124")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 6.2, PDF_CM * 15.3)
                Zeile = Me.PrintGetLabel("Label129")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * PDF_CM, PDF_CM * 15.3)
                Zeile = Me.PrintGetLabel("Label118")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 6.2, PDF_CM * 15.7)
                Zeile = Me.PrintGetLabel("Label128")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 9 * PDF_CM, PDF_CM * 15.7)

                Zeile = Me.PrintGetLabel("Label78") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                ' Front-axle column: values with " kg" are right-aligned to 13.8 cm on the same
                ' six rows as the total-weight column.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * PDF_CM - CDbl(TextBreite), PDF_CM * 13.7)
                Zeile = Me.PrintGetLabel("Label83") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * PDF_CM - CDbl(TextBreite), PDF_CM * 14.1)
                Zeile = Me.PrintGetLabel("Label88") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * PDF_CM - CDbl(TextBreite), PDF_CM * 14.5)
                Zeile = Me.PrintGetLabel("Label93") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * PDF_CM - CDbl(TextBreite), PDF_CM * 14.9)
                Zeile = Me.PrintGetLabel("Label98") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * PDF_CM - CDbl(TextBreite), PDF_CM * 15.3)
                Zeile = Me.PrintGetLabel("Label103") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.8 * PDF_CM - CDbl(TextBreite), PDF_CM * 15.7)


                Zeile = "Total:"
                ' "Total:" heads the totals line at 16.2 cm. Each column total follows with the
                ' same red-colour check as the total weight.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 1, PDF_CM * 16.2)
                TmpLabel = Me.PrintGetLabelSelf("LabelVA")
                ' Front-axle total: black when LabelVA is not red, otherwise red with the
                ' PictureBox3 icon. In both cases Label57 is right-aligned to 13.3 cm on the line
                ' below.
                If TmpLabel.ForeColor <> Drawing.Color.Red Then
                    TmpStringSize = graphicSide.MeasureString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 13.8 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.2)

                    Zeile = Me.PrintGetLabel("Label57")
                    TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 13.3 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.6)

                    Zeile = Me.PrintGetLabel("Label35")
                    ' A Label35 text shorter than 20 characters is printed on one line from 13.4
                    ' cm. A longer text is split at commas: the first part stays on that line, and
                    ' the second goes in red to the 17 cm line with the PictureBox3 icon at 12 cm.
                    ' Parts after the second are not printed. A text of 20 or more characters
                    ' without a comma has no second part, so indexing it raises an error that ends
                    ' in Err_Handler.
                    If Zeile.Length() < 20 Then
                        graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 13.4, PDF_CM * 16.6)
                    Else
                        Dim TextStrings() As String = Zeile.Split(","c)
                        graphicSide.DrawString(TextStrings(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 13.4, PDF_CM * 16.6)
                        graphicSide.DrawString(TextStrings(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), PDF_CM * 12.5, PDF_CM * 17)

                        Dim PicUB As Image
                        PicUB = Me.PrintGetPicture("PictureBox3")
                        If PicUB IsNot Nothing Then
                            graphicSide.DrawImage(PicUB, PDF_CM * 12, PDF_CM * 16.6)
                        End If

                    End If
                Else
                    TmpStringSize = graphicSide.MeasureString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 13.8 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.2)

                    Dim PicUB As Image
                    PicUB = Me.PrintGetPicture("PictureBox3")
                    If PicUB IsNot Nothing Then
                        Dim FillXUB As Integer
                        ' As in the total-weight column, the icon starts 0.6 cm left of the red
                        ' total's left edge. Example: a total 40 points wide starts at 391.18 − 40
                        ' = 351.18 points, and the icon at 374.17 − 40 = 334.17, stored as 334.
                        FillXUB = 13.2 * PDF_CM - CDbl(TextBreite)
                        graphicSide.DrawImage(PicUB, FillXUB, PDF_CM * 15.9)
                    End If

                    ' TextBreite is overwritten here for Label57 only after the icon position has
                    ' been taken from the total's width.
                    Zeile = Me.PrintGetLabel("Label57")
                    TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 13.3 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.6)

                    Zeile = Me.PrintGetLabel("Label35")
                    ' Same length and comma rule as in the black branch. Here a short text is
                    ' printed in red, and the split's second part starts at 13.4 cm instead of
                    ' 12.5 cm.
                    If Zeile.Length() < 20 Then
                        graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), PDF_CM * 13.4, PDF_CM * 16.6)
                    Else
                        Dim TextStrings() As String = Zeile.Split(","c)
                        graphicSide.DrawString(TextStrings(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 13.4, PDF_CM * 16.6)
                        graphicSide.DrawString(TextStrings(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), PDF_CM * 13.4, PDF_CM * 17)

                        Dim PicUB1 As Image
                        PicUB1 = Me.PrintGetPicture("PictureBox3")
                        If PicUB1 IsNot Nothing Then
                            graphicSide.DrawImage(PicUB1, PDF_CM * 12, PDF_CM * 16.6)
                        End If

                    End If


                End If
                Zeile = Me.PrintGetLabel("LabelProzVA") & "% " & Me.PrintGetLabel("Label69")
                ' The front-axle percentage starts at 14 cm, just right of the column's 13.8 cm
                ' right edge.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), PDF_CM * 14.0, PDF_CM * 16.2)


                Zeile = Me.PrintGetLabel("Label74") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                ' Rear-axle column: values with " kg" are right-aligned to 22.1 cm on the six
                ' weight rows.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * PDF_CM - CDbl(TextBreite), PDF_CM * 13.7)
                Zeile = Me.PrintGetLabel("Label81") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * PDF_CM - CDbl(TextBreite), PDF_CM * 14.1)
                Zeile = Me.PrintGetLabel("Label86") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * PDF_CM - CDbl(TextBreite), PDF_CM * 14.5)
                Zeile = Me.PrintGetLabel("Label91") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * PDF_CM - CDbl(TextBreite), PDF_CM * 14.9)
                Zeile = Me.PrintGetLabel("Label96") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * PDF_CM - CDbl(TextBreite), PDF_CM * 15.3)
                Zeile = Me.PrintGetLabel("Label101") & " kg"
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                TextBreite = CSng(TmpStringSize.Width)
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.1 * PDF_CM - CDbl(TextBreite), PDF_CM * 15.7)

                TmpLabel = Me.PrintGetLabelSelf("LabelHA")
                ' Rear-axle total with the same red check. Label58 is right-aligned to 21.6 cm and
                ' Label53 starts at 21.7 cm, again meeting across a 0.1 cm gap.
                If TmpLabel.ForeColor <> Drawing.Color.Red Then
                    TmpStringSize = graphicSide.MeasureString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 22.1 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.2)

                    Zeile = Me.PrintGetLabel("Label58")
                    TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 21.6 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.6)
                    Zeile = Me.PrintGetLabel("Label53")
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 21.7 * PDF_CM, PDF_CM * 16.6)
                Else
                    TmpStringSize = graphicSide.MeasureString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(TmpLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 22.1 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.2)

                    Dim PicUB As Image
                    PicUB = Me.PrintGetPicture("PictureBox3")
                    If PicUB IsNot Nothing Then
                        Dim FillXUB As Integer
                        ' The icon starts 0.6 cm left of the red total. Example: a total 50 points
                        ' wide starts at 626.46 − 50 = 576.46 points, and the icon at 609.45 − 50
                        ' = 559.45, stored as 559.
                        FillXUB = 21.5 * PDF_CM - CDbl(TextBreite)
                        graphicSide.DrawImage(PicUB, FillXUB, PDF_CM * 15.9)
                    End If

                    Zeile = Me.PrintGetLabel("Label58")
                    TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 9))
                    TextBreite = CSng(TmpStringSize.Width)
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 21.6 * PDF_CM - CDbl(TextBreite), PDF_CM * 16.6)
                    Zeile = Me.PrintGetLabel("Label53")
                    graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 21.7 * PDF_CM, PDF_CM * 16.6)
                End If
                Zeile = Me.PrintGetLabel("LabelProzHA") & "% " & Me.PrintGetLabel("Label68")
                ' The rear-axle percentage starts at 22.3 cm, right of the column's 22.1 cm edge.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 22.3 * PDF_CM, PDF_CM * 16.2)

                'Print Zeichnung Daten
                Dim TmpZF As New XStringFormat
                ' With Center alignment, the x passed to DrawString is the middle of the text
                ' rather than its left edge. Calls below that pass TmpZF are centred on their x;
                ' the others start at their x or are right-aligned by measuring.
                With TmpZF
                    .Alignment = XStringAlignment.Center
                End With
                Zeile = "VA"
                ' The axle captions are centred at 12.8, 18.8 and 20.9 cm on the 11.44 cm line,
                ' over the drawing from PictureBox2.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 12.8, PDF_CM * 11.44, TmpZF)
                Zeile = "HA1"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 18.8, PDF_CM * 11.44, TmpZF)
                Zeile = "HA2"
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 20.9, PDF_CM * 11.44, TmpZF)

                Zeile = Me.PrintGetLabel("LabelZeichnungZ")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                TextBreite = CSng(TmpStringSize.Width)
                ' Dimension Z ends at 13.4 cm on the 5.25 cm line, right-aligned by its measured
                ' bold width. Length, Y1 and Y2 are centred on the 5 cm line at 19.2, 14.35 and
                ' 24.5 cm.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 13.4 - CDbl(TextBreite), PDF_CM * 5.25)
                Zeile = Me.PrintGetLabel("LabelZeichnungLaenge")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 19.2, PDF_CM * 5, TmpZF)
                Zeile = Me.PrintGetLabel("LabelZeichnungY1")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 14.35, PDF_CM * 5, TmpZF)
                Zeile = Me.PrintGetLabel("LabelZeichnungA1")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 15.4, PDF_CM * 6.95)
                Zeile = Me.PrintGetLabel("LabelZeichnungY2")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 24.5, PDF_CM * 5, TmpZF)
                Zeile = Me.PrintGetLabel("LabelZeichnungA2")
                TmpStringSize = graphicSide.MeasureString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
                TextBreite = CSng(TmpStringSize.Width)
                ' A2 is right-aligned to 24.1 cm on the 8.65 cm line, while A1 starts at 15.4 cm
                ' on the 6.95 cm line.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 24.1 - CDbl(TextBreite), PDF_CM * 8.65)

                'Draw Zeichnung Daten from Weite
                Zeile = Me.PrintGetLabel("Label33")
                ' Label33 is centred at 19.2 cm in 8 pt. Label61 starts at 15.25 cm in the smaller
                ' 7 pt font.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), PDF_CM * 19.2, PDF_CM * 7.7, TmpZF)
                Zeile = Me.PrintGetLabel("Label61")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 15.25 * PDF_CM, PDF_CM * 9.55)

                Zeile = Me.PrintGetLabel("LabelZeichnungX1")
                ' X1 is centred at 16.4 cm on the 8.75 cm line, while X2 starts at 19.35 cm on the
                ' 9 cm line.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 16.4, PDF_CM * 8.75, TmpZF)
                Zeile = Me.PrintGetLabel("LabelZeichnungX2")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), PDF_CM * 19.35, PDF_CM * 9)


                Zeile = Me.PrintGetLabel("LabelZeichnungWB")
                ' The wheelbase values sit below the axle captions: WB centred at 16.1 cm and WB2
                ' at 19.87 cm on the 11.84 cm line, and WBT at 16.5 cm on the 12.24 cm line.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 16.1 * PDF_CM, PDF_CM * 11.84, TmpZF)
                Zeile = Me.PrintGetLabel("LabelZeichnungWB2")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 19.87 * PDF_CM, PDF_CM * 11.84, TmpZF)
                Zeile = Me.PrintGetLabel("LabelZeichnungWBT")
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 16.5 * PDF_CM, PDF_CM * 12.24, TmpZF)
                TmpLabel = Me.PrintGetLabelSelf("LabelZeichnungUeberhang")
                ' The overhang value uses the same red check. When it is red, the PictureBox3 icon
                ' is drawn at 22.5 cm, 11.3 cm, 0.6 cm above the centred text.
                If TmpLabel.ForeColor <> Drawing.Color.Red Then
                    graphicSide.DrawString(TmpLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 22.5 * PDF_CM, PDF_CM * 11.9, TmpZF)
                Else
                    graphicSide.DrawString(TmpLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 22.5 * PDF_CM, PDF_CM * 11.9, TmpZF)

                    Dim PicUB As Image
                    PicUB = Me.PrintGetPicture("PictureBox3")
                    If PicUB IsNot Nothing Then
                        graphicSide.DrawImage(PicUB, 22.5 * PDF_CM, PDF_CM * 11.3)
                    End If
                End If
                Zeile = Me.PrintGetLabel("LabelProzUeberhang") & " % " & Me.PrintGetLabel("Label63")
                ' The overhang percentage is centred at 22.5 cm on the 12.24 cm line, directly
                ' below the overhang value.
                graphicSide.DrawString(Zeile, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 22.5 * PDF_CM, PDF_CM * 12.24, TmpZF)

                'End of Side Page
                'Save Pdf to disc
                If Not SaveFileDialog.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then SaveFileDialog.FileName = SaveFileDialog.FileName & ".pdf"
                ' ".pdf" is appended only when the name does not already end with it, compared
                ' case-insensitively, so "Bericht.PDF" is kept as is. Only a file that already
                ' exists can be held open elsewhere, so the in-use wait is needed only then.
                If System.IO.File.Exists(SaveFileDialog.FileName) Then
                    ' FileInUse is checked again after every Retry. Cancel ends the export without
                    ' saving.
                    While FileInUse(SaveFileDialog.FileName) = True
                        If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" & vbCr & SaveFileDialog.FileName & vbCr & vbCr & " und anschliessend auf ""Wiederholen"" drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Warning) = Windows.Forms.DialogResult.Cancel Then Exit Sub
                    End While
                End If
                ' Save writes the whole document to the chosen path, replacing any existing file
                ' of that name.
                newPDF.Save(SaveFileDialog.FileName)


                'Display The PDF File
                If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' Process.Start with a file path opens it in the program the system associates
                    ' with .pdf files.
                    System.Diagnostics.Process.Start(SaveFileDialog.FileName)
                End If

            End If
        End With

        ' The normal end leaves here, so the error message is shown only after an error.
        Exit Sub
' Reached from any error raised after On Error GoTo. If the error comes during or after
' newPDF.Save, the file may already exist, but the offer to open it is not made.
Err_Handler:
        ' The message carries the description of the error that caused it.
        MessageBox.Show("Create PDF operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Exit Sub
    End Sub
#End Region


End Class
