' Works out which calculation type the selected tab of RegisterKarte holds, then writes it out
' through SchreibeFileMitOderOhneDialog. To find the type, it looks for each known user control,
' named as a fixed prefix plus the tab's Tag, and records the matching "Berechnungsart|..."
' string. The second argument passed to the writer is True when SpeichernUnter is set or when
' GibtsSchonEinenDateinamen reports no existing name. Only in those True cases is the tab's Name
' afterwards added to the recent list, unless it is exactly "Unbenannt". The lookups run in a
' fixed order, and a later match overwrites an earlier one.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Partial Public Class Achslast
	Inherits System.Windows.Forms.Form

    Private Sub DateiSpeichern(ByVal SpeichernUnter As Boolean)
        ' strBerechnungsart stays "" when no lookup below matches, and that value is then handed
        ' to the writer unchanged.
        Dim uc As New UserControl, tp As New TabPage, strBerechnungsart As String = ""
        Try
            ' Find with False searches only the tab's direct children for an exact name, for
            ' example "Control_2Achs_Normal3" when Tag is 3. With no match the returned array is
            ' empty, so (0) throws and the empty Catch swallows it. A missing SelectedTab ends up
            ' in the same Catch. Either way, the assignment below runs only when the control
            ' exists.
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Normal" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Normal"
        Catch ex As Exception
        End Try
        Try
            ' Every lookup runs even after an earlier one has matched. If a tab held several of
            ' these controls, the last match in this order would decide strBerechnungsart.
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_SELLAVIO"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Unterfalt"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Heckkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Heckkran"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Frontkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Frontkran"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Kuehl" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Kuehl"
        Catch ex As Exception
        End Try
        Try
            ' The match is on the whole name, so "Control_2Achs_Kuehl1" and
            ' "Control_2Achs_Kuehl_SELLAVIO1" are found separately and do not shadow each other.
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Kuehl_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Kuehl_SELLAVIO"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Kuehl_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Kuehl_Unterfalt"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Front_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Front_Unterfalt"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Front_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Front_SELLAVIO"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Sattel" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Sattel"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_2Achs_Sattel_Front" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|2_Achs_Sattel_Front"
        Catch ex As Exception
        End Try
        Try
            ' The three-axle lookups follow the same pattern: the prefix plus Tag, with the string
            ' set only on a hit.
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Normal" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Normal"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Unterfalt"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_SELLAVIO"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Heckkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Heckkran"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Kuehl" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Kuehl"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Frontkran" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Frontkran"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Kuehl_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Kuehl_SELLAVIO"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Kuehl_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Kuehl_Unterfalt"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Front_SELLAVIO" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Front_SELLAVIO"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Front_Unterfalt" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Front_Unterfalt"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Sattel" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Sattel"
        Catch ex As Exception
        End Try
        Try
            uc = RegisterKarte.SelectedTab.Controls.Find("Control_3Achs_Sattel_Front" & RegisterKarte.SelectedTab.Tag, False)(0)
            strBerechnungsart = "Berechnungsart|3_Achs_Sattel_Front"
        Catch ex As Exception
        End Try

        ' Without any tab pages nothing is written. The lookups above have already run by then,
        ' and their errors were swallowed.
        If RegisterKarte.TabPages.Count > 0 Then
            If SpeichernUnter Then
                ' Save As always takes the branch that passes True as the second argument, whether
                ' or not the tab already has a file name.
                Call SchreibeFileMitOderOhneDialog(strBerechnungsart, True, SpeichernUnter)
                ' String.Compare here is case-sensitive, so only a name that differs from exactly
                ' "Unbenannt" is added to the recent list. SetMenuRecentFiles is called after
                ' AddToRecentList, once the new entry is in place.
                If String.Compare(RegisterKarte.SelectedTab.Name, "Unbenannt") <> 0 Then
                    AddToRecentList(RegisterKarte.SelectedTab.Name)
                    SetMenuRecentFiles()
                End If
            Else
                ' When GibtsSchonEinenDateinamen is True, the writer gets False as its second
                ' argument, and the recent list is left alone in this branch.
                If GibtsSchonEinenDateinamen() Then
                    Call SchreibeFileMitOderOhneDialog(strBerechnungsart, False, SpeichernUnter)
                Else
                    ' A tab with no file name yet is handled the same way as Save As: True is
                    ' passed, then the recent-list check follows.
                    Call SchreibeFileMitOderOhneDialog(strBerechnungsart, True, SpeichernUnter)
                    If String.Compare(RegisterKarte.SelectedTab.Name, "Unbenannt") <> 0 Then
                        AddToRecentList(RegisterKarte.SelectedTab.Name)
                        SetMenuRecentFiles()
                    End If
                End If
            End If
        End If
    End Sub

End Class
