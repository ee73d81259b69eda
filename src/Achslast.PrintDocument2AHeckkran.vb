' Draws one printed page of the axle-load calculation for PrintDocument2AHeckkran. The page has a
' frame, the vehicle picture, the company name and logo read from settings.dat, a header block, a
' legend of dimensions, a weights table and value labels placed over the vehicle drawing. Every
' printed value is read from the form's own controls through PrintGetLabel, PrintGetTextBox,
' PrintGetLabelSelf and PrintGetPicture. The origin is moved once with TranslateTransform, and
' every later position is given relative to the frame rectangle. FreeSpace is worked out first and
' shifts the weights table up on short pages. A red ForeColor on an on-screen total label switches
' its printed line to red and adds an overload icon.
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic.Compatibility
Imports System.Globalization.CultureInfo
Imports System.IO
Imports System.Drawing.Printing
Imports System.Math

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf


Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs once for each page requested by PrintDocument2AHeckkran. It uses the form fields
    ''' offSetX, offsetY, BlattBreite and BlattHoehe, which are read as millimetres once PageUnit is
    ''' set below.
    ''' </summary>
    Private Sub PrintDocument2AHeckkran_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2AHeckkran.PrintPage
        ' Any runtime error in this handler, such as an unreadable logo file or a long Label35
        ' text without a comma, jumps to Fehlerbehandlung. Nothing after the failing line is
        ' drawn, and the print job is cancelled there.
        On Error GoTo Fehlerbehandlung

        ' The page counter goes up before any drawing, so it has already counted this page even if
        ' a later line fails.
        iCurrPage = iCurrPage + 1
        Dim BlattRand As Rectangle
        Dim BlattRandPrint As Rectangle
        Dim Seitenraender As Rectangle = e.MarginBounds
        Dim s As String = ""
        Dim FreeSpace As Integer
        Dim Offset As Double


        '=== Blattdefinitionen
        Dim PosY As Double
        Dim BlattBreitePrint As Double
        Dim BlattHoehePrint As Double

        'Koordinatensystem verschieben und Einheit anpassen
        Dim PictLogoS As Image = Nothing
        ' These four values shift the origin and shrink the frame to fit. Example: offSetX 10,
        ' offsetY 10, BlattBreite 297 and BlattHoehe 210 give an origin of (12, 20) and a frame of
        ' 282 by 185 mm, which ends at x 294 and y 205.
        Offset = offSetX + 2 '+2 für Blattrand zeichnen
        PosY = offsetY + 10 '10 von oben mehr für footer
        BlattBreitePrint = BlattBreite - offSetX - 5 '5 für nach recht offset
        BlattHoehePrint = BlattHoehe - offsetY - 15 '15 Fuß offset
        ' Only Width and Height of these rectangles are set, so X and Y stay 0, and the Double
        ' sizes are rounded to whole millimetres. Because Top is 0, positions such as
        ' BlattRandPrint.Top + 120 and a plain 120 land on the same row.
        BlattRand.Width = BlattBreite + 2
        BlattRand.Height = BlattHoehe + 2
        BlattRandPrint.Width = BlattBreitePrint
        BlattRandPrint.Height = BlattHoehePrint

        ' From here on, every coordinate and size passed to Graphics is in millimetres. Font sizes
        ' stay in points.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip is set before the translation, so it covers the untranslated page from 0 to
        ' BlattBreite + 2 by BlattHoehe + 2 mm. Anything pushed past that by the offsets is cut
        ' off.
        e.Graphics.SetClip(BlattRand)
        e.Graphics.TranslateTransform(Offset, PosY)
        ' Frame around the printable area, drawn at the translated origin.
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3F), BlattRandPrint)
        ' Footer rule 13 mm above the frame bottom. The company name is printed below it, at
        ' Bottom - 10.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3F), 0, BlattRandPrint.Bottom - 13, BlattRandPrint.Width, BlattRandPrint.Bottom - 13)
        '===================================================================
        '===================================================================
        '=== Seitenanpassung, falls kleine Seitengroesse eingestellt wurde
        FreeSpace = 0
        ' The lowest table row is drawn at Top + 153 and must stay above Bottom - 19. When it
        ' would not, FreeSpace is the overlap, capped at 10 mm, and every table row is moved up by
        ' it. Example: a frame height of 165 gives 153 > 146, so FreeSpace is 7. A height of 150
        ' gives 22, which is capped to 10.
        If ((BlattRandPrint.Top + 153) > BlattRandPrint.Bottom - 19) Then
            FreeSpace = (BlattRandPrint.Top + 153) - (BlattRandPrint.Bottom - 19)
            If (FreeSpace > 10) Then
                FreeSpace = 10
            End If
        End If

        '==== Logo
        PictLogoS = PrintGetPicture("PictureBox2")
        ' The picture from PictureBox2 is the vehicle drawing. It fills 152 by 77 mm starting at
        ' (100, 30). It is drawn before the texts, so the dimension labels near the end print on
        ' top of it.
        Dim ActImageWidth As Integer
        Dim ActImageHeight As Integer
        If PictLogoS IsNot Nothing Then
            ActImageWidth = 152
            ActImageHeight = 77
            e.Graphics.DrawImage(PictLogoS, 100, 30, ActImageWidth, ActImageHeight)
        End If
        '===================================================================
        '===================================================================
        '=== Texte
        'Firmendaten
        Dim SettingsBag As New cls_PropertyBag(Of String, String)
        ' settings.dat is looked up next to the executable, not in the working directory.
        Dim SettingsDateiName As String = System.AppDomain.CurrentDomain.BaseDirectory
        SettingsDateiName += "settings.dat"
        ' If the file is missing, a default settings file is written first, so the
        ' ReadContentsFromFile call that follows always has a file to read.
        If Not File.Exists(SettingsDateiName) Then
            Dim FirmendatenForm As New EinstellungenDialog

            FirmendatenForm.ErzeugeStandardEinstellungsFile(SettingsDateiName)
        End If
        SettingsBag.ReadContentsFromFile(SettingsDateiName)
        'Textvariablen aus Datei übernehmen
        s = SettingsBag.GetValue("Text", "FirmenName")
        ' Company name in bold, printed in the footer strip under the rule at Bottom - 13.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, BlattRandPrint.Bottom - 10)

        '== Logo einzeichnen
        s = ""
        ' FirmenLogo holds a file path. When it is empty or the file is missing, no company logo
        ' is printed and the page carries on.
        s = SettingsBag.GetValue("Text", "FirmenLogo")
        If Not s = String.Empty Then
            If File.Exists(s) Then
                PictLogoS = New Bitmap(s)
                If PictLogoS IsNot Nothing Then
                    ' Pixels are converted to millimetres: 254 divided by dpi gives tenths of a
                    ' millimetre per pixel, and dividing by 10 gives mm. Assigning the result to
                    ' an Integer rounds it. Example: 600 by 200 px at 96 dpi gives 158.75 and
                    ' 52.9, stored as 159 and 53 mm.
                    ActImageWidth = (254 / PictLogoS.HorizontalResolution * PictLogoS.Width) / 10
                    ActImageHeight = (254 / PictLogoS.VerticalResolution * PictLogoS.Height) / 10

                    Dim iNewW As Integer = ActImageWidth
                    Dim iNewH As Integer = ActImageHeight

                    ' The logo has to fit a 50 by 30 mm box in the top-right corner, 2 mm inside
                    ' the frame. A logo that already fits is drawn at its own size.
                    If ActImageWidth <= 50 And ActImageHeight <= 30 Then
                        e.Graphics.DrawImage(PictLogoS, BlattRandPrint.Right - ActImageWidth - 2, BlattRandPrint.Top + 2, ActImageWidth, ActImageHeight)
                    Else 'muss verkleinert werden
                        ' A logo that is too wide is scaled so its width becomes 50 and the aspect
                        ' ratio is kept. Example: 159 by 53 gives a factor of 3.18, which yields
                        ' 50 by 17.
                        If ActImageWidth > 50 Then
                            iNewW = ActImageWidth / (ActImageWidth / 50)
                            iNewH = ActImageHeight / (ActImageWidth / 50)
                            ActImageWidth = iNewW
                            ActImageHeight = iNewH

                            ' If the height is still over 30 after the width scaling, it is scaled
                            ' again so the height becomes 30. Example: 100 by 80 first becomes 50
                            ' by 40, and then the factor 1.333 yields 38 by 30.
                            If iNewH > 30 Then
                                Dim iNewH1 As Integer = iNewH / (iNewH / 30)
                                Dim iNewW1 As Integer = iNewW / (iNewH / 30)

                                ActImageWidth = iNewW1
                                ActImageHeight = iNewH1

                            End If

                            ' Right edge of the logo sits 2 mm inside the frame's right side.
                            e.Graphics.DrawImage(PictLogoS, BlattRandPrint.Right - ActImageWidth - 2, BlattRandPrint.Top + 2, ActImageWidth, ActImageHeight)

                        ElseIf ActImageHeight > 30 Then
                            ' This branch is reached only when the width already fits and the
                            ' height is too large, so the height is scaled to 30. Example: 40 by
                            ' 60 with a factor of 2 gives 20 by 30.
                            iNewW = ActImageWidth / (ActImageHeight / 30)
                            iNewH = ActImageHeight / (ActImageHeight / 30)

                            ActImageWidth = iNewW
                            ActImageHeight = iNewH

                            If iNewW > 50 Then
                                Dim iNewH2 As Integer = iNewH / (iNewH / 50)
                                Dim iNewW2 As Integer = iNewW / (iNewH / 50)

                                ActImageWidth = iNewW2
                                ActImageHeight = iNewH2
                            End If
                            e.Graphics.DrawImage(PictLogoS, BlattRandPrint.Right - ActImageWidth - 2, BlattRandPrint.Top + 2, ActImageWidth, ActImageHeight)
                        End If
                    End If
                End If
                ' The bitmap read from the file is released after drawing. A Bitmap built from a
                ' file keeps that file open until it is disposed.
                PictLogoS.Dispose()
            End If
        End If
        ''Datum / Dateiname (als Info)
        s = DateTime.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        ' The current date and time, formatted by the current culture, and the text made from the
        ' selected tab's Name are printed in small type just below the frame on the left.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, BlattRandPrint.Bottom + 1)
        '' Version als Info
        Dim MeinString As String
        MeinString = "AXLE-LOAD 2.0"
        Dim MeinStringSize As SizeF
        ' The version text is measured so that it can be right-aligned and end 1 mm past the frame
        ' width, on the same line as the date.
        MeinStringSize = e.Graphics.MeasureString(MeinString, New Font("Microsoft Sans Serif", 7))
        Dim MeinStringWidth As String = MeinStringSize.Width
        ' MeinStringWidth holds the measured width as a String and is turned back into a number
        ' for this subtraction.
        e.Graphics.DrawString(MeinString, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), BlattRandPrint.Width + 1 - MeinStringWidth, BlattRandPrint.Bottom + 1)

        'Überschrift
        s = "Achslastberechnung  " & PrintGetLabel("Label1")
        ' Header block starts here. The following lines are stacked at Top + 5, 10, 16, 20, 25 and
        ' 30 mm, using the font sizes set for each line.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 5)

        'Kunde
        s = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 10)

        ''Fahrzeughalter
        s = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 16)
        ''zulässige Achslast
        Dim sZulVA As String = PrintGetTextBox("TextZulVA")
        Dim sZulHA As String = PrintGetTextBox("TextZulHA")
        Dim sZulGG As String = PrintGetTextBox("TextZulGG")
        ' An empty permissible value prints as a blank to fill in by hand. A missing value is
        ' never left out of the line.
        If sZulVA = String.Empty Then sZulVA = "____"
        If sZulHA = String.Empty Then sZulHA = "____"
        If sZulGG = String.Empty Then sZulGG = "____"
        s = "Zul. Achslast VA: " & sZulVA & " kg | " & "Zul. Achslast HA: " & sZulHA & " kg | " & "Zul. GG: " & sZulGG & " kg"
        ' All three permissible loads share one 8 pt line, separated by vertical bars.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 20)

        '' ==Aufbau Art
        Dim sAufbauArt As String = PrintGetTextBox("TextAufbauArt")
        s = "Aufbau: " & sAufbauArt
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 25)

        '' ==Kranart
        Dim sKranArt As String = PrintGetTextBox("TextKran")
        s = "Kran: " & sKranArt
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 30)

        '' ===================================================================
        '' ===================================================================
        '' === Legende zu Maßen
        'Z
        s = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        ' The legend of dimension letters runs down the left side in 3 mm steps, from Top + 82 to
        ' Top + 100. The tab separates each letter from its meaning.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 82)
        'AL'
        s = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 85)
        'Y
        s = "Y =" & vbTab & "Breite des Krans"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 88)
        'WB
        s = "WB =" & vbTab & "Radstand"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 91)
        'X1
        s = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 94)
        'X2
        s = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 97)
        'A
        s = "A =" & vbTab & "Schwerpunkt des Krans"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 100)
        '' ===================================================================
        '' ===================================================================
        '' ===================================================================
        '' === Legende Gewichte
        '' === == Ueberschrift
        'Gewichte
        s = "Gewichte"
        ' The table headings sit 4 mm above the first row. Like every row of the table, they move
        ' up by FreeSpace.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 116 - FreeSpace)
        'Gesamt
        s = "Gesamt"
        ' The headings Gesamt, VA and HA start at x 41, 123 and 205. This is left of the right
        ' edges 55, 133 and 216 that the value columns below are aligned to.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, BlattRandPrint.Top + 116 - FreeSpace)
        'VA
        s = "VA"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, BlattRandPrint.Top + 116 - FreeSpace)
        'HA
        s = "HA"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 205, BlattRandPrint.Top + 116 - FreeSpace)

        'Trennstrich
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2F), 5, 120 - FreeSpace, BlattRandPrint.Right - 20, 120 - FreeSpace)

        '' == Fahrzeug
        'A
        s = PrintGetLabel("Label80")
        ' Six row captions are printed 4 mm apart, from Top + 120 to Top + 140, all starting at x
        ' 5.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 120 - FreeSpace)
        'X2
        s = PrintGetLabel("Label85")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 124 - FreeSpace)
        'X1
        s = PrintGetLabel("Label90")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 128 - FreeSpace)
        'WB
        s = PrintGetLabel("Label95")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 132 - FreeSpace)
        'Y
        s = PrintGetLabel("Label100")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 136 - FreeSpace)
        'AL
        s = PrintGetLabel("Label105")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 140 - FreeSpace)
        'Trennstrich
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2F), 5, 144 - FreeSpace, BlattRandPrint.Right - 20, 144 - FreeSpace)

        '' == Werte Gesamt
        'A
        s = PrintGetLabel("Label115") & " kg"
        Dim strSize1 As SizeF
        ' Values in this column are right-aligned to x 55: the text is measured and its width is
        ' subtracted from 55. Example: a text 12 mm wide starts at 43.
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        Dim textWidth1 As String = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textWidth1, BlattRandPrint.Top + 120 - FreeSpace)
        'X2
        s = PrintGetLabel("Label113") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textWidth1, BlattRandPrint.Top + 124 - FreeSpace)
        'X1
        s = PrintGetLabel("Label111") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textWidth1, BlattRandPrint.Top + 128 - FreeSpace)
        'WB
        s = PrintGetLabel("Label109") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textWidth1, BlattRandPrint.Top + 132 - FreeSpace)
        'y
        s = PrintGetLabel("Label77") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textWidth1, BlattRandPrint.Top + 136 - FreeSpace)
        'AL
        s = PrintGetLabel("Label73") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - textWidth1, BlattRandPrint.Top + 140 - FreeSpace)
        'GG
        Dim meinLabel As Label
        ' PrintGetLabelSelf returns the Label itself rather than its text, so that the on-screen
        ' ForeColor can be checked. Red prints the total in red with an overload icon. Any other
        ' colour prints it in black.
        meinLabel = PrintGetLabelSelf("LabelGG")
        If Not meinLabel.ForeColor = Color.Red Then
            strSize1 = e.Graphics.MeasureString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - textWidth1, BlattRandPrint.Top + 145 - FreeSpace)
            'Zul. gesamt
            s = PrintGetLabel("Label64")
            strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
            textWidth1 = strSize1.Width
            ' The caption is right-aligned to x 51 and its value starts at x 51, so the two meet
            ' at that point.
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - textWidth1, BlattRandPrint.Top + 149 - FreeSpace)
            e.Graphics.DrawString(PrintGetLabel("Label65"), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, BlattRandPrint.Top + 149 - FreeSpace)
        Else
            strSize1 = e.Graphics.MeasureString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - textWidth1, BlattRandPrint.Top + 145 - FreeSpace)
            '' ---- Ueberlast Icon
            PictLogoS = PrintGetPicture("PictureBox3")
            If PictLogoS IsNot Nothing Then
                ' The icon is placed 6 mm left of where the total text starts and is rounded to
                ' whole mm. Example: a text 15 mm wide starts at 40, which puts the icon at 34.
                Dim positionX As Integer = 49 - textWidth1
                e.Graphics.DrawImage(PictLogoS, positionX, BlattRandPrint.Top + 145 - FreeSpace)
            End If
            'Zul. gesamt
            s = PrintGetLabel("Label64")
            strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - textWidth1, BlattRandPrint.Top + 149 - FreeSpace)
            e.Graphics.DrawString(PrintGetLabel("Label65"), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, BlattRandPrint.Top + 149 - FreeSpace)
        End If
        'ergibt
        s = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        ' The percentage and its caption go to the right of the total, starting at x 57.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BlattRandPrint.Top + 145 - FreeSpace)

        '' == FzgWerte Gesamt
        s = PrintGetLabel("Label127") 'fz gesamt
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        ' Label127 and Label132 through Label118 and Label128 form two left-aligned text columns
        ' at x 57 and x 85, on rows 124 to 140. They print exactly as read, with no unit added.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BlattRandPrint.Top + 124 - FreeSpace)
        s = PrintGetLabel("Label132") 'fz gesamt
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BlattRandPrint.Top + 124 - FreeSpace)

        s = PrintGetLabel("Label126") 'aufbau va
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BlattRandPrint.Top + 128 - FreeSpace)
        s = PrintGetLabel("Label131") 'aufbau va
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BlattRandPrint.Top + 128 - FreeSpace)

        s = PrintGetLabel("Label125") 'hub+ladeberühr va
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BlattRandPrint.Top + 132 - FreeSpace)
        s = PrintGetLabel("Label130") 'hub+ladeberühr va
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BlattRandPrint.Top + 132 - FreeSpace)

        s = PrintGetLabel("Label124") 'alaufbau va
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BlattRandPrint.Top + 136 - FreeSpace)
        s = PrintGetLabel("Label129") 'alaufbau va
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BlattRandPrint.Top + 136 - FreeSpace)

        s = PrintGetLabel("Label118") 'antrieb
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BlattRandPrint.Top + 140 - FreeSpace)
        s = PrintGetLabel("Label128") 'antrieb
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BlattRandPrint.Top + 140 - FreeSpace)
        '' === == Heck
        'A
        s = PrintGetLabel("Label78") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        ' VA column values are right-aligned to x 133, following the same measure-and-subtract
        ' rule as the column at 55.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textWidth1, BlattRandPrint.Top + 120 - FreeSpace)
        'X2
        s = PrintGetLabel("Label83") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textWidth1, BlattRandPrint.Top + 124 - FreeSpace)
        'X1
        s = PrintGetLabel("Label88") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textWidth1, BlattRandPrint.Top + 128 - FreeSpace)
        'WB
        s = PrintGetLabel("Label93") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textWidth1, BlattRandPrint.Top + 132 - FreeSpace)
        'y
        s = PrintGetLabel("Label98") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textWidth1, BlattRandPrint.Top + 136 - FreeSpace)
        'AL
        s = PrintGetLabel("Label103") & " kg"
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - textWidth1, BlattRandPrint.Top + 140 - FreeSpace)
        ''Total
        s = "Total:"
        ' Caption for the totals row at Top + 145, which holds the totals of all three columns.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BlattRandPrint.Top + 145 - FreeSpace)
        'VA
        meinLabel = PrintGetLabelSelf("LabelVA")
        ' The VA total follows the same red or black rule as the overall total. Its caption and
        ' value meet at x 129.
        If Not meinLabel.ForeColor = Color.Red Then
            strSize1 = e.Graphics.MeasureString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - textWidth1, BlattRandPrint.Top + 145 - FreeSpace)
            'Zul. VA
            s = PrintGetLabel("Label57")
            strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - textWidth1, BlattRandPrint.Top + 149 - FreeSpace)
            s = PrintGetLabel("Label35")
            ' A Label35 text shorter than 20 characters is printed on one line. A longer text is
            ' split at commas: the first part goes on the normal line, and the second part goes in
            ' red one row lower, at x 120, with the overload icon at x 115.
            If s.Length < 20 Then
                e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, BlattRandPrint.Top + 149 - FreeSpace)
            Else
                Dim aStr = s.Split(",")
                e.Graphics.DrawString(aStr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, BlattRandPrint.Top + 149 - FreeSpace)
                e.Graphics.DrawString(aStr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, BlattRandPrint.Top + 153 - FreeSpace)

                'Überlastsymbol
                PictLogoS = PrintGetPicture("PictureBox3")
                If PictLogoS IsNot Nothing Then
                    e.Graphics.DrawImage(PictLogoS, 115, 153 - FreeSpace)
                End If
            End If
        Else
            strSize1 = e.Graphics.MeasureString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - textWidth1, BlattRandPrint.Top + 145 - FreeSpace)
            ''überlast
            PictLogoS = PrintGetPicture("PictureBox3")
            If PictLogoS IsNot Nothing Then
                ' The icon goes 6 mm left of the VA total, the same offset used for the overall
                ' total (127 = 133 - 6).
                Dim positionX As Integer = 127 - textWidth1
                e.Graphics.DrawImage(PictLogoS, positionX, BlattRandPrint.Top + 145 - FreeSpace)
            End If
            'Zul. VA
            s = PrintGetLabel("Label57")
            strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - textWidth1, BlattRandPrint.Top + 149 - FreeSpace)
            s = PrintGetLabel("Label35")
            If s.Length < 20 Then
                e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, BlattRandPrint.Top + 149 - FreeSpace)
            Else
                Dim bStr = s.Split(",")
                ' In the red state, the part before the comma is still printed in black and only
                ' the second part is red.
                e.Graphics.DrawString(bStr(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, BlattRandPrint.Top + 149 - FreeSpace)
                e.Graphics.DrawString(bStr(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, BlattRandPrint.Top + 153 - FreeSpace)
                PictLogoS = PrintGetPicture("PictureBox3")
                If PictLogoS IsNot Nothing Then
                    e.Graphics.DrawImage(PictLogoS, 115, 153 - FreeSpace)
                End If
            End If
        End If
        s = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        ' The VA percentage is printed just right of the VA column, at x 135.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, BlattRandPrint.Top + 145 - FreeSpace)

        s = PrintGetLabel("Label74") & " kg" 'h/l va
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        ' HA column values are right-aligned to x 216, on the same rows as the other two columns.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textWidth1, BlattRandPrint.Top + 120 - FreeSpace)
        s = PrintGetLabel("Label81") & " kg" 'aufbau ha
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textWidth1, BlattRandPrint.Top + 124 - FreeSpace)
        s = PrintGetLabel("Label86") & " kg" 'arbeitsbereit va
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textWidth1, BlattRandPrint.Top + 128 - FreeSpace)
        s = PrintGetLabel("Label91") & " kg" 'arbeitsbereit ha
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textWidth1, BlattRandPrint.Top + 132 - FreeSpace)
        s = PrintGetLabel("Label96") & " kg" 'ladung
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textWidth1, BlattRandPrint.Top + 136 - FreeSpace)
        s = PrintGetLabel("Label101") & " kg" 'gesamt
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
        textWidth1 = strSize1.Width
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - textWidth1, BlattRandPrint.Top + 140 - FreeSpace)
        'HA
        meinLabel = PrintGetLabelSelf("LabelHA")
        ' The HA total uses the red or black rule, with the caption meeting its value at x 212.
        ' Unlike VA, the Label53 value is always printed on one line.
        If Not meinLabel.ForeColor = Color.Red Then
            strSize1 = e.Graphics.MeasureString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - textWidth1, BlattRandPrint.Top + 145 - FreeSpace)
            'Zul. HA
            s = PrintGetLabel("Label58")
            strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - textWidth1, BlattRandPrint.Top + 149 - FreeSpace)
            s = PrintGetLabel("Label53")
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, BlattRandPrint.Top + 149 - FreeSpace)
        Else
            strSize1 = e.Graphics.MeasureString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(meinLabel.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - textWidth1, BlattRandPrint.Top + 145 - FreeSpace)
            ''überlast
            PictLogoS = PrintGetPicture("PictureBox3")
            If PictLogoS IsNot Nothing Then
                ' The icon sits 6 mm left of the HA total (210 = 216 - 6).
                Dim positionX As Integer = 210 - textWidth1
                e.Graphics.DrawImage(PictLogoS, positionX, BlattRandPrint.Top + 145 - FreeSpace)
            End If
            'Zul. HA
            s = PrintGetLabel("Label58")
            strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 9))
            textWidth1 = strSize1.Width
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - textWidth1, BlattRandPrint.Top + 149 - FreeSpace)
            s = PrintGetLabel("Label53")
            e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, BlattRandPrint.Top + 149 - FreeSpace)
        End If
        s = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        ' The HA percentage is printed right of the HA column, at x 218.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, BlattRandPrint.Top + 145 - FreeSpace)

        '' ===================================================================
        '' ===================================================================
        '' === Fahrzeugzeichnung
        ''Definitionen
        Dim textPos As New System.Drawing.StringFormat
        ' With centred alignment, the x given to DrawString is the middle of the text, not its
        ' left edge.
        textPos.Alignment = StringAlignment.Center
        'achswerte
        s = "VA"
        ' The following labels are placed at fixed millimetre positions over the vehicle drawing,
        ' which covers x 100 to 252 and y 30 to 107. Moving that picture means moving these
        ' numbers as well.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 125, BlattRandPrint.Top + 92, textPos)
        s = "HA"
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 207, BlattRandPrint.Top + 92, textPos)
        s = PrintGetLabel("LabelZeichnungZ")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 130, BlattRandPrint.Top + 29, textPos)
        s = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 181, BlattRandPrint.Top + 29, textPos)
        s = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 238, BlattRandPrint.Top + 29, textPos)
        s = PrintGetLabel("LabelZeichnungA")
        strSize1 = e.Graphics.MeasureString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
        textWidth1 = strSize1.Width
        ' LabelZeichnungA is right-aligned to x 230 instead of being centred.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 230 - textWidth1, BlattRandPrint.Top + 45)
        s = PrintGetLabel("Label33")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 183, BlattRandPrint.Top + 56, textPos)
        s = PrintGetLabel("Label61")
        ' Label61 is printed in 7 pt, left-aligned at x 136.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 136, BlattRandPrint.Top + 71)
        s = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 155, BlattRandPrint.Top + 96, textPos)
        s = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 195, BlattRandPrint.Top + 96, textPos)
        s = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 165, BlattRandPrint.Top + 101, textPos)
        'Ueberhang
        meinLabel = PrintGetLabelSelf("LabelZeichnungUeberhang")
        ' The overhang value follows the red or black rule. In the red state, the icon is drawn at
        ' the same spot as the percentage text that follows.
        If Not meinLabel.ForeColor = Color.Red Then
            e.Graphics.DrawString(meinLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 226, BlattRandPrint.Top + 96, textPos)
        Else
            e.Graphics.DrawString(meinLabel.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 226, BlattRandPrint.Top + 96, textPos)
            ''überlast
            PictLogoS = PrintGetPicture("PictureBox3")
            If PictLogoS IsNot Nothing Then
                e.Graphics.DrawImage(PictLogoS, 226, BlattRandPrint.Top + 100)
            End If
        End If
        s = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        ' The percentage is drawn after any overload icon, so it appears on top of it.
        e.Graphics.DrawString(s, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 226, BlattRandPrint.Top + 100, textPos)
        '' ===================================================================
        ''' ===================================================================

        Exit Sub
Fehlerbehandlung:
        ' HasMorePages is never set, so the job ends after this page, on error as well. iCurrPage
        ' has already been increased by then. The print job is cancelled, so a partly drawn page
        ' is not printed.
        e.Cancel = True
        ' Err.Description is shown after two carriage returns to give the user the cause. The
        ' message box appears before the handler returns.
        MessageBox.Show("The printing operation failed..." & Chr(13) & Chr(13) & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Hand)
        Exit Sub

    End Sub

End Class
