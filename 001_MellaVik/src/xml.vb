Imports System

''' <summary>
''' Stores settings as one DataTable per category and one column per field, with all values in row
''' 0; every change rewrites the whole file with its schema.
''' </summary>
Public Class XML
    Private DS As New DataSet
    Private mXmlFile As String

    ''' <summary>
    ''' A missing category or field is first written with DefaultValue, so the call both saves the
    ''' default and returns it.
    ''' </summary>
    Public Function GetSettings(ByVal [Category] As String, ByVal Field As String, ByVal DefaultValue As Object, ByVal xDataType As Type) As Object
        'Open the file and get the specified value
        'If not found, then return default .
        If Not DS.Tables.Contains(Category) Then
            'No Category .
            WriteSettings(Category, Field, DefaultValue, xDataType)
        End If
        If Not DS.Tables(Category).Columns.Contains(Field) Then
            'Field not found .
            WriteSettings(Category, Field, DefaultValue, xDataType)
        End If
        Return DS.Tables(Category).Rows(0)(Field)
    End Function
    ''' <summary>
    ''' Fills three parallel arrays from the "Settings" table only, with index i giving value, name
    ''' and column type; any error, such as that table being absent, returns False.
    ''' </summary>
    Public Function GetAllSettings(ByRef ValList() As Object, ByRef StringList() As String, ByRef TypeList() As System.Type) As Boolean
        Try
            ValList = DS.Tables("Settings").Rows(0).ItemArray
            For i As Integer = 0 To DS.Tables("Settings").Columns.Count - 1
                ReDim Preserve TypeList(i)
                ReDim Preserve StringList(i)
                TypeList(i) = DS.Tables("Settings").Columns(i).DataType
                StringList(i) = DS.Tables("Settings").Columns(i).ColumnName
            Next
            Return True
        Catch
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns False and leaves the file untouched when the category or field does not exist.
    ''' </summary>
    Public Function DeleteSettings(ByVal Category As String, ByVal Field As String) As Boolean
        If Not DS.Tables.Contains(Category) Then
            Return False
        End If
        If Not DS.Tables(Category).Columns.Contains(Field) Then
            Return False
        End If
        DS.Tables(Category).Columns.Remove(Field)
        DS.WriteXml(mXmlFile, XmlWriteMode.WriteSchema)
        Return True
    End Function

    Public Function WriteSettings(ByVal [Category] As String, ByVal Field As String, ByVal Value As Object, ByVal xDataType As Type) As Boolean

        If Not DS.Tables.Contains(Category) Then
            DS.Tables.Add(Category)
        End If

        If Not DS.Tables(Category).Columns.Contains(Field) Then
            DS.Tables(Category).Columns.Add(Field, xDataType)
        End If
        ' A new table has no row yet, so the first field written creates row 0, and later fields
        ' fill that same row.
        If DS.Tables(Category).Rows.Count = 0 Then
            Dim dr As DataRow = DS.Tables(Category).NewRow
            dr.BeginEdit()
            dr(Field) = Value
            dr.EndEdit()
            DS.Tables(Category).Rows.Add(dr)
        Else
            DS.Tables(Category).Rows(0)(Field) = Value
        End If
        DS.WriteXml(mXmlFile, XmlWriteMode.WriteSchema)
        Return True
    End Function
    Public Sub New(ByVal XmlFile As String)
        ' Dir returns "" when no file matches, so an empty DataSet is saved first to give ReadXml
        ' a file to load.
        If Dir(XmlFile) = "" Then
            'File not found make new file .
            DS.WriteXml(XmlFile, XmlWriteMode.WriteSchema)
        End If
        mXmlFile = XmlFile
        ' ReadSchema restores each column's data type as saved by WriteXml.
        DS.ReadXml(XmlFile, XmlReadMode.ReadSchema)
    End Sub


End Class
