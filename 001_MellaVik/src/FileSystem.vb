Imports System.IO
Imports Microsoft.Win32
Partial Public Class FileSystem
	Private FileData() as String
	Private FilePos as Integer
	Private szFilename as String
	Private strFileToEncrypt As String
	Private strFileToDecrypt As String
	Private strOutputEncrypt As String
	Private strOutputDecrypt As String
	Private fsInput As FileStream
	Private fsOutput As FileStream
	Private Enum CryptoAction
		'Define actions
		ActionEncrypt = 1
		ActionDecrypt = 2
	End Enum


	Public Sub New()

	End Sub
	Public ReadOnly Property Filename As String
		Get
			Return szFilename
		End Get
	End Property
	''' <summary>
	''' GetNextLine advances FilePos after reading, so this is the index of the line it last
	''' returned.
	''' </summary>
	Public Function GetCurrentLine() As Integer
		Return FilePos - 1
	End Function
	''' <summary>
	''' This is the last valid index, not the number of lines.
	''' </summary>
	Public Function GetMaxLines() As Integer
		Return FileData.GetUpperBound(0)
	End Function
	Public Sub Reset()
		FilePos = 1
	End Sub
	''' <summary>
	''' Returns "" when any checksum of version.ini comes back as "NULL". A key character that
	''' matches a checksum character is replaced by the character after it, and replacements can
	''' chain: with seed "1A2B" a "1" becomes A, then 2, then B.
	''' </summary>
	Protected Function ResolveKey() as String
		dim version as String = FileChecks.GetCRC32("version.ini")
		dim seed() as Char

		if version = "NULL" then
			Return ""
		End If

		dim key_md5 as string = FileChecks.GetMD5("version.ini")
		dim key_sha as string = FileChecks.GetSHA("version.ini")

		if key_md5 = "NULL" or key_sha = "NULL" then
			Return ""
		End If

		dim realkey as String = key_md5 + key_sha

		dim ret() as Char = realkey.ToCharArray
		seed = version.ToCharArray
		dim idx as integer
		dim idy as integer

		for idx = 0 to ret.GetUpperBound(0)
			' The loop stops one short so that idy + 1 stays inside seed.
			for idy = 0 to ( seed.GetUpperBound(0) - 1)
				if ( ret(idx) = seed(idy) ) Then
					ret(idx) = seed( idy + 1 )
				End If
			next
		Next

		Return New String(ret)
	End Function
	''' <summary>
	''' Returns True even when the file does not exist, and False only after an error message has
	''' been shown.
	''' </summary>
	Public Function DeleteFile() As Boolean
		Try

			If File.Exists(szFilename) Then
				File.Delete(szFilename)
			End If
			Return True
		Catch
			Msgbox("Error Deleting! : " & Err().Number & ": " & Err().Description)
			Return False
		End Try
	End Function
	''' <summary>
	''' index must lie between 0 and GetMaxLines, because nothing here checks it.
	''' </summary>
	Public Function GetLine(Byval index as Integer) as String
		Return FileData(index)
	End Function
	''' <summary>
	''' "NULL" marks both the end of the data and an empty line. It is also returned when FileData
	''' was never filled.
	''' </summary>
	Public Function GetNextLine() As String
		Try
			If (FilePos > FileData.GetUpperBound(0)) Then
				Return "NULL"
			Else
				Dim tmptext As String = FileData(FilePos)
				FilePos += 1
				If tmptext = "" Then tmptext = "NULL"
				Return tmptext
			End If
		Catch Except As Exception
			Return "NULL"
		End Try
	End Function
	''' <summary>
	''' Reads the lines of filename, decrypting them first when encrypted is True. Returns 0, or
	''' NOTFOUND, WRONGPASS (no version.ini, or one that does not open the file) or UNKNOWN. The
	''' first GetNextLine gives line 0, which Reset skips.
	''' </summary>
	Public Function OpenFile(ByVal filename As String, ByVal encrypted As Boolean) As Integer
		szFilename = filename
		If Not File.Exists(filename) Then Return NOTFOUND
		Dim source As String = filename
		If encrypted Then
			Dim ret As Integer = EncryptOrDecryptFile(filename, CryptoAction.ActionDecrypt)
			If ret <> 0 Then Return ret
			source = strOutputDecrypt
		End If
		Try
			FileData = File.ReadAllLines(source)
		Catch
			Return UNKNOWN
		Finally
			If encrypted Then File.Delete(strOutputDecrypt)
		End Try
		FilePos = 0
		Return 0
	End Function
	Public Sub SetFilePos(index as Integer)
		FilePos = index
	End Sub

