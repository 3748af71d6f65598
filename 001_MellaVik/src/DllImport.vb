' Declares four entry points of the native winsvr32.dll: start, stop, fetch a character buffer
' with a count by reference, and send an ANSI string.
Imports System.Runtime
Imports System.Runtime.InteropServices

Module DllImport

    Declare Sub StartSVR Lib "winsvr32.dll" ()
    Declare Sub StopSVR Lib "winsvr32.dll" ()
    Declare Sub GetSVR Lib "winsvr32.dll" (ByRef data As Char(), ByRef sent As Int64)
    Declare Sub SendSVR Lib "winsvr32.dll" (<MarshalAs(UnmanagedType.AnsiBStr)> ByRef data As String)

End Module
