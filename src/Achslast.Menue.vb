' Handles the main window's menu and toolbar commands for a tabbed editor in which each tab holds
' one calculation control picked in the start dialog. Opening, saving and closing go through
' shared helpers such as DateiOeffnen, DateiSpeichern, SaveAll and SpeichernVorSchliessen.
' Creating a tab enables the save, print, export and close commands, and closing the last tab
' disables them again and brings back the empty grey background. The window title and the tab
' caption follow the active document's name.
Imports System.Drawing.Printing

Partial Public Class Achslast
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Selects each tab before asking so that SpeichernVorSchliessen and TabPageSchliessen act on
	''' that tab. An answer of OK or 1 closes the tab; 2 or any other answer stops the whole exit
	''' and leaves the form open.
	''' </summary>
	Private Sub Beenden(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BeendenToolStripMenuItem.Click
		Dim Antwort As Integer

		' Counting down from the last page means removing the selected page never shifts the
		' position of a page still to be visited.
		For index = RegisterKarte.TabPages.Count To 1 Step -1
			RegisterKarte.SelectedIndex = index - 1
			Antwort = SpeichernVorSchliessen()
			Select Case Antwort
				Case OK
					TabPageSchliessen()
				Case 1
					TabPageSchliessen()
				Case 2
					Exit Sub
				Case Else
					Exit Sub
			End Select
		Next
		' Reached only when every tab has been closed.
		Me.Close()
	End Sub

	Private Sub AboutFenster(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÜberAchslastToolStripMenuItem.Click
		Dim boxInfo As New InfoBox
		boxInfo.ShowDialog()
		boxInfo.Dispose()
	End Sub

	Private Sub MenueOpenStartDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeuToolStripMenuItem.Click
		OpenStartDialog()
	End Sub

	Private Sub MenueOpenEinstellungenDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EinstellungenToolStripMenuItem1.Click
		OpenEinstellungsDialog()
	End Sub

	Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ÖffnenToolStripMenuItem.Click, ToolStripButton3.Click
		Dim dateiname As String = ""
		Dim oeffnenmitKlick As Boolean = True

		' Passes True with an empty name, while the recent-file handler passes False together with
		' a stored path.
		DateiOeffnen(oeffnenmitKlick, dateiname)
	End Sub

	''' <summary>
	''' ToString on a menu item returns its Text, so the item that was clicked is found by comparing
	''' Text values, and its full path is kept in Tag. If two entries show the same text, the first
	''' matching case wins.
	''' </summary>
	Private Sub OpenFileAusMenue(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRecent.Click, mnuRecent2.Click, mnuRecent3.Click, mnuRecent4.Click
		Dim oeffnenmitKlick As Boolean = False
		Dim mnuName As String = sender.ToString

		Select Case mnuName
			Case mnuRecent.Text
				' Opens the stored path only when the check returns False.
				If CheckObGleicheDateiSchonOffen(mnuRecent.Tag) = False Then
					DateiOeffnen(oeffnenmitKlick, mnuRecent.Tag)
				End If
			Case mnuRecent2.Text
				If CheckObGleicheDateiSchonOffen(mnuRecent2.Tag) = False Then
					DateiOeffnen(oeffnenmitKlick, mnuRecent2.Tag)
				End If
			Case mnuRecent3.Text
				If CheckObGleicheDateiSchonOffen(mnuRecent3.Tag) = False Then
					DateiOeffnen(oeffnenmitKlick, mnuRecent3.Tag)
				End If
			Case mnuRecent4.Text
				If CheckObGleicheDateiSchonOffen(mnuRecent4.Tag) = False Then
					DateiOeffnen(oeffnenmitKlick, mnuRecent4.Tag)
				End If
		End Select
	End Sub

	''' <summary>
	''' Shows the full path held in Tag as the tooltip, refreshed each time the mouse enters an
	''' entry.
	''' </summary>
	Private Sub GeoeffneteFilesSchreibeToolTip(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRecent.MouseEnter, mnuRecent2.MouseEnter, mnuRecent3.MouseEnter, mnuRecent4.MouseEnter
		Dim mnuName As String = sender.ToString

		Select Case mnuName
			Case mnuRecent.Text
				mnuRecent.ToolTipText = mnuRecent.Tag
			Case mnuRecent2.Text
				mnuRecent2.ToolTipText = mnuRecent2.Tag
			Case mnuRecent3.Text
				mnuRecent3.ToolTipText = mnuRecent3.Tag
			Case mnuRecent4.Text
				mnuRecent4.ToolTipText = mnuRecent4.Tag
		End Select
	End Sub

	Private Sub SaveFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton4.Click
		Dim SaveUnderDialog As Boolean = False

		' This toolbar button and the Speichern menu item both pass False; only Speichern unter
		' passes True.
		DateiSpeichern(SaveUnderDialog)
	End Sub

	Private Sub MenueAlleSpeichern(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlleSpeichernToolStripMenuItem.Click
		SaveAll()
	End Sub

	Private Sub ToolStartDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
		OpenStartDialog()
	End Sub

	Private Sub ToolSaveFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernToolStripMenuItem.Click
		Dim SaveUnderDialog As Boolean = False

		DateiSpeichern(SaveUnderDialog)
	End Sub

	Private Sub ToolAlleSpeichern(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
		SaveAll()
	End Sub

	Private Sub ToolDateiSpeichernUnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeichernUnterToolStripMenuItem.Click
		Dim SaveUnderDialog As Boolean = True

		DateiSpeichern(SaveUnderDialog)
	End Sub

	Private Sub ToolOpenEinstellungenDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
		OpenEinstellungsDialog()
	End Sub

	Private Sub OpenStartDialog()
		Dim Selektion As Integer = 0

		Dim dialog As New StartDialog
		' The chosen calculation type is read only when the dialog returns OK, but the dialog is
		' disposed in every case.
		If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
			Selektion = dialog.SetBerechnungsArt
			ErzeugeNeueTabPage(Selektion)
		End If
		dialog.Dispose()
	End Sub

	Private Sub OpenEinstellungsDialog()
		Dim dialog As New EinstellungenDialog
		If dialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
		End If
		dialog.Dispose()
	End Sub

	Private Sub CloseTab(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SchliessenToolStripMenuItem.Click, CloseButton.Click
		Dim Antwort As Integer
		Antwort = SpeichernVorSchliessen()
		' With no Case Else, an answer of 2 or any other value leaves the tab open.
		Select Case Antwort
			Case OK
				TabPageSchliessen()
			Case 1
				TabPageSchliessen()
			Case 2
				Exit Sub
		End Select
	End Sub

	Private Sub TabPageSchliessen()
		Dim tpage As New TabPage
		Dim tcount As Integer

		tpage = RegisterKarte.SelectedTab
		tcount = RegisterKarte.TabPages.Count
		' Mono's TabControl throws when the removed page holds the focus.
		Me.ActiveControl = RegisterKarte
		' For the last page, the code hides the tab control and close button, restores the grey
		' background and image, writes the title with no document name and disables every document
		' command.
		If tcount <= 1 Then
			Me.BackColor = Color.FromArgb(128, 128, 128)
			RegisterKarte.TabPages.Remove(tpage)
			CloseButton.Visible = False
			RegisterKarte.Visible = False
			Me.BackgroundImage = img
			SchreibeTitelInHauptfenster("")
			ToolStripButton4.Enabled = False
			ToolStripButton5.Enabled = False
			DruckenToolStripMenuItem.Enabled = False
			AlsPDFExportierenToolStripMenuItem.Enabled = False
			SpeichernToolStripMenuItem.Enabled = False
			SpeichernUnterToolStripMenuItem.Enabled = False
			SchliessenToolStripMenuItem.Enabled = False
			AlleSpeichernToolStripMenuItem.Enabled = False
		Else
			' After the removal, the code selects the rightmost remaining tab rather than a
			' neighbour, and the title comes from that tab's Name.
			RegisterKarte.TabPages.Remove(tpage)
			tcount = RegisterKarte.TabPages.Count
			RegisterKarte.SelectTab(tcount - 1)
			SchreibeTitelInHauptfenster(RegisterKarte.SelectedTab.Name)
		End If
		' Disposing the page also disposes the calculation control it contains.
		tpage.Dispose()
	End Sub

	''' <summary>
	''' Values 0 to 11 create the two-axle variants and 12 to 23 create the three-axle ones in the
	''' same order, offset by 12; for example, 15 gives Control_3Achs_Heckkran, the counterpart of
	''' 3. The value 666, and any other value, returns without adding a tab.
	''' </summary>
	Private Sub ErzeugeNeueTabPage(ByVal Berechnungsart As Integer)
		Dim Bezeichnung As String
		Dim Mindestgroesse As New Point
		Dim Zeichenflaeche As New UserControl
		Dim neueTabPage As New TabPage
		Dim iResWidth As Integer
		Dim iResHeight As Integer

		Select Case Berechnungsart
			Case Is = 0
				Zeichenflaeche = New Control_2Achs_Normal
			Case Is = 1
				Zeichenflaeche = New Control_2Achs_SELLAVIO
			Case Is = 2
				Zeichenflaeche = New Control_2Achs_Unterfalt
			Case Is = 3
				Zeichenflaeche = New Control_2Achs_Heckkran
			Case Is = 4
				Zeichenflaeche = New Control_2Achs_Frontkran
			Case Is = 5
				Zeichenflaeche = New Control_2Achs_Kuehl
			Case Is = 6
				Zeichenflaeche = New Control_2Achs_Kuehl_SELLAVIO
			Case Is = 7
				Zeichenflaeche = New Control_2Achs_Kuehl_Unterfalt
			Case Is = 8
				Zeichenflaeche = New Control_2Achs_Front_SELLAVIO
			Case Is = 9
				Zeichenflaeche = New Control_2Achs_Front_Unterfalt
			Case Is = 10
				Zeichenflaeche = New Control_2Achs_Sattel
			Case Is = 11
				Zeichenflaeche = New Control_2Achs_Sattel_Front
			Case Is = 12
				Zeichenflaeche = New Control_3Achs_Normal
			Case Is = 13
				Zeichenflaeche = New Control_3Achs_SELLAVIO
			Case Is = 14
				Zeichenflaeche = New Control_3Achs_Unterfalt
			Case Is = 15
				Zeichenflaeche = New Control_3Achs_Heckkran
			Case Is = 16
				Zeichenflaeche = New Control_3Achs_Frontkran
			Case Is = 17
				Zeichenflaeche = New Control_3Achs_Kuehl
			Case Is = 18
				Zeichenflaeche = New Control_3Achs_Kuehl_SELLAVIO
			Case Is = 19
				Zeichenflaeche = New Control_3Achs_Kuehl_Unterfalt
			Case Is = 20
				Zeichenflaeche = New Control_3Achs_Front_SELLAVIO
			Case Is = 21
				Zeichenflaeche = New Control_3Achs_Front_Unterfalt
			Case Is = 22
				Zeichenflaeche = New Control_3Achs_Sattel
			Case Is = 23
				Zeichenflaeche = New Control_3Achs_Sattel_Front
			Case Is = 666
				Exit Sub
			Case Else
				Exit Sub
		End Select
		Bezeichnung = "Unbenannt"
		SchreibeTitelInHauptfenster(Bezeichnung)
		neueTabPage = New TabPage(Bezeichnung)
		' Once the tab page is smaller than 990 by 660 pixels, AutoScroll adds scrollbars instead
		' of shrinking the drawing.
		Mindestgroesse.X = 990
		Mindestgroesse.Y = 660
		Me.BackgroundImage = Nothing
		Me.BackColor = Color.FromName("ControlLight")
		RegisterKarte.Visible = True
		RegisterKarte.TabPages.Add(neueTabPage)
		neueTabPage.Controls.Add(Zeichenflaeche)
		Zeichenflaeche.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right Or AnchorStyles.Top

		' The size is read only after the page has been added to the tab control, so the control
		' starts out filling the page, and the anchors then keep it filling the page as the window
		' resizes.
		iResWidth = neueTabPage.Width
		iResHeight = neueTabPage.Height
		Zeichenflaeche.Width = iResWidth
		Zeichenflaeche.Height = iResHeight

		Zeichenflaeche.AutoScroll = True
		Zeichenflaeche.AutoScrollMinSize = Mindestgroesse
		neueTabPage.BorderStyle = BorderStyle.None
		RegisterKarte.SelectedTab = neueTabPage
		' TabPageSchliessen reads this Name for the window title when it switches to this tab.
		RegisterKarte.SelectedTab.Name = "Unbenannt"
		CloseButton.Visible = True
		ToolStripButton4.Enabled = True
		ToolStripButton5.Enabled = True
		DruckenToolStripMenuItem.Enabled = True
		AlsPDFExportierenToolStripMenuItem.Enabled = True
		SpeichernToolStripMenuItem.Enabled = True
		SpeichernUnterToolStripMenuItem.Enabled = True
		AlleSpeichernToolStripMenuItem.Enabled = True
		SchliessenToolStripMenuItem.Enabled = True
	End Sub

	''' <summary>
	''' An empty title gives just "AXLE-LOAD 2.0". A title such as "Kipper" gives "AXLE-LOAD 2.0 -
	''' (Kipper)".
	''' </summary>
	Private Sub SchreibeTitelInHauptfenster(ByVal Titel As String)
		Dim versions As String = "AXLE-LOAD 2.0"
		Dim AddText As String

		If Titel.Length = 0 Then
			Me.Text = Titel + versions
		Else
			AddText = " - (" + Titel + ")"
			Me.Text = versions + AddText
		End If
	End Sub

	Private Sub SchreibeRegisterkartenBeschriftung(ByVal Titel As String)
		Dim strSplittStrings() As String
		Dim Filename As String = Titel

		' Keeps the text after the last backslash and cuts it at the last dot, so
		' "C:\Daten\Kipper.xml" becomes "Kipper".
		strSplittStrings = Filename.Split("\")
		Filename = strSplittStrings(strSplittStrings.Length - 1)
		Filename = Filename.Substring(0, Filename.LastIndexOf("."))
		RegisterKarte.SelectedTab.Text = BehandleZuLangeDateinamen(Filename)
	End Sub

	''' <summary>
	''' A name longer than 9 characters keeps its first 9 characters plus "..."; for example,
	''' "Sattelzug01" (11 characters) becomes "Sattelzug...". Shorter names are returned unchanged.
	''' </summary>
	Private Function BehandleZuLangeDateinamen(ByVal Titel As String)

		If Titel.Length > 9 Then
			Titel = Titel.Substring(0, 9)
			Titel = Titel + "..."
		End If
		Return (Titel)
	End Function

End Class
