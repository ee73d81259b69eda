' Stand-in for the Windows Script Host's "WScript.Shell" COM object, which does not exist here.
' CreateObject("WScript.Shell") finds this class by its ProgId. It carries only the registry
' members that basProductAkt_RegistryCrypt calls, on "HKEY_...\key\value" paths, and works on
' Microsoft.Win32.Registry (under Mono, its file-backed registry).
<System.Runtime.InteropServices.ProgId("WScript.Shell")> _
Public Class WScriptShell

    Public Function RegRead(ByVal Path As String) As Object
        Dim Wert As Object = Nothing
        Using Schluessel As Microsoft.Win32.RegistryKey = OpenKey(Path, False)
            If Schluessel IsNot Nothing Then Wert = Schluessel.GetValue(ValueName(Path))
        End Using
        ' Like the original, a missing key or value is an error.
        If Wert Is Nothing Then Throw New ArgumentException("Registry value not found: " & Path)
        Return Wert
    End Function

    Public Sub RegWrite(ByVal Path As String, ByVal Value As Object, Optional ByVal Typ As String = "REG_SZ")
        Dim Art As Microsoft.Win32.RegistryValueKind
        Select Case Typ
            Case "REG_DWORD" : Art = Microsoft.Win32.RegistryValueKind.DWord
            Case "REG_EXPAND_SZ" : Art = Microsoft.Win32.RegistryValueKind.ExpandString
            Case "REG_BINARY" : Art = Microsoft.Win32.RegistryValueKind.Binary
            Case Else : Art = Microsoft.Win32.RegistryValueKind.String
        End Select
        Using Schluessel As Microsoft.Win32.RegistryKey = OpenKey(Path, True)
            Schluessel.SetValue(ValueName(Path), Value, Art)
        End Using
    End Sub

    Public Sub RegDelete(ByVal Path As String)
        Using Schluessel As Microsoft.Win32.RegistryKey = OpenKey(Path, True)
            Schluessel.DeleteValue(ValueName(Path))
        End Using
    End Sub

    ''' <summary>Opens (or, for writing, creates) the key part of a path: all before the last backslash.</summary>
    Private Shared Function OpenKey(ByVal Path As String, ByVal Schreiben As Boolean) As Microsoft.Win32.RegistryKey
        Dim Teile() As String = Path.Substring(0, Path.LastIndexOf("\"c)).Split(New Char() {"\"c}, 2)
        Dim Wurzel As Microsoft.Win32.RegistryKey
        Select Case Teile(0).ToUpperInvariant()
            Case "HKEY_LOCAL_MACHINE", "HKLM" : Wurzel = Microsoft.Win32.Registry.LocalMachine
            Case "HKEY_CURRENT_USER", "HKCU" : Wurzel = Microsoft.Win32.Registry.CurrentUser
            Case "HKEY_CLASSES_ROOT", "HKCR" : Wurzel = Microsoft.Win32.Registry.ClassesRoot
            Case Else : Throw New ArgumentException("Unknown registry root: " & Teile(0))
        End Select
        If Schreiben Then Return Wurzel.CreateSubKey(Teile(1))
        Return Wurzel.OpenSubKey(Teile(1))
    End Function

    Private Shared Function ValueName(ByVal Path As String) As String
        Return Path.Substring(Path.LastIndexOf("\"c) + 1)
    End Function

End Class
