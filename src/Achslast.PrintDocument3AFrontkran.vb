' Prints the single-page axle-load sheet for a vehicle with one front axle, two rear axles and a
' crane, with all sizes and positions in millimetres. The PrintPage handler pulls its values from
' the form's controls through PrintGetTextBox, PrintGetLabel, PrintGetLabelSelf and
' PrintGetPicture. It reads the company name and logo path from settings.dat in the application
' folder, writing a default file first if none exists. The page is laid out in a fixed order:
' frame and footer, vehicle picture, logo, heading and customer data, legend, the weight table
' with totals and limit lines, and finally the dimension labels placed over the vehicle picture.
' The shared fields offSetX, offSetY, BlattBreite and BlattHoehe set the page geometry, and
' iCurrPage is incremented on each call.
Imports System.Drawing.Printing
Imports System.Math
Imports System.IO
Imports System.Drawing.Image
Imports System.Security.Permissions
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Drawing
Partial Public Class Achslast
#Region "Drucken"

#Region "Druckereinrichtung/Auswahl"

#End Region 'Druckereinrichtung/Auswahl

#Region "PrintPage"

#Region "3A"

    'ACHSLAST
    Private Sub PrintDocument3AFrontkran_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument3AFrontkran.PrintPage
        ' Draws the single three-axle front-crane page. Any runtime error jumps to the Exception
        ' label, which shows a message and cancels the job, so the partly drawn page is not
        ' output. e.HasMorePages is never set, so the job always ends after this page.
        On Error GoTo Exception

        ' Both are filled from settings.dat further down. The logo is drawn only when its path is
        ' non-empty and the file exists, so an empty setting simply leaves the top-right corner
        ' blank.
        Dim FirmenName As String = ""
        Dim FirmenLogoFile As String = ""

        'Mit Margins
        Dim rc As Rectangle = e.MarginBounds

        ' iCurrPage is a shared class field. It is incremented on every PrintPage call but is
        ' neither read nor reset in this handler, so any reset has to happen before the job
        ' starts.
        iCurrPage = iCurrPage + 1

        Dim cpb As cls_PropertyBag(Of String, String)
        Dim eigeneEinstellungen As String

        Dim txt As String = ""
        Dim zul_va As String, zul_ha As String, zul_ha2 As String, zul_gg As String 'für Stringdars.
        Dim str As String

        Dim sf As StringFormat

        ' img is reused for every picture fetched below. Each PrintGetPicture result is checked
        ' for Nothing before drawing, so a missing picture leaves its area blank instead of
        ' raising an error.
        Dim img As System.Drawing.Image = Nothing

        'Variablen
        Dim XVerschiebung As Double
        Dim YVerschiebung As Double

        Dim Breite As Double
        Dim Hoehe As Double

        XVerschiebung = offSetX + 2 'Der Offset 0|0 beginnt direkt unter dem druckbaren Seitenbereich (außerhalb)
        YVerschiebung = offSetY + 10

        ' The frame is made smaller than the sheet by the offset plus 5 mm across and plus 15 mm
        ' down, so it still fits after the translation. For example, BlattBreite 277 with offSetX
        ' 0 gives a frame 272 mm wide.
        Breite = BlattBreite - offSetX - 5
        Hoehe = BlattHoehe - offSetY - 15

        ' rahmen starts at (0,0) and is 2 mm larger than the sheet in each direction. It is used
        ' only as the clip region and is never drawn.
        Dim rahmen As New Rectangle()
        rahmen.Width = BlattBreite + 2
        rahmen.Height = BlattHoehe + 2

        ' mbrect also starts at (0,0), so mbrect.Top is 0, mbrect.Bottom equals its height and
        ' mbrect.Right its width. Every "mbrect.Top + n" below is therefore simply n mm from the
        ' top of the frame. The Double sizes are rounded to Integer on assignment.
        Dim mbrect As New Rectangle()
        mbrect.Width = Breite
        mbrect.Height = Hoehe

        ' PageUnit must be set before any drawing. From here on, every coordinate, image size and
        ' pen width is in millimetres, so a pen width of 0.3 means 0.3 mm.
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        ' The clip is set before TranslateTransform, so it stays fixed in untranslated page
        ' coordinates and is not moved by the shift applied next.
        e.Graphics.SetClip(rahmen)
        ' After this translation, (0,0) in every following call is the frame's top-left corner.
        ' That is why the frame rectangle itself can be drawn at the origin.
        e.Graphics.TranslateTransform(XVerschiebung, YVerschiebung)
        e.Graphics.DrawRectangle(New Pen(Drawing.Color.Black, 0.3), mbrect)

        'UNtere Linie
        e.Graphics.DrawLine(New Pen(Drawing.Color.Black, 0.3), 0, mbrect.Bottom - 13, mbrect.Width, mbrect.Bottom - 13)

        ' The weight table reaches down to 153 mm (the second line of the front-axle limit text)
        ' and must stay above Bottom - 19. When the frame is too short, the overlap is subtracted
        ' from the y of every table row, which lifts the table, and the lift is capped at 10 mm.
        ' Example: a height of 165 gives 153 > 146, so the lift is 7; a height of 150 gives 22,
        ' which is capped to 10. Frames 172 mm or taller get no lift. The legend and the drawing
        ' labels are not moved.
        Dim VerschiebungNachUnten As Integer = 0
        If (mbrect.Top + 153) > (mbrect.Bottom - 19) Then
            VerschiebungNachUnten = (mbrect.Top + 153) - (mbrect.Bottom - 19)
            If VerschiebungNachUnten > 10 Then VerschiebungNachUnten = 10
        End If

        'ZUGMASCHINE
        img = PrintGetPicture("PictureBox2")
        ' The vehicle picture is stretched into a fixed 145 x 74 mm box at (100, 30) regardless of
        ' its own aspect ratio. The dimension labels at the end of this method are positioned for
        ' this box, so moving or resizing it means moving those labels too.
        If Not img Is Nothing Then
            Dim iMaxBreite As Integer = 145
            Dim iMaxHoehe As Integer = 74
            e.Graphics.DrawImage(img, 100, 30, iMaxBreite, iMaxHoehe)
        End If

        '----' Eigenen Text ausgeben (Firmenname oder was immer)
        cpb = New cls_PropertyBag(Of String, String)

        ' AppDomain BaseDirectory normally ends with a path separator, so plain concatenation
        ' yields settings.dat inside the application folder.
        eigeneEinstellungen = System.AppDomain.CurrentDomain.BaseDirectory
        eigeneEinstellungen += "settings.dat"

        ' A missing file is first written with default values, so that the read below finds a file
        ' to read.
        If System.IO.File.Exists(eigeneEinstellungen) = False Then
            'neue Einstellungsdatei mit Standardwerten erzeugen
            Dim dlgEinst As New EinstellungenDialog()
            dlgEinst.ErzeugeStandardEinstellungsFile(eigeneEinstellungen)
        End If

        ' The settings are read again on every printed page. Changes saved in the settings file
        ' are therefore picked up by the next print without a restart.
        cpb.ReadContentsFromFile(eigeneEinstellungen)
        ' The company name is printed bold at 16 pt inside the footer band, 10 mm above the bottom
        ' edge of the frame and below the separating line.
        FirmenName = cpb.GetValue("Text", New String() {"FirmenName"})

        e.Graphics.DrawString(FirmenName, New Font("Microsoft Sans Serif", 16, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Bottom - 10)

        'Logo
        FirmenLogoFile = ""
        FirmenLogoFile = cpb.GetValue("Text", New String() {"FirmenLogo"})

        ' The logo is loaded only when a path is configured and that file exists. Otherwise the
        ' corner stays empty and no error reaches the Exception label.
        If FirmenLogoFile <> String.Empty Then
            If System.IO.File.Exists(FirmenLogoFile) Then
                ' A Bitmap created from a file keeps that file open until it is disposed, which
                ' happens after the drawing below.
                Dim imgLogo As New Bitmap(FirmenLogoFile)
                If Not imgLogo Is Nothing Then
                    ' Converts the pixel size to millimetres: 254 / dpi * pixels / 10 is the same
                    ' as pixels * 25.4 / dpi. Example: 600 px wide at 300 dpi gives 50.8, which
                    ' CInt rounds to 51 mm. The height is converted the same way with the vertical
                    ' resolution.
                    Dim iMaxBreite As Integer = CInt(254 / imgLogo.HorizontalResolution * imgLogo.Width / 10)  'Breite Logo in mm (imgLogo.Width-problem bild dpw. 100% aufgezeichnet (umrechnen), dpw. wird es gezoomt)
                    Dim iMaxHoehe As Integer = CInt(254 / imgLogo.VerticalResolution * imgLogo.Height / 10)  'Breite Logo in mm

                    'Skalieren
                    Dim istckBreite As Integer = iMaxBreite
                    Dim istckHoehe As Integer = iMaxHoehe
                    ' The logo must fit a 50 x 30 mm box at the frame's top-right corner, 2 mm in
                    ' from the top and right edges. A logo that already fits is drawn at its
                    ' natural millimetre size.
                    If iMaxBreite <= 50 And iMaxHoehe <= 30 Then
                        e.Graphics.DrawImage(imgLogo, mbrect.Right - iMaxBreite - 2, mbrect.Top + 2, iMaxBreite, iMaxHoehe)
                    ElseIf iMaxBreite > 50 Then
                        istckBreite = CInt(iMaxBreite / (iMaxBreite / 50))
                        istckHoehe = CInt(iMaxHoehe / (iMaxBreite / 50))
                        iMaxBreite = istckBreite
                        iMaxHoehe = istckHoehe
                        ' If the logo is still taller than 30 after the width fit, both sides are
                        ' divided again by height / 30. Example: 100 x 80 becomes 50 x 40, then a
                        ' factor of 4/3 gives 38 x 30 (CInt rounds 37.5 to the even 38).
                        If istckHoehe > 30 Then
                            Dim vHoehe As Integer = CInt(istckHoehe / (istckHoehe / 30))  'max Hoehe
                            Dim vBreite As Integer = CInt(istckBreite / (istckHoehe / 30))
                            iMaxBreite = vBreite
                            iMaxHoehe = vHoehe
                        End If
                        e.Graphics.DrawImage(imgLogo, mbrect.Right - iMaxBreite - 2, mbrect.Top + 2, iMaxBreite, iMaxHoehe)
                    ElseIf iMaxHoehe > 30 Then
                        istckBreite = CInt(iMaxBreite / (iMaxHoehe / 30))
                        istckHoehe = CInt(iMaxHoehe / (iMaxHoehe / 30))
                        iMaxBreite = istckBreite
                        iMaxHoehe = istckHoehe
                        If istckBreite > 50 Then
                            Dim vHoehe As Integer = CInt(istckHoehe / (istckHoehe / 50))  'max Hoehe
                            Dim vBreite As Integer = CInt(istckBreite / (istckHoehe / 50))
                            iMaxBreite = vBreite
                            iMaxHoehe = vHoehe
                        End If
                        e.Graphics.DrawImage(imgLogo, mbrect.Right - iMaxBreite - 2, mbrect.Top + 2, iMaxBreite, iMaxHoehe)
                    End If
                End If
                ' Dispose releases the logo file. It sits inside the File.Exists block, matching
                ' the place where the Bitmap was created.
                imgLogo.Dispose()
            End If
        End If

        ' The print time and the selected tab's name, taken through GetFileNameWithoutPath, are
        ' drawn in 7 pt just below the frame at its left edge. Now is a Date and is turned into
        ' text in the current culture's format when joined to the strings.
        txt = Now + "   " + GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 7), _
            New SolidBrush(Drawing.Color.Black), 0, mbrect.Bottom + 1)

        'Copyright
        txt = "AXLE-LOAD 2.0"
        ' The measured width is used to right-align the text: x = frame width + 1 - text width, so
        ' the text ends 1 mm to the right of the frame's right edge, on the same line as the time
        ' stamp.
        Dim stringSize As System.Drawing.SizeF = e.Graphics.MeasureString(txt, New Font("Microsoft Sans Serif", 7))
        ' stringBreite is declared String, so the measured width is stored as text and converted
        ' back to a number in the subtraction. This relies on Option Strict being off.
        Dim stringBreite As String = stringSize.Width

        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 7), _
            New SolidBrush(Drawing.Color.Black), mbrect.Width + 1 - stringBreite, mbrect.Bottom + 1)

        'Überschrift
        txt = "Achslastberechnung  " + PrintGetLabel("Label1")
        ' The heading joins a fixed title with Label1's text and is drawn bold at 11 pt, 5 mm from
        ' the frame's top-left corner.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 11, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 5)

        'Kunde
        txt = PrintGetTextBox("TextKunde")
        ' The customer and vehicle texts come straight from their text boxes and are drawn at 10
        ' and 16 mm. An empty box prints as an empty line.
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 10), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 10)

        'Fahrzeug
        txt = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 10), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 16)

        'Achslast
        zul_va = PrintGetTextBox("TextZulVA")
        zul_ha = PrintGetTextBox("TextZulHA")
        zul_ha2 = PrintGetTextBox("TextZulHA2")
        zul_gg = PrintGetTextBox("TextZulGG")

        ' Empty limit fields are replaced by underscores, so the printed line keeps a blank that
        ' can be filled in by hand. For example, an empty TextZulHA2 prints "Zul. Achslast 2. HA:
        ' ____ kg".
        If zul_va = String.Empty Then zul_va = "____"
        If zul_ha = String.Empty Then zul_ha = "____"
        If zul_ha2 = String.Empty Then zul_ha2 = "____"
        If zul_gg = String.Empty Then zul_gg = "____"

        ' All four limits share one 8 pt line at 20 mm. DrawString at a point does not wrap, so
        ' very long values run on to the right.
        txt = "Zul. Achslast VA: " + zul_va + " kg | Zul. Achslast 1. HA: " + _
        zul_ha + " kg | Zul. Achslast 2. HA: " + zul_ha2 + " kg | " + "Zul. GG: " + zul_gg + " kg"

        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 20)

        'Aufbaulänge
        txt = "Aufbau: " + PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 10), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 25)

        'Kran
        txt = "Kran: " + PrintGetTextBox("TextKran")
        e.Graphics.DrawString(txt, New Font("Microsoft Sans Serif", 10), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 30)

        '----Legende ab hier ---
        str = "Z =" + vbTab + "Mitte VA bis Kranbeginn"
        ' The legend rows are 3 mm apart, from 76 to 100 mm, at 8 pt. They are not moved by
        ' VerschiebungNachUnten; only the weight table below is.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 76)

        str = "AL =" + vbTab + "Aufbaulänge außen"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 79)

        str = "Y =" + vbTab + "Breite des Krans"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 82)

        str = "WB1 =" + vbTab + "Radstand von 1. - 2. Achse"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 85)

        str = "WB2 =" + vbTab + "Radstand von 2. - 3. Achse"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 88)

        str = "WBT =" + vbTab + "Theoretischer Radstand"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 91)

        str = "X1 =" + vbTab + "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 94)

        str = "X2 =" + vbTab + "Schwerpunktsabstand vom theoretischen Radstand"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 97)

        str = "A =" + vbTab + "Schwerpunkt des Krans"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 100)

        'Achslasten und Gewichtsverteilung
        'Überschriften
        str = "Gewichte"
        ' The table headers sit at 116 mm. The columns start at 5 (row names), 41 (total), 123
        ' (front axle) and 195 (rear axles combined). Every header and row subtracts
        ' VerschiebungNachUnten, so they all move together.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 116 - VerschiebungNachUnten)

        str = "Gesamt"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), 41, mbrect.Top + 116 - VerschiebungNachUnten)

        str = "VA"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), 123, mbrect.Top + 116 - VerschiebungNachUnten)

        str = "Hinterachsen gesamt"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), 195, mbrect.Top + 116 - VerschiebungNachUnten)

        ' This rule and the one under the rows use absolute y values (120 and 144) without
        ' mbrect.Top. Because mbrect.Top is 0, they still line up with the text rows.
        e.Graphics.DrawLine(New Pen(Drawing.Color.Black, 0.2), 5, 120 - VerschiebungNachUnten, mbrect.Right - 20, 120 - VerschiebungNachUnten)

        '-----------------------------Bezeichnungen-----------------------------------------'
        str = PrintGetLabel("Label80")
        ' These are the names of the six weight rows, 4 mm apart from 120 to 140 mm. The numeric
        ' columns below use the same y values, so a row's name and its values must keep matching
        ' offsets.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 120 - VerschiebungNachUnten)

        str = PrintGetLabel("Label85")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 124 - VerschiebungNachUnten)

        str = PrintGetLabel("Label90")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 128 - VerschiebungNachUnten)

        str = PrintGetLabel("Label95")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 132 - VerschiebungNachUnten)

        str = PrintGetLabel("Label100")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 136 - VerschiebungNachUnten)

        str = PrintGetLabel("Label105")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 140 - VerschiebungNachUnten)

        ' The second rule, at 144, separates the six rows from the total row drawn at 145.
        e.Graphics.DrawLine(New Pen(Drawing.Color.Black, 0.2), 5, 144 - VerschiebungNachUnten, mbrect.Right - 20, 144 - VerschiebungNachUnten)

        '-----------------------------Gewichte_______ab_____hier-----------------------------------------'
        '-----------------------------Zeile_1----------------------------'
        str = PrintGetLabel("Label115") + " kg"
        ' This is the right-alignment pattern used in every numeric column: x = column edge -
        ' measured width. In the total column the edge is 55 mm, so a value 14 mm wide starts at
        ' 41 and ends at 55.
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 55 - stringBreite, mbrect.Top + 120 - VerschiebungNachUnten)

        '-----------------------------Zeile_2----------------------------'
        str = PrintGetLabel("Label113") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 55 - stringBreite, mbrect.Top + 124 - VerschiebungNachUnten)

        '-----------------------------Zeile_3----------------------------'
        str = PrintGetLabel("Label111") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 55 - stringBreite, mbrect.Top + 128 - VerschiebungNachUnten)

        '-----------------------------Zeile_4----------------------------'
        str = PrintGetLabel("Label109") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 55 - stringBreite, mbrect.Top + 132 - VerschiebungNachUnten)

        '-----------------------------Zeile_5----------------------------'
        str = PrintGetLabel("Label77") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 55 - stringBreite, mbrect.Top + 136 - VerschiebungNachUnten)

        '-----------------------------Zeile_6----------------------------'
        str = PrintGetLabel("Label73") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 55 - stringBreite, mbrect.Top + 140 - VerschiebungNachUnten)

        '-----------------------------Zeile_7----------------------------'
        Dim lb As System.Windows.Forms.Label = PrintGetLabelSelf("LabelGG")

        ' When the on-screen total label is red, the printed total, its limit and its unit are
        ' drawn red and the PictureBox3 icon is added. Otherwise the same texts print black at the
        ' same positions.
        If lb.ForeColor <> Drawing.Color.Red Then
            stringSize = e.Graphics.MeasureString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
                New SolidBrush(Drawing.Color.Black), 55 - stringBreite, mbrect.Top + 145 - VerschiebungNachUnten)

            ' Label64 is right-aligned to 51 and Label65 starts at 51, so the two meet at x = 51,
            ' one row below the total, at 149 mm.
            str = PrintGetLabel("Label64")
            stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Black), 51 - stringBreite, mbrect.Top + 149 - VerschiebungNachUnten)

            str = PrintGetLabel("Label65") 'kg
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Black), 51, mbrect.Top + 149 - VerschiebungNachUnten)
        Else
            stringSize = e.Graphics.MeasureString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
                New SolidBrush(Drawing.Color.Red), 55 - stringBreite, mbrect.Top + 145 - VerschiebungNachUnten)

            img = PrintGetPicture("PictureBox3")
            If Not img Is Nothing Then
                ' The icon's x is 49 - width, which is 6 mm left of where the total starts (55 -
                ' width). DrawImage without a size draws the picture at its own physical size.
                Dim iconX As Integer = CInt(49 - stringBreite)
                e.Graphics.DrawImage(img, iconX, mbrect.Top + 145 - VerschiebungNachUnten)
            End If

            str = PrintGetLabel("Label64")
            stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Red), 51 - stringBreite, mbrect.Top + 149 - VerschiebungNachUnten)

            str = PrintGetLabel("Label65") 'kg
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Red), 51, mbrect.Top + 149 - VerschiebungNachUnten)
        End If

        '-----------------------------Gewichtsverteilung-----------------------------------------'
        '-----------------------------Zeile_1----------------------------'
        str = PrintGetLabel("Label119") + "% " + PrintGetLabel("Label117")
        ' The first percentage line of the total column is drawn at 57 mm, just right of the 55 mm
        ' value edge, on the total row.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 57, mbrect.Top + 145 - VerschiebungNachUnten)

        ' Rows two to five carry two left-aligned texts beside the weights, at 57 and 85 mm, on
        ' the same y values as the weight rows.
        str = PrintGetLabel("Label127")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 57, mbrect.Top + 124 - VerschiebungNachUnten)

        str = PrintGetLabel("Label132")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 85, mbrect.Top + 124 - VerschiebungNachUnten)

        '-----------------------------Zeile_2----------------------------'
        str = PrintGetLabel("Label126")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 57, mbrect.Top + 128 - VerschiebungNachUnten)

        str = PrintGetLabel("Label131")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 85, mbrect.Top + 128 - VerschiebungNachUnten)

        '-----------------------------Zeile_3----------------------------'
        str = PrintGetLabel("Label125")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 57, mbrect.Top + 132 - VerschiebungNachUnten)

        str = PrintGetLabel("Label130")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 85, mbrect.Top + 132 - VerschiebungNachUnten)

        '-----------------------------Zeile_4----------------------------'
        str = PrintGetLabel("Label124")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 57, mbrect.Top + 136 - VerschiebungNachUnten)

        str = PrintGetLabel("Label129")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 85, mbrect.Top + 136 - VerschiebungNachUnten)

        '-----------------------------Zeile_5----------------------------'
        str = PrintGetLabel("Label118")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 57, mbrect.Top + 140 - VerschiebungNachUnten)

        str = PrintGetLabel("Label128")
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 85, mbrect.Top + 140 - VerschiebungNachUnten)

        '-----------------------------VA------------------------------------------------------------------'
        '-----------------------------Zeile_1----------------------------'
        str = PrintGetLabel("Label78") + " kg"
        ' The front-axle weights are right-aligned to 133 mm, on the same six rows as the total
        ' column.
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 133 - stringBreite, mbrect.Top + 120 - VerschiebungNachUnten)

        '-----------------------------Zeile_2----------------------------'
        str = PrintGetLabel("Label83") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 133 - stringBreite, mbrect.Top + 124 - VerschiebungNachUnten)

        '-----------------------------Zeile_3----------------------------'
        str = PrintGetLabel("Label88") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 133 - stringBreite, mbrect.Top + 128 - VerschiebungNachUnten)

        '-----------------------------Zeile_4----------------------------'
        str = PrintGetLabel("Label93") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 133 - stringBreite, mbrect.Top + 132 - VerschiebungNachUnten)

        '-----------------------------Zeile_5----------------------------'
        str = PrintGetLabel("Label98") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 133 - stringBreite, mbrect.Top + 136 - VerschiebungNachUnten)

        '-----------------------------Zeile_6----------------------------'
        str = PrintGetLabel("Label103") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 133 - stringBreite, mbrect.Top + 140 - VerschiebungNachUnten)

        '-----------------------------Total------------------------------------------------------------------'
        str = "Total:"
        ' "Total:" goes into the row-name column at 145 mm, level with the bold totals.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 5, mbrect.Top + 145 - VerschiebungNachUnten)

        '-----------------------------Zeile----------------------------'
        lb = PrintGetLabelSelf("LabelVA")

        ' The front-axle total uses the same colour test as the overall total. Its limit text is
        ' right-aligned to 129, and Label35 starts at 129.
        If lb.ForeColor <> Drawing.Color.Red Then
            stringSize = e.Graphics.MeasureString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
                New SolidBrush(Drawing.Color.Black), 133 - stringBreite, mbrect.Top + 145 - VerschiebungNachUnten)

            str = PrintGetLabel("Label57")
            stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Black), 129 - stringBreite, mbrect.Top + 149 - VerschiebungNachUnten)

            str = PrintGetLabel("Label35")

            ' A Label35 text shorter than 20 characters fits on one line. A longer one is split at
            ' commas: the first part stays on the limit line, and the second part is drawn red one
            ' row lower, at 153 mm from x = 120, with the icon at 115. Only the first two parts
            ' are printed.
            If str.Length < 20 Then
                e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(Drawing.Color.Black), CType(129, Double), mbrect.Top + 149 - VerschiebungNachUnten)
            Else 'Absatz
                Dim einzelne_worte As String() = str.Split(","c)

                e.Graphics.DrawString(einzelne_worte(0), New Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(Drawing.Color.Black), 129, mbrect.Top + 149 - VerschiebungNachUnten)
                e.Graphics.DrawString(einzelne_worte(1), New Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(Drawing.Color.Red), 120, mbrect.Top + 153 - VerschiebungNachUnten)

                img = PrintGetPicture("PictureBox3")
                If Not img Is Nothing Then
                    e.Graphics.DrawImage(img, 115, 153 - VerschiebungNachUnten)
                End If
            End If
        Else
            stringSize = e.Graphics.MeasureString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
                New SolidBrush(Drawing.Color.Red), 133 - stringBreite, mbrect.Top + 145 - VerschiebungNachUnten)

            img = PrintGetPicture("PictureBox3")
            If Not img Is Nothing Then
                ' The icon sits 6 mm left of where the front-axle total starts (133 - width).
                Dim iconX As Integer = CInt(127 - stringBreite)
                e.Graphics.DrawImage(img, iconX, mbrect.Top + 145 - VerschiebungNachUnten)
            End If

            str = PrintGetLabel("Label57")
            stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Red), 129 - stringBreite, mbrect.Top + 149 - VerschiebungNachUnten)

            str = PrintGetLabel("Label35")

            If str.Length < 20 Then
                e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(Drawing.Color.Red), CType(129, Double), mbrect.Top + 149 - VerschiebungNachUnten)
            Else 'Absatz
                Dim einzelne_worte As String() = str.Split(","c)

                e.Graphics.DrawString(einzelne_worte(0), New Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(Drawing.Color.Black), 129, mbrect.Top + 149 - VerschiebungNachUnten)
                e.Graphics.DrawString(einzelne_worte(1), New Font("Microsoft Sans Serif", 9), _
                    New SolidBrush(Drawing.Color.Red), 120, mbrect.Top + 153 - VerschiebungNachUnten)

                img = PrintGetPicture("PictureBox3")
                If Not img Is Nothing Then
                    e.Graphics.DrawImage(img, 115, 153 - VerschiebungNachUnten)
                End If
            End If
        End If

        '-----------------------------Gewichtsverteilung-----------------------------------------'
        '-----------------------------Zeile_1----------------------------'
        str = PrintGetLabel("LabelProzVA") + "% " + PrintGetLabel("Label69")
        ' The front-axle percentage is drawn at 135, 2 mm right of the column edge, on the total
        ' row.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 135, mbrect.Top + 145 - VerschiebungNachUnten)

        '-----------------------------HA------------------------------------------------------------------'
        '-----------------------------Zeile_1----------------------------'
        str = PrintGetLabel("Label74") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        ' The rear-axle weights are right-aligned to 216 mm, row for row with the other two
        ' columns.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 216 - stringBreite, mbrect.Top + 120 - VerschiebungNachUnten)

        '-----------------------------Zeile_2----------------------------'
        str = PrintGetLabel("Label81") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 216 - stringBreite, mbrect.Top + 124 - VerschiebungNachUnten)

        '-----------------------------Zeile_3----------------------------'
        str = PrintGetLabel("Label86") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 216 - stringBreite, mbrect.Top + 128 - VerschiebungNachUnten)

        '-----------------------------Zeile_4----------------------------'
        str = PrintGetLabel("Label91") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 216 - stringBreite, mbrect.Top + 132 - VerschiebungNachUnten)

        '-----------------------------Zeile_5----------------------------'
        str = PrintGetLabel("Label96") + " kg" ' HINTERACHSE A 5-Zeile_5
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 216 - stringBreite, mbrect.Top + 136 - VerschiebungNachUnten)

        '-----------------------------Zeile_6----------------------------'
        str = PrintGetLabel("Label101") + " kg"
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 216 - stringBreite, mbrect.Top + 140 - VerschiebungNachUnten)

        '-----------------------------Zeile_3----------------------------'
        'Zulaessig
        lb = PrintGetLabelSelf("LabelHA")

        ' The rear-axle total uses the same colour test. Its limit meets its unit at 212, and in
        ' the red case the icon is placed at 210 - width, 6 mm left of the total.
        If lb.ForeColor <> Drawing.Color.Red Then
            stringSize = e.Graphics.MeasureString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
                New SolidBrush(Drawing.Color.Black), 216 - stringBreite, mbrect.Top + 145 - VerschiebungNachUnten)

            str = PrintGetLabel("Label58")
            stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Black), 212 - stringBreite, mbrect.Top + 149 - VerschiebungNachUnten)

            str = PrintGetLabel("Label53")
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Black), 212, mbrect.Top + 149 - VerschiebungNachUnten)

        Else
            stringSize = e.Graphics.MeasureString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(lb.Text + " kg", New Font("Microsoft Sans Serif", 9, System.Drawing.FontStyle.Bold), _
                New SolidBrush(Drawing.Color.Red), 216 - stringBreite, mbrect.Top + 145 - VerschiebungNachUnten)

            img = PrintGetPicture("PictureBox3")
            If Not img Is Nothing Then
                Dim iconX As Integer = CInt(210 - stringBreite)
                e.Graphics.DrawImage(img, iconX, mbrect.Top + 145 - VerschiebungNachUnten)
            End If

            str = PrintGetLabel("Label58")
            stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 9))
            stringBreite = stringSize.Width

            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Red), 212 - stringBreite, mbrect.Top + 149 - VerschiebungNachUnten)

            str = PrintGetLabel("Label53")
            e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
                New SolidBrush(Drawing.Color.Red), 212, mbrect.Top + 149 - VerschiebungNachUnten)
        End If

        '-----------------------------Gewichtsverteilung-----------------------------------------'
        '-----------------------------Zeile_1----------------------------'
        str = PrintGetLabel("LabelProzHA") + "% " + PrintGetLabel("Label68")
        ' The rear-axle percentage is drawn at 218, 2 mm right of the 216 column edge.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 9), _
            New SolidBrush(Drawing.Color.Black), 218, mbrect.Top + 145 - VerschiebungNachUnten)

        '--------------------------------------Bezeichnungen für die Zeichnung-------------------------'

        'Koordinaten Zeichnung
        sf = New StringFormat()
        ' With Center alignment, a PointF passed together with sf marks the text's horizontal
        ' centre. Here VA, HA1 and HA2 are centred on x = 122.9, 182.1 and 202.9 mm, at 91.7 mm,
        ' inside the picture box.
        sf.Alignment = StringAlignment.Center

        str = "VA"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(122.9, mbrect.Top + 91.7), sf)

        str = "HA1"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(182.1, mbrect.Top + 91.7), sf)

        str = "HA2"
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(202.9, mbrect.Top + 91.7), sf)


        'Z
        str = PrintGetLabel("LabelZeichnungZ")
        ' The Z value is right-aligned so that it ends at 129 mm, on the 30 mm line at the top of
        ' the picture box.
        stringSize = e.Graphics.MeasureString(str, New Font("Microsoft Sans Serif", 8))
        stringBreite = stringSize.Width

        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), 129 - stringBreite, mbrect.Top + 30)

        'Länge
        str = PrintGetLabel("LabelZeichnungLaenge")
        ' The length and Y values are centred at 186.5 and 138 mm on the same 30 mm line as Z.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(186.5, mbrect.Top + 30), sf)

        'Y
        str = PrintGetLabel("LabelZeichnungY")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(138.0, mbrect.Top + 30), sf)

        'A
        str = PrintGetLabel("LabelZeichnungA")
        ' A, Label61 and X2 are drawn without sf, so their points are left edges, not centres.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(147.5, mbrect.Top + 46.2))

        'AL
        str = PrintGetLabel("Label33")
        ' The AL value is centred under the length value at 186.5 mm, 55.5 mm down.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), New PointF(186.5, mbrect.Top + 55.5), sf)

        'Hier korrigiert 09.10.06
        'Mittlerer Pfeil > AZ (bei außermittigem Kran)
        str = PrintGetLabel("Label61")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 7), _
            New SolidBrush(Drawing.Color.Black), New PointF(146.5, mbrect.Top + 71.4))

        ' X1
        str = PrintGetLabel("LabelZeichnungX1")
        ' X1 is centred at 165 mm; X2 starts at 187.5 mm on the same 65.8 mm line.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(165.0, mbrect.Top + 65.8), sf)

        '...X2
        str = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(187.5, mbrect.Top + 65.8))

        'WB
        str = PrintGetLabel("LabelZeichnungWB")
        ' WB and WB2 are centred at 155 and 192.5 mm on the 95.5 mm line. WBT is centred at 159 mm
        ' one line lower.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(155.0, mbrect.Top + 95.5), sf)

        'WB2
        str = PrintGetLabel("LabelZeichnungWB2")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(192.5, mbrect.Top + 95.5), sf)

        'WBT
        str = PrintGetLabel("LabelZeichnungWBT")
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
            New SolidBrush(Drawing.Color.Black), New PointF(159.0, mbrect.Top + 99.5), sf)

        'Überhang
        '---------------------------------------
        lb = PrintGetLabelSelf("LabelZeichnungUeberhang")

        ' The overhang text is centred at 219 mm and follows the label's colour. In the red case,
        ' the icon's left edge is placed at 219, 6 mm above the text.
        If lb.ForeColor <> Drawing.Color.Red Then
            e.Graphics.DrawString(lb.Text, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
                New SolidBrush(Drawing.Color.Black), New PointF(219.0, mbrect.Top + 96), sf)
        Else
            e.Graphics.DrawString(lb.Text, New Font("Microsoft Sans Serif", 8, System.Drawing.FontStyle.Bold), _
                New SolidBrush(Drawing.Color.Red), New PointF(219.0, mbrect.Top + 96), sf)

            img = PrintGetPicture("PictureBox3")
            If Not img Is Nothing Then
                e.Graphics.DrawImage(img, 219, mbrect.Top + 90)
            End If
        End If

        'Übehang Prozent
        '---------------------------------------
        str = PrintGetLabel("LabelProzUeberhang") + " % " + PrintGetLabel("Label63")
        ' The overhang percentage and Label63 are centred under the overhang value at 99.5 mm.
        ' This is the last item on the page.
        e.Graphics.DrawString(str, New Font("Microsoft Sans Serif", 8), _
            New SolidBrush(Drawing.Color.Black), New PointF(219.0, mbrect.Top + 99.5), sf)

        ' Exit Sub keeps a successful run from falling into the handler below, which would cancel
        ' the finished page and show the error box.
        Exit Sub
Exception:
        ' The message carries the error detail; the error itself is not passed on.
        e.Cancel = True
        ' The message box is modal, so the print call waits until the user closes it. The job
        ' stays cancelled afterwards.
        MessageBox.Show("The printing operation failed..." + vbCr + vbCr + Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

#End Region 'Front_3A

#End Region 'PrintPage

#Region "Hilfsfunktionen Drucken"

#End Region 'Hilfsfunktionen

#End Region 'Drucken

#Region "Hilfs-/Gewichtsfunktionen"


#End Region 'Hilfs-/Gewichtsfunktionen

End Class
