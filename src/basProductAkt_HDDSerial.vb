Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices


Module basProductAkt_HDDSerial

    '-------------------------------------------------------------------------------
    ' Name       : GetVolSerialNo()
    ' Purpose    : returns volume serial number
    ' Parameters : Drive Name to extract information on drive volume serial number
    ' Returns    : Returns volumes serial number as Integer.  If error returns 0
    ' Date       : 12/23/00
    ' Modified   : 08/00/08
    '             
    '-------------------------------------------------------------------------------

    Function GetVolSerialNo(ByVal sDrive As String) As Integer
        Dim cFSO As Object
        Dim cDrive As Object
        Dim Disks As Object

        Dim intResult As Integer


        On Error GoTo Err_GetVolSerialNo

        sDrive = UCase(sDrive)

        If Len(sDrive) > 2 Then
            sDrive = Left(sDrive, 2)
        End If

        If Right(sDrive, 1) <> ":" Then
            sDrive = sDrive & ":"
        End If

        Dim strComputer As String
        strComputer = "."
        cFSO = GetObject("winmgmts:{impersonationLevel=impersonate}!\\" & strComputer & "\root\cimv2")
        Disks = cFSO.ExecQuery("Select * from Win32_LogicalDisk WHERE DeviceID='" & sDrive & "'")

        For Each cDrive In Disks
            intResult = "&H" & cDrive.VolumeSerialNumber
            Exit For
        Next

        Exit_GetVolumeSerialNo:
        GetVolSerialNo = intResult

        Exit Function

        Err_GetVolSerialNo:
        Resume Exit_GetVolumeSerialNo

    End Function


End Module
