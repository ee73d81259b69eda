' Prints a single page of an axle-load report for the Achslast form, drawing in millimetres inside
' a frame whose position and size come from the shared fields offSetX, offSetY, BlattBreite and
' BlattHoehe. The page shows a vehicle picture, a footer with the company name and an optional
' logo, header lines built from form text boxes, a legend, and a weights table. The table has a
' total, a VA and an HA column, with a totals row whose colour follows the ForeColor of a form
' label. All values are text fetched by control name through the PrintGet* helpers, so the
' printout mirrors whatever the form currently displays. Any runtime error jumps to a single
' handler that cancels the print job.
Imports System.Math
Imports System.IO

Partial Public Class Achslast
  Inherits System.Windows.Forms.Form


  ''' <summary>
  ''' Runs once for each page the document requests and never sets e.HasMorePages, so it stays False
  ''' and the document ends after this one page.
  ''' </summary>
  Private Sub PrintDocument2ASattel_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2ASattel.PrintPage

    ' Every later failure goes to Err_Handler, which cancels the page. That covers a settings file
    ' that cannot be read, a logo file that cannot be loaded, or a missing array element.
    On Error GoTo Err_Handler

    ' PrintPage-Ereignis wird ausgelöst, wenn die Druckkomponente Informationen zur
    ' Druckausgabe anfordert. Verwenden Sie dieses Ereignis, um die einzelnen Seiten zu drucken
    ' e kapselt alle Informationen zur Seite, die gedruckt werden soll.
    ' PageUnit ist Pixel, soll aber auf Millimeter eingestellt werden
    Dim PrintText As String = ""

    ' Advances the shared page counter; nothing else in this method reads it.
    iCurrPage += 1

    ' Vertical shift in millimetres that is subtracted from every row of the lower table, in the
    ' range 0 to 10.
    Dim TabellenVersatz As Integer

    ' Holds the key/value settings read from settings.dat, which supply the company name and the
    ' logo path for the footer.
    Dim MyPropertyBag As cls_PropertyBag(Of String, String)
    ' Receives the total labels themselves rather than their text, because the code needs both
    ' their Text and their ForeColor.
    Dim CL As Label

    Dim PageSpace As Rectangle = e.MarginBounds
    ' Only Width and Height are set, so X and Y stay 0 and the clip starts at the untranslated
    ' origin.
    Dim MonitorRect As Rectangle
    ' Only Width and Height are set, so DrawRect.Left and DrawRect.Top stay 0 after the origin is
    ' translated. This is why later code can mix DrawRect.Top + n with plain n for the same row.
    Dim DrawRect As Rectangle
    Dim SettingsPath As String
    Dim TextBreite As String

#Region "Reifengroesse"

    Dim VersionBreite As String
    Dim MsgInfoSize As SizeF

#End Region

    Dim ZulVA As String
    Dim ZulHA As String
    Dim ZulGG As String


#Region "Grafikvariablen"
    Dim CurrentPic As System.Drawing.Image = Nothing
    Dim BmpLogoX As Integer
    Dim BmpLogoY As Integer
