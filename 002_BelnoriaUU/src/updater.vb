''' <summary>
''' Each timer tick checks for a process named Belnoria and returns while one is running; otherwise
''' it stops the timer so the work runs once. It then downloads a fixed client URL, with progress
''' shown in pgMain. Afterwards it reports the result and starts Belnoria.exe with "update" on
''' success, or with "Error" on failure or exception, before End stops the program. Closing the form
''' calls Cancel on the downloader.
''' </summary>
Public Class updater

    Private WithEvents _HTTPDownloader As New pelvifen.http_downloader

    Private Sub updater_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ShowInTaskbar = False
        Me.BringToFront()
    End Sub

    Private Sub updater_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        _HTTPDownloader.Cancel()
    End Sub


    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If FindProcess("Belnoria") Then Exit Sub
        Timer1.Enabled = False
        _HTTPDownloader.ProgressBar = Me.pgMain
        _HTTPDownloader.DownloadURLitems.Add("http://updates.example/updater/client/Belnoria.exe")
        Try
            If _HTTPDownloader.Download = True Then
                MessageBox.Show("Updater Update successful!")
                Process.Start("Belnoria.exe", "update")
                End
            Else
                MessageBox.Show("Updater Update Failed!")
                Process.Start("Belnoria.exe", "Error")
                End
            End If
        Catch ex As Exception
            MessageBox.Show("Updater Update Failed! " & ex.Message)
            Process.Start("Belnoria.exe", "Error")
            End
        End Try

    End Sub

End Class
