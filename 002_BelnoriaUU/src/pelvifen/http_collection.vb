Option Strict On
Option Explicit On 
Namespace pelvifen
''' <summary>
''' Typed wrapper over CollectionBase that adds, removes, finds and indexes http_downloaderItem
''' objects through the inherited List.
''' </summary>
Public Class http_collection
    Inherits System.Collections.CollectionBase

    Public Function Add(ByVal Item As http_downloaderItem) As Integer
        Return MyBase.List.Add(Item)
    End Function

    Public Function Add(ByVal DownloadURL As String) As Integer
        Dim Item As New http_downloaderItem
        Item.DownloadURL = DownloadURL
        Return MyBase.List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As http_downloaderItem)
        MyBase.List.Remove(Item)
    End Sub
    Public Function IndexOf(ByVal Item As http_downloaderItem) As Integer
        Return MyBase.List.IndexOf(Item)
    End Function
    ''' <summary>
    ''' Get casts the stored object back to http_downloaderItem, and an out-of-range Index throws
    ''' from the underlying list.
    ''' </summary>
    Default Public Property Items(ByVal Index As Integer) As http_downloaderItem
        Get
            Return CType(MyBase.List.Item(Index), http_downloaderItem)
        End Get
        Set(ByVal Value As http_downloaderItem)
            MyBase.List.Item(Index) = Value
        End Set
    End Property
End Class
End Namespace
