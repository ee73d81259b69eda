Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility

Module basProductAkt_WinVersion
	''' <summary>
	''' Field order and sizes must match the Windows OSVERSIONINFOEX layout, because GetVersionEx
	''' fills the structure by position.
	''' </summary>
	Private Structure OSVERSIONINFOEX
		Dim dwOSVersionInfoSize As Integer
		Dim dwMajorVersion As Integer
		Dim dwMinorVersion As Integer
		Dim dwBuildNumber As Integer
		Dim dwPlatformId As Integer
		''' <summary>
		''' The fixed 128-element array is marshaled inline; with the ANSI entry point each byte
		''' becomes one Char, and unused positions come back as nulls.
		''' </summary>
		<VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
		Dim wServicePackMajor As Short
		Dim wServicePackMinor As Short
		Dim wSuiteMask As Short
		Dim wProductType As Byte
		Dim wReserved As Byte
	End Structure

	''' <summary>
	''' This structure is used only for its size, to request the shorter form in the fallback.
	''' </summary>
	Private Structure OSVERSIONINFO
		Dim dwOSVersionInfoSize As Integer
		Dim dwMajorVersion As Integer
		Dim dwMinorVersion As Integer
		Dim dwBuildNumber As Integer
		Dim dwPlatformId As Integer
		<VBFixedString(128), System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=128)> Public szCSDVersion() As Char
	End Structure

	''' <summary>
	''' These values are compared against dwPlatformId, while the constants below are compared
	''' against wProductType and tested as wSuiteMask bits.
	''' </summary>
	Private Const VER_PLATFORM_WIN32s As Integer = 0
	Private Const VER_PLATFORM_WIN32_WINDOWS As Integer = 1
	Private Const VER_PLATFORM_WIN32_NT As Integer = 2

	Private Const VER_NT_SERVER As Integer = 3
	Private Const VER_NT_WORKSTATION As Integer = 1
	Private Const VER_SUITE_PERSONAL As Integer = 512
	Private Const VER_SUITE_DATACENTER As Integer = &H80
	Private Const VER_SUITE_ENTERPRISE As Integer = 2

	''' <summary>
	''' No CharSet is given, so strings marshal as ANSI, matching the GetVersionExA alias.
	''' </summary>
	Private Declare Function GetVersionEx Lib "kernel32" _
	  Alias "GetVersionExA" _
	  (ByRef lpVersionInformation As OSVERSIONINFOEX) As Integer

	'Function to do conversion of win32 OS # to name
	Public Function GetWindowsVersion() As String
		' Errors do not abort: a failing statement is skipped, and the function may return Nothing
		' or whatever name was already set.
		On Error Resume Next
		Dim lResult As Integer
		Dim tOSInfo As OSVERSIONINFOEX
		' The size field tells the API which structure form it receives, so it must be set before
		' each call.
		tOSInfo.dwOSVersionInfoSize = Len(tOSInfo)
		lResult = GetVersionEx(tOSInfo)

		If lResult = 0 Then
			Dim tBasicInfo As OSVERSIONINFO
			' The same extended buffer is reused with the smaller size, so the service-pack, suite
			' and product fields keep their zero defaults; a second failure returns Nothing.
			tOSInfo.dwOSVersionInfoSize = Len(tBasicInfo)
			If GetVersionEx(tOSInfo) = 0 Then Exit Function
		End If

		Select Case tOSInfo.dwPlatformId
			'win32s (windows 3.1 32 bit extensions)
			Case VER_PLATFORM_WIN32s
				GetWindowsVersion = "Win32s für Windows 3.x"

				'win95, win95 OSR2, win98, win98 SE, win me
			Case VER_PLATFORM_WIN32_WINDOWS
				Select Case tOSInfo.dwMinorVersion
					Case 0
						' CStr of the array keeps the trailing nulls, so Trim_Renamed is needed
						' before comparing the text to single letters such as "A".
						Select Case UCase(Trim_Renamed(CStr(tOSInfo.szCSDVersion)))
							Case "A"
								GetWindowsVersion = "Windows 95 A"
							Case "B", "C"
								GetWindowsVersion = "Windows 95 OSR2"
							Case Else
								GetWindowsVersion = "Windows 95"
						End Select
					Case 10
						Select Case UCase(Trim_Renamed(CStr(tOSInfo.szCSDVersion)))
							Case "A"
								GetWindowsVersion = "Windows 98 SE"
							Case Else
								GetWindowsVersion = "Windows 98"
						End Select
					Case 90
						GetWindowsVersion = "Windows ME"
				End Select

				' Winnt 3.51, winnt 4.0, win2000,
			Case VER_PLATFORM_WIN32_NT
				Select Case tOSInfo.dwMajorVersion
					Case 3
						GetWindowsVersion = "Windows NT 3." & tOSInfo.dwMinorVersion
					Case 4
						' This takes the last character of the service-pack text: "Service Pack 6"
						' gives 6 and leads to a check of wProductType, while "Service Pack 5"
						' gives the plain name.
						If CShort(Right(Trim_Renamed(CStr(tOSInfo.szCSDVersion)), 1)) >= 6 Then
							If tOSInfo.wProductType = VER_NT_WORKSTATION Then
								GetWindowsVersion = "Windows NT 4.0 Workstation"
							Else
								GetWindowsVersion = "Windows NT 4.0 Server"
							End If
						Else
							GetWindowsVersion = "Windows NT 4.0"
						End If
					Case 5
						Select Case tOSInfo.dwMinorVersion
							Case 0
								If tOSInfo.wProductType = VER_NT_WORKSTATION Then
									GetWindowsVersion = "Windows 2000 Professional"
								Else
									' The enterprise bit is tested first, so a mask with both it
									' and the datacenter bit (&H80) reports Advanced Server.
									If (tOSInfo.wSuiteMask And VER_SUITE_ENTERPRISE) = VER_SUITE_ENTERPRISE Then
										GetWindowsVersion = "Windows 2000 Advanced Server"
									ElseIf (tOSInfo.wSuiteMask And VER_SUITE_DATACENTER) = VER_SUITE_DATACENTER Then
										GetWindowsVersion = "Windows 2000 Datacenter Server"
									Else
										GetWindowsVersion = "Windows 2000 Server"
									End If
								End If
							Case 1
								If tOSInfo.wProductType = VER_NT_WORKSTATION Then
									If (tOSInfo.wSuiteMask And VER_SUITE_PERSONAL) = VER_SUITE_PERSONAL Then
										GetWindowsVersion = "Windows XP Home Edition"
									Else
										GetWindowsVersion = "Windows XP Professional"
									End If
								Else
									' Major 5 minor 1 without the workstation product type falls
									' into the same unknown-version text as any later minor
									' version.
									GetWindowsVersion = "Neue, unbekannte Windows-Version"
								End If
							Case Else
								GetWindowsVersion = "Neue, unbekannte Windows-Version"
						End Select
					Case Else
						GetWindowsVersion = "Unbekannte Version"
				End Select

			Case Else
				GetWindowsVersion = "Unbekannte Version"
		End Select
	End Function

	Private Function Trim_Renamed(ByVal InString As String) As String
		Dim StringX As String
		' The right end is trimmed first and then the left; either order gives the same result.
		StringX = LTrim_Renamed(RTrim_Renamed(InString))
		Trim_Renamed = StringX
	End Function

	Public Function LTrim_Renamed(ByVal InString As String) As String
		'Trim off any space, tabs, or nulls from the beginning of the string
		While Len(InString) > 0 AndAlso InStr(Constants.vbNullChar & Constants.vbTab & Chr(Keys.Space), Left(InString, 1)) > 0
			InString = Mid(InString, 2)
		End While
		LTrim_Renamed = InString
	End Function

	Public Function RTrim_Renamed(ByVal InString As String) As String
		'Trim off any space, tabs, or nulls from the end of the string
		While Len(InString) > 0 AndAlso InStr(Constants.vbNullChar & Constants.vbTab & Chr(Keys.Space), Right(InString, 1)) > 0
			' Only the last character is dropped per pass, so a buffer of 128 mostly-null
			' characters shrinks one position at a time down to the visible text.
			InString = Left(InString, Len(InString) - 1)
		End While
		RTrim_Renamed = InString
	End Function

End Module
