''' <summary>
''' Derives a product ID and an activation key as SHA-256 hex strings split into dash-separated
''' groups. MakeProductID joins machine and assembly details with the user's name, company and
''' email, hashes them with SecureHash and groups the result through ProgCodeProf. MakeActivationKey
''' starts from that product ID alone, so the same ID always yields the same key.
''' </summary>
Module basProductAkt_CryptProgCode
    Function ProductCode(ByRef code As String) As String
        Dim S As Short, A As Integer
        For S = 1 To Len(code)
            ' Asc reads only the first character of each slice, so A sums the character codes,
            ' e.g. "AB" gives 65+66=131, returned by Hex as "83".
            A = A + Asc(Mid(code, S, 5))
        Next S

        ProductCode = Hex(A)
    End Function
    Function ProgCodeProf(ByRef ProgCode As String) As String
        Dim ProgCode2 As String, Wert As Object
        ProgCode2 = ""
        For Wert = 1 To Len(ProgCode)
            ' A dash follows every fifth character, so a 64-character hash becomes twelve groups
            ' of five plus a final group of four.
            If Wert Mod 5 = 0 Then
                ProgCode2 = ProgCode2 & [Mid](ProgCode, Wert, 1) & "-"
            Else
                ProgCode2 = ProgCode2 & [Mid](ProgCode, Wert, 1)
            End If
        Next

        ' Only a length that is a multiple of five leaves a trailing dash to drop.
        If Right(ProgCode2, 1) = "-" Then
            ProgCode2 = Mid(ProgCode2, 1, Len(ProgCode2) - 1)
        Else
            ProgCode2 = Mid(ProgCode2, 1, Len(ProgCode2))
        End If

        ProgCodeProf = ProgCode2
    End Function

    Function MakeProductID(ByRef sUserName As String, ByRef sFirma As String, ByRef sEmail As String) As String
        Dim strID As Object
        ' The install directory and version numbers feed the hash, so moving the program or
        ' changing its version changes the ID.
        strID = GetVolSerialNo("C:") & _
            GetWindowsVersion() & _
            My.Application.Info.AssemblyName & _
            My.Application.Info.Version.Minor & _
            My.Application.Info.Copyright & _
            My.Application.Info.Version.Major & _
            My.Application.Info.ProductName & _
            My.Application.Info.Version.Revision & _
            My.Application.Info.DirectoryPath


        Dim strUser As Object
        strUser = sUserName & sFirma & sEmail
        Dim strOrig As String
        strOrig = strID & strUser
        Dim strHash As String

        strHash = SecureHash(strOrig)

        MakeProductID = ProgCodeProf(strHash)
    End Function

    Function MakeActivationKey(ByRef sProductID As String) As String
        Dim strOrig, strHash As String
        Dim S, A2 As Integer

        strOrig = sProductID

        For S = 1 To Len(sProductID)
            ' Each character shifted up by 13 is appended, e.g. "A" (65) adds "N" (78).
            A2 = Asc(Mid(sProductID, S, 1)) + 13
            strOrig = strOrig & Chr(A2)
        Next S

        strHash = SecureHash(strOrig)

        MakeActivationKey = ProgCodeProf(strHash)
    End Function

    Function SecureHash(ByRef sText As String) As String
        Dim bytHash() As Byte = System.Security.Cryptography.SHA256.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(sText))
        ' BitConverter writes dash-separated uppercase hex pairs; removing the dashes leaves 64
        ' characters.
        SecureHash = BitConverter.ToString(bytHash).Replace("-", "")
    End Function

End Module
