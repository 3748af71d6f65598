Option Strict Off
Option Explicit On 
Imports System
Imports System.ComponentModel
Namespace pelvifen
<DefaultProperty("Header"), _
 ToolboxItem(False), _
 DesignTimeVisible(False)> _
Public Class http_downloaderItem
    Inherits System.ComponentModel.Component

    Private _UrlToDownload As String
    Private _Filename As String
    Private _Folder As String = Nothing

    Public Property DownloadURL() As String
        Get
            DownloadURL = _UrlToDownload
        End Get
        Set(ByVal Value As String)
            ' InStr gives a 1-based position or 0, so the scheme may appear anywhere in the text,
            ' not only at its start.
            If InStr(Value, "http://") > 0 Or InStr(Value, "https://") > 0 Then
                Dim tempArr() As String = Split(Value, "/")
                _Filename = tempArr(UBound(tempArr))
                _UrlToDownload = Value
            Else
                Throw New Exception("Must enter a valid HTTP URL")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the DownloadURL setter assigns _Filename, so this is Nothing until a valid URL has been
    ''' set.
    ''' </summary>
    Public ReadOnly Property Filename() As String
        Get
            Return _Filename
        End Get
    End Property

    <Category("Folder to save file to blank for application folder"), _
    Description("Folder to save file to blank for application folder")> _
    Public Property Folder() As String
        Get
            Return _Folder
        End Get
        Set(ByVal Value As String)
            _Folder = Value
        End Set
    End Property

End Class
End Namespace
