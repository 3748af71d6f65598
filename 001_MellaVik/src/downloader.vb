' Wraps a single http_downloader component that fetches one URL at a time into a folder and feeds
' its progress into the form's Speed display. Download queues the URL, sets its destination, runs
' the transfer and then empties the queue, whether the transfer succeeds, fails or throws, so each
' call finds its item at index 0. The component's events drive a stopwatch: a started file resets
' it and the byte count, received bytes update Speed, and the end of a file stops it. Failures
' leave their message in LastError, which later successful calls do not clear.
Option Explicit On 

Imports Microsoft.Win32

Module Downloader

    Private WithEvents _HTTPDownloader As New pelvifen.http_downloader
    Private _lasterror As String
    Private bytesdown As Integer
    Private timer As New Stopwatch()
    Enum DownloadFailure
        UNKNOWN = 1
        NOTFOUND
        FAILED
        CONNECTION
    End Enum

    Public ReadOnly Property LastError() As String
        Get
            Return _lasterror
        End Get
    End Property

    Public Function Download(ByVal path As String, ByVal dest As String) As Boolean

        Try

            _HTTPDownloader.DownloadURLitems.Add(path)

            _HTTPDownloader.DownloadURLitems(0).Folder = dest

            If _HTTPDownloader.Download Then
                Download = True
            Else
                Download = False
            End If

            _HTTPDownloader.DownloadURLitems.Clear()

        Catch ex As Exception
            _HTTPDownloader.DownloadURLitems.Clear()
            _lasterror = Err.Number & ": " & Err.Description
            Return False
        End Try

    End Function

    Public Sub SetProgressBar(ByVal pg As ProgressBar)
        _HTTPDownloader.ProgressBar = pg
    End Sub

#Region "HTTPDownloader Events"

    Private Sub _HTTPDownloader_BytesReceived( _
           ByVal DownloadURLItem As pelvifen.http_downloaderItem, _
           ByVal Bytes As Integer, ByVal TotalBytes As Integer) Handles _HTTPDownloader.BytesReceived
        ' Speed is the byte count divided by the milliseconds since the file started: 500000 bytes
        ' after 2000 ms shows 250 kb/s. The zero check keeps the first callback from dividing by
        ' zero.
        bytesdown = Bytes
        ' Bytes per millisecond are about kilobytes per second.
        If timer.ElapsedMilliseconds > 0 Then Speed = bytesdown / timer.ElapsedMilliseconds
    End Sub

    Private Sub _HTTPDownloader_DownloadFailed( _
            ByVal DownloadURLItem As pelvifen.http_downloaderItem, _
            ByVal DownloadError As String) Handles _HTTPDownloader.DownloadFailed
        _lasterror = DownloadError
    End Sub

    Private Sub _HTTPDownloader_EndFileDownload( _
            ByVal DownloadURLItem As pelvifen.http_downloaderItem) Handles _HTTPDownloader.EndFileDownload
        timer.Stop()
    End Sub

    Private Sub _HTTPDownloader_StartedFileDownload( _
            ByVal DownloadURLItem As pelvifen.http_downloaderItem) Handles _HTTPDownloader.StartedFileDownload
        bytesdown = 0
        timer.Reset()
        timer.Start()
    End Sub

#End Region

End Module
