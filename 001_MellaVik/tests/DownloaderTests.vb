Imports System.IO
Imports MellaVik

''' <summary>
''' Drives the shared Downloader and a fresh http_downloader against files served from
''' UPDATE_SERVER_ROOT; each test that saves a file first calls InStartupFolder, because downloads
''' land in the startup folder.
''' </summary>
Public Class DownloaderTests
    <Fact>
    Public Sub ServedFileLandsInTheStartupFolder()
        InStartupFolder()
        Serve("updater/client/news.txt", "news")
        ' Download reports success as a Boolean and saves the file under the last part of its URL,
        ' so the text is read back from "news.txt" in the current folder.
        Assert.True(Downloader.Download("http://www.belnoria.example/updater/client/news.txt", "."))
        Assert.Equal("news", File.ReadAllText("news.txt"))
    End Sub

    <Fact>
    Public Sub NotFoundOrNoHttpUrlFails()
        Assert.False(Downloader.Download("http://www.belnoria.example/updater/client/none.txt", "."))
        ' LastError keeps the reason for the latest failure: the 404 text from the server, then
        ' the message from the scheme check for an ftp address.
        Assert.Contains("404", Downloader.LastError)
        Assert.False(Downloader.Download("ftp://www.belnoria.example/news.txt", "."))
        Assert.Contains("Must enter a valid HTTP URL", Downloader.LastError)
    End Sub

    <Fact>
    Public Sub FailedSaveLeavesTheConnectionFree()
        InStartupFolder()
        Serve("updater/client/locked.txt", "locked")
        ' A folder under the name "_locked.txt" makes each save of locked.txt fail; the later
        ' successful download shows those three failures left the downloader able to fetch again.
        Directory.CreateDirectory("_locked.txt")
        For attempt As Integer = 1 To 3
            Assert.False(Downloader.Download("http://www.belnoria.example/updater/client/locked.txt", "."))
        Next
        Serve("updater/client/news.txt", "news")
        Assert.True(Downloader.Download("http://www.belnoria.example/updater/client/news.txt", "."))
    End Sub

    <Fact>
    Public Sub CancelKeepsTheFileInPlaceAndTheNextDownloadRuns()
        InStartupFolder()
        Serve("updater/client/big.bin", New String("x"c, 5000))
        File.WriteAllText("big.bin", "old")
        Dim downloader As New pelvifen.http_downloader
        Dim cancel As Boolean = True
        ' Cancel called from BytesReceived stops the first download during the transfer, and the
        ' test expects this as a thrown Exception; once cancel is False, the same object downloads
        ' again and writes all 5000 bytes.
        AddHandler downloader.BytesReceived, Sub() If cancel Then downloader.Cancel()
        downloader.DownloadURLitems.Add("http://www.belnoria.example/updater/client/big.bin")
        Assert.Throws(Of Exception)(Function() downloader.Download())
        ' The text "old" is still in big.bin, so a cancelled download leaves the existing file in
        ' place.
        Assert.Equal("old", File.ReadAllText("big.bin"))
        cancel = False
        Assert.True(downloader.Download())
        Assert.Equal(5000, New FileInfo("big.bin").Length)
    End Sub
End Class
