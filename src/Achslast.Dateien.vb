' Handles the main window's file work: the recent-files menu, saving the selected tab's inputs to
' a text file, saving all tabs, finding an already open file, tracking unsaved changes and asking
' to save on close. Each tab page's Name holds the file path, or a name ending in "Unbenannt" for
' a tab not yet saved, and the save routine, the title bar and the duplicate check all read it.
' Controls inside a tab are found by a breadth-first walk of its control tree, starting at
' RegisterKarte.SelectedTab and matching by control name. Several methods act only on the selected
' tab, so SaveAll, the duplicate check and the close handler move SelectedIndex from the last tab
' to the first to visit every page. A hidden-or-shown CheckBox named "CheckBoxSpeichern" on each
' tab serves as its unsaved flag: saving clears it, and the closing prompt reads it.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.runtime.interopservices
Imports System.IO

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "Recent Files"
    ''' <summary>
    ''' Fills the four recent-file menu items from the settings keys "1" to "4" under "AXLE-LOAD
    ''' 2.0" and RegAppSection. A missing key comes back as "" and hides its menu item. A non-empty
    ''' key sets the caption "&amp;n " plus a shortened path, where n is the key number and becomes
    ''' the accelerator, and stores the full path in Tag for opening.
    ''' </summary>
    Private Sub SetMenuRecentFiles()
        Dim Pfad As String
        Dim i As Integer
        ' strPfad receives the parts of the path split at "\", so its last element is the file
        ' name.
        Dim strPfad(0), strkurzPfad As String

        i = 1
        Do
            Pfad = GetSetting("AXLE-LOAD 2.0", RegAppSection, CStr(i), "")   ' Read value
            strkurzPfad = Pfad
            ' Only paths longer than 30 characters are shortened, and the result depends on the
            ' file name's length. 25 to 29 characters shows the name alone. Over 30 keeps the
            ' first 27 characters plus "...", which gives 30. Any other length, including exactly
            ' 30, shows the first three path characters plus "..\" and the name. For example,
            ' "C:\Projekte\Kunden\Archiv\Fahrzeug.axl" (38 characters, name 12) becomes
            ' "C:\..\Fahrzeug.axl".
            If strkurzPfad.Length > 30 AndAlso Pfad.Length > 30 Then
                strPfad = strkurzPfad.Split("\")
                Dim letzterEintrag As String = strPfad(strPfad.Length - 1)
                If letzterEintrag.Length > 24 And letzterEintrag.Length < 30 Then
                    strkurzPfad = letzterEintrag
                ElseIf letzterEintrag.Length > 30 Then
                    strkurzPfad = letzterEintrag.Substring(0, 27) & "..."
                Else
                    letzterEintrag = strkurzPfad.Substring(0, 3) & "..\"
                    letzterEintrag = letzterEintrag & strPfad(strPfad.Length - 1)
                    strkurzPfad = letzterEintrag
                End If
            End If
            Select Case i
                Case 1
                    ' The full, unshortened path goes into Tag, so the caption can be abbreviated
                    ' without losing the file to open.
                    If Not Pfad = "" Then
                        mnuRecent.Text = "&" & i & " " & strkurzPfad
                        mnuRecent.Tag = Pfad
                        mnuRecent.Visible = True

                    Else
                        mnuRecent.Visible = False
                    End If
                Case 2
                    If Not Pfad = "" Then
                        mnuRecent2.Text = "&" & i & " " & strkurzPfad
                        mnuRecent2.Tag = Pfad
                        mnuRecent2.Visible = True
                    Else
                        mnuRecent2.Visible = False
                    End If
                Case 3
                    If Not Pfad = "" Then
                        mnuRecent3.Text = "&" & i & " " & strkurzPfad
                        mnuRecent3.Tag = Pfad
                        mnuRecent3.Visible = True
                    Else
                        mnuRecent3.Visible = False
                    End If
                Case 4
                    If Not Pfad = "" Then
                        mnuRecent4.Text = "&" & i & " " & strkurzPfad
                        mnuRecent4.Tag = Pfad
                        mnuRecent4.Visible = True
                    Else
                        mnuRecent4.Visible = False
                    End If
                Case Else
                    Exit Sub
            End Select

            i = i + 1
        Loop While i < 5
    End Sub

    ''' <summary>
    ''' Writes the selected tab's inputs as a text file. The first line is Berechnungsart, followed
    ''' by one "key|text" line for each recognised TextBox. With MitDialog the target is the file
    ''' chosen in SaveFileDialog1, and a cancelled dialog returns before anything is written.
    ''' Without it the target is the tab's Name, so that Name must already hold a real path.
    ''' SpeichernUnter marks a Save As, which reloads the tab instead of relabelling it.
    ''' </summary>
    Private Sub SchreibeFileMitOderOhneDialog(ByVal Berechnungsart As String, ByVal MitDialog As Boolean, ByVal SpeichernUnter As Boolean)


        If MitDialog = True Then
            If SaveFileDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        End If
        ' objList is the work queue for the breadth-first walk over the tab's control tree.
        Dim objList As New List(Of Control)
        Dim aktControl As Control
        Dim txt As TextBox
        Dim objWriter As StreamWriter
        If MitDialog = True Then
            objWriter = New StreamWriter(SaveFileDialog1.FileName)
        Else
            ' Name is used as the file path here; for a tab whose Name ends in "Unbenannt" this
            ' would create a file under that name.
            objWriter = New StreamWriter(RegisterKarte.SelectedTab.Name)
        End If

        'Schreibt die Berechnungsart als erstes in die Datei
        objList.Add(RegisterKarte.SelectedTab)
        ' The calculation type must be the first line, ahead of every key|text line.
        objWriter.Write(Berechnungsart)
        objWriter.WriteLine()
        'While loop to go through all objects
        While objList.Count <> 0
            'Grab the first object of the List
            aktControl = objList(0)
            'Remove the first object so we dont go through it twice
            objList.RemoveAt(0)
            'Add any children to the List
            For Each cont As Control In aktControl.Controls
                ' Children are appended to the back of the queue, so each level of nesting is
                ' written before the next. The line order in the file therefore follows the
                ' control tree, not the order of the ElseIf chain below.
                objList.Add(cont)
            Next

            ' Only TextBoxes are written. Other controls are just walked through, and TextBoxes
            ' whose names are not in this chain are skipped without output.
            txt = TryCast(aktControl, TextBox)

            If txt IsNot Nothing Then
                ' String.Compare without an ignore-case argument compares case-sensitively, so a
                ' control named "textDatum" would not be saved.
                If String.Compare("TextDatum", txt.Name) = 0 Then
                    objWriter.Write("Datum" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextKunde", txt.Name) = 0 Then
                    objWriter.Write("Kunde" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextFzg", txt.Name) = 0 Then
                    objWriter.Write("Fzg-Typ" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextAufbauArt", txt.Name) = 0 Then
                    objWriter.Write("Aufbau-Art" & "|" & txt.Text)
                    objWriter.WriteLine()


                    'Fahrzeugdaten
                ElseIf String.Compare("TextZulVA", txt.Name) = 0 Then
                    objWriter.Write("Zul-VA" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextZulHA", txt.Name) = 0 Then
                    objWriter.Write("Zul-HA" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextZulHA2", txt.Name) = 0 Then
                    objWriter.Write("Zul-HA2" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextZulGG", txt.Name) = 0 Then
                    objWriter.Write("Zul-GG" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextLeerVA", txt.Name) = 0 Then
                    objWriter.Write("Leer-VA" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextLeerHA", txt.Name) = 0 Then
                    objWriter.Write("Leer-HA" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextLeerGG", txt.Name) = 0 Then
                    objWriter.Write("Leer-GG" & "|" & txt.Text)
                    objWriter.WriteLine()

                    'Fahrerdaten
                ElseIf String.Compare("TextFahrerBeschreibung", txt.Name) = 0 Then
                    objWriter.Write("Fahrer-Beschreibung" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextFahrerGewicht", txt.Name) = 0 Then
                    objWriter.Write("Fahrer-Gewicht" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextFahrerX1", txt.Name) = 0 Then
                    objWriter.Write("Fahrer-X1" & "|" & txt.Text)
                    objWriter.WriteLine()


                    'Zusatzgeräte
                ElseIf String.Compare("TextBeschreibung1", txt.Name) = 0 Then
                    objWriter.Write("Beschreibung1" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextBeschreibungGew1", txt.Name) = 0 Then
                    objWriter.Write("Beschreibung1-Gew" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextBeschreibung1X1", txt.Name) = 0 Then
                    objWriter.Write("Beschreibung1-X1" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextBeschreibung2", txt.Name) = 0 Then
                    objWriter.Write("Beschreibung2" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextBeschreibungGew2", txt.Name) = 0 Then
                    objWriter.Write("Beschreibung2-Gew" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextBeschreibung2X1", txt.Name) = 0 Then
                    objWriter.Write("Beschreibung2-X1" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextBeschreibung3", txt.Name) = 0 Then
                    objWriter.Write("Beschreibung3" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextBeschreibungGew3", txt.Name) = 0 Then
                    objWriter.Write("Beschreibung3-Gew" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextBeschreibung3X1", txt.Name) = 0 Then
                    objWriter.Write("Beschreibung3-X1" & "|" & txt.Text)
                    objWriter.WriteLine()

                ElseIf String.Compare("TextKuehlGeraet", txt.Name) = 0 Then
                    objWriter.Write("Kuehl-Typ" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextKuehlGewicht", txt.Name) = 0 Then
                    objWriter.Write("Kuehl-Gew" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextKuehl_A", txt.Name) = 0 Then
                    objWriter.Write("Kuehl-A" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextSELLAVIO", txt.Name) = 0 Then
                    objWriter.Write("SELLAVIO-Typ" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextSELLAVIOGewicht", txt.Name) = 0 Then
                    objWriter.Write("SELLAVIO-Gew" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextSELLAVIO_A", txt.Name) = 0 Then
                    objWriter.Write("SELLAVIO-A" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextSELLAVIO_Y", txt.Name) = 0 Then
                    objWriter.Write("SELLAVIO-Y" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextKran", txt.Name) = 0 Then
                    objWriter.Write("Kran-Typ" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextKranGewicht", txt.Name) = 0 Then
                    objWriter.Write("Kran-Gew" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextKran_A", txt.Name) = 0 Then
                    objWriter.Write("Kran-A" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextKran_Y", txt.Name) = 0 Then
                    objWriter.Write("Kran-Y" & "|" & txt.Text)
                    objWriter.WriteLine()


                ElseIf String.Compare("TextAufbauGew", txt.Name) = 0 Then
                    objWriter.Write("Aufbau-Gew" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextAufbauLaenge", txt.Name) = 0 Then
                    objWriter.Write("Aufbau-Laenge" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextAufbauZ", txt.Name) = 0 Then
                    objWriter.Write("Aufbau-Z" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextAufbauWB", txt.Name) = 0 Then
                    objWriter.Write("Aufbau-WB" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextAufbauWB2", txt.Name) = 0 Then
                    objWriter.Write("Aufbau-WB2" & "|" & txt.Text)
                    objWriter.WriteLine()
                ElseIf String.Compare("TextTheoRadstand", txt.Name) = 0 Then
                    objWriter.Write("WB-Theo" & "|" & txt.Text)
                    objWriter.WriteLine()

                ElseIf String.Compare("TextCheckedBerechnung", txt.Name) = 0 Then
                    ' The name says button, but the value stored under "Button-Berechnung" is the
                    ' text of the TextBox TextCheckedBerechnung.
                    objWriter.Write("Button-Berechnung" & "|" & txt.Text)
                    objWriter.WriteLine()

                End If
            End If
        End While
        ' Closing the writer flushes the buffered lines to disk before the tab is reopened or
        ' relabelled below.
        objWriter.Close()
        objWriter = Nothing
        If SpeichernUnter = True Then
            ' A Save As onto a name with the known extension closes the current tab and opens the
            ' just-written file in a fresh one. The method then returns, so caption, title and
            ' flag come from reopening. For example, "C:\a.axl" saved as "C:\b.axl" ends with only
            ' b.axl open.
            If GibtsSchonEinenDateinamen() = True Then
                TabPageSchliessen()
                DateiOeffnen(False, SaveFileDialog1.FileName)

                Exit Sub
            End If

        End If


        If MitDialog = True Then
            ' After a dialog save the chosen path becomes the tab's Name, so later saves without a
            ' dialog go to the same file.
            SchreibeRegisterkartenBeschriftung(SaveFileDialog1.FileName)
            RegisterKarte.SelectedTab.Name = SaveFileDialog1.FileName

            'Ansonsten ändert er nur einen Namen auf der Registerkarte
            'Dies muss bei speichern ohne Dialog nicht nocheinmal getan werden
        Else
            SchreibeRegisterkartenBeschriftung(RegisterKarte.SelectedTab.Name)
            ' Assigns the Name to itself, leaving it unchanged; only the caption and title are
            ' refreshed in this branch.
            RegisterKarte.SelectedTab.Name = RegisterKarte.SelectedTab.Name
        End If

        SchreibeTitelInHauptfenster(RegisterKarte.SelectedTab.Name)

        ' The tab's unsaved flag is cleared only after the file was written, so the close prompt
        ' no longer asks for this tab.
        SetSpeichernFlag(False)


    End Sub

    ''' <summary>
    ''' Saves every tab by selecting each in turn, because DateiSpeichern acts on the selected tab.
    ''' Pages run from the last index to the first, always as plain save rather than Save As. The
    ''' originally selected index is restored at the end.
    ''' </summary>
    Private Sub SaveAll()
        Dim aktuellerIndex As Integer = RegisterKarte.SelectedIndex
        Dim AnzahlSeiten As Integer = RegisterKarte.TabPages.Count
        Dim Speichernunter As Boolean = False

        While AnzahlSeiten <> 0
            RegisterKarte.SelectedIndex = AnzahlSeiten - 1

            DateiSpeichern(Speichernunter)
            AnzahlSeiten = AnzahlSeiten - 1
        End While
        RegisterKarte.SelectedIndex = aktuellerIndex
    End Sub

    ''' <summary>
    ''' Decides whether the selected tab already has a file of the program's type. True means it can
    ''' be saved without a dialog.
    ''' </summary>
    Public Function GibtsSchonEinenDateinamen() As Boolean
        Dim Trenner As String()
        Dim strDateiEndung As String
        ' Takes the text after the last "." of the tab Name. The compare for the extension ignores
        ' case: "Achse.axl" and "Achse.AXL" return True, "Unbenannt" or "x.Unbenannt" returns False.
        Dim str As String = RegisterKarte.SelectedTab.Name
        ' A Name without any "." splits into one element, so the whole name is compared as the
        ' extension.
        Trenner = str.Split(".")
        strDateiEndung = Trenner(Trenner.Length - 1)
        If String.Compare(DATEI_ENDUNG, strDateiEndung, True) = 0 Then
            Return True
        ElseIf String.Compare("Unbenannt", strDateiEndung) = 0 Then
            Return False
        Else
            MessageBox.Show("Unbekannte Dateiendung")
            Return False
        End If

    End Function

    ''' <summary>
    ''' Shared, so it reaches the form through the Achslast default instance. It walks the tabs from
    ''' last to first looking for a Name equal to Pfad. On a match it leaves that tab selected,
    ''' shows its path in the title bar and returns True. Otherwise the earlier selection is
    ''' restored and False is returned.
    ''' </summary>
    Public Shared Function CheckObGleicheDateiSchonOffen(ByVal Pfad As String) As Boolean
        Dim i As Integer = Achslast.RegisterKarte.SelectedIndex
        Dim lastPage As Integer = Achslast.RegisterKarte.TabPages.Count
        While lastPage <> 0
            Achslast.RegisterKarte.SelectedIndex = lastPage - 1
            ' The path comparison is case-sensitive, so "C:\A.axl" and "c:\a.axl" count as
            ' different files.
            If String.Compare(Pfad, Achslast.RegisterKarte.SelectedTab.Name) = 0 Then
                Achslast.SchreibeTitelInHauptfenster(Pfad)
                Return True
            End If
            lastPage = lastPage - 1

        End While
        Achslast.RegisterKarte.SelectedIndex = i
        Return False
    End Function
    ''' <summary>
    ''' Sets the selected tab's unsaved flag by finding the CheckBox named "CheckBoxSpeichern" with
    ''' the same breadth-first walk. The walk stops at the first match, and a tab without that box
    ''' is left unchanged.
    ''' </summary>
    Public Sub SetSpeichernFlag(ByVal SollIch As Boolean)
        Dim objList As New List(Of Control)
        Dim aktControl As Control
        Dim chk As CheckBox

        objList.Add(RegisterKarte.SelectedTab)
        'While loop to go through all objects
        While objList.Count <> 0
            'Grab the first object of the List
            aktControl = objList(0)
            'Remove the first object so we dont go through it twice
            objList.RemoveAt(0)
            'Add any children to the List
            For Each cont As Control In aktControl.Controls
                objList.Add(cont)
            Next
            chk = TryCast(aktControl, CheckBox)
            If chk IsNot Nothing Then
                If String.Compare("CheckBoxSpeichern", chk.Name) = 0 Then
                    chk.Checked = SollIch
                    ' Returning here ends the walk; any deeper controls with the same name are not
                    ' touched.
                    Return
                End If

            End If
        End While
    End Sub

    ''' <summary>
    ''' Reads the selected tab's unsaved flag from its "CheckBoxSpeichern" box. If no such box
    ''' exists, the loop ends without a Return and the function yields Boolean's default, False, so
    ''' the tab counts as saved.
    ''' </summary>
    Public Function GetSpeichernFlag() As Boolean
        Dim objList As New List(Of Control)
        Dim aktControl As Control
        Dim chkSpeichern As CheckBox

        objList.Add(RegisterKarte.SelectedTab)
        'While loop to go through all objects
        While objList.Count <> 0
            'Grab the first object of the List
            aktControl = objList(0)
            'Remove the first object so we dont go through it twice
            objList.RemoveAt(0)
            'Add any children to the List
            For Each cont As Control In aktControl.Controls
                objList.Add(cont)
            Next
            chkSpeichern = TryCast(aktControl, CheckBox)
            If chkSpeichern IsNot Nothing Then
                If String.Compare("CheckBoxSpeichern", chkSpeichern.Name) = 0 Then
                    Return chkSpeichern.Checked
                End If

            End If
        End While
    End Function

    ''' <summary>
    ''' Asks whether to save the selected tab before closing, only if its unsaved flag is set. 0
    ''' means saved or nothing to save, 1 means close without saving and 2 means cancel;
    ''' Form1_Closing closes the tab for 0 and 1 and stops closing for anything else.
    ''' </summary>
    Public Function SpeichernVorSchliessen() As Integer
        If GetSpeichernFlag() = True Then
            Select Case MessageBox.Show("Änderungen in " & RegisterKarte.SelectedTab.Name & " speichern?", "AXLE-LOAD 2.0", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Exclamation)
                Case Windows.Forms.DialogResult.Yes
                    Dim kein_Speichern_unter As Boolean = False
                    ' A plain save, not Save As; the tab keeps its current file path.
                    DateiSpeichern(kein_Speichern_unter)
                    Return 0
                Case Windows.Forms.DialogResult.No
                    Return 1
                Case Windows.Forms.DialogResult.Cancel
                    Return 2
                Case Windows.Forms.DialogResult.Abort
                    MessageBox.Show("Was willst Du?")
                    Return 666
                Case Windows.Forms.DialogResult.Ignore
                    MessageBox.Show("Was willst Du?")
                    Return 666
                Case Else
                    MessageBox.Show("Was willst Du?")
                    Return 666
            End Select
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' A click on the tab strip shows the newly selected tab's Name, its file path, in the window
    ''' title.
    ''' </summary>
    Private Sub TabPageFocusChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RegisterKarte.Click
        SchreibeTitelInHauptfenster(RegisterKarte.SelectedTab.Name)
    End Sub

    ''' <summary>
    ''' Startup order matters: the startup dialog runs first, and if GESPERRT is set afterwards the
    ''' form closes before any other setup. Otherwise the window is prepared, a default settings.dat
    ''' is created if absent, the recent-files menu is filled and DateiUeberClickOeffnen runs last.
    ''' </summary>
    Private Sub Achslast_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load


        frmStartUpTrial.ShowDialog()

        If GESPERRT Then
            Me.Close()
            Exit Sub
        End If

        Dim Pfad As String
        Dim RegPfad As String
        Dateieindung_Erzeugen()


        ' The background image is kept in img after the form's colour is set.
        Me.BackColor = Color.FromArgb(128, 128, 128)
        img = Me.BackgroundImage
        Me.Text = "AXLE-LOAD 2.0"

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized

        RegPfad = AppDomain.CurrentDomain.BaseDirectory
        ' BaseDirectory may or may not end with "\"; the guard adds one so the file name joins
        ' cleanly, e.g. "C:\App" becomes "C:\App\settings.dat".
        If Not RegPfad.EndsWith("\") Then
            RegPfad = RegPfad & "\"
        End If
        RegPfad = RegPfad & "settings.dat"

        If Not IO.File.Exists(RegPfad) Then
            Dim Einstellungen As New EinstellungenDialog
            ' Only a missing settings.dat is replaced with defaults; an existing file is never
            ' overwritten here.
            Einstellungen.ErzeugeStandardEinstellungsFile(RegPfad)
        End If
        SetMenuRecentFiles()
        DateiUeberClickOeffnen()
    End Sub

    ''' <summary>
    ''' Goes through the tabs from the last index to the first, selecting each and asking whether to
    ''' save it. Answers 0 and 1 close that tab. Any other answer sets e.Cancel and returns at once,
    ''' so the form stays open with the remaining tabs, and tabs already closed stay closed.
    ''' </summary>
    Private Sub Form1_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Dim i As Integer = RegisterKarte.TabPages.Count
        Dim Antwort As Integer
        While i <> 0
            RegisterKarte.SelectedIndex = i - 1
            Antwort = SpeichernVorSchliessen()
            Select Case Antwort
                Case 0
                    TabPageSchliessen()

                Case 1
                    TabPageSchliessen()
                Case 2
                    e.Cancel = True
                    Return
                Case Else
                    e.Cancel = True
                    Return
            End Select
            i = i - 1
        End While

    End Sub

#End Region


    ''' <summary>
    ''' Clicks the selected tab's "ButtonStartCalc" button through PerformClick, found by the same
    ''' breadth-first walk. This runs the same calculation handler as a user click, and only the
    ''' first matching button is clicked.
    ''' </summary>
    Private Sub BerechnungsButtonDruecken()
        Dim objList As New List(Of Control)
        Dim aktControl As Control
        Dim btninit As Button


        objList.Add(RegisterKarte.SelectedTab)
        'While loop to go through all objects
        While objList.Count <> 0
            'Grab the first object of the List
            aktControl = objList(0)
            'Remove the first object so we dont go through it twice
            objList.RemoveAt(0)
            'Add any children to the List
            For Each cont As Control In aktControl.Controls
                objList.Add(cont)
            Next
            btninit = TryCast(aktControl, Button)
            If btninit IsNot Nothing Then
                If String.Compare("ButtonStartCalc", btninit.Name) = 0 Then
                    btninit.PerformClick()
                    Exit While
                End If
            End If
        End While
    End Sub

End Class
