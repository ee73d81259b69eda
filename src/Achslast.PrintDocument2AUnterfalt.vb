' Prints one page of an axle-load calculation for the PrintDocument2AUnterfalt job, laying
' everything out in millimetres inside a frame placed by the offSetX/offSetY margins. The values
' come straight from the form's controls through PrintGetLabel, PrintGetTextBox, PrintGetLabelSelf
' and PrintGetPicture. The company name and logo path come from settings.dat in the application
' folder, which is created with defaults first if it is absent. Below the vehicle picture a
' fixed-position weight table has total, VA and HA columns. Labels shown in red on screen are
' printed in red with a warning image. The handler increments the shared counter iCurrPage, and
' through On Error it cancels the job and shows a message on any runtime error.
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Math
Partial Public Class Achslast
    Inherits System.Windows.Forms.Form
#Region "Druckroutines"
    ''' <summary>
    ''' Runs for each page the print system requests. e.HasMorePages is never set, so it stays False
    ''' and the job ends after this page. Every field sits at a hard-coded millimetre position
    ''' relative to the frame, so moving a field means changing its literal x and y here.
    ''' </summary>
    Private Sub PrintDocument2AUnterfalt_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2AUnterfalt.PrintPage
        'Drucken
        On Error GoTo PrintError
        ' iCurrPage is a form-level counter shared with code outside this handler; this handler
        ' only increments it.
        iCurrPage += 1
        Dim rectSheet As New Rectangle
        Dim PageRectangle As New Rectangle
        Dim strText As String = ""
        PageRectangle = e.MarginBounds
        'die Schablone soll in den Koordinaten 1,1  angefangen werden (von oben links)
        Dim L As Double = offSetX + 2
        Dim T As Double = offSetY + 10
        Dim W As Double = BlattBreite - offSetX - 5
        Dim H As Double = BlattHoehe - offSetY - 15
        ' mit dieser Zahl muessen die Positionen verrueckt werden, 
        ' wenn WiTzContainer nicht benutzt wird.
        Dim Yabb As Integer
        ' sTextBreite is declared as String, so each measured Single width is turned into text and
        ' implicitly converted back to a number wherever it is subtracted from an x position.
        Dim sTextBreite As String
        Dim strLVA, strLHA, strLGG As String
        Dim sF As StringFormat
        Dim xmm, xmmPos As Integer
        Dim pic As Image = Nothing
        ' rectSheet stays at 0,0 and is 2 mm larger than the sheet in each direction.
        rectSheet.Width = BlattBreite + 2
        rectSheet.Height = BlattHoehe + 2
        Dim rectFrame As New Rectangle
        ' W and H are Doubles rounded into the Integer rectangle. After the translation rectFrame
        ' starts at 0,0, so rectFrame.Top is 0, rectFrame.Bottom is the height and rectFrame.Right is the width.
        ' Several lines below rely on this by using bare values such as 120 - Yabb.
        rectFrame.Width = W
        rectFrame.Height = H
        ' Millimetres are set before any coordinate is used, so every literal position and the 50
        ' × 30 logo limit below are in mm, while font sizes stay in points.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        ' The clip is set before TranslateTransform, so it is in sheet coordinates, not frame
        ' coordinates. Footer text drawn at rectFrame.Bottom + 1 lands at BlattHoehe - 4 on the
        ' sheet and stays inside the clip.
        e.Graphics.SetClip(rectSheet)
        ' From here on, all drawing is relative to the frame's top-left corner.
        e.Graphics.TranslateTransform(L, T)
        'das Koordinatensystem soll in den Koordinaten der Tabelle liegen  
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), rectFrame)
        ' Separates a 13 mm footer band at the bottom of the frame; the company name is printed in
        ' it, 3 mm below this line.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, rectFrame.Bottom - 13, rectFrame.Width, rectFrame.Bottom - 13)
        Yabb = 0
        ' The value 153 is the lowest row of the weight table, where the second part of a long
        ' Label35 text is printed. This check keeps that row at least 19 mm above the frame
        ' bottom, which is 6 mm above the footer line. rectFrame starts at 0,0, so this only applies
        ' when the frame is less than 172 mm high. Example: a height of 165 gives 153 - 146 = 7,
        ' so every table row moves up 7 mm. A height of 150 would give 22, which is capped at 10.
        If rectFrame.Top + 153 > rectFrame.Bottom - 19 Then
            Yabb = rectFrame.Top + 153 - (rectFrame.Bottom - 19)
            If Yabb > 10 Then Yabb = 10
        End If
        Dim iZielBreite, iZielHoehe As Integer
        ' The PictureBox2 image is stretched to exactly 152 × 77 mm at (100, 30) whatever its own
        ' proportions are. The dimension labels near the end of the method are placed to fall on
        ' this area.
        pic = PrintGetPicture("PictureBox2")
        If Not pic Is Nothing Then
            iZielBreite = 152 ' in mm
            iZielHoehe = 77
            ' Bild auf der zu druckenden Seite ausgeben
            e.Graphics.DrawImage(pic, 100, 30, iZielBreite, iZielHoehe) ' kleiner drucken
        End If

        Dim EinstellungsListe As cls_PropertyBag(Of String, String)
        EinstellungsListe = New cls_PropertyBag(Of String, String)
        Dim FileName As String
        Dim iWidthPixel2mm, iHeightPixel2mm As Integer
        Dim iHeightPixel2mmpicbox, iWidthPixel2mmpicbox As Integer
        Dim iNewPicWidth, iNewPicHeight As Integer
        Dim iNewPicBoxWidth, iNewPicBoxHeight As Integer
        ' settings.dat is looked up in the application base directory on every page. When the file
        ' is missing, EinstellungenDialog writes a default file first so that ReadContentsFromFile
        ' finds one to read.
        FileName = AppDomain.CurrentDomain.BaseDirectory
        FileName += "settings.dat"
        If Not File.Exists(FileName) Then
            Dim dlg As New EinstellungenDialog
            dlg.ErzeugeStandardEinstellungsFile(FileName)
        End If
        EinstellungsListe.ReadContentsFromFile(FileName)
        strText = EinstellungsListe.GetValue("Text", "FirmenName")
        ' The company name is printed 10 mm above the frame bottom, inside the footer band, in 16
        ' pt bold.
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, CLng(rectFrame.Bottom - 10)) ' Firmenname ******
        strText = ""
        strText = EinstellungsListe.GetValue("Text", "FirmenLogo")

        ' An empty FirmenLogo setting or a path to a file that does not exist skips the logo
        ' without any message.
        If Not strText = String.Empty Then
            If File.Exists(strText) Then
                pic = New Bitmap(strText)
                If Not pic Is Nothing Then
                    ' Converts pixels to millimetres: 254 / dpi * pixels / 10 equals pixels / dpi
                    ' * 25.4. Example: a 300-pixel-wide image at 96 dpi gives 254 / 96 * 300 / 10
                    ' = 79.375, stored as 79 because the variables are Integer.
                    iWidthPixel2mm = (254 / pic.HorizontalResolution * pic.Width) / 10
                    iHeightPixel2mm = (254 / pic.VerticalResolution * pic.Height) / 10
                    ' neue Groessenverhaeltnisse des Bildes ermitteln (strPictureWidth, strPictureHeight) 
                    iNewPicWidth = iWidthPixel2mm
                    ' The branches are tested in order. A logo within both limits is drawn at its
                    ' natural size; otherwise an excess width is handled first and an excess
                    ' height second. The x position Right - width - 2 right-aligns the logo 2 mm
                    ' inside the frame, and Top + 2 keeps it 2 mm below the top edge.
                    iNewPicHeight = iHeightPixel2mm
                    ' als Einschraenkung wurde festgelegt, dass 
                    ' die Breite maximal 50mm und 
                    ' die Hoehe maximal 30mm sein darf.
                    ' An dieser Stelle nur die Verhaeltnisse ermitteln
                    If iWidthPixel2mm <= 50 And iHeightPixel2mm <= 30 Then
                        ' Anpassung nicht erforderlich
                        ' Grafikausgabe 
                        e.Graphics.DrawImage(pic, rectFrame.Right - iWidthPixel2mm - 2, rectFrame.Top + 2, iWidthPixel2mm, iHeightPixel2mm) ' kleiner drucken
                    ElseIf iWidthPixel2mm > 50 Then
                        ' die Bildgroesse muss angepasst werden
                        iNewPicBoxWidth = iWidthPixel2mm / (iWidthPixel2mm / 50)
                        ' Dividing both sides by width / 50 scales them by the same factor, so the
                        ' width becomes 50 and the aspect ratio is kept. Example: 80 × 40 mm gives
                        ' a factor of 1.6, so 50 × 25 mm, which already fits under 30.
                        iNewPicBoxHeight = iHeightPixel2mm / (iWidthPixel2mm / 50)
                        ' neue Groessen mit Beruecksichtigung des Seitenverhaeltnisses 
                        ' ermitteln
                        iNewPicWidth = iNewPicBoxWidth
                        iNewPicHeight = iNewPicBoxHeight
                        ' wenn die ermittelte Bildhoehe immer noch groesser als die 
                        ' maximale Hoehe von 30mm ist, muessen die Groessen erneut
                        ' angepasst werden
                        If iNewPicBoxHeight > 30 Then
                            ' die Bildgroesse muss angepasst werden
                            iHeightPixel2mmpicbox = iNewPicBoxHeight / (iNewPicBoxHeight / 30)
                            ' Second pass for images that are still too tall: dividing by height /
                            ' 30 brings the height to 30. Example: 100 × 90 mm first becomes 50 ×
                            ' 45, then a factor of 1.5 gives 33 × 30 mm.
                            iWidthPixel2mmpicbox = iNewPicBoxWidth / (iNewPicBoxHeight / 30)
                            ' neue Groessen mit Beruecksichtigung des Seitenverhaeltnisses 
                            ' ermitteln
                            iNewPicWidth = iWidthPixel2mmpicbox
                            iNewPicHeight = iHeightPixel2mmpicbox
                        End If
                        ' Bild auf der zu druckenden Seite ausgeben
                        e.Graphics.DrawImage(pic, rectFrame.Right - iNewPicWidth - 2, rectFrame.Top + 2, iNewPicWidth, iNewPicHeight) ' kleiner drucken
                    ElseIf iHeightPixel2mm > 30 Then
                        ' die Bildgroesse muss angepasst werden
                        iNewPicBoxWidth = iWidthPixel2mm / (iHeightPixel2mm / 30)
                        ' This branch is reached only when the width is at most 50 and the height
                        ' exceeds 30; dividing by height / 30 makes the height 30. Example: 40 ×
                        ' 60 mm gives a factor of 2, so 20 × 30 mm.
                        iNewPicBoxHeight = iHeightPixel2mm / (iHeightPixel2mm / 30)
                        ' neue Groessen mit Beruecksichtigung des Seitenverhaeltnisses 
                        ' ermitteln
                        iNewPicWidth = iNewPicBoxWidth
                        iNewPicHeight = iNewPicBoxHeight
                        ' wenn die ermittelte Bildbreite immer noch groesser als die 
                        ' maximale Breite von 50mm ist, muessen die Groessen erneut
                        ' angepasst werden
                        If iNewPicBoxWidth > 50 Then
                            ' die Bildgroesse muss angepasst werden
                            iHeightPixel2mmpicbox = iNewPicBoxHeight / (iNewPicBoxHeight / 50)
                            iWidthPixel2mmpicbox = iNewPicBoxWidth / (iNewPicBoxHeight / 50)
                            ' neue Groessen mit Beruecksichtigung des Seitenverhaeltnisses 
                            ' ermitteln
                            iNewPicWidth = iWidthPixel2mmpicbox
                            iNewPicHeight = iHeightPixel2mmpicbox
                        End If
                        ' Bild auf der zu druckenden Seite ausgeben
                        e.Graphics.DrawImage(pic, rectFrame.Right - iNewPicWidth - 2, rectFrame.Top + 2, iNewPicWidth, iNewPicHeight) ' kleiner drucken
                    End If
                    ' The logo is loaded from its file for every page. Disposing it here after
                    ' drawing releases the bitmap and the file it was read from before pic is
                    ' reused for PictureBox3 below.
                    pic.Dispose()
                    pic = Nothing
                End If
            End If
        End If
        ' The footer line just below the frame shows the current date and time, formatted by the
        ' current culture, followed by the result of GetFileNameWithoutPath for the selected tab's
        ' Name.
        strText = Date.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, CLng(rectFrame.Bottom + 1))
        strText = "AXLE-LOAD 2.0"
        Dim szText As SizeF
        ' MeasureString returns the width in the current page unit, here millimetres, so it can be
        ' subtracted directly from a millimetre x position.
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 7))
        sTextBreite = szText.Width
        ' Starting at Width + 1 - width right-aligns the text so that it ends 1 mm past the
        ' frame's right edge, on the same footer line as the date.
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), rectFrame.Width + 1 - sTextBreite, CLng(rectFrame.Bottom + 1))
        ' The title combines a fixed heading with two label texts and is printed in 11 pt bold at
        ' the top of the frame.
        strText = "Achslastberechnung  " & PrintGetLabel("Label42") & " " & PrintGetLabel("Label1")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 5))
        strText = PrintGetTextBox("TextKunde")
        ' The header lines run from Top + 10 to Top + 30 at x = 5, to the left of the picture area
        ' that starts at x = 100.
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 10)) ' Kunde ******
        strText = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 16)) ' Fahrzeug ******
        strLVA = PrintGetTextBox("TextZulVA")
        strLHA = PrintGetTextBox("TextZulHA")
        strLGG = PrintGetTextBox("TextZulGG")
        ' An empty permissible load prints as four underscores, so the line keeps its layout even
        ' when the field is blank.
        If strLVA = String.Empty Then strLVA = "____"
        If strLHA = String.Empty Then strLHA = "____"
        If strLGG = String.Empty Then strLGG = "____"
        strText = "Zul. Achslast VA: " & strLVA & " kg | Zul. Achslast HA: " & strLHA & " kg | Zul. GG: " & strLGG & " kg"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 20))
        strText = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 25)) ' Zubehoer ******, Karosserie, etc******
        strText = "Ladebordwand: " & PrintGetTextBox("TextSELLAVIO")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 30)) ' Zubehoer ******, Karosserie, etc******
        ' The legend explains the dimension abbreviations, with rows 3 mm apart from Top + 85 to
        ' Top + 100; vbTab separates each symbol from its description.
        strText = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 85))
        strText = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 88))
        strText = "WB =" & vbTab & "Radstand"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 91))
        strText = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 94))
        strText = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 97))
        strText = "A =" & vbTab & "Schwerpunkt der Ladebordwand"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 100))
        strText = "Gewichte"
        ' Table heading. From here down, every table row subtracts Yabb; the header block, the
        ' legend and the drawing labels do not move. Headings sit at x = 5, 41, 123 and 205.
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 116 - Yabb))
        strText = "Gesamt"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, CLng(rectFrame.Top + 116 - Yabb))
        strText = "VA"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, CLng(rectFrame.Top + 116 - Yabb))
        strText = "HA"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 205, CLng(rectFrame.Top + 116 - Yabb))
        ''  Unterstrich gewichte
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - Yabb, rectFrame.Right - 20, 120 - Yabb)
        ' Row captions go at x = 5 in 4 mm steps from Top + 120 to Top + 140: six rows between the
        ' underline at 120 and the one at 144.
        strText = PrintGetLabel("Label80")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 120 - Yabb))
        strText = PrintGetLabel("Label85")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 124 - Yabb))
        strText = PrintGetLabel("Label90")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 128 - Yabb))
        strText = PrintGetLabel("Label95")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 132 - Yabb))
        strText = PrintGetLabel("Label100")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 136 - Yabb))
        strText = PrintGetLabel("Label105")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 140 - Yabb))
        ''  Unterstrich Fahrzeug
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - Yabb, rectFrame.Right - 20, 144 - Yabb)
        ' Values in the total column are right-aligned to end at x = 55. Example: a text 12 mm
        ' wide starts at 43.
        strText = PrintGetLabel("Label115") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sTextBreite, CLng(rectFrame.Top + 120 - Yabb))
        strText = PrintGetLabel("Label113") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sTextBreite, CLng(rectFrame.Top + 124 - Yabb))
        strText = PrintGetLabel("Label111") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sTextBreite, CLng(rectFrame.Top + 128 - Yabb))
        strText = PrintGetLabel("Label109") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sTextBreite, CLng(rectFrame.Top + 132 - Yabb))
        strText = PrintGetLabel("Label77") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sTextBreite, CLng(rectFrame.Top + 136 - Yabb))
        strText = PrintGetLabel("Label73") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - sTextBreite, CLng(rectFrame.Top + 140 - Yabb))

        ' PrintGetLabelSelf returns the control itself rather than its text, so its ForeColor can
        ' be checked. A total shown in red on screen is printed in red with the PictureBox3 image
        ' beside it.
        Dim LabelObject As Label
        LabelObject = PrintGetLabelSelf("LabelGG")
        ' The bold total goes one row below the last item, at Top + 145. Below it, Label64 is
        ' right-aligned and Label65 left-aligned at x = 51, so the two texts meet at that point on
        ' row 149.
        If LabelObject.ForeColor <> Color.Red Then
            szText = e.Graphics.MeasureString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextBreite = szText.Width
            e.Graphics.DrawString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - sTextBreite, CLng(rectFrame.Top + 145 - Yabb))
            strText = PrintGetLabel("Label64")
            szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
            sTextBreite = szText.Width
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - sTextBreite, CLng(rectFrame.Top + 149 - Yabb))
            strText = PrintGetLabel("Label65")
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(51), CLng(rectFrame.Top + 149 - Yabb)) ' kg-Text
        Else ' rot
            szText = e.Graphics.MeasureString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextBreite = szText.Width
            e.Graphics.DrawString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - sTextBreite, CLng(rectFrame.Top + 145 - Yabb))
            pic = PrintGetPicture("PictureBox3")
            If Not pic Is Nothing Then
                ' The image goes 6 mm left of where the value starts (55 - width). Example: a 20
                ' mm wide value starts at 35 and the image at 29. DrawImage with only a position
                ' draws the image at its own physical size.
                xmm = CInt(49 - sTextBreite)
                e.Graphics.DrawImage(pic, xmm, rectFrame.Top + 145 - Yabb)
            End If
            strText = PrintGetLabel("Label64")
            szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
            sTextBreite = szText.Width
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - sTextBreite, CLng(rectFrame.Top + 149 - Yabb))
            strText = PrintGetLabel("Label65")
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), CLng(51), CLng(rectFrame.Top + 149 - Yabb))
        End If
        ' The percentage and its caption start at x = 57, just right of the total column, on the
        ' totals row.
        strText = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(57), CLng(rectFrame.Top + 145 - Yabb))
        ' Columns 57 and 85 hold two more values per row, between the total and VA columns. Unlike
        ' the weight columns they are left-aligned.
        strText = PrintGetLabel("Label127")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(57), CLng(rectFrame.Top + 124 - Yabb))
        strText = PrintGetLabel("Label132")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(85), CLng(rectFrame.Top + 124 - Yabb))
        strText = PrintGetLabel("Label126")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(57), CLng(rectFrame.Top + 128 - Yabb))
        strText = PrintGetLabel("Label131")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(85), CLng(rectFrame.Top + 128 - Yabb))
        strText = PrintGetLabel("Label125")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(57), CLng(rectFrame.Top + 132 - Yabb))
        strText = PrintGetLabel("Label130")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(85), CLng(rectFrame.Top + 132 - Yabb))
        strText = PrintGetLabel("Label124")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(57), CLng(rectFrame.Top + 136 - Yabb))
        strText = PrintGetLabel("Label129")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(85), CLng(rectFrame.Top + 136 - Yabb))
        strText = PrintGetLabel("Label118")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(57), CLng(rectFrame.Top + 140 - Yabb))
        strText = PrintGetLabel("Label128")
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(85), CLng(rectFrame.Top + 140 - Yabb))
        ' VA column values are right-aligned to end at x = 133, using the same row heights as the
        ' total column.
        strText = PrintGetLabel("Label78") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sTextBreite, CLng(rectFrame.Top + 120 - Yabb))
        strText = PrintGetLabel("Label83") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sTextBreite, CLng(rectFrame.Top + 124 - Yabb))
        strText = PrintGetLabel("Label88") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sTextBreite, CLng(rectFrame.Top + 128 - Yabb))
        strText = PrintGetLabel("Label93") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sTextBreite, CLng(rectFrame.Top + 132 - Yabb))
        strText = PrintGetLabel("Label98") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sTextBreite, CLng(rectFrame.Top + 136 - Yabb))
        strText = PrintGetLabel("Label103") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - sTextBreite, CLng(rectFrame.Top + 140 - Yabb))
        ' The Total: caption shares row Top + 145 with the bold totals of all three columns.
        strText = "Total:"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, CLng(rectFrame.Top + 145 - Yabb))
        LabelObject = PrintGetLabelSelf("LabelVA")
        If LabelObject.ForeColor <> Color.Red Then
            szText = e.Graphics.MeasureString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextBreite = szText.Width
            e.Graphics.DrawString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - sTextBreite, CLng(rectFrame.Top + 145 - Yabb))
            strText = PrintGetLabel("Label57")
            szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
            sTextBreite = szText.Width
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - sTextBreite, CLng(rectFrame.Top + 149 - Yabb))
            strText = PrintGetLabel("Label35")
            ' A Label35 text shorter than 20 characters is printed on one line at x = 129. A
            ' longer one is split at commas: the first part stays on row 149, and the second is
            ' printed in red one row lower at x = 120, with the PictureBox3 image at x = 115. Any
            ' parts after the second are not printed. The long text needs a comma, because
            ' sLabel(1) is read in every case and a missing element sends control to PrintError.
            If strText.Length < 20 Then
                e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(129), CLng(rectFrame.Top + 149 - Yabb))
            Else
                Dim sLabel As String()
                sLabel = strText.Split(CChar(","))
                e.Graphics.DrawString(sLabel(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(129), CLng(rectFrame.Top + 149 - Yabb))
                e.Graphics.DrawString(sLabel(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), CLng(120), CLng(rectFrame.Top + 153 - Yabb))
                pic = PrintGetPicture("PictureBox3")
                If Not pic Is Nothing Then
                    e.Graphics.DrawImage(pic, 115, 153 - Yabb)
                End If
            End If
        Else '  rot
            szText = e.Graphics.MeasureString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextBreite = szText.Width
            e.Graphics.DrawString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - sTextBreite, CLng(rectFrame.Top + 145 - Yabb))
            pic = PrintGetPicture("PictureBox3")
            If Not pic Is Nothing Then
                ' 127 - width puts the image 6 mm left of the red VA value, the same offset as in
                ' the total column.
                xmmPos = CInt(127 - sTextBreite)
                e.Graphics.DrawImage(pic, xmmPos, rectFrame.Top + 145 - Yabb)
            End If
            strText = PrintGetLabel("Label57")
            szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
            sTextBreite = szText.Width
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - sTextBreite, CLng(rectFrame.Top + 149 - Yabb))
            strText = PrintGetLabel("Label35")
            If strText.Length < 20 Then
                e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), CLng(129), CLng(rectFrame.Top + 149 - Yabb))
            Else
                Dim sLabel As String()
                sLabel = strText.Split(CChar(","))
                e.Graphics.DrawString(sLabel(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(129), CLng(rectFrame.Top + 149 - Yabb))
                e.Graphics.DrawString(sLabel(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), CLng(120), CLng(rectFrame.Top + 153 - Yabb))
                pic = PrintGetPicture("PictureBox3")
                If Not pic Is Nothing Then
                    e.Graphics.DrawImage(pic, 115, 153 - Yabb)
                End If
            End If
        End If
        ' The VA percentage starts at x = 135, just right of the VA column.
        strText = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(135), CLng(rectFrame.Top + 145 - Yabb))
        strText = PrintGetLabel("Label74") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        ' HA column values are right-aligned to end at x = 216.
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sTextBreite, CLng(rectFrame.Top + 120 - Yabb))
        strText = PrintGetLabel("Label81") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sTextBreite, CLng(rectFrame.Top + 124 - Yabb))
        strText = PrintGetLabel("Label86") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sTextBreite, CLng(rectFrame.Top + 128 - Yabb))
        strText = PrintGetLabel("Label91") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sTextBreite, CLng(rectFrame.Top + 132 - Yabb))
        strText = PrintGetLabel("Label96") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sTextBreite, CLng(rectFrame.Top + 136 - Yabb))
        strText = PrintGetLabel("Label101") & " kg"
        szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
        sTextBreite = szText.Width
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - sTextBreite, CLng(rectFrame.Top + 140 - Yabb))
        LabelObject = PrintGetLabelSelf("LabelHA")
        ' Same pattern as the VA total: Label58 is right-aligned and Label53 left-aligned at x =
        ' 212 on row 149. In the red case the image goes at 210 - width, 6 mm left of the value.
        If LabelObject.ForeColor <> Color.Red Then
            szText = e.Graphics.MeasureString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextBreite = szText.Width
            e.Graphics.DrawString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - sTextBreite, CLng(rectFrame.Top + 145 - Yabb))
            strText = PrintGetLabel("Label58")
            szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
            sTextBreite = szText.Width
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - sTextBreite, CLng(rectFrame.Top + 149 - Yabb))
            strText = PrintGetLabel("Label53")
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(212), CLng(rectFrame.Top + 149 - Yabb))
        Else
            szText = e.Graphics.MeasureString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            sTextBreite = szText.Width
            e.Graphics.DrawString(LabelObject.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - sTextBreite, CLng(rectFrame.Top + 145 - Yabb))
            pic = PrintGetPicture("PictureBox3")
            If Not pic Is Nothing Then
                xmmPos = CInt(210 - sTextBreite)
                e.Graphics.DrawImage(pic, xmmPos, rectFrame.Top + 145 - Yabb)
            End If
            strText = PrintGetLabel("Label58")
            szText = e.Graphics.MeasureString(strText, New Font("Microsoft Sans Serif", 9))
            sTextBreite = szText.Width
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - sTextBreite, CLng(rectFrame.Top + 149 - Yabb))
            strText = PrintGetLabel("Label53")
            e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), CLng(212), CLng(rectFrame.Top + 149 - Yabb))
        End If
        ' The HA percentage starts at x = 218, just right of the HA column.
        strText = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), CLng(218), CLng(rectFrame.Top + 145 - Yabb))
        ' With Center alignment the x argument is the centre of the text, so each dimension value
        ' is centred on its point. These points run from x 125 to 238 and y 29 to 101, on or just
        ' above the 152 × 77 mm area where the PictureBox2 image was drawn (x 100–252, y 30–107),
        ' and Yabb does not shift them.
        sF = New StringFormat
        sF.Alignment = StringAlignment.Center
        strText = "VA"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CLng(125), CLng(rectFrame.Top + 92), sF)
        strText = "HA"
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CLng(207), CLng(rectFrame.Top + 92), sF)
        strText = PrintGetLabel("LabelZeichnungZ")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CLng(130), CLng(rectFrame.Top + 29), sF) ' Aufbaubeginn, zu VA ******
        strText = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CLng(189), CLng(rectFrame.Top + 29), sF) ' Länge Aufbau ******
        strText = PrintGetLabel("LabelZeichnungA")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CLng(238), CLng(rectFrame.Top + 61), sF) ' Schwerpunkt der Ladebordwand
        strText = PrintGetLabel("Label33")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), CLng(189), CLng(rectFrame.Top + 61), sF)
        strText = PrintGetLabel("Label61")
        ' This label is drawn without sF, so it starts at x = 135 rather than being centred there.
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), CLng(135), CLng(rectFrame.Top + 74)) ' Zul. Ache VA ******
        strText = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CLng(158), CLng(rectFrame.Top + 96), sF)
        strText = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CLng(198), CLng(rectFrame.Top + 96), sF)
        strText = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CLng(168), CLng(rectFrame.Top + 101), sF)

        LabelObject = PrintGetLabelSelf("LabelZeichnungUeberhang")
        ' When the overhang label is red, the value stays centred at x = 226 and the warning image
        ' is drawn at Top + 90, 6 mm above it.
        If LabelObject.ForeColor <> Color.Red Then
            e.Graphics.DrawString(LabelObject.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CLng(226), CLng(rectFrame.Top + 96), sF) ' Schwerpunkt der Ladung  
        Else
            e.Graphics.DrawString(LabelObject.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), CLng(226), CLng(rectFrame.Top + 96), sF)
            pic = PrintGetPicture("PictureBox3")
            If Not pic Is Nothing Then
                e.Graphics.DrawImage(pic, 226, rectFrame.Top + 90)
            End If
        End If
        ' The overhang percentage is centred at x = 226 on the row below the overhang value.
        strText = PrintGetLabel("LabelProzUeberhang") & " % " & PrintGetLabel("Label63")
        e.Graphics.DrawString(strText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), CLng(226), CLng(rectFrame.Top + 100), sF)
        ' Exit Sub keeps the normal path from running on into the error handler.
        Exit Sub
PrintError:
        ' Any runtime error on this page ends up here. The print job is cancelled, so a partly
        ' drawn page is not printed.
        e.Cancel = True
        ' Err.Description holds the message of the error that triggered On Error GoTo, so the user
        ' sees why the page failed.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub
#End Region ' Druckroutinen
End Class
