' Draws one printed page of an axle-load calculation, measured in millimetres. The page holds a
' frame with a footer band, the PictureBox2 image with dimension and axle labels placed over it, a
' header block and legend, and a weight table with total, front-axle and rear-axle columns. Every
' value is read from the form's controls by name through PrintGetLabel, PrintGetTextBox,
' PrintGetLabelSelf and PrintGetPicture. The company name and logo come from settings.dat, which
' is created with defaults first if it is missing. Positions are fixed offsets from the shifted
' frame origin, and the table block moves up by as much as 10 mm when the frame is short. A total
' whose screen label is red prints in red with the PictureBox3 image beside it.
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class Achslast
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' This handler runs for each page that PrintDocument3AKuehlUnterfalt raises. It never sets
  ''' e.HasMorePages, which defaults to False, so the document ends after this single page.
  ''' </summary>
  Private Sub PrintDocument3AKuehlUnterfalt_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3AKuehlUnterfalt.PrintPage
    ' Any runtime error skips the rest of the page and jumps to Fehler, which cancels the partly
    ' drawn page.
    On Error GoTo Fehler
    Dim ARect, RectRahmen As New Rectangle
    ' iCurrPage is a class-level counter that goes up by one on each page event; nothing else in
    ' this handler reads it.
    iCurrPage += 1
    Dim drawText As String = ""
    Dim CLabel As Label
    Dim iAbstand As Integer
    Dim hs() As String
    Dim PropBag As cls_PropertyBag(Of String, String)
    Dim stringLength As String
    Dim objStringFormat As StringFormat
    Dim ImageWidth%, ImageHeigth%, altwidth%, altheigth%, neuWidth%, neuHeigth%
    Dim x1, y1, X2, Y2 As Double

    Dim Image1 As Image = Nothing
    Dim myFilename As String
    ' ARect keeps its default location of 0,0, so the clip set below covers the sheet plus 2 mm in
    ' each direction, and anything drawn beyond it is cut off.
    ARect.Width = BlattBreite + 2
    ARect.Height = BlattHoehe + 2

    ' The frame starts 2 mm right of offSetX and 10 mm below offSetY. Its width and height are the
    ' sheet size less the offset and a margin. Example: BlattBreite 297 and offSetX 10 give x1 =
    ' 12 and X2 = 282, so the right edge falls at 294 mm; BlattHoehe 210 and offSetY 10 give y1 =
    ' 20 and Y2 = 185.
    x1 = Me.offSetX + 2
    y1 = Me.offSetY + 10
    X2 = BlattBreite - Me.offSetX - 5
    Y2 = BlattHoehe - Me.offSetY - 15

    ' Rectangle holds Integers, so the Double values X2 and Y2 are rounded when assigned here.
    RectRahmen.Width = X2
    RectRahmen.Height = Y2


    ' Because the unit is set before the clip and before all drawing, every coordinate and pen
    ' width below is read as millimetres, while the fonts keep their point sizes.
    e.Graphics.PageUnit = GraphicsUnit.Millimeter  ' Format: millimeters
    e.Graphics.SetClip(ARect)
    ' After this shift the origin is the frame's top-left corner. RectRahmen has only its width and
    ' height set, so its Top and Left are 0, and every "RectRahmen.Top + n" below means n mm from
    ' the frame top.
    e.Graphics.TranslateTransform(x1, y1)
    ' The pen width of 0.3 is also in millimetres, because of the page unit.
    e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), RectRahmen)
    ' This line marks off a footer band 13 mm high at the bottom of the frame, where the company
    ' name is printed.
    e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, RectRahmen.Bottom - 13, RectRahmen.Width, RectRahmen.Bottom - 13)


    Dim Differenz% = 0
    If RectRahmen.Top + 153 > RectRahmen.Bottom - 19 Then
      Differenz = (RectRahmen.Top + 153) - (RectRahmen.Bottom - 19)
      If Differenz > 10 Then Differenz = 10
    End If

    ' The PictureBox2 image is stretched into a fixed 145 × 74 mm box at x 100, y 30, whatever its
    ' aspect ratio. The axle and dimension labels near the end of this handler sit inside this
    ' box, so moving or resizing the image means moving those labels too.
    Image1 = PrintGetPicture("PictureBox2")
    If Not (Image1 Is Nothing) Then
      neuWidth = 145
      neuHeigth = 74
      e.Graphics.DrawImage(Image1, 100, 30, neuWidth, neuHeigth)
    End If
    '------------------------------------------------------------------------- Firmenname -------------------
    ' Auslesen des eingebenen Firmennamen und Firmenlogos aus den Einstellungen.
    PropBag = New cls_PropertyBag(Of String, String)()
    ' The settings file is looked up in the application's base directory, not the current working
    ' directory.
    myFilename = System.AppDomain.CurrentDomain.BaseDirectory
    myFilename += "settings.dat"
    ' If the file is missing, a default one is written first, so the read below finds a file in
    ' the normal case.
    If System.IO.File.Exists(myFilename) = False Then
      ' Konfigurationsdatei existiert noch nicht - also anlegen lassen
      Dim dlg As EinstellungenDialog
      dlg = New EinstellungenDialog()
      dlg.ErzeugeStandardEinstellungsFile(myFilename)
    End If
    PropBag.ReadContentsFromFile(myFilename)
    ' One property bag supplies both the company name and the logo path, so the file is read only
    ' once per page.
    drawText = PropBag.GetValue("Text", "FirmenName")

    ' The company name prints 10 mm above the frame bottom, inside the footer band below the
    ' separator line at Bottom-13.
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, RectRahmen.Bottom - 10)
    drawText = ""
    '------------------------------------------------------------------------- Firmenlogo -------------------
    drawText = PropBag.GetValue("Text", "FirmenLogo")
    ' If the logo path is empty or names a file that does not exist, no logo is drawn and no error
    ' is raised.
    If drawText <> String.Empty Then
      If File.Exists(drawText) Then
        Image1 = New Bitmap(drawText)
        If Not (Image1 Is Nothing) Then
          ' Pixels are converted to millimetres as pixels × 25.4 / dpi, and the result goes into
          ' an Integer, so it is rounded to whole millimetres. Example: 300 px at 300 dpi gives
          ' 25.4, stored as 25.
          ImageWidth = (254 / Image1.HorizontalResolution) * Image1.Width / 10
          ImageHeigth = (254 / Image1.VerticalResolution) * Image1.Height / 10
          ' z.B: Image hat eine Auflösung von 100 dpi und ist 500 Pixel breit = 5x2,54 = 12,7cm
          altwidth = ImageWidth
          altheigth = ImageHeigth
          ' The logo must fit a 50 × 30 mm box in the frame's top-right corner, 2 mm in from the
          ' right and the top. A logo already inside that box is drawn at its natural size.
          If ImageWidth <= 50 And ImageHeigth <= 30 Then
            e.Graphics.DrawImage(Image1, RectRahmen.Right - ImageWidth - 2, RectRahmen.Top + 2, ImageWidth, ImageHeigth)
          ElseIf ImageWidth > 50 Then
            ' Dividing by ImageWidth/50 sets the width to exactly 50 and scales the height by the
            ' same factor. Example: 127 × 60 mm has a factor of 2.54 and becomes 50 × 24, since
            ' 23.6 rounds to 24.
            neuWidth = ImageWidth / (ImageWidth / 50)
            neuHeigth = ImageHeigth / (ImageWidth / 50)
            ImageWidth = neuWidth
            ImageHeigth = neuHeigth
            ' The height can still be over 30 after the width is fitted. Example: 100 × 80 becomes
            ' 50 × 40, and then the factor 40/30 gives 38 × 30 (37.5 rounds to 38).
            If ImageHeigth > 30 Then
              neuHeigth = ImageHeigth / (ImageHeigth / 30)
              neuWidth = neuWidth / (ImageHeigth / 30)
              ImageWidth = neuWidth
              ImageHeigth = neuHeigth
            End If
            e.Graphics.DrawImage(Image1, RectRahmen.Right - ImageWidth - 2, RectRahmen.Top + 2, ImageWidth, ImageHeigth)
          ElseIf ImageHeigth > 30 Then
            neuWidth = ImageWidth / (ImageHeigth / 30)
            neuHeigth = ImageHeigth / (ImageHeigth / 30)
            ImageWidth = neuWidth
            ImageHeigth = neuHeigth
            If neuWidth > 50 Then
              neuHeigth = ImageHeigth / (ImageHeigth / 50)
              neuWidth = neuWidth / (ImageHeigth / 50)
              ImageWidth = neuWidth
              ImageHeigth = neuHeigth
            End If
            e.Graphics.DrawImage(Image1, RectRahmen.Right - ImageWidth - 2, RectRahmen.Top + 2, ImageWidth, ImageHeigth)
          End If
          ' A Bitmap built from a path keeps that file open until it is disposed, so it is
          ' released here as soon as the logo has been drawn.
          Image1.Dispose()
        End If
      End If
    End If
    ' The footer line holds the current date and time in the current culture's format, followed by
    ' the name of the selected tab. It prints 1 mm below the frame's bottom edge.
    drawText = Date.Now & "   " & Me.GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, RectRahmen.Bottom + 1)
    drawText = "AXLE-LOAD 2.0"
    ' This right-aligns the product text. Its measured width in millimetres is subtracted from the
    ' frame width plus 1, so the text ends 1 mm past the frame's right edge.
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 7)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), RectRahmen.Width + 1 - stringLength, RectRahmen.Bottom + 1)

    ' The bold title line joins the fixed word with the text of two labels, separated by spaces.
    drawText = "Achslastberechnung  " + PrintGetLabel("Label43") + " " + PrintGetLabel("Label1")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, RectRahmen.Top + 5)
    ' The header lines run down the left side from Top+5 to Top+35, each holding the current
    ' contents of one input box.
    drawText = PrintGetTextBox("TextKunde") ' Eingabefeld Kunde
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, RectRahmen.Top + 10)
    drawText = PrintGetTextBox("TextFzg") ' Eingabefeld Fahrzeugtypen Anhänger
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, RectRahmen.Top + 16)
    Dim ZulVA, ZulHA, ZulHA2, ZulGG As String
    ZulVA = PrintGetTextBox("TextZulVA") ' Eingabefeld Zulässige Achslast VA Anhänger
    ZulHA = PrintGetTextBox("TextZulHA") ' Eingabefeld Zulässige Achslast HA Anhänger
    ZulHA2 = PrintGetTextBox("TextZulHA2") ' Eingabefeld Zulässige Achslast HA2 Anhänger
    ZulGG = PrintGetTextBox("TextZulGG") ' Eingabefeld Zulässige Achslast GG Anhänger
    ' Any empty limit prints as "____", so the line keeps its shape and shows a blank gap instead
    ' of a missing number.
    If ZulVA = String.Empty Then ZulVA = "____"
    If ZulHA = String.Empty Then ZulHA = "____"
    If ZulHA2 = String.Empty Then ZulHA2 = "____"
    If ZulGG = String.Empty Then ZulGG = "____"
    drawText = "Zul. Achslast VA: " & ZulVA & " kg | Zul. Achslast 1. HA: " & ZulHA & " kg | Zul. Achslast 2. HA: " & ZulHA2 & " kg | Zul. GG: " & ZulGG & " kg"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 20)
    drawText = "Aufbau: " + PrintGetTextBox("TextAufbauArt")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, RectRahmen.Top + 25)
    drawText = "Ladebordwand: " + PrintGetTextBox("TextSELLAVIO")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, RectRahmen.Top + 30)
    drawText = "Kühlgerät: " + PrintGetTextBox("TextKuehlGeraet")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, RectRahmen.Top + 35)
    ' Chr(9) separates each abbreviation from its meaning. The legend lines step 3 mm apart, from
    ' Top+79 to Top+103.
    drawText = "Z =" & Chr(9) & "Mitte VA bis Aufbaubeginn"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 79)
    drawText = "AL =" & Chr(9) & "Aufbaulänge außen"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 82)
    drawText = "WB1 =" & Chr(9) & "Radstand von 1. - 2. Achse"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 85)
    drawText = "WB2 =" & Chr(9) & "Radstand von 2. - 3. Achse"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 88)
    drawText = "WBT =" & Chr(9) & "Theoretischer Radstand"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 91)
    drawText = "X1 =" & Chr(9) & "Schwerpunktsabstand von Mitte VA"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 94)
    drawText = "X2 =" & Chr(9) & "Schwerpunktsabstand vom theoretischen Radstand"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 97)
    drawText = "A1 =" & Chr(9) & "Schwerpunkt des Kühlgerätes"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 100)
    drawText = "A2 =" & Chr(9) & "Schwerpunkt der Ladebordwand"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, RectRahmen.Top + 103)

    '-------------------------------- Bereich Tabelle "Gewichte"------------------
    drawText = "Gewichte"
    ' The table header row sits at Top+116, raised by Differenz. Its column titles start at x 5,
    ' 41, 123 and 195, above the value columns that end at 55, 133 and 216.
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, RectRahmen.Top + 116 - Differenz)
    drawText = "Gesamt"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, RectRahmen.Top + 116 - Differenz)
    drawText = "VA"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, RectRahmen.Top + 116 - Differenz)
    drawText = "Hinterachsen gesamt"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 195, RectRahmen.Top + 116 - Differenz)
    'Abstandsstrich
    e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - Differenz, RectRahmen.Right - 20, 120 - Differenz)
    'Bereich 1 – Aufbau Gesamt
    drawText = PrintGetLabel("Label80") ' Position Erstes Fahrgestell
    ' The six row labels are 4 mm apart, from Top+120 to Top+140. The total row follows at
    ' Top+145, the status row at Top+149, and an optional extra row at Top+153.
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectRahmen.Top + 120 - Differenz)
    drawText = PrintGetLabel("Label85") ' Position Zweites Fahrgestell
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectRahmen.Top + 124 - Differenz)
    drawText = PrintGetLabel("Label90") ' Position Drittes Fahrgestell
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectRahmen.Top + 128 - Differenz)
    drawText = PrintGetLabel("Label95") ' Position Viertes Fahrgestell
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectRahmen.Top + 132 - Differenz)
    drawText = PrintGetLabel("Label100") ' Position Fünftes Fahrgestell
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectRahmen.Top + 136 - Differenz)
    drawText = PrintGetLabel("Label105") ' Position Sechstes Fahrgestell
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectRahmen.Top + 140 - Differenz)

    'Abstandsstrich
    e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - Differenz, RectRahmen.Right - 20, 144 - Differenz)

    ' Each value in the total column is right-aligned by starting at 55 minus its measured width,
    ' so every value ends at x 55. Example: a value 12 mm wide starts at 43.
    drawText = PrintGetLabel("Label115") & " kg" ' Gewicht Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - stringLength, RectRahmen.Top + 120 - Differenz)
    drawText = PrintGetLabel("Label113") & " kg" ' Gewicht Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - stringLength, RectRahmen.Top + 124 - Differenz)
    drawText = PrintGetLabel("Label111") & " kg" ' Gewicht Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - stringLength, RectRahmen.Top + 128 - Differenz)
    drawText = PrintGetLabel("Label109") & " kg" ' Gewicht Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - stringLength, RectRahmen.Top + 132 - Differenz)
    drawText = PrintGetLabel("Label77") & " kg" ' Gewicht Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - stringLength, RectRahmen.Top + 136 - Differenz)
    drawText = PrintGetLabel("Label73") & " kg" ' Gewicht Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - stringLength, RectRahmen.Top + 140 - Differenz)
    '---------------------------------------

    CLabel = PrintGetLabelSelf("LabelGG") ' Gesamt Gesamt
    ' The on-screen label's red ForeColor decides the print colour, so the page shows the same
    ' over-limit state as the form. Both branches print the bold total ending at x 55.
    If CLabel.ForeColor <> Color.Red Then
      stringLength = e.Graphics.MeasureString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
      e.Graphics.DrawString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - stringLength, RectRahmen.Top + 145 - Differenz)
      drawText = PrintGetLabel("Label64") ' Überschrift Zulässig und Vorhanden
      stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
      ' Label64 is right-aligned to x 51 and Label65 starts at x 51, so the two status texts meet
      ' at that point.
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - stringLength, RectRahmen.Top + 149 - Differenz)
      drawText = PrintGetLabel("Label65") ' Überschrift kg und %
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, RectRahmen.Top + 149 - Differenz)
    Else
      stringLength = e.Graphics.MeasureString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
      e.Graphics.DrawString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - stringLength, RectRahmen.Top + 145 - Differenz)
      Image1 = PrintGetPicture("PictureBox3")
      If Not (Image1 Is Nothing) Then
        ' The PictureBox3 image is placed 6 mm left of where the red total starts. Example: a
        ' total 14 mm wide starts at 41, and the image starts at 35. Drawn without a size, the
        ' image takes its physical size from its own resolution.
        iAbstand = 49 - stringLength
        e.Graphics.DrawImage(Image1, iAbstand, RectRahmen.Top + 145 - Differenz)
      End If
      drawText = PrintGetLabel("Label64") ' Überschrift Zulässig und Vorhanden
      stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - stringLength, RectRahmen.Top + 149 - Differenz)
      drawText = PrintGetLabel("Label65") ' Überschrift kg und %
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, RectRahmen.Top + 149 - Differenz)
    End If
    ' The percentage text prints at x 57 on the total row, just right of the total.
    drawText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectRahmen.Top + 145 - Differenz)

    ' Counts print left-aligned at x 57 and percentages at x 85, on rows Top+124 to Top+140. The
    ' first row, at Top+120, has no entry in these two columns.
    drawText = PrintGetLabel("Label127") ' Anzahl Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectRahmen.Top + 124 - Differenz)
    drawText = PrintGetLabel("Label132") ' Prozent Achsen bei Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectRahmen.Top + 124 - Differenz)

    drawText = PrintGetLabel("Label126") ' 2. Anzahl Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectRahmen.Top + 128 - Differenz)
    drawText = PrintGetLabel("Label131") ' 2.Prozent Achsen bei Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectRahmen.Top + 128 - Differenz)

    drawText = PrintGetLabel("Label125") ' 3. Anzahl Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectRahmen.Top + 132 - Differenz)
    drawText = PrintGetLabel("Label130") ' 3.Prozent Achsen bei Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectRahmen.Top + 132 - Differenz)

    drawText = PrintGetLabel("Label124") ' 4. Anzahl Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectRahmen.Top + 136 - Differenz)
    drawText = PrintGetLabel("Label129") ' 4.Prozent Achsen bei Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectRahmen.Top + 136 - Differenz)

    drawText = PrintGetLabel("Label118") ' 5. Anzahl Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, RectRahmen.Top + 140 - Differenz)
    drawText = PrintGetLabel("Label128") ' 5.Prozent Achsen bei Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, RectRahmen.Top + 140 - Differenz)


    ' The front-axle column uses the same rows as the total column, with each value right-aligned
    ' to end at x 133.
    drawText = PrintGetLabel("Label78") & " kg" ' Gewicht VA Gesamt
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - stringLength, RectRahmen.Top + 120 - Differenz)
    drawText = PrintGetLabel("Label83") & " kg" ' Gewicht VA Gesamt 1. Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - stringLength, RectRahmen.Top + 124 - Differenz)
    drawText = PrintGetLabel("Label88") & " kg" ' Gewicht VA Gesamt 2. Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - stringLength, RectRahmen.Top + 128 - Differenz)
    drawText = PrintGetLabel("Label93") & " kg" ' Gewicht VA Gesamt 3. Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - stringLength, RectRahmen.Top + 132 - Differenz)
    drawText = PrintGetLabel("Label98") & " kg" ' Gewicht VA Gesamt 4. Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - stringLength, RectRahmen.Top + 136 - Differenz)
    drawText = PrintGetLabel("Label103") & " kg" ' Gewicht VA Gesamt 5. Fahrgestell
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - stringLength, RectRahmen.Top + 140 - Differenz)
    ' One "Total:" label at x 5 serves the total row of all three value columns.
    drawText = "Total:"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, RectRahmen.Top + 145 - Differenz)
    ' The front-axle total follows the same red or black rule, ending at x 133. Its status texts
    ' meet at x 129.
    CLabel = PrintGetLabelSelf("LabelVA") ' Gesamt VA
    If CLabel.ForeColor <> Color.Red Then
      stringLength = e.Graphics.MeasureString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
      e.Graphics.DrawString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - stringLength, RectRahmen.Top + 145 - Differenz)
      drawText = PrintGetLabel("Label57") ' Überschrift Zulässig und Vorhanden aufzählung Total:
      stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - stringLength, RectRahmen.Top + 149 - Differenz)
      drawText = PrintGetLabel("Label35") ' Überschrift kg und %
      ' A Label35 text under 20 characters prints whole. A longer one is split at commas: the
      ' first part stays on the status row at x 129, and the second prints in red on the extra row
      ' at x 120, with the image at x 115. Parts after the second are not printed. A long text
      ' with no comma has no hs(1), so the index error sends control to Fehler and the page is
      ' cancelled.
      If drawText.Length < 20 Then
        e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, RectRahmen.Top + 149 - Differenz)
      Else
        hs = drawText.Split(","c)
        e.Graphics.DrawString(hs(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, RectRahmen.Top + 149 - Differenz)
        e.Graphics.DrawString(hs(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, RectRahmen.Top + 153 - Differenz)
        Image1 = PrintGetPicture("PictureBox3")
        If Not (Image1 Is Nothing) Then
          ' The y value leaves out RectRahmen.Top, which is 0, so the image lines up with the
          ' hs(1) row at Top+153.
          e.Graphics.DrawImage(Image1, 115, 153 - Differenz)
        End If
      End If
    Else
      ' In the red case the image again sits 6 mm left of the total's start: the total starts at
      ' 133 minus its width, the image at 127 minus that width.
      stringLength = e.Graphics.MeasureString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
      e.Graphics.DrawString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - stringLength, RectRahmen.Top + 145 - Differenz)
      Image1 = PrintGetPicture("PictureBox3")
      If Not (Image1 Is Nothing) Then
        iAbstand = 127 - stringLength
        e.Graphics.DrawImage(Image1, iAbstand, RectRahmen.Top + 145 - Differenz)
      End If
      drawText = PrintGetLabel("Label57") ' Überschrift Zulässig und Vorhanden
      stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - stringLength, RectRahmen.Top + 149 - Differenz)
      drawText = PrintGetLabel("Label35") ' Überschrift kg und %
      If drawText.Length < 20 Then
        e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, RectRahmen.Top + 149 - Differenz)
      Else
        hs = drawText.Split(","c)
        e.Graphics.DrawString(hs(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, RectRahmen.Top + 149 - Differenz)
        e.Graphics.DrawString(hs(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, RectRahmen.Top + 153 - Differenz)
        Image1 = PrintGetPicture("PictureBox3")
        If Not (Image1 Is Nothing) Then
          e.Graphics.DrawImage(Image1, 115, 153 - Differenz)
        End If
      End If
    End If
    ' The front-axle percentage prints at x 135 on the total row, right of the total that ends at
    ' 133.
    drawText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, RectRahmen.Top + 145 - Differenz)

    ' The rear-axle column uses the same six rows, with each value right-aligned to end at x 216.
    drawText = PrintGetLabel("Label74") & " kg" ' Gewicht HA Gesamt 0
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - stringLength, RectRahmen.Top + 120 - Differenz)
    drawText = PrintGetLabel("Label81") & " kg" ' Gewicht HA Gesamt 1
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - stringLength, RectRahmen.Top + 124 - Differenz)
    drawText = PrintGetLabel("Label86") & " kg" ' Gewicht HA Gesamt 2
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - stringLength, RectRahmen.Top + 128 - Differenz)

    drawText = PrintGetLabel("Label91") & " kg" ' Gewicht HA Gesamt 3
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - stringLength, RectRahmen.Top + 132 - Differenz)
    drawText = PrintGetLabel("Label96") & " kg" ' Gewicht HA Gesamt 4
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - stringLength, RectRahmen.Top + 136 - Differenz)
    drawText = PrintGetLabel("Label101") & " kg" ' Gewicht HA Gesamt 5
    stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - stringLength, RectRahmen.Top + 140 - Differenz)

    ' The rear-axle total follows the same red or black rule: it ends at x 216, its status texts
    ' meet at x 212, and in the red case the image starts at 210 minus the total's width.
    CLabel = PrintGetLabelSelf("LabelHA") ' Gesamt Hinterachse
    If CLabel.ForeColor <> Color.Red Then
      stringLength = e.Graphics.MeasureString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
      e.Graphics.DrawString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - stringLength, RectRahmen.Top + 145 - Differenz)
      drawText = PrintGetLabel("Label58") ' Überschrift Zulässig und Vorhanden aufzählung Total:
      stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - stringLength, RectRahmen.Top + 149 - Differenz)
      drawText = PrintGetLabel("Label53") ' Überschrift kg und %
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, RectRahmen.Top + 149 - Differenz)
    Else
      stringLength = e.Graphics.MeasureString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold)).Width
      e.Graphics.DrawString(CLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - stringLength, RectRahmen.Top + 145 - Differenz)
      Image1 = PrintGetPicture("PictureBox3")
      If Not (Image1 Is Nothing) Then
        iAbstand = 210 - stringLength
        e.Graphics.DrawImage(Image1, iAbstand, RectRahmen.Top + 145 - Differenz)
      End If
      drawText = PrintGetLabel("Label58") ' Überschrift Zulässig und Vorhanden
      stringLength = e.Graphics.MeasureString(drawText, New Font("Microsoft Sans Serif", 9)).Width
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - stringLength, RectRahmen.Top + 149 - Differenz)
      drawText = PrintGetLabel("Label53") ' Überschrift kg und %
      e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, RectRahmen.Top + 149 - Differenz)
    End If

    ' The rear-axle percentage prints at x 218, right of the total that ends at 216.
    drawText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, RectRahmen.Top + 145 - Differenz)
    ' With centre alignment, x is the middle of the text. Calls that pass objStringFormat are
    ' centred on their x; the A2, A1, Label61 and X2 texts are drawn without it, so they start at
    ' their x.
    objStringFormat = New StringFormat()
    objStringFormat.Alignment = StringAlignment.Center
    'Vorderer Bereich – Zeichnung -----------------
    drawText = "VA"
    ' The axle names are centred at fixed points across the image box that starts at x 100, all on
    ' the same line at Top+91.7.
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 122.9, RectRahmen.Top + 91.7, objStringFormat)
    drawText = "HA1"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 182.1, RectRahmen.Top + 91.7, objStringFormat)
    drawText = "HA2"
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 202.9, RectRahmen.Top + 91.7, objStringFormat)
    ' The Z and length values are centred at Top+30, the top edge of the image box.
    drawText = PrintGetLabel("LabelZeichnungZ")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 127, RectRahmen.Top + 30, objStringFormat)
    drawText = PrintGetLabel("LabelZeichnungLaenge")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 183, RectRahmen.Top + 30, objStringFormat)
    drawText = PrintGetLabel("LabelZeichnungA2")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 222, RectRahmen.Top + 63)
    drawText = PrintGetLabel("LabelZeichnungA1")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 133, RectRahmen.Top + 44.5)
    drawText = PrintGetLabel("Label33") ' Kühlgerät Bereich
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 184, RectRahmen.Top + 55.5, objStringFormat)
    drawText = PrintGetLabel("Label61") ' Labele zur Beschriftung des kleinen X1 Abstand
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 132.5, RectRahmen.Top + 73)
    drawText = PrintGetLabel("LabelZeichnungX1")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 153, RectRahmen.Top + 66, objStringFormat)
    drawText = PrintGetLabel("LabelZeichnungX2")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 186, RectRahmen.Top + 66)
    drawText = PrintGetLabel("LabelZeichnungWB")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 155, RectRahmen.Top + 95.5, objStringFormat)
    drawText = PrintGetLabel("LabelZeichnungWB2")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 192.5, RectRahmen.Top + 95.5, objStringFormat)
    drawText = PrintGetLabel("LabelZeichnungWBT")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 159, RectRahmen.Top + 99.5, objStringFormat)
    ' The overhang value follows the same red rule. In the red case the image is drawn at Top+90,
    ' 6 mm above the value at Top+96, with its left edge on the value's centre line at x 219.
    CLabel = PrintGetLabelSelf("LabelZeichnungUeberhang")
    If CLabel.ForeColor <> Color.Red Then
      e.Graphics.DrawString(CLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 219, RectRahmen.Top + 96, objStringFormat)
    Else
      e.Graphics.DrawString(CLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 219, RectRahmen.Top + 96, objStringFormat)
      Image1 = PrintGetPicture("PictureBox3")
      If Not (Image1 Is Nothing) Then
        e.Graphics.DrawImage(Image1, 219, RectRahmen.Top + 90)
      End If
    End If

    ' The overhang percentage is centred on the same x 219, below the overhang value.
    drawText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
    e.Graphics.DrawString(drawText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 219, RectRahmen.Top + 99.5, objStringFormat)
    ' Exit Sub ends the normal path here, so it does not run on into the error handler.
    Exit Sub
Fehler:
    ' This message appears after any error in this handler. The job is cancelled, so the partly
    ' drawn page does not come out.
    e.Cancel = True
    ' Err.Description holds the error that sent control to Fehler, and each vbCr starts a new line
    ' in the message box.
    MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
  End Sub

End Class
