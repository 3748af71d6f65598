Imports System.Reflection
Imports MellaVik

''' <summary>
''' Sends server messages straight to the private HandleData and reads the kill counter of sStats
''' through reflection, so the tests need no network connection.
''' </summary>
Public Class PacketsTests
    ''' <summary>
    ''' GetSVR can hand no text across under Mono (see shared/NOTES.md), so the messages go to
    ''' HandleData directly.
    ''' </summary>
    Private Shared Sub HandleData(ByVal data As String)
        GetType(Packets).GetMethod("HandleData", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(New Packets, {data})
    End Sub

    Private Shared Function Kills() As Long
        ' GenStats is a private instance field of the shared sStats object, and its value holds
        ' the public statKills field.
        Dim general As Object = GetType(Stats).GetField("GenStats", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(sStats)
        Return general.GetType().GetField("statKills").GetValue(general)
    End Function

    <Fact>
    Public Sub StatMessageIsPrintedAndCounted()
        Dim before As Long = Kills()
        ' The STAT message is printed to the main window's console with the server prefix, and its
        ' "DTH|ATT|3" data counts as one kill.
        HandleData("STAT DTH|ATT|3")
        Assert.EndsWith("The server you are playing on would like you to know: DTH|ATT|3", MainForm().txtMain.Text)
        Assert.Equal(before + 1, Kills())
    End Sub

    <Fact>
    Public Sub UnknownCodeOrShortMessageChangesNothing()
        HandleData("ECHO hello")
        Dim text As String = MainForm().txtMain.Text
        Dim before As Long = Kills()
        ' The console text is captured after the ECHO message, so only these two messages are
        ' compared: an unknown code (KILL) and a STAT with no data both leave the console and the
        ' kill count unchanged.
        HandleData("KILL DTH|ATT|3")
        HandleData("STAT")
        Assert.Equal(text, MainForm().txtMain.Text)
        Assert.Equal(before, Kills())
    End Sub
End Class
