Imports System.IO
Imports MellaVik

''' <summary>
''' Each test starts in the startup folder without version.ini, the download list or ad.gif, and
''' with an empty console, because the assertions search the console text.
''' </summary>
Public Class UpdaterTests
    Public Sub New()
        InStartupFolder()
        MainForm().txtMain.Clear()
    End Sub

    Private Shared ReadOnly Property Console() As String
        Get
            Return MainForm().txtMain.Text
        End Get
    End Property

    <Fact>
    Public Sub WithoutVersionIniTheGameNeedsAnUpdate()
        ' ServeList serves a list whose header names version 5.01b; with no local version.ini, the
        ' updater reports that an update is needed, enables the update button and stays online.
        ServeList("Updater:5.01b", "|")
        Dim updater As New Updater
        updater.ThreadedInit()
        Assert.Contains("Belnoria needs to be updated.", Console)
        Assert.True(updater.NeedsUpdate)
        Assert.True(UpdateBtn)
        Assert.False(Offline)
    End Sub

    <Fact>
    Public Sub MatchingVersionIniIsUpToDate()
        ServeList("Updater:5.01b", "|")
        ' A local version.ini equal to the served one counts as up to date, and play becomes
        ' available.
        File.WriteAllText("version.ini", VersionIni)
        Dim updater As New Updater
        updater.ThreadedInit()
        Assert.Contains("Your version seems to be up to date.", Console)
        Assert.False(updater.NeedsUpdate)
        Assert.True(UpdateBtn)
        Assert.True(PlayBelnoria)
    End Sub

    <Fact>
    Public Sub UnreachableListGoesOffline()
        ServeList("Updater:5.01b", "|")
        ' Serve returns the path of the served list, so that file is deleted; the updater cannot
        ' fetch the list, goes offline, disables update and still allows play.
        File.Delete(Serve("updater/client/filedownloads.tmp", ""))
        Call New Updater().ThreadedInit()
        Assert.Contains("You are now in offline mode", Console)
        Assert.True(Offline)
        Assert.False(UpdateBtn)
        Assert.True(PlayBelnoria)
    End Sub

    <Fact>
    Public Sub ScriptPutsTheFilesInPlaceAndCountsTheErrors()
        If Directory.Exists("maps") Then Directory.Delete("maps", True)
        Directory.CreateDirectory("maps")
        File.WriteAllText("maps/old.txt", "old")
        File.WriteAllText("maps/a.txt", "a")
        Serve("updater/client/maps/good.bsp", "good map")
        Serve("updater/client/maps/bad.bsp", "not the listed map")
        Serve("updater/client/maps/extra.bsp", "extra map")
        Serve("updater/client/maps/low.wav", "small sounds")
        ' A stored True for the question "Get the extra maps?" lets the "CHO {" section run
        ' without asking, so extra.bsp is downloaded.
        sSettings.AddSetting("Get the extra maps?", True)
        ServeList("Updater:5.01b", "http://www.belnoria.example/updater|http://www.gamemod.example", "|",
                  "DIR maps/",
                  "FIL good.bsp:8:9B3CFA52:40163D23D788AC3C5AE7D9A4E633D3B:7718E9E553CED6F258AEFCF87D361F151FB46C7",
                  "FIL bad.bsp:8:9B3CFA52:40163D23D788AC3C5AE7D9A4E633D3B:7718E9E553CED6F258AEFCF87D361F151FB46C7",
                  "DEL old.txt",
                  "REN a.txt:b.txt",
                  "REM Maps checked.",
                  "PRE low.wav:small sound pack",
                  "PRE high.wav:full sound pack",
                  "CHO Which sound pack?:sound.wav:low.wav:high.wav",
                  "CHO {:Get the extra maps?",
                  "FOL extra.bsp",
                  "CHO }")

        Dim updater As New Updater
        updater.SetProgressBar(New ProgressBar)
        updater.Init(Nothing)
        ' Only the sound-pack choice asks a question; it is answered "low.wav" with Remember
        ' checked, so that file is saved as "sound.wav" and the choice is stored as Byte 1, the
        ' first option.
        WithDialog(AddressOf updater.ThreadUpdate, Function(f) TypeOf f Is frmOption,
                   Sub(f)
                       CType(f, frmOption).chkRemember.Checked = True
                       f.Controls.OfType(Of Button)().First(Function(b) b.Text = "low.wav").PerformClick()
                   End Sub)

        ' In the FIL lines the number after the name is the size, and 8 is the length of "good
        ' map"; bad.bsp is served with other content, so it is not kept, is reported as the wrong
        ' version, and is the run's single counted error.
        Assert.Equal("good map", File.ReadAllText("maps/good.bsp"))
        Assert.False(File.Exists("maps/bad.bsp"))
        Assert.False(File.Exists("maps/old.txt"))
        Assert.Equal("a", File.ReadAllText("maps/b.txt"))
        Assert.Equal("extra map", File.ReadAllText("maps/extra.bsp"))
        Assert.Equal("small sounds", File.ReadAllText("maps/sound.wav"))
        Assert.Equal(CByte(1), sSettings.GetSomeSetting("Which sound pack?"))
        Assert.Contains("Downloading bad.bsp... Downloaded wrong version!", Console)
        Assert.Contains("Maps checked.", Console)
        Assert.Contains("There were 1 errors while updating.", Console)
        ' NeedsUpdate stays True after this run, and play is enabled at the end.
        Assert.True(updater.NeedsUpdate)
        Assert.True(PlayBelnoria)
        Assert.True(Speed >= 0)
    End Sub

    <Fact>
    Public Sub RememberedNoSkipsItsSectionUnasked()
        If Directory.Exists("maps") Then Directory.Delete("maps", True)
        Serve("updater/client/maps/beta.bsp", "beta map")
        sSettings.AddSetting("Get the beta maps?", False)
        ServeList("Updater:5.01b", "http://www.belnoria.example/updater|http://www.gamemod.example", "|",
                  "DIR maps/", "CHO {:Get the beta maps?", "FOL beta.bsp", "CHO }")

        Dim updater As New Updater
        updater.SetProgressBar(New ProgressBar)
        updater.Init(Nothing)
        ' Asked again, the question is answered Yes.
        WithDialog(AddressOf updater.ThreadUpdate, Function(f) TypeOf f Is frmOption,
                   Sub(f) f.Controls.OfType(Of Button)().First(Function(b) b.Text = "Yes").PerformClick())
        ' beta.bsp is still missing and the run ends without errors, so the stored False skipped
        ' the FOL line without showing a question.
        Assert.False(File.Exists("maps/beta.bsp"))
        Assert.Contains("All Updates Successful!", Console)
    End Sub

    <Fact>
    Public Sub FaultyLineEndsTheRunWithUpdateAndPlayBack()
        ' "FIL broken.bsp" has no size or checksums; the run shows a message box with no caption,
        ' and afterwards both update and play are enabled again, even though play was turned off
        ' before the run.
        ServeList("Updater:5.01b", "http://www.belnoria.example/updater|http://www.gamemod.example", "|", "FIL broken.bsp")
        PlayBelnoria = False
        Dim updater As New Updater
        updater.SetProgressBar(New ProgressBar)
        updater.Init(Nothing)
        Dim message As Boolean
        ' The error's message box has no caption.
        WithDialog(AddressOf updater.ThreadUpdate, Function(f) f.Text = "",
                   Sub(f)
                       message = True
                       f.Close()
                   End Sub)
        Assert.True(message)
        Assert.True(UpdateBtn)
        Assert.True(PlayBelnoria)
    End Sub

    <Fact>
    Public Sub QuestionIgnoresClicksBesideItsButtonsAndKeepsItsSize()
        ' Shows frmOption twice with six buttons from CreateButton each time.
        Dim question As New frmOption
        Dim sixButtons = Sub()
                             For Each answer As String In {"1", "2", "3", "4", "5", "6"}
                                 question.CreateButton(answer)
                             Next
                         End Sub
        question.Show()
        sixButtons()
        Dim height As Integer = question.Height
        ' A click on the form outside its buttons leaves Result as Nothing; clicking a button sets
        ' Result to that button's caption.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(question, {EventArgs.Empty})
        Assert.Null(question.Result)
        question.Controls.OfType(Of Button)().Last().PerformClick()
        Assert.Equal("6", question.Result)
        question.Show()
        sixButtons()
        ' Showing the form again and adding six more buttons leaves the height as it was after the
        ' first six.
        Assert.Equal(height, question.Height)
        question.Dispose()
    End Sub
End Class
