Option Strict Off
Option Explicit On 
Imports System
Module Defines
    Public Const MyVersion As String = "4.2b"
    Public mMode As Modes
    Public frmMain As New updater

    Enum Modes
        normal
        beta
        update
    End Enum

    ''' <summary>
    ''' Arguments are compared in upper case, so "beta" and "Beta" both match. When several match,
    ''' the last one wins, so "update beta" gives beta mode, and no match leaves normal mode.
    ''' </summary>
    Public Sub Main(ByVal Args As String())
        mMode = Modes.normal
        For i As Integer = 0 To Args.Length - 1
            If Args(i).ToUpper = "BETA" Then mMode = Modes.beta
            If Args(i).ToUpper = "UPDATE" Then mMode = Modes.update
        Next
        System.Windows.Forms.Application.Run(frmMain)
    End Sub

    Public Function FindProcess(ByVal name As String) As Boolean
        Dim processes As System.Diagnostics.Process()

        processes = System.Diagnostics.Process.GetProcessesByName(name)

        ' GetUpperBound(0) is -1 for an empty array, so any running match returns True. Otherwise
        ' the function ends with no Return and gives the Boolean default, False.
        If processes.GetUpperBound(0) >= 0 Then
            Return True
        End If
    End Function

End Module
