' Prints the axle-load calculation for the current tab as a single page. The PrintPage handler
' reads the form's labels, text boxes and picture boxes through the PrintGet helpers, and reads
' the company name and logo path from settings.dat through cls_PropertyBag. It sets the page to
' millimetres and moves the origin to the corner of a box sized from the shared fields offSetX,
' offSetY, BlattBreite and BlattHoehe, then draws every element at fixed coordinates relative to
' that box. A label whose on-screen ForeColor is red is printed in red, and in most of those cases
' the warning image from PictureBox3 is drawn beside it. Any runtime error cancels the print and
' shows the error text.
Imports System.IO
Imports System.Drawing.Printing

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region " PRINT "

    ''' <summary>
    ''' Draws the whole sheet in one call. The values come from the form's current controls, so the
    ''' printout shows whatever is on screen when the page is rendered.
    ''' </summary>
    Private Sub PrintDocument3AFrontSELLAVIO_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3AFrontSELLAVIO.PrintPage

        ' Any runtime error in the body, such as a missing control, an unreadable logo file or a
        ' bad split, jumps to DruckFehler, which cancels the job.
        On Error GoTo DruckFehler

        ' iCurrPage is shared form state that goes up by one for each rendered page; nothing in
        ' this handler reads it back.
        iCurrPage += 1

        'MARGIN VARIABLES 
        Dim MyMargin As Rectangle = e.MarginBounds

        'PAGE VARIABLES
        Dim BlattGroesse As Rectangle
        ' BoxGroesse keeps X = Y = 0, so BoxGroesse.Top is 0 and Right equals Width. The separator
        ' lines and the markers at 153 - TabellenVersatz use bare numbers and rely on this. Giving the box
        ' an offset would split them from the text beside them.
        Dim BoxGroesse As Rectangle

        'TOP MARGIN 
        Dim PrintText As String = ""

        'BOTTOM MARGIN 
        Dim F1, F2, F3, F4, LG As String
        Dim feldVA, feldHA1 As Integer
        Dim TabellenVersatz As Integer

        'FORMAT MARGIN TEXT
        Dim Mystringformat As StringFormat

        'X & Y Anfangsdimension
        Dim Xpos As Double
        Dim Ypos As Double

        'X&W und Y&H Endekoordinaten
        Dim BoxWidth As Double
        Dim BoxHeight As Double

        'BILD TEMP
        Dim MyImage As Image = Nothing

        'FIRMENNAME FELDER
        Dim FilePath As String
        Dim PropertyBag As cls_PropertyBag(Of String, String)

        'HAUPTMARGIN TOP, BOTONM ETC..
        Xpos = offSetX + 2
        ' BoxWidth holds the box width and BoxHeight its height, both in millimetres after the
        ' translation below.
        Ypos = offSetY + 10
        ' The box's right edge in page coordinates is Xpos + BoxWidth = offSetX + 2 + BlattBreite
        ' - offSetX - 5 = BlattBreite - 3, so the offset shifts only the left edge. Example:
        ' BlattBreite 297 and offSetX 5 give Xpos 7, width 287 and right edge 294.
        BoxWidth = BlattBreite - offSetX - 5
        ' In the same way the bottom edge lands at BlattHoehe - 5 whatever offSetY is. Example:
        ' BlattHoehe 210 and offSetY 5 give Ypos 15, height 190 and bottom 205.
        BoxHeight = BlattHoehe - offSetY - 15


        '1) RAHMEN BLATTGROESSE
        BlattGroesse.Width = CInt(BlattBreite + 2)
        BlattGroesse.Height = CInt(BlattHoehe + 2)

        '2) RANDGRÖßE
        BoxGroesse.Width = CInt(BoxWidth)
        BoxGroesse.Height = CInt(BoxHeight)

        'EINSTELLUNG DES BLATTES IN MM
        e.Graphics.PageUnit = GraphicsUnit.Millimeter
        e.Graphics.SetClip(BlattGroesse)

        'VERSCHIEBUNG DES BABTTES
        e.Graphics.TranslateTransform(CSng(Xpos), CSng(Ypos))

        'BOX ZEICHNUNG IM MAßSTAB
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3F), BoxGroesse)

        'DRUCK LINIE UNTERE MARGIN
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3F), 0, BoxGroesse.Bottom - 13, BoxGroesse.Width, BoxGroesse.Bottom - 13)

        ' It stays 0 when the weight table fits above Bottom - 19, so the table keeps its designed
        ' position.
        TabellenVersatz = 0

        ' TabellenVersatz is how far the lowest table row (Top + 153) would reach past Bottom - 19, capped
        ' at 10 mm. Only the weight table is moved up by it. Example: Bottom 165 gives 153 - 146 =
        ' 7, so the table rises 7 mm. Bottom 130 gives 42, which is capped to 10.
        If BoxGroesse.Top + 153 > BoxGroesse.Bottom - 19 Then
            TabellenVersatz = (BoxGroesse.Top + 153) - (BoxGroesse.Bottom - 19)
            If TabellenVersatz > 10 Then
                TabellenVersatz = 10
            End If
        End If

        '-------------------------------------------------------------
        'LOGO (IMAGE FROM BOX)
        '-------------------------------------------------------------
        MyImage = PrintGetPicture("PictureBox2")
        If Not (MyImage Is Nothing) Then

            Dim MX As Integer = 145
            Dim MY As Integer = 74

            'DRUCK DES CLIENT BESTIMMT T,L 
            e.Graphics.DrawImage(MyImage, 100, 30, MX, MY)
        End If

        '-------------------------------------------------------------
        'Lesevom File
        '-------------------------------------------------------------
        PropertyBag = New cls_PropertyBag(Of String, String)
        ' settings.dat is looked up next to the application executable, not in the working
        ' directory.
        FilePath = System.AppDomain.CurrentDomain.BaseDirectory
        FilePath = FilePath + "settings.dat"

        ' A missing file is first created with default entries, so the read below always has a
        ' file to load.
        If Not File.Exists(FilePath) Then
            Dim SettingsDialog As New EinstellungenDialog()
            SettingsDialog.ErzeugeStandardEinstellungsFile(FilePath)
        End If

        ' After the read, the FirmenName and FirmenLogo entries from the "Text" section supply the
        ' footer name and the optional logo path.
        PropertyBag.ReadContentsFromFile(FilePath)

        'DRUCK FIRMENNAME
        PrintText = PropertyBag.GetValue("Text", "FirmenName")
        ' The company name sits in the footer band, left-aligned at x 5.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, BoxGroesse.Bottom - 10)

        'FIRMENLOGO
        PrintText = ""
        PrintText = PropertyBag.GetValue("Text", "FirmenLogo")
        ' The logo is skipped when the setting is empty or names a file that does not exist.
        If PrintText <> String.Empty AndAlso System.IO.File.Exists(PrintText) Then
            MyImage = New Bitmap(PrintText)

            If Not MyImage Is Nothing Then

                Dim Zoom1, Zoom2, Zoom3, Zoom4 As Integer
                Dim MX As Integer
                Dim MY As Integer

                'KONTROLL IMAGE
                MX = CInt((254 / MyImage.HorizontalResolution) * MyImage.Width / 10)
                MY = CInt((254 / MyImage.VerticalResolution) * MyImage.Height / 10)

                Zoom1 = MX
                Zoom2 = MY

                ' A logo that fits within 50 × 30 mm is drawn at its real size, anchored 2 mm
                ' inside the box's top-right corner.
                If MX <= 50 And MY <= 30 Then
                    'DRUCK DES CLIENT BESTIMMT T,L 
                    e.Graphics.DrawImage(MyImage, BoxGroesse.Right - MX - 2, BoxGroesse.Top + 2, MX, MY)
                ElseIf MX > 50 Then
                    ' A logo that is too wide is first scaled to 50 mm wide, keeping its aspect
                    ' ratio, and then scaled again if it is still taller than 30 mm. Example: 100
                    ' × 80 mm becomes 50 × 40, then 37.5 × 30, and CInt turns 37.5 into 38.
                    Zoom1 = CInt(MX / (MX / 50))
                    Zoom2 = CInt(MY / (MX / 50))
                    MX = Zoom1
                    MY = Zoom2

                    If MY > 30 Then
                        Zoom3 = CInt(MY / (MY / 30))
                        Zoom4 = CInt(MX / (MY / 30))
                        MX = Zoom4
                        MY = Zoom3
                    End If
                    e.Graphics.DrawImage(MyImage, BoxGroesse.Right - MX - 2, BoxGroesse.Top + 2, MX, MY)
                ElseIf MY > 30 Then
                    ' Otherwise only the height is too large, so the logo is scaled to 30 mm high
                    ' with its aspect ratio kept. Example: 40 × 60 mm becomes 20 × 30.
                    Zoom1 = CInt(MX / (MY / 30))
                    Zoom2 = CInt(MY / (MY / 30))
                    MX = Zoom1
                    MY = Zoom2

                    If Zoom1 > 50 Then
                        Zoom3 = CInt(MY / (MY / 50))
                        Zoom4 = CInt(MX / (MY / 50))
                        MX = Zoom4
                        MY = Zoom3
                    End If
                    e.Graphics.DrawImage(MyImage, BoxGroesse.Right - MX - 2, BoxGroesse.Top + 2, MX, MY)
                End If
            End If
            ' The logo bitmap is released right after drawing. MyImage is reused later for the
            ' PictureBox3 warning image.
            MyImage.Dispose()
        End If

        '-------------------------------------------------------------
        '-------------------------------------------------------------
        PrintText = DateTime.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, BoxGroesse.Bottom + 1)

        PrintText = "AXLE-LOAD 2.0"

        ' The program name is right-aligned to Width + 1 by subtracting its measured width. LG
        ' holds that width as text, and the subtraction converts it back to a number.
        Dim textSize As SizeF = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 7))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), BoxGroesse.Width + 1 - LG, BoxGroesse.Bottom + 1)

        '-------------------------------------------------------------
        'DRUCK DES PLATE NAME
        PrintText = "Achslastberechnung" + "  " + PrintGetLabel("Label43") + " " + PrintGetLabel("Label1")
        ' The title combines a fixed caption with the texts of Label43 and Label1.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 5)

        '-------------------------------------------------------------
        'DRUCKEN KUNDE / FZG
        PrintText = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 10)
        PrintText = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 16)

        '-------------------------------------------------------------
        'DRUCKEN GEWICHTE
        F1 = PrintGetTextBox("TextZulVA")
        ' All four permissible-load fields are read before printing, so the summary line can show
        ' each value or a placeholder.
        F2 = PrintGetTextBox("TextZulHA")
        F3 = PrintGetTextBox("TextZulHA2")
        F4 = PrintGetTextBox("TextZulGG")
        ' An empty field prints as "____", which leaves a blank to fill in by hand instead of a
        ' bare "kg".
        If F1 = String.Empty Then F1 = "____"
        If F2 = String.Empty Then F2 = "____"
        If F3 = String.Empty Then F3 = "____"
        If F4 = String.Empty Then F4 = "____"

        ' All four permissible loads share one 8 pt line at Top + 20, between the vehicle line and
        ' the body details.
        PrintText = "Zul. Achslast VA: " + F1 + " kg | Zul. Achslast 1. HA: " + F2 + " kg | Zul. Achslast 2. HA: " + F3 + " kg | Zul. GG: " + F4 + " kg"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 20)

        ' The body, crane and tail-lift lines follow at 5 mm spacing from Top + 25.
        PrintText = "Aufbau: " + PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 25)
        PrintText = "Kran: " + PrintGetTextBox("TextKran")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 30)
        PrintText = "Ladebordwand: " + PrintGetTextBox("TextSELLAVIO")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 35)

        '-------------------------------------------------------------
        'DRUCKEN DER ZEICHNUNG
        PrintText = "Z =" + vbTab + "Mitte VA bis Kranbeginn"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 70)

        PrintText = "Y1 =" + vbTab + "Breite des Krans"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 73)

        PrintText = "AL =" + vbTab + "Aufbaulänge außen"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 76)

        PrintText = "Y2 =" + vbTab + "Breite der Ladebordwand"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 79)

        PrintText = "WB1 =" + vbTab + "Radstand von 1. - 2. Achse"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 82)

        PrintText = "WB2 =" + vbTab + "Radstand von 2. - 3. Achse"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 85)

        PrintText = "WBT =" + vbTab + "Theoretischer Radstand"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 88)

        PrintText = "X1 =" + vbTab + "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 91)

        PrintText = "X2 =" + vbTab + "Schwerpunktsabstand vom theoretischen Radstand"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 94)

        PrintText = "A1 =" + vbTab + "Schwerpunkt des Krans"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 97)

        PrintText = "A2 =" + vbTab + "Schwerpunkt der Ladebordwand"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 100)


        '-------------------------------------------------------------
        'Distance Gewicht
        PrintText = "Gewichte"
        ' The table header is drawn at Top + 116 and moves up by TabellenVersatz. Its column
        ' captions start at x 5, 41, 123 and 195.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 116 - TabellenVersatz)

        PrintText = "Gesamt"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, BoxGroesse.Top + 116 - TabellenVersatz)

        PrintText = "VA"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, BoxGroesse.Top + 116 - TabellenVersatz)

        PrintText = "Hinterachsen gesamt"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 195, BoxGroesse.Top + 116 - TabellenVersatz)

        ' This rule under the header sits at 120 - TabellenVersatz. It uses a bare y value that
        ' matches Top + 120 only because Top is 0.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2F), 5, 120 - TabellenVersatz, BoxGroesse.Right - 20, 120 - TabellenVersatz)

        'Gesamt - VA - HA
        PrintText = PrintGetLabel("Label80")
        ' Six row captions follow at 4 mm spacing from Top + 120 to Top + 140. All value columns
        ' below use the same six row positions.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 120 - TabellenVersatz)
        PrintText = PrintGetLabel("Label85")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 124 - TabellenVersatz)
        PrintText = PrintGetLabel("Label90")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 128 - TabellenVersatz)
        PrintText = PrintGetLabel("Label95")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 132 - TabellenVersatz)
        PrintText = PrintGetLabel("Label100")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 136 - TabellenVersatz)
        PrintText = PrintGetLabel("Label105")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 140 - TabellenVersatz)

        ' The closing rule at 144 separates the rows from the total line at 145 and the extra line
        ' at 149.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2F), 5, 144 - TabellenVersatz, BoxGroesse.Right - 20, 144 - TabellenVersatz)

        ' Values in the total column are right-aligned so that their right edge is at x 55.
        ' Example: a text 12.4 mm wide is drawn from x 42.6.
        PrintText = PrintGetLabel("Label115") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - LG, BoxGroesse.Top + 120 - TabellenVersatz)
        PrintText = PrintGetLabel("Label113") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - LG, BoxGroesse.Top + 124 - TabellenVersatz)
        PrintText = PrintGetLabel("Label111") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - LG, BoxGroesse.Top + 128 - TabellenVersatz)
        PrintText = PrintGetLabel("Label109") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - LG, BoxGroesse.Top + 132 - TabellenVersatz)
        PrintText = PrintGetLabel("Label77") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - LG, BoxGroesse.Top + 136 - TabellenVersatz)
        PrintText = PrintGetLabel("Label73") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - LG, BoxGroesse.Top + 140 - TabellenVersatz)

        '-------------------------------------------------------------
        Dim LabelTxt As Label
        ' The ForeColor of the on-screen LabelGG decides how the grand total prints. Red means the
        ' value is printed in red, the warning image is added and the line below turns red.
        LabelTxt = PrintGetLabelSelf("LabelGG")

        If Not (LabelTxt.ForeColor = Color.Red) Then
            textSize = e.Graphics.MeasureString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - LG, BoxGroesse.Top + 145 - TabellenVersatz)

            PrintText = PrintGetLabel("Label64")
            textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
            LG = CStr(textSize.Width)
            ' Label64 is right-aligned to x 51 and Label65 starts at x 51, so the two texts meet
            ' at that point.
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - LG, BoxGroesse.Top + 149 - TabellenVersatz)

            PrintText = PrintGetLabel("Label65")
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, BoxGroesse.Top + 149 - TabellenVersatz)
        Else
            textSize = e.Graphics.MeasureString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - LG, BoxGroesse.Top + 145 - TabellenVersatz)

            MyImage = PrintGetPicture("PictureBox3")
            If Not (MyImage Is Nothing) Then
                ' The warning image is placed 6 mm left of the right-aligned total's start, 49 -
                ' LG compared with 55 - LG. It is drawn at the size its own resolution gives.
                Dim feldGG As Integer = CInt(49 - LG)
                e.Graphics.DrawImage(MyImage, feldGG, BoxGroesse.Top + 145 - TabellenVersatz)
            End If

            PrintText = PrintGetLabel("Label64")
            textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - LG, BoxGroesse.Top + 149 - TabellenVersatz)


            PrintText = PrintGetLabel("Label65")
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, BoxGroesse.Top + 149 - TabellenVersatz)

        End If

        'Drukken % der GG.
        PrintText = PrintGetLabel("Label119") + "% " + PrintGetLabel("Label117")
        ' The percentage for this column starts at x 57, just right of the totals that end at x
        ' 55.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BoxGroesse.Top + 145 - TabellenVersatz)

        '-------------------------------------------------------------
        'DRUCK VA - HA1
        '-------------------------------------------------------------
        PrintText = PrintGetLabel("Label127")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        ' The two middle columns are left-aligned at fixed x 57 and x 85 and fill only the rows
        ' from Top + 124 to Top + 140.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BoxGroesse.Top + 124 - TabellenVersatz)
        PrintText = PrintGetLabel("Label132")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BoxGroesse.Top + 124 - TabellenVersatz)

        PrintText = PrintGetLabel("Label126")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BoxGroesse.Top + 128 - TabellenVersatz)
        PrintText = PrintGetLabel("Label131")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BoxGroesse.Top + 128 - TabellenVersatz)

        PrintText = PrintGetLabel("Label125")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BoxGroesse.Top + 132 - TabellenVersatz)
        PrintText = PrintGetLabel("Label130")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BoxGroesse.Top + 132 - TabellenVersatz)

        PrintText = PrintGetLabel("Label124")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BoxGroesse.Top + 136 - TabellenVersatz)
        PrintText = PrintGetLabel("Label129")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BoxGroesse.Top + 136 - TabellenVersatz)

        PrintText = PrintGetLabel("Label118")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, BoxGroesse.Top + 140 - TabellenVersatz)
        PrintText = PrintGetLabel("Label128")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, BoxGroesse.Top + 140 - TabellenVersatz)

        '-------------------------------------------------------------
        PrintText = PrintGetLabel("Label78") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        ' The front-axle column is right-aligned to x 133, with one value on each of the six rows.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - LG, BoxGroesse.Top + 120 - TabellenVersatz)
        PrintText = PrintGetLabel("Label83") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - LG, BoxGroesse.Top + 124 - TabellenVersatz)

        PrintText = PrintGetLabel("Label88") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - LG, BoxGroesse.Top + 128 - TabellenVersatz)
        PrintText = PrintGetLabel("Label93") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - LG, BoxGroesse.Top + 132 - TabellenVersatz)

        PrintText = PrintGetLabel("Label98") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - LG, BoxGroesse.Top + 136 - TabellenVersatz)
        PrintText = PrintGetLabel("Label103") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - LG, BoxGroesse.Top + 140 - TabellenVersatz)

        '-------------------------------------------------------------
        'Total Gewicht
        PrintText = "Total:"
        ' "Total:" labels the row at Top + 145, where each column prints its bold total.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, BoxGroesse.Top + 145 - TabellenVersatz)
        ' LabelVA's on-screen colour chooses between black and red output for the front-axle
        ' total, in the same way as LabelGG above.
        LabelTxt = PrintGetLabelSelf("LabelVA")
        If Not (LabelTxt.ForeColor = Color.Red) Then
            textSize = e.Graphics.MeasureString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - LG, BoxGroesse.Top + 145 - TabellenVersatz)
            PrintText = PrintGetLabel("Label57")
            textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
            LG = CStr(textSize.Width)
            ' As in the first column, Label57 ends at x 129 and Label35 starts there.
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - LG, BoxGroesse.Top + 149 - TabellenVersatz)
            PrintText = PrintGetLabel("Label35")
            If PrintText.Length < 20 Then
                e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, BoxGroesse.Top + 149 - TabellenVersatz)
            Else
                Dim stringparts() As String
                stringparts = PrintText.Split(","c)
                e.Graphics.DrawString(stringparts(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, BoxGroesse.Top + 149 - TabellenVersatz)
                e.Graphics.DrawString(stringparts(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, BoxGroesse.Top + 153 - TabellenVersatz)

                MyImage = PrintGetPicture("PictureBox3")
                If Not (MyImage Is Nothing) Then
                    ' This image and the extra line use bare y values offset from 153. This is the
                    ' lowest row, which TabellenVersatz is computed from.
                    e.Graphics.DrawImage(MyImage, 115, 153 - TabellenVersatz)
                End If

            End If
        Else
            textSize = e.Graphics.MeasureString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - LG, BoxGroesse.Top + 145 - TabellenVersatz)

            MyImage = PrintGetPicture("PictureBox3")
            If Not (MyImage Is Nothing) Then
                ' The warning image sits 6 mm left of the right-aligned front-axle total (127 - LG
                ' compared with 133 - LG).
                feldVA = CInt(127 - LG)
                e.Graphics.DrawImage(MyImage, feldVA, BoxGroesse.Top + 145 - TabellenVersatz)
            End If

            PrintText = PrintGetLabel("Label57")
            textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - LG, BoxGroesse.Top + 149 - TabellenVersatz)
            PrintText = PrintGetLabel("Label35")
            If PrintText.Length < 20 Then
                ' When LabelVA is red, a short Label35 is printed in red. A long one is split in
                ' the same way as in the black case, with its first part still in black.
                e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, BoxGroesse.Top + 149 - TabellenVersatz)
            Else
                Dim stringparts() As String
                stringparts = PrintText.Split(","c)
                e.Graphics.DrawString(stringparts(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, BoxGroesse.Top + 149 - TabellenVersatz)
                e.Graphics.DrawString(stringparts(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, BoxGroesse.Top + 153 - TabellenVersatz)

                MyImage = PrintGetPicture("PictureBox3")
                If Not (MyImage Is Nothing) Then
                    e.Graphics.DrawImage(MyImage, 115, 153 - TabellenVersatz)
                End If
            End If
        End If

        '-------------------------------------------------------------
        'Drucken % der GG.
        PrintText = PrintGetLabel("LabelProzVA") + "% " + PrintGetLabel("Label69")
        ' The front-axle percentage starts at x 135, just right of that column's totals.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, BoxGroesse.Top + 145 - TabellenVersatz)

        'HINTERACHSEN MARGIN
        PrintText = PrintGetLabel("Label74") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        ' The rear-axle column is right-aligned to x 216 on the same six rows.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - LG, BoxGroesse.Top + 120 - TabellenVersatz)
        PrintText = PrintGetLabel("Label81") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - LG, BoxGroesse.Top + 124 - TabellenVersatz)

        PrintText = PrintGetLabel("Label86") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - LG, BoxGroesse.Top + 128 - TabellenVersatz)
        PrintText = PrintGetLabel("Label91") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - LG, BoxGroesse.Top + 132 - TabellenVersatz)

        PrintText = PrintGetLabel("Label96") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - LG, BoxGroesse.Top + 136 - TabellenVersatz)
        PrintText = PrintGetLabel("Label101") + " kg"
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
        LG = CStr(textSize.Width)
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - LG, BoxGroesse.Top + 140 - TabellenVersatz)

        'TOTAL HINTERACHSEN
        LabelTxt = PrintGetLabelSelf("LabelHA")
        If Not (LabelTxt.ForeColor = Color.Red) Then
            textSize = e.Graphics.MeasureString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - LG, BoxGroesse.Top + 145 - TabellenVersatz)

            PrintText = PrintGetLabel("Label58")
            textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - LG, BoxGroesse.Top + 149 - TabellenVersatz)
            PrintText = PrintGetLabel("Label53")
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, BoxGroesse.Top + 149 - TabellenVersatz)
        Else
            textSize = e.Graphics.MeasureString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(LabelTxt.Text + " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - LG, BoxGroesse.Top + 145 - TabellenVersatz)

            MyImage = PrintGetPicture("PictureBox3")

            If Not (MyImage Is Nothing) Then
                ' The warning image is 6 mm left of the right-aligned rear-axle total (210 - LG
                ' compared with 216 - LG).
                feldHA1 = CInt(210 - LG)
                e.Graphics.DrawImage(MyImage, feldHA1, BoxGroesse.Top + 145 - TabellenVersatz)
            End If

            PrintText = PrintGetLabel("Label58")
            textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 9))
            LG = CStr(textSize.Width)
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - LG, BoxGroesse.Top + 149 - TabellenVersatz)
            PrintText = PrintGetLabel("Label53")
            e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, BoxGroesse.Top + 149 - TabellenVersatz)
        End If

        '-------------------------------------------------------------
        'Drucken % der GG.
        PrintText = PrintGetLabel("LabelProzHA") + "% " + PrintGetLabel("Label68")
        ' The rear-axle percentage starts at x 218, right of the 216 alignment edge.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, BoxGroesse.Top + 145 - TabellenVersatz)

        '-------------------------------------------------------------
        'Achslasten Zeichnung
        'NULL FORMATIERUNG
        Mystringformat = New StringFormat()
        ' With centred alignment, the x given to DrawString is the text's horizontal centre. Calls
        ' that pass this format centre their label on the drawing point.
        Mystringformat.Alignment = StringAlignment.Center

        '-------------------------------------------------------------
        PrintText = "VA"
        ' The axle captions sit at Top + 91.7, centred under the axle positions of the drawing
        ' from PictureBox2.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 122.9, BoxGroesse.Top + 91.7, Mystringformat)
        PrintText = "HA1"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 182.1, BoxGroesse.Top + 91.7, Mystringformat)
        PrintText = "HA2"
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 202.9, BoxGroesse.Top + 91.7, Mystringformat)

        '-------------------------------------------------------------
        'LABEL "Z"
        PrintText = PrintGetLabel("LabelZeichnungZ")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 8))
        LG = CStr(textSize.Width)
        ' The Z value is placed so that it ends near x 129, by subtracting its measured width from
        ' that point.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 129 - LG, BoxGroesse.Top + 30)

        '-------------------------------------------------------------
        'LABEL AL
        PrintText = PrintGetLabel("LabelZeichnungLaenge")
        ' The length, Y1 and Y2 values share the Top + 30 line and are centred at x 186.5, 138 and
        ' 239.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 186.5, CDbl(BoxGroesse.Top + 30), Mystringformat)

        '-------------------------------------------------------------
        'LABEL Y1
        PrintText = PrintGetLabel("LabelZeichnungY1")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CDbl(138), CDbl(BoxGroesse.Top + 30), Mystringformat)

        '-------------------------------------------------------------
        'LABEL Y2
        PrintText = PrintGetLabel("LabelZeichnungY2")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CDbl(239), CDbl(BoxGroesse.Top + 30), Mystringformat)

        '-------------------------------------------------------------
        'LABEL A1
        PrintText = PrintGetLabel("LabelZeichnungA1")
        ' A1 is left-aligned at x 147.5 because it is passed no format.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 147.5, BoxGroesse.Top + 46.2)

        '-------------------------------------------------------------
        'LABEL A2
        PrintText = PrintGetLabel("LabelZeichnungA2")
        textSize = e.Graphics.MeasureString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold))
        LG = CStr(textSize.Width)
        ' A2 is measured in the same bold font it is drawn in, so its right edge lands at x 235.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 235 - LG, BoxGroesse.Top + 62.5)

        '-------------------------------------------------------------
        'LABEL Gesamtlänge
        PrintText = PrintGetLabel("Label33")
        ' This value is centred at x 186.5 like AL, but 25.5 mm lower and in regular type.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 186.5, BoxGroesse.Top + 55.5, Mystringformat)

        '-------------------------------------------------------------
        'LABEL Aufbaulaenge
        PrintText = PrintGetLabel("Label61")
        ' Label61 is left-aligned at a smaller 7 pt size, near the bottom of the drawing.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 146.5, BoxGroesse.Top + 71.4)

        '-------------------------------------------------------------
        'LABEL X1, X2
        PrintText = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CDbl(165), BoxGroesse.Top + 65.8, Mystringformat)
        PrintText = PrintGetLabel("LabelZeichnungX2")
        ' X1 is centred at x 165, while X2 starts at x 187.5. Both are on the Top + 65.8 line.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 187.5, BoxGroesse.Top + 65.8)

        '-------------------------------------------------------------
        'LABEL WB1 - WB2 - WBT
        PrintText = PrintGetLabel("LabelZeichnungWB")
        ' The wheelbase values WB and WB2 are centred on the Top + 95.5 line, and WBT sits 4 mm
        ' below at Top + 99.5.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CDbl(155), BoxGroesse.Top + 95.5, Mystringformat)
        PrintText = PrintGetLabel("LabelZeichnungWB2")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 192.5, BoxGroesse.Top + 95.5, Mystringformat)
        PrintText = PrintGetLabel("LabelZeichnungWBT")
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CDbl(159), BoxGroesse.Top + 99.5, Mystringformat)

        '-------------------------------------------------------------
        'LABEL Überhang
        LabelTxt = PrintGetLabelSelf("LabelZeichnungUeberhang")
        ' LabelZeichnungUeberhang's on-screen colour decides whether the overhang value prints
        ' black, or red with the warning image above it.
        If Not (LabelTxt.ForeColor = Color.Red) Then
            e.Graphics.DrawString(LabelTxt.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), CDbl(219), CDbl(BoxGroesse.Top + 96), Mystringformat)
        Else
            e.Graphics.DrawString(LabelTxt.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), CDbl(219), CDbl(BoxGroesse.Top + 96), Mystringformat)

            MyImage = PrintGetPicture("PictureBox3")
            If Not (MyImage Is Nothing) Then
                ' The warning image is placed 6 mm above the overhang value, at the same x.
                e.Graphics.DrawImage(MyImage, 219, BoxGroesse.Top + 90)
            End If
        End If

        PrintText = PrintGetLabel("LabelProzUeberhang") + " % " + PrintGetLabel("Label63")
        ' The overhang percentage and Label63 are centred under the overhang value at x 219.
        e.Graphics.DrawString(PrintText, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), CDbl(219), BoxGroesse.Top + 99.5, Mystringformat)

        ' Exit Sub keeps a successful run from falling into the error block. HasMorePages is never
        ' set, so printing ends after this one page.
        Exit Sub
DruckFehler:
        ' Cancelling the event stops the print job. The message then shows the runtime error's
        ' description.
        e.Cancel = True
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - " + "Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

#End Region


End Class
