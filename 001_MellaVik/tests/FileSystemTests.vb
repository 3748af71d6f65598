Imports System.IO
Imports MellaVik

''' <summary>
''' Each test starts in a new folder with a version.ini and a plain three-line list.tmp; Encrypt
''' rewrites list.tmp in place, and OpenFile with True can read it back only while that same
''' version.ini is present.
''' </summary>
Public Class FileSystemTests
    Public Sub New()
        InNewFolder()
        File.WriteAllText("version.ini", "[Version]" & vbCrLf & "Build=501" & vbCrLf)
        File.WriteAllText("list.tmp", "Updater:5.01b" & vbCrLf & "FIL a" & vbCrLf & "FIL b" & vbCrLf)
    End Sub

    <Fact>
    Public Sub EncryptedListReadsBackLineByLine()
        Call New FileSystem().Encrypt("list.tmp")
        Assert.DoesNotContain("FIL a", File.ReadAllText("list.tmp"))

        Dim list As New FileSystem
        Assert.Equal(0, list.OpenFile("list.tmp", True))
        Assert.Equal("list.tmp", list.Filename)
        Assert.Equal("Updater:5.01b", list.GetNextLine())
        ' After the header line is read, the current line is 0; Reset then goes to just after the
        ' header, so the next reads give "FIL a" and "FIL b" and leave the current line at 2.
        Assert.Equal(0, list.GetCurrentLine())
        list.Reset()
        Assert.Equal("FIL a", list.GetNextLine())
        Assert.Equal("FIL b", list.GetNextLine())
        Assert.Equal(2, list.GetCurrentLine())
        ' A read past the last line returns "NULL", and no decrypted "list.tmp.dec" file is left
        ' on disk.
        Assert.Equal("NULL", list.GetNextLine())
        Assert.False(File.Exists("list.tmp.dec"))
    End Sub

    <Fact>
    Public Sub OnlyTheSameVersionIniOpensTheList()
        Call New FileSystem().Encrypt("list.tmp")
        File.WriteAllText("version.ini", "[Version]" & vbCrLf & "Build=502" & vbCrLf)
        ' If Build changes from 501 to 502, or version.ini is deleted, the list no longer opens
        ' and OpenFile returns WRONGPASS; a missing list returns NOTFOUND.
        Assert.Equal(WRONGPASS, New FileSystem().OpenFile("list.tmp", True))
        File.Delete("version.ini")
        Assert.Equal(WRONGPASS, New FileSystem().OpenFile("list.tmp", True))
        Assert.Equal(NOTFOUND, New FileSystem().OpenFile("missing.tmp", True))
    End Sub

    <Fact>
    Public Sub PlainListIsReadAsItIs()
        Dim list As New FileSystem
        Assert.Equal(0, list.OpenFile("list.tmp", False))
        Assert.Equal("Updater:5.01b", list.GetNextLine())
    End Sub
End Class
