''' <summary>
''' Keeps activation data in shared module-level strings and reads it back from a file. FileExists
''' treats any error raised by FileLen as the file being absent. ExtractData fills the six public
''' fields in a fixed order from a sequential input file, and errors are skipped rather than raised.
''' </summary>
Module basProductAkt_FileExists

    Public AnwendungsName, Benutzername, Firma, Email, ProductID, AktivationKey As String

    Public Function FileExists(ByVal sFile As String) As Boolean

        On Error Resume Next
        Dim iTest As Integer
        iTest = FileLen(sFile)

        FileExists = (Err.Number = 0)
        On Error GoTo 0

    End Function
    Sub ExtractData(ByRef File)

        On Error Resume Next
        Dim iFreeFile As Short

        iFreeFile = FreeFile()
        FileOpen(iFreeFile, File, OpenMode.Input, , , -1)

        Input(iFreeFile, AnwendungsName)
        Input(iFreeFile, Benutzername)
        Input(iFreeFile, Firma)
        Input(iFreeFile, Email)
        Input(iFreeFile, ProductID)
        Input(iFreeFile, AktivationKey)
        FileClose(iFreeFile)
    End Sub
End Module
