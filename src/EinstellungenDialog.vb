' Holds the settings dialog: it loads a key/value settings file from the application's base
' directory into text boxes and check boxes, and writes them back when OK is pressed. On load, a
' default file is created first if none exists, filled from the LIMIT constants, so the read step
' always finds a file. Each check box disables the matching numeric text box and its four labels
' through SetCheckBoxen2A or SetCheckBoxen3A. Logo images are shrunk by BildAnpassen to fit a 150
' by 100 preview. OK_Button_Click, Einstellungen_Load and ErzeugeStandardEinstellungsFile must all
' use the same 22 key names.
Imports System.IO
Imports System.Text

Public Class EinstellungenDialog

    ''' <summary>
    ''' Defaults for the 2A group (the code's comments call it 2Achser). They fill the default
    ''' settings file and the restore button for this group, so changing a value here changes both.
    ''' </summary>
    Public Const LIMIT_VA_2A As Integer = 100
    Public Const LIMIT_HA_2A As Integer = 100
    Public Const LIMIT_VA_MIND_2A As Integer = 25
    Public Const LIMIT_GG_2A As Integer = 100
    Public Const LIMIT_UEBERHANG_2A As Integer = 65


    ''' <summary>
    ''' Defaults for the 3A group, used the same way. Only the Ueberhang value (70) differs from the
    ''' 2A group (65).
    ''' </summary>
    Public Const LIMIT_VA_3A As Integer = 100
    Public Const LIMIT_HA_3A As Integer = 100
    Public Const LIMIT_VA_MIND_3A As Integer = 25
    Public Const LIMIT_GG_3A As Integer = 100
    Public Const LIMIT_UEBERHANG_3A As Integer = 70

    ''' <summary>
    ''' Writes every field into a new property bag and saves it over settings.dat, replacing the
    ''' whole file. Nothing is merged with the old contents, so a key left out here would be missing
    ''' on the next load.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim MyAppPropertyBag As New cls_PropertyBag(Of String, String) ' our application property bag

        'Setzen des Pfades für die .dat Datei
        Dim SettingsPath As String = System.AppDomain.CurrentDomain.BaseDirectory
        ' The path is built from the base directory plus the file name, matching the file that
        ' Einstellungen_Load reads.
        SettingsPath &= "settings.dat"

        Me.DialogResult = DialogResult.OK

        'Speichern der Firmendaten
        MyAppPropertyBag.AddValue("Text", TextFirmenName.Text, "FirmenName")
        ' Each AddValue call gets a type tag, the value and the key. Einstellungen_Load reads with
        ' the same tag and key pairs, so a rename must be made in both places and in
        ' ErzeugeStandardEinstellungsFile.
        MyAppPropertyBag.AddValue("Text", PfadFirmenLogo.Text, "FirmenLogo")


        'setzen der textbox inhalten in die PropertyBag 2Achser
        MyAppPropertyBag.AddValue("Integer", TextVA2A.Text, "VA_2A")
        MyAppPropertyBag.AddValue("Integer", TextHA2A.Text, "HA_2A")
        MyAppPropertyBag.AddValue("Integer", TextMindVALast2A.Text, "Mind_VA_2A")
        MyAppPropertyBag.AddValue("Integer", TextGG2A.Text, "GG_2A")
        MyAppPropertyBag.AddValue("Integer", TextUeberhang2A.Text, "Ueberhang_2A")
        ' Check box states are stored under keys that start with Check_. These are the flags that
        ' disable the matching input field when the dialog loads.
        MyAppPropertyBag.AddValue("Boolean", CheckBox1.Checked, "Check_VA_2A")
        MyAppPropertyBag.AddValue("Boolean", CheckBox2.Checked, "Check_HA_2A")
        MyAppPropertyBag.AddValue("Boolean", CheckBox3.Checked, "Check_Mind_VA_2A")
        MyAppPropertyBag.AddValue("Boolean", CheckBox4.Checked, "Check_GG_2A")
        MyAppPropertyBag.AddValue("Boolean", CheckBox5.Checked, "Check_Ueberhang_2A")


        'setzen der textbox inhalten in die PropertyBag 3Achser
        MyAppPropertyBag.AddValue("Integer", TextVA3A.Text, "VA_3A")
        MyAppPropertyBag.AddValue("Integer", TextHA3A.Text, "HA_3A")
        MyAppPropertyBag.AddValue("Integer", TextMindVALast3A.Text, "Mind_VA_3A")
        MyAppPropertyBag.AddValue("Integer", TextGG3A.Text, "GG_3A")
        MyAppPropertyBag.AddValue("Integer", TextUeberhang3A.Text, "Ueberhang_3A")
        MyAppPropertyBag.AddValue("Boolean", CheckBox6.Checked, "Check_VA_3A")
        MyAppPropertyBag.AddValue("Boolean", CheckBox7.Checked, "Check_HA_3A")
        MyAppPropertyBag.AddValue("Boolean", CheckBox8.Checked, "Check_Mind_VA_3A")
        MyAppPropertyBag.AddValue("Boolean", CheckBox9.Checked, "Check_GG_3A")
        MyAppPropertyBag.AddValue("Boolean", CheckBox10.Checked, "Check_Ueberhang_3A")

        ' persist the contents

        MyAppPropertyBag.SaveContentsToFile(SettingsPath)


        'Einstellungen speichern
        Me.Close()
    End Sub

    ''' <summary>
    ''' Closes without saving. Edits made in the dialog are lost and settings.dat is left as it was.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click

        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Fills the dialog from settings.dat and loads the logo preview. It then brings the enabled
    ''' state of every input field in line with its check box.
    ''' </summary>
    Private Sub Einstellungen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' OK stays disabled until all fields are filled at the end of this method, so the dialog
        ' cannot save half-loaded values.
        OK_Button.Enabled = False
        Dim NewAppPropertyBag As New cls_PropertyBag(Of String, String) ' our application property bag
        Dim SettingsLocation As String = System.AppDomain.CurrentDomain.BaseDirectory
        ' A trailing backslash is added only when missing, so the path is valid whether or not
        ' BaseDirectory already ends with one.
        If SettingsLocation.EndsWith("\") = False Then SettingsLocation &= "\"
        ' If the file is missing, it is created with defaults before reading. On first start this
        ' gives 100/100/25/100/65 for 2A and a text company name.
        SettingsLocation &= "settings.dat"

        '********* Setzen der Standard Einstellungsdatei ********************
        If File.Exists(SettingsLocation) = False Then
            'Standart-Einstellungsdatei wird erzeugt
            ErzeugeStandardEinstellungsFile(SettingsLocation)
        End If

        'PropertyBag wird aus der Datei eingelesen und den Objekten zugewiesen
        NewAppPropertyBag.ReadContentsFromFile(SettingsLocation)

        ' Values come back by type tag and key. Integers from the file end up as their text in the
        ' boxes, for example "100".
        TextFirmenName.Text = NewAppPropertyBag.GetValue("Text", "FirmenName")
        PfadFirmenLogo.Text = NewAppPropertyBag.GetValue("Text", "FirmenLogo")
        TextVA2A.Text = NewAppPropertyBag.GetValue("Integer", "VA_2A")
        TextHA2A.Text = NewAppPropertyBag.GetValue("Integer", "HA_2A")
        TextMindVALast2A.Text = NewAppPropertyBag.GetValue("Integer", "Mind_VA_2A")
        TextGG2A.Text = NewAppPropertyBag.GetValue("Integer", "GG_2A")
        TextUeberhang2A.Text = NewAppPropertyBag.GetValue("Integer", "Ueberhang_2A")

        ' Setting Checked here raises CheckedChanged and runs SetCheckBoxen2A, but only when the
        ' value actually changes from the designer default.
        CheckBox1.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_VA_2A")
        CheckBox2.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_HA_2A")
        CheckBox3.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_Mind_VA_2A")
        CheckBox4.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_GG_2A")
        CheckBox5.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_Ueberhang_2A")


        TextVA3A.Text = NewAppPropertyBag.GetValue("Integer", "VA_3A")
        TextHA3A.Text = NewAppPropertyBag.GetValue("Integer", "HA_3A")
        TextMindVALast3A.Text = NewAppPropertyBag.GetValue("Integer", "Mind_VA_3A")
        TextGG3A.Text = NewAppPropertyBag.GetValue("Integer", "GG_3A")
        TextUeberhang3A.Text = NewAppPropertyBag.GetValue("Integer", "Ueberhang_3A")

        CheckBox6.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_VA_3A")
        CheckBox7.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_HA_3A")
        CheckBox8.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_Mind_VA_3A")
        CheckBox9.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_GG_3A")
        CheckBox10.Checked = NewAppPropertyBag.GetValue("Boolean", "Check_Ueberhang_3A")

        'Vorschaubild Laden anpassen und anzeigen
        If PfadFirmenLogo.Text <> String.Empty Then
            ' A stored logo path whose file no longer exists is blanked. The next OK then saves an
            ' empty FirmenLogo instead of the stale path.
            If File.Exists(PfadFirmenLogo.Text) Then
                ' A Bitmap built from a file keeps that file locked while the Bitmap is alive.
                Dim Firmenlogo As New Bitmap(PfadFirmenLogo.Text)
                'Bitmap auf Vorschaubild anpassen, statt einfach zu skalieren
                Dim logo_angepasst As Bitmap = BildAnpassen(Firmenlogo, 150, 100)
                ' BildAnpassen returns the same object when the image already fits, for example
                ' 120x80. It returns a new thumbnail otherwise, so the original is disposed only
                ' in that case, which releases the file lock.
                If logo_angepasst IsNot Firmenlogo Then Firmenlogo.Dispose()
                Vorschaubild.Image = logo_angepasst
            Else
                PfadFirmenLogo.Text = ""
            End If
        End If
        'ToolTips 
        With Me.ToolTip1
            .SetToolTip(Me.Button_Wiederherstellen_2A, "Standard wiederherstellen")
            .SetToolTip(Me.Button_Wiederherstellen_3A, "Standard wiederherstellen")
            .SetToolTip(Me.LabelFirma, "Firmenbezeichnung für Ausdruck, PDF etc.")
            .SetToolTip(Me.TextFirmenName, "Firmenbezeichnung für Ausdruck, PDF etc.")
            .SetToolTip(Me.LabelLogo, "Firmenlogo für Ausdruck, PDF etc.")
            .SetToolTip(Me.PfadFirmenLogo, "Firmenlogo für Ausdruck, PDF etc.")
        End With

        'Setzen der entsprechenden Werte der Checkboxen
        SetCheckBoxen2A()
        ' Called explicitly because CheckedChanged does not fire for boxes that stayed unchecked.
        ' Without these calls the field states would depend on the designer defaults.
        SetCheckBoxen3A()

        OK_Button.Enabled = True
    End Sub

    ''' <summary>
    ''' Any of the five 2A boxes re-evaluates all five, so the handler does not need to know which
    ''' box changed.
    ''' </summary>
    Private Sub ClickSetCheckBoxen2A(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged, CheckBox4.CheckedChanged, CheckBox5.CheckedChanged
        SetCheckBoxen2A()
    End Sub

    Private Sub ClickSetCheckBoxen3A(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox6.CheckedChanged, CheckBox7.CheckedChanged, CheckBox8.CheckedChanged, CheckBox9.CheckedChanged, CheckBox10.CheckedChanged
        SetCheckBoxen3A()
    End Sub

    ''' <summary>
    ''' For each of the five 2A check boxes: when checked, the matching text box and its four labels
    ''' are disabled, and when unchecked they are enabled. The five pairs are independent of each
    ''' other.
    ''' </summary>
    Private Sub SetCheckBoxen2A()
        If CheckBox1.Checked = True Then
            TextVA2A.Enabled = False
            Label66.Enabled = False
            Label1.Enabled = False
            Label5.Enabled = False
            Label6.Enabled = False
        Else
            TextVA2A.Enabled = True
            Label66.Enabled = True
            Label1.Enabled = True
            Label5.Enabled = True
            Label6.Enabled = True
        End If
        If CheckBox2.Checked = True Then
            TextHA2A.Enabled = False
            Label17.Enabled = False
            Label19.Enabled = False
            Label18.Enabled = False
            Label16.Enabled = False
        Else
            TextHA2A.Enabled = True
            Label17.Enabled = True
            Label19.Enabled = True
            Label18.Enabled = True
            Label16.Enabled = True
        End If
        If CheckBox3.Checked = True Then
            TextMindVALast2A.Enabled = False
            Label3.Enabled = False
            Label2.Enabled = False
            Label4.Enabled = False
            Label7.Enabled = False
        Else
            TextMindVALast2A.Enabled = True
            Label3.Enabled = True
            Label2.Enabled = True
            Label4.Enabled = True
            Label7.Enabled = True
        End If
        If CheckBox4.Checked = True Then
            TextGG2A.Enabled = False
            Label10.Enabled = False
            Label9.Enabled = False
            Label11.Enabled = False
            Label8.Enabled = False
        Else
            TextGG2A.Enabled = True
            Label10.Enabled = True
            Label9.Enabled = True
            Label11.Enabled = True
            Label8.Enabled = True
        End If
        If CheckBox5.Checked = True Then
            TextUeberhang2A.Enabled = False
            Label14.Enabled = False
            Label13.Enabled = False
            Label15.Enabled = False
            Label12.Enabled = False
        Else
            TextUeberhang2A.Enabled = True
            Label14.Enabled = True
            Label13.Enabled = True
            Label15.Enabled = True
            Label12.Enabled = True
        End If


    End Sub

    ''' <summary>
    ''' Same rule for the five 3A check boxes and their text boxes and labels.
    ''' </summary>
    Private Sub SetCheckBoxen3A()
        If CheckBox6.Checked = True Then
            TextVA3A.Enabled = False
            Label35.Enabled = False
            Label38.Enabled = False
            Label37.Enabled = False
            Label34.Enabled = False
        Else
            TextVA3A.Enabled = True
            Label35.Enabled = True
            Label38.Enabled = True
            Label37.Enabled = True
            Label34.Enabled = True
        End If
        If CheckBox7.Checked = True Then
            TextHA3A.Enabled = False
            Label22.Enabled = False
            Label24.Enabled = False
            Label23.Enabled = False
            Label21.Enabled = False
        Else
            TextHA3A.Enabled = True
            Label22.Enabled = True
            Label24.Enabled = True
            Label23.Enabled = True
            Label21.Enabled = True
        End If
        If CheckBox8.Checked = True Then
            TextMindVALast3A.Enabled = False
            Label20.Enabled = False
            Label36.Enabled = False
            Label39.Enabled = False
            Label33.Enabled = False
        Else
            TextMindVALast3A.Enabled = True
            Label20.Enabled = True
            Label36.Enabled = True
            Label39.Enabled = True
            Label33.Enabled = True

        End If
        If CheckBox9.Checked = True Then
            TextGG3A.Enabled = False
            Label31.Enabled = False
            Label28.Enabled = False
            Label32.Enabled = False
            Label26.Enabled = False
        Else
            TextGG3A.Enabled = True
            Label31.Enabled = True
            Label28.Enabled = True
            Label32.Enabled = True
            Label26.Enabled = True
        End If
        If CheckBox10.Checked = True Then
            TextUeberhang3A.Enabled = False
            Label29.Enabled = False
            Label27.Enabled = False
            Label30.Enabled = False
            Label25.Enabled = False
        Else
            TextUeberhang3A.Enabled = True
            Label29.Enabled = True
            Label27.Enabled = True
            Label30.Enabled = True
            Label25.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Puts the 2A defaults back into the boxes and clears the five check boxes. Clearing them
    ''' raises CheckedChanged, which re-enables the fields. Nothing is written to the file until OK
    ''' is pressed.
    ''' </summary>
    Private Sub Wiederherstellung2A(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Wiederherstellen_2A.Click
        TextHA2A.Text = LIMIT_VA_2A
        TextVA2A.Text = LIMIT_HA_2A
        TextMindVALast2A.Text = LIMIT_VA_MIND_2A
        TextGG2A.Text = LIMIT_GG_2A
        TextUeberhang2A.Text = LIMIT_UEBERHANG_2A
        CheckBox1.Checked = False
        CheckBox2.Checked = False
        CheckBox3.Checked = False
        CheckBox4.Checked = False
        CheckBox5.Checked = False


    End Sub
    ''' <summary>
    ''' Same reset for the 3A group, using the 3A constants.
    ''' </summary>
    Private Sub Wiederherstellung3A(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Wiederherstellen_3A.Click
        TextHA3A.Text = LIMIT_VA_3A
        TextVA3A.Text = LIMIT_HA_3A
        TextMindVALast3A.Text = LIMIT_VA_MIND_3A
        TextGG3A.Text = LIMIT_GG_3A
        TextUeberhang3A.Text = LIMIT_UEBERHANG_3A
        CheckBox6.Checked = False
        CheckBox7.Checked = False
        CheckBox8.Checked = False
        CheckBox9.Checked = False
        CheckBox10.Checked = False

    End Sub

    ''' <summary>
    ''' Shared KeyPress filter for all ten numeric boxes. Only digits and backspace pass; any other
    ''' typed character shows an error box and is not inserted.
    ''' </summary>
    Private Sub TextBoxenEreignisse(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextUeberhang2A.KeyPress, TextHA2A.KeyPress, TextVA2A.KeyPress, TextGG2A.KeyPress, TextMindVALast2A.KeyPress, TextUeberhang3A.KeyPress, TextHA3A.KeyPress, TextVA3A.KeyPress, TextGG3A.KeyPress, TextMindVALast3A.KeyPress

        Dim myChar As Char = e.KeyChar

        '48 bis 57 sind nun Eingabezeichen select Case ascii (myChar)
        Select Case Asc(myChar)

            ' Character codes 48 to 57 are "0" to "9", and Keys.Back is 8 (backspace). Both leave
            ' the key unchanged.
            Case 48 To 57, Keys.Back

                Exit Sub
            Case Else
                MessageBox.Show("Ungültge Eingabe: " & e.KeyChar, "AXLE-LOAD 2.0 - Eingabefehler", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' The typed character is replaced by Chr(0), so the rejected character does not
                ' reach the text box.
                e.KeyChar = Chr(0)

        End Select

    End Sub

    ''' <summary>
    ''' Writes a complete default settings file with all 22 keys. The company name is placeholder
    ''' text, the logo is empty, the limits come from the LIMIT constants and all check flags are
    ''' FALSE. Einstellungen_Load calls it only when the file is missing.
    ''' </summary>
    Public Sub ErzeugeStandardEinstellungsFile(ByVal SettingsPath As String)
        '******** Bei Nichtvorhandensein einer Settings datei beim Start => Default-Werte
        'neues Propertybag
        Dim NewAppPropertyBag As New cls_PropertyBag(Of String, String)
        'Grundeinstellungen
        NewAppPropertyBag.AddValue("Text", "Firma Max Mustermann", "FirmenName")
        ' An empty logo path makes Einstellungen_Load skip the preview entirely.
        NewAppPropertyBag.AddValue("Text", "", "FirmenLogo")

        '2Achser
        NewAppPropertyBag.AddValue("Integer", LIMIT_HA_2A, "HA_2A")
        NewAppPropertyBag.AddValue("Integer", LIMIT_VA_2A, "VA_2A")
        NewAppPropertyBag.AddValue("Integer", LIMIT_VA_MIND_2A, "Mind_VA_2A")
        NewAppPropertyBag.AddValue("Integer", LIMIT_GG_2A, "GG_2A")
        NewAppPropertyBag.AddValue("Integer", LIMIT_UEBERHANG_2A, "Ueberhang_2A")

        ' FALSE is stored as text here, while OK_Button_Click passes the check boxes' Checked
        ' values. Both are read back through the Boolean tag.
        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_HA_2A")
        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_VA_2A")
        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_Mind_VA_2A")
        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_GG_2A")
        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_Ueberhang_2A")


        '3Achser
        NewAppPropertyBag.AddValue("Integer", LIMIT_HA_3A, "HA_3A")
        NewAppPropertyBag.AddValue("Integer", LIMIT_VA_3A, "VA_3A")
        NewAppPropertyBag.AddValue("Integer", LIMIT_VA_MIND_3A, "Mind_VA_3A")
        NewAppPropertyBag.AddValue("Integer", LIMIT_GG_3A, "GG_3A")
        NewAppPropertyBag.AddValue("Integer", LIMIT_UEBERHANG_3A, "Ueberhang_3A")

        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_HA_3A")
        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_VA_3A")
        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_Mind_VA_3A")
        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_GG_3A")
        NewAppPropertyBag.AddValue("Boolean", "FALSE", "Check_Ueberhang_3A")


        ' persist the contents
        NewAppPropertyBag.SaveContentsToFile(SettingsPath)

    End Sub

    '***************** Firmenlogo **********************
    Private Sub ButtonLogo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonLogo.Click
        ' Opens the file picker. On a choice, it loads and shrinks the image, replaces the preview
        ' and stores the path. Cancel leaves everything unchanged.
        Dim DateiName As String
        DateiName = Durchsuchen()
        If DateiName <> String.Empty Then
            Dim AusgangsBild As New Bitmap(DateiName)
            'Bitmap auf Vorschaubild anpassen, statt einfach zu skalieren
            Dim logo_angepasst As Bitmap = BildAnpassen(AusgangsBild, 150, 100)
            ' Same disposal rule as in Einstellungen_Load: the source bitmap is freed only when
            ' BildAnpassen made a new one.
            If logo_angepasst IsNot AusgangsBild Then AusgangsBild.Dispose()
            ' The old preview image is kept in a variable and disposed only after the new one is
            ' shown, so the PictureBox never holds a disposed image.
            Dim altesBild As Image = Vorschaubild.Image
            Vorschaubild.Image = logo_angepasst
            If altesBild IsNot Nothing Then altesBild.Dispose()
            PfadFirmenLogo.Text = DateiName
        End If

    End Sub

    ''' <summary>
    ''' Shows an image picker and returns the chosen full path, or an empty string when the dialog
    ''' is cancelled.
    ''' </summary>
    Private Function Durchsuchen() As String

        Dim PictureDialog As New OpenFileDialog
        Dim Ergebnis As String = ""
        Dim sbFilter As New StringBuilder

        With PictureDialog
            'bmp, gif, jpg, png

            sbFilter.Append("*.bmp,*.gif,*.jpg,*.png")
            ' The filter is display text, a pipe, then a semicolon-separated pattern list. This
            ' gives one entry that matches bmp, gif, jpg and png together.
            sbFilter.Append("|*.bmp")
            sbFilter.Append(";*.gif")
            sbFilter.Append(";*.jpg")
            sbFilter.Append(";*.png")
            .Filter = sbFilter.ToString
            .FilterIndex = 1
            .RestoreDirectory = True
            .Title = "Auswahl Firmenlogo"
            ' Starts in the folder of the current logo when one is set, otherwise in C:\.
            If Me.PfadFirmenLogo.Text <> String.Empty Then
                .InitialDirectory = Path.GetDirectoryName(Me.PfadFirmenLogo.Text)
            Else
                .InitialDirectory = "C:\"
            End If

            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                Return .FileName
            End If
        End With
        ' Reached only on cancel, returning the empty string that ButtonLogo_Click checks for.
        Return Ergebnis
    End Function


    ''' <summary>
    ''' Returns a thumbnail of b at w by h. A zero side is derived from the other while keeping the
    ''' aspect ratio. For a 200x100 image with w=0 and h=50: w=(50/100)*200=100. If both are zero,
    ''' the original size is used.
    ''' </summary>
    Public Function Thumbnail_Proportional(ByVal b As Bitmap, ByVal w As Integer, ByVal h As Integer) As Bitmap
        ' Thumbnail erzeugen und Seiten proportional halten.
        ' Wenn Breite oder Höhe mit 0 angegeben ist, wird Die Größe proportional ermittelt.
        ' b: zu konvertierendes Bild
        ' w: gewünschte Breite
        ' h: gewünschte Höhe

        If w = 0 And h = 0 Then
            w = b.Size.Width
            h = b.Size.Height
        ElseIf w = 0 Then
            ' Hinweis: Um eine reelle Zahl als Ergebnis zu bekommen
            ' muß mindestens ein Wert ein Double oder Single sein.
            w = (h / b.Size.Height) * b.Size.Width
        ElseIf h = 0 Then
            ' The / operator yields a Double, and assigning it to the Integer rounds to the
            ' nearest whole number, for example 66.6 to 67.
            h = (w / b.Size.Width) * b.Size.Height
        End If
        ' Zeichnung erzeugen und skalieren.
        'Wein auch immer .NET das Bild erzeugt, vermutlich mit fehlerhafter Farbtiefe, das jedoch [Throwar], 
        'wenn eine andere, als die Standardfarbtiefe von Windows (32bit) nicht unterstützt wird)
        Return b.GetThumbnailImage(w, h, Nothing, System.IntPtr.Zero)
    End Function

    ''' <summary>
    ''' Shrinks Zeichnung to fit within Breite by Hoehe, keeping its aspect ratio, and never
    ''' enlarges it. It returns the same object when it already fits, a new thumbnail otherwise, and
    ''' Nothing for a Nothing input.
    ''' </summary>
    Public Function BildAnpassen(ByVal Zeichnung As Bitmap, ByVal Breite As Integer, ByVal Hoehe As Integer) As Bitmap

        If Zeichnung IsNot Nothing Then
            Dim alteBreite As Integer
            Dim alteHoehe As Integer
            Dim neueBreite As Integer
            Dim neueHoehe As Integer
            alteBreite = Zeichnung.Width
            alteHoehe = Zeichnung.Height

            neueBreite = alteBreite
            neueHoehe = alteHoehe

            ' An image that already fits is returned unchanged. Callers compare references to
            ' decide whether to dispose the source.
            If alteBreite <= Breite And alteHoehe <= Hoehe Then
                'Bild hat die richtige Größe
                Return Zeichnung
            End If

            ' If too wide, it is first scaled to the target width. A 300x400 image into 150x100
            ' has factor 300/150=2, giving 150x200.
            If alteBreite > Breite Then

                neueBreite = alteBreite / (alteBreite / Breite)
                neueHoehe = alteHoehe / (alteBreite / Breite)
                alteBreite = neueBreite
                alteHoehe = neueHoehe
                ' If the height is still too large, it is scaled again by height. 150x200 has
                ' factor 200/100=2, giving a 75x100 result.
                If neueHoehe > Hoehe Then
                    Dim hilfe_Breite As Integer
                    Dim hilfe_Hoehe As Integer
                    hilfe_Hoehe = neueHoehe / (neueHoehe / Hoehe)
                    hilfe_Breite = neueBreite / (neueHoehe / Hoehe)
                    alteBreite = hilfe_Breite
                    alteHoehe = hilfe_Hoehe
                End If
                Return Zeichnung.GetThumbnailImage(alteBreite, alteHoehe, Nothing, Nothing)
            Else
                ' If only too tall, it is scaled to the target height. A 100x300 image into
                ' 150x100 has factor 3, giving 33x100 after rounding 33.3.
                If alteHoehe > Hoehe Then
                    neueBreite = alteBreite / (alteHoehe / Hoehe)
                    neueHoehe = alteHoehe / (alteHoehe / Hoehe)
                    alteBreite = neueBreite
                    alteHoehe = neueHoehe
                    If neueBreite > Breite Then
                        Dim hilfe_Breite As Integer
                        Dim hilfe_Hoehe As Integer
                        hilfe_Hoehe = neueHoehe / (neueHoehe / Breite)
                        hilfe_Breite = neueBreite / (neueHoehe / Breite)
                        alteBreite = hilfe_Breite
                        alteHoehe = hilfe_Hoehe
                    End If
                    Return Zeichnung.GetThumbnailImage(alteBreite, alteHoehe, Nothing, Nothing)
                End If
            End If
        End If
        ' Reached only when Zeichnung is Nothing, because every non-Nothing size returns earlier
        ' above.
        Zeichnung = Nothing
        Return Zeichnung
    End Function
End Class
