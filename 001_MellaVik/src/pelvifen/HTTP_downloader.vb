Namespace pelvifen
''' <summary>
''' Downloads each item of DownloadURLitems in turn on the calling thread, writing to a file
''' prefixed with "_" that replaces the target only when that item finishes without being cancelled.
''' </summary>
Public Class http_downloader
    Inherits System.ComponentModel.Component

#Region " Component Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    'Component overrides dispose to clean up the component list.

    Protected Overloads Overrides Sub Dispose(disposing As Boolean)
        If disposing Then

            If Not (components Is Nothing) Then

                components.Dispose()

            End If

        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        components = New System.ComponentModel.Container
    End Sub

#End Region


#Region " Public Events "


#Region "Delegates"
    Public Delegate Sub DownloadFailedEventHandler(DownloadURLItem As http_downloaderItem, DownloadError As String)
    Public Delegate Sub OnCancelEventHandler()
    Public Delegate Sub StartedFileDownloadEventHandler(DownloadURLItem As http_downloaderItem)
    Public Delegate Sub BytesReceivedEventHandler(DownloadURLItem As http_downloaderItem, Bytes As Integer, TotalBytes As Integer)
    Public Delegate Sub EndFileDownloadEventHandler(DownloadURLItem As http_downloaderItem)
    Public Delegate Sub DownloadCompleteEventHandler()
#End Region

    ''' <summary>
    ''' For each item the order is StartedFileDownload, then BytesReceived after each chunk, then
    ''' EndFileDownload on success or DownloadFailed on an exception; DownloadComplete follows the
    ''' loop only when the run was not cancelled.
    ''' </summary>
    Public Event DownloadFailed As DownloadFailedEventHandler
    Public Event OnCancel As OnCancelEventHandler
    Public Event StartedFileDownload As StartedFileDownloadEventHandler
    Public Event BytesReceived As BytesReceivedEventHandler
    Public Event EndFileDownload As EndFileDownloadEventHandler
    Public Event DownloadComplete As DownloadCompleteEventHandler

#End Region

#Region " Public Properties "

    Private _progressbar As ProgressBar
    Public Property ProgressBar() As ProgressBar
        Get
            Return _progressbar
        End Get
        Set(ByVal Value As ProgressBar)
            _progressbar = Value
        End Set
    End Property

    ''' <summary>
    ''' Lets the designer serialize the items inside the collection rather than the property itself,
    ''' which has no setter.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Content)>
    Public ReadOnly Property DownloadURLitems() As http_collection
        Get
            Return _http_collection_items
        End Get
    End Property
    Private _http_collection_items As New http_collection()

