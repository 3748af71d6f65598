Imports System.Net.NetworkInformation

''' <summary>
''' Sends one echo request to Host and waits at most TimeOut milliseconds for the answer.
''' </summary>
Public Class clsPing
    Public TimeOut As Integer
    Public DataSize As Integer
    Public Host As String

    ''' <summary>
    ''' Returns the round trip in milliseconds, or -1 when there is no answer.
    ''' </summary>
    Public Function Ping() As Long
        Try
            Dim reply As PingReply = New System.Net.NetworkInformation.Ping().Send(Host, TimeOut, New Byte(DataSize - 1) {})
            If reply.Status = IPStatus.Success Then Return reply.RoundtripTime
        Catch ex As Exception
        End Try
        Return -1
    End Function
End Class
