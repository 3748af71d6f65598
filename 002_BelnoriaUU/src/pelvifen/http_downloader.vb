Imports System.Net
Imports System.IO
Imports System.ComponentModel
Namespace pelvifen
Public Class http_downloader
    Inherits System.ComponentModel.Component

    Event DownloadComplete()
    Event BytesReceived(ByVal DownloadURLItem As http_downloaderItem, ByVal Bytes As Integer, ByVal TotalBytes As Integer)
    Event OnCancel()
    Event DownloadFailed(ByVal DownloadURLItem As http_downloaderItem, ByVal DownloadError As String)
    Event StartedFileDownload(ByVal DownloadURLItem As http_downloaderItem)
    Event EndFileDownload(ByVal DownloadURLItem As http_downloaderItem)

    Private _http_collection_items As New http_collection
    Private _progressbar As System.Windows.Forms.ProgressBar
    Private _Cancel As Boolean = False

#Region "Designer Generated Code"

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Public Property ProgressBar() As Windows.Forms.ProgressBar
        Get
            Return _progressbar
        End Get
        Set(ByVal Value As Windows.Forms.ProgressBar)
            _progressbar = Value
        End Set
    End Property

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)> _
    Public ReadOnly Property DownloadURLitems() As http_collection
        Get
            Return _http_collection_items
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        'This call is required by the Component Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    'Do not modify the following code. Component Designer does not support code modification
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub

#End Region

    Sub Cancel()
        'cancels the downloading
        _Cancel = True

        RaiseEvent OnCancel()
    End Sub

    Function Download() As Boolean

        Dim bbuffer(999) As Byte                ' This buffer will be used to hold downloaded bytes
        Dim bret As Integer = 0                 ' Will hold the number bytes read from the stream on each read from stream
        Dim btotal As Integer                   ' This value hold the total bytes read so far
        Dim bread As Integer                    ' Hold total bytes read so far
        Dim bfileError As Boolean = False       ' TRUE - When errors found while downloading file
        Dim btotalError As Boolean              ' TRUE - When one or more downloaded file errors found

        _Cancel = False
        For Each item As http_downloaderItem In _http_collection_items
            Dim ResponseObj As HttpWebResponse = Nothing
            Dim f As FileStream = Nothing

            Try
                'File Transaction start here
                bfileError = False
                bread = 0
                RaiseEvent StartedFileDownload(item)

                If _progressbar IsNot Nothing Then _progressbar.Value = 0

                ' Creates HttpRequest object for later get the response stream
                Dim RequestObj As HttpWebRequest
                RequestObj = WebRequest.Create(item.DownloadURL)

                ' Gets the HTTP response
                ResponseObj = RequestObj.GetResponse


                'File Stream started
                f = New FileStream(CreateDirectoryIfNotExist(item.Folder) & "_" & item.Filename, _
                                    FileMode.Create)

                ' Gets the response stream of the web request, we assign the stream to a filestream
                Dim stream As Stream = RequestObj.GetResponse.GetResponseStream

                ' This block set the value of progress bar when download begin
                If _progressbar IsNot Nothing Then _progressbar.Minimum = 0
                Console.WriteLine(ResponseObj.ContentLength)
                If _progressbar IsNot Nothing Then
                    If ResponseObj.ContentLength > 0 Then
                        _progressbar.Maximum = ResponseObj.ContentLength
                    Else
                        _progressbar.Maximum = 0
                    End If
                End If
                btotal = CInt(ResponseObj.ContentLength)

                ' We read the stream the size of 1000 bytes so we get the current caret when downloading
                Do
                    bret = stream.Read(bbuffer, 0, 1000)
                    f.Write(bbuffer, 0, bret)
                    bread = bread + bret
                    RaiseEvent BytesReceived(item, bread, btotal)
                    ' This block will set the value of progress bar when download continues
                    If _progressbar IsNot Nothing Then
                        If _progressbar.Value + bret <= _progressbar.Maximum Then
                            _progressbar.Value += bret
                        Else
                            _progressbar.Value = _progressbar.Maximum
                        End If
                    End If
                    Call System.Windows.Forms.Application.DoEvents()
                Loop While Not (bret = 0 Or _Cancel)
                ' A cancelled download is only part of the file, so it must not replace the one in place
                bfileError = _Cancel

                f.Close() 'Close file stream
                stream.Close()
                ResponseObj.Close()

            Catch ex As Exception
                'Raise the error event
                RaiseEvent DownloadFailed(item, Err.Description)
                Call System.Windows.Forms.Application.DoEvents()
                bfileError = True
                btotalError = True
                If f IsNot Nothing Then f.Close()
                If ResponseObj IsNot Nothing Then ResponseObj.Close()
            End Try

            'Start - File transfer completed replace _filename

            If bfileError = False Then
                Call System.Windows.Forms.Application.DoEvents()
                File.Delete(CreateDirectoryIfNotExist(item.Folder) & item.Filename) 'Delete destination file

                File.Move(CreateDirectoryIfNotExist(item.Folder) & "_" & item.Filename, _
                                    CreateDirectoryIfNotExist(item.Folder) & item.Filename)
                RaiseEvent EndFileDownload(item)
                Call System.Windows.Forms.Application.DoEvents()
            End If

            If _Cancel Then Exit For

        Next
        If _Cancel Then Throw New Exception("Download cancelled")

        RaiseEvent DownloadComplete()

        If btotalError Then
            'One or more download failed
            Return False
        End If

        Return True

    End Function

    Private Function CreateDirectoryIfNotExist(ByVal Path As String)
        'Message: Create if this path not exist
        If Len(Path) > 0 Then
            If InStr(Path, ":") > 0 Then
                'Create if not exist
                Dim iPath As String
                Dim xy As Integer

                Dim arrPath() As String = Split(Path, "\")
                If UBound(arrPath) > 0 Then
                    iPath = arrPath(0) & "\"
                    For xy = 1 To UBound(arrPath)
                        If Len(arrPath(xy)) > 0 Then
                            iPath = iPath & arrPath(xy) & "\"
                            If System.IO.Directory.Exists(iPath) = False Then
                                System.IO.Directory.CreateDirectory(iPath)
                            End If
                        End If
                    Next
                    Return iPath & "\"
                End If
            Else
                Dim arrPath() As String = Split(Path, "\")
                Dim iPath As String = System.Windows.Forms.Application.StartupPath & "\"
                Dim xy As Integer

                For xy = 0 To UBound(arrPath)
                    If Len(arrPath(xy)) > 0 Then
                        iPath = iPath & arrPath(xy) & "\"
                        If System.IO.Directory.Exists(iPath) = False Then
                            System.IO.Directory.CreateDirectory(iPath)
                        End If
                    End If
                Next
                Return iPath & "\"
            End If
            Exit Function
        End If
        Return System.Windows.Forms.Application.StartupPath & "\"
    End Function

End Class
End Namespace
