Imports System.IO
Imports MellaVik

Public Class DownloaderTests
    <Fact>
    Public Sub ServedFileLandsInTheStartupFolder()
        InStartupFolder()
        Serve("updater/client/news.txt", "news")
        Assert.True(Downloader.Download("http://www.belnoria.example/updater/client/news.txt", "."))
        Assert.Equal("news", File.ReadAllText("news.txt"))
    End Sub

    <Fact>
    Public Sub NotFoundOrNoHttpUrlFails()
        Assert.False(Downloader.Download("http://www.belnoria.example/updater/client/none.txt", "."))
        Assert.Contains("404", Downloader.LastError)
        Assert.False(Downloader.Download("ftp://www.belnoria.example/news.txt", "."))
        Assert.Contains("Must enter a valid HTTP URL", Downloader.LastError)
    End Sub
End Class
