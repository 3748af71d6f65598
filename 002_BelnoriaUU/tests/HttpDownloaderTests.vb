Imports System.IO
Imports BelnoriaUU.pelvifen

''' <summary>
''' Tests http_downloader from the second project with files served from UPDATE_SERVER_ROOT under
''' updater/client; each download replaces the file of the same name in the startup folder.
''' </summary>
Public Class HttpDownloaderTests
    Private Shared Sub Serve(ByVal name As String, ByVal content As String)
        ' Path.Combine with four parts places the name under updater/client, the same path the
        ' test URLs use.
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
        ' The progress bar ends at 9, the byte length of "new build".
        Assert.Equal(9, downloader.ProgressBar.Value)
    End Sub

    <Fact>
    Public Sub MissingFileRaisesDownloadFailed()
        Dim downloader As New http_downloader
        Dim failed As String = Nothing
        ' DownloadFailed passes the failing item, whose Filename is the last part of its URL.
        AddHandler downloader.DownloadFailed, Sub(item, message) failed = item.Filename
        downloader.DownloadURLitems.Add("http://updates.example/updater/client/none.exe")
        Assert.False(downloader.Download())
        Assert.Equal("none.exe", failed)
        ' The failed item stays in the list, so the https item is at index 1, and its Filename is
        ' taken from the URL in the same way.
        downloader.DownloadURLitems.Add("https://updates.example/updater/client/secure.exe")
        Assert.Equal("secure.exe", downloader.DownloadURLitems(1).Filename)
    End Sub

    <Fact>
    Public Sub CancelKeepsTheOlderCopyAndTheNextDownloadRuns()
        Serve("Belnoria.exe", New String("x"c, 5000))
        Dim target As String = Path.Combine(Application.StartupPath, "Belnoria.exe")
        File.WriteAllText(target, "old build")

        Dim downloader As New http_downloader
        Dim cancel As Boolean = True
        AddHandler downloader.BytesReceived, Sub() If cancel Then downloader.Cancel()
        downloader.DownloadURLitems.Add("http://updates.example/updater/client/Belnoria.exe")
        ' Cancelling from BytesReceived makes each Download throw; two attempts in a row show that
        ' one cancel does not block the next run, and the older copy stays in place until a full
        ' run writes all 5000 bytes.
        For attempt As Integer = 1 To 2
            Assert.Throws(Of Exception)(Function() downloader.Download())
        Next
        Assert.Equal("old build", File.ReadAllText(target))
        cancel = False
        Assert.True(downloader.Download())
        Assert.Equal(5000, New FileInfo(target).Length)
    End Sub
End Class