#End Region


    ''' <summary>
    ''' Set by Cancel and read between chunks; Download clears it on entry, so a Cancel made before
    ''' the call has no effect.
    ''' </summary>
    Private _Cancel As Boolean = False

    ''' <summary>
    ''' When called from a UI event during Download, it runs inside one of that method's DoEvents
    ''' calls, and the loop stops after the chunk just written.
    ''' </summary>
    Public Sub Cancel()
        _Cancel = True
        RaiseEvent OnCancel()
    End Sub

    ''' <summary>
    ''' Returns False if any item threw and True otherwise; a failed item does not stop the rest,
    ''' but cancelling ends the loop and throws instead of returning.
    ''' </summary>
    Public Function Download() As Boolean

        Dim bAnyDLFailed As Boolean
        ' Chunk buffer of 1000 bytes (indexes 0 to 999), matching the count passed to Read.
        Dim arr(999) As [Byte]

        Dim nArrSize As Int32 = 0
        Dim nBytesSoFar As Int32
        Dim bDLFailed As Boolean = False
        Dim httpItem As http_downloaderItem

        _Cancel = False
        For Each httpItem In Me._http_collection_items
            Dim response As System.Net.HttpWebResponse = Nothing
            Dim fs As IO.FileStream = Nothing
            Try
                bDLFailed = False
                nBytesSoFar = 0
                RaiseEvent StartedFileDownload(httpItem)
                OnProgressBar(Sub() Me._progressbar.Value = 0)

                Dim request As System.Net.HttpWebRequest = DirectCast(System.Net.HttpWebRequest.Create(httpItem.DownloadURL), System.Net.HttpWebRequest)

                response = DirectCast(request.GetResponse(), System.Net.HttpWebResponse)
                ' The "_" name in the target folder keeps any existing copy intact until this item
                ' succeeds.
                fs = New IO.FileStream(CreateDirectoryIfNotExist(httpItem.Folder) & "_" & httpItem.Filename, IO.FileMode.Create)

                Dim sr As IO.Stream = request.GetResponse.GetResponseStream
                OnProgressBar(Sub() Me._progressbar.Minimum = 0)

                Console.WriteLine(response.ContentLength)
                ' An unknown length makes ContentLength -1, so the maximum drops to 0 and the
                ' clamp below holds the value at 0.
                OnProgressBar(Sub()
                                  If response.ContentLength > 0 Then
                                      Me._progressbar.Maximum = response.ContentLength
                                  Else
                                      Me._progressbar.Maximum = 0
                                  End If
                              End Sub)

                ' Passed as TotalBytes to BytesReceived, -1 when the server sends no length.
                Dim FileSize As Int32 = response.ContentLength

                Do
                    ' Read returns 0 only at the end of the body, which ends the loop; shorter
                    ' reads just give smaller chunks.
                    nArrSize = sr.Read(arr, 0, 1000)
                    fs.Write(arr, 0, nArrSize)

                    nBytesSoFar = nBytesSoFar + nArrSize
                    RaiseEvent BytesReceived(httpItem, nBytesSoFar, FileSize)

                    ' Example: with a maximum of 2400 and chunks of 1000, 1000 and 500, the value
                    ' goes 1000, 2000, then 2500 is clamped to 2400.
                    OnProgressBar(Sub()
                                      If _progressbar.Value + nArrSize <= _progressbar.Maximum Then
                                          Me._progressbar.Value = Me._progressbar.Value + nArrSize
                                      Else
                                          Me._progressbar.Value = Me._progressbar.Maximum
                                      End If
                                  End Sub)
                    ' Lets the form repaint and handle input, including a Cancel click, because
                    ' the whole download runs on the calling thread.
                    System.Windows.Forms.Application.DoEvents()
                Loop Until (nArrSize = 0) Or _Cancel
                ' A cancelled download is only part of the file, so it must not replace the one in place.
                bDLFailed = _Cancel
                fs.Close()
                sr.Close()
                response.Close()

            Catch ex As Exception
                ' Err.Description holds the caught exception's message; the loop then goes on to
                ' the next item unless cancelled.
                RaiseEvent DownloadFailed(httpItem, Err.Description)
                Application.DoEvents()
                bDLFailed = True
                bAnyDLFailed = True
                If fs IsNot Nothing Then fs.Close()
                If response IsNot Nothing Then response.Close()
            End Try
            If Not bDLFailed Then
                System.Windows.Forms.Application.DoEvents()
                ' File.Delete does nothing when the target is absent, so a first download also
                ' works, and Move would fail if the target still existed.
                System.IO.File.Delete(CreateDirectoryIfNotExist(httpItem.Folder) & httpItem.Filename)
                ' Renames the "_" file onto the target name.
                System.IO.File.Move(CreateDirectoryIfNotExist(httpItem.Folder) & "_" & httpItem.Filename, CreateDirectoryIfNotExist(httpItem.Folder) & httpItem.Filename)
                RaiseEvent EndFileDownload(httpItem)
                System.Windows.Forms.Application.DoEvents()
            End If
            If _Cancel Then
                Exit For
            End If
        Next

        ' Throwing here means a cancelled run never raises DownloadComplete or returns a value, so
        ' the caller must catch it; items finished before the cancel keep their new files.
        If _Cancel Then
            Throw New Exception("Download cancelled")
        End If

        RaiseEvent DownloadComplete()

        If bAnyDLFailed Then
            Return False
        End If
        Return True

    End Function

    ' Changes the progress bar, if there is one, on the bar's own thread: Mono's Windows Forms is
    ' not thread-safe.
    Private Sub OnProgressBar(ByVal change As Action)
        If _progressbar Is Nothing Then
            Exit Sub
        ElseIf _progressbar.InvokeRequired Then
            _progressbar.Invoke(change)
        Else
            change()
        End If
    End Sub

    ''' <summary>
    ''' Creates each missing folder level and returns the folder path ending in a separator; a path
    ''' containing ":" is treated as absolute, any other as relative to Application.StartupPath, and
    ''' an empty or Nothing path yields StartupPath itself.
    ''' </summary>
    Private Function CreateDirectoryIfNotExist(Path As String) As String
        If Len(Path) > 0 Then
            If InStr(Path, ":") > 0 Then
                'Full path
                Dim arr() As String = Split(Path, "\")
                Dim Dir As String
                If UBound(arr) > 0 Then
                    Dir = arr(0) & "\"
                    For i As Integer = 1 To UBound(arr)
                        If Len(arr(i)) > 0 Then
                            Dir = Dir & arr(i) & "\"
                            If Not System.IO.Directory.Exists(Dir) Then
                                System.IO.Directory.CreateDirectory(Dir)
                            End If
                        End If
                    Next
                    Return Dir & "\"
                End If
                'make directories
            Else
                'Append PAth to App folder
                Dim arr() As String = Split(Path, "\")
                Dim Dir As String
                Dir = Application.StartupPath & "\"
                For i As Integer = 0 To UBound(arr)
                    If Len(arr(i)) > 0 Then
                        Dir = Dir & arr(i) & "\"
                        If Not System.IO.Directory.Exists(Dir) Then
                            System.IO.Directory.CreateDirectory(Dir)
                        End If
                    End If
                Next
                Return Dir & "\"
            End If
        Else
            Return Application.StartupPath & "\"
        End If
        ' Reached only by an absolute path with no backslash, such as "C:", for which no folder is
        ' created.
        Return Nothing
    End Function


End Class

''' <summary>
''' Typed wrapper over CollectionBase's untyped List, holding the items Download walks in order.
''' </summary>
Public Class http_collection
    Inherits System.Collections.CollectionBase

    Public Function Add(ByVal Item As http_downloaderItem) As Integer
        Return Me.List.Add(Item)
    End Function

    ''' <summary>
    ''' Goes through the DownloadURL setter, so a non-HTTP string throws before anything is added;
    ''' Folder stays Nothing, which means the application folder.
    ''' </summary>
    Public Function Add(ByVal DownloadURL As String) As Integer

        Dim tmp As New http_downloaderItem()
        tmp.DownloadURL = DownloadURL
        Return Me.List.Add(tmp)

    End Function

    Public Sub Remove(ByVal Item As http_downloaderItem)
        Me.List.Remove(Item)
    End Sub

    Public Function IndexOf(ByVal Item As http_downloaderItem) As Integer
        Return Me.List.IndexOf(Item)
    End Function

    Default Public Property Items(ByVal Index As Integer) As http_downloaderItem
        Get
            Return CType(Me.List.Item(Index), http_downloaderItem)
        End Get
        Set(ByVal Value As http_downloaderItem)
            Me.List.Item(Index) = Value
        End Set
    End Property