#Region " Encryption "
	Public Sub Encrypt(filename As String)
		Me.szFilename = filename
		EncryptOrDecryptFile(szFilename, CryptoAction.ActionEncrypt)
	End Sub

	''' <summary>
	''' Returns Nothing when ResolveKey gives "". The key is the first 32 bytes of the 64-byte
	''' SHA-512 digest. CByte overflows on any character code above 255.
	''' </summary>
	Private Function CreateKey() As Byte()
		'Convert strPassword to an array and store in chrData.
		Dim chrData() As Char = ResolveKey().ToCharArray
		'Use intLength to get strPassword size.
		Dim intLength As Integer = chrData.GetUpperBound(0)

		If intLength < 0 Then
			Return Nothing
		End If

		'Declare bytDataToHash and make it the same size as chrData.
		Dim bytDataToHash(intLength) As Byte

		'Use For Next to convert and store chrData into bytDataToHash.
		Dim i As Integer
		For i = 0 To chrData.GetUpperBound(0)
			bytDataToHash(i) = CByte(Asc(chrData(i)))
		Next

		'Declare what hash to use.
		Dim SHA512 As New System.Security.Cryptography.SHA512Managed()
		'Declare bytResult, Hash bytDataToHash and store it in bytResult.
		Dim bytResult As Byte() = SHA512.ComputeHash(bytDataToHash)

		'Declare bytKey(31).  It will hold 256 bits.
		Dim bytKey(31) As Byte

		'Use For Next to put a specific size (256 bits) of bytResult into bytKey.
		'The 0 To 31 will put the first 256 bits of bytResult into bytKey.
		Dim j As Integer
		For j = 0 To 31
			bytKey(j) = bytResult(j)
		Next

		Return bytKey
	End Function

	Private Function CreateIV() As Byte()
		'Convert strPassword to an array and store in chrData.
		Dim chrData() As Char = ResolveKey().ToCharArray
		'Use intLength to get strPassword size.
		Dim intLength As Integer = chrData.GetUpperBound(0)

		If intLength < 0 Then
			Return Nothing
		End If

		'Declare bytDataToHash and make it the same size as chrData.
		Dim bytDataToHash(intLength) As Byte

		'Use For Next to convert and store chrData into bytDataToHash.
		Dim i As Integer
		For i = 0 To chrData.GetUpperBound(0)
			bytDataToHash(i) = CByte(Asc(chrData(i)))
		Next

		'Declare what hash to use.
		Dim SHA512 As New System.Security.Cryptography.SHA512Managed()
		'Declare bytResult, Hash bytDataToHash and store it in bytResult.
		Dim bytResult As Byte() = SHA512.ComputeHash(bytDataToHash)

		'Declare bytIV(15).  It will hold 128 bits.
		Dim bytIV(15) As Byte

		'Use For Next to put a specific size (128 bits) of bytResult into bytIV.
		'The 32 To 47 will put the last 128 bits of bytResult into bytIV.
		Dim j As Integer
		' Bytes 32 to 47 are used, so the IV never overlaps key bytes 0 to 31.
		For j = 32 To 47
			bytIV(j - 32) = bytResult(j)
		Next

		Return bytIV
	End Function

	''' <summary>
	''' Rijndael with the key and IV from version.ini. Encrypting replaces strInputFile; decrypting
	''' writes strOutputDecrypt. Returns 0, WRONGPASS when the key is missing or does not fit, or
	''' UNKNOWN.
	''' </summary>
	Private Function EncryptOrDecryptFile(ByVal strInputFile As String, ByVal Direction As CryptoAction) As Integer
		Dim bytKey As Byte() = CreateKey()
		Dim bytIV As Byte() = CreateIV()
		If bytKey Is Nothing Then Return WRONGPASS

		Dim cspRijndael As New System.Security.Cryptography.RijndaelManaged()
		Dim crTransform As System.Security.Cryptography.ICryptoTransform
		Dim strOutputFile As String
		If Direction = CryptoAction.ActionEncrypt Then
			strFileToEncrypt = strInputFile
			strOutputEncrypt = strInputFile & ".enc"
			strOutputFile = strOutputEncrypt
			crTransform = cspRijndael.CreateEncryptor(bytKey, bytIV)
		Else
			strFileToDecrypt = strInputFile
			strOutputDecrypt = strInputFile & ".dec"
			strOutputFile = strOutputDecrypt
			crTransform = cspRijndael.CreateDecryptor(bytKey, bytIV)
		End If

		Dim ret As Integer = 0
		Try
			fsInput = New FileStream(strInputFile, FileMode.Open, FileAccess.Read)
			fsOutput = New FileStream(strOutputFile, FileMode.Create, FileAccess.Write)
			Dim csCryptoStream As New System.Security.Cryptography.CryptoStream(fsOutput, crTransform, System.Security.Cryptography.CryptoStreamMode.Write)
			fsInput.CopyTo(csCryptoStream)
			csCryptoStream.FlushFinalBlock()
		Catch ex As System.Security.Cryptography.CryptographicException
			ret = WRONGPASS
		Catch ex As Exception
			ret = UNKNOWN
		Finally
			If fsInput IsNot Nothing Then fsInput.Close()
			If fsOutput IsNot Nothing Then fsOutput.Close()
		End Try

		If ret <> 0 Then
			File.Delete(strOutputFile)
		ElseIf Direction = CryptoAction.ActionEncrypt Then
			File.Delete(strFileToEncrypt)
			File.Move(strOutputEncrypt, strFileToEncrypt)
		End If
		Return ret
	End Function

#End Region

End Class
