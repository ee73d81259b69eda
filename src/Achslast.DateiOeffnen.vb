' Loads a saved axle-load calculation from a pipe-delimited text file into a new tab of the main
' form and records the file in a short most-recently-used list. DateiOeffnen reads the file record
' by record. A Berechnungsart record picks which kind of tab page to create, and every other
' record is a key/value pair copied into the matching text box on the currently selected tab.
' After reading, the save flag is reset, the calculation may be rerun, and AddToRecentList stores
' the path in the VB registry settings. A file with no recognised Berechnungsart record, or any
' runtime error, ends in the damaged-file message instead.
Option Strict Off
Option Explicit On

Imports PdfSharp
Imports PdfSharp.Drawing
Imports PdfSharp.Pdf

Partial Public Class Achslast
    Inherits System.Windows.Forms.Form

    Private Const OK As Integer = 0
    ''' <summary>
    ''' Section name used with GetSetting/SaveSetting under the application key "AXLE-LOAD 2.0". The
    ''' recent-file entries are stored there as keys 1 to 4, with the integer key converted to a
    ''' string because Option Strict is off.
    ''' </summary>
    Private Const RegAppSection As String = "RecentFiles"

    ''' <summary>
    ''' Shared, so it works through the default form instance Achslast rather than Me. With
    ''' IchBraucheDialog True the user picks the file and Pfad is ignored. With False, Pfad is
    ''' opened directly and the already-open check is not made. Exits silently on a cancelled dialog
    ''' or a duplicate, shows the error box on failure, and otherwise leaves a new filled tab
    ''' selected.
    ''' </summary>
    Public Shared Sub DateiOeffnen(ByVal IchBraucheDialog As Boolean, ByVal Pfad As String)
        ' Any runtime error, such as a missing file, an unreadable line, or a record with only one
        ' field so that FieldData(1) is out of range, jumps to Fehlerbehandlung and shows the
        ' damaged-file message.
        On Error GoTo Fehlerbehandlung
        Dim DateiName As String = ""
        ' Becomes True only when a Button-Berechnung record holds exactly "TRUE" and the tab has a
        ' TextCheckedBerechnung box. It then decides whether the calculation is triggered after
        ' loading.
        Dim Okay As Boolean = False
        ' Stays False unless a known Berechnungsart record is read. If it is still False after the
        ' loop, the code falls through to the error message, so a file without that record is
        ' reported as damaged.
        Dim BerechnungsartErkannt As Boolean = False

        If IchBraucheDialog Then
            If Achslast.OpenFileDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If
        End If

        ' The duplicate check runs only on the dialog path. A caller passing Pfad directly gets a
        ' second tab even if that file is already open.
        If IchBraucheDialog Then
            If CheckObGleicheDateiSchonOffen(Achslast.OpenFileDialog1.FileName) Then
                Exit Sub
            End If
        End If

        ' Work queue for a breadth-first walk over the selected tab's control tree. Nested panels
        ' and group boxes are searched without recursion.
        Dim ListeMitControls As New List(Of System.Windows.Forms.Control)
        Dim TextField As String
        Dim FieldData As String()
        If IchBraucheDialog Then
            DateiName = Achslast.OpenFileDialog1.FileName
        Else
            DateiName = Pfad
        End If

        ' Fields are split on the pipe character. A value that itself contains "|" would be split
        ' into more fields, and only FieldData(1) is used, so the rest of such a value is lost.
        Dim Delimiter As String = "|"

        TextField = ""

        ' The Using block closes the parser on every exit from it, including the Exit Sub for an
        ' unknown Berechnungsart.
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(DateiName)
            MyReader.SetDelimiters(Delimiter)
            While Not MyReader.EndOfData

                ' Each line yields at least a key in FieldData(0) and normally its value in
                ' FieldData(1). For example, "Kunde|Muster" gives FieldData(0) = "Kunde" and
                ' FieldData(1) = "Muster".
                FieldData = MyReader.ReadFields()

                ' String.Compare without options is case-sensitive, so the key must match exactly.
                ' Each Berechnungsart record creates another tab page, so a file with two such
                ' records opens two tabs.
                If String.Compare("Berechnungsart", FieldData(0)) = 0 Then
                    ' The tab indices are fixed per type, not by position in this list. For
                    ' example, Front_SELLAVIO is 8 but Front_Unterfalt is 9, and the three-axle cases
                    ' also swap 13/14 and 16/17. Keep each string paired with its own number.
                    Select Case FieldData(1)
                        Case "2_Achs_Normal"
                            Achslast.ErzeugeNeueTabPage(0)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            ' The tab's Name is set to the full path, and the window title is
                            ' built from that same Name, so it shows DateiName.
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_SELLAVIO"
                            Achslast.ErzeugeNeueTabPage(1)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Unterfalt"
                            Achslast.ErzeugeNeueTabPage(2)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Heckkran"
                            Achslast.ErzeugeNeueTabPage(3)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Frontkran"
                            Achslast.ErzeugeNeueTabPage(4)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Kuehl"
                            Achslast.ErzeugeNeueTabPage(5)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Kuehl_SELLAVIO"
                            Achslast.ErzeugeNeueTabPage(6)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Kuehl_Unterfalt"
                            Achslast.ErzeugeNeueTabPage(7)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Front_Unterfalt"
                            Achslast.ErzeugeNeueTabPage(9)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Front_SELLAVIO"
                            Achslast.ErzeugeNeueTabPage(8)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Sattel"
                            Achslast.ErzeugeNeueTabPage(10)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "2_Achs_Sattel_Front"
                            Achslast.ErzeugeNeueTabPage(11)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Normal"
                            Achslast.ErzeugeNeueTabPage(12)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Unterfalt"
                            Achslast.ErzeugeNeueTabPage(14)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_SELLAVIO"
                            Achslast.ErzeugeNeueTabPage(13)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Heckkran"
                            Achslast.ErzeugeNeueTabPage(15)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Kuehl"
                            Achslast.ErzeugeNeueTabPage(17)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Frontkran"
                            Achslast.ErzeugeNeueTabPage(16)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Kuehl_SELLAVIO"
                            Achslast.ErzeugeNeueTabPage(18)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Kuehl_Unterfalt"
                            Achslast.ErzeugeNeueTabPage(19)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Front_SELLAVIO"
                            Achslast.ErzeugeNeueTabPage(20)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Front_Unterfalt"
                            Achslast.ErzeugeNeueTabPage(21)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Sattel"
                            Achslast.ErzeugeNeueTabPage(22)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        Case "3_Achs_Sattel_Front"
                            Achslast.ErzeugeNeueTabPage(23)
                            Achslast.SchreibeRegisterkartenBeschriftung(DateiName)
                            Achslast.RegisterKarte.SelectedTab.Name = DateiName
                            Achslast.SchreibeTitelInHauptfenster(Achslast.RegisterKarte.SelectedTab.Name)
                            BerechnungsartErkannt = True

                        ' An unrecognised type shows a message and returns at once. The error
                        ' handler is skipped, the file is not added to the recent list, and tabs
                        ' created by earlier records stay open.
                        Case Else
                            BerechnungsartErkannt = False
                            MessageBox.Show("unbekannte Berechnungsart")
                            Exit Sub
                    End Select
                End If

                ' The walk starts from whatever tab is selected when this record is processed.
                ' Values reach the new tab only for records after the Berechnungsart line; records
                ' before it are searched for in the tab that was selected beforehand.
                ListeMitControls.Add(Achslast.RegisterKarte.SelectedTab)
                ' The whole control tree is walked once per record. Every text box whose Name
                ' matches receives the value, so duplicate names inside one tab would all be set.
                While ListeMitControls.Count <> 0
                    Dim ZuBearbeitenderControl As System.Windows.Forms.Control = ListeMitControls(0)
                    ListeMitControls.RemoveAt(0)
                    Dim ctl As System.Windows.Forms.Control

                    ' Children are queued before the current control is checked. Containers are
                    ' expanded even though only TextBox controls are written.
                    For Each ctl In ZuBearbeitenderControl.Controls
                        ListeMitControls.Add(ctl)
                    Next

                    Dim CurTextBox As System.Windows.Forms.TextBox
                    ' TryCast yields Nothing for non-text-box controls such as labels and panels.
                    ' Those are passed over but their children are still visited.
                    CurTextBox = TryCast(ZuBearbeitenderControl, System.Windows.Forms.TextBox)
                    If CurTextBox IsNot Nothing Then
                        TextField = ""

                        ' Keys map to text box names that are not always derived the same way. For
                        ' example, "Beschreibung1-Gew" goes to TextBeschreibungGew1 while
                        ' "Beschreibung1-X1" goes to TextBeschreibung1X1, and "WB-Theo" goes to
                        ' TextTheoRadstand. Keep each pair as written when adding fields. Keys not
                        ' listed here are read and ignored.
                        If String.Compare("Datum", FieldData(0)) = 0 Then
                            If String.Compare("TextDatum", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Kunde", FieldData(0)) = 0 Then
                            If String.Compare("TextKunde", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Fzg-Typ", FieldData(0)) = 0 Then
                            If String.Compare("TextFzg", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Aufbau-Art", FieldData(0)) = 0 Then
                            If String.Compare("TextAufbauArt", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Zul-VA", FieldData(0)) = 0 Then
                            If String.Compare("TextZulVA", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Zul-HA", FieldData(0)) = 0 Then
                            If String.Compare("TextZulHA", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Zul-HA2", FieldData(0)) = 0 Then
                            If String.Compare("TextZulHA2", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Zul-GG", FieldData(0)) = 0 Then
                            If String.Compare("TextZulGG", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Leer-VA", FieldData(0)) = 0 Then
                            If String.Compare("TextLeerVA", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Leer-HA", FieldData(0)) = 0 Then
                            If String.Compare("TextLeerHA", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Leer-GG", FieldData(0)) = 0 Then
                            If String.Compare("TextLeerGG", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Fahrer-Beschreibung", FieldData(0)) = 0 Then
                            If String.Compare("TextFahrerBeschreibung", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Fahrer-Gewicht", FieldData(0)) = 0 Then
                            If String.Compare("TextFahrerGewicht", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Fahrer-X1", FieldData(0)) = 0 Then
                            If String.Compare("TextFahrerX1", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Beschreibung1", FieldData(0)) = 0 Then
                            If String.Compare("TextBeschreibung1", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Beschreibung1-Gew", FieldData(0)) = 0 Then
                            If String.Compare("TextBeschreibungGew1", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Beschreibung1-X1", FieldData(0)) = 0 Then
                            If String.Compare("TextBeschreibung1X1", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Beschreibung2", FieldData(0)) = 0 Then
                            If String.Compare("TextBeschreibung2", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Beschreibung2-Gew", FieldData(0)) = 0 Then
                            If String.Compare("TextBeschreibungGew2", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Beschreibung2-X1", FieldData(0)) = 0 Then
                            If String.Compare("TextBeschreibung2X1", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Beschreibung3", FieldData(0)) = 0 Then
                            If String.Compare("TextBeschreibung3", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Beschreibung3-Gew", FieldData(0)) = 0 Then
                            If String.Compare("TextBeschreibungGew3", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Beschreibung3-X1", FieldData(0)) = 0 Then
                            If String.Compare("TextBeschreibung3X1", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Kuehl-Typ", FieldData(0)) = 0 Then
                            If String.Compare("TextKuehlGeraet", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Kuehl-Gew", FieldData(0)) = 0 Then
                            If String.Compare("TextKuehlGewicht", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Kuehl-A", FieldData(0)) = 0 Then
                            If String.Compare("TextKuehl_A", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("SELLAVIO-Typ", FieldData(0)) = 0 Then
                            If String.Compare("TextSELLAVIO", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("SELLAVIO-Gew", FieldData(0)) = 0 Then
                            If String.Compare("TextSELLAVIOGewicht", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("SELLAVIO-A", FieldData(0)) = 0 Then
                            If String.Compare("TextSELLAVIO_A", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("SELLAVIO-Y", FieldData(0)) = 0 Then
                            If String.Compare("TextSELLAVIO_Y", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Kran-Typ", FieldData(0)) = 0 Then
                            If String.Compare("TextKran", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Kran-Gew", FieldData(0)) = 0 Then
                            If String.Compare("TextKranGewicht", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Kran-A", FieldData(0)) = 0 Then
                            If String.Compare("TextKran_A", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Kran-Y", FieldData(0)) = 0 Then
                            If String.Compare("TextKran_Y", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Aufbau-Gew", FieldData(0)) = 0 Then
                            If String.Compare("TextAufbauGew", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Aufbau-Laenge", FieldData(0)) = 0 Then
                            If String.Compare("TextAufbauLaenge", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Aufbau-Z", FieldData(0)) = 0 Then
                            If String.Compare("TextAufbauZ", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Aufbau-WB", FieldData(0)) = 0 Then
                            If String.Compare("TextAufbauWB", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("Aufbau-WB2", FieldData(0)) = 0 Then
                            If String.Compare("TextAufbauWB2", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If

                        ElseIf String.Compare("WB-Theo", FieldData(0)) = 0 Then
                            If String.Compare("TextTheoRadstand", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                            End If


                        ElseIf String.Compare("Button-Berechnung", FieldData(0)) = 0 Then
                            ' The stored button state is written into a text box, and only the
                            ' exact text "TRUE" arms the recalculation. For example, "True" or
                            ' "true" fails the case-sensitive compare and leaves Okay False.
                            If String.Compare("TextCheckedBerechnung", CurTextBox.Name) = 0 Then
                                CurTextBox.Text = FieldData(1)
                                If String.Compare("TRUE", CurTextBox.Text) = 0 Then
                                    Okay = True
                                End If
                            End If

                        End If
                    End If
                End While
            End While
        End Using
        ' Runs only after every record has been copied into the text boxes, so the flag state set
        ' here is what remains after the load's own edits.
        Achslast.SetSpeichernFlag(False)

        ' Recalculation happens after the flag reset and after all inputs are in place. It
        ' therefore works on the complete loaded data.
        If Okay = True Then
            Achslast.BerechnungsButtonDruecken()
        End If

        ' Only a recognised calculation type reaches the recent list and the menu refresh. The
        ' Exit Sub is what keeps a successful load from falling into the error message below.
        If BerechnungsartErkannt = True Then
            Achslast.AddToRecentList(DateiName)
            Achslast.SetMenuRecentFiles()
            Exit Sub
        End If

' Reached either by an error jump or by falling through when no Berechnungsart record was found.
' In both cases, whatever tab was already created stays open.
Fehlerbehandlung:
        ' Chr(13) puts the file name on its own line in the message box.
        MessageBox.Show("Datei konnte nicht geöffnet werden:" & Chr(13) & DateiName, "AXLE-LOAD 2.0 - beschädigte Datei", MessageBoxButtons.OK, MessageBoxIcon.Error)

    End Sub

    ''' <summary>
    ''' Keeps four recent paths under keys 1 to 4, newest in key 1. The new name goes first and the
    ''' old entries each move down one, so the old key 4 is dropped. For example, with 1=A, 2=B,
    ''' 3=C, 4=D, adding E gives 1=E, 2=A, 3=B, 4=C. There is no duplicate check, so reopening A
    ''' from that state gives 1=A, 2=E, 3=A, 4=B.
    ''' </summary>
    Private Sub AddToRecentList(ByVal strFilename As String)
        Dim i As Integer
        ' Indices 0 to 4 exist, but only 1 to 4 are used so that array slots line up with registry
        ' key numbers.
        Dim strRecentList(4) As String

        ' Read the key values into the temporary array.
        For i = 3 To 1 Step -1
            ' Old key i lands in slot i+1, which shifts each entry one place down. Keys that do
            ' not exist yet read as "" and are written back as empty entries.
            strRecentList(i + 1) = _
                  GetSetting("AXLE-LOAD 2.0", RegAppSection, i, "")
        Next

        ' First, load the most recent file name
        ' into the temporary array.
        strRecentList(1) = strFilename

        ' Now write the values from the temporary array
        ' back to the Registry.
        For i = 1 To 4
            ' All four keys are rewritten every time, so the registry always holds exactly the
            ' array's slots 1 to 4 after this call.
            SaveSetting("AXLE-LOAD 2.0", RegAppSection, i, _
                                        strRecentList(i))
        Next
    End Sub

End Class
