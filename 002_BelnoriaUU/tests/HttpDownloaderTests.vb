Imports System.IO
Imports BelnoriaUU.pelvifen

Public Class HttpDownloaderTests
    Private Shared Sub Serve(ByVal name As String, ByVal content As String)
        Dim full As String = Path.Combine(Environment.GetEnvironmentVariable("UPDATE_SERVER_ROOT"), "updater", "client", name)
        Directory.CreateDirectory(Path.GetDirectoryName(full))
        File.WriteAllText(full, content)
    End Sub

    <Fact>
    Public Sub FetchesIntoTheStartupFolderOverAnOlderCopy()
        Serve("Belnoria.exe", "new build")
        Dim target As String = Path.Combine(Application.StartupPath, "Belnoria.exe")
        File.WriteAllText(target, "old build")

        Dim downloader As New http_downloader
        downloader.ProgressBar = New ProgressBar
        downloader.DownloadURLitems.Add("http://updates.example/updater/client/Belnoria.exe")
        Assert.True(downloader.Download())
        Assert.Equal("new build", File.ReadAllText(target))
        Assert.Equal(9, downloader.ProgressBar.Value)
    End Sub

    <Fact>
    Public Sub MissingFileRaisesDownloadFailed()
        Dim downloader As New http_downloader
        Dim failed As String = Nothing
        AddHandler downloader.DownloadFailed, Sub(item, message) failed = item.Filename
        downloader.DownloadURLitems.Add("http://updates.example/updater/client/none.exe")
        Assert.False(downloader.Download())
        Assert.Equal("none.exe", failed)
    End Sub
End Class
