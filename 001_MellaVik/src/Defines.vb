' Starts the launcher as a single-instance Windows Forms program and holds the shared state and
' form accessors that the rest of the program uses. Main refuses to start if another process with
' the same name is already running. Otherwise it reads the command-line mode, then runs the one
' frmMain instance created with the module. Each setter that changes a control, and both console
' writers, check InvokeRequired; off the UI thread they run themselves again through Invoke.
' Download and network threads can therefore set Latency, Speed, Offline, Ad and the buttons
' directly. Small helpers for pinging, host names, process lookup and a registry path sit
' alongside.
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.Win32.Registry
Imports System.Threading
Imports System.Diagnostics

Module Defines

    Public Const MyVersion = "5.01b"

    Public sSettings As New Settings
    Public sStats As New Stats
    Public pktServer As New Packets
    ''' <summary>
    ''' The single form instance, created with the module and handed to Application.Run in Main, so
    ''' every accessor below reaches the same window.
    ''' </summary>
    Private frmMain As frmMain = New frmMain()
    ''' <summary>
    ''' Backs the Offline property; the getter reads this field directly, without going through the
    ''' form.
    ''' </summary>
    Private bOffline As Boolean
    ''' <summary>
    ''' Shared by Ad and HostURL, so setting either one changes what the other returns.
    ''' </summary>
    Private _HostURL As String
    ''' <summary>
    ''' Startup mode chosen from the command line in Main; it stays normal when no recognised
    ''' argument is given.
    ''' </summary>
    Public mMode As Modes
    Public Enum Modes
        normal
        beta
        update
        witherror
    End Enum

    Public Const UNKNOWN = 1
    Public Const EOF = 2
    Public Const NOTFOUND = 3
    Public Const WRONGPASS = 4
    Public Const OPERATION = 5
    Public Const FAILDELETE = 6

    <STAThread()> _
    Public Sub Main(ByVal Args() As String)

        ' This process counts itself, so the check only fires when a second process named Belnoria
        ' exists.
        If CheckForDuplicateProcess("Belnoria") = True Then
            Dim msg As String
            msg = "There is another instance of Belnoria running on this machine." & vbCrLf
            msg = msg & "This new instance must close." & vbCrLf & vbCrLf
            msg = msg & "Only 1 instance of Belnoria can exist on a machine." & vbCrLf & vbCrLf
            MsgBox(msg, MsgBoxStyle.Critical, "Duplicate Process Detected")
            ' No message loop has started at this point, so Main simply returns after this and the
            ' process ends.
            Application.Exit()
        Else

            mMode = Modes.normal

            Try

                Dim x As Integer

                ' Arguments are matched case-insensitively and later ones override earlier ones:
                ' "beta error" ends in witherror and "Update beta" in beta. Unknown arguments are
                ' ignored.
                For x = 0 To Args.GetUpperBound(0)
                    If Args(x).ToUpper = "BETA" Then mMode = Modes.beta
                    If Args(x).ToUpper = "UPDATE" Then mMode = Modes.update
                    If Args(x).ToUpper = "ERROR" Then mMode = Modes.witherror
                Next

                Application.Run(frmMain)

            Catch ex As Exception
                ' Reports any exception that escapes the form's run through the Err object, which
                ' Visual Basic fills from the caught exception.
                MsgBox("Error: " & Err.Number & vbCrLf & Err.Description)
            End Try
        End If
    End Sub

    '
    ' the function returns true if current process already was started
    '
    Private Function CheckForDuplicateProcess(ByVal processName As String) As Boolean
        ' store all the processes that have the same name as this one
        ' this should return at least 1 since this application is running
        Dim theProcess As Process
        Dim runningProcesses() As Process = Process.GetProcesses()
        Dim hitCount As Integer = 0
        ' The comparison is exact and case-sensitive on the process name without its extension, so
        ' a count of 1 is this process alone.
        For Each theProcess In runningProcesses
            If theProcess.ProcessName.Equals(processName) Then
                hitCount += 1
            End If
        Next
        ' if hit count is greater than 1 then we know there are some 
        ' other processes running so we have to end this new process. 

        If hitCount > 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' A -1 from clsPing is passed straight through as the failure value; any other result is
    ''' narrowed from Long to Integer on return.
    ''' </summary>
    Public Function Ping(ByVal host As String) As Integer
        Dim pinger As New clsPing
        Dim lngRes As Long

        'Change the timeout value
        pinger.TimeOut = 333
        pinger.DataSize = 32
        pinger.Host = host
        lngRes = pinger.Ping()
        If lngRes = -1 Then Return -1

        Return lngRes

    End Function

    ''' <summary>
    ''' Cuts the host name out of a URL containing .com, .net or .org, searched in that order, and
    ''' returns an empty string when none of them is present.
    ''' </summary>
    Public Function MakeHost(ByVal strURL As String) As String
        Dim Pos As Integer, PosHTTP As Integer

        Pos = InStr(strURL, ".com")
        If Pos = 0 Then Pos = InStr(strURL, ".net")
        If Pos = 0 Then Pos = InStr(strURL, ".org")
        If Pos = 0 Then Return ""

        PosHTTP = InStr(strURL, "tp://")

        ' PosHTTP is used as a Boolean, so any match position other than 0 takes the scheme
        ' branch.
        If PosHTTP Then
            Return strURL.Substring(6 + 1, Pos - PosHTTP - 1)
        Else
            ' Without a scheme the host runs from the start to the end of the suffix:
            ' "example.com/x" gives Pos 8 and Substring(0, 11) = "example.com".
            Return strURL.Substring(0, Pos + 3)
        End If

    End Function

    Public Function FindProcess(ByVal name As String) As Boolean
        Dim procs() As Process

        procs = Process.GetProcessesByName(name)
        ' An empty array has upper bound -1, so this is true when at least one process has the
        ' name.
        If procs.GetUpperBound(0) >= 0 Then Return True
        Return False
    End Function

    'Steam path grabber
    Public Function GetSteamDir() As String
        Dim soft As RegistryKey
        Dim path As String

        soft = CurrentUser.OpenSubKey("Software\Valve\Steam", True)

        ' GetValue gives Nothing when this value is absent, and CType passes Nothing through to
        ' the caller.
        path = CType(soft.GetValue("SteamExe"), String)
        soft.Close()

        Return path
    End Function

    Public Property Latency() As Integer
        Get
            ' Reads the number back from the label text; CInt throws if the label does not yet
            ' hold a number.
            Return CInt(frmMain.lblLate.Text)
        End Get
        Set(ByVal Value As Integer)
            If frmMain.InvokeRequired Then
                ' Invoke is synchronous: the calling thread waits until the UI thread has run this
                ' setter again, which then takes the direct path below.
                frmMain.Invoke(New Action(Sub() Latency = Value))
                Exit Property
            End If
            frmMain.lblLate.Visible = True
            frmMain.lblLatelbl.Visible = True
            frmMain.lblLate.Text = Value.ToString
        End Set
    End Property

    Public Property UpdateBtn() As Boolean
        Get
            Return frmMain.cmdUpdate.Enabled
        End Get
        Set(ByVal Value As Boolean)
            If frmMain.InvokeRequired Then
                frmMain.Invoke(New Action(Sub() UpdateBtn = Value))
                Exit Property
            End If
            ' The Offline setter also clears this when the launcher goes offline.
            frmMain.cmdUpdate.Enabled = Value
        End Set
    End Property

    Public Property Offline() As Boolean
        Get
            Return bOffline
        End Get
        Set(ByVal Value As Boolean)
            If frmMain.InvokeRequired Then
                frmMain.Invoke(New Action(Sub() Offline = Value))
                Exit Property
            End If
            bOffline = Value
            'DrawBMP of the text Offline/Online
            Dim bmp1 As Bitmap
            Dim graph As Graphics
            ' Redraws the whole status picture on each set: green "Online" in 10 pt at x 28, or
            ' red "OFFLINE" in 12 pt at x 15.
            bmp1 = New Bitmap(frmMain.picStatus.Width, frmMain.picStatus.Height)
            graph = Graphics.FromImage(bmp1)
            graph.FillRectangle(SystemBrushes.Control, 0, 0, frmMain.picStatus.Width, frmMain.picStatus.Height)
            graph.SmoothingMode = Drawing2D.SmoothingMode.None
            If Value = False Then
                Using fnt As New Font("verdana", 10, FontStyle.Bold)
                    graph.DrawString("Online", fnt, Brushes.Green, 28, 0)
                End Using
            Else
                Using fnt As New Font("verdana", 12, FontStyle.Bold)
                    graph.DrawString("OFFLINE", fnt, Brushes.Red, 15, 0)
                End Using
                ' Going offline also disables the update button. This runs on the UI thread
                ' already, so UpdateBtn sets it directly. Going online leaves the button as it is.
                UpdateBtn = False
            End If
            Dim oldStatus As Image = frmMain.picStatus.Image
            frmMain.picStatus.Image = bmp1
            ' The bitmap stays in use by picStatus; the one it replaces and the drawing surface are
            ' released.
            If oldStatus IsNot Nothing Then oldStatus.Dispose()
            graph.Dispose()
        End Set
    End Property

    Public Property Ad() As String
        Get
            Return _HostURL
        End Get
        Set(ByVal Value As String)
            If frmMain.InvokeRequired Then
                frmMain.Invoke(New Action(Sub() Ad = Value))
                Exit Property
            End If
            ' Image.FromFile keeps its file locked while the image lives, so the old image is
            ' disposed before ad.gif can be deleted and downloaded again.
            If File.Exists("ad.gif") Then
                frmMain.picAd.Image.Dispose()
                File.Delete("ad.gif")
            End If

            ' Downloads Value into the working folder and shows ad.gif from there; when the
            ' download fails, the text of Value itself is drawn instead.
            If Downloader.Download(Value, ".") Then
                frmMain.picAd.Image = Image.FromFile("ad.gif", True)
                frmMain.picAd.Cursor = Cursors.Hand
            Else
                Dim bmp2 As Bitmap
                Dim graph2 As Graphics
                bmp2 = New Bitmap(frmMain.picAd.Width, frmMain.picAd.Height)
                graph2 = Graphics.FromImage(bmp2)
                graph2.FillRectangle(Brushes.White, 0, 0, frmMain.picAd.Width, frmMain.picAd.Height)
                graph2.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
                graph2.DrawString(Value, New Font("verdana", 12), SystemBrushes.WindowText, 30, 20)
                frmMain.picAd.Image = bmp2

                If InStr(Value, "http://") Then
                    frmMain.picAd.Cursor = Cursors.Hand
                Else
                    frmMain.picAd.Cursor = Cursors.No
                End If
                graph2.Dispose()
            End If
            ' Stored after either branch, so Ad and HostURL return the last value set even when
            ' the download failed.
            _HostURL = Value
        End Set
    End Property

    Public Property HostURL() As String
        Get
            Return _HostURL
        End Get
        Set(ByVal Value As String)
            _HostURL = Value
        End Set
    End Property

    Public Property Speed() As Integer
        Get
            ' Strips the " kb/s" suffix that the setter appends before converting, so the two
            ' round-trip: setting 250 shows "250 kb/s" and reads back 250.
            Return CInt(frmMain.lblSpeed.Text.Replace(" kb/s", ""))
        End Get
        Set(ByVal Value As Integer)
            If frmMain.InvokeRequired Then
                frmMain.Invoke(New Action(Sub() Speed = Value))
                Exit Property
            End If
            frmMain.lblSpeed.Visible = True
            frmMain.lblSpeedlbl.Visible = True
            frmMain.lblSpeed.Text = Value.ToString & " kb/s"
        End Set
    End Property

    Public ReadOnly Property Icon() As Icon
        Get
            Return frmMain.Icon
        End Get
    End Property

    Public Sub ConsolePrint(ByVal text As String)
        ' Other threads hand their work on the form's controls to the form's thread, here and in
        ' the setters above and below: Mono's Windows Forms is not thread-safe, and its X11 driver
        ' hangs for good when another thread makes the console scroll.
        If frmMain.InvokeRequired Then
            frmMain.Invoke(New Action(Of String)(AddressOf ConsolePrint), text)
            Exit Sub
        End If
        ' Each line starts with a line break, so consecutive calls land on separate lines;
        ' ConsoleAppend continues the current line and does not scroll.
        frmMain.txtMain.AppendText(vbCrLf & text)
        frmMain.txtMain.ScrollToCaret()
    End Sub

    Public Sub ConsoleAppend(ByVal text As String)
        If frmMain.InvokeRequired Then
            frmMain.Invoke(New Action(Of String)(AddressOf ConsoleAppend), text)
            Exit Sub
        End If
        frmMain.txtMain.AppendText(text)
    End Sub

    Public Property PlayBelnoria() As Boolean
        Get
            Return frmMain.cmdStart.Enabled
        End Get
        Set(ByVal Value As Boolean)
            If frmMain.InvokeRequired Then
                frmMain.Invoke(New Action(Sub() PlayBelnoria = Value))
                Exit Property
            End If
            ' The play state is the start button's Enabled flag; the getter reads it back without
            ' marshalling.
            frmMain.cmdStart.Enabled = Value
        End Set
    End Property

End Module
