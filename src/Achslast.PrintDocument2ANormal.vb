' Draws the one printed page of the axle-load calculation for the PrintDocument2ANormal print job,
' in millimetres. Texts, colours and pictures are copied from the form's controls through
' PrintGetLabel, PrintGetLabelSelf, PrintGetTextBox and PrintGetPicture. A frame is built from
' BlattBreite, BlattHoehe, offSetX and offSetY. The page is then filled from top to bottom: title
' block, dimensioned drawing, legend, the weight table with Gesamt, VA and HA columns, and a
' footer with the company name and logo from settings.dat. Option Strict Off lets Double positions
' and the String width in dummy be passed where Single numbers are expected.
Option Strict Off
Option Explicit On

Imports System.IO

Partial Public Class Achslast
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Called once per printed page. It never sets e.HasMorePages, which stays False, so each job
    ''' ends after this page, while iCurrPage still counts every call. After the translation below,
    ''' every coordinate is in millimetres from the frame's top-left corner.
    ''' </summary>
    Private Sub PrintDocument2ANormal_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles PrintDocument2ANormal.PrintPage

        ' Any runtime error jumps to errorhandling. That includes a failed settings or logo read,
        ' a missing control or a bad split. The rest of the page is then not drawn, the print job
        ' is cancelled and a message box is shown.
        On Error GoTo errorhandling

        'Seitenzähler incrementieren
        iCurrPage += 1

        'Bereich für ganze Seite
        Dim Bounds_Seite As Rectangle

        'Bereich für Rand
        Dim Bounds_Rand As Rectangle

        Dim Bounds_Druckbereich As Rectangle = e.MarginBounds

        Dim headerPart As String = ""
        Dim Benutzerdaten As cls_PropertyBag(Of String, String)
        Dim mypath1 As String

        ' The frame's position and size in millimetres. Implicit conversions turn these Doubles
        ' into the Single and Int32 values the drawing calls take.
        Dim posLinks As Double
        Dim posOben As Double
        Dim a1, a As Double

        Dim h1 As String
        Dim h2 As String
        Dim h3 As String
        ' Holds a measured text width as a String. It is converted back to a number wherever it is
        ' subtracted, as in 55 - dummy.
        Dim dummy As String

        Dim strFormSel As StringFormat

        Dim MyImage As Image = Nothing
        Dim x As Int32
        Dim y As Int32
        Dim neuX As Int32
        Dim neuY As Int32
        Dim neuY2 As Int32


        'Linke obere Ecke des auszugebenden Bereichs
        posLinks = offSetX + 2
        ' The frame starts 2 mm right of offSetX and 10 mm below offSetY. For example, with
        ' BlattBreite 297 and offSetX 5, posLinks is 7 and a1 is 287, so the right edge lands at
        ' 294, 3 mm short of the sheet edge.
        posOben = offSetY + 10
        'Breite und Größe des auszugebenden Bereichs
        a1 = BlattBreite - offSetX - 5
        ' The height loses 15 mm in total: 10 mm for the top offset and 5 mm left free below. The
        ' footer date line is drawn into that 5 mm.
        a = BlattHoehe - offSetY - 15
        'Umrechnung für Millimeter
        Bounds_Seite.Width = CInt(BlattBreite + 2)
        ' Bounds_Seite covers the whole sheet plus 2 mm. It becomes the clip before the
        ' translation, so it is not shifted along with the frame.
        Bounds_Seite.Height = CInt(BlattHoehe + 2)
        Bounds_Rand.Width = CInt(a1)
        ' Bounds_Rand keeps X and Y at 0, so after the translation its Top is 0 and its Bottom
        ' equals its height. That is why "120 - verschiebung" and "Bounds_Rand.Top + 120 -
        ' verschiebung" below mean the same position. CInt rounds the size to whole millimetres.
        Bounds_Rand.Height = CInt(a)

        'Einheit = Millimeter
        e.Graphics.PageUnit = GraphicsUnit.Millimeter

        'Ausgabebereich übergeben
        e.Graphics.SetClip(Bounds_Seite)

        'Linke obere Ecke des Ausgabebereichs
        e.Graphics.TranslateTransform(posLinks, posOben)

        'Ausgabebereich zeichnen
        e.Graphics.DrawRectangle(New Pen(Color.Black, 0.3), Bounds_Rand)

        'zweite Linie für Erklärungstext unten einzeichnen
        e.Graphics.DrawLine(New Pen(Color.Black, 0.3), 0, Bounds_Rand.Bottom - 13, Bounds_Rand.Width, Bounds_Rand.Bottom - 13)

        Dim verschiebung As Int32 = 0
        ' The table's lowest line sits at 153 mm and should stay above a margin 19 mm over the
        ' frame bottom. The amount by which it overlaps becomes the upward shift, capped at 10 mm.
        ' Example: height 165 gives 153 > 146, so the shift is 7; height 150 gives 22, capped to
        ' 10; height 180 gives 0.
        If (Bounds_Rand.Top + 153 > Bounds_Rand.Bottom - 19) Then
            verschiebung = (Bounds_Rand.Top + 153) - (Bounds_Rand.Bottom - 19)
            If (verschiebung > 10) Then
                verschiebung = 10
            End If
        End If

        ' The drawing from PictureBox2 is stretched into a fixed 146 by 77 mm box at x 100, y 30,
        ' whatever its own aspect ratio. The centred dimension labels near the end of this method
        ' are placed at coordinates inside that box. When the helper returns Nothing, only the
        ' labels print.
        MyImage = PrintGetPicture("PictureBox2")
        If (MyImage IsNot Nothing) Then
            neuX = 146
            neuY = 77
            e.Graphics.DrawImage(MyImage, 100, 30, neuX, neuY)
        End If

        Benutzerdaten = New cls_PropertyBag(Of String, String)
        ' settings.dat is looked up in the application's base directory. If it is missing, a
        ' default file is written first, so the read below always finds one. A failed write or
        ' read jumps to errorhandling.
        mypath1 = System.AppDomain.CurrentDomain.BaseDirectory
        mypath1 = mypath1 & "settings.dat"
        If Not File.Exists(mypath1) Then
            Dim idg As EinstellungenDialog = New EinstellungenDialog
            idg.ErzeugeStandardEinstellungsFile(mypath1)
        End If
        Benutzerdaten.ReadContentsFromFile(mypath1)
        headerPart = Benutzerdaten.GetValue("Text", "FirmenName")
        ' The company name sits in the footer strip below the line drawn 13 mm above the frame
        ' bottom, starting 10 mm above the bottom edge, in 16 pt bold.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 16, FontStyle.Bold), New SolidBrush(Color.Black), 5, Bounds_Rand.Bottom - 10)

        'Firmenlogo eintragen, falls vorhanden
        headerPart = ""
        ' FirmenLogo holds a file path. An empty value or a missing file skips the logo without a
        ' message. A file that Bitmap cannot load raises an error and cancels the job.
        headerPart = Benutzerdaten.GetValue("Text", "FirmenLogo")
        If (headerPart <> String.Empty) Then
            If File.Exists(headerPart) Then
                MyImage = New Bitmap(headerPart)
                If MyImage IsNot Nothing Then
                    ' Converts pixels to millimetres: 254 / dpi * pixels / 10 equals 25.4 * pixels
                    ' / dpi. Example: 600 by 300 pixels at 300 dpi gives 50.8 and 25.4, which CInt
                    ' rounds to x 51 and y 25.
                    x = CInt((254 / MyImage.HorizontalResolution * MyImage.Width / 10))
                    y = CInt((254 / MyImage.VerticalResolution * MyImage.Height / 10))
                    neuX = x
                    neuY = y
                    ' The logo must fit a 50 by 30 mm box in the frame's top right corner, 2 mm in
                    ' from the right and top edges. A logo that already fits is drawn at its
                    ' natural size; a larger one is scaled down with its aspect ratio kept.
                    If (x <= 50 And y <= 30) Then
                        e.Graphics.DrawImage(MyImage, (Bounds_Rand.Right - x - 2), (Bounds_Rand.Top + 2), x, y)
                    ElseIf (x > 50) Then
                        ' Dividing by x / 50 sets the width to 50 and scales the height by the
                        ' same factor. Example: 1200 by 600 pixels at 300 dpi gives 102 by 51; the
                        ' factor 2.04 gives 50 by 25, which also fits the height.
                        neuX = CInt(x / (x / 50))
                        neuY = CInt(y / (x / 50))
                        x = neuX
                        y = neuY
                        ' If the height is still over 30, dividing both sizes by neuY / 30 sets
                        ' the height to 30 and narrows the width further. Example: 102 by 102
                        ' becomes 50 by 50, then the factor 1.67 gives 30 by 30.
                        If (y > 30) Then
                            neuY2 = CInt(neuY / (neuY / 30))
                            neuX = CInt(neuX / (neuY / 30))
                            x = neuX
                            y = neuY2
                        End If
                        e.Graphics.DrawImage(MyImage, (Bounds_Rand.Right - x - 2), (Bounds_Rand.Top + 2), x, y)
                    ElseIf (y > 30) Then
                        ' Here the width is at most 50 but the height exceeds 30, so dividing by y
                        ' / 30 sets the height to 30. Example: 40 by 60 has factor 2 and is drawn
                        ' at 20 by 30.
                        neuX = CInt(x / (y / 30))
                        neuY = CInt(y / (y / 30))
                        x = neuX
                        y = neuY
                        If (neuX > 50) Then
                            neuY2 = CInt(neuY / (neuY / 50))
                            neuX = CInt(neuX / (neuY / 50))
                            x = neuX
                            y = neuY2
                        End If
                        e.Graphics.DrawImage(MyImage, (Bounds_Rand.Right - x - 2), (Bounds_Rand.Top + 2), x, y)
                    End If
                    ' The bitmap was loaded from disk for this page only, so it is released right
                    ' after drawing, before MyImage is reused for the PictureBox3 marks.
                    MyImage.Dispose()
                    MyImage = Nothing
                End If

            End If
        End If

        ' The print date and time, plus the selected tab's name passed through
        ' GetFileNameWithoutPath, go 1 mm under the frame in 7 pt. The concatenation turns
        ' Date.Now into text.
        headerPart = Date.Now & "   " & GetFileNameWithoutPath(RegisterKarte.SelectedTab.Name)
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 0, Bounds_Rand.Bottom + 1)

        headerPart = "AXLE-LOAD 2.0"
        ' The product name is right-aligned to the frame's right edge. Its measured width in
        ' millimetres is subtracted from the frame width plus 1, so a 20 mm wide string starts 19
        ' mm left of the edge.
        Dim groesse As SizeF = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 7))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), Bounds_Rand.Width + 1 - dummy, Bounds_Rand.Bottom + 1)

        ' Title block at the frame's top left. The title with Label1's text is at 5 mm, customer
        ' and vehicle at 10 and 16 mm, the permissible loads at 20 mm and the body type at 25 mm.
        headerPart = "Achslastberechnung " & " " & PrintGetLabel("Label1")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 11, FontStyle.Bold), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 5)

        headerPart = PrintGetTextBox("TextKunde")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 10)
        headerPart = PrintGetTextBox("TextFzg")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 16)

        h1 = PrintGetTextBox("TextZulVA")
        h2 = PrintGetTextBox("TextZulHA")
        h3 = PrintGetTextBox("TextZulGG")
        ' An empty permissible-load box prints as an underscore gap before "kg", leaving room to
        ' fill in the value by hand.
        If (h1 = String.Empty) Then
            h1 = "____"
        End If
        If (h2 = String.Empty) Then
            h2 = "____"
        End If
        If (h3 = String.Empty) Then
            h3 = "____"
        End If
        headerPart = "Zul. Achslast VA: " & h1 & " kg" & " | " & "Zul. Achslast HA: " & h2 & " kg" & " | " & "Zul. GG: " & h3 & " kg"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 20)

        'Aufbauart
        headerPart = "Aufbau: " & PrintGetTextBox("TextAufbauArt")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 10), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 25)

        headerPart = "Z =" & vbTab & "Mitte VA bis Aufbaubeginn"
        ' The legend for the abbreviations in the drawing runs down the left side in 3 mm steps
        ' from 88 to 100 mm. A tab separates each symbol from its text.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 88)
        headerPart = "AL =" & vbTab & "Aufbaulänge außen"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 91)
        headerPart = "WB =" & vbTab & "Radstand"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 94)
        headerPart = "X1 =" & vbTab & "Schwerpunktsabstand von Mitte VA"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 97)
        headerPart = "X2 =" & vbTab & "Schwerpunktsabstand von Mitte HA"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 100)

        'Tabell Überschrift
        headerPart = "Gewichte"
        ' Header row of the weight table. Every table row, rule and PictureBox3 mark subtracts
        ' verschiebung, so the whole table moves up together. The headings start at x 5, 41, 123
        ' and 205.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 116 - verschiebung)

        headerPart = "Gesamt"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 41, Bounds_Rand.Top + 116 - verschiebung)

        headerPart = "VA"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 123, Bounds_Rand.Top + 116 - verschiebung)

        headerPart = "HA"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 205, Bounds_Rand.Top + 116 - verschiebung)
        ' The rules under the header and above the totals run from 5 mm to 20 mm short of the
        ' frame's right edge.
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 120 - verschiebung, Bounds_Rand.Right - 20, 120 - verschiebung)

        '1. Zeile
        headerPart = PrintGetLabel("Label80")
        ' Six item rows at 4 mm spacing, from 120 to 140 mm. The first column shows the row names
        ' taken from the form's labels.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 120 - verschiebung)
        headerPart = PrintGetLabel("Label85")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 124 - verschiebung)
        headerPart = PrintGetLabel("Label90")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 128 - verschiebung)
        headerPart = PrintGetLabel("Label95")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 132 - verschiebung)
        headerPart = PrintGetLabel("Label100")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 136 - verschiebung)
        headerPart = PrintGetLabel("Label105")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 140 - verschiebung)
        e.Graphics.DrawLine(New Pen(Color.Black, 0.2), 5, 144 - verschiebung, Bounds_Rand.Right - 20, 144 - verschiebung)


        ' Amounts are right-aligned by starting each string at its column's right edge minus its
        ' measured width. That edge is 55 mm for the total column, 133 for VA and 216 for HA.
        ' Example: a 12 mm wide "1500 kg" starts at 43 mm.
        headerPart = PrintGetLabel("Label115") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - dummy, Bounds_Rand.Top + 120 - verschiebung)


        headerPart = PrintGetLabel("Label113") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - dummy, Bounds_Rand.Top + 124 - verschiebung)


        headerPart = PrintGetLabel("Label111") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - dummy, Bounds_Rand.Top + 128 - verschiebung)


        headerPart = PrintGetLabel("Label109") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - dummy, Bounds_Rand.Top + 132 - verschiebung)

        headerPart = PrintGetLabel("Label77") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - dummy, Bounds_Rand.Top + 136 - verschiebung)


        headerPart = PrintGetLabel("Label73") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 55 - dummy, Bounds_Rand.Top + 140 - verschiebung)


        'Gesamt:
        Dim Aktuell As Label = PrintGetLabelSelf("LabelGG")
        ' The on-screen colour decides the printed one. When LabelGG is red on the form, the total
        ' prints red and the PictureBox3 mark is added left of it. LabelVA, LabelHA and
        ' LabelZeichnungUeberhang are treated the same way further down.
        If (Aktuell.ForeColor <> Color.Red) Then
            'Gesamt    
            groesse = e.Graphics.MeasureString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            dummy = groesse.Width
            ' The bold total sits at 145 mm. Four millimetres lower, Label64 is right-aligned to
            ' 51 mm and Label65 starts at 51, so the two parts meet at one point.
            e.Graphics.DrawString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 55 - dummy, Bounds_Rand.Top + 145 - verschiebung)
            headerPart = PrintGetLabel("Label64")
            groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
            dummy = groesse.Width
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51 - dummy, Bounds_Rand.Top + 149 - verschiebung)
            headerPart = PrintGetLabel("Label65")
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 51, Bounds_Rand.Top + 149 - verschiebung)
        Else
            'Gesamt    
            groesse = e.Graphics.MeasureString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            dummy = groesse.Width
            e.Graphics.DrawString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 55 - dummy, Bounds_Rand.Top + 145 - verschiebung)
            MyImage = PrintGetPicture("PictureBox3")
            If (MyImage IsNot Nothing) Then
                ' The mark is drawn at its own size, starting 6 mm before the total's text begins
                ' (49 against 55 minus the width). Here y holds an x coordinate.
                y = CInt(49 - dummy)
                e.Graphics.DrawImage(MyImage, y, Bounds_Rand.Top + 145 - verschiebung)
            End If
            headerPart = PrintGetLabel("Label64")
            groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
            dummy = groesse.Width
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51 - dummy, Bounds_Rand.Top + 149 - verschiebung)
            headerPart = PrintGetLabel("Label65")
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 51, Bounds_Rand.Top + 149 - verschiebung)
        End If

        headerPart = PrintGetLabel("Label119") & "% " & PrintGetLabel("Label117")
        ' The total column's percentage and Label117 start at 57 mm, just right of the column's 55
        ' mm right edge.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Bounds_Rand.Top + 145 - verschiebung)

        'Gesamt
        headerPart = PrintGetLabel("Label127")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        ' This second text column of the total block is left-aligned, at 57 mm and 85 mm, for the
        ' rows from 124 to 140 mm.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Bounds_Rand.Top + 124 - verschiebung)

        headerPart = PrintGetLabel("Label132")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Bounds_Rand.Top + 124 - verschiebung)

        headerPart = PrintGetLabel("Label126")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Bounds_Rand.Top + 128 - verschiebung)

        headerPart = PrintGetLabel("Label131")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Bounds_Rand.Top + 128 - verschiebung)

        headerPart = PrintGetLabel("Label125")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Bounds_Rand.Top + 132 - verschiebung)

        headerPart = PrintGetLabel("Label130")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Bounds_Rand.Top + 132 - verschiebung)

        headerPart = PrintGetLabel("Label124")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Bounds_Rand.Top + 136 - verschiebung)

        headerPart = PrintGetLabel("Label129")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Bounds_Rand.Top + 136 - verschiebung)

        headerPart = PrintGetLabel("Label118")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 57, Bounds_Rand.Top + 140 - verschiebung)

        headerPart = PrintGetLabel("Label128")
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 85, Bounds_Rand.Top + 140 - verschiebung)

        headerPart = PrintGetLabel("Label78") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        ' VA amounts for the six rows, right-aligned to 133 mm in the same row positions as the
        ' total column.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - dummy, Bounds_Rand.Top + 120 - verschiebung)

        headerPart = PrintGetLabel("Label83") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - dummy, Bounds_Rand.Top + 124 - verschiebung)

        headerPart = PrintGetLabel("Label88") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - dummy, Bounds_Rand.Top + 128 - verschiebung)

        headerPart = PrintGetLabel("Label93") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - dummy, Bounds_Rand.Top + 132 - verschiebung)

        headerPart = PrintGetLabel("Label98") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - dummy, Bounds_Rand.Top + 136 - verschiebung)

        headerPart = PrintGetLabel("Label103") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 133 - dummy, Bounds_Rand.Top + 140 - verschiebung)


        headerPart = "Total:"
        ' Row name of the totals line, in the first column at 145 mm beside the three bold totals.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 5, Bounds_Rand.Top + 145 - verschiebung)

        'VA
        Aktuell = PrintGetLabelSelf("LabelVA")
        If (Aktuell.ForeColor <> Color.Red) Then
            groesse = e.Graphics.MeasureString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            dummy = groesse.Width
            e.Graphics.DrawString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 133 - dummy, Bounds_Rand.Top + 145 - verschiebung)
            headerPart = PrintGetLabel("Label57")
            groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
            dummy = groesse.Width
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129 - dummy, Bounds_Rand.Top + 149 - verschiebung)
            headerPart = PrintGetLabel("Label35")
            ' A Label35 text shorter than 20 characters prints on one line. A longer one is split
            ' at commas: the first part stays at 129 mm, and the second prints red one line lower
            ' at 120 mm with the PictureBox3 mark at 115 mm. The text must contain a comma, or
            ' aka(1) raises an error and the job is cancelled. Parts after a second comma are not
            ' printed.
            If (headerPart.Length < 20) Then
                e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, Bounds_Rand.Top + 149 - verschiebung)
            Else
                Dim aka As String() = headerPart.Split(CChar(","))
                e.Graphics.DrawString(aka(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, Bounds_Rand.Top + 149 - verschiebung)
                e.Graphics.DrawString(aka(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, Bounds_Rand.Top + 153 - verschiebung)
                MyImage = PrintGetPicture("PictureBox3")
                If (MyImage IsNot Nothing) Then
                    e.Graphics.DrawImage(MyImage, 115, 153 - verschiebung)
                End If
            End If
        Else
            groesse = e.Graphics.MeasureString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            dummy = groesse.Width
            e.Graphics.DrawString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 133 - dummy, Bounds_Rand.Top + 145 - verschiebung)
            MyImage = PrintGetPicture("PictureBox3")
            If (MyImage IsNot Nothing) Then
                ' The VA mark starts 6 mm before the red total's text, at 127 minus the measured
                ' width.
                neuX = CInt(127 - dummy)
                e.Graphics.DrawImage(MyImage, neuX, Bounds_Rand.Top + 145 - verschiebung)
            End If
            headerPart = PrintGetLabel("Label57")
            groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
            dummy = groesse.Width
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129 - dummy, Bounds_Rand.Top + 149 - verschiebung)
            headerPart = PrintGetLabel("Label35")
            If (headerPart.Length < 20) Then
                e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 129, Bounds_Rand.Top + 149 - verschiebung)
            Else
                Dim aka As String() = headerPart.Split(CChar(","))
                ' In the red branch the first part of a split Label35 still prints black; only the
                ' second part, and a text under 20 characters, print red.
                e.Graphics.DrawString(aka(0), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 129, Bounds_Rand.Top + 149 - verschiebung)
                e.Graphics.DrawString(aka(1), New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 120, Bounds_Rand.Top + 153 - verschiebung)
                MyImage = PrintGetPicture("PictureBox3")
                If (MyImage IsNot Nothing) Then
                    e.Graphics.DrawImage(MyImage, 115, 153 - verschiebung)
                End If
            End If
        End If
        headerPart = PrintGetLabel("LabelProzVA") & "% " & PrintGetLabel("Label69")
        ' The VA percentage and Label69 start at 135 mm, just right of the VA column's edge.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 135, Bounds_Rand.Top + 145 - verschiebung)


        'HA
        headerPart = PrintGetLabel("Label74") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        ' HA amounts, right-aligned to 216 mm in the same six row positions.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - dummy, Bounds_Rand.Top + 120 - verschiebung)

        headerPart = PrintGetLabel("Label81") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - dummy, Bounds_Rand.Top + 124 - verschiebung)

        headerPart = PrintGetLabel("Label86") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - dummy, Bounds_Rand.Top + 128 - verschiebung)

        headerPart = PrintGetLabel("Label91") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - dummy, Bounds_Rand.Top + 132 - verschiebung)

        headerPart = PrintGetLabel("Label96") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - dummy, Bounds_Rand.Top + 136 - verschiebung)

        headerPart = PrintGetLabel("Label101") & " kg"
        groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
        dummy = groesse.Width
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 216 - dummy, Bounds_Rand.Top + 140 - verschiebung)

        Aktuell = PrintGetLabelSelf("LabelHA")
        If (Aktuell.ForeColor <> Color.Red) Then
            groesse = e.Graphics.MeasureString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            dummy = groesse.Width
            e.Graphics.DrawString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Black), 216 - dummy, Bounds_Rand.Top + 145 - verschiebung)
            headerPart = PrintGetLabel("Label58")
            groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
            dummy = groesse.Width
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212 - dummy, Bounds_Rand.Top + 149 - verschiebung)
            headerPart = PrintGetLabel("Label53")
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 212, Bounds_Rand.Top + 149 - verschiebung)
        Else
            groesse = e.Graphics.MeasureString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold))
            dummy = groesse.Width
            e.Graphics.DrawString(Aktuell.Text & " kg", New Font("Microsoft Sans Serif", 9, FontStyle.Bold), New SolidBrush(Color.Red), 216 - dummy, Bounds_Rand.Top + 145 - verschiebung)
            MyImage = PrintGetPicture("PictureBox3")
            If (MyImage IsNot Nothing) Then
                ' The HA mark starts 6 mm before the red total's text, at 210 minus the measured
                ' width.
                x = CInt(210 - dummy)
                e.Graphics.DrawImage(MyImage, x, Bounds_Rand.Top + 145 - verschiebung)
            End If
            headerPart = PrintGetLabel("Label58")
            groesse = e.Graphics.MeasureString(headerPart, New Font("Microsoft Sans Serif", 9))
            dummy = groesse.Width
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212 - dummy, Bounds_Rand.Top + 149 - verschiebung)
            headerPart = PrintGetLabel("Label53")
            e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Red), 212, Bounds_Rand.Top + 149 - verschiebung)
        End If
        headerPart = PrintGetLabel("LabelProzHA") & "% " & PrintGetLabel("Label68")
        ' The HA percentage and Label68 start at 218 mm, just right of the HA column's edge.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 9), New SolidBrush(Color.Black), 218, Bounds_Rand.Top + 145 - verschiebung)


        'Rechte Kopfzeile
        strFormSel = New StringFormat()
        ' From here on, x values are centre points: StringAlignment.Center centres each text on
        ' the given x. This places the dimension values over the PictureBox2 drawing, which spans
        ' x 100 to 246 and y 30 to 107.
        strFormSel.Alignment = StringAlignment.Center

        'Unterteilung: Übersicht
        headerPart = "VA"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 125, Bounds_Rand.Top + 92, strFormSel)
        headerPart = "HA"
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 207, Bounds_Rand.Top + 92, strFormSel)
        headerPart = PrintGetLabel("LabelZeichnungZ")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 130, Bounds_Rand.Top + 29, strFormSel)
        headerPart = PrintGetLabel("LabelZeichnungLaenge")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 189, Bounds_Rand.Top + 29, strFormSel)
        headerPart = PrintGetLabel("Label33")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 189, Bounds_Rand.Top + 61, strFormSel)
        headerPart = PrintGetLabel("Label61")
        ' Label61 is drawn without strFormSel, so 135 mm is its left edge, not its centre.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 7), New SolidBrush(Color.Black), 135, Bounds_Rand.Top + 74)
        headerPart = PrintGetLabel("LabelZeichnungX1")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 158, Bounds_Rand.Top + 96, strFormSel)
        headerPart = PrintGetLabel("LabelZeichnungX2")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 198, Bounds_Rand.Top + 96, strFormSel)
        headerPart = PrintGetLabel("LabelZeichnungWB")
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 168, Bounds_Rand.Top + 101, strFormSel)


        Aktuell = PrintGetLabelSelf("LabelZeichnungUeberhang")
        If (Aktuell.ForeColor <> Color.Red) Then
            ' The overhang value is centred on 226 mm at 96 mm down.
            e.Graphics.DrawString(Aktuell.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Black), 226, Bounds_Rand.Top + 96, strFormSel)
        Else
            e.Graphics.DrawString(Aktuell.Text, New Font("Microsoft Sans Serif", 8, FontStyle.Bold), New SolidBrush(Color.Red), 226, Bounds_Rand.Top + 96, strFormSel)
            MyImage = PrintGetPicture("PictureBox3")
            If (MyImage IsNot Nothing) Then
                ' In the red case the mark goes 6 mm above the value, with its left edge at the
                ' value's centre point.
                e.Graphics.DrawImage(MyImage, 226, Bounds_Rand.Top + 90)
            End If
        End If
        headerPart = PrintGetLabel("LabelProzUeberhang") & " %" & " " & PrintGetLabel("Label63")
        ' The overhang percentage and Label63 are centred on the same x, 4 mm below the overhang
        ' value.
        e.Graphics.DrawString(headerPart, New Font("Microsoft Sans Serif", 8), New SolidBrush(Color.Black), 226, Bounds_Rand.Top + 100, strFormSel)
        ' Leaves before the errorhandling label, so a page that was drawn to the end is printed
        ' and not cancelled.
        Return

errorhandling:
        ' Shown once per failed page with the error description. Nothing is retried, and the print
        ' job is cancelled, so a partly drawn page is not printed.
        e.Cancel = True
        ' The error text from Err.Description follows two line breaks under the fixed message.
        MessageBox.Show("The printing operation failed..." & vbCr & vbCr & Err.Description, "AXLE-LOAD 2.0 - Printing operation failed", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

End Class
