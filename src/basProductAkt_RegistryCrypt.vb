Imports Microsoft.Win32 'Für den WebModus anwendbar!!!!

Module basProductAkt_RegistryCrypt
	Public Const RegDateAblauf As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsTRE\CTL01"
	Public Const RegDateLastUse As String = "HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\SystemCertificates\TrustedPublisher\CTLsRTE\CTL02"
	Function RegRead(ByRef Path As String) As String
		On Error GoTo errHandler
		Dim WSO As Object
		WSO = CreateObject("WScript.Shell")
		RegRead = WSO.RegRead(Path)
		Exit Function
errHandler:
		RegRead = ""
	End Function

	Function RegWrite(ByVal Path As String, ByVal Value As String, Optional ByVal Typ As String = "REG_SZ") As Boolean
		On Error GoTo errHandler
		Dim WSO As Object
		WSO = CreateObject("WScript.Shell")
		WSO.RegWrite(Path, Value, Typ) 'REG_BINARY, REG_EXPAND_SZ, REG_DWORD
		RegWrite = True
		Exit Function
errHandler:
		RegWrite = False
	End Function

	Function RegDelete(ByRef Path As String) As Boolean
		On Error GoTo errHandler
		Dim WSO As Object
		WSO = CreateObject("WScript.Shell")
		WSO.RegDelete(Path)
		RegDelete = True
		Exit Function
errHandler:
		RegDelete = False
	End Function

	Function IsTrialVersion(ByRef sPfadAblauf As String, ByRef sPfadLastUse As String) As Boolean
		Dim dtDateAblauf, dtDateLastUse As Date
		Dim sTemp As String

		sTemp = RegRead(sPfadAblauf) 'nach Installation
		' RegistryDecrypt takes its argument ByRef and consumes it character by character, so
		' sTemp is empty after the IsDate test and must be read again before the real decode.
		If Not IsDate(RegistryDecrypt(sTemp)) Then
			IsTrialVersion = False
			Exit Function
		Else
			sTemp = RegRead(sPfadAblauf) 'nach Installation
			dtDateAblauf = RegistryDecrypt(sTemp)
		End If
		sTemp = RegRead(sPfadLastUse)
		If Not IsDate(RegistryDecrypt(sTemp)) Then
			IsTrialVersion = False
			Exit Function
		Else
			sTemp = RegRead(sPfadLastUse)
			dtDateLastUse = RegistryDecrypt(sTemp)
		End If

		' The result is True only when both values decode to dates, the expiry is still ahead of
		' Now and the last-use date is not; e.g. expiry next month and last use yesterday gives
		' True, while an expired date or a last use dated tomorrow gives False.
		If dtDateAblauf > Now Then
			If dtDateLastUse > Now Then
				IsTrialVersion = False
			Else
				IsTrialVersion = True
			End If
		Else
			IsTrialVersion = False
		End If
	End Function

	Function GetRestTestZeit(ByRef sPfadAblauf As String) As Short
		Dim dtDateAblauf As Date
		Dim sTemp As String

		sTemp = RegRead(sPfadAblauf)
		dtDateAblauf = RegistryDecrypt(sTemp)
		' ToOADate counts days, so the difference is the days left, and CShort rounds .5 to even;
		' e.g. 10.5 days gives 10, and a past expiry gives a negative count.
		GetRestTestZeit = CShort(dtDateAblauf.ToOADate - Now.ToOADate)
	End Function

	Function RegistryEncrypt(ByRef Message As String) As String
		Dim nCodedLetter As Short, order As String, Nbre_Lettres As Object, code As String
		Dim tmp As String

		Randomize()
		On Error GoTo nixEnc
		' Message is ByRef, so the caller's string is reversed in place as well.
		Message = Reverse_String(Message)
		order = Message
		'The first number of the encrypted code defines the incrementation of the letter.
		nCodedLetter = Int(Rnd() * 73) + 37 'Use numbers between 37 and 109 for the incrementation
		If nCodedLetter < 0 Then tmp = nCodedLetter : tmp = Right(tmp, Len(tmp) - 1) : nCodedLetter = tmp
		nCodedLetter = nCodedLetter / 2
		code = nCodedLetter & ";"
		'The rest of the code is an incrementation of ASCII values + kode
		For Nbre_Lettres = 1 To Len(order)
			' Asc reads only the first character of Left(order, n), which is the current letter
			' because order loses its head each pass; e.g. "AB" reversed to "BA" with shift 20
			' gives "20;46;44;".
			code = code & Asc(Left(order, Nbre_Lettres)) - nCodedLetter & ";"
			nCodedLetter = nCodedLetter + 1
			order = Right(order, Len(order) - 1)
		Next Nbre_Lettres
' An error jumps here and returns whatever fields were built so far.
nixEnc:
		RegistryEncrypt = code
	End Function


	Function RegistryDecrypt(ByRef code As String) As String
		Dim nCodedLetter As Short
		Dim Code_letter As String

		On Error GoTo nixOrder
		Code_letter = ""
		' Input without a semicolon, including an empty string, makes Right raise on a negative
		' length, so the handler returns an empty result.
		Do Until Left(code, 1) = ";"
			Code_letter = Code_letter & Left(code, 1)
			code = Right(code, Len(code) - 1)
		Loop
		nCodedLetter = CShort(Code_letter)
		Code_letter = "" : code = Right(code, Len(code) - 1)

		Do Until code = ""
			Do Until Left(code, 1) = ";"
				Code_letter = Code_letter & Left(code, 1)
				code = Right(code, Len(code) - 1)
			Loop

			' Each field plus the running shift is a character code; "20;46;44;" gives 66 and 65,
			' "BA", which the final reverse turns back into "AB".
			RegistryDecrypt = RegistryDecrypt + Chr(CInt(Code_letter) + nCodedLetter)
			code = Right(code, Len(code) - 1)
			Code_letter = ""
			nCodedLetter = nCodedLetter + 1
		Loop
		RegistryDecrypt = Reverse_String(RegistryDecrypt)
nixOrder:
	End Function

	Function Reverse_String(ByRef Message As String) As String
		Dim rest As Object

		For rest = 1 To Len(Message)
			' Right(Message, rest) followed by Left(..., 1) picks the character rest places from
			' the end, so "abc" yields "c", "b", "a"; an empty input returns Nothing.
			Reverse_String = Reverse_String & Left(Right(Message, rest), 1)
		Next rest
	End Function

End Module