#End Region
    Dim BmpWidth As Integer
    Dim BmpHeight As Integer
    Dim StringSizeZeichText As SizeF
    Dim StringSizezeilText As SizeF

    ' Receives the parts of Label35's text after it is split at commas.
    Dim viArr() As String
    Dim sFormat As StringFormat

    ' Standard-Housekeeping-Variablen
    Dim dPosX As Double
    Dim dPosY As Double
    ' Worked example: the frame's right edge lies at offSetX + 2 + BlattBreite - offSetX - 5 =
    ' BlattBreite - 3. Its bottom lies at offSetY + 10 + BlattHoehe - offSetY - 15 = BlattHoehe -
    ' 5. So the offsets move the frame but do not change where its far edges end up.
    Dim dLengthX As Double
    Dim dLengthY As Double


    ' Abstände um unser Druckblatt herum
    dPosX = offSetX + 2
    dPosY = offSetY + 10


    ' unser Druckblatt ...
    dLengthX = BlattBreite - offSetX - 5

    ' Seitenlänge
    dLengthY = BlattHoehe - offSetY - 15


    ' erstelle ein Rechteck, auf das beschnitten werden soll
    ' plus eine Linie rundherum
    MonitorRect.Width = BlattBreite + 2
    ' The clip is 2 mm wider and taller than the sheet, so the 0.3 mm frame line is not cut off at
    ' the edges.
    MonitorRect.Height = BlattHoehe + 2




    ' dLengthX and dLengthY are Doubles, so assigning them to Integer fields rounds them to whole
    ' millimetres.
    DrawRect.Width = dLengthX
    DrawRect.Height = dLengthY

    ' This must be set before SetClip and before any drawing. Otherwise the rectangles, positions
    ' and the 0.3 mm and 0.2 mm pen widths would be read as device units instead of millimetres.
    e.Graphics.PageUnit = GraphicsUnit.Millimeter


    ' Begrenzungsrechteck aufbauen entsprechend der Zeichenfläche
    e.Graphics.SetClip(MonitorRect)
    ' From here on, (0,0) is the top-left corner of the frame, and every coordinate below is
    ' relative to it.
    e.Graphics.TranslateTransform(dPosX, dPosY)


    ' Zeichnen des Rahmens
    e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), DrawRect)

    ' Zeichnen der unterlinie
    e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, DrawRect.Bottom - 13, DrawRect.Width, DrawRect.Bottom - 13)


    ' Reicht die Seite nicht aus, wird die untere Tabelle
    ' um bis zu 10mm höher ausgegeben
    TabellenVersatz = 0
    ' The lowest table line sits at Top + 153 and must stay above Bottom - 19, which keeps it
    ' clear of the footer line at Bottom - 13. Example: a frame 165 mm high gives 153 - 146 = 7,
    ' so the table moves up 7 mm.
    If DrawRect.Top + 153 > (DrawRect.Bottom - 19) Then
      TabellenVersatz = (DrawRect.Top + 153) - (DrawRect.Bottom - 19)
      ' Example: a frame 150 mm high gives 153 - 131 = 22, which is capped to 10. In that case the
      ' lower rows may still reach into the footer area.
      If TabellenVersatz > 10 Then
        TabellenVersatz = 10
      End If
    End If

    ' Bild des Fahrzeugs einfügen
    CurrentPic = PrintGetPicture("PictureBox2")
    ' A missing picture just leaves the area empty; the rest of the page still prints.
    If Not CurrentPic Is Nothing Then
      ' The picture is stretched to exactly 146 by 77 mm at (100, 30), so it covers y 30 to 107
      ' and x 100 to 246. The drawing labels further down are placed inside this area.
      BmpWidth = 146
      BmpHeight = 77
      e.Graphics.DrawImage(CurrentPic, 100, 30, BmpWidth, BmpHeight)
    End If


    ' Firmeninfo in der Fußzeile einfügen
    MyPropertyBag = New cls_PropertyBag(Of String, String)
    ' settings.dat is looked up in the application's base directory, appended directly to the
    ' BaseDirectory string.
    SettingsPath = AppDomain.CurrentDomain.BaseDirectory
    SettingsPath &= "settings.dat"
    ' Wenn es noch keine EinstellungsDatei gibt, Standard anlegen
    If Not IO.File.Exists(SettingsPath) Then
      ' The default settings file is created first, so the ReadContentsFromFile call below always
      ' has a file to read.
      Dim Einstellungen As New EinstellungenDialog
      Einstellungen.ErzeugeStandardEinstellungsFile(SettingsPath)
    End If
    ' The company name is the value stored under "Text" with the key FirmenName. It is drawn in
    ' bold 16 pt, 10 mm above the frame bottom, below the footer line.
    MyPropertyBag.ReadContentsFromFile(SettingsPath)
    PrintText = MyPropertyBag.GetValue("Text", New String() {"FirmenName"})

    ' Schrift- und DruckFarbe einstellen
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold),
                        New SolidBrush(Color.Black), 5, DrawRect.Bottom - 10)

    PrintText = ""
    ' FirmenLogo holds a file path. When it is empty or names a file that does not exist, no logo
    ' is drawn.
    PrintText = MyPropertyBag.GetValue("Text", New String() {"FirmenLogo"})
    If PrintText <> String.Empty Then
      If IO.File.Exists(PrintText) Then
        ' The bitmap holds the image file open until it is disposed, which happens after drawing.
        CurrentPic = New Bitmap(PrintText)
        If Not CurrentPic Is Nothing Then
          ' Bild in mm umrechnen,in 10tel
          BmpLogoX = CInt((254 / CurrentPic.HorizontalResolution * CurrentPic.Width / 10))
          BmpLogoY = CInt((254 / CurrentPic.VerticalResolution * CurrentPic.Height / 10))

          Dim i As Integer = BmpLogoX
          Dim j As Integer = BmpLogoY

          ' Both sides must fit inside a 50 × 30 mm box for the logo to print at natural size. The
          ' logo is right-aligned 2 mm inside the frame and 2 mm below its top.
          If BmpLogoX <= 50 And BmpLogoY <= 30 Then
            e.Graphics.DrawImage(CurrentPic, DrawRect.Right - BmpLogoX - 2, DrawRect.Top + 2, BmpLogoX, BmpLogoY)
          ElseIf BmpLogoX > 50 Then
            ' Verhältnis Länge zu Höhe
            ' da x die größere Seite ist, diese auf 50 verkleinern
            i = CInt((BmpLogoX / (BmpLogoX / 50)))
            ' This scales by the factor X / 50, so the width becomes 50 and the height keeps the
            ' aspect ratio. Example: 100 × 80 mm becomes 50 × 40.
            j = CInt((BmpLogoY / (BmpLogoX / 50)))
            BmpLogoX = i
            BmpLogoY = j
            ' Continuing the example, 40 > 30, so the factor is 40 / 30. This gives a height of 30
            ' and a width of CInt(50 / 1.333) = CInt(37.5) = 38, since CInt rounds halves to even.
            If BmpLogoY > 30 Then
              ' ist y immer noch größer, nun y verkleinern
              ' und verhältnismässig zu x verkleinern
              Dim k As Integer
              k = CInt((BmpLogoY / (BmpLogoY / 30)))
              Dim l As Integer
              l = CInt((i / (BmpLogoY / 30)))
              BmpLogoX = l
              BmpLogoY = k
            End If
            e.Graphics.DrawImage(CurrentPic, DrawRect.Right - BmpLogoX - 2, DrawRect.Top + 2, BmpLogoX, BmpLogoY)
          ElseIf BmpLogoY > 30 Then
            ' ist y größer, y verkleinern 
            ' und verhältnismässig zu y verkleinern
            i = CInt((BmpLogoX / (BmpLogoY / 30)))
            j = CInt((BmpLogoY / (BmpLogoY / 30)))
            BmpLogoX = i
            BmpLogoY = j
            If i > 50 Then
              ' ist x immer noch größer, nun verkleinern
              Dim k As Integer = CInt((j / (j / 50)))
              Dim l As Integer = CInt((i / (j / 50)))
              BmpLogoX = l
              BmpLogoY = k
            End If
            e.Graphics.DrawImage(CurrentPic, DrawRect.Right - BmpLogoX - 2, DrawRect.Top + 2, BmpLogoX, BmpLogoY)
          End If
          ' Only the logo bitmap created above is disposed here; the images returned by
          ' PrintGetPicture are not.
          CurrentPic.Dispose()
        End If
      End If
    End If

    ' The date and time are formatted in the current culture, followed by the selected tab's Name
    ' passed through GetFileNameWithoutPath. The line prints in 7 pt, 1 mm below the frame.
    PrintText = Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 7),
                        New SolidBrush(Color.Black), 0, DrawRect.Bottom + 1)


    ' Rechtsbündig am Seitenende
    PrintText = "AXLE-LOAD 2.0"

    ' The measured width is what right-aligns the version text.
    MsgInfoSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 7))
    ' VersionBreite and TextBreite are Strings. The measured Single width is turned into text and back
    ' into a number for the subtraction, and both conversions use the current culture.
    VersionBreite = MsgInfoSize.Width
    ' Starting at Width + 1 - width places the text's right end 1 mm beyond the frame's right
    ' edge.
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 7),
                          New SolidBrush(Color.Black), DrawRect.Width + 1 - VersionBreite, DrawRect.Bottom + 1)



    ' Überschrift
    PrintText = "Achslastberechnung  " & PrintGetLabel("Label1")
    ' The heading, customer, vehicle, permitted-load and body lines sit at fixed offsets of 5, 10,
    ' 16, 20 and 25 mm below the frame top. Changing one font size can make neighbouring lines
    ' overlap.
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 5)

    ' Text "Kunde" einfügen
    PrintText = PrintGetTextBox("TextKunde")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 10),
                         New SolidBrush(Color.Black), 5, DrawRect.Top + 10)

    ' Text "FahrzeugInfo" einfügen
    PrintText = PrintGetTextBox("TextFzg")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 10),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 16)

    ZulVA = PrintGetTextBox("TextZulVA")
    ZulHA = PrintGetTextBox("TextZulHA")
    ZulGG = PrintGetTextBox("TextZulGG")
    ' Empty permitted-load fields print as a blank "____" line to fill in by hand, so the sentence
    ' keeps its shape.
    If ZulVA = String.Empty Then
      ZulVA = "____"
    End If
    If ZulHA = String.Empty Then
      ZulHA = "____"
    End If
    If ZulGG = String.Empty Then
      ZulGG = "____"
    End If

    ' Text und Variablen einfügen
    PrintText = "Zul. Achslast VA: " & ZulVA & " kg | Zul. Achslast HA: " & ZulHA & " kg | Zul. GG: " & ZulGG & " kg"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 20)

    ' Inhalt der Felder einfügen
    PrintText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 10),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 25)

