Imports System.IO
Imports System.Web.HttpUtility

Public Class Updater
    ''' <summary>
    ''' Set to True when the server listing shows the installed files need updating. ThreadUpdate
    ''' clears it only after a run that ends with ErrCount at zero.
    ''' </summary>
    Public NeedsUpdate As Boolean

    ''' <summary>
    ''' ThreadUpdate reads IsAlive on this handle before it starts, so Init must have created the
    ''' thread before any full update runs.
    ''' </summary>
    Private theInitThread As System.Threading.Thread

    Private theUpdateThread As System.Threading.Thread

    ''' <summary>
    ''' Shared by both worker threads: ThreadedInit opens the downloaded listing into it, and
    ''' ThreadUpdate then walks it line by line.
    ''' </summary>
    Private dwFile As New FileSystem
    ''' <summary>
    ''' Set by DIR lines and put in front of every later file path and download URL. Commands before
    ''' the first DIR line therefore resolve against the working directory.
    ''' </summary>
    Private CurrentDirectory As String
    ''' <summary>
    ''' Built from the first field of each host line plus "/client/". The last host line read sets
    ''' the value, whatever its ping.
    ''' </summary>
    Private DownloadURL As String
    ''' <summary>
    ''' PRE lines are stored here from index 1 upward, because StringBankPos is incremented before
    ''' each store. A 101st PRE line overruns the array, and ThreadUpdate's Catch ends that run.
    ''' </summary>
    Public StringBank(100) As String
    Public StringBankPos As Integer
    Private ProgBar As ProgressBar
    ''' <summary>
    ''' Set only by Cancel. ThreadUpdate polls it once per listing line and returns at once, without
    ''' resetting UpdateBtn or PlayBelnoria.
    ''' </summary>
    Private KillUs As Boolean

    ''' <summary>
    ''' Counts failed downloads and downloads whose checksums still mismatch. Any non-zero count
    ''' keeps NeedsUpdate True and skips refreshing version.ini.
    ''' </summary>
    Private ErrCount As Integer

    ''' <summary>
    ''' Clears both UI flags before starting, so neither play nor a second update can be chosen
    ''' while the worker runs. ThreadUpdate turns them back on when it finishes or fails.
    ''' </summary>
    Public Sub RunFullUpdate()
        Try
            PlayBelnoria = False
            UpdateBtn = False
            theUpdateThread = New System.Threading.Thread(AddressOf ThreadUpdate)
            theUpdateThread.IsBackground = True
            theUpdateThread.Priority = System.Threading.ThreadPriority.Highest
            theUpdateThread.Name = "Updater"
            theUpdateThread.Start()
        Catch ex As Exception
            ConsolePrint("Could not start threading, doing operation line by line.  (very slow)")
            ThreadUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Must be set before ThreadUpdate reaches its command section, which writes to the bar after
    ''' every listing line.
    ''' </summary>
    Public Sub SetProgressBar(ByVal pg As ProgressBar)
        ProgBar = pg
    End Sub

    ''' <summary>
    ''' Runs ThreadedInit in the background and keeps the thread handle so that ThreadUpdate can
    ''' wait for it to finish.
    ''' </summary>
    Public Sub Init(ByVal form As Object)
        Try
            theInitThread = New System.Threading.Thread(AddressOf ThreadedInit)
            theInitThread.IsBackground = True
            theInitThread.Name = "Updater Init"
            theInitThread.Start()
        Catch ex As Exception
            ConsolePrint(Err.Number & ":  " & Err.Description)
            ConsolePrint("Could not start threading, doing operation line by line.  (very slow)")
            ThreadedInit()
        End Try
    End Sub

    ''' <summary>
    ''' Each failure path throws a bare Exception so that the single Catch below can clean up
    ''' temporary files and switch to offline mode. The success paths either enable play or hand off
    ''' to RunFullUpdate.
    ''' </summary>
    Public Sub ThreadedInit()
        Try
            If Not Downloader.Download("http://www.belnoria.example/updater/client/filedownloads.tmp", ".") Then
                ConsolePrint("Error: Could not download main file.")
                ConsolePrint(Downloader.LastError)
                ConsolePrint("Going into offline mode.")
                Throw New Exception
            End If
            ' Offline is cleared only after the listing has actually downloaded.
            Offline = False
            ' A return of 0 means the listing opened, and WRONGPASS is sent down the re-download
            ' path. Any other code takes the "could not identify" branch.
            Dim ret As Integer = dwFile.OpenFile("filedownloads.tmp", True)
            dwFile.DeleteFile()
            ' AndAlso keeps CheckUpdater from reading lines when the open failed. If ret is 0 but
            ' CheckUpdater returns False, control falls to the ElseIf and fresh files are fetched.
            If ret = 0 AndAlso CheckUpdater() Then
                'good version
                If mMode = Modes.update Then
                    'download everything
                    RunFullUpdate()
                    ' Returns without enabling the buttons, because ThreadUpdate sets them when
                    ' the update it starts completes.
                    Exit Sub
                Else
                    ConsolePrint("Your version seems to be up to date.")
                End If

                UpdateBtn = True
                PlayBelnoria = True
            ElseIf ret = 0 Or ret = WRONGPASS Then
                'get new filedownloads.tmp
                ConsolePrint("Belnoria needs to be updated.")
                NeedsUpdate = True
                UpdateBtn = True
                ' Or, unlike OrElse, evaluates both Download calls, so the second file is
                ' attempted even when the first fails.
                If Not Downloader.Download("http://www.belnoria.example/updater/client/version.ini", ".") Or Not Downloader.Download("http://www.belnoria.example/updater/client/filedownloads.tmp", ".") Then
                    ConsolePrint("Error downloading primary files.")
                    ConsolePrint("This could be due to lack of internet connection, or it could be that the files have moved and a new version of the updater needs to be downloaded from www.belnoria.example")
                    Throw New Exception
                End If
                ret = dwFile.OpenFile("filedownloads.tmp", True)
                dwFile.DeleteFile()
                ' The freshly downloaded version.ini is removed here. A later fully successful
                ' ThreadUpdate run downloads it again.
                File.Delete("version.ini")
                ' A non-zero open result after a fresh download is treated as needing a new
                ' updater rather than as offline.
                If ret = 0 Then
                    If Not CheckUpdater() Then
                        ConsolePrint("Error reading update files.")
                        ConsolePrint("This could be due to lack of internet connection, or it could be that the files have been changed and a new version of the updater needs to be downloaded from www.belnoria.example")
                        Throw New Exception
                    End If
                Else
                    'new updater, run and exit
                    ConsolePrint("A new version of the updater is available.")
                    ' UpdateMainProgram ends the process except in update mode. The lines after it
                    ' run only when it returns.
                    UpdateMainProgram()
                    ConsolePrint("There was an error running the updater.  Please check www.belnoria.example for a new version.")
                    Throw New Exception
                End If
            Else
                ConsolePrint("Could not identify with server, going into offline mode")
                Throw New Exception
            End If
        Catch ex As Exception
            ' Runs whichever step threw, removing any temporary listing and version file, and
            ' still allows play. NeedsUpdate keeps whatever value was set before the throw.
            dwFile.DeleteFile()
            If File.Exists("version.ini") Then File.Delete("version.ini")
            Offline = True
            ConsolePrint("You are now in offline mode")
            PlayBelnoria = True
        End Try
    End Sub

    ''' <summary>
    ''' Splits the next listing line on ":" and compares field 1 with MyVersion. For example,
    ''' "updater:2.1" gives "2.1". A line with no colon makes Temp(1) throw, so the function returns
    ''' False. It returns True even after a mismatch whenever UpdateMainProgram returns.
    ''' </summary>
    Private Function CheckUpdater() As Boolean
        Try
            Dim Temp As String()

            Temp = Split(dwFile.GetNextLine, ":")
            If Temp(1) <> MyVersion Then
                'new updater, run and exit
                ConsolePrint("A new version of the updater is available.")
                UpdateMainProgram()
                ConsolePrint("There was an error running the update.  Please check www.belnoria.example for a new version.")
            End If
            Return True
        Catch ex As Exception
            ConsolePrint("Error: Could not read file.")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Reads the listing in two sections. Host lines ("base|host") run until a "|" line, then
    ''' three-letter command lines run until "NULL". The outer While True always runs once, because
    ''' of the Exit While at its end.
    ''' </summary>
    Public Sub ThreadUpdate()
        Dim sTemp As String
        Dim tA() As String
        Dim frm As New frmOption
        Dim isNoDownload As Boolean
        Dim pingTime As Integer
        ' Starts at 999, so only ping times from 1 to 998 ever lower Latency. A zero or negative
        ' ping is ignored.
        Dim intLowest As Integer = 999

        ' Spins until ThreadedInit has finished and dwFile has a file name, so that parsing never
        ' starts on an empty listing.
        While theInitThread.IsAlive
        End While

        While dwFile.Filename = ""
        End While

        dwFile.Reset()
        'host section
        ErrCount = 0
        Try
            While True
                sTemp = dwFile.GetNextLine
                ' Each host line overwrites Ad, DownloadURL and HostURL. For example,
                ' "mirrorA|hostA" gives Ad "mirrorA/ad.gif", DownloadURL "mirrorA/client/" and
                ' HostURL "hostA".
                While sTemp <> "|" And sTemp <> "NULL"
                    tA = Split(sTemp, "|")
                    pingTime = Ping(MakeHost(tA(0)))
                    If pingTime < intLowest And pingTime > 0 Then
                        intLowest = pingTime
                    End If
                    Latency = intLowest
                    Ad = tA(0) & "/ad.gif"
                    DownloadURL = tA(0) & "/client/"
                    HostURL = tA(1)

                    sTemp = dwFile.GetNextLine
                    If KillUs Then
                        Exit Sub
                    End If
                End While

                'download section
                Dim I As Integer
                sTemp = dwFile.GetNextLine
                While sTemp <> "NULL"
                    If KillUs Then
                        Exit Sub
                    End If
                    ' Inside a declined "{" block every non-CHO line is skipped, so only "}" or
                    ' "}else{" can end the block. Blocks do not nest, since a single flag tracks
                    ' them.
                    If isNoDownload Then
                        If Left(sTemp, 3).ToUpper <> "CHO" Then
                            GoTo NextLoop
                        End If
                    End If
                    Select Case Left(sTemp, 3).ToUpper
                        Case "DIR"
                            ' Substring(4) drops the three-letter tag and one separator. For
                            ' example, "DIR:data\" becomes "data\". A line shorter than four
                            ' characters throws and ends the run through the Catch.
                            sTemp = sTemp.Substring(4)
                            CurrentDirectory = sTemp
                        Case "FIL"
                            sTemp = sTemp.Substring(4)
                            tA = Split(sTemp, ":")
                            ' Fields 2 to 4 hold the expected CRC32, MD5 and SHA values. After a
                            ' download the file is checked again, and a copy that still mismatches
                            ' is deleted and counted as an error.
                            If CheckFile(CurrentDirectory & tA(0), tA(2), tA(3), tA(4)) Then
                                'go here if file doesnt exist or is the wrong checksums
                                ConsolePrint("Downloading " & tA(0) & "...")
                                If Not Downloader.Download(DownloadURL & CurrentDirectory & tA(0), CurrentDirectory) Then
                                    ErrCount = ErrCount + 1
                                    ConsoleAppend(" FAILED!")
                                Else
                                    If CheckFile(CurrentDirectory & tA(0), tA(2), tA(3), tA(4)) Then
                                        File.Delete(CurrentDirectory & tA(0))
                                        ConsoleAppend(" Downloaded wrong version!")
                                        ErrCount = ErrCount + 1
                                    Else
                                        ConsoleAppend(" Success!")
                                    End If
                                End If
                            End If
                        ' An existing target is deleted first because File.Move throws when the
                        ' destination exists. A missing source is silently skipped.
                        Case "MOV"
                            sTemp = sTemp.Substring(4)
                            tA = Split(sTemp, ":")
                            If File.Exists(CurrentDirectory & tA(0)) Then
                                If File.Exists(CurrentDirectory & tA(1)) Then
                                    File.Delete(CurrentDirectory & tA(1))
                                End If
                                File.Move(CurrentDirectory & tA(0), CurrentDirectory & tA(1))
                            End If
                        Case "DEL"
                            sTemp = sTemp.Substring(4)
                            If File.Exists(CurrentDirectory & sTemp) Then
                                File.Delete(CurrentDirectory & sTemp)
                            End If
                        ' Handled exactly like MOV: delete any existing target, then move.
                        Case "REN"
                            sTemp = sTemp.Substring(4)
                            tA = Split(sTemp, ":")
                            If File.Exists(CurrentDirectory & tA(0)) Then
                                If File.Exists(CurrentDirectory & tA(1)) Then
                                    File.Delete(CurrentDirectory & tA(1))
                                End If
                                File.Move(CurrentDirectory & tA(0), CurrentDirectory & tA(1))
                            End If
                        Case "REM"
                            sTemp = sTemp.Substring(4)
                            ConsolePrint(sTemp)
                        Case "CHO"
                            sTemp = sTemp.Substring(4)
                            tA = Split(sTemp, ":")
                            'check for question
                            Dim Question, SearchSetting, Result As String
                            Dim ShortSelection As Integer

                            Result = ""
                            ' A stored setting answers the yes/no block without asking. Otherwise
                            ' the form asks, and the answer can be remembered as a Boolean under
                            ' the same name.
                            If tA(0) = "{" Then
                                SearchSetting = tA(1)
                                If sSettings.GetSomeSetting(SearchSetting) IsNot Nothing Then
                                    ' A stored True sets isNoDownload to False, so the block's
                                    ' lines run.
                                    isNoDownload = Not sSettings.GetSomeSetting(SearchSetting)
                                    GoTo NextLoop
                                End If
                                frm.SetQuestion(SearchSetting)
                                frm.CreateButton("Yes")
                                frm.CreateButton("No")
                                frm.Show()
                                ' The form was created on this thread, so DoEvents pumps its
                                ' messages while the loop waits for a non-empty Result.
                                While Result = ""
                                    Result = frm.Result
                                    System.Windows.Forms.Application.DoEvents()
                                End While
                                If frm.Remember Then
                                    sSettings.AddSetting(SearchSetting, Result.ToUpper = "YES")
                                End If

                                ' Only "NO" sets the skip flag. "YES" leaves it as it was.
                                If Result.ToUpper = "NO" Then
                                    isNoDownload = True
                                End If
                            ElseIf tA(0) = "}" Then
                                'end if for no
                                isNoDownload = False
                            ElseIf tA(0) = "}else{" Then
                                ' For example, if the user answers No, lines are skipped up to
                                ' "}else{", this flip lets the else part run, and "}" then clears
                                ' the flag.
                                isNoDownload = Not isNoDownload
                            Else
                                'regular question
                                Question = tA(0)
                                SearchSetting = tA(1)
                                If File.Exists(CurrentDirectory & SearchSetting) Then
                                    GoTo NextLoop
                                Else
                                    'ask for files
                                    frm.SetQuestion(Question)
                                    For I = 2 To tA.GetUpperBound(0)
                                        ShortSelection = SearchBank(tA(I))
                                        If ShortSelection <> -1 Then
                                            frm.CreateButton(tA(I))
                                            ' Each offered option is appended to Question, so the
                                            ' key saved for a remembered choice includes the
                                            ' option list.
                                            Question = Question & "|" & tA(I)
                                        End If
                                    Next
                                    frm.Show()
                                    While Result = ""
                                        Result = frm.Result
                                        System.Windows.Forms.Application.DoEvents()
                                    End While
                                    If frm.Remember Then
                                        'set a remember
                                        For I = 2 To tA.GetUpperBound(0)
                                            ' InStr returns a position, and any non-zero value
                                            ' counts as True. For example, with options in tA(2) =
                                            ' "low.ini" and tA(3) = "high.ini", the answer
                                            ' "high.ini" stores 2.
                                            If InStr(tA(I), Result) Then
                                                sSettings.AddSetting(Question, CType(I - 1, Byte))
                                            End If
                                        Next
                                    End If
                                    ' Downloads the chosen file under its own name, then renames
                                    ' it to the target name in tA(1).
                                    If Downloader.Download(DownloadURL & CurrentDirectory & Result, CurrentDirectory) Then

                                        If File.Exists(CurrentDirectory & tA(1)) Then
                                            File.Delete(CurrentDirectory & tA(1))
                                        End If
                                        File.Move(CurrentDirectory & Result, CurrentDirectory & tA(1))
                                        ConsoleAppend(" Success!")
                                    Else
                                        ErrCount = ErrCount + 1
                                        ConsoleAppend(" FAILED!")
                                    End If
                                End If
                            End If
                        Case "FEL"
                            sTemp = sTemp.Substring(4)
                        Case "PRE"
                            sTemp = sTemp.Substring(4)
                            ' Incrementing before storing puts the first PRE entry at index 1.
                            StringBankPos = StringBankPos + 1
                            StringBank(StringBankPos) = sTemp
                        ' Downloads the file only when it is missing and never compares checksums.
                        Case "FOL"
                            sTemp = sTemp.Substring(4)
                            tA = Split(sTemp, ":")
                            If Not File.Exists(CurrentDirectory & tA(0)) Then
                                ConsolePrint("Downloading " & tA(0) & "...")
                                If Not Downloader.Download(DownloadURL & CurrentDirectory & tA(0), CurrentDirectory) Then
                                    ErrCount = ErrCount + 1
                                    ConsoleAppend(" FAILED!")
                                Else
                                    ConsoleAppend(" Success!")
                                End If
                            End If
                        Case Else
                            'do nothing
                    End Select
NextLoop:
                    sTemp = dwFile.GetNextLine
                    Dim showProgress As Action = Sub() ProgBar.Value = (dwFile.GetCurrentLine / dwFile.GetMaxLines) * 100
                    If ProgBar.InvokeRequired Then ProgBar.Invoke(showProgress) Else showProgress()
                End While
                ' Only a run with no counted errors clears NeedsUpdate and fetches version.ini
                ' again.
                If ErrCount = 0 Then
                    ConsolePrint("All Updates Successful!")
                    NeedsUpdate = False
                    If Not Downloader.Download("http://www.belnoria.example/updater/client/version.ini", ".") Then
                        ConsolePrint("Error updating version information.")
                    End If
                Else
                    ConsolePrint("There were " & ErrCount & " errors while updating.")
                    ConsolePrint("Your game might not work right.  We suggest you run the update again.")
                    NeedsUpdate = True
                End If
                Exit While
            End While
            UpdateBtn = True
            PlayBelnoria = True
        Catch ex As Exception
            ' Shows the line being processed and the next one to help locate the failing command,
            ' then re-enables the buttons.
            MessageBox.Show("Error: " & Err.Number & vbCrLf & "Description:" & Err.Description & vbCrLf & "Current Line:" & sTemp & vbCrLf & "Next Line: " & dwFile.GetNextLine)
            UpdateBtn = True
            PlayBelnoria = True
        End Try
    End Sub

    ''' <summary>
    ''' Returns True, meaning "download needed", when any of the three hashes differs. The hashes
    ''' are compared as exact strings, so letter case must match the listing.
    ''' </summary>
    Private Function CheckFile(ByVal filename As String, ByVal crc As String, ByVal md5 As String, ByVal sha As String) As Boolean
        Dim dwCrc As String
        Dim dwMd5 As String
        Dim dwSha1 As String
        dwCrc = FileChecks.GetCRC32(filename)
        dwMd5 = FileChecks.GetMD5(filename)
        dwSha1 = FileChecks.GetSHA(filename)

        If dwCrc <> crc Or dwMd5 <> md5 Or dwSha1 <> sha Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the first index from 0 to StringBankPos whose text before the first ":" equals the
    ''' name, or -1 when none matches.
    ''' </summary>
    Private Function SearchBank(ByVal stringname As String) As Integer
        Dim I As Integer
        Dim temp() As String

        For I = 0 To StringBankPos
            temp = Split(StringBank(I), ":")
            If temp(0) = stringname Then
                Return I
            End If
        Next

        Return -1

    End Function
    ''' <summary>
    ''' In update mode this does nothing. Otherwise it starts the named executable and End
    ''' terminates this process immediately.
    ''' </summary>
    Public Sub UpdateMainProgram()
        If mMode = Modes.update Then
            Exit Sub
        End If
        Process.Start("PRODODUU.exe")
        End
    End Sub

    ''' <summary>
    ''' Only raises the flag and does not wait for the worker, which stops at its next line check.
    ''' </summary>
    Public Sub Cancel()
        Try
            KillUs = True
        Catch ex As Exception

        End Try
    End Sub

End Class
