' Opens print previews for the various axle-load form layouts: each preview routine sets the
' shared page counter iCurrPage to zero and then shows one PrintDocument in a maximized modal
' PrintPreviewDialog. Four lookup helpers search the controls on the currently selected tab page
' breadth-first, by control name. They return a text box's text, a label's text, the label itself
' or a picture box's image. Dateieindung_Erzeugen registers the .axl extension under
' HKEY_CLASSES_ROOT so that Explorer starts Achslastberechnung.exe with the clicked file.
' DateiUeberClickOeffnen checks the command-line arguments for such files and opens each one that
' is not already open.
Option Strict Off
Option Explicit On

Imports System.Drawing.Printing
Imports PdfSharp.Pdf
Imports System.IO
Imports Microsoft.Win32

Partial Public Class Achslast
	Inherits System.Windows.Forms.Form

	'-------------------------------------------

	'PrinterPreview-Aufrufe------------------------

	'Normal-Achslast-Formular--------------------
	''' <summary>
	''' Each preview opens a modal, maximized dialog owned by this form and returns only after the
	''' dialog is closed. The variants below differ only in the PrintDocument they show.
	''' </summary>
	Private Sub PrinterPreview2ANormal()
		' iCurrPage is shared with code outside this method and is set to zero before the dialog
		' renders the document, so each preview starts from a freshly reset counter instead of a
		' value left by an earlier preview or print.
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2ANormal
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			' ShowDialog blocks until the user closes the preview, so the Dispose below runs only
			' after the document has been rendered and viewed.
			.ShowDialog(Me)
		End With
		' The dialog is created anew on every call, so it is disposed here; the PrintDocument
		' assigned to it is a form field and is used again by later previews.
		PPV.Dispose()

	End Sub

	'SELLAVIO-Achslast-Formular--------------------
	Private Sub PrinterPreview2ALBW()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2ALBW
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Unterfalt-Achslast-Formular--------------------
	Private Sub PrinterPreview2AUnterfalt()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2AUnterfalt
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Heckkran-Achslast-Formular--------------------
	Private Sub PrinterPreview2AHeckkran()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2AHeckkran
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Frontkran-Achslast-Formular--------------------
	Private Sub PrinterPreview2AFrontkran()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2AFrontkran
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Kühlkoffer-Achslast-Formular--------------------
	Private Sub PrinterPreview2AKuehl()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2AKuehl
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Kühlkoffer-SELLAVIO-Achslast-Formular--------------------
	Private Sub PrinterPreview2AKuehlSELLAVIO()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2AKuehlSELLAVIO
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Kühlkoffer-Unterfalt-Achslast-Formular--------------------
	Private Sub PrinterPreview2AKuehlUnterfalt()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2AKuehlUnterfalt
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Unterfalt-Achslast-Formular--------------------
	Private Sub PrinterPreview2AFrontUnterfalt()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2AFrontUnterfalt
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'SELLAVIO-Achslast-Formular--------------------
	Private Sub PrinterPreview2AFrontSELLAVIO()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2AFrontSELLAVIO
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Sattel-Achslast-Formular================================
	Private Sub PrinterPreview2ASattel()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2ASattel
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Sattel-Front-Achslast-Formular================================
	Private Sub PrinterPreview2ASattelFront()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument2ASattelFront
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'--------------------------------------------------------------------------------------------------------
	'Normal-Achslast-Formular--------------------
	''' <summary>
	''' From here on come the three-axle forms, following the same pattern as the two-axle previews
	''' above.
	''' </summary>
	Private Sub PrinterPreview3ANormal()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3ANormal
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub
	'Unterfalt-Achslast-Formular--------------------
	Private Sub PrinterPreview3AUnterfalt()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3AUnterfalt
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub
	'SELLAVIO-Achslast-Formular--------------------
	Private Sub PrinterPreview3ALBW()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3ALBW
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub
	'Heckkran-Achslast-Formular--------------------
	Private Sub PrinterPreview3AHeckkran()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3AHeckkran
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Kühlkoffer-Achslast-Formular--------------------
	Private Sub PrinterPreview3AKuehl()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3AKuehl
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub
	'Frontkran-Achslast-Formular--------------------
	Private Sub PrinterPreview3AFrontkran()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3AFrontkran
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Kühlkoffer-SELLAVIO-Achslast-Formular--------------------
	Private Sub PrinterPreview3AKuehlSELLAVIO()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3AKuehlSELLAVIO
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Kühlkoffer-Unterfalt-Achslast-Formular--------------------
	Private Sub PrinterPreview3AKuehlUnterfalt()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3AKuehlUnterfalt
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub
	'SELLAVIO-Achslast-Formular--------------------
	Private Sub PrinterPreview3AFrontSELLAVIO()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3AFrontSELLAVIO
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub
	'Unterfalt-Achslast-Formular--------------------
	Private Sub PrinterPreview3AFrontUnterfalt()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3AFrontUnterfalt
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub
	'Sattel-Achslast-Formular--------------------
	Private Sub PrinterPreview3ASattel()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3ASattel
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub
	'Sattel-Front-Achslast-Formular--------------------
	Private Sub PrinterPreview3ASattelFront()
		iCurrPage = 0
		Dim PPV As New System.Windows.Forms.PrintPreviewDialog

		With PPV
			.Document = PrintDocument3ASattelFront
			.WindowState = FormWindowState.Maximized
			.UseAntiAlias = True

			.ShowDialog(Me)
		End With
		PPV.Dispose()

	End Sub

	'Diverse Drucksub-Helfer============================================================================
	Private Function PrintGetTextBox(ByVal TextBoxName As String) As String
		'gibt den Text einer TextBox zurück. Basis ist das aktuelle Register
		Dim Control2Do As New Collections.Generic.List(Of System.Windows.Forms.Control)
		Dim aktControl As Control
		Dim aktTextBox As TextBox

		' The search starts at the selected tab, so controls on other tab pages are never found.
		' If no tab is selected, SelectedTab is Nothing and reading its Controls in the loop
		' throws.
		Control2Do.Add(CType(RegisterKarte.SelectedTab, Control))
		' Stays the result when no text box matches, so a missing control cannot be told apart
		' from an empty text box.
		PrintGetTextBox = ""

		' Control2Do works as a queue: the first element is removed and its children are appended,
		' giving a breadth-first walk. If two nested controls share a name, the one nearer the tab
		' page is returned first.
		While Control2Do.Count <> 0
			'Ausgangs-Control herausholen
			aktControl = Control2Do(0)
			Control2Do.RemoveAt(0)
			'von diesem Control aus alle weiteren heraussuchen
			For Each tmpControl As Control In aktControl.Controls
				' Children are queued before the current control is tested, which has no effect on
				' the result because the method returns as soon as it finds a match.
				Control2Do.Add(tmpControl)
			Next

			'Prüfen, ob Eingangs-Control eine TextBox ist 
			aktTextBox = TryCast(aktControl, TextBox)
			If aktTextBox Is Nothing = False Then
				' String.Compare without an ignore-case flag is case-sensitive, so a lookup for
				' "txtgewicht" does not find a box named "txtGewicht".
				If String.Compare(TextBoxName, aktTextBox.Name) = 0 Then
					Return aktTextBox.Text
				End If
			End If
		End While

		Return PrintGetTextBox
	End Function

	Private Function PrintGetLabel(ByVal LabelName As String) As String
		'gibt den Text eines Labels zurück. Basis ist das aktuelle Register
		Dim Control2Do As New Collections.Generic.List(Of System.Windows.Forms.Control)
		Dim aktControl As Control
		Dim aktLabel As Label

		Control2Do.Add(CType(RegisterKarte.SelectedTab, Control))
		' As with the text box lookup, an empty string means either that no label was found or
		' that the label's text is empty.
		PrintGetLabel = ""

		While Control2Do.Count <> 0
			'Ausgangs-Control herausholen
			aktControl = Control2Do(0)
			Control2Do.RemoveAt(0)
			'von diesem Control aus alle weiteren heraussuchen
			For Each tmpControl As Control In aktControl.Controls
				Control2Do.Add(tmpControl)
			Next

			'Prüfen, ob Eingang ein Label ist 
			aktLabel = TryCast(aktControl, Label)
			If aktLabel Is Nothing = False Then
				If String.Compare(LabelName, aktLabel.Name) = 0 Then
					Return aktLabel.Text
				End If
			End If
		End While

		Return PrintGetLabel
	End Function

	Private Function PrintGetLabelSelf(ByVal LabelName As String) As System.Windows.Forms.Label
		'gibt das Label als Objekt zurück. Basis ist das aktuelle Register
		Dim Control2Do As New Collections.Generic.List(Of System.Windows.Forms.Control)
		Dim aktControl As Control
		Dim aktLabel As System.Windows.Forms.Label

		' Nothing is the not-found result here, so callers must check for it before using the
		' returned label.
		PrintGetLabelSelf = Nothing

		Control2Do.Add(CType(RegisterKarte.SelectedTab, Control))
		While Control2Do.Count <> 0
			'Ausgangs-Control herausholen
			aktControl = Control2Do(0)
			Control2Do.RemoveAt(0)
			'von diesem Control aus alle weiteren heraussuchen
			For Each tmpControl As Control In aktControl.Controls
				Control2Do.Add(tmpControl)
			Next

			'Prüfen, ob Eingang ein Label ist 
			aktLabel = TryCast(aktControl, Label)
			If aktLabel Is Nothing = False Then
				If String.Compare(LabelName, aktLabel.Name) = 0 Then
					' Returns the control itself rather than its text, so the caller can read
					' other properties of the label, such as its font or position.
					Return aktLabel
				End If
			End If
		End While

		Return PrintGetLabelSelf
	End Function

	Private Function PrintGetPicture(ByVal PictureBoxName As String) As System.Drawing.Image
		'gibt das Picture zurück. Basis ist das aktuelle Register
		Dim Control2Do As New Collections.Generic.List(Of System.Windows.Forms.Control)
		Dim aktControl As Control
		Dim aktPicture As PictureBox
		Dim Zurückgeben As System.Drawing.Image

		' Nothing is returned both when no picture box matches and when the matching box has no
		' image assigned.
		Zurückgeben = Nothing

		Control2Do.Add(CType(RegisterKarte.SelectedTab, Control))

		While Control2Do.Count <> 0
			'Ausgangs-Control herausholen
			aktControl = Control2Do(0)
			Control2Do.RemoveAt(0)
			'von diesem Control aus alle weiteren heraussuchen
			For Each tmpControl As Control In aktControl.Controls
				Control2Do.Add(tmpControl)
			Next

			'Prüfen, ob Eingangs-Control ein Picture ist 
			aktPicture = TryCast(aktControl, PictureBox)
			If aktPicture Is Nothing = False Then
				If String.Compare(PictureBoxName, aktPicture.Name) = 0 Then
					' Returns the image object held by the PictureBox, not a copy, so disposing it
					' would also affect the picture shown on the form.
					Return aktPicture.Image
				End If
			End If
		End While

		Return Zurückgeben
	End Function

