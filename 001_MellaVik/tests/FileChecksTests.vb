Imports System.IO
Imports MellaVik

''' <summary>
''' Checks the CRC32, MD5 and SHA helpers against fixed uppercase hex values for the three bytes
''' "abc", and checks the text they return for a missing file.
''' </summary>
Public Class FileChecksTests
    <Fact>
    Public Sub ChecksumsInTheFormatsOfTheDownloadList()
        InNewFolder()
        File.WriteAllText("abc.txt", "abc")
        Assert.Equal("352441C2", FileChecks.GetCRC32("abc.txt"))
        ' MD5 90 01 50 ... and SHA-1 ... 47 06 81 ...: bytes below 0x10 lose their leading zero.
        Assert.Equal("90150983CD24FB0D6963F7D28E17F72", FileChecks.GetMD5("abc.txt"))
        Assert.Equal("A9993E36476816ABA3E25717850C26C9CD0D89D", FileChecks.GetSHA("abc.txt"))
    End Sub

    <Fact>
    Public Sub MissingFileGivesNull()
        InNewFolder()
        ' Each of the three helpers returns the text "NULL" for a missing file and does not throw.
        Assert.Equal("NULL", FileChecks.GetCRC32("none.txt"))
        Assert.Equal("NULL", FileChecks.GetMD5("none.txt"))
        Assert.Equal("NULL", FileChecks.GetSHA("none.txt"))
    End Sub
End Class