#Region "Erklärungstext für Bezeichnungen"

    ' Legend lines are 3 mm apart at Top + 91 to 100 and are not shifted by TabellenVersatz.
    PrintText = "SV =" & vbTab & "Sattelvormaß"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8),
                         New SolidBrush(Color.Black), 5, DrawRect.Top + 91)


    PrintText = "WB =" & vbTab & "Radstand"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 94)

    PrintText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 97)

    PrintText = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 100)

#End Region


    PrintText = "Gewichte"
    ' The column headings sit 4 mm above the first data row and move up together with the whole
    ' table by TabellenVersatz.
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 116 - TabellenVersatz)

    PrintText = "Gesamt"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                        New SolidBrush(Color.Black), 41, DrawRect.Top + 116 - TabellenVersatz)

    PrintText = "VA"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                        New SolidBrush(Color.Black), 123, DrawRect.Top + 116 - TabellenVersatz)

    PrintText = "HA"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                        New SolidBrush(Color.Black), 205, DrawRect.Top + 116 - TabellenVersatz)


    ' The line uses plain 120 rather than DrawRect.Top + 120. This gives the same height only
    ' because DrawRect.Top is 0.
    e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - TabellenVersatz, DrawRect.Right - 20, 120 - TabellenVersatz)

    ' Row captions are 4 mm apart at 120, 124, … 140, the same heights used by each value column
    ' below.
    PrintText = PrintGetLabel("Label80")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                          New SolidBrush(Color.Black), 5, DrawRect.Top + 120 - TabellenVersatz)

    PrintText = PrintGetLabel("Label85")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 124 - TabellenVersatz)

    PrintText = PrintGetLabel("Label90")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 128 - TabellenVersatz)

    PrintText = PrintGetLabel("Label95")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 132 - TabellenVersatz)

    PrintText = PrintGetLabel("Label100")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 136 - TabellenVersatz)

    PrintText = PrintGetLabel("Label105")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 140 - TabellenVersatz)


    e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - TabellenVersatz, DrawRect.Right - 20, 144 - TabellenVersatz)


    ' The total column is right-aligned so that each "… kg" value ends at x = 55: the measured
    ' width is subtracted from 55.
    PrintText = PrintGetLabel("Label115") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                       New SolidBrush(Color.Black), 55 - TextBreite, DrawRect.Top + 120 - TabellenVersatz)

    PrintText = PrintGetLabel("Label113") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 55 - TextBreite, DrawRect.Top + 124 - TabellenVersatz)

    PrintText = PrintGetLabel("Label111") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 55 - TextBreite, DrawRect.Top + 128 - TabellenVersatz)

    PrintText = PrintGetLabel("Label109") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 55 - TextBreite, DrawRect.Top + 132 - TabellenVersatz)

    PrintText = PrintGetLabel("Label77") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                      New SolidBrush(Color.Black), 55 - TextBreite, DrawRect.Top + 136 - TabellenVersatz)

    PrintText = PrintGetLabel("Label73") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 55 - TextBreite, DrawRect.Top + 140 - TabellenVersatz)

    ' Linke, untere Seite

    CL = PrintGetLabelSelf("LabelGG")

    ' The form marks an exceeded total by colouring LabelGG red. The printout repeats this by
    ' printing the total and its split line in red and adding a warning picture.
    If CL.ForeColor <> Color.Red Then
      StringSizezeilText = e.Graphics.MeasureString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
      TextBreite = StringSizezeilText.Width
      e.Graphics.DrawString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                           New SolidBrush(Color.Black), 55 - TextBreite, DrawRect.Top + 145 - TabellenVersatz)


      ' Zeichnen der roten Spaltung davor
      PrintText = PrintGetLabel("Label64")
      ' Label64 is right-aligned to x = 51 and Label65 starts at x = 51, so the two texts meet at
      ' that point.
      StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
      TextBreite = StringSizezeilText.Width
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 51 - TextBreite, DrawRect.Top + 149 - TabellenVersatz)

      PrintText = PrintGetLabel("Label65")
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                         New SolidBrush(Color.Black), 51, DrawRect.Top + 149 - TabellenVersatz)
    Else
      ' Hier die Gewichte über das Maximum hinaus           


      ' Zeichnen der roten Spaltung davor
      StringSizezeilText = e.Graphics.MeasureString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
      TextBreite = StringSizezeilText.Width
      ' The bold total row sits at 145, 1 mm below the separator line at 144.
      e.Graphics.DrawString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                       New SolidBrush(Color.Red), 55 - TextBreite, DrawRect.Top + 145 - TabellenVersatz)
      CurrentPic = PrintGetPicture("PictureBox3")
      If Not CurrentPic Is Nothing Then
        ' The warning picture goes 6 mm left of where the total text starts (55 − width). For
        ' example, a 12 mm wide text starts at 43 and the picture at 37. The position is truncated
        ' to a whole millimetre by the Integer.
        Dim AbstWarnunginGewichtezeile As Integer = 49 - TextBreite
        e.Graphics.DrawImage(CurrentPic, AbstWarnunginGewichtezeile, DrawRect.Top + 145 - TabellenVersatz)
      End If


      PrintText = PrintGetLabel("Label64")
      StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
      TextBreite = StringSizezeilText.Width
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                           New SolidBrush(Color.Red), 51 - TextBreite, DrawRect.Top + 149 - TabellenVersatz)
      PrintText = PrintGetLabel("Label65")
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                          New SolidBrush(Color.Red), 51, DrawRect.Top + 149 - TabellenVersatz)
    End If

    ' Rechte, untere Seite    
    PrintText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
    ' The percentage for the total column starts at 57, just right of the values that end at 55.
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 57, DrawRect.Top + 145 - TabellenVersatz)


    '  "Differenz" und die entsprechenden Werte.....
    ' in Zeilen zu 4
    PrintText = PrintGetLabel("Label127")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width


    ' The difference values form two sub-columns starting at 57 and 85, on rows 124 to 140. They
    ' leave row 120 free for the column headings.
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                       New SolidBrush(Color.Black), 57, DrawRect.Top + 124 - TabellenVersatz)
    PrintText = PrintGetLabel("Label132")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 85, DrawRect.Top + 124 - TabellenVersatz)

    PrintText = PrintGetLabel("Label126")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 57, DrawRect.Top + 128 - TabellenVersatz)
    PrintText = PrintGetLabel("Label131")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 85, DrawRect.Top + 128 - TabellenVersatz)

    PrintText = PrintGetLabel("Label125")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 57, DrawRect.Top + 132 - TabellenVersatz)
    PrintText = PrintGetLabel("Label130")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 85, DrawRect.Top + 132 - TabellenVersatz)

    PrintText = PrintGetLabel("Label124")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 57, DrawRect.Top + 136 - TabellenVersatz)
    PrintText = PrintGetLabel("Label129")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 85, DrawRect.Top + 136 - TabellenVersatz)

    PrintText = PrintGetLabel("Label118")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 57, DrawRect.Top + 140 - TabellenVersatz)
    PrintText = PrintGetLabel("Label128")
    StringSizezeilText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizezeilText.Width
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 85, DrawRect.Top + 140 - TabellenVersatz)


    ' The VA column uses the same right-alignment, ending at x = 133.
    PrintText = PrintGetLabel("Label78") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 133 - TextBreite, DrawRect.Top + 120 - TabellenVersatz)

    PrintText = PrintGetLabel("Label83") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 133 - TextBreite, DrawRect.Top + 124 - TabellenVersatz)

    PrintText = PrintGetLabel("Label88") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 133 - TextBreite, DrawRect.Top + 128 - TabellenVersatz)

    PrintText = PrintGetLabel("Label93") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 133 - TextBreite, DrawRect.Top + 132 - TabellenVersatz)

    PrintText = PrintGetLabel("Label98") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 133 - TextBreite, DrawRect.Top + 136 - TabellenVersatz)

    PrintText = PrintGetLabel("Label103") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 133 - TextBreite, DrawRect.Top + 140 - TabellenVersatz)

    ' The caption is on the totals row at 145, level with the three bold totals.
    PrintText = "Total:"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 5, DrawRect.Top + 145 - TabellenVersatz)


    ' Mittlere, untere Seite

    CL = PrintGetLabelSelf("LabelVA")

    ' The same red/black rule as for the total applies here, driven by LabelVA. The split line
    ' uses Label57, right-aligned to 129, and Label35, starting at 129.
    If CL.ForeColor <> Color.Red Then
      StringSizezeilText = e.Graphics.MeasureString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
      TextBreite = StringSizezeilText.Width
      e.Graphics.DrawString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                           New SolidBrush(Color.Black), 133 - TextBreite, DrawRect.Top + 145 - TabellenVersatz)


      ' Zeichnen der roten Spaltung davor
      PrintText = PrintGetLabel("Label57")
      StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
      TextBreite = StringSizeZeichText.Width
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                          New SolidBrush(Color.Black), 129 - TextBreite, DrawRect.Top + 149 - TabellenVersatz)

      'prüfen ob die länge von Bez.1 kleiner als 20 Zeichen
      'wenn ja wie bisher die ganze bez. mit rot ausgeben
      'wenn nicht bei einsetzen des kommas eine Zeilenumbruch
      PrintText = PrintGetLabel("Label35")

      ' Texts of 20 characters or more are treated as two parts joined by a comma and are printed
      ' on two lines so they do not run into the HA column.
      If PrintText.Length < 20 Then
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                           New SolidBrush(Color.Black), 129, DrawRect.Top + 149 - TabellenVersatz)

      Else
        ' mit split den string trennen --> 2ter text tiefer und rot und pic ran

        viArr = PrintText.Split(","c)
        ' The first part stays on row 149. The second part goes red on row 153 at x = 120, with
        ' the warning picture at x = 115. With no comma, Split returns one element, reading
        ' viArr(1) raises an error, and Err_Handler cancels the page.
        e.Graphics.DrawString(viArr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, DrawRect.Top + 149 - TabellenVersatz)
        e.Graphics.DrawString(viArr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, DrawRect.Top + 153 - TabellenVersatz)

        CurrentPic = PrintGetPicture("PictureBox3")
        If Not CurrentPic Is Nothing Then
          ' This uses plain 153, which equals DrawRect.Top + 153 because Top is 0. It is the
          ' lowest row that TabellenVersatz protects.
          e.Graphics.DrawImage(CurrentPic, 115, 153 - TabellenVersatz)
        End If

      End If

    Else
      ' Hier die Gewichte über das Maximum hinaus     

      ' Zeichnen der roten Spaltung davor

      StringSizezeilText = e.Graphics.MeasureString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
      TextBreite = StringSizezeilText.Width
      e.Graphics.DrawString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                           New SolidBrush(Color.Red), 133 - TextBreite, DrawRect.Top + 145 - TabellenVersatz)
      CurrentPic = PrintGetPicture("PictureBox3")
      If Not CurrentPic Is Nothing Then
        ' The warning picture goes 6 mm left of the VA total, whose text ends at 133.
        Dim AbstWarnunginGewichtezeile As Integer = 127 - TextBreite
        e.Graphics.DrawImage(CurrentPic, AbstWarnunginGewichtezeile, DrawRect.Top + 145 - TabellenVersatz)
      End If


      ' Zeichnen der roten Spaltung davor
      PrintText = PrintGetLabel("Label57")
      StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
      TextBreite = StringSizeZeichText.Width
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                          New SolidBrush(Color.Red), 129 - TextBreite, DrawRect.Top + 149 - TabellenVersatz)

      'prüfen ob die länge von Bez.1 kleiner als 20 Zeichen
      'wenn ja wie bisher die ganze bez. mit rot ausgeben
      'wenn nicht bei einsetzen des kommas eine Zeilenumbruch
      PrintText = PrintGetLabel("Label35")

      ' In the exceeded case a short Label35 prints entirely in red. A long one is split the same
      ' way as in the normal case.
      If PrintText.Length < 20 Then
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                           New SolidBrush(Color.Red), 129, DrawRect.Top + 149 - TabellenVersatz)
      Else
        viArr = PrintText.Split(","c)
        e.Graphics.DrawString(viArr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, DrawRect.Top + 149 - TabellenVersatz)
        e.Graphics.DrawString(viArr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, DrawRect.Top + 153 - TabellenVersatz)
        CurrentPic = PrintGetPicture("PictureBox3")
        If Not CurrentPic Is Nothing Then
          e.Graphics.DrawImage(CurrentPic, 115, 153 - TabellenVersatz)
        End If
      End If
    End If

    ' The VA percentage starts at 135, 2 mm right of the VA values.
    PrintText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 135, DrawRect.Top + 145 - TabellenVersatz)


    ' Werte der HA in Zeilen zu 4

    PrintText = PrintGetLabel("Label74") & " kg"
    ' The HA column is right-aligned to x = 216, on the same row heights as the other columns.
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 216 - TextBreite, DrawRect.Top + 120 - TabellenVersatz)

    PrintText = PrintGetLabel("Label81") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 216 - TextBreite, DrawRect.Top + 124 - TabellenVersatz)

    PrintText = PrintGetLabel("Label86") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 216 - TextBreite, DrawRect.Top + 128 - TabellenVersatz)

    PrintText = PrintGetLabel("Label91") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 216 - TextBreite, DrawRect.Top + 132 - TabellenVersatz)

    PrintText = PrintGetLabel("Label96") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 216 - TextBreite, DrawRect.Top + 136 - TabellenVersatz)

    PrintText = PrintGetLabel("Label101") & " kg"
    StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
    TextBreite = StringSizeZeichText.Width

    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 216 - TextBreite, DrawRect.Top + 140 - TabellenVersatz)

    CL = PrintGetLabelSelf("LabelHA")

    ' LabelHA's colour drives the HA total. Label58 is right-aligned to 212 and Label53 starts at
    ' 212. This branch has no two-line split.
    If CL.ForeColor <> Color.Red Then
      StringSizezeilText = e.Graphics.MeasureString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
      TextBreite = StringSizezeilText.Width
      e.Graphics.DrawString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                           New SolidBrush(Color.Black), 216 - TextBreite, DrawRect.Top + 145 - TabellenVersatz)

      ' Zeichnen der roten Spaltung davor
      PrintText = PrintGetLabel("Label58")
      StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
      TextBreite = StringSizeZeichText.Width
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                          New SolidBrush(Color.Black), 212 - TextBreite, DrawRect.Top + 149 - TabellenVersatz)
      PrintText = PrintGetLabel("Label53")
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                          New SolidBrush(Color.Black), 212, DrawRect.Top + 149 - TabellenVersatz)

    Else
      ' Hier die Gewichte über das Maximum hinaus     

      ' Zeichnen der roten Spaltung davor
      StringSizezeilText = e.Graphics.MeasureString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
      TextBreite = StringSizezeilText.Width
      e.Graphics.DrawString(CL.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold),
                         New SolidBrush(Color.Red), 216 - TextBreite, DrawRect.Top + 145 - TabellenVersatz)


      CurrentPic = PrintGetPicture("PictureBox3")
      If Not CurrentPic Is Nothing Then
        ' The warning picture goes 6 mm left of the HA total, whose text ends at 216.
        Dim AbstWarnunginGewichtezeile As Integer = 210 - TextBreite
        e.Graphics.DrawImage(CurrentPic, AbstWarnunginGewichtezeile, DrawRect.Top + 145 - TabellenVersatz)
      End If

      PrintText = PrintGetLabel("Label58")
      StringSizeZeichText = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
      TextBreite = StringSizeZeichText.Width
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                           New SolidBrush(Color.Red), 212 - TextBreite, DrawRect.Top + 149 - TabellenVersatz)
      PrintText = PrintGetLabel("Label53")
      e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                          New SolidBrush(Color.Red), 212, DrawRect.Top + 149 - TabellenVersatz)

    End If


    'LabelProz
    PrintText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
    ' The HA percentage starts at 218, 2 mm right of the HA values.
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9),
                        New SolidBrush(Color.Black), 218, DrawRect.Top + 145 - TabellenVersatz)

    ' Zeichnungsbeschriftung

    sFormat = New StringFormat()
    ' With centred alignment, the x passed to DrawString marks the middle of the text, so labels
    ' stay centred over points in the vehicle picture whatever their length.
    sFormat.Alignment = StringAlignment.Center


    PrintText = "VA"
    ' These drawing labels are not shifted by TabellenVersatz because they belong to the picture,
    ' which is always drawn at y 30 to 107.
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                        New SolidBrush(Color.Black), 124, DrawRect.Top + 92, sFormat)

    PrintText = "HA"
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                        New SolidBrush(Color.Black), 186, DrawRect.Top + 92, sFormat)

    ' The length label is drawn left-aligned from 177, unlike the centred VA, HA, X1, X2 and WB
    ' labels.
    PrintText = PrintGetLabel("LabelZeichnungLaenge")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                      New SolidBrush(Color.Black), 177, DrawRect.Top + 68)

    PrintText = PrintGetLabel("Label33")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8),
                        New SolidBrush(Color.Black), 172, DrawRect.Top + 57, sFormat)

    PrintText = PrintGetLabel("Label61")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 7),
                        New SolidBrush(Color.Black), 130, DrawRect.Top + 92)

    PrintText = PrintGetLabel("LabelZeichnungX1")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                        New SolidBrush(Color.Black), 149, DrawRect.Top + 96, sFormat)

    PrintText = PrintGetLabel("LabelZeichnungX2")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
                        New SolidBrush(Color.Black), 179, DrawRect.Top + 96, sFormat)

    PrintText = PrintGetLabel("LabelZeichnungWB")
    e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold),
        New SolidBrush(Color.Black), 156, DrawRect.Top + 101, sFormat)

    ' This keeps normal completion from falling into the handler, so the page is cancelled only
    ' when an error occurred.
    Exit Sub

Err_Handler:
    ' The print job is cancelled, so a partly drawn page is not printed. The message shows the
    ' error description.
    e.Cancel = True
    MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, _
                    "AXLE-LOAD 2.0 - Printing operation failed", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Error)

  End Sub
End Class