#Region "Eigene Register-Dateiendung erzeugen"
    Private Function GetFileNameWithoutPath(ByVal path As String) As String
        ' gibt aus Dateiname mit vollem Pfad den Dateinamen ohne Pfad 
        Dim Zurückgabe As String = ""

        ' An empty path gives an empty result without splitting.
        If path <> "" Then
            Dim TempArray() As String
            ' Only backslashes separate the parts, and the last part is taken: "C:\Daten\plan.axl"
            ' gives "plan.axl", a name without a backslash comes back unchanged, and a path ending
            ' in "\" gives "".
            TempArray = path.Split(CType("\", Char))

            'Jetzt noch den letzten Wert holen
            Zurückgabe = TempArray(TempArray.Length - 1)
        End If

        Return Zurückgabe
    End Function
    Private Sub Dateieindung_Erzeugen()
        'Aktuelles Directory holen
        Dim aktDir As String = System.AppDomain.CurrentDomain.BaseDirectory

        ' BaseDirectory is joined directly with the executable name, so a separator is added here
        ' if it is missing.
        If aktDir.EndsWith("\") = False Then
            aktDir += "\"
        End If

        ' The command points to Achslastberechnung.exe in the base directory, whatever the name of
        ' the running executable is.
        aktDir += "Achslastberechnung.exe"

        Dim regKey As Microsoft.Win32.RegistryKey
        ' CreateSubKey opens the key if it already exists, so running this again overwrites the
        ' same values. Writing under HKEY_CLASSES_ROOT throws if the process lacks permission, and
        ' nothing here catches that.
        regKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey("Axle-Load-Dat")
        ' Passing Nothing as the name sets the key's default value, which Explorer shows as the
        ' file type description.
        regKey.SetValue(Nothing, "Axle-Load-Datei")

        Dim subKey As Microsoft.Win32.RegistryKey
        subKey = regKey.CreateSubKey("DefaultIcon")
        subKey.SetValue(Nothing, System.AppDomain.CurrentDomain.BaseDirectory & "axl_icon.ICO", Microsoft.Win32.RegistryValueKind.String)

        subKey = regKey.CreateSubKey("shell\open\command")
        ' Explorer replaces %1 with the clicked file's path. The quotes around it make a path with
        ' spaces arrive as a single command-line argument.
        subKey.SetValue(Nothing, aktDir & " " & Chr(34) & "%1" & Chr(34))

        'Extension "AXL"
        regKey = Microsoft.Win32.Registry.ClassesRoot.CreateSubKey(".axl")
        ' The default value of ".axl" names the "Axle-Load-Dat" key created above. That key
        ' already holds the icon and open command by the time this link is written.
        regKey.SetValue(Nothing, "Axle-Load-Dat")
    End Sub

    Public Sub DateiUeberClickOeffnen()
        'Eventuell Datei beim Start öffnen (Click im Explorer)
        Dim aktArgument As String
        Dim FileExt As String
        Dim Temp() As String

        ' GetCommandLineArgs also returns the program's own path as its first element, and that
        ' element goes through the same extension test as the others.
        For Each aktArgument In System.Environment.GetCommandLineArgs
            'Überprüfen, ob Dateiendung "AXL" angegeben ist
            Temp = aktArgument.Split(CType(".", Char))

            ' The extension is the text after the last dot: "plan.v2.axl" gives "axl", and an
            ' argument without any dot yields the whole argument.
            FileExt = Temp(Temp.Length - 1)
            ' The comparison ignores case, so Plan.AXL matches the lowercase constant too.
            If String.Compare(DATEI_ENDUNG, FileExt, True) = 0 Then
                ' Each matching argument is handled on its own, so several files passed together
                ' are opened one after another. A file that is already open is skipped rather than
                ' loaded again.
                If CheckObGleicheDateiSchonOffen(aktArgument) = False Then
                    'Datei laden
                    DateiOeffnen(False, aktArgument)
                End If
            End If
        Next aktArgument
    End Sub
#End Region
End Class