End Class

' Simple class that is going to be used as an item in the
' collection above.
<System.ComponentModel.DesignTimeVisible(False), System.ComponentModel.ToolboxItem(False), System.ComponentModel.DefaultProperty("Header")> _
Public Class http_downloaderItem
    Inherits System.ComponentModel.Component

#Region "Private Members"
    ''' <summary>
    ''' Filename has no setter of its own and is set only from the URL in DownloadURL.
    ''' </summary>
    Private _UrlToDownload As String
    Private _Filename As String
    Private _Folder As String = Nothing
#End Region

#Region "Public Properties"

    Public Property DownloadURL() As String
        Get
            Return _UrlToDownload
        End Get
        Set(ByVal Value As String)

            ' InStr looks for the scheme text anywhere in the string.
            If InStr(Value, "http://") > 0 Or InStr(Value, "https://") > 0 Then
                Dim arr() As String = Split(Value, "/")
                ' The filename is the text after the last "/": a URL ending in "/dir/file.zip"
                ' gives "file.zip", and one ending in "/" gives an empty name.
                _Filename = arr(UBound(arr))

                _UrlToDownload = Value
            Else
                Throw New Exception("Must enter a valid HTTP URL")
            End If
        End Set
    End Property

    Public ReadOnly Property Filename() As String
        Get
            Return _Filename
        End Get
    End Property

    <System.ComponentModel.Description("Folder to save file to blank for application folder")>
    <System.ComponentModel.Category("Folder to save file to blank for application folder")>
    Public Property Folder() As String
        Get
            Return _Folder
        End Get
        Set(ByVal Value As String)
            ' Nothing or an empty string makes Download save into the application folder, and a
            ' value containing ":" is used as an absolute path.
            _Folder = Value
        End Set
    End Property

#End Region

End Class
End Namespace
