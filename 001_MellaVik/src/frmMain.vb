' Main window of a game launcher that writes status lines to txtMain through ConsolePrint. On load
' it reports an error from the previous run, loads a local ad image and attaches one progress bar
' each to Downloader and Updater before Updater.Init starts fetching version information and
' pktServer starts. Starting, closing and the close button all first check for a running "hl2"
' process; closing saves settings and cancels the updater, and starting warns when
' Updater.NeedsUpdate is set.
Option Strict Off
Option Explicit On 
Imports System
Imports System.IO
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Diagnostics
Public Class frmMain

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Updater As New Updater

    Private Sub lnkBelnoria_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkBelnoria.LinkClicked
        Process.Start(lnkBelnoria.Text)
    End Sub

    Private Sub txtMain_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtMain.TextChanged
        ' Runs after every text change, so each appended status line scrolls the box to the caret.
        txtMain.ScrollToCaret()
    End Sub


    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If mMode = Modes.witherror Then
            ConsolePrint("There was a critical error during the last operation of this program.")
            ConsolePrint("  If you get this message again, please visit www.gamemod.example for support.")
            ConsolePrint(" ")
        End If

        Try
            If System.IO.File.Exists("ad.gif") Then
                picAd.Image = Image.FromFile("ad.gif")
            Else
                Ad = "Not available"
            End If
        Catch
        End Try

        ConsolePrint("Welcome to the Mellavik.")

        txtMain.ScrollBars = RichTextBoxScrollBars.ForcedVertical

        Downloader.SetProgressBar(pgCur)

        Updater.SetProgressBar(pgOverall)

        ConsolePrint("Downloading Belnoria version information...")

        Updater.Init(txtMain)

        pktServer.StartServer()

    End Sub

  

    Private Sub cmdClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdClose.Click
        If FindProcess("hl2") Then
            MessageBox.Show("You cannot close this program while Half life 2 is running!")
            Exit Sub
        End If
        Try
            sSettings.StoreSettings()

            Updater.Cancel()

            ' End sits in the Finally block, so the application still terminates when storing
            ' settings, cancelling or saving the image throws.
            picAd.Image.Save("ad.gif")
        Finally
            End
        End Try
    End Sub

    Private Sub cmdUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdate.Click
        ' The button stays disabled after this point, since no code here turns it back on, so a
        ' second full update can't be started from it.
        cmdUpdate.Enabled = False

        Updater.RunFullUpdate()
    End Sub

    Private Sub cmdStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.Click
        If FindProcess("hl2") Then
            MessageBox.Show("Half Life 2 is already open!")
            Exit Sub
        End If

        If Updater.NeedsUpdate Then
            ' With Option Strict Off, the DialogResult is stored as an Integer and then compared
            ' against DialogResult.No.
            Dim response As Integer = MessageBox.Show("We have detected that your game files need to be updated.  Running an old version of this game might result in a failure to connect to game servers.  Continue?", "Belnoria", MessageBoxButtons.YesNo)
            If response = DialogResult.No Then
                Exit Sub
            End If
        End If

        ' Chr(34) quotes the startup path so spaces survive, e.g. C:\My Games\Mod becomes -game
        ' "C:\My Games\Mod".
        Dim cmdParams As String = "-silent -applaunch 300 -game " + Chr(34) + Application.StartupPath + Chr(34)

        cmdStart.Text = "Start Belnoria"

        Process.Start(GetSteamDir(), cmdParams)

        Exit Sub

    End Sub

    Private Sub frmMain_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        If FindProcess("hl2") Then
            ' Cancelling the event keeps the form open while the game process is running.
            e.Cancel = True

            MessageBox.Show("You cannot close this program while Half Life 2 is running!")

            Exit Sub
        End If

        sSettings.StoreSettings()

        Updater.Cancel()
    End Sub

    Private Sub MenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem2.Click
        sSettings.CreateSettings()
    End Sub

    Private Sub picAd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picAd.Click

        ' InStr returns the match position, and any nonzero position counts as True.
        If InStr(Ad, "http://") Then
            Process.Start(Ad)
        End If

    End Sub

    Private Sub MenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem3.Click
        sStats.CreateStats()
    End Sub

End Class
