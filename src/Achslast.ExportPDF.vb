' Exports the active calculation tab to PDF by working out which kind of user control that tab
' holds and calling the matching PDF routine. Each check builds a control name from a fixed prefix
' plus the selected tab's Tag and looks it up among the tab's direct children. The export runs
' only when that lookup yields a control; a failed lookup ends in an exception that the
' surrounding Try swallows. The checks are independent and run in sequence, two-axle variants
' first, then three-axle variants.
Imports System.Math
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports System.Drawing.Color
Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

#Region "Exportieren"

    ''' <summary>
    ''' Handler for the export menu item. It shows no message of its own, so whether a PDF appears
    ''' depends entirely on the routine that gets called.
    ''' </summary>
    Private Sub ExportPDF(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AlsPDFExportierenToolStripMenuItem.Click

        ' If no tab is selected, SelectedTab is Nothing and every block fails in the same way, so
        ' the handler silently does nothing.
        Try
            ' Find returns an empty array when no direct child of the tab has this name, so
            ' indexing (0) throws and the call below is skipped. A found control that is not a
            ' UserControl fails the assignment the same way. The & operator turns the Tag object
            ' into text, so a tab whose Tag is 3 is searched for Control_2Achs_Normal3.
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Normal" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' This call sits inside the same Try, so any exception raised while building the PDF
            ' is also caught and discarded without notice.
            PDF2ANormal()
        Catch ex As Exception

        End Try


        ' Every block is evaluated even after an earlier one has matched, so a tab holding more
        ' than one of these controls would trigger several exports, in this order.
        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' The SELLAVIO control is routed to the routine named LBW, so the routine names do not
            ' mirror the control names one to one.
            PDF2ALBW()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2AUnterfalt()
        Catch ex As Exception

        End Try


        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Heckkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2AHeckkran()
        Catch ex As Exception

        End Try

        Try
            ' Find compares whole names, so this lookup does not match the "_SELLAVIO" or "_Unterfalt"
            ' Kuehl controls checked further down.
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Kuehl" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2AKuehl()
        Catch ex As Exception

        End Try


        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Frontkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2AFrontkran()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Kuehl_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2AKuehlSELLAVIO()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Kuehl_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2AKuehlUnterfalt()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Front_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2AFrontUnterfalt()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Front_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2AFrontSELLAVIO()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Sattel" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2ASattel()
        Catch ex As Exception

        End Try

        ' Because names are compared whole, Control_2Achs_Sattel above and
        ' Control_2Achs_Sattel_Front here never match each other's control, and each reaches only
        ' its own routine.
        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Sattel_Front" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF2ASattelFront()
        Catch ex As Exception

        End Try

        '######################3 Achser ######################################################################
        '3 Achs Normal
        Try
            ' The three-axle checks repeat the same lookup-then-export pattern with the
            ' Control_3Achs prefix and the same Tag suffix.
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Normal" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3ANormal()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3AUnterfalt()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' As in the two-axle block, the SELLAVIO control leads to the LBW routine.
            PDF3ALBW()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Heckkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3AHeckkran()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Kuehl" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3AKuehl()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Frontkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3AFrontkran()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Kuehl_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3AKuehlSELLAVIO()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Kuehl_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3AKuehlUnterfalt()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Front_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3AFrontSELLAVIO()
        Catch ex As Exception

        End Try

        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Front_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3AFrontUnterfalt()
        Catch ex As Exception

        End Try


        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Sattel" & RegisterKarte.SelectedTab.Tag, False)(0)
            PDF3ASattel()
        Catch ex As Exception

        End Try


        Try
            Dim Test As UserControl = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Sattel_Front" & RegisterKarte.SelectedTab.Tag, False)(0)
            ' This is the last check. After it, the handler returns whether zero, one or several
            ' exports ran.
            PDF3ASattelFront()
        Catch ex As Exception

        End Try

        '3 Achser Ende ###################################################################


    End Sub

#End Region

End Class 'Ende Achslasten
