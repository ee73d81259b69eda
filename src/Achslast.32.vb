Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Drawing.Printing
Imports System.Drawing.Drawing2D

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns the bare file name of a sheet title. "Unbenannt" comes back unchanged; anything else
    ''' loses everything up to the last backslash and everything from the last dot on. For example,
    ''' "C:\Daten\LKW 7.5t.axl" gives "LKW 7.5t".
    ''' </summary>
    Private Function GetPDFDateiNamen(Titel As String) As String
        ' Titel is used exactly as given, with no trimming, so " Unbenannt" with a leading space
        ' does not match the case below and is split and cut like any path.
        Dim Dateiname As String = Titel
        ' A Titel of Nothing does not equal "Unbenannt". It goes to the Case Else path, where
        ' Bezeichnung.Split throws NullReferenceException.
        Select Case Dateiname
            Case "Unbenannt"
                Return Dateiname
            Case Else
                Dim Bezeichnung As String = Dateiname
                ' Only backslashes separate folders here, so a title with forward slashes keeps
                ' its folder part.
                Dim Parts As String() = Bezeichnung.Split(New Char() {"\"c})
                ' Split always returns at least one element, so Parts.Length - 1 is never
                ' negative. For a title that ends in a backslash, however, the last element is
                ' empty, so the dot search below finds nothing.
                Dateiname = Parts(Parts.Length - 1)
                ' A name with no dot makes LastIndexOf return -1, and Substring then throws
                ' ArgumentOutOfRangeException.
                Dateiname = Dateiname.Substring(0, Dateiname.LastIndexOf("."))
                ' Only the last extension is removed. "Ordner\a.b.c" leaves "a.b.c" after the
                ' split, LastIndexOf gives 3, and Substring(0, 3) returns "a.b". A name whose only
                ' dot comes first, such as ".axl", gives index 0 and an empty result.
                Return Dateiname
        End Select
    End Function
    ''' <summary>
    ''' Tries to open the file exclusively with FileShare.None. Any other IOException counts as "in use",
    ''' but a missing file (FileNotFoundException) returns False.
    ''' UnauthorizedAccessException is not caught and reaches the caller.
    ''' </summary>
    Function FileInUse(ByVal FN As String) As Boolean
        ' The order of the Catch clauses matters. FileNotFoundException derives from IOException,
        ' so it has to come first, or the IOException clause would report a missing file as in
        ' use.
        Try
            ' FileShare.None asks for sole access, so the open fails with an IOException whenever
            ' any other handle to the file is open. FileAccess.Read means the check itself never
            ' needs write permission on the file.
            Using f As FileStream = File.Open(FN, FileMode.Open, FileAccess.Read, FileShare.None)
                f.Close()
                ' Returning inside the Using block still disposes the stream first. The exclusive
                ' handle is therefore gone before the caller acts on the False result.
                Return False
            End Using
        Catch fnfEx As FileNotFoundException
            ' Only a missing file arrives here. A missing folder raises
            ' DirectoryNotFoundException, which is an IOException but not a FileNotFoundException,
            ' so that case returns True in the next clause.
            Return False
        Catch ioEx As IOException
            ' Every other IOException ends here too, including PathTooLongException.
            ' ArgumentException for a malformed path and ArgumentNullException for Nothing are not
            ' IOExceptions, so they propagate to the caller the same way
            ' UnauthorizedAccessException does.
            Return True
        End Try
    End Function
    ''' <summary>
    ''' Every block runs, with no early exit. Controls.Find with an exact name plus the tab's Tag
    ''' acts as the layout test: when no control matches, indexing (0) throws, the empty Catch
    ''' swallows it and that print is skipped. If a tab held more than one of these controls, each
    ''' would print in this order.
    ''' </summary>
    Private Sub Drucken(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DruckenToolStripMenuItem.Click
        ' When the tab control has no selected tab, SelectedTab is Nothing. Every block then fails
        ' with a NullReferenceException that its own Catch swallows, so the click prints nothing
        ' and shows no message.
        Try
            ' searchAllChildren is False, so the control must sit directly on the tab page.
            ' Anything a Print method throws outside its own Try is also discarded here.
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Normal" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' This call is reached only when the line above found a control and converted it to
            ' UserControl. A matching control of some other type raises InvalidCastException,
            ' which skips this call exactly like a missing match.
            Print2ANormal()
        Catch ex As Exception

        End Try
        ' Every block rebuilds the name from the current tab's Tag. A tab whose Tag is 3 must
        ' therefore hold a control named exactly Control_2Achs_SELLAVIO3 for this block to print.
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' The SELLAVIO control is printed by Print2ALBW. Control names and print method names
            ' do not follow one pattern, so the pairing has to be read from these blocks, not
            ' guessed from the names.
            Print2ALBW()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' Each print method opens a modal dialog, so Drucken waits here until the user
            ' confirms or cancels. Cancelling this print does not stop the later blocks from
            ' searching the tab.
            Print2AUnterfalt()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Heckkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print2AHeckkran()
        Catch ex As Exception

        End Try
        ' Find compares the whole name. A tab with Tag 1 that holds Control_2Achs_Kuehl_SELLAVIO1
        ' therefore does not match Control_2Achs_Kuehl1, even though the two names share a prefix.
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Kuehl" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print2AKuehl()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Frontkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' Frontkran and the later Front_Unterfalt and Front_SELLAVIO controls are separate
            ' names, so each of them reaches only its own print method.
            Print2AFrontkran()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Kuehl_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print2AKuehlSELLAVIO()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Kuehl_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print2AKuehlUnterfalt()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Front_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print2AFrontUnterfalt()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Front_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print2AFrontSELLAVIO()
        Catch ex As Exception

        End Try
        ' As with Kuehl, Control_2Achs_Sattel1 and Control_2Achs_Sattel_Front1 are different
        ' names. A Sattel Front tab is therefore printed only by the next block.
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Sattel" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print2ASattel()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Sattel_Front" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print2ASattelFront()
        Catch ex As Exception

        End Try
        ' The 3-axle blocks repeat the 2-axle pattern with Control_3Achs_ names. Both families are
        ' searched on every click, whichever kind of tab is selected.
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Normal" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print3ANormal()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print3AUnterfalt()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' The 3-axle SELLAVIO control maps to Print3ALBW, in the same way the 2-axle SELLAVIO
            ' control maps to Print2ALBW.
            Print3ALBW()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Heckkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print3AHeckkran()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Kuehl" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print3AKuehl()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Frontkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print3AFrontkran()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Kuehl_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print3AKuehlSELLAVIO()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Kuehl_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print3AKuehlUnterfalt()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Front_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' In this family the Front_SELLAVIO block comes before Front_Unterfalt, which is the
            ' reverse of the 2-axle order.
            Print3AFrontSELLAVIO()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Front_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print3AFrontUnterfalt()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Sattel" & RegisterKarte.SelectedTab.Tag, False)(0)
            Print3ASattel()
        Catch ex As Exception

        End Try
        Try
            Dim UControl As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Sattel_Front" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' This is the last block. When it finishes, the handler returns without any sign of
            ' whether something was printed.
            Print3ASattelFront()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Opens the print dialog preset to landscape and one copy. On OK it measures the chosen
    ''' printer, then calls the preview once per requested copy. Cancel does nothing.
    ''' </summary>
    Private Sub Print2ANormal()
        ' This is set before the dialog so the dialog opens showing landscape.
        PrintDocument2ANormal.PrinterSettings.DefaultPageSettings.Landscape = True
        ' PrinterSettings is a reference type, so the dialog and the document now share one
        ' object. Resetting Copies below also resets it on the document.
        PrintDialog1.PrinterSettings = PrintDocument2ANormal.PrinterSettings
        ' After OK, the dialog's settings are handed back to the document, so the document would
        ' still hold the count from the last run. Forcing 1 here makes each dialog open at one
        ' copy.
        PrintDialog1.PrinterSettings.Copies = 1
        ' This enables the page-range choice in the dialog. PrintRange, FromPage and ToPage end up
        ' in the same settings object that the document receives after OK.
        PrintDialog1.AllowSomePages = True
        ' Uses the newer Windows print dialog. On some 64-bit systems the older dialog does not
        ' appear at all.
        PrintDialog1.UseEXDialog = True
        ' Cancel skips everything below. The landscape flag and Copies = 1 written above still
        ' stay in the document's settings, because the dialog edited that same object.
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' This gives the document the printer, range and copy count the user confirmed.
            ' CreateMeasurementGraphics below then measures whichever printer this object names.
            PrintDocument2ANormal.PrinterSettings = PrintDialog1.PrinterSettings
            ' Copies is a Short in PrinterSettings, so the count and the loop index are declared
            ' Short and need no conversion.
            Dim copies As Short
            Dim i As Short
            ' One Try covers the measurement and every copy. A failure in any call ends the loop,
            ' so later copies are not produced, and a single message box reports the failure.
            Try
                ' The loop below produces the copies by repeating the preview call. Because Copies
                ' was forced to 1 before the dialog, this count is exactly what the user entered.
                ' A value of 0 or less skips printing entirely.
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2ANormal.PrinterSettings = PrintDialog1.PrinterSettings
                ' The tab's Name becomes the job name shown in the print queue.
                PrintDocument2ANormal.DocumentName = RegisterKarte.SelectedTab.Name
                ' CreateMeasurementGraphics returns a Graphics bound to the chosen printer without
                ' starting a print job. This lets the device be queried before any page is
                ' produced.
                Dim g As Graphics = PrintDocument2ANormal.PrinterSettings.CreateMeasurementGraphics()
                ' GetDeviceCaps reads the raw HDC, so this millimetre page unit does not change
                ' the values below. The offset lines convert device pixels to millimetres
                ' themselves.
                g.PageUnit = GraphicsUnit.Millimeter
                ' While the HDC is held, g must not be used for drawing. It is released before the
                ' preview loop.
                Dim hdc As IntPtr = g.GetHdc
                ' Converts the device-pixel offset to millimetres: pixels * 25.4 / dpi. For
                ' example, 100 px at 600 dpi gives 100 * 25.4 / 600 = 4.23 mm. The division is
                ' Double, so a dpi of 0 yields Infinity rather than an exception.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                ' The vertical axis uses LOGPIXELSY because a printer's two resolutions can
                ' differ. For example, 100 px at 600 by 1200 dpi gives 4.23 mm across but 2540 /
                ' 1200 = 2.12 mm down.
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                ' HORZSIZE and VERTSIZE are already in millimetres as GDI reports them, so they
                ' are stored without the conversion the offsets need.
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                ' ReleaseHdc comes before Dispose, so the device context is handed back while the
                ' Graphics object still exists.
                g.ReleaseHdc(hdc)
                g.Dispose()
                ' offSetX, offSetY, BlattBreite and BlattHoehe are written by every Print method,
                ' so each run replaces the values left by the last one. The index i only counts:
                ' copies = 3 makes three separate calls.
                For i = 1 To copies
                    PrinterPreview2ANormal()
                Next i
            Catch ex As Exception
                ' The box shows ex.Message and nothing else. Any measured values written before
                ' the failure are left in place.
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the SELLAVIO document.
    ''' </summary>
    Private Sub Print2ALBW()
        PrintDocument2ALBW.PrinterSettings.DefaultPageSettings.Landscape = True
        ' PrintDialog1 is shared by all these Print methods. Pointing it at PrintDocument2ALBW's
        ' settings here is what keeps a printer or range chosen for another document from carrying
        ' over.
        PrintDialog1.PrinterSettings = PrintDocument2ALBW.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2ALBW.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2ALBW.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2ALBW.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2ALBW.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' With a 300 dpi printer and a 50 px physical offset, this gives 50 * 25.4 / 300 =
                ' 4.23 mm. That is the same as 100 px at 600 dpi.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method when the tab holds Control_2Achs_SELLAVIO plus
                    ' its Tag. Each pass of the loop calls PrinterPreview2ALBW once.
                    PrinterPreview2ALBW()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Unterfalt document.
    ''' </summary>
    Private Sub Print2AUnterfalt()
        PrintDocument2AUnterfalt.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument2AUnterfalt.PrinterSettings
        ' The dialog now shares PrintDocument2AUnterfalt's settings object, so this reset also
        ' sets that document's Copies to 1, even if the dialog is then cancelled.
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2AUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2AUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2AUnterfalt.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2AUnterfalt.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' A printer that reports no physical offset gives 0 * 25.4 / dpi = 0 mm. In that
                ' case offSetX is 0, because the printable area starts at the paper edge.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Every pass uses the measurements taken once above. They are not read again
                    ' between copies.
                    PrinterPreview2AUnterfalt()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Heckkran document.
    ''' </summary>
    Private Sub Print2AHeckkran()
        PrintDocument2AHeckkran.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument2AHeckkran.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        ' ShowDialog blocks until the user answers. Only OK continues, so closing the dialog
        ' counts the same as Cancel.
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2AHeckkran.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2AHeckkran.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2AHeckkran.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2AHeckkran.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 75 px at 300 dpi gives 75 * 25.4 / 300 = 6.35 mm, a quarter of an
                ' inch.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' For copies = 2, i takes the values 1 and then 2, so PrinterPreview2AHeckkran
                    ' runs twice in a row.
                    PrinterPreview2AHeckkran()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Kuehl document.
    ''' </summary>
    Private Sub Print2AKuehl()
        PrintDocument2AKuehl.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument2AKuehl.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            ' From here on the document holds the confirmed settings, and the Try below only reads
            ' them.
            PrintDocument2AKuehl.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2AKuehl.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2AKuehl.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2AKuehl.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 144 px at 600 dpi gives 144 * 25.4 / 600 = 6.10 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method only through Control_2Achs_Kuehl. The Kuehl
                    ' SELLAVIO and Kuehl Unterfalt variants go through their own methods.
                    PrinterPreview2AKuehl()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Frontkran document.
    ''' </summary>
    Private Sub Print2AFrontkran()
        PrintDocument2AFrontkran.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument2AFrontkran.PrinterSettings
        ' Copies has to be reset before ShowDialog, because the dialog shows whatever value the
        ' shared settings object holds when it opens.
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2AFrontkran.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2AFrontkran.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2AFrontkran.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2AFrontkran.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' The expression is evaluated left to right as (px * 25.4) / dpi, and the Double
                ' literal makes the whole result Double. For example, 30 px at 300 dpi gives 762 /
                ' 300 = 2.54 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through Control_2Achs_Frontkran. The Front
                    ' Unterfalt and Front SELLAVIO layouts have separate documents and methods.
                    PrinterPreview2AFrontkran()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Kuehl SELLAVIO document.
    ''' </summary>
    Private Sub Print2AKuehlSELLAVIO()
        PrintDocument2AKuehlSELLAVIO.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument2AKuehlSELLAVIO.PrinterSettings
        ' As in every Print method, this reset writes into the settings object that the dialog and
        ' PrintDocument2AKuehlSELLAVIO now share.
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2AKuehlSELLAVIO.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2AKuehlSELLAVIO.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2AKuehlSELLAVIO.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2AKuehlSELLAVIO.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 72 px at 720 dpi gives 72 * 25.4 / 720 = 2.54 mm, one tenth of an
                ' inch.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' A Copies value of 4 entered in the dialog gives four calls here, one per
                    ' pass.
                    PrinterPreview2AKuehlSELLAVIO()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Kuehl Unterfalt document.
    ''' </summary>
    Private Sub Print2AKuehlUnterfalt()
        PrintDocument2AKuehlUnterfalt.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument2AKuehlUnterfalt.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        ' AllowSomePages is set again on every call, because PrintDialog1 is shared and its
        ' options do not belong to any one document.
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2AKuehlUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2AKuehlUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2AKuehlUnterfalt.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2AKuehlUnterfalt.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 100 px at 400 dpi gives 2540 / 400 = 6.35 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through its Control_2Achs_Kuehl_Unterfalt block.
                    PrinterPreview2AKuehlUnterfalt()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Front Unterfalt document.
    ''' </summary>
    Private Sub Print2AFrontUnterfalt()
        PrintDocument2AFrontUnterfalt.PrinterSettings.DefaultPageSettings.Landscape = True
        ' This hands the Front Unterfalt document's settings to the shared dialog, replacing
        ' whichever document's settings the dialog held last.
        PrintDialog1.PrinterSettings = PrintDocument2AFrontUnterfalt.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2AFrontUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2AFrontUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2AFrontUnterfalt.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2AFrontUnterfalt.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 50 px at 1200 dpi gives 1270 / 1200 = 1.06 mm. A finer resolution
                ' needs more pixels for the same margin.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through its Control_2Achs_Front_Unterfalt block.
                    PrinterPreview2AFrontUnterfalt()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Front SELLAVIO document.
    ''' </summary>
    Private Sub Print2AFrontSELLAVIO()
        PrintDocument2AFrontSELLAVIO.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument2AFrontSELLAVIO.PrinterSettings
        ' This reset also applies to PrintDocument2AFrontSELLAVIO, because the dialog now holds
        ' that document's settings object.
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2AFrontSELLAVIO.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2AFrontSELLAVIO.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2AFrontSELLAVIO.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2AFrontSELLAVIO.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 300 px at 600 dpi gives 7620 / 600 = 12.7 mm, half an inch.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through Control_2Achs_Front_SELLAVIO, the block
                    ' that follows Front_Unterfalt in the 2-axle order.
                    PrinterPreview2AFrontSELLAVIO()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Sattel document.
    ''' </summary>
    Private Sub Print2ASattel()
        ' Whatever orientation the user chose last time was written back into these settings after
        ' OK. This line puts landscape back before every dialog.
        PrintDocument2ASattel.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument2ASattel.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2ASattel.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2ASattel.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2ASattel.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument2ASattel.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 60 px at 600 dpi gives 1524 / 600 = 2.54 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through Control_2Achs_Sattel. The Sattel Front
                    ' layout has its own method below.
                    PrinterPreview2ASattel()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the Sattel Front document.
    ''' </summary>
    Private Sub Print2ASattelFront()
        PrintDocument2ASattelFront.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument2ASattelFront.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument2ASattelFront.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument2ASattelFront.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument2ASattelFront.DocumentName = RegisterKarte.SelectedTab.Name
                ' The measurement happens after the settings are handed over. Picking another
                ' printer in the dialog therefore changes offSetX, offSetY, BlattBreite and
                ' BlattHoehe to that printer's values.
                Dim g As Graphics = PrintDocument2ASattelFront.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 120 px at 300 dpi gives 3048 / 300 = 10.16 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' This is the last 2-axle print path that Drucken can reach.
                    PrinterPreview2ASattelFront()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Normal document.
    ''' </summary>
    Private Sub Print3ANormal()
        ' The 3-axle methods use their own PrintDocument3A objects but the same PrintDialog1 and
        ' the same measurement fields as the 2-axle methods.
        PrintDocument3ANormal.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3ANormal.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3ANormal.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3ANormal.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3ANormal.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3ANormal.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 236 px at 600 dpi gives 5994.4 / 600 = 9.99 mm, close to one
                ' centimetre.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through its Control_3Achs_Normal block.
                    PrinterPreview3ANormal()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Unterfalt document.
    ''' </summary>
    Private Sub Print3AUnterfalt()
        PrintDocument3AUnterfalt.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3AUnterfalt.PrinterSettings
        ' Without this reset, a count of 5 chosen last time would reappear in the dialog, because
        ' the previous OK left it in this document's settings.
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3AUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3AUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3AUnterfalt.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3AUnterfalt.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 300 px at 1200 dpi gives 7620 / 1200 = 6.35 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through Control_3Achs_Unterfalt, the block just
                    ' before the 3-axle SELLAVIO block.
                    PrinterPreview3AUnterfalt()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle SELLAVIO document.
    ''' </summary>
    Private Sub Print3ALBW()
        PrintDocument3ALBW.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3ALBW.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3ALBW.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3ALBW.PrinterSettings = PrintDialog1.PrinterSettings
                ' DocumentName is set on each run from the tab selected at that moment. Renaming a
                ' tab therefore changes the job name of its next print.
                PrintDocument3ALBW.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3ALBW.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 40 px at 203 dpi gives 1016 / 203 = 5.00 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken calls this method for Control_3Achs_SELLAVIO, so the LBW method name
                    ' and the SELLAVIO control name lead to the same print path.
                    PrinterPreview3ALBW()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Heckkran document.
    ''' </summary>
    Private Sub Print3AHeckkran()
        PrintDocument3AHeckkran.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3AHeckkran.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3AHeckkran.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3AHeckkran.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3AHeckkran.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3AHeckkran.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                ' GetHdc locks the Graphics object. Between here and ReleaseHdc, only
                ' GetDeviceCaps calls on the handle run.
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 50 px at 600 dpi gives 1270 / 600 = 2.12 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through its Control_3Achs_Heckkran block.
                    PrinterPreview3AHeckkran()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Kuehl document.
    ''' </summary>
    Private Sub Print3AKuehl()
        PrintDocument3AKuehl.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3AKuehl.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3AKuehl.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                ' The count is read inside the Try, after OK, so it reflects the value typed in
                ' the dialog and not the 1 set before the dialog opened.
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3AKuehl.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3AKuehl.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3AKuehl.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 90 px at 360 dpi gives 2286 / 360 = 6.35 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method only through Control_3Achs_Kuehl. The 3-axle
                    ' Kuehl SELLAVIO and Kuehl Unterfalt variants have their own blocks and
                    ' methods.
                    PrinterPreview3AKuehl()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Frontkran document.
    ''' </summary>
    Private Sub Print3AFrontkran()
        PrintDocument3AFrontkran.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3AFrontkran.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        ' UseEXDialog is set on each call because PrintDialog1 is shared. Every one of these
        ' methods sets it to True, so the same dialog style appears for every layout.
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3AFrontkran.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3AFrontkran.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3AFrontkran.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3AFrontkran.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 12 px at 300 dpi gives 304.8 / 300 = 1.02 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    PrinterPreview3AFrontkran()
                Next i
            Catch ex As Exception
                ' Any exception from the measurement or from a PrinterPreview3AFrontkran call
                ' lands here and ends the remaining copies.
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Kuehl SELLAVIO document.
    ''' </summary>
    Private Sub Print3AKuehlSELLAVIO()
        PrintDocument3AKuehlSELLAVIO.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3AKuehlSELLAVIO.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        ' Either way the document keeps this run's dialog settings. After OK they are the
        ' confirmed choices; after Cancel they are the landscape flag and Copies = 1 written
        ' before the dialog.
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3AKuehlSELLAVIO.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3AKuehlSELLAVIO.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3AKuehlSELLAVIO.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3AKuehlSELLAVIO.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 25 px at 600 dpi gives 635 / 600 = 1.06 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through its Control_3Achs_Kuehl_SELLAVIO block.
                    PrinterPreview3AKuehlSELLAVIO()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Kuehl Unterfalt document.
    ''' </summary>
    Private Sub Print3AKuehlUnterfalt()
        PrintDocument3AKuehlUnterfalt.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3AKuehlUnterfalt.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3AKuehlUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3AKuehlUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3AKuehlUnterfalt.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3AKuehlUnterfalt.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 59 px at 300 dpi gives 1498.6 / 300 = 5.00 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                ' The Graphics object is disposed before the copy loop, so the calls below do not
                ' keep it open.
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through its Control_3Achs_Kuehl_Unterfalt block.
                    PrinterPreview3AKuehlUnterfalt()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Front SELLAVIO document.
    ''' </summary>
    Private Sub Print3AFrontSELLAVIO()
        PrintDocument3AFrontSELLAVIO.PrinterSettings.DefaultPageSettings.Landscape = True
        ' As in the other methods, the shared dialog now works on PrintDocument3AFrontSELLAVIO's
        ' settings object.
        PrintDialog1.PrinterSettings = PrintDocument3AFrontSELLAVIO.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3AFrontSELLAVIO.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3AFrontSELLAVIO.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3AFrontSELLAVIO.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3AFrontSELLAVIO.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 472 px at 1200 dpi gives 11988.8 / 1200 = 9.99 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken calls this method before Print3AFrontUnterfalt, the reverse of the
                    ' 2-axle order.
                    PrinterPreview3AFrontSELLAVIO()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Front Unterfalt document.
    ''' </summary>
    Private Sub Print3AFrontUnterfalt()
        PrintDocument3AFrontUnterfalt.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3AFrontUnterfalt.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        ' Only OK leads to the measurement and the copies below. Any other result returns with no
        ' further work.
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3AFrontUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3AFrontUnterfalt.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3AFrontUnterfalt.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3AFrontUnterfalt.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 25 px at 150 dpi gives 635 / 150 = 4.23 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through its Control_3Achs_Front_Unterfalt block.
                    PrinterPreview3AFrontUnterfalt()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Sattel document.
    ''' </summary>
    Private Sub Print3ASattel()
        PrintDocument3ASattel.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3ASattel.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3ASattel.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                ' A count of 1 gives one pass of the loop below, and 0 gives none.
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3ASattel.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3ASattel.DocumentName = RegisterKarte.SelectedTab.Name
                Dim g As Graphics = PrintDocument3ASattel.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' For example, 118 px at 600 dpi gives 2997.2 / 600 = 5.00 mm.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' Drucken reaches this method through Control_3Achs_Sattel. The 3-axle Sattel
                    ' Front layout has the method below.
                    PrinterPreview3ASattel()
                Next i
            Catch ex As Exception
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Same sequence as Print2ANormal, for the 3-axle Sattel Front document.
    ''' </summary>
    Private Sub Print3ASattelFront()
        PrintDocument3ASattelFront.PrinterSettings.DefaultPageSettings.Landscape = True
        PrintDialog1.PrinterSettings = PrintDocument3ASattelFront.PrinterSettings
        PrintDialog1.PrinterSettings.Copies = 1
        PrintDialog1.AllowSomePages = True
        PrintDialog1.UseEXDialog = True
        If (PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.OK) Then
            PrintDocument3ASattelFront.PrinterSettings = PrintDialog1.PrinterSettings
            Dim copies As Short
            Dim i As Short
            Try
                copies = PrintDialog1.PrinterSettings.Copies
                PrintDocument3ASattelFront.PrinterSettings = PrintDialog1.PrinterSettings
                PrintDocument3ASattelFront.DocumentName = RegisterKarte.SelectedTab.Name
                ' As in every Print method, the measurement uses the printer confirmed in the
                ' dialog, not the one set before it opened.
                Dim g As Graphics = PrintDocument3ASattelFront.PrinterSettings.CreateMeasurementGraphics()
                g.PageUnit = GraphicsUnit.Millimeter
                Dim hdc As IntPtr = g.GetHdc
                ' Different resolutions per axis give different offsets. For example, 60 px at 300
                ' dpi across gives 5.08 mm for offSetX, while 60 px at 600 dpi down gives 2.54 mm
                ' for offSetY.
                offSetX = GetDeviceCaps(hdc, PHYSICALOFFSETX) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSX)
                offSetY = GetDeviceCaps(hdc, PHYSICALOFFSETY) * 25.4 / GetDeviceCaps(hdc, LOGPIXELSY)
                BlattBreite = GetDeviceCaps(hdc, HORZSIZE)
                BlattHoehe = GetDeviceCaps(hdc, VERTSIZE)
                g.ReleaseHdc(hdc)
                g.Dispose()
                For i = 1 To copies
                    ' This is the last print method that Drucken tries, through its
                    ' Control_3Achs_Sattel_Front block.
                    PrinterPreview3ASattelFront()
                Next i
            Catch ex As Exception
                ' The failure text is identical in every Print method, so the message alone does
                ' not show which layout failed.
                MsgBox("Printing operation failed..." _
                & vbCrLf & ex.Message)
            End Try
        End If
    End Sub

End Class
