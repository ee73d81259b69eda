' Draws one printed page of an axle-load calculation from the values the form currently shows. The
' PrintPage handler switches to millimetre units, clips to the sheet and moves the origin to the
' frame corner. It then draws, from top to bottom, the frame and footer, the sketch from
' PictureBox2, the company name and optional logo from settings.dat, the header data, a legend,
' the weight table with its totals, and the dimension labels around the sketch. All values come
' from the form through PrintGetTextBox, PrintGetLabel, PrintGetLabelSelf and PrintGetPicture. A
' label that is red on screen prints red, with the PictureBox3 image beside it.
Imports System.IO

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles PrintPage for PrintDocument3AHeckkran. It never sets e.HasMorePages, which stays
    ''' False by default, so each print job ends after this one page.
    ''' </summary>
    Private Sub PrintDocument3AHeckkran_PrintPage(sender As System.Object, e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3AHeckkran.PrintPage
        ' Any runtime error below jumps to L0 and abandons the rest of the page. Examples are a
        ' settings file that cannot be read or a logo file that is not a valid image, since the
        ' Bitmap constructor throws on those.
        On Error GoTo L0

        With Me
            ' Raises the form-level page counter once per rendered page. Nothing in this handler
            ' reads the count back.
            iCurrPage += 1

            Dim PictureWidth, PictureHeight As Integer
            Dim ImagePrint As System.Drawing.Image = Nothing

            Dim Area As Rectangle = e.MarginBounds
            Dim RectBlatt As New Rectangle
            Dim RectGrafik As New Rectangle
            Dim ClipPage As Rectangle
            Dim Text As String = ""
            Dim TextZulVA As String
            Dim TextZulHA As String
            Dim TextZulHA2 As String
            Dim TextZulGG As String
            Dim sfTextAusrichtung As StringFormat
            Dim StringLaenge As String
            Dim X1, Y1, X2, Y2 As Double
            Dim TabellenVersatz As Integer
            ' The frame starts 2 mm right of and 10 mm below the offsets. X2 and Y2 are its width
            ' and height, not corner coordinates. Once the origin moves to (X1, Y1), the right
            ' edge lands at BlattBreite - 3 and the bottom at BlattHoehe - 5 in page coordinates.
            ' That leaves a 5 mm strip under the frame for the date and version line.
            X1 = offSetX + 2
            Y1 = offSetY + 10
            X2 = BlattBreite - offSetX - 5
            Y2 = BlattHoehe - offSetY - 15

            ' The clip covers the whole sheet plus 2 mm, measured from the page origin. Anything
            ' drawn beyond BlattBreite + 2 or BlattHoehe + 2 is cut off.
            RectBlatt.Width = BlattBreite + 2
            RectBlatt.Height = BlattHoehe + 2
            ' Only the size is set, so RectGrafik keeps Location (0, 0). After the translation,
            ' Top is 0, Bottom is the frame height and Right is the frame width. Every
            ' "RectGrafik.Top + n" in this method therefore means n mm below the frame's upper
            ' edge. The Double values are rounded to whole millimetres when stored in the Integer
            ' fields.
            RectGrafik.Width = X2
            RectGrafik.Height = Y2

            ClipPage = RectBlatt
            ' The unit must be switched before SetClip and before any drawing. All rectangles,
            ' positions, pen widths and MeasureString results below are read and returned in
            ' millimetres.
            e.Graphics.PageUnit = GraphicsUnit.Millimeter
            ' The clip is set before the origin is moved, so it is measured from the page's
            ' top-left corner rather than the frame's.
            e.Graphics.SetClip(ClipPage)

            '==== Beginn: Zeichnen ============================================
            ' Zeichnungs-Offset einstellen
            e.Graphics.TranslateTransform(X1, Y1)

            'Hier wird der Rahmen gezeichnet
            e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), RectGrafik)
            ' ---- Datum und Firma eintragen ----------------------------------------------
            ' ---- Fusszeile: Datum und Uhrzeit sowie LKWAchslastbereechnungs-Version ----------------------------------------------
            e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, RectGrafik.Bottom - 13, RectGrafik.Width, RectGrafik.Bottom - 13)

            'Hier wird das Logo positioniert 
            TabellenVersatz = 0

            ' TabellenVersatz moves the weight table up when the frame is shorter than 172 mm (153 +
            ' 19), so the table's lowest row at 153 mm (108 + Seitenabstand) stays clear of the
            ' footer line at Bottom - 13. Example: a frame height of 167 gives 153 - 148 = 5 mm; a
            ' height of 150 would give 22, which is capped at 10. Only the table rows subtract it;
            ' the title, legend and sketch labels do not move.
            If RectGrafik.Top + 153 > RectGrafik.Bottom - 19 Then
                TabellenVersatz = (RectGrafik.Top + 153) - (RectGrafik.Bottom - 19)
                If TabellenVersatz > 10 Then
                    TabellenVersatz = 10
                End If
            End If

            ' The sketch from PictureBox2 is stretched into a fixed 145 x 74 mm box at (100, 30),
            ' whatever its own aspect ratio. The dimension labels at the end of this method are
            ' placed against that box and are printed even when there is no picture.
            ImagePrint = Me.PrintGetPicture("PictureBox2")
            If Not ImagePrint Is Nothing Then
                PictureWidth = 145
                PictureHeight = 74
                e.Graphics.DrawImage(ImagePrint, (30 + 70), 30, PictureWidth, PictureHeight)
            End If

            '--------------------------------------
            Dim pb As New cls_PropertyBag(Of String, String)
            Dim strFileOut As String

            ' Firmenname

            strFileOut = System.AppDomain.CurrentDomain.BaseDirectory
            ' settings.dat is looked up in the application's base directory. If it is missing, a
            ' default file is written there first, so the read below always has a file to load.
            strFileOut = strFileOut & "settings.dat"

            If Not File.Exists(strFileOut) Then
                Dim dlgEinst As New EinstellungenDialog()

                dlgEinst.ErzeugeStandardEinstellungsFile(strFileOut)
            End If

            ' The company name and the logo path are read from this bag with the key pairs
            ' ("Text", "FirmenName") and ("Text", "FirmenLogo").
            pb.ReadContentsFromFile(strFileOut)
            Text = pb.GetValue("Text", "FirmenName")
            ' The company name goes 5 mm from the left and 10 mm above the frame's lower edge.
            ' That is inside the 13 mm band below the footer rule at Bottom - 13.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, RectGrafik.Bottom - 10)

            'Firmenlogo

            Text = ""
            Dim FirmenLogoFile As String
            Dim PictureWidthReal, PictureHeightReal As Integer

            FirmenLogoFile = pb.GetValue("Text", "FirmenLogo")
            ' An empty logo path, or a path to a file that does not exist, skips the logo without
            ' any message.
            If FirmenLogoFile <> String.Empty Then
                If IO.File.Exists(FirmenLogoFile) Then
                    ImagePrint = New System.Drawing.Bitmap(FirmenLogoFile)
                    If Not ImagePrint Is Nothing Then
                        ' Converts pixels to millimetres from the image's own DPI. 254 / dpi gives
                        ' tenths of a millimetre per pixel, hence the division by 10. Example: 600
                        ' x 300 px at 96 dpi gives 158.75 x 79.375. Assigning to Integer rounds
                        ' this to 159 x 79 mm.
                        PictureWidth = ((254.0F / ImagePrint.HorizontalResolution) * ImagePrint.Width) / 10
                        PictureHeight = ((254.0F / ImagePrint.VerticalResolution) * ImagePrint.Height) / 10

                        ' The Real variables hold each scaled size; the working width and height
                        ' are overwritten with them after every scaling step.
                        PictureWidthReal = PictureWidth
                        PictureHeightReal = PictureHeight

                        ' The logo must fit a 50 x 30 mm box whose top-right corner sits 2 mm
                        ' inside the frame's top-right corner. A logo already that small is drawn
                        ' at its natural physical size.
                        If PictureWidth <= 50 And PictureHeight <= 30 Then
                            e.Graphics.DrawImage(ImagePrint, RectGrafik.Right - PictureWidth - 2, RectGrafik.Top + 2, PictureWidth, PictureHeight)
                        ElseIf PictureWidth > 50 Then
                            ' Wider than 50 mm: dividing both sides by PictureWidth / 50 makes the
                            ' width exactly 50 and keeps the aspect ratio. Continuing the 159 x 79
                            ' example, the factor is 3.18, giving 50 x 25 mm, so the height check
                            ' below does not trigger.
                            PictureWidthReal = PictureWidth / (PictureWidth / 50)
                            PictureHeightReal = PictureHeight / (PictureWidth / 50)
                            PictureWidth = PictureWidthReal
                            PictureHeight = PictureHeightReal
                            ' If the width-scaled height is still over 30 mm, a second scale
                            ' brings the height to 30. Example: 100 x 80 mm becomes 50 x 40, then
                            ' 38 x 30 after this step, because 37.5 rounds to the even 38.
                            If PictureHeight > 30 Then
                                PictureHeightReal = PictureHeight / (PictureHeight / 30)
                                PictureWidthReal = PictureWidth / (PictureHeight / 30)
                                PictureWidth = PictureWidthReal
                                PictureHeight = PictureHeightReal
                            End If
                            ' Drawn at the scaled size, again with 2 mm clearance from the frame's
                            ' top and right edges.
                            e.Graphics.DrawImage(ImagePrint, RectGrafik.Right - PictureWidth - 2, RectGrafik.Top + 2, PictureWidth, PictureHeight)
                        Else
                            '-2 weil sonst das Bild zu dicht an der Zeichenfläche liegt
                            If PictureHeight > 30 Then
                                ' Reached only when the width is 50 mm or less and the height is
                                ' over 30 mm. Both sides are divided by PictureHeight / 30, so the
                                ' height becomes exactly 30. Example: 40 x 60 mm becomes 20 x 30
                                ' mm.
                                PictureWidthReal = PictureWidth / (PictureHeight / 30)
                                PictureHeightReal = PictureHeight / (PictureHeight / 30)
                                PictureWidth = PictureWidthReal
                                PictureHeight = PictureHeightReal
                                If PictureWidthReal > 50 Then
                                    PictureHeightReal = PictureHeight / (PictureHeight / 50)
                                    PictureWidthReal = PictureWidth / (PictureHeight / 50) 'Höhenfaktor
                                    PictureWidth = PictureWidthReal
                                    PictureHeight = PictureHeightReal
                                End If
                                e.Graphics.DrawImage(ImagePrint, RectGrafik.Right - PictureWidth - 2, RectGrafik.Top + 2, PictureWidth, PictureHeight)
                            End If
                        End If
                    End If
                    ' Disposing releases the logo bitmap, which keeps its file open while it
                    ' exists. ImagePrint is reassigned from PrintGetPicture further down.
                    ImagePrint.Dispose()
                End If
            End If

            ' Printed 1 mm below the frame, in the strip left at the sheet bottom. It shows the
            ' current date and time in the current culture's format, followed by the selected
            ' tab's Name passed through GetFileNameWithoutPath.
            Text = Date.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, RectGrafik.Bottom + 1)

            Text = "AXLE-LOAD 2.0"
            ' The product name is right-aligned to end 1 mm beyond the frame's right edge. Its
            ' measured width in millimetres is subtracted from RectGrafik.Width + 1.
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 7)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), RectGrafik.Width + 1 - StringLaenge, RectGrafik.Bottom + 1)

            'Drucken der Überschrift
            Text = "Achslastberechnung  " & PrintGetLabel("Label1")
            ' Title 5 mm below the frame top, in 11 pt bold, with the text of Label1 appended.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, RectGrafik.Top + 5)

            '---Drucken der Kopfdaten------------------------------------------------

            Text = Me.PrintGetTextBox("TextKunde")
            ' Header block, all starting 5 mm from the left edge: TextKunde at 10 mm, TextFzg at
            ' 16 mm, the permissible loads at 20 mm, the Aufbau line at 25 mm and the Kran line at
            ' 30 mm below the frame top.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, RectGrafik.Top + 10)
            Text = Me.PrintGetTextBox("TextFzg")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, RectGrafik.Top + 16)
            TextZulVA = Me.PrintGetTextBox("TextZulVA")
            TextZulHA = Me.PrintGetTextBox("TextZulHA")
            TextZulHA2 = Me.PrintGetTextBox("TextZulHA2")
            TextZulGG = Me.PrintGetTextBox("TextZulGG")

            ' An empty permissible-load field prints as "____". The load line then keeps a visible
            ' gap before "kg" instead of running the captions together.
            If TextZulVA = String.Empty Then
                TextZulVA = "____"
            End If
            If TextZulHA = String.Empty Then
                TextZulHA = "____"
            End If
            If TextZulHA2 = String.Empty Then
                TextZulHA2 = "____"
            End If
            If TextZulGG = String.Empty Then
                TextZulGG = "____"
            End If

            ' All four permissible loads share one 8 pt line, separated by vertical bars. The text
            ' is not wrapped, so long values run to the right.
            Text = "Zul. Achslast VA: " & TextZulVA & " kg | Zul. Achslast 1. HA: " & TextZulHA & " kg | Zul. Achslast 2. HA: " & TextZulHA2 & " kg | Zul. GG: " & TextZulGG & " kg"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 20)
            Text = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, RectGrafik.Top + 25)
            Text = "Kran: " & PrintGetTextBox("TextKran")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, RectGrafik.Top + 30)

            '---Zeichnung
            'Werte zum Ausgleich nutzen
            Const Seitenabstand As Integer = 45

            Text = "Z =" & Chr(9) & "Mitte VA bis Aufbaubeginn"
            ' Legend of the sketch abbreviations, one row every 3 mm from 76 to 100 mm below the
            ' frame top (31 + Seitenabstand up to 55 + Seitenabstand). These rows do not subtract
            ' TabellenVersatz and keep their place when the table moves up.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 31 + Seitenabstand)
            Text = "AL =" & Chr(9) & "Aufbaulänge außen"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 34 + Seitenabstand)
            Text = "Y =" & Chr(9) & "Breite des Krans"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 37 + Seitenabstand)
            Text = "WB1 =" & Chr(9) & "Radstand von 1. - 2. Achse"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 40 + Seitenabstand)
            Text = "WB2 =" & Chr(9) & "Radstand von 2. - 3. Achse"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 43 + Seitenabstand)
            Text = "WBT =" & Chr(9) & "Theoretischer Radstand"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 46 + Seitenabstand)
            Text = "X1 =" & Chr(9) & "Schwerpunktsabstand von Mitte VA"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 49 + Seitenabstand)
            Text = "X2 =" & Chr(9) & "Schwerpunktsabstand vom theoretischen Radstand"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 52 + Seitenabstand)
            Text = "A =" & Chr(9) & "Schwerpunkt des Krans"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectGrafik.Top + 55 + Seitenabstand)

            '---Drucken der Darunter liegenden Felder
            Text = "Gewichte"
            ' The header row sits at 116 mm minus TabellenVersatz, with column headings starting at 5,
            ' 41, 123 and 195 mm.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, RectGrafik.Top + 71 + Seitenabstand - TabellenVersatz)
            Text = "Gesamt"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, RectGrafik.Top + 71 + Seitenabstand - TabellenVersatz)
            Text = "VA"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, RectGrafik.Top + 71 + Seitenabstand - TabellenVersatz)
            Text = "Hinterachsen gesamt"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 195, RectGrafik.Top + 71 + Seitenabstand - TabellenVersatz)

            ' Rule under the header row at 120 mm (75 + Seitenabstand), running from 5 mm to 20 mm
            ' short of the frame's right edge. It omits RectGrafik.Top, which is 0 here, so the
            ' result is the same as in the surrounding rows.
            e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 75 + Seitenabstand - TabellenVersatz, RectGrafik.Right - 20, 75 + Seitenabstand - TabellenVersatz)

            Text = Me.PrintGetLabel("Label80")
            ' Captions of the six weight rows, 4 mm apart from 120 to 140 mm. Every value column
            ' below uses the same y offsets, and that shared offset is what ties a value to its
            ' row.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectGrafik.Top + 75 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label85")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectGrafik.Top + 79 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label90")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectGrafik.Top + 83 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label95")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectGrafik.Top + 87 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label100")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectGrafik.Top + 91 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label105")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectGrafik.Top + 95 + Seitenabstand - TabellenVersatz)

            ' Second rule at 144 mm, under the sixth row and directly above the totals row at 145
            ' mm.
            e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 99 + Seitenabstand - TabellenVersatz, RectGrafik.Right - 20, 99 + Seitenabstand - TabellenVersatz)

            '---Drucken der Felder oben
            Text = Me.PrintGetLabel("Label115") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            ' Gesamt column: each weight gets " kg" appended and is right-aligned on x = 55 by
            ' subtracting its measured width. Example: a string measuring 12 mm starts at 43 mm
            ' and ends at 55 mm.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - StringLaenge, RectGrafik.Top + 75 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label113") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - StringLaenge, RectGrafik.Top + 79 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label111") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - StringLaenge, RectGrafik.Top + 83 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label109") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - StringLaenge, RectGrafik.Top + 87 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label77") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - StringLaenge, RectGrafik.Top + 91 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label73") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - StringLaenge, RectGrafik.Top + 95 + Seitenabstand - TabellenVersatz)

            '---Drucken der Gesamtsumme
            '--- Geändert 16.10.2009
            Dim lblGG As Label
            ' The label object is fetched rather than just its text, because its on-screen
            ' ForeColor decides how the total prints. Red on screen prints red with the
            ' PictureBox3 image; any other colour prints black.
            lblGG = Me.PrintGetLabelSelf("LabelGG")

            If lblGG.ForeColor <> Color.Red Then
                StringLaenge = e.Graphics.MeasureString(lblGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                e.Graphics.DrawString(lblGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - StringLaenge, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)
                Text = Me.PrintGetLabel("Label64")
                StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - StringLaenge, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                Text = Me.PrintGetLabel("Label65")
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
            Else
                StringLaenge = e.Graphics.MeasureString(lblGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                e.Graphics.DrawString(lblGG.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - StringLaenge, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)
                ImagePrint = Me.PrintGetPicture("PictureBox3")
                If Not ImagePrint Is Nothing Then
                    ' The image's left edge sits 6 mm left of where the total starts (49 versus 55
                    ' minus the width), placing it in front of the red figure. DrawImage without a
                    ' size draws it at the image's own physical size.
                    Dim iconX As Integer = 49 - StringLaenge
                    e.Graphics.DrawImage(ImagePrint, iconX, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)
                End If
                Text = Me.PrintGetLabel("Label64")
                StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - StringLaenge, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                Text = Me.PrintGetLabel("Label65")
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
            End If

            ' Percentage for the Gesamt column, left-aligned at 57 mm on the totals row, 2 mm
            ' right of the total that ends at 55 mm.
            Text = Me.PrintGetLabel("Label119") & "% " & Me.PrintGetLabel("Label117")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)

            '---Drucken der Spalten Gewichte hinten
            Text = Me.PrintGetLabel("Label127")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            ' Rows two to six each carry two more left-aligned texts in the Gesamt column, at 57
            ' and 85 mm; the first row has none.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectGrafik.Top + 79 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label132")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectGrafik.Top + 79 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label126")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectGrafik.Top + 83 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label131")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectGrafik.Top + 83 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label125")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectGrafik.Top + 87 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label130")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectGrafik.Top + 87 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label124")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectGrafik.Top + 91 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label129")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectGrafik.Top + 91 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label118")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectGrafik.Top + 95 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label128")
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectGrafik.Top + 95 + Seitenabstand - TabellenVersatz)

            Text = Me.PrintGetLabel("Label78") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            ' VA column: weights with " kg" right-aligned on x = 133, on the same six row offsets
            ' as the Gesamt column.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - StringLaenge, RectGrafik.Top + 75 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label83") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - StringLaenge, RectGrafik.Top + 79 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label88") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - StringLaenge, RectGrafik.Top + 83 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label93") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - StringLaenge, RectGrafik.Top + 87 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label98") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - StringLaenge, RectGrafik.Top + 91 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label103") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - StringLaenge, RectGrafik.Top + 95 + Seitenabstand - TabellenVersatz)

            Text = "Total:"
            ' Caption of the totals row at 145 mm, sharing its line with the three bold totals.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)

            '--- Geändert 16.10.2009
            Dim lblVA As Label
            ' Same colour rule as for the overall total, applied to the VA total right-aligned on
            ' 133 mm. Label57 and Label35 meet at 129 mm on the line below.
            lblVA = Me.PrintGetLabelSelf("LabelVA")

            'Achslast VA hinten 
            If lblVA.ForeColor <> Color.Red Then
                StringLaenge = e.Graphics.MeasureString(lblVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                e.Graphics.DrawString(lblVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - StringLaenge, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)
                Text = Me.PrintGetLabel("Label57")
                StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - StringLaenge, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                'Überhang VA
                Text = Me.PrintGetLabel("Label35")
                ' A Label35 text shorter than 20 characters is printed whole at 129 mm. From 20
                ' characters on it is split at commas. The first part stays on the 149 mm line;
                ' the second part goes red on the 153 mm line at 120 mm, with the PictureBox3
                ' image at 115 mm. Any further parts are not printed.
                If Text.Length < 20 Then
                    e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                Else
                    Dim strText As String() = Text.Split(",")
                    e.Graphics.DrawString(strText(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                    e.Graphics.DrawString(strText(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, RectGrafik.Top + 108 + Seitenabstand - TabellenVersatz)
                    ImagePrint = Me.PrintGetPicture("PictureBox3")
                    If Not ImagePrint Is Nothing Then
                        e.Graphics.DrawImage(ImagePrint, 115, (108 + Seitenabstand - TabellenVersatz))
                    End If
                End If
            Else
                StringLaenge = e.Graphics.MeasureString(lblVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                ' Red branch: the layout matches the black branch, but the total, Label57 and a
                ' short Label35 print red. The image sits 6 mm before the total (127 versus 133
                ' minus the width). A long Label35 is split the same way: first part black, second
                ' part red.
                e.Graphics.DrawString(lblVA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - StringLaenge, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)
                ImagePrint = Me.PrintGetPicture("PictureBox3")
                If Not ImagePrint Is Nothing Then
                    Dim iconX As Integer = 127 - StringLaenge
                    e.Graphics.DrawImage(ImagePrint, iconX, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)
                End If
                Text = Me.PrintGetLabel("Label57")
                StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - StringLaenge, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                Text = Me.PrintGetLabel("Label35")
                If Text.Length < 20 Then
                    e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                Else
                    Dim strText2 As String() = Text.Split(",")
                    e.Graphics.DrawString(strText2(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                    e.Graphics.DrawString(strText2(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, RectGrafik.Top + 108 + Seitenabstand - TabellenVersatz)
                    ImagePrint = Me.PrintGetPicture("PictureBox3")
                    If Not ImagePrint Is Nothing Then
                        e.Graphics.DrawImage(ImagePrint, 115, (108 + Seitenabstand - TabellenVersatz))
                    End If
                End If
            End If

            Text = Me.PrintGetLabel("LabelProzVA") & "% " & Me.PrintGetLabel("Label69")
            ' VA percentage at 135 mm, 2 mm right of the VA total ending at 133 mm.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)

            '---Dritte Spalte hinten
            Text = Me.PrintGetLabel("Label74") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            ' Hinterachsen column: weights with " kg" right-aligned on x = 216, on the same six
            ' row offsets.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - StringLaenge, RectGrafik.Top + 75 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label81") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - StringLaenge, RectGrafik.Top + 79 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label86") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - StringLaenge, RectGrafik.Top + 83 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label91") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - StringLaenge, RectGrafik.Top + 87 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label96") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - StringLaenge, RectGrafik.Top + 91 + Seitenabstand - TabellenVersatz)
            Text = Me.PrintGetLabel("Label101") & " kg"
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - StringLaenge, RectGrafik.Top + 95 + Seitenabstand - TabellenVersatz)

            '--- Geändert 16.10.2009
            'Achslast HA hinten
            Dim lblHA As Label
            lblHA = Me.PrintGetLabelSelf("LabelHA")

            ' Same colour rule for the Hinterachsen total. Label58 and Label53 meet at 212 mm.
            ' Unlike Label35, Label53 is always printed whole, with no splitting.
            If lblHA.ForeColor <> Color.Red Then
                StringLaenge = e.Graphics.MeasureString(lblHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                e.Graphics.DrawString(lblHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - StringLaenge, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)
                Text = Me.PrintGetLabel("Label58")
                StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - StringLaenge, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                'Überhang 3. Spalte
                Text = Me.PrintGetLabel("Label53")
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
            Else
                StringLaenge = e.Graphics.MeasureString(lblHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
                e.Graphics.DrawString(lblHA.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - StringLaenge, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)
                ImagePrint = Me.PrintGetPicture("PictureBox3")
                If Not ImagePrint Is Nothing Then
                    ' The image again goes 6 mm before the red total (210 versus 216 minus the
                    ' width), on the totals row.
                    Dim iconX As Integer = 210 - StringLaenge
                    e.Graphics.DrawImage(ImagePrint, iconX, (RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz))
                End If
                Text = Me.PrintGetLabel("Label58")
                StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 9)).Width
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - StringLaenge, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
                'Überhang 3. Spalte
                Text = Me.PrintGetLabel("Label53")
                e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, RectGrafik.Top + 104 + Seitenabstand - TabellenVersatz)
            End If

            Text = Me.PrintGetLabel("LabelProzHA") & "% " & Me.PrintGetLabel("Label68")
            ' Percentage at 218 mm, 2 mm right of the total ending at 216 mm.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, RectGrafik.Top + 100 + Seitenabstand - TabellenVersatz)

            'Rechte Spalte
            sfTextAusrichtung = New StringFormat
            ' A DrawString call that passes sfTextAusrichtung treats its x as the horizontal
            ' centre of the text. Calls without it still start the text at x.
            sfTextAusrichtung.Alignment = StringAlignment.Center

            Text = "VA"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 122.9, RectGrafik.Top + Seitenabstand + 46.7, sfTextAusrichtung)

            Text = "HA1"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 182.1, RectGrafik.Top + Seitenabstand + 46.7, sfTextAusrichtung)
            Text = "HA2"
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 202.9, RectGrafik.Top + Seitenabstand + 46.7, sfTextAusrichtung)

            Text = Me.PrintGetLabel("LabelZeichnungZ")
            ' Dimension values above the sketch at 30 mm (Seitenabstand - 15), centred at 127, 178
            ' and 233.5 mm. No sketch label subtracts TabellenVersatz, so they stay fixed relative
            ' to the sketch.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 127, RectGrafik.Top + Seitenabstand - 15, sfTextAusrichtung)
            Text = Me.PrintGetLabel("LabelZeichnungLaenge")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 178, RectGrafik.Top + Seitenabstand - 15, sfTextAusrichtung)
            Text = Me.PrintGetLabel("LabelZeichnungY")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 233.5, RectGrafik.Top + Seitenabstand - 15, sfTextAusrichtung)
            Text = Me.PrintGetLabel("LabelZeichnungA")
            ' LabelZeichnungA is right-aligned to end at 225 mm, 1.2 mm below the Seitenabstand
            ' line, by subtracting its measured width.
            StringLaenge = e.Graphics.MeasureString(Text, New Font("Microsoft Sans Serif", 8)).Width
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 225 - StringLaenge, RectGrafik.Top + Seitenabstand + 1.2)

            Text = Me.PrintGetLabel("Label33")
            ' Label33 is centred at 178 mm and 55.5 mm below the frame top, which is the same as
            ' Seitenabstand + 10.5.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 178, RectGrafik.Top + 55.5, sfTextAusrichtung)

            Text = Me.PrintGetLabel("Label61")
            ' Label61 is drawn in 7 pt at 132.5 mm on the 71.4 mm line. LabelZeichnungX1 is
            ' centred at 153 mm and LabelZeichnungX2 starts at 183 mm, both on the 65.8 mm line.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 132.5, RectGrafik.Top + Seitenabstand + 26.4)
            Text = Me.PrintGetLabel("LabelZeichnungX1")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 153, RectGrafik.Top + Seitenabstand + 20.8, sfTextAusrichtung)
            Text = Me.PrintGetLabel("LabelZeichnungX2")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 183, RectGrafik.Top + Seitenabstand + 20.8)

            Text = Me.PrintGetLabel("LabelZeichnungWB")
            ' Wheelbase values: WB is centred at 155 mm and WB2 at 192.5 mm on the 95.5 mm line,
            ' and WBT at 159 mm on the 99.5 mm line.
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 155, RectGrafik.Top + Seitenabstand + 50.5, sfTextAusrichtung)
            Text = Me.PrintGetLabel("LabelZeichnungWB2")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 192.5, RectGrafik.Top + Seitenabstand + 50.5, sfTextAusrichtung)
            Text = Me.PrintGetLabel("LabelZeichnungWBT")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 159, RectGrafik.Top + Seitenabstand + 54.5, sfTextAusrichtung)

            ' lblGG is reused here for the overhang label, because the total it held has already
            ' been printed.
            lblGG = Me.PrintGetLabelSelf("LabelZeichnungUeberhang")

            ' Overhang value centred at 219 mm, 96 mm below the frame top. When it is red on
            ' screen, the PictureBox3 image is drawn with its left edge at 219 mm and its top 6 mm
            ' higher, at 90 mm.
            If lblGG.ForeColor <> Color.Red Then
                e.Graphics.DrawString(lblGG.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 219, RectGrafik.Top + 51 + Seitenabstand, sfTextAusrichtung)
            Else
                e.Graphics.DrawString(lblGG.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 219, RectGrafik.Top + 51 + Seitenabstand, sfTextAusrichtung)
                ImagePrint = Me.PrintGetPicture("PictureBox3")
                If Not ImagePrint Is Nothing Then
                    e.Graphics.DrawImage(ImagePrint, 219, (RectGrafik.Top + 45 + Seitenabstand))
                End If
            End If

            ' Overhang percentage centred at 219 mm on the 99.5 mm line, directly under the
            ' overhang value.
            Text = Me.PrintGetLabel("LabelProzUeberhang") & " % " & Me.PrintGetLabel("Label63")
            e.Graphics.DrawString(Text, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 219, RectGrafik.Top + Seitenabstand + 54.5, sfTextAusrichtung)
        End With
        ' Exit Sub keeps the normal path from falling into L0, which would otherwise cancel a
        ' fully drawn page and show the error box.
        Exit Sub

L0:
        ' The handler sets e.Cancel, so the print job is cancelled and the partly drawn page
        ' is not output.
        e.Cancel = True
        ' Err.Description carries the message of the error that caused the jump, shown below the
        ' fixed failure text.
        MessageBox.Show("The printing operation failed..." & ControlChars.Cr & ControlChars.Cr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
