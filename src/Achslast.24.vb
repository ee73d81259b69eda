' Builds a one-page landscape A4 PDF report of the axle-load calculation shown on the form, using
' PdfSharp. PDF3AKuehl first asks for a target file and loads the company name and logo path from
' settings.dat. It then copies text and pictures from the form's labels, text boxes and picture
' boxes onto the page at fixed positions given in centimetres, which CentimeterToPixel turns into
' PDF points. A label whose ForeColor is red on the form is drawn in red, usually with the
' PictureBox3 image beside it. The document is saved only once any lock on an existing file of
' that name is gone, and can then be opened. A single On Error handler covers the whole export, so
' any runtime error ends it with a message box.
Imports System.Math
Imports System.IO
Imports System.Drawing.Printing
Imports PdfSharp
Imports PdfSharp.Pdf
Imports PdfSharp.Drawing

Partial Public Class Achslast

#Region "Funktionen Achslast 3A+Kühl"

 ' Points per millimetre (PDF units are points, 72 per inch).
 Private Const pdfZeichenEinheit As Double = 72 / 25.4

 ' Centimetres to points.
 Private Function CentimeterToPixel(ByVal cm As Double) As Double
  ' 72 points per inch divided by 2.54 cm per inch gives about 28.35 points per centimetre. So
  ' CentimeterToPixel(1.0) ≈ 28.35 and CentimeterToPixel(5.0) ≈ 141.73. The result is in PDF
  ' points, the unit of every XGraphics coordinate in this file.
  Return cm * 72 / 2.54
 End Function

 ''' <summary>
 ''' Runs in one pass from top to bottom: file dialog, settings, page setup, frame and header, input
 ''' block, legend, weight table, drawing labels, then save and optional display. Every position is
 ''' absolute on the page, so moving one element never shifts another. The weight table rows share
 ''' fixed y values: 13.7 to 15.7 cm in 0.4 cm steps, totals at 16.2 cm and notes at 16.6 cm. These
 ''' must stay in step across all columns when editing.
 ''' </summary>
 Private Sub PDF3AKuehl()
  ' From here on, any runtime error jumps to Exception1, shows the error text and leaves the
  ' method. Save comes near the end, so an error while drawing leaves no file written. An error
  ' after Save, such as when starting the viewer, still shows the failure message although the PDF
  ' exists.
  On Error GoTo Exception1
  Dim textBreite As String
  Dim Groesse As Rectangle
  Dim pdfDialog As New SaveFileDialog
  ' Zeile is reused as a scratch string for almost every piece of text on the page, not just
  ' the company name.
  Dim Zeile As String = ""
  ' saveFileDialog1 is a second variable for the same dialog object as pdfDialog, so the FileName
  ' read from it later is the result of this dialog.
  Dim saveFileDialog1 As SaveFileDialog = pdfDialog
  With saveFileDialog1
   ' The folder of the selected tab's Name (the calculation's file path) serves as the initial
   ' folder. C:\ is used only when that name is empty.
   If RegisterKarte.SelectedTab.Name <> String.Empty Then
    .InitialDirectory = Path.GetDirectoryName(RegisterKarte.SelectedTab.Name)
   Else
    .InitialDirectory = "C:\"
   End If
   .Filter = "PDF (*.pdf)|*.pdf"
   .Title = "PDF-File"
   ' GetPDFDateiNamen derives the suggested file name from the same tab Name that supplies the
   ' initial folder.
   .FileName = GetPDFDateiNamen(RegisterKarte.SelectedTab.Name)
   .DefaultExt = "pdf"
  End With
  ' Cancelling returns before the settings file is read or any PDF object is created.
  If saveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
   GoTo Ende
  End If
  Dim mPDF As PdfDocument
  Dim myBag As cls_PropertyBag(Of String, String)
  Dim PageZusammenfassungSeite1 As PdfPage
  Dim GraphicZusammenfassungSeite1 As XGraphics

  Dim pen As XPen
  Dim widthErg, heightErg As Integer
  Dim breite, hoehe As Integer
  Dim breiteXGraph, hoeheXGraph As Integer
  ' myBag holds the values read from settings.dat. Lookups pass the section "Text" and a
  ' one-element key array.
  myBag = New cls_PropertyBag(Of String, String)

  Dim pdfFormatierung As XStringFormat

  ' BaseDirectory normally ends with a path separator, so settings.dat is appended directly.
  Dim appData As String = AppDomain.CurrentDomain.BaseDirectory
  appData = appData + "settings.dat"
  ' When settings.dat is missing, a default file is written first, so the ReadContentsFromFile
  ' call below has a file to load. The same file supplies FirmenName and FirmenLogo later in this
  ' method.
  If Not System.IO.File.Exists(appData) Then
   'Standardeinstellungen if File not exist
   Dim einstellDialog As New EinstellungenDialog
   einstellDialog.ErzeugeStandardEinstellungsFile(appData)
  End If
  myBag.ReadContentsFromFile(appData)

  Zeile = myBag.GetValue("Text", New String() {"FirmenName"})

  'PDF Document anlegen
  mPDF = New PdfDocument
  mPDF.Info.Title = "AXLE-LOAD 2.0"
  ' The Author entry uses the FirmenName setting, the same value that is drawn at the foot of the
  ' page.
  mPDF.Info.Author = myBag.GetValue("Text", New String() {"FirmenName"})
  mPDF.Info.Subject = "Achslastberechnung"
  mPDF.Info.Keywords = "AXLE-LOAD 2.0, www.softwarehaus.example , Achslastberechnung, axle load calculation"

  '1. Seite
  PageZusammenfassungSeite1 = mPDF.AddPage()    'PDF-Page anlegen
  ' Size is set before Orientation, and the width and height are read after both. They therefore
  ' describe the landscape page, about 842 by 595 points for A4.
  PageZusammenfassungSeite1.Size = PageSize.A4
  PageZusammenfassungSeite1.Orientation = PageOrientation.Landscape
  ' widthErg and heightErg keep the full page size and anchor everything placed from the right or
  ' bottom edge. breite and hoehe are reduced copies used only for the frame size.
  widthErg = CInt(PageZusammenfassungSeite1.Width)
  heightErg = CInt(PageZusammenfassungSeite1.Height)
  breite = CInt(PageZusammenfassungSeite1.Width)
  hoehe = CInt(PageZusammenfassungSeite1.Height)
  ' On A4 landscape, breite = CInt(842 − 28.35) = 814 and hoehe = CInt(595 − 56.69) = 538.
  breite = CInt(breite - CentimeterToPixel(1.0)) ' 1 cm oberer Rand
  hoehe = CInt(hoehe - CentimeterToPixel(2.0)) ' 2 cm unterer Rand
  ' Groesse is a System.Drawing.Rectangle value. It only carries the frame's width and height into
  ' DrawRectangle.
  With Groesse
   .Width = breite
   .Height = hoehe
  End With
  ' Create either a GDI+ or WPF graphical context depending on which namespace is included first. 
  GraphicZusammenfassungSeite1 = PdfSharp.Drawing.XGraphics.FromPdfPage(PageZusammenfassungSeite1)    'Get the GDI+ drawing object.

  pen = New XPen(XColor.FromArgb(255, 0, 0))    ' Erzeugen eines neuen Stiftes

  ' The frame starts 0.5 cm from the left and 1.5 cm from the top, about 14.2 and 42.5 points.
  ' With the 814 × 538 size its right edge falls near 828 and its bottom near 581, leaving roughly
  ' 0.5 cm on the right and at the bottom.
  GraphicZusammenfassungSeite1.DrawRectangle(New System.Drawing.Pen(System.Drawing.Color.Black), CentimeterToPixel(0.5), CentimeterToPixel(1.5), CDbl(Groesse.Width), CDbl(Groesse.Height))
  ' This rule lies at heightErg − 1.8 cm, about 595 − 51 = 544 points. It spans from 0.5 cm to
  ' width − 0.5 cm, and the company name, date and program name are drawn below it.
  GraphicZusammenfassungSeite1.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black), CentimeterToPixel(0.5), heightErg - CentimeterToPixel(1.8), widthErg - CentimeterToPixel(0.5), heightErg - CentimeterToPixel(1.8))      'Linie ganz unten


  Dim LogoBild As System.Drawing.Image
  Dim breiteLogo, hoeheLogo As Integer
  Dim bildKopf As System.Drawing.Image
  LogoBild = Nothing
  ' LogoBild was set to Nothing on the line above, so this block runs on every export. It draws
  ' the PictureBox2 image whenever PrintGetPicture returns one.
  If LogoBild Is Nothing Then
   bildKopf = PrintGetPicture("PictureBox2")
   If bildKopf IsNot Nothing Then
    Dim x1, y1, b, h As Integer
    ' x1 and y1 are already in points: 298 and 142 put the picture's top-left corner about 10.5 cm
    ' from the left and 5.0 cm from the top.
    x1 = 298
    y1 = 142
    b = 146        'Bildbreite in mm
    h = 77        'Bildhoehe in mm
    'Umrechnung von mm in Pixel
    b = CInt(b * pdfZeichenEinheit)
    h = CInt(h * pdfZeichenEinheit)
    GraphicZusammenfassungSeite1.DrawImage(bildKopf, x1, y1, b, h)      ' Produkt in Kopfdatei einfügen
   End If
  End If

  Zeile = myBag.GetValue("Text", New String() {"FirmenName"})

  ' The company name starts 1 cm from the left at heightErg − 1.0 cm, about 567 points, which is
  ' below the rule at 544 and inside the frame.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), heightErg - CentimeterToPixel(1.0))   'Firmennamen einfügen
  Zeile = ""
  Zeile = myBag.GetValue("Text", New String() {"FirmenLogo"})

  ' The setting holds a file path. An empty value, or a path to a file that does not exist, skips
  ' the logo and the page is still produced.
  If Zeile <> String.Empty Then      'Firmenlogo einsetzen
   If System.IO.File.Exists(Zeile) Then
    ' A Bitmap created from a file keeps that file open until it is disposed. LogoBild.Dispose
    ' before saving releases it.
    LogoBild = New System.Drawing.Bitmap(Zeile)
    If LogoBild IsNot Nothing Then
     ' The bitmap's pixel width and height are used directly as point sizes. The logo must fit a 5
     ' cm × 3 cm box, about 141.7 × 85.0 points, and is drawn 0.7 cm from the right page edge and
     ' 1.7 cm from the top.
     breiteXGraph = LogoBild.Width
     breiteLogo = breiteXGraph
     hoeheXGraph = LogoBild.Height
     hoeheLogo = hoeheXGraph
     ' A logo inside both limits is drawn at its own size. For example, a 120 × 60 pixel logo
     ' starts at x = 842 − 120 − 19.8 ≈ 702.
     If breiteXGraph <= CentimeterToPixel(5.0) And hoeheXGraph <= CentimeterToPixel(3.0) Then
      GraphicZusammenfassungSeite1.DrawImage(LogoBild, (widthErg - breiteXGraph) - (CentimeterToPixel(0.7)), CentimeterToPixel(1.7), breiteXGraph, hoeheXGraph)

     ElseIf breiteXGraph > CentimeterToPixel(5.0) Then
      ' For a logo that is too wide, both sides are divided by width / 5 cm, so the width becomes
      ' 5 cm. For 300 × 100 the factor is 300 / 141.73 ≈ 2.117, giving 142 × 47, which already
      ' meets the 3 cm height limit.
      breiteLogo = CInt((breiteLogo / (breiteXGraph / CentimeterToPixel(5.0))))
      hoeheLogo = CInt((hoeheLogo / (breiteXGraph / CentimeterToPixel(5.0))))
      breiteXGraph = breiteLogo
      hoeheXGraph = hoeheLogo

      ' If the logo is still too tall after the width step, the height is set to 3 cm and the
      ' width is scaled by the same factor. For 500 × 400, the first step gives 142 × 113; then hh
      ' = 85 and ww = CInt(142 × 85.04 / 113) = 107.
      If hoeheLogo > CentimeterToPixel(3.0) Then
       Dim hh, ww As Integer
       hh = CInt((hoeheLogo / (hoeheLogo / CentimeterToPixel(3.0))))
       ww = CInt((breiteLogo / (hoeheLogo / CentimeterToPixel(3.0))))
       breiteXGraph = ww
       hoeheXGraph = hh
      End If

      GraphicZusammenfassungSeite1.DrawImage(LogoBild, (widthErg - breiteXGraph) - (CentimeterToPixel(0.7)), CentimeterToPixel(1.7), breiteXGraph, hoeheXGraph)

     ElseIf hoeheXGraph > CentimeterToPixel(3.0) Then
      ' For a logo that is too tall but not too wide, both sides are divided by height / 3 cm. For
      ' 100 × 200 the factor is 200 / 85.04 ≈ 2.352, giving 43 × 85.
      breiteLogo = CInt((breiteLogo / (hoeheXGraph / CentimeterToPixel(3.0))))
      hoeheLogo = CInt((hoeheLogo / (hoeheXGraph / CentimeterToPixel(3.0))))
      breiteXGraph = breiteLogo
      hoeheXGraph = hoeheLogo
      If breiteLogo > CentimeterToPixel(5.0) Then
       Dim hh, ww As Integer
       hh = CInt((hoeheLogo / (hoeheLogo / CentimeterToPixel(5.0))))
       ww = CInt((breiteLogo / (hoeheLogo / CentimeterToPixel(5.0))))
       breiteXGraph = ww
       hoeheXGraph = hh
      End If
      GraphicZusammenfassungSeite1.DrawImage(LogoBild, (widthErg - breiteXGraph) - (CentimeterToPixel(0.7)), CentimeterToPixel(1.7), breiteXGraph, hoeheXGraph)
     End If
    End If
   End If
  End If

  ' The footer uses the dialog's FileName before the ".pdf" check further down. The date part is
  ' formatted by the current culture when the Date is turned into a string.
  Zeile = Date.Now() + "   " + GetFileNameWithoutPath(saveFileDialog1.FileName)
  ' Placed 0.5 cm from the left and 0.2 cm above the bottom edge, about 589 points, which is below
  ' the frame.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(0.5), heightErg - (CentimeterToPixel(0.2)))    'immer am unteren Rand der Seite
  Zeile = "AXLE-LOAD 2.0"
  ' This shows the right-alignment pattern used throughout: measure the text, then start it at the
  ' target right edge minus the measured width. Here the program name ends 0.5 cm from the right
  ' page edge; with a width of 60 points it starts at 842 − 60 − 14.2 ≈ 768.
  Dim sizeF As XSize = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7))
  ' textBreite holds the measured width as a string. CStr and CDbl both use the current culture, so the
  ' round trip returns the same Single value.
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(System.Drawing.Color.Black), widthErg - CDbl(textBreite) - CentimeterToPixel(0.5), heightErg - (CentimeterToPixel(0.2)))
  Zeile = "Achslastberechnung  " + PrintGetLabel("Label1")
  ' The title row sits at 2.2 cm. Customer, vehicle, permitted loads, body and cooling unit follow
  ' 0.5 cm apart, down to 4.7 cm.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(2.2))

  'Textbox Kunde/Fahrzeug einsetzen
  Zeile = PrintGetTextBox("TextKunde")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(2.7))

  Zeile = PrintGetTextBox("TextFzg")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(3.2))

  Dim TextBoxVA, TextBoxHA1, TextBoxHA2, TextBoxGG As String
  TextBoxVA = PrintGetTextBox("TextZulVA")
  TextBoxHA1 = PrintGetTextBox("TextZulHA")
  TextBoxHA2 = PrintGetTextBox("TextZulHA2")
  TextBoxGG = PrintGetTextBox("TextZulGG")

  ' An empty permitted-load field is shown as a blank to fill in. For example, VA "7100", both HA
  ' fields empty and GG "18000" give "Zul. Achslast VA: 7100 kg | Zul. Achslast 1. HA: ____ kg |
  ' Zul. Achslast 2. HA: ____ kg | Zul. GG: 18000 kg". Only an exactly empty string is replaced; a
  ' field of spaces is printed as it is.
  If TextBoxVA = String.Empty Then
   TextBoxVA = "____"
  End If
  If TextBoxHA1 = String.Empty Then
   TextBoxHA1 = "____"
  End If
  If TextBoxHA2 = String.Empty Then
   TextBoxHA2 = "____"
  End If
  If TextBoxGG = String.Empty Then
   TextBoxGG = "____"
  End If

  Zeile = "Zul. Achslast VA: " + TextBoxVA + " kg | Zul. Achslast 1. HA: " + TextBoxHA1 + " kg | Zul. Achslast 2. HA: " + TextBoxHA2 + " kg | Zul. GG: " + TextBoxGG + " kg"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(3.7))

  Zeile = "Aufbau: " + PrintGetTextBox("TextAufbauArt")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(4.2))

  Zeile = "Kühlgerät: " + PrintGetTextBox("TextKuehlGeraet")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 10), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(4.7))

  ' These lines form the legend for the abbreviations in the drawing, one line every 0.3 cm from
  ' 9.6 to 11.7 cm at the left margin. The tab separates each symbol from its meaning.
  Zeile = "Z =" + vbTab + "Mitte VA bis Aufbaubeginn"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(9.6))
  Zeile = "AL =" + vbTab + "Aufbaulänge außen"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(9.9))

  Zeile = "WB1 =" + vbTab
  Zeile = Zeile + "Radstand von 1. - 2. Achse"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(10.2))
  Zeile = "WB2 =" + vbTab
  Zeile = Zeile + "Radstand von 2. - 3. Achse"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(10.5))
  Zeile = "WBT =" + vbTab
  Zeile = Zeile + "Theoretischer Radstand"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(10.8))

  Zeile = "X1 =" + vbTab
  Zeile = Zeile + "Schwerpunktsabstand von Mitte VA"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(11.1))

  Zeile = "X2 =" + vbTab
  Zeile = Zeile + "Schwerpunktsabstand vom theoretischen Radstand"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(11.4))

  Zeile = "A =" + vbTab
  Zeile = Zeile + "Schwerpunkt des Kühlgerätes"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(11.7))

  '3A
  Zeile = "Gewichte"
  ' The weight table header sits at 13.3 cm. The total group has values right-aligned at 6.0 cm
  ' and two text columns at 6.2 and 9.0 cm. The VA values are right-aligned at 13.8 cm and the
  ' rear-axle values at 22.1 cm.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(13.3))

  Zeile = "Gesamt"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(4.6), CentimeterToPixel(13.3))

  Zeile = "VA"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(12.8), CentimeterToPixel(13.3))

  Zeile = "Hinterachsen gesamt"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(20.0), CentimeterToPixel(13.3))

  ' Thin rules at 13.4 cm and 15.8 cm enclose the six data rows. Both run from 1 cm to 2.5 cm
  ' short of the right edge, about 771 points on A4 landscape.
  GraphicZusammenfassungSeite1.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), CentimeterToPixel(1.0), CentimeterToPixel(13.4), widthErg - CentimeterToPixel(2.5), CentimeterToPixel(13.4))

  ' Row captions go one every 0.4 cm from 13.7 to 15.7 cm. Each value column drawn later reuses
  ' exactly these y positions, so adding a row means shifting every column and both rules.
  Zeile = PrintGetLabel("Label80")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(13.7))
  Zeile = PrintGetLabel("Label85")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(14.1))
  Zeile = PrintGetLabel("Label90")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(14.5))
  Zeile = PrintGetLabel("Label95")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(14.9))
  Zeile = PrintGetLabel("Label100")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(15.3))

  Zeile = PrintGetLabel("Label105")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(15.7))

  GraphicZusammenfassungSeite1.DrawLine(New System.Drawing.Pen(System.Drawing.Color.Black, 0.2), CentimeterToPixel(1.0), CentimeterToPixel(15.8), widthErg - CentimeterToPixel(2.5), CentimeterToPixel(15.8))
  ' Total-column values are right-aligned so each ends at 6.0 cm, about 170.1 points; a value 40
  ' points wide starts at 130.1. The six labels match the six row captions above in top-to-bottom
  ' order.
  Zeile = PrintGetLabel("Label115") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))

  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.0) - CDbl(textBreite), CentimeterToPixel(13.7))

  Zeile = PrintGetLabel("Label113") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.0) - CDbl(textBreite), CentimeterToPixel(14.1))

  Zeile = PrintGetLabel("Label111") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.0) - CDbl(textBreite), CentimeterToPixel(14.5))

  Zeile = PrintGetLabel("Label109") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.0) - CDbl(textBreite), CentimeterToPixel(14.9))

  Zeile = PrintGetLabel("Label77") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.0) - CDbl(textBreite), CentimeterToPixel(15.3))
  Zeile = PrintGetLabel("Label73") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.0) - CDbl(textBreite), CentimeterToPixel(15.7))

  Dim lbl As System.Windows.Forms.Label = PrintGetLabelSelf("LabelGG")

  ' The bold total-column figure on the 16.2 cm row comes from LabelGG, and its ForeColor decides
  ' black or red output. Color equality also compares how a color was created, so only a ForeColor
  ' set to the named Color.Red counts as red; an equal color built from ARGB values takes the
  ' black branch.
  If lbl.ForeColor <> System.Drawing.Color.Red Then    'Rot
   sizeF = GraphicZusammenfassungSeite1.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
   textBreite = CStr(CSng(sizeF.Width))
   GraphicZusammenfassungSeite1.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.0) - CDbl(textBreite), CentimeterToPixel(16.2))
   Zeile = PrintGetLabel("Label64")
   sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
   textBreite = CStr(CSng(sizeF.Width))
   ' Label64 is right-aligned to 5.5 cm and Label65 starts at 5.6 cm. The two read as one phrase
   ' with a 0.1 cm gap on the 16.6 cm row.
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(5.5) - CDbl(textBreite), CentimeterToPixel(16.6))
   Zeile = PrintGetLabel("Label65")
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(5.6), CentimeterToPixel(16.6))
  Else
   sizeF = GraphicZusammenfassungSeite1.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
   textBreite = CStr(CSng(sizeF.Width))
   ' In the red case the figure is drawn in red. The PictureBox3 image is placed 0.6 cm left of
   ' where the figure starts (5.4 cm minus its width instead of 6.0 cm minus its width), at 15.9
   ' cm so it sits just above the text row.
   GraphicZusammenfassungSeite1.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(6.0) - CDbl(textBreite), CentimeterToPixel(16.2))

   Dim bild As System.Drawing.Image = PrintGetPicture("PictureBox3")
   If bild IsNot Nothing Then
    ' CInt rounds the image column to whole points. textBreite here is still the width of the bold
    ' total figure measured just before.
    Dim f As Integer = CInt(CentimeterToPixel(5.4) - CDbl(textBreite))    '   Bildspalte
    GraphicZusammenfassungSeite1.DrawImage(bild, f, CentimeterToPixel(15.9))
   End If

   Zeile = PrintGetLabel("Label64")
   sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
   textBreite = CStr(CSng(sizeF.Width))
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(5.5) - CDbl(textBreite), CentimeterToPixel(16.6))
   Zeile = PrintGetLabel("Label65")
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(5.6), CentimeterToPixel(16.6))
  End If

  ' The percentage and its caption start at 6.2 cm on the totals row, right of the total figure
  ' that ends at 6.0 cm.
  Zeile = PrintGetLabel("Label119") + "% " + PrintGetLabel("Label117")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.2), CentimeterToPixel(16.2))

  '2. Zeile VA
  Zeile = PrintGetLabel("Label127")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  ' Rows two to six of the two text columns are left-aligned at 6.2 cm and 9.0 cm, on the same row
  ' heights as the captions.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.2), CentimeterToPixel(14.1))    'Serie
  Zeile = PrintGetLabel("Label132")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(9.0), CentimeterToPixel(14.1))
  'HA1
  Zeile = PrintGetLabel("Label126")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.2), CentimeterToPixel(14.5))
  'serie
  Zeile = PrintGetLabel("Label131")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(9.0), CentimeterToPixel(14.5))
  'HA2
  Zeile = PrintGetLabel("Label125")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.2), CentimeterToPixel(14.9))
  'serie
  Zeile = PrintGetLabel("Label130")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(9.0), CentimeterToPixel(14.9))

  'GG
  Zeile = PrintGetLabel("Label124")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.2), CentimeterToPixel(15.3))
  'serie
  Zeile = PrintGetLabel("Label129")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(9.0), CentimeterToPixel(15.3))
  Zeile = PrintGetLabel("Label118")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(6.2), CentimeterToPixel(15.7))
  'serie
  Zeile = PrintGetLabel("Label128")
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(9.0), CentimeterToPixel(15.7))
  Zeile = PrintGetLabel("Label78") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  ' VA column values are right-aligned at 13.8 cm, about 391.2 points, on the same six row
  ' heights.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.8) - CDbl(textBreite), CentimeterToPixel(13.7))

  Zeile = PrintGetLabel("Label83") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.8) - CDbl(textBreite), CentimeterToPixel(14.1))
  Zeile = PrintGetLabel("Label88") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.8) - CDbl(textBreite), CentimeterToPixel(14.5))
  Zeile = PrintGetLabel("Label93") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.8) - CDbl(textBreite), CentimeterToPixel(14.9))
  Zeile = PrintGetLabel("Label98") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.8) - CDbl(textBreite), CentimeterToPixel(15.3))
  Zeile = PrintGetLabel("Label103") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.8) - CDbl(textBreite), CentimeterToPixel(15.7))
  'Total Waage links
  Zeile = "Total:"
  ' "Total:" starts the totals row at the left margin, level with the three bold totals.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(1.0), CentimeterToPixel(16.2))

  Dim label As System.Windows.Forms.Label = PrintGetLabelSelf("LabelVA")

  ' LabelVA controls the VA total the same way LabelGG controls the total column. The figure is
  ' black, or red with the PictureBox3 image at 13.2 cm minus the figure width, 0.6 cm left of its
  ' start.
  If label.ForeColor <> System.Drawing.Color.Red Then    'Rot
   sizeF = GraphicZusammenfassungSeite1.MeasureString(label.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
   textBreite = CStr(CSng(sizeF.Width))
   GraphicZusammenfassungSeite1.DrawString(label.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.8) - CDbl(textBreite), CentimeterToPixel(16.2))

   Zeile = PrintGetLabel("Label57")

   sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
   textBreite = CStr(CSng(sizeF.Width))
   ' Label57 ends at 13.3 cm and Label35 starts at 13.4 cm on the same 16.6 cm row.
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.3) - CDbl(textBreite), CentimeterToPixel(16.6))
   Zeile = PrintGetLabel("Label35")
   Dim tempStringArray() As String
   ' A Label35 text shorter than 20 characters goes on one line. A longer one is split at commas:
   ' the first part stays on the 16.6 cm row, the second goes in red on a new row at 17.0 cm, and
   ' any further parts are not drawn. A long text without a comma gives a one-element array, so
   ' the index 1 access raises an error and the export ends in Exception1.
   If Zeile.Length < 20 Then
    GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.4), CentimeterToPixel(16.6))
   Else
    tempStringArray = Zeile.Split(CChar(","))
    GraphicZusammenfassungSeite1.DrawString(tempStringArray(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.4), CentimeterToPixel(16.6))
    ' In this branch the second part starts at 12.5 cm, while the red branch below starts it at
    ' 13.4 cm. The image is drawn at 12.0 cm, 16.6 cm in both branches.
    GraphicZusammenfassungSeite1.DrawString(tempStringArray(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(12.5), CentimeterToPixel(17.0))
    Dim bild As System.Drawing.Image = PrintGetPicture("PictureBox3")
    If bild IsNot Nothing Then
     GraphicZusammenfassungSeite1.DrawImage(bild, CentimeterToPixel(12.0), CentimeterToPixel(16.6))
    End If
   End If

  Else
   sizeF = GraphicZusammenfassungSeite1.MeasureString(label.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
   textBreite = CStr(CSng(sizeF.Width))
   GraphicZusammenfassungSeite1.DrawString(label.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(13.8) - CDbl(textBreite), CentimeterToPixel(16.2))

   Dim bild As System.Drawing.Image = PrintGetPicture("PictureBox3")
   If bild IsNot Nothing Then
    Dim f As Integer = CInt(CentimeterToPixel(13.2) - CDbl(textBreite))     '   Bildspalte
    GraphicZusammenfassungSeite1.DrawImage(bild, f, CentimeterToPixel(15.9))
   End If

   Zeile = PrintGetLabel("Label57")
   sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
   textBreite = CStr(CSng(sizeF.Width))
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(13.3) - CDbl(textBreite), CentimeterToPixel(16.6))
   Zeile = PrintGetLabel("Label35")
   Dim tempStringArray() As String
   If Zeile.Length < 20 Then
    GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(13.4), CentimeterToPixel(16.6))
   Else
    tempStringArray = Zeile.Split(CChar(","))
    GraphicZusammenfassungSeite1.DrawString(tempStringArray(0), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.4), CentimeterToPixel(16.6))
    GraphicZusammenfassungSeite1.DrawString(tempStringArray(1), New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(13.4), CentimeterToPixel(17.0))
    ' bild was already declared earlier in this Else branch, so it is assigned again here rather
    ' than declared.
    bild = PrintGetPicture("PictureBox3")
    If bild IsNot Nothing Then
     GraphicZusammenfassungSeite1.DrawImage(bild, CentimeterToPixel(12.0), CentimeterToPixel(16.6))
    End If
   End If
  End If



  ' The VA percentage and caption start at 14.0 cm on the totals row, just right of the VA figure
  ' that ends at 13.8 cm.
  Zeile = PrintGetLabel("LabelProzVA") + "% " + PrintGetLabel("Label69")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(14.0), CentimeterToPixel(16.2))
  'Serie
  Zeile = PrintGetLabel("Label74") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  ' Rear-axle column values are right-aligned at 22.1 cm, about 626.5 points, on the same six
  ' rows.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.1) - CDbl(textBreite), CentimeterToPixel(13.7))

  Zeile = PrintGetLabel("Label81") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.1) - CDbl(textBreite), CentimeterToPixel(14.1))
  Zeile = PrintGetLabel("Label86") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.1) - CDbl(textBreite), CentimeterToPixel(14.5))
  Zeile = PrintGetLabel("Label91") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.1) - CDbl(textBreite), CentimeterToPixel(14.9))
  Zeile = PrintGetLabel("Label96") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.1) - CDbl(textBreite), CentimeterToPixel(15.3))
  Zeile = PrintGetLabel("Label101") + " kg"
  sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
  textBreite = CStr(CSng(sizeF.Width))
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.1) - CDbl(textBreite), CentimeterToPixel(15.7))
  lbl = PrintGetLabelSelf("LabelHA")

  ' LabelHA controls the rear-axle total with the same black or red rule. In the red case the
  ' image sits at 21.5 cm minus the figure width, and Label58 and Label53 meet at 21.6 and 21.7
  ' cm.
  If lbl.ForeColor <> System.Drawing.Color.Red Then    'Rot
   sizeF = GraphicZusammenfassungSeite1.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
   textBreite = CStr(CSng(sizeF.Width))
   GraphicZusammenfassungSeite1.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.1) - CDbl(textBreite), CentimeterToPixel(16.2))
   Zeile = PrintGetLabel("Label58")
   sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
   textBreite = CStr(CSng(sizeF.Width))
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(21.6) - CDbl(textBreite), CentimeterToPixel(16.6))
   Zeile = PrintGetLabel("Label53")
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(21.7), CentimeterToPixel(16.6))
  Else
   sizeF = GraphicZusammenfassungSeite1.MeasureString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold))
   textBreite = CStr(CSng(sizeF.Width))
   GraphicZusammenfassungSeite1.DrawString(lbl.Text + " kg", New System.Drawing.Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(22.1) - CDbl(textBreite), CentimeterToPixel(16.2))
   Dim bild As System.Drawing.Image = PrintGetPicture("PictureBox3")
   If bild IsNot Nothing Then
    Dim f As Integer = CInt(CentimeterToPixel(21.5) - CDbl(textBreite))     '   Bildspalte
    GraphicZusammenfassungSeite1.DrawImage(bild, f, CentimeterToPixel(15.9))
   End If

   Zeile = PrintGetLabel("Label58")
   sizeF = GraphicZusammenfassungSeite1.MeasureString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9))
   textBreite = CStr(CSng(sizeF.Width))
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(21.6) - CDbl(textBreite), CentimeterToPixel(16.6))
   Zeile = PrintGetLabel("Label53")
   GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(21.7), CentimeterToPixel(16.6))
  End If

  Zeile = PrintGetLabel("LabelProzHA") + "% " + PrintGetLabel("Label68")
  ' The percentage and caption start at 22.3 cm, right of the rear-axle figure that ends at 22.1
  ' cm.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 9), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.3), CentimeterToPixel(16.2))

  '**********Zeichnung einfügen
  pdfFormatierung = New XStringFormat
  ' Calls that pass pdfFormatierung put the middle of the text at the given x; calls without it
  ' start the text there. These labels land on the PictureBox2 picture, about 10.5–25.1 cm wide
  ' and 5.0–12.7 cm high, with the axle names at 12.8, 18.8 and 20.9 cm on the 11.44 cm row.
  pdfFormatierung.Alignment = XStringAlignment.Center
  Zeile = "VA"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(12.8), CentimeterToPixel(11.44), pdfFormatierung)
  Zeile = "HA1"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(18.8), CentimeterToPixel(11.44), pdfFormatierung)
  Zeile = "HA2"
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(20.9), CentimeterToPixel(11.44), pdfFormatierung)

  Zeile = PrintGetLabel("LabelZeichnungZ")
  ' The dimension values come from the form's drawing labels. Z and the body length sit on the 5.0
  ' cm row, X1 and X2 around 8.75–9.0 cm, and the wheelbases on the 11.84 and 12.24 cm rows. Only
  ' some of these calls centre their text.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.25), CentimeterToPixel(5.0), pdfFormatierung)
  'Aufbaulänge
  Zeile = PrintGetLabel("LabelZeichnungLaenge")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(18.9), CentimeterToPixel(5.0), pdfFormatierung)
  'GewichtA
  Zeile = PrintGetLabel("LabelZeichnungA")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.9), CentimeterToPixel(6.75))
  Zeile = PrintGetLabel("Label33")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(19.0), CentimeterToPixel(7.7), pdfFormatierung)
  'Abstand Schwerpunkt bis Aufbaurand
  Zeile = PrintGetLabel("Label61")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 7), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(13.85), CentimeterToPixel(9.74))

  'X1
  Zeile = PrintGetLabel("LabelZeichnungX1")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(16.0), CentimeterToPixel(8.75), pdfFormatierung)
  'X2
  Zeile = PrintGetLabel("LabelZeichnungX2")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(19.2), CentimeterToPixel(9.0))
  'WB1
  Zeile = PrintGetLabel("LabelZeichnungWB")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(16.1), CentimeterToPixel(11.84), pdfFormatierung)
  'WB2
  Zeile = PrintGetLabel("LabelZeichnungWB2")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(19.86), CentimeterToPixel(11.84), pdfFormatierung)
  'WBT
  Zeile = PrintGetLabel("LabelZeichnungWBT")
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(16.5), CentimeterToPixel(12.24), pdfFormatierung)

  'Überhang
  lbl = PrintGetLabelSelf("LabelZeichnungUeberhang")
  ' The overhang value follows the red rule too. When it is red, the PictureBox3 image is drawn at
  ' 22.5 cm, 11.3 cm, just above the value at 11.9 cm.
  If lbl.ForeColor <> System.Drawing.Color.Red Then
   '      Überhang nicht überschritten 
   GraphicZusammenfassungSeite1.DrawString(lbl.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.5), CentimeterToPixel(11.9), pdfFormatierung)
  Else
   GraphicZusammenfassungSeite1.DrawString(lbl.Text, New System.Drawing.Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(System.Drawing.Color.Red), CentimeterToPixel(22.5), CentimeterToPixel(11.9), pdfFormatierung)
   Dim bild As System.Drawing.Image = PrintGetPicture("PictureBox3")
   If bild IsNot Nothing Then
    GraphicZusammenfassungSeite1.DrawImage(bild, CentimeterToPixel(22.5), CentimeterToPixel(11.3))
   End If
  End If
  'Überhang % von Radstand
  Zeile = PrintGetLabel("LabelProzUeberhang") + " % " + PrintGetLabel("Label63")
  ' The overhang percentage is centred at 22.5 cm on the 12.24 cm row, under the overhang value.
  GraphicZusammenfassungSeite1.DrawString(Zeile, New System.Drawing.Font("Microsoft Sans Serif", 8), New SolidBrush(System.Drawing.Color.Black), CentimeterToPixel(22.5), CentimeterToPixel(12.24), pdfFormatierung)

  'erste Seite Die Zusammenfassung
  'Alle Zeichnungslabels sind jetzt beschrieben
  If Not saveFileDialog1.FileName.EndsWith(".pdf", StringComparison.OrdinalIgnoreCase) Then
   ' Appends .pdf only when the chosen name lacks it in any letter case: "Bericht" becomes
   ' "Bericht.pdf", while "Bericht.PDF" is kept. This happens after the footer was drawn, so the
   ' footer shows the name as the dialog returned it.
   saveFileDialog1.FileName += ".pdf"
  End If
  If LogoBild IsNot Nothing Then
   ' Disposing releases the logo file opened by the Bitmap constructor. The pictures taken from
   ' the form are not disposed here.
   LogoBild.Dispose()
  End If

  ' Retry checks the lock again. Cancel ends the export without saving.
  If System.IO.File.Exists(saveFileDialog1.FileName) Then
   ' The lock check runs only when the file already exists; a new file name goes straight to Save.
   ' The loop repeats until FileInUse reports the file as free.
   While FileInUse(saveFileDialog1.FileName)
    If MessageBox.Show("Folgende PDF-Datei bitte schliessen:" + Chr(13) + saveFileDialog1.FileName + Chr(13) + Chr(13) + " und anschliessend auf " + """Wiederholen""" + " drücken", "PDF-Datei noch geöffnet", MessageBoxButtons.RetryCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
     GoTo Ende
    End If
   End While
  End If
  ' Save writes the complete document in one step. If it fails, for example without write access,
  ' control goes to Exception1 and the viewer question is not asked.
  mPDF.Save(saveFileDialog1.FileName)
  ' This question is reached only after a successful save.
  If MessageBox.Show("Erstellte PDF-Datei anzeigen?", "PDF-Datei anzeigen?", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
   ' Process anlegen
   Dim PDFviewer As New System.Diagnostics.Process
   'PDF-Viewer anlegen
   PDFviewer.StartInfo.FileName = saveFileDialog1.FileName 'PDF-Viewer starten
   ' The process is started with the PDF itself as FileName, which opens it in the program
   ' associated with .pdf files. This relies on shell execution, the default of
   ' ProcessStartInfo.UseShellExecute on .NET Framework.
   PDFviewer.Start()
  End If

' The cancelled dialogs and a successful save end here. Exit Sub keeps them from running into
' the error handler.
Ende:
  ' This clears only the local reference; saveFileDialog1 still refers to the same dialog until
  ' the method returns.
  pdfDialog = Nothing
  Exit Sub
' This is reached only through On Error. The message gives the error description.
Exception1:
  'handles description error
  MessageBox.Show("Create PDF operation failed..." + Chr(13) + Chr(13) + Err.Description, "AXLE-LOAD 2.0 - Create PDF operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
 End Sub
#End Region

End Class
