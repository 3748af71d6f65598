Imports System.IO
Imports System.Reflection

''' <summary>
''' What the tests share: their folders, the update server stand-in's folder (test.sh starts the
''' server), the main window and the program's dialogs.
''' </summary>
Module TestSupport
    Sub InNewFolder()
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
    End Sub

    ''' <summary>
    ''' The launcher reads its files from the current folder and downloads into its startup folder.
    ''' </summary>
    Sub InStartupFolder()
        Environment.CurrentDirectory = Application.StartupPath
        For Each name As String In {"version.ini", "filedownloads.tmp", "ad.gif"}
            File.Delete(name)
        Next
    End Sub

    Function Serve(ByVal urlPath As String, ByVal content As String) As String
        Dim full As String = Path.Combine(Environment.GetEnvironmentVariable("UPDATE_SERVER_ROOT"), urlPath)
        Directory.CreateDirectory(Path.GetDirectoryName(full))
        File.WriteAllText(full, content)
        Return full
    End Function

    Public Const VersionIni As String = "[Belnoria]" & vbCrLf & "version=5.01b" & vbCrLf

    ''' <summary>
    ''' Serves version.ini and the download list made of lines, encrypted with that version.ini.
    ''' </summary>
    Sub ServeList(ByVal ParamArray lines() As String)
        Dim here As String = Environment.CurrentDirectory
        InNewFolder()
        File.WriteAllText("version.ini", VersionIni)
        File.WriteAllLines("filedownloads.tmp", lines)
        Call New MellaVik.FileSystem().Encrypt("filedownloads.tmp")
        Serve("updater/client/version.ini", VersionIni)
        File.Copy("filedownloads.tmp", Serve("updater/client/filedownloads.tmp", ""), True)
        Environment.CurrentDirectory = here
    End Sub

    Function MainForm() As MellaVik.frmMain
        Return GetType(MellaVik.Defines).GetField("frmMain", BindingFlags.NonPublic Or BindingFlags.Static).GetValue(Nothing)
    End Function

    ''' <summary>
    ''' Runs show, and act on the first shown form that fits from the modal loop that show starts.
    ''' A failure in act closes that form and fails the test.
    ''' </summary>
    Sub WithDialog(ByVal show As Action, ByVal fits As Func(Of Form, Boolean), ByVal act As Action(Of Form))
        Dim failure As Exception = Nothing
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                For Each f As Form In Application.OpenForms.Cast(Of Form)().ToArray()
                                    If f.Visible AndAlso fits(f) Then
                                        tm.Stop()
                                        Try
                                            act(f)
                                        Catch ex As Exception
                                            failure = ex
                                            f.DialogResult = DialogResult.Cancel
                                        End Try
                                        Exit For
                                    End If
                                Next
                            End Sub
        tm.Start()
        show()
        tm.Stop()
        If failure IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(failure).Throw()
    End Sub
End Module
