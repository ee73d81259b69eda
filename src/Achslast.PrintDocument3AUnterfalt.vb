' Draws the single printed page of the axle-load calculation for a vehicle with a front axle and
' two rear axles, working in millimetres from a moved origin. Page size and origin come from the
' form fields BlattBreite, BlattHoehe, offSetX and offSetY. Every printed value is read back from
' form controls by name through PrintGetLabel, PrintGetTextBox, PrintGetLabelSelf and
' PrintGetPicture, so those controls must already hold the current results when printing starts.
' Company name and logo path come from settings.dat beside the executable, which is created with
' defaults if it is absent. Totals whose on-screen label is red are printed in red, with the
' PictureBox3 image next to them.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports Microsoft.VisualBasic.Compatibility

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form



    ' *****************************************
    '  -------------------------------------------- 
    ' * -------------- PrintDocument ------------- *
    '  -------------------------------------------	
    Private Sub PrintDocument3AUnterfalt_PrintPage(ByVal sender As Object, _
      ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
      Handles PrintDocument3AUnterfalt.PrintPage
        ' Any runtime error in this handler jumps to PrintErr. The message box is shown, nothing
        ' after the failing step is drawn and the job is cancelled. e.HasMorePages is never set, so
        ' the job always ends after this one page.
        On Error GoTo PrintErr

        ' Form-level page counter, raised once for each PrintPage event; it is not reset anywhere
        ' in this handler.
        iCurrPage += 1

        Dim sPaintText As String = ""                                           ' Druck-Text
        Dim RectPage, RectRahmen As Rectangle                                   ' Rechtecke DinA4 + PageArea
        Dim bounds As Rectangle = e.MarginBounds                                ' Seiten-Dimensionen  310/473
        ' The origin sits 2 mm right of and 10 mm below the form's offsets, and every later
        ' coordinate is measured from that point.
        Dim dOffsetX As Double = Me.offSetX + 2                                 ' X-Nullpunkt Drucken
        Dim dOffsetY As Double = Me.offSetY + 10                                ' Y-Nullpunkt Drucken
        ' These locals shadow the form fields of the same name. Together with the origin shift,
        ' the frame's right edge lands at Me.BlattBreite - 3 and its bottom at Me.BlattHoehe - 5,
        ' whatever the offsets are. Example: with Me.BlattBreite 297 and offSetX 10, the width is
        ' 282 and the frame runs from 12 to 294.
        Dim BlattBreite As Double = Me.BlattBreite - Me.offSetX - 5             ' Druckbereich Breite
        Dim BlattHoehe As Double = Me.BlattHoehe - Me.offSetY - 15              ' Druckbereich HÃ¶he
        Dim zulVA, zulHA, zulHA2, zulGG As String                               ' Texte
        Dim StrFormat As StringFormat                                           ' Formatierung fÃ¼r DrawString()
        Dim iOffsetY As Int32                                                   ' zur Aufnahme des Y-Offstes (bei KÃ¶pfen mit FÃ¶rder usw.)

        Dim img As System.Drawing.Image = Nothing                               ' Bild (Grundriss)


        ' Rechtecke(Druckseite + Druckbereich) erzeugen (Auflistungsklasse Rectangle)
        RectPage.Width = Me.BlattBreite + 2
        ' The clip rectangle starts at (0,0) and is 2 mm larger than the stored sheet size. It is
        ' applied before TranslateTransform, so it is given in untranslated page coordinates.
        RectPage.Height = Me.BlattHoehe + 2
        ' RectRahmen keeps X and Y at 0. The Double sizes are rounded to whole millimetres when
        ' stored in the Integer fields of Rectangle.
        RectRahmen.Width = BlattBreite
        RectRahmen.Height = BlattHoehe

        ' From here on every coordinate, image size and pen width is in millimetres. Font sizes
        ' given without a unit stay in points, so text height does not depend on this setting.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip limits all later drawing to the sheet rectangle, and that includes the footer
        ' text placed just below the frame.
        e.Graphics.SetClip(RectPage)                                        ' Seite festlegen
        ' After this translation, (0,0) is the top-left corner of RectRahmen. So RectRahmen.Top is
        ' always 0, and an absolute value such as 120 - iOffsetY lines up with RectRahmen.Top + 120
        ' - iOffsetY.
        e.Graphics.TranslateTransform(dOffsetX, dOffsetY)                   ' Nullpunkt setzen


        ' Druckbereich zeichnen
        e.Graphics.DrawRectangle(New Pen(Drawing.Color.Black, 0.3F), RectRahmen)

        ' Trennlinie (ca. 15mm)
        e.Graphics.DrawLine(New Pen(Drawing.Color.Black, 0.3F), _
          0, RectRahmen.Bottom - 13, _
          RectRahmen.Width, RectRahmen.Bottom - 13)

        ' Versatz ermitteln (bei KÃ¶pfen mit FÃ¶rder etc.)
        iOffsetY = 0
        ' RectRahmen.Top is 0, so this tests whether 153 mm reaches below Bottom - 19. The
        ' overshoot is how far the weight table (rows 116 to 153) is pulled up, capped at 10 mm.
        ' Example: Bottom 165 gives 153 - 146 = 7, so every table row moves up 7 mm; Bottom 150
        ' would give 22, which is cut to 10.
        If (RectRahmen.Top + 153 > (RectRahmen.Bottom - 19)) Then
            iOffsetY = (RectRahmen.Top + 153) - (RectRahmen.Bottom - 19)
            If iOffsetY > 10 Then iOffsetY = 10
        End If


        ' Grundriss zeichnen
        img = PrintGetPicture("PictureBox2")
        ' When PrintGetPicture gives Nothing, the floor plan is skipped. Otherwise the image is
        ' stretched into a fixed 145 x 74 mm box at (100, 30), whatever its own aspect ratio, and
        ' the dimension labels drawn at the end of the handler are positioned over this box.
        If img IsNot Nothing Then
            Dim BildX, BildY As Integer
            BildX = 145
            BildY = 74
            e.Graphics.DrawImage(img, 100, 30, BildX, BildY)
        End If

        ' Gegenliste erstellen
        Dim list As New cls_PropertyBag(Of String, String)

        ' Dateinamen erstellen
        Dim Fullfilename As String = AppDomain.CurrentDomain.BaseDirectory & "settings.dat"

        ' existiert Datei 'settings' ?
        If (Not File.Exists(Fullfilename)) Then
            ' nein dann erzeugen
            Dim E1 As New EinstellungenDialog

            ' Datei neu erzeugen
            E1.ErzeugeStandardEinstellungsFile(Fullfilename)
        End If

        ' Einstellungsdatei einlesen
        list.ReadContentsFromFile(Fullfilename)


        ' Label Firmenname
        sPaintText = list.GetValue("Text", "FirmenName")
        ' The company name sits in the strip below the separator line drawn at Bottom - 13, 3 mm
        ' under that line.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 16, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Bottom - 10)


        ' Logo bzw. Firmenschriftzug einlesen und zeichnen
        sPaintText = ""                                                     ' zurÃ¼cksetzen auf NULL
        ' The FirmenLogo setting is used as the path of an image file. An empty value, or a path
        ' for which File.Exists returns False, means no logo is drawn and no error is raised.
        sPaintText = list.GetValue("Text", "FirmenLogo")

        If Not sPaintText = String.Empty Then                               ' Text ist nicht leer?
            If (System.IO.File.Exists(sPaintText)) Then                     ' Datei steht im Pfad nach ausgeben!
                ' Bild einlesen
                img = New Bitmap(sPaintText)

                If img IsNot Nothing Then
                    ' Pixel definierter DPI in Millimeter umrechnen!
                    Dim BildX, BildY As Integer
                    ' 254 / dpi gives tenths of a millimetre per pixel, so dividing the product by
                    ' 10 yields millimetres, and assigning the Double to an Integer rounds it.
                    ' Example: 600 px at 300 dpi gives 254 / 300 * 600 = 508, then 50.8, stored as
                    ' 51.
                    BildX = ((254 / img.HorizontalResolution) * img.Width) / 10
                    BildY = ((254 / img.VerticalResolution) * img.Height) / 10
                    Dim iNeueX As Integer = BildX                                   ' fÃ¼r evotl. neue Breite/HÃ¶he..
                    Dim iNeueY As Integer = BildY                                   ' ..und HÃ¶he/Breite

                    ' The logo box is at most 50 mm wide and 30 mm high and is anchored top-right,
                    ' 2 mm inside the frame's right and top edges. Only a logo within both limits
                    ' is drawn at its natural size.
                    If BildX <= 50 And BildY <= 30 Then                             ' passt GrÃ¶ÃŸe ?
                        e.Graphics.DrawImage(img, (RectRahmen.Right - BildX) - 2, RectRahmen.Top + 2, BildX, BildY)
                    Else
                        ' Width is checked first. The factor BildX / 50 brings the width to
                        ' exactly 50 and shrinks the height by the same factor. Example: 100 x 40
                        ' mm gives factor 2 and a result of 50 x 20 mm.
                        If BildX > 50 Then                                          ' Horizontal verskalieren
                            ' Skalierungsfaktor BreiteMax / Breite * Hoehe
                            iNeueX = BildX / (BildX / 50)                           ' Bildbreite: maximale Breite / (Bitmapbreite / Bitmaphoehe)
                            ' Both new sizes are worked out before BildX is overwritten, so both
                            ' use the same factor, based on the original width.
                            iNeueY = BildY / (BildX / 50)                           ' Bildhoehe in Relation zur Bitmapgroesse = moeglichst optimales Format
                            BildX = iNeueX
                            BildY = iNeueY

                            ' Sicherheitshalber das Bild noch vertikal prÃ¼fen, ob es nicht
                            ' ebenfalls zu groÃŸ ist, obwohl die Breite bereits verkleinert wurde
                            If iNeueY > 30 Then
                                ' A logo still taller than 30 mm is shrunk again by iNeueY / 30,
                                ' which sets the height to 30. Example: 100 x 80 becomes 50 x 40
                                ' after the first pass; 50 / (40 / 30) gives 37.5 for the width,
                                ' rounded to 38, and 30 for the height.
                                Dim iNeueY1 As Integer = iNeueY / (iNeueY / 30)
                                Dim iNeueX1 As Integer = iNeueX / (iNeueY / 30)
                                BildX = iNeueX1
                                BildY = iNeueY1
                            End If

                            ' Drawn at the scaled size and still right-aligned 2 mm inside the
                            ' frame, so a 50 mm wide logo starts at RectRahmen.Right - 52.
                            e.Graphics.DrawImage(img, (RectRahmen.Right - BildX) - 2, RectRahmen.Top + 2, BildX, BildY)

                        ElseIf BildY > 30 Then                                      ' Bild zu groÃŸ? vertikal verkleinern
                            ' Reached only when the width already fits, so the height alone is
                            ' brought to 30 mm and the width shrinks by the same factor. Example:
                            ' 40 x 60 mm gives factor 2 and a result of 20 x 30 mm.
                            iNeueX = BildX / (BildY / 30)                           ' Bildbreite in Relation zur Bitmapgroesse = moeglichst optimales Format
                            iNeueY = BildY / (BildY / 30)                           ' Bildhoehe: maximale HÃ¶he / (Bitmaphoehe / Bitmapbreite)
                            BildX = iNeueX
                            BildY = iNeueY

                            ' Sicherheitshalber das Bild noch horizontal prÃ¼fen
                            If iNeueX > 50 Then
                                Dim iNeueY1 As Integer = iNeueY / (iNeueY / 50)     ' Bildhoehe in Relation zur Bitmapgroesse = moeglichst optimales Format
                                Dim iNeueX1 As Integer = iNeueX / (iNeueY / 50)     ' Bildbreite  (am max. Rand)
                                BildX = iNeueX1
                                BildY = iNeueY1
                            End If

                            e.Graphics.DrawImage(img, (RectRahmen.Right - BildX) - 2, RectRahmen.Top + 2, BildX, BildY)
                        End If
                    End If
                    ' A Bitmap built from a file path keeps that file open until it is disposed.
                    ' After this call img must not be drawn again until it is reassigned, which
                    ' each later PrintGetPicture call does.
                    img.Dispose()
                End If
            End If
        End If

        ' Dateiname und Datum aufzeichnen
        sPaintText = DateTime.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        ' The timestamp and tab name are drawn 1 mm below the frame, outside RectRahmen but still
        ' inside the clip rectangle.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 7), _
          New SolidBrush(Drawing.Color.Black), 0, RectRahmen.Bottom + 1)

        ' Label Copyrights
        sPaintText = "AXLE-LOAD 2.0"
        ' sTextlaenge is a String holding the measured width in millimetres, and CDbl turns it
        ' back into a number. The text is placed so it ends 1 mm right of the area's right edge.
        Dim sTextlaenge As String = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 7)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 7), _
          New SolidBrush(Drawing.Color.Black), (RectRahmen.Width + 1) - CDbl(sTextlaenge), RectRahmen.Bottom + 1)

        ' Ãœberschrift Berechnung + Modell
        sPaintText = "Achslastberechnung  " & PrintGetLabel("Label17") & " " & PrintGetLabel("Label1")
        ' The title joins the fixed word with the texts of Label17 and Label1 and sits 5 mm below
        ' the frame top. The text lines beneath it follow at fixed offsets of 10, 16, 20, 25 and
        ' 30 mm.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 11, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 5)

        ' Kunde-Feld auslesen und eintragen
        sPaintText = PrintGetTextBox("TextKunde")
        ' Customer and vehicle number are taken straight from TextKunde and TextFzg with no empty
        ' check, so an empty box leaves its line blank.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 10), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 10)

        ' Fahrzeugnummer-Feld auslesen und eintragen
        sPaintText = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 10), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 16)

        ' Texte fÃ¼r Achslasten erzeugen
        zulVA = PrintGetTextBox("TextZulVA")
        zulHA = PrintGetTextBox("TextZulHA")
        zulHA2 = PrintGetTextBox("TextZulHA2")
        zulGG = PrintGetTextBox("TextZulGG")
        ' Each empty permitted-load field is replaced by four underscores. The joined line then
        ' keeps its layout, with a blank line left before each kg unit.
        If zulVA = String.Empty Then zulVA = "____"
        If zulHA = String.Empty Then zulHA = "____"
        If zulHA2 = String.Empty Then zulHA2 = "____"
        If zulGG = String.Empty Then zulGG = "____"
        sPaintText = "Zul. Achslast VA: " & zulVA & " kg | " & _
          "Zul. Achslast 1. HA: " & zulHA & " kg | " & _
          "Zul. Achslast 2. HA: " & zulHA2 & " kg | " & _
           "Zul. GG: " & zulGG & " kg"
        ' All four limits go on one 8-point line at 20 mm. No wrapping or width check is done, so
        ' long values simply extend the line to the right.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 20)

        ' Label Aufbau
        sPaintText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        ' The body type and tail-lift lines put a fixed caption in front of the text box contents.
        ' They sit 5 mm apart, at 25 and 30 mm.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 10), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 25)

        ' Label LadebordWand
        sPaintText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 10), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 30)

        ' Infotext Z 
        sPaintText = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        ' The legend lines for the drawing's abbreviations are stacked 3 mm apart, from 79 to 100
        ' mm. vbTab separates abbreviation and meaning, and these lines are not moved by iOffsetY.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 79)

        ' Infotext AL 
        sPaintText = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 82)

        ' Infotext WB1
        sPaintText = "WB1 =" & vbTab & "Radstand von 1. - 2. Achse"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 85)

        ' Infotext WB2
        sPaintText = "WB2 =" & vbTab & "Radstand von 2. - 3. Achse"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 88)

        ' Infotext WBT
        sPaintText = "WBT =" & vbTab & "Theoretischer Radstand"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 91)

        ' Infotext X1
        sPaintText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 94)

        ' Infotext X2
        sPaintText = "X2 =" & vbTab & "Schwerpunktsabstand vom theoretischen Radstand"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 97)

        ' Infotext A
        sPaintText = "A =" & vbTab & "Schwerpunkt der Ladebordwand"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 100)

        ' Label Gewichte
        sPaintText = "Gewichte"
        ' The header row and everything in the weight table below it is drawn at its nominal y
        ' minus iOffsetY. Column headers start at x 5, 41, 123 and 195.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 116 - iOffsetY)

        ' Label Gesamt
        sPaintText = "Gesamt"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), 5 + 36, RectRahmen.Top + 116 - iOffsetY)

        ' Label VA
        sPaintText = "VA"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), 118 + 5, RectRahmen.Top + 116 - iOffsetY)

        ' Label HA
        sPaintText = "Hinterachsen gesamt"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), 190 + 5, RectRahmen.Top + 116 - iOffsetY)


        ' -------------------------------------------------------------------------

        ' Linie
        e.Graphics.DrawLine(New Pen(Drawing.Color.Black, 0.2F), 5, 120 - iOffsetY, _
          RectRahmen.Right - 20, 120 - iOffsetY)


        ' Label Leergewicht
        sPaintText = PrintGetLabel("Label80")
        ' Row captions come from six labels in 4 mm steps, from 120 to 140. The matching values
        ' for the same rows are drawn further on, in column groups that end at 55, start at 57 and
        ' 85, and end at 133 and 216.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 120 - iOffsetY)

        ' Label LeergewichtVA
        sPaintText = PrintGetLabel("Label85")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 124 - iOffsetY)

        ' Label LeergewichtHA
        sPaintText = PrintGetLabel("Label90")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 128 - iOffsetY)

        ' Label BruttogewichtHA
        sPaintText = PrintGetLabel("Label95")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 132 - iOffsetY)

        ' Label Anhaengelast
        sPaintText = PrintGetLabel("Label100")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 136 - iOffsetY)

        ' Label Aufbaugewicht
        sPaintText = PrintGetLabel("Label105")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 140 - iOffsetY)

        ' Linie
        e.Graphics.DrawLine(New Pen(Drawing.Color.Black, 0.2F), 5, 144 - iOffsetY, _
          RectRahmen.Right - 20, 144 - iOffsetY)

        ' Label Leergewicht kg
        sPaintText = PrintGetLabel("Label115") & " kg"
        ' Right alignment: the measured width is subtracted from 55, so the text ends at x = 55.
        ' Example: a width of 12.4 mm starts the text at 42.6 mm. The same pattern is used with
        ' right edges 133 and 216 for the later columns.
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 55 - CDbl(sTextlaenge), RectRahmen.Top + 120 - iOffsetY)

        ' Label LeergewichtVA kg
        sPaintText = PrintGetLabel("Label113") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 55 - CDbl(sTextlaenge), RectRahmen.Top + 124 - iOffsetY)

        ' Label LeergewichtHA kg
        sPaintText = PrintGetLabel("Label111") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 55 - CDbl(sTextlaenge), RectRahmen.Top + 128 - iOffsetY)

        ' Label BruttogewichtHA kg
        sPaintText = PrintGetLabel("Label109") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 55 - CDbl(sTextlaenge), RectRahmen.Top + 132 - iOffsetY)

        ' Label AnhÃ¤ngelast kg
        sPaintText = PrintGetLabel("Label77") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 55 - CDbl(sTextlaenge), RectRahmen.Top + 136 - iOffsetY)

        ' Label Aufbaugewicht kg
        sPaintText = PrintGetLabel("Label73") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 55 - CDbl(sTextlaenge), RectRahmen.Top + 140 - iOffsetY)

        ' AnhÃ¤ngelast GG
        Dim Labelside As Label
        ' PrintGetLabelSelf returns the Label itself rather than just its text, so both Text and
        ' ForeColor can be read from it.
        Labelside = PrintGetLabelSelf("LabelGG")
        ' A red ForeColor on LabelGG selects the warning style, in which the total, its text pair
        ' and the PictureBox3 image are printed in red. Both branches put the bold total on row
        ' 145, ending at 55, and the Label64/Label65 pair on row 149.
        If Labelside.ForeColor <> Drawing.Color.Red Then
            sTextlaenge = e.Graphics.MeasureString(Labelside.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(Labelside.Text & " kg", _
              New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
              New SolidBrush(Drawing.Color.Black), 55 - CDbl(sTextlaenge), RectRahmen.Top + 145 - iOffsetY)


            ' AnhÃ¤ngelast GG Text
            sPaintText = PrintGetLabel("Label64")
            ' Label64 is right-aligned to end at 51 and Label65 starts at 51, so the two parts
            ' meet at that point.
            sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(sPaintText, _
             New Font("Microsoft Sans Serif", 9), _
             New SolidBrush(Drawing.Color.Black), 51 - CDbl(sTextlaenge), RectRahmen.Top + 149 - iOffsetY)

            ' AnhÃ¤ngelast GG Text(%)
            sPaintText = PrintGetLabel("Label65")
            e.Graphics.DrawString(sPaintText, _
             New Font("Microsoft Sans Serif", 9), _
             New SolidBrush(Drawing.Color.Black), 51, RectRahmen.Top + 149 - iOffsetY)

        Else
            ' The width is measured with the same bold font used for drawing, so the red total
            ' also ends exactly at 55 and the picture offset below can be derived from it.
            sTextlaenge = e.Graphics.MeasureString(Labelside.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(Labelside.Text & " kg", _
              New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
              New SolidBrush(Drawing.Color.Red), 55 - CDbl(sTextlaenge), RectRahmen.Top + 145 - iOffsetY)

            ' Bild rein
            img = PrintGetPicture("PictureBox3")
            If img IsNot Nothing Then
                ' The image starts 6 mm left of the bold total (49 against 55, minus the same
                ' width), and the Double result is rounded when assigned to the Integer. Example:
                ' a width of 20 mm places the image at 29. DrawImage without a size uses the
                ' image's own physical size.
                Dim iPosX As Integer = 49 - CDbl(sTextlaenge)
                e.Graphics.DrawImage(img, iPosX, RectRahmen.Top + 145 - iOffsetY)
            End If

            ' AnhÃ¤ngelast GG Text
            sPaintText = PrintGetLabel("Label64")
            sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(sPaintText, _
             New Font("Microsoft Sans Serif", 9), _
             New SolidBrush(Drawing.Color.Red), 51 - CDbl(sTextlaenge), RectRahmen.Top + 149 - iOffsetY)

            ' AnhÃ¤ngelast GG Text(%)
            sPaintText = PrintGetLabel("Label65")
            e.Graphics.DrawString(sPaintText, _
             New Font("Microsoft Sans Serif", 9), _
             New SolidBrush(Drawing.Color.Red), 51, RectRahmen.Top + 149 - iOffsetY)
        End If

        ' Label Anteil Leergewicht kg
        sPaintText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        ' The share text starts at 57, 2 mm right of the column that ends at 55.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57, RectRahmen.Top + 145 - iOffsetY)

        ' Label LeergewichtVA kg VA
        sPaintText = PrintGetLabel("Label127")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        ' The two shares in each row are left-aligned at 57 and 57 + 28 = 85, filling rows 124 to
        ' 140.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57, RectRahmen.Top + 124 - iOffsetY)

        ' Label LeergewichtVA kg HA1
        sPaintText = PrintGetLabel("Label132")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57 + 28, RectRahmen.Top + 124 - iOffsetY)

        ' Label LeergewichtHA kg VA
        sPaintText = PrintGetLabel("Label126")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57, RectRahmen.Top + 128 - iOffsetY)

        ' Label LeergewichtHA kg HA1
        sPaintText = PrintGetLabel("Label131")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57 + 28, RectRahmen.Top + 128 - iOffsetY)

        ' Label BruttoHA kg VA
        sPaintText = PrintGetLabel("Label125")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57, RectRahmen.Top + 132 - iOffsetY)

        ' Label BruttoHA kg HA1
        sPaintText = PrintGetLabel("Label130")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57 + 28, RectRahmen.Top + 132 - iOffsetY)

        ' Label Anhaengelast kg VA
        sPaintText = PrintGetLabel("Label124")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57, RectRahmen.Top + 136 - iOffsetY)

        ' Label Anhaengelast kg HA1
        sPaintText = PrintGetLabel("Label129")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57 + 28, RectRahmen.Top + 136 - iOffsetY)
        '----------------------------------
        ' Label Aufbaugewicht kg VA
        sPaintText = PrintGetLabel("Label118")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57, RectRahmen.Top + 140 - iOffsetY)

        ' Label Aufbaugewicht kg HA1
        sPaintText = PrintGetLabel("Label128")
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 57 + 28, RectRahmen.Top + 140 - iOffsetY)

        ' Label Leergewicht 
        sPaintText = PrintGetLabel("Label78") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        ' Third column: values end at x = 133, from row 120 to row 140.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 133 - CDbl(sTextlaenge), RectRahmen.Top + 120 - iOffsetY)

        ' Label LeergewichtVA 
        sPaintText = PrintGetLabel("Label83") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
         New Font("Microsoft Sans Serif", 9), _
         New SolidBrush(Drawing.Color.Black), 133 - CDbl(sTextlaenge), RectRahmen.Top + 124 - iOffsetY)

        ' Label LeergewichtHA 
        sPaintText = PrintGetLabel("Label88") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 133 - CDbl(sTextlaenge), RectRahmen.Top + 128 - iOffsetY)

        ' Label BruttogewichtHA 
        sPaintText = PrintGetLabel("Label93") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 133 - CDbl(sTextlaenge), RectRahmen.Top + 132 - iOffsetY)

        ' Label Anhaengelast 
        sPaintText = PrintGetLabel("Label98") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 133 - CDbl(sTextlaenge), RectRahmen.Top + 136 - iOffsetY)

        ' Label Aufbaugewicht  
        sPaintText = PrintGetLabel("Label103") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 133 - CDbl(sTextlaenge), RectRahmen.Top + 140 - iOffsetY)


        '-----------------------------------------------------------------------------------
        ' Label Total Leergewicht kg
        sPaintText = "Total:"
        ' Row 145 holds the caption, the three bold totals and their percentages; row 149 holds
        ' the result texts beneath them.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 5, RectRahmen.Top + 145 - iOffsetY)

        ' Label Total LeergewichtVA kg 
        Labelside = PrintGetLabelSelf("LabelVA")
        ' LabelVA follows the same red-or-black scheme as LabelGG, with the bold total ending at
        ' 133 and Label57 ending at 129.
        If Labelside.ForeColor <> Drawing.Color.Red Then
            sTextlaenge = e.Graphics.MeasureString(Labelside.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(Labelside.Text & " kg", _
              New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
              New SolidBrush(Drawing.Color.Black), 133 - CDbl(sTextlaenge), RectRahmen.Top + 145 - iOffsetY)

            ' Label Endergebnis VA kg
            sPaintText = PrintGetLabel("Label57")
            sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(sPaintText, _
              New Font("Microsoft Sans Serif", 9), _
              New SolidBrush(Drawing.Color.Black), 129 - CDbl(sTextlaenge), RectRahmen.Top + 149 - iOffsetY)

            ' Text
            sPaintText = PrintGetLabel("Label35")
            ' Label35 texts under 20 characters are drawn whole, starting at 129. Longer ones are
            ' split at commas: the first part stays on row 149 in black, and the second is drawn
            ' in red 4 mm lower and 9 mm further left, with the PictureBox3 image at x 115. The
            ' long form needs at least one comma; without one, arrSidename(1) raises an error and
            ' the handler cancels the job.
            If sPaintText.Length < 20 Then
                e.Graphics.DrawString(sPaintText, _
                  New Font("Microsoft Sans Serif", 9), _
                  New SolidBrush(Drawing.Color.Black), 129, RectRahmen.Top + 149 - iOffsetY)
            Else
                Dim arrSidename() As String = sPaintText.Split(",")
                e.Graphics.DrawString(arrSidename(0), _
                  New Font("Microsoft Sans Serif", 9), _
                  New SolidBrush(Drawing.Color.Black), 129, RectRahmen.Top + 149 - iOffsetY)
                e.Graphics.DrawString(arrSidename(1), _
                  New Font("Microsoft Sans Serif", 9), _
                  New SolidBrush(Drawing.Color.Red), 129 - 9, RectRahmen.Top + 149 + 4 - iOffsetY)
                img = PrintGetPicture("PictureBox3")
                ' The absolute y of 153 equals RectRahmen.Top + 153 because Top is 0. The image
                ' sits beside the red second text part.
                If img IsNot Nothing Then e.Graphics.DrawImage(img, 115, 153 - iOffsetY)
            End If
        Else
            sTextlaenge = e.Graphics.MeasureString(Labelside.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(Labelside.Text & " kg", _
              New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
              New SolidBrush(Drawing.Color.Red), 133 - CDbl(sTextlaenge), RectRahmen.Top + 145 - iOffsetY)

            ' Bild rein
            img = PrintGetPicture("PictureBox3")
            If img IsNot Nothing Then
                ' Same placement rule as the other totals: the image starts 6 mm left of the bold
                ' total, here 127 against 133.
                Dim iPos As Integer = 127 - CDbl(sTextlaenge)
                e.Graphics.DrawImage(img, iPos, RectRahmen.Top + 145 - iOffsetY)
            End If

            ' Label Endergebnis VA kg
            sPaintText = PrintGetLabel("Label57")
            sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(sPaintText, _
              New Font("Microsoft Sans Serif", 9), _
              New SolidBrush(Drawing.Color.Red), 129 - CDbl(sTextlaenge), RectRahmen.Top + 149 - iOffsetY)

            ' text
            sPaintText = PrintGetLabel("Label35")
            ' Short texts take the branch colour. The long form is drawn exactly as in the black
            ' branch, with the first part black and the second part red.
            If sPaintText.Length < 20 Then
                e.Graphics.DrawString(sPaintText, _
                  New Font("Microsoft Sans Serif", 9), _
                  New SolidBrush(Drawing.Color.Red), 129, RectRahmen.Top + 149 - iOffsetY)
            Else
                Dim arrSidename() As String = sPaintText.Split(",")
                e.Graphics.DrawString(arrSidename(0), _
                  New Font("Microsoft Sans Serif", 9), _
                  New SolidBrush(Drawing.Color.Black), 129, RectRahmen.Top + 149 - iOffsetY)
                e.Graphics.DrawString(arrSidename(1), _
                  New Font("Microsoft Sans Serif", 9), _
                  New SolidBrush(Drawing.Color.Red), 129 - 9, RectRahmen.Top + 149 + 4 - iOffsetY)
                img = PrintGetPicture("PictureBox3")
                If img IsNot Nothing Then e.Graphics.DrawImage(img, 115, 153 - iOffsetY)
            End If
        End If

        ' Label Total Leergewicht kg %
        sPaintText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        ' The front-axle percentage starts at 135, 2 mm right of the column edge at 133.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 135, RectRahmen.Top + 145 - iOffsetY)

        ' Label LeergewichtHA kg HA2
        sPaintText = PrintGetLabel("Label74") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        ' Fourth column group: values end at x = 216, from row 120 to row 140, below the header
        ' that starts at 195.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 216 - CDbl(sTextlaenge), RectRahmen.Top + 120 - iOffsetY)

        ' Label LeergewichtHA kg HA2
        sPaintText = PrintGetLabel("Label81") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 216 - CDbl(sTextlaenge), RectRahmen.Top + 124 - iOffsetY)

        ' Label BruttoHA kg HA2
        sPaintText = PrintGetLabel("Label86") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 216 - CDbl(sTextlaenge), RectRahmen.Top + 128 - iOffsetY)

        ' Label Anhaengelast kg HA2
        sPaintText = PrintGetLabel("Label91") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 216 - CDbl(sTextlaenge), RectRahmen.Top + 132 - iOffsetY)

        ' Label Aufbaugewicht kg HA2
        sPaintText = PrintGetLabel("Label96") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 216 - CDbl(sTextlaenge), RectRahmen.Top + 136 - iOffsetY)

        ' Endergebnis HA
        sPaintText = PrintGetLabel("Label101") & " kg"
        sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 216 - CDbl(sTextlaenge), RectRahmen.Top + 140 - iOffsetY)

        ' Total HA
        Labelside = PrintGetLabelSelf("LabelHA")
        ' Rear-axle total uses the same scheme: bold total ending at 216, picture at 210 minus its
        ' width in the red case, Label58 ending at 212 and Label53 starting there.
        If Labelside.ForeColor <> Drawing.Color.Red Then
            sTextlaenge = e.Graphics.MeasureString(Labelside.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(Labelside.Text & " kg", _
              New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
              New SolidBrush(Drawing.Color.Black), 216 - CDbl(sTextlaenge), RectRahmen.Top + 145 - iOffsetY)

            ' Label Anhaengelast kg HA2
            sPaintText = PrintGetLabel("Label58")
            sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(sPaintText, _
              New Font("Microsoft Sans Serif", 9), _
              New SolidBrush(Drawing.Color.Black), 212 - CDbl(sTextlaenge), RectRahmen.Top + 149 - iOffsetY)

            ' text
            sPaintText = PrintGetLabel("Label53")
            e.Graphics.DrawString(sPaintText, _
              New Font("Microsoft Sans Serif", 9), _
              New SolidBrush(Drawing.Color.Black), 212, RectRahmen.Top + 149 - iOffsetY)
        Else
            sTextlaenge = e.Graphics.MeasureString(Labelside.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
            e.Graphics.DrawString(Labelside.Text & " kg", _
              New Font("Microsoft Sans Serif", 9, FontStyle.Bold), _
              New SolidBrush(Drawing.Color.Red), 216 - CDbl(sTextlaenge), RectRahmen.Top + 145 - iOffsetY)

            ' Bild rein
            img = PrintGetPicture("PictureBox3")
            If img IsNot Nothing Then
                ' Example: a bold total 18 mm wide ends at 216, starts at 198, and puts the image
                ' at 192.
                Dim iPos As Integer = 210 - CDbl(sTextlaenge)
                e.Graphics.DrawImage(img, iPos, RectRahmen.Top + 145 - iOffsetY)
            End If

            ' Label Anhaengelast kg HA2
            sPaintText = PrintGetLabel("Label58")
            sTextlaenge = e.Graphics.MeasureString(sPaintText, New Font("Microsoft Sans Serif", 9)).Width
            e.Graphics.DrawString(sPaintText, _
              New Font("Microsoft Sans Serif", 9), _
              New SolidBrush(Drawing.Color.Red), 212 - CDbl(sTextlaenge), RectRahmen.Top + 149 - iOffsetY)

            ' text
            sPaintText = PrintGetLabel("Label53")
            e.Graphics.DrawString(sPaintText, _
              New Font("Microsoft Sans Serif", 9), _
              New SolidBrush(Drawing.Color.Red), 212, RectRahmen.Top + 149 - iOffsetY)
        End If

        ' Total % HA
        sPaintText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        ' The rear-axle percentage starts at 218, 2 mm right of the column edge at 216.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 9), _
          New SolidBrush(Drawing.Color.Black), 218, RectRahmen.Top + 145 - iOffsetY)

        ' Formatierung für DrawString erzeugen
        StrFormat = New StringFormat
        ' With Center alignment, the x passed to DrawString is the middle of the text, not its
        ' left edge. Each later call that passes StrFormat is centred; the two calls without it,
        ' for Label61 and LabelZeichnungX2, start at their x.
        StrFormat.Alignment = StringAlignment.Center

        ' ---------------------------------------------------------------------
        ' Grafik rechts oben
        sPaintText = "VA"
        ' The axle names sit on one line at 91.7 mm, inside the 30 to 104 mm band of the
        ' floor-plan image, centred at 122.9, 182.1 and 202.9 mm.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), _
          122.9, _
          RectRahmen.Top + 91.7, StrFormat)

        sPaintText = "HA1"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), _
          182.1, _
          RectRahmen.Top + 91.7, StrFormat)

        sPaintText = "HA2"
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), _
          202.9, _
          RectRahmen.Top + 91.7, StrFormat)

        ' The dimension labels use absolute positions written as sums. For example, 73 + 54 and 65
        ' - 35 put the Z value centred at (127, 30), the top edge of the floor-plan image. None of
        ' them is shifted by iOffsetY.
        sPaintText = PrintGetLabel("LabelZeichnungZ")
        e.Graphics.DrawString(sPaintText, _
         New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
         New SolidBrush(Drawing.Color.Black), _
         73 + 54, _
         RectRahmen.Top + 65 - 35, StrFormat)


        ' Elemente zeichnen mit allen aktuellen MaÃŸen
        sPaintText = PrintGetLabel("LabelZeichnungLaenge")
        ' The length value is centred at (183, 30), on the same line as Z.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), _
          73 + 110, _
          RectRahmen.Top + 65 - 35, StrFormat)

        sPaintText = PrintGetLabel("LabelZeichnungA")
        ' The A value is centred at (230.5, 63).
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), _
          73 + 157.5, _
          RectRahmen.Top + 98 - 35, StrFormat)

        sPaintText = PrintGetLabel("Label33")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), _
          73 + 111, _
          RectRahmen.Top + 90.5 - 35, StrFormat)

        sPaintText = PrintGetLabel("Label61")
        ' Drawn without StrFormat and in 7 point, so the text starts at x 132.5 instead of being
        ' centred there, at y 73.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 7), _
          New SolidBrush(Drawing.Color.Black), _
          59.5 + 73, _
          RectRahmen.Top + 108 - 35)

        sPaintText = PrintGetLabel("LabelZeichnungX1")
        ' The X1 value is centred at (153, 65); X2 follows at the same height with its left edge
        ' at 186.
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), _
          80 + 73, _
          RectRahmen.Top + 100 - 35, StrFormat)

        sPaintText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), _
          113 + 73, _
          RectRahmen.Top + 100 - 35)

        sPaintText = PrintGetLabel("LabelZeichnungWB")
        ' The two wheelbase values share the line at 95.5 mm, centred at 155 and 192.5; WBT sits 4
        ' mm lower, centred at 159.
        e.Graphics.DrawString(sPaintText, _
         New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
         New SolidBrush(Drawing.Color.Black), _
         82 + 73, _
         RectRahmen.Top + 130.5 - 35, StrFormat)

        sPaintText = PrintGetLabel("LabelZeichnungWB2")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), _
          119.5 + 73, _
          RectRahmen.Top + 130.5 - 35, StrFormat)

        sPaintText = PrintGetLabel("LabelZeichnungWBT")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
          New SolidBrush(Drawing.Color.Black), _
          86 + 73, _
          RectRahmen.Top + 134.5 - 35, StrFormat)

        ' The overhang value, centred at (219, 96), uses the red scheme as well. In the red case
        ' the PictureBox3 image is added with its top-left corner at (219, 90), on the value's
        ' centre line.
        Labelside = PrintGetLabelSelf("LabelZeichnungUeberhang")
        If Labelside.ForeColor <> Drawing.Color.Red Then
            e.Graphics.DrawString(Labelside.Text, _
              New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
              New SolidBrush(Drawing.Color.Black), _
              173 + 46, _
              RectRahmen.Top + 131 - 35, StrFormat)
        Else
            e.Graphics.DrawString(Labelside.Text, _
              New Font("Microsoft Sans Serif", 8, FontStyle.Bold), _
              New SolidBrush(Drawing.Color.Red), _
              173 + 46, _
              RectRahmen.Top + 131 - 35, StrFormat)

            ' Bild rein
            img = PrintGetPicture("PictureBox3")
            If img IsNot Nothing Then e.Graphics.DrawImage(img, 219, RectRahmen.Top + 90)
        End If

        ' The overhang percentage is centred at 219 like the value, 3.5 mm lower at 99.5.
        sPaintText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        e.Graphics.DrawString(sPaintText, _
          New Font("Microsoft Sans Serif", 8), _
          New SolidBrush(Drawing.Color.Black), _
          219, _
          RectRahmen.Top + 99.5, StrFormat)

        ' Exit Sub ends the normal path here, so a page drawn without error never reaches the
        ' PrintErr block below.
        Exit Sub
PrintErr:
        ' Fehler
        e.Cancel = True
        ' Err.Description holds the message of the runtime error that made On Error jump here, and
        ' the dialog appends it to its fixed text.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, _
          "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

End Class
