' Draws the one printed page of the axle-load result from the state of this form, with all
' coordinates in millimetres. The handler first sets the margins and the page frame from the class
' fields offSetX, offSetY, BlattBreite and BlattHoehe. It then places header data, a dimensioned
' vehicle drawing, a legend, a weight table and a footer at fixed offsets below the frame top.
' Almost every printed value is read from form controls by name through PrintGetLabel,
' PrintGetTextBox, PrintGetLabelSelf and PrintGetPicture. Company name and logo come from
' settings.dat in the application folder, which is created with defaults when it is missing. A
' result whose label is red on screen is printed red, with PictureBox3's image next to it as a
' marker.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports System.IO
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.Math

Partial Public Class Achslast
	Inherits System.Windows.Forms.Form

#Region "Druckausgabe"

    Private Sub PrintDocument3ALBW_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3ALBW.PrintPage
        ' Any runtime error jumps to errhand and the rest of the page is skipped. The handler
        ' then cancels the job, so the partly drawn page is not printed.
        On Error GoTo errhand

        ' iCurrPage is a class field that counts pages across calls, and it is raised before any
        ' drawing, so a page that later fails still counts. HasMorePages is never set here and
        ' keeps its default False, so every print job ends after this one page.
        iCurrPage = iCurrPage + 1

        ' Rand is the clip area. It stays at the untranslated origin and is the sheet size plus 2
        ' mm in each direction once PageUnit is switched to millimetres below.
        Dim Rand As Rectangle
        ' X and Y of Ausgaberechteck are never set and stay 0. After the translation its Top is
        ' therefore always 0 and its Bottom equals its Height, so each "Ausgaberechteck.Top + n"
        ' below is simply n millimetres under the shifted origin.
        Dim Ausgaberechteck As Rectangle
        Dim sText As String = ""
        Dim ZulVA As String
        Dim ZulHA As String
        Dim ZulHA2 As String
        Dim ZulGG As String
        Dim lblVA As Control
        Dim lblHA As Control
        ' sTextEx is a String but receives the Single widths from MeasureString and is then used
        ' in subtractions. Under Option Strict Off each use converts the value to text and back
        ' implicitly.
        Dim sTextEx As String
        Dim Pic As System.Drawing.Image = Nothing
        Dim AusgabeText As String
        Dim Bild As Image
        Dim BildBreitePx As Integer
        Dim BildHoehePx As Integer
        Dim BildAusgabeBreitePx As Integer
        Dim BildAusgabeHoehePx As Integer
        Dim BildAusgabeBreitePxNeu As Integer
        Dim BildAusgabeHoehePxNeu As Integer
        Dim BildEntfernung As Integer
        Dim iRandLinks As Double
        Dim iRandOben As Double
        Dim iRandRechts As Double
        Dim iRandUnten As Double
        Dim DatBasis As cls_PropertyBag(Of String, String)
        Dim DateiPfadEinstellungen As String
        Dim formEin As EinstellungenDialog
        Dim BasisDirectory As String
        Dim Einrueckung As Integer = 0

        ' The margins are derived from the class fields. Example with offSetX 5, offSetY 5,
        ' BlattBreite 297 and BlattHoehe 210: iRandLinks 7, iRandOben 15, iRandRechts 287 and
        ' iRandUnten 190.
        iRandLinks = offSetX + 2
        iRandOben = offSetY + 10
        iRandRechts = BlattBreite - offSetX - 5
        iRandUnten = BlattHoehe - offSetY - 15

        Rand.Width = BlattBreite + 2
        Rand.Height = BlattHoehe + 2
        ' The frame width is the right-margin value itself, not right minus left. Because the
        ' origin is shifted by iRandLinks, the frame's right edge falls at iRandLinks +
        ' iRandRechts on the sheet. The Doubles are rounded to Integer implicitly. With the
        ' example above, the frame is 287 x 190 mm and ends at 294 mm horizontally on the sheet.
        Ausgaberechteck.Width = iRandRechts
        Ausgaberechteck.Height = iRandUnten

        ' From here on every position, size and pen width is read in millimetres, so a 0.3 pen
        ' draws a 0.3 mm line.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        e.Graphics.SetClip(Rand)

        ' Called after SetClip, so the clip stays anchored at the page origin while all later
        ' drawing is shifted by the margins. iRandLinks is the horizontal shift here and iRandOben
        ' the vertical one.
        e.Graphics.TranslateTransform(iRandLinks, iRandOben) 'Rand oberer Druckrand

        'Seite drucken
        e.Graphics.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Black, 0.3), Ausgaberechteck)

        'komplette Seite mit Linie eingrenzen
        e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.3), 0, Ausgaberechteck.Bottom - 13, Ausgaberechteck.Width, Ausgaberechteck.Bottom - 13)

        'Ist Zeichnung zu groß für Seite
        Einrueckung = 0
        ' The lowest table row is drawn 153 mm below the frame top and should stay 19 mm above the
        ' frame bottom, which needs a frame at least 172 mm high. With a 165 mm frame the table
        ' moves up 153 - 146 = 7 mm. With a 150 mm frame the result would be 22 and is capped at
        ' 10, so no more than 10 mm of shift is ever applied.
        If Ausgaberechteck.Top + 153 > Ausgaberechteck.Bottom - 19 Then
            Einrueckung = Ausgaberechteck.Top + 153 - (Ausgaberechteck.Bottom - 19)
            If Einrueckung > 10 Then Einrueckung = 10
        End If

        ' The on-screen vehicle drawing is stretched into a fixed 145 x 74 mm box with its corner
        ' at (100, 30). The dimension and axle labels near the end of this handler are placed by
        ' fixed coordinates over that box, so moving or resizing it means moving them too. If no
        ' picture comes back, the labels are still printed.
        Pic = PrintGetPicture("PictureBox2")
        If Not Pic Is Nothing Then
            BildAusgabeBreitePxNeu = 145
            BildAusgabeHoehePxNeu = 74
            e.Graphics.DrawImage(Pic, 100, 30, BildAusgabeBreitePxNeu, BildAusgabeHoehePxNeu)
        End If

        ' The settings are loaded again for every printed page. When settings.dat is missing from
        ' the application folder, an EinstellungenDialog instance writes a default file first, so
        ' the read below has a file to load. A failure while writing or reading ends in errhand.
        DatBasis = New cls_PropertyBag(Of String, String)

        BasisDirectory = AppDomain.CurrentDomain.BaseDirectory
        DateiPfadEinstellungen = BasisDirectory & "settings.dat"
        If Not File.Exists(DateiPfadEinstellungen) = True Then
            formEin = New EinstellungenDialog
            formEin.ErzeugeStandardEinstellungsFile(DateiPfadEinstellungen)
        End If
        DatBasis.ReadContentsFromFile(DateiPfadEinstellungen)

        'Firmenname
        sText = DatBasis.GetValue("Text", "FirmenName")
        ' The company name from section "Text", key "FirmenName", is drawn 16 pt bold in the
        ' footer band 10 mm above the frame bottom, 5 mm from the left.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), _
              New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Bottom - 10)

        'Firmenlogo
        sText = ""
        ' The logo path comes from the same section. Nothing is drawn when the entry is empty or
        ' names no existing file.
        sText = DatBasis.GetValue("Text", "FirmenLogo")
        If sText <> String.Empty Then
            If File.Exists(sText) Then
                Bild = New System.Drawing.Bitmap(sText)
                If Not Bild Is Nothing Then
                    ' Converts pixels to millimetres: 254 / dpi * pixels / 10 equals pixels / dpi
                    ' * 25.4. Example: 300 x 150 pixels at 96 dpi give 254 / 96 * 300 / 10 =
                    ' 79.375, rounded to 79 mm wide, and 39.6875, rounded to 40 mm high.
                    BildAusgabeBreitePx = CInt(254 / Bild.HorizontalResolution * Bild.Width / 10)
                    BildAusgabeHoehePx = CInt(254 / Bild.VerticalResolution * Bild.Height / 10)

                    BildAusgabeBreitePxNeu = BildAusgabeBreitePx
                    BildAusgabeHoehePxNeu = BildAusgabeHoehePx

                    'Breite des Bildes zu groß gegenüber max-Werten
                    If BildAusgabeBreitePx <= 50 And BildAusgabeHoehePx <= 30 Then
                        ' The logo has to fit a 50 x 30 mm box in the frame's top right corner, 2
                        ' mm in from the right edge and 2 mm down from the top. An image already
                        ' within both limits is drawn at its natural millimetre size.
                        e.Graphics.DrawImage(Bild, Ausgaberechteck.Right - BildAusgabeBreitePx - 2, Ausgaberechteck.Top + 2, _
                            BildAusgabeBreitePx, BildAusgabeHoehePx)
                    ElseIf BildAusgabeBreitePx > 50 Then
                        ' A logo wider than 50 mm is scaled to exactly 50 mm wide with its aspect
                        ' ratio kept. "/" yields a Double, so the ratio keeps its fraction.
                        ' Continuing the example, 79 / 50 = 1.58, so 79 x 40 becomes 50 x CInt(40
                        ' / 1.58) = 50 x 25, which is within 30 mm and is drawn like that.
                        BildAusgabeBreitePxNeu = CInt(BildAusgabeBreitePx / (BildAusgabeBreitePx / 50))
                        BildAusgabeHoehePxNeu = CInt(BildAusgabeHoehePx / (BildAusgabeBreitePx / 50))
                        BildAusgabeBreitePx = BildAusgabeBreitePxNeu
                        BildAusgabeHoehePx = BildAusgabeHoehePxNeu
                        ' If the height is still above 30 mm after scaling to the width, the image
                        ' is scaled again to 30 mm high, which makes it narrower than 50 mm.
                        ' Example: 50 x 45 becomes CInt(50 / 1.5) x 30 = 33 x 30.
                        If BildAusgabeHoehePxNeu > 30 Then
                            BildHoehePx = CInt(BildAusgabeHoehePxNeu / (BildAusgabeHoehePxNeu / 30))
                            BildBreitePx = CInt(BildAusgabeBreitePxNeu / (BildAusgabeHoehePxNeu / 30))
                            BildAusgabeBreitePx = BildBreitePx
                            BildAusgabeHoehePx = BildHoehePx
                        End If
                        e.Graphics.DrawImage(Bild, Ausgaberechteck.Right - BildAusgabeBreitePx - 2, Ausgaberechteck.Top + 2, _
                           BildAusgabeBreitePx, BildAusgabeHoehePx)
                    ElseIf BildAusgabeHoehePx > 30 Then
                        ' This branch is reached only when the width is at most 50 mm and the
                        ' height is above 30 mm. The logo is scaled to 30 mm high with the same
                        ' ratio, so 40 x 60 mm becomes 20 x 30 mm.
                        BildAusgabeBreitePxNeu = CInt(BildAusgabeBreitePx / (BildAusgabeHoehePx / 30))
                        BildAusgabeHoehePxNeu = CInt(BildAusgabeHoehePx / (BildAusgabeHoehePx / 30))
                        BildAusgabeBreitePx = BildAusgabeBreitePxNeu
                        BildAusgabeHoehePx = BildAusgabeHoehePxNeu
                        If BildAusgabeBreitePxNeu > 50 Then
                            BildHoehePx = CInt(BildAusgabeHoehePxNeu / (BildAusgabeHoehePxNeu / 50))
                            BildBreitePx = CInt(BildAusgabeBreitePxNeu / (BildAusgabeHoehePxNeu / 50))
                            BildAusgabeBreitePx = BildBreitePx
                            BildAusgabeHoehePx = BildHoehePx
                        End If
                        e.Graphics.DrawImage(Bild, Ausgaberechteck.Right - BildAusgabeBreitePx - 2, Ausgaberechteck.Top + 2, _
                          BildAusgabeBreitePx, BildAusgabeHoehePx)
                    End If
                    ' Disposing releases the logo file, which GDI+ keeps open for as long as a
                    ' Bitmap built from a path is alive. This runs only when no error occurred
                    ' after loading.
                    Bild.Dispose()
                End If
            End If
        End If

        'Datum
        AusgabeText = Date.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        ' The current date and time in the current culture's format, followed by the selected
        ' tab's name passed through GetFileNameWithoutPath. The line is printed 1 mm below the
        ' frame, inside the bottom margin.
        e.Graphics.DrawString(AusgabeText, New System.Drawing.Font("Microsoft Sans Serif", 7), _
           New SolidBrush(System.Drawing.Color.Black), 0, Ausgaberechteck.Bottom + 1)
        'Versionsnummer
        sText = "AXLE-LOAD 2.0"
        ' The version text is right-aligned. Its measured width is subtracted from Width + 1, so
        ' the string ends 1 mm past the frame's right edge.
        Dim TextGroesse As SizeF = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 7))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 7), _
            New SolidBrush(System.Drawing.Color.Black), Ausgaberechteck.Width + 1 - sTextEx, Ausgaberechteck.Bottom + 1)

        'Achslast ausgeben
        sText = "Achslastberechnung  " & PrintGetLabel("Label1")
        ' The heading at the top left of the frame carries Label1's text after the fixed title.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), _
           New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 5)

        'Kunde in der 1. Zeile ausgeben
        sText = PrintGetTextBox("TextKunde")
        ' The customer and vehicle texts go on two lines at 10 and 16 mm below the frame top. They
        ' are printed as read, without any check for empty text.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 10), _
          New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 10)

        'Fahrzeug in der 2. Zeile ausgeben
        sText = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 10), _
            New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 16)

        'zul. Achslasten
        ZulVA = PrintGetTextBox("TextZulVA")
        ZulHA = PrintGetTextBox("TextZulHA")
        ZulHA2 = PrintGetTextBox("TextZulHA2")
        ZulGG = PrintGetTextBox("TextZulGG")

        ' An empty permitted load prints as four underscores in front of " kg" instead of a bare
        ' unit. The same rule is applied to each of the four fields.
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

        ' All four permitted loads share one 8 pt line at 20 mm with " | " separators. The line is
        ' not wrapped, so its length grows with the entered values.
        sText = "Zul. Achslast VA: " & ZulVA & " kg" & " | " & "Zul. Achslast 1. HA: " & ZulHA & " kg" & _
            " | " & "Zul. Achslast 2. HA: " & ZulHA2 & " kg" & " | " & "Zul. GG: " & ZulGG & " kg"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
            New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 20)

        'Aufbauart
        sText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        ' Body type and tail-lift text follow at 25 and 30 mm, each with its fixed prefix and the
        ' text box content.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 10), _
            New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 25)

        'Ladebordwand
        sText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 10), _
            New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 30)

        'Texte unter Grafik ausgeben
        sText = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        ' The legend explains the drawing's abbreviations in 3 mm steps from 76 to 100 mm below
        ' the frame top. vbTab separates each abbreviation from its explanation.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
            New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 76)
        sText = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
            New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 79)
        sText = "Y =" & vbTab & "Breite der Ladebordwand"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
            New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 82)
        sText = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
           New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 85)
        sText = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
           New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 88)
        sText = "WBT =" & vbTab & "Theoretischer Radstand"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
           New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 91)
        sText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
           New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 94)
        sText = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
           New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 97)
        sText = "A =" & vbTab & "Schwerpunkt der Ladebordwand"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
           New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 100)

        'Gewichte
        sText = "Gewichte"
        ' The header row of the weight table sits at 116 mm minus Einrueckung. Its captions start
        ' at 5, 41, 123 and 195 mm, above value columns that end at 55, 133 and 216 mm.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
           New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 116 - Einrueckung)
        sText = "Gesamt"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
           New SolidBrush(System.Drawing.Color.Black), 41, Ausgaberechteck.Top + 116 - Einrueckung)
        sText = "VA"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
           New SolidBrush(System.Drawing.Color.Black), 123, Ausgaberechteck.Top + 116 - Einrueckung)
        sText = "Hinterachsen gesamt"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
           New SolidBrush(System.Drawing.Color.Black), 195, Ausgaberechteck.Top + 116 - Einrueckung)

        ' The y value omits Ausgaberechteck.Top, which gives the same result because Top is 0. The
        ' rule stops 20 mm short of the frame's right edge, and a second rule at 144 closes the
        ' six rows.
        e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), 5, 120 - Einrueckung, _
                            Ausgaberechteck.Right - 20, 120 - Einrueckung)

        ' Six row names go at 4 mm steps from 120 to 140 mm. Every value column below reuses
        ' exactly these y positions, so adding a row means adding a matching entry in each column
        ' and moving the closing rule and total row.
        sText = PrintGetLabel("Label80")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 120 - Einrueckung)
        sText = PrintGetLabel("Label85")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 124 - Einrueckung)
        sText = PrintGetLabel("Label90")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 128 - Einrueckung)
        sText = PrintGetLabel("Label95")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 132 - Einrueckung)
        sText = PrintGetLabel("Label100")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 136 - Einrueckung)
        sText = PrintGetLabel("Label105")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 140 - Einrueckung)

        e.Graphics.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), 5, 144 - Einrueckung, _
                            Ausgaberechteck.Right - 20, 144 - Einrueckung)

        'Gewichte
        sText = PrintGetLabel("Label115") & " kg"
        ' Each value in the "Gesamt" column is right-aligned by subtracting its measured width
        ' from 55. Example: a string 12.4 mm wide starts at 42.6 mm and ends at 55 mm.
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 55 - sTextEx, Ausgaberechteck.Top + 120 - Einrueckung)
        sText = PrintGetLabel("Label113") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 55 - sTextEx, Ausgaberechteck.Top + 124 - Einrueckung)
        sText = PrintGetLabel("Label111") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 55 - sTextEx, Ausgaberechteck.Top + 128 - Einrueckung)
        sText = PrintGetLabel("Label109") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 55 - sTextEx, Ausgaberechteck.Top + 132 - Einrueckung)
        sText = PrintGetLabel("Label77") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 55 - sTextEx, Ausgaberechteck.Top + 136 - Einrueckung)
        sText = PrintGetLabel("Label73") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 55 - sTextEx, Ausgaberechteck.Top + 140 - Einrueckung)

        ' The total row follows the on-screen colour. A red ForeColor on LabelGG prints the total
        ' red with the PictureBox3 marker, and any other colour prints it black. lblHA is reused
        ' for LabelGG here and later for LabelHA and LabelZeichnungUeberhang.
        lblHA = PrintGetLabelSelf("LabelGG")

        If Not lblHA.ForeColor = Color.Red Then
            TextGroesse = e.Graphics.MeasureString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                         New SolidBrush(System.Drawing.Color.Black), 55 - sTextEx, Ausgaberechteck.Top + 145 - Einrueckung)

            ' Label64 is right-aligned to 51 mm and Label65 starts at 51 mm. On row 149 the two
            ' read as one text joined at that point, 4 mm left of the total's right edge.
            sText = PrintGetLabel("Label64")
            TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            sTextEx = TextGroesse.Width

            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Black), 51 - sTextEx, Ausgaberechteck.Top + 149 - Einrueckung)
            sText = PrintGetLabel("Label65")
            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Black), 51, Ausgaberechteck.Top + 149 - Einrueckung)

        Else
            TextGroesse = e.Graphics.MeasureString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                         New SolidBrush(System.Drawing.Color.Red), 55 - sTextEx, Ausgaberechteck.Top + 145 - Einrueckung)

            Pic = PrintGetPicture("PictureBox3")
            If Not Pic Is Nothing Then
                ' The marker's left edge is 6 mm left of where the total starts, since the text
                ' starts at 55 - width and the image at 49 - width. No size is given, so DrawImage
                ' uses the image's own physical size.
                BildEntfernung = 49 - sTextEx
                e.Graphics.DrawImage(Pic, BildEntfernung, Ausgaberechteck.Top + 145 - Einrueckung)
            End If

            sText = PrintGetLabel("Label64")
            TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Red), 51 - sTextEx, Ausgaberechteck.Top + 149 - Einrueckung)
            sText = PrintGetLabel("Label65")
            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Red), 51, Ausgaberechteck.Top + 149 - Einrueckung)
        End If

        ' The percentage and Label117 start at 57 mm, 2 mm right of the total's right edge, on the
        ' total row.
        sText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 57, Ausgaberechteck.Top + 145 - Einrueckung)

        ' Two further text columns start at 57 and 85 mm for rows 124 to 140. These strings are
        ' left-aligned, so their measured widths play no part in their placement.
        sText = PrintGetLabel("Label127")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 57, Ausgaberechteck.Top + 124 - Einrueckung)
        sText = PrintGetLabel("Label132")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 85, Ausgaberechteck.Top + 124 - Einrueckung)
        sText = PrintGetLabel("Label126")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 57, Ausgaberechteck.Top + 128 - Einrueckung)
        sText = PrintGetLabel("Label131")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 85, Ausgaberechteck.Top + 128 - Einrueckung)
        sText = PrintGetLabel("Label125")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 57, Ausgaberechteck.Top + 132 - Einrueckung)
        sText = PrintGetLabel("Label130")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 85, Ausgaberechteck.Top + 132 - Einrueckung)
        sText = PrintGetLabel("Label124")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 57, Ausgaberechteck.Top + 136 - Einrueckung)
        sText = PrintGetLabel("Label129")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 85, Ausgaberechteck.Top + 136 - Einrueckung)
        sText = PrintGetLabel("Label118")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 57, Ausgaberechteck.Top + 140 - Einrueckung)
        sText = PrintGetLabel("Label128")
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 85, Ausgaberechteck.Top + 140 - Einrueckung)

        ' The VA column uses the same rows as the total column, right-aligned to 133 mm.
        sText = PrintGetLabel("Label78") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 133 - sTextEx, Ausgaberechteck.Top + 120 - Einrueckung)
        sText = PrintGetLabel("Label83") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 133 - sTextEx, Ausgaberechteck.Top + 124 - Einrueckung)
        sText = PrintGetLabel("Label88") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 133 - sTextEx, Ausgaberechteck.Top + 128 - Einrueckung)
        sText = PrintGetLabel("Label93") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 133 - sTextEx, Ausgaberechteck.Top + 132 - Einrueckung)
        sText = PrintGetLabel("Label98") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 133 - sTextEx, Ausgaberechteck.Top + 136 - Einrueckung)
        sText = PrintGetLabel("Label103") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
            New SolidBrush(System.Drawing.Color.Black), 133 - sTextEx, Ausgaberechteck.Top + 140 - Einrueckung)

        ' "Total:" names the total row at 145 mm, which all three total values share.
        sText = "Total:"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
           New SolidBrush(System.Drawing.Color.Black), 5, Ausgaberechteck.Top + 145 - Einrueckung)

        ' LabelVA gets the same red check as the total. Here the value ends at 133 mm, the joined
        ' texts meet at 129 mm and the marker's left edge is 6 mm left of the value.
        lblVA = PrintGetLabelSelf("LabelVA")

        If Not lblVA.ForeColor = Color.Red Then
            TextGroesse = e.Graphics.MeasureString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                         New SolidBrush(System.Drawing.Color.Black), 133 - sTextEx, Ausgaberechteck.Top + 145 - Einrueckung)

            sText = PrintGetLabel("Label57")
            TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Black), 129 - sTextEx, Ausgaberechteck.Top + 149 - Einrueckung)
            ' A Label35 text of up to 19 characters fits on row 149 at 129 mm. A longer one is
            ' split at commas: the first part stays on row 149 and the second goes red onto the
            ' extra row at 153 mm, from 120 mm, with the marker at 115 mm. That 153 mm row is the
            ' one the Einrueckung check at the top makes room for. Only parts 0 and 1 are printed.
            ' A text of 20 or more characters without a comma gives a one-element array, Text(1)
            ' raises an error and errhand cancels the page.
            sText = PrintGetLabel("Label35")
            If sText.Length < 20 Then
                e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(System.Drawing.Color.Black), 129, Ausgaberechteck.Top + 149 - Einrueckung)
            Else
                Dim Text() As String = sText.Split(",")
                e.Graphics.DrawString(Text(0), New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(System.Drawing.Color.Black), 129, Ausgaberechteck.Top + 149 - Einrueckung)
                e.Graphics.DrawString(Text(1), New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(System.Drawing.Color.Red), 120, Ausgaberechteck.Top + 153 - Einrueckung)
                Pic = PrintGetPicture("PictureBox3")
                If Not Pic Is Nothing Then
                    ' The y value again omits Ausgaberechteck.Top, which is 0, so the marker lines
                    ' up with the second-part row at 153 mm.
                    e.Graphics.DrawImage(Pic, 115, 153 - Einrueckung)
                End If
            End If
        Else
            TextGroesse = e.Graphics.MeasureString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(lblVA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                         New SolidBrush(System.Drawing.Color.Red), 133 - sTextEx, Ausgaberechteck.Top + 145 - Einrueckung)

            Pic = PrintGetPicture("PictureBox3")
            If Not Pic Is Nothing Then
                ' The marker is placed 6 mm left of the red VA value's start (127 - width against
                ' 133 - width), on the total row.
                BildEntfernung = 127 - sTextEx
                e.Graphics.DrawImage(Pic, BildEntfernung, Ausgaberechteck.Top + 145 - Einrueckung)
            End If

            sText = PrintGetLabel("Label57")
            TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Red), 129 - sTextEx, Ausgaberechteck.Top + 149 - Einrueckung)
            ' Same length and comma rule for Label35 as in the black branch above, with the same
            ' row positions.
            sText = PrintGetLabel("Label35")
            If sText.Length < 20 Then
                e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(System.Drawing.Color.Red), 129, Ausgaberechteck.Top + 149 - Einrueckung)
            Else
                Dim Text() As String = sText.Split(",")
                e.Graphics.DrawString(Text(0), New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(System.Drawing.Color.Black), 129, Ausgaberechteck.Top + 149 - Einrueckung)
                e.Graphics.DrawString(Text(1), New System.Drawing.Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(System.Drawing.Color.Red), 120, Ausgaberechteck.Top + 153 - Einrueckung)
                Pic = PrintGetPicture("PictureBox3")
                If Not Pic Is Nothing Then
                    e.Graphics.DrawImage(Pic, 115, 153 - Einrueckung)
                End If
            End If
        End If

        ' The VA percentage and Label69 start at 135 mm, 2 mm right of the VA total.
        sText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 135, Ausgaberechteck.Top + 145 - Einrueckung)

        ' The column for all rear axles is right-aligned to 216 mm, on the same six rows.
        sText = PrintGetLabel("Label74") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
           New SolidBrush(System.Drawing.Color.Black), 216 - sTextEx, Ausgaberechteck.Top + 120 - Einrueckung)
        sText = PrintGetLabel("Label81") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
           New SolidBrush(System.Drawing.Color.Black), 216 - sTextEx, Ausgaberechteck.Top + 124 - Einrueckung)
        sText = PrintGetLabel("Label86") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
           New SolidBrush(System.Drawing.Color.Black), 216 - sTextEx, Ausgaberechteck.Top + 128 - Einrueckung)
        sText = PrintGetLabel("Label91") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
           New SolidBrush(System.Drawing.Color.Black), 216 - sTextEx, Ausgaberechteck.Top + 132 - Einrueckung)
        sText = PrintGetLabel("Label96") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
           New SolidBrush(System.Drawing.Color.Black), 216 - sTextEx, Ausgaberechteck.Top + 136 - Einrueckung)
        sText = PrintGetLabel("Label101") & " kg"
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
           New SolidBrush(System.Drawing.Color.Black), 216 - sTextEx, Ausgaberechteck.Top + 140 - Einrueckung)

        ' LabelHA is handled like LabelVA, with the value ending at 216 mm, the joined texts
        ' meeting at 212 mm and the marker at 210 minus the value width.
        lblHA = PrintGetLabelSelf("LabelHA")

        If Not lblHA.ForeColor = Color.Red Then
            TextGroesse = e.Graphics.MeasureString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                         New SolidBrush(System.Drawing.Color.Black), 216 - sTextEx, Ausgaberechteck.Top + 145 - Einrueckung)

            sText = PrintGetLabel("Label58")
            TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Black), 212 - sTextEx, Ausgaberechteck.Top + 149 - Einrueckung)
            sText = PrintGetLabel("Label53")
            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Black), 212, Ausgaberechteck.Top + 149 - Einrueckung)

        Else
            TextGroesse = e.Graphics.MeasureString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(lblHA.Text & " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
                         New SolidBrush(System.Drawing.Color.Red), 216 - sTextEx, Ausgaberechteck.Top + 145 - Einrueckung)

            Pic = PrintGetPicture("PictureBox3")
            If Not Pic Is Nothing Then
                BildEntfernung = 210 - sTextEx
                e.Graphics.DrawImage(Pic, BildEntfernung, Ausgaberechteck.Top + 145 - Einrueckung)
            End If

            sText = PrintGetLabel("Label58")
            TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9))
            sTextEx = TextGroesse.Width
            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Red), 212 - sTextEx, Ausgaberechteck.Top + 149 - Einrueckung)
            sText = PrintGetLabel("Label53")
            e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
              New SolidBrush(System.Drawing.Color.Red), 212, Ausgaberechteck.Top + 149 - Einrueckung)
        End If

        ' The rear-axle percentage and Label68 start at 218 mm, 2 mm right of the rear-axle total.
        sText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 9), _
          New SolidBrush(System.Drawing.Color.Black), 218, Ausgaberechteck.Top + 145 - Einrueckung)

        'Zeichung mit Überhang und Zeichnung mit Mittelachs-Ausleger im Diagramm
        Dim oFormatZ As New StringFormat()
        ' With centre alignment, the x given to DrawString is the horizontal centre of the string.
        ' Labels drawn with oFormatZ therefore stay centred on their axle or dimension line at any
        ' length, while strings drawn without it start at x.
        oFormatZ.Alignment = StringAlignment.Center

        ' The axle names are centred under the axles of the drawing placed at (100, 30): VA at
        ' 122.9, HA1 at 182.1 and HA2 at 202.9 mm, all 91.7 mm below the frame top.
        sText = "VA"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 122.9, Ausgaberechteck.Top + 91.7, oFormatZ)

        sText = "HA1"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 182.1, Ausgaberechteck.Top + 91.7, oFormatZ)

        sText = "HA2"
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 202.9, Ausgaberechteck.Top + 91.7, oFormatZ)

        'Aufbaulänge Z
        sText = PrintGetLabel("LabelZeichnungZ")
        ' The Z, AL and Y dimension values sit on the drawing's top edge at 30 mm, centred at 127,
        ' 183 and 239 mm.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 127, Ausgaberechteck.Top + 30, oFormatZ)

        'Aufbaulänge AL
        sText = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 183, Ausgaberechteck.Top + 30, oFormatZ)

        'Aufbaulänge Y
        sText = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 239, Ausgaberechteck.Top + 30, oFormatZ)
        'Benötigt damit der Ladebordwandschwerpunkt in Bezug zur VA an korrekter Stelle steht
        sText = PrintGetLabel("LabelZeichnungA")
        ' LabelZeichnungA is right-aligned so that it ends at 235.6 mm. Its width is measured with
        ' the regular 8 pt font but the text is drawn bold.
        TextGroesse = e.Graphics.MeasureString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8))
        sTextEx = TextGroesse.Width
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 235.6 - sTextEx, Ausgaberechteck.Top + 62)

        'Radstand
        sText = PrintGetLabel("Label33")
        ' The wheelbase text from Label33 is centred at 184 mm, 55.5 mm down, in regular 8 pt.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
            New SolidBrush(System.Drawing.Color.Black), 184, Ausgaberechteck.Top + 55.5, oFormatZ)

        'X1
        sText = PrintGetLabel("Label61")
        ' Label61 is drawn left-aligned at 132.5 mm in 7 pt, the smallest text inside the drawing.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 7), _
            New SolidBrush(System.Drawing.Color.Black), 132.5, Ausgaberechteck.Top + 73)

        'X2
        sText = PrintGetLabel("LabelZeichnungX1")
        ' X1 is centred at 153 mm. X2 on the same line is drawn without oFormatZ, so it starts at
        ' 186 mm instead of being centred.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 153, Ausgaberechteck.Top + 65, oFormatZ)
        sText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 186, Ausgaberechteck.Top + 65)
        'WB
        sText = PrintGetLabel("LabelZeichnungWB")
        ' WB and WB2 are centred at 155 and 192.5 mm on the 95.5 mm line. WBT is centred at 159 mm
        ' one line lower, at 99.5.
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 155, Ausgaberechteck.Top + 95.5, oFormatZ)
        sText = PrintGetLabel("LabelZeichnungWB2")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 192.5, Ausgaberechteck.Top + 95.5, oFormatZ)
        'WBT
        sText = PrintGetLabel("LabelZeichnungWBT")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 159, Ausgaberechteck.Top + 99.5, oFormatZ)

        'Überhang bei Zeichung mit Kippsicherung wird rot ausgegeben
        lblHA = PrintGetLabelSelf("LabelZeichnungUeberhang")
        ' The overhang value is centred at 219 mm and follows the label's on-screen colour. In the
        ' red case the marker's left edge is at the text centre, 6 mm above the text line.
        If Not lblHA.ForeColor = Color.Red Then
            e.Graphics.DrawString(lblHA.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Black), 219, Ausgaberechteck.Top + 96, oFormatZ)
        Else
            e.Graphics.DrawString(lblHA.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
            New SolidBrush(System.Drawing.Color.Red), 219, Ausgaberechteck.Top + 96, oFormatZ)

            Pic = PrintGetPicture("PictureBox3")
            If Not Pic Is Nothing Then
                e.Graphics.DrawImage(Pic, 219, Ausgaberechteck.Top + 90)
            End If
        End If

        ' The overhang percentage and Label63 are centred under the overhang value at 99.5 mm.
        sText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        e.Graphics.DrawString(sText, New System.Drawing.Font("Microsoft Sans Serif", 8), _
            New SolidBrush(System.Drawing.Color.Black), 219, Ausgaberechteck.Top + 99.5, oFormatZ)

        ' Leaves before the label so that a page drawn without error does not run into errhand and
        ' get cancelled.
        Exit Sub
errhand:
        e.Cancel = True
        ' Err.Description carries the message of the error that jumped here, such as the index
        ' error from the Label35 split, and is shown after two line breaks.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, _
        "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region 'Druckausgabe
End Class
