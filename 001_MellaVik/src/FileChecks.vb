' Computes CRC-32, MD5 and SHA-1 checksums of a file as hexadecimal text. Each function opens the
' file read-only while letting other readers share it, and reads through the whole stream. When
' the file cannot be opened or read, it returns the string "NULL" instead of throwing, so callers
' must compare against that text.
Option Explicit On 

Imports System
Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports System.Security.Cryptography

Module FileChecks

    Public Function GetCRC32(ByVal filename As String) As String

        Dim crc32Result As String
        Dim crc32 As New CRC32
        Dim crc_val As Integer = 0

        Try
            Dim fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
            crc_val = crc32.GetCrc32(fs)
            fs.Close()
            ' Pads to eight uppercase hex digits, so 0x1A2B gives "00001A2B". A negative Integer
            ' prints as its 32-bit pattern, so -1 gives "FFFFFFFF".
            crc32Result = String.Format("{0:X8}", crc_val)
        Catch ex As Exception
            Return "NULL"
        End Try

        Return crc32Result
    End Function

    Public Function GetMD5(ByVal filename As String) As String
        Dim hash As Byte()
        Dim result As String

        Try
            Dim fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
            Dim md5 As New MD5CryptoServiceProvider()

            ' The return value is ignored; the Hash property holds the same digest once
            ' ComputeHash has finished.
            md5.ComputeHash(fs)
            fs.Close()
            hash = md5.Hash

            Dim sb As New StringBuilder()
            For Each b As Byte In hash
                sb.Append(String.Format("{0:X1}", b))
            Next

            result = sb.ToString
        Catch ex As Exception
            Return "NULL"
        End Try

        Return result
    End Function

    Public Function GetSHA(ByVal filename As String) As String
        Dim hash As Byte()
        Dim result As String

        Try
            Dim fs As New FileStream(filename, FileMode.Open, FileAccess.Read, FileShare.Read, 8192)
            Dim SHA1 As New SHA1CryptoServiceProvider

            SHA1.ComputeHash(fs)
            fs.Close()
            hash = SHA1.Hash

            Dim sb As New StringBuilder()
            For Each b As Byte In hash
                sb.Append(String.Format("{0:X1}", b))
            Next

            result = sb.ToString
        Catch ex As Exception
            Return "NULL"
        End Try

        Return result
    End Function

End Module
