Option Strict Off
Option Explicit On

Namespace My

Partial Friend Class MyApplication
    Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
        ' wenn Axl-Datei doppelt in Windows gestartet wird
        Dim Argument As String
        Dim Extension As String
        Dim strArray() As String
        Dim strFileName As String
        ' The running window comes to the front even when no argument opens a file.
        e.BringToForeground = True
        For Each Argument In e.CommandLine
            ' letztes Element ist der Dateityp
            strFileName = Argument
            strArray = strFileName.Split(New Char() {"."c})
            ' A name without a dot gives the whole name here, and the following compare
            ' ignores case, so an "axl" ending in any case opens a file.
            Extension = strArray(strArray.Length - 1)
            ' prüfen, ob Argument eine axl-Datei ist
            If String.Compare("axl", Extension, True) = 0 Then
                ' prüfen, ob die gleiche Datei schon offen ist
                If Not Achslastberechnung.Achslast.CheckObGleicheDateiSchonOffen(Argument) Then
                    Achslastberechnung.Achslast.DateiOeffnen(False, Argument)
                End If
            End If
        Next Argument
    End Sub
End Class

End Namespace
