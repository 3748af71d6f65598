Imports MellaVik

Public Class PingTests
    <Fact>
    Public Sub RoundTripFromLoopbackAndNoneFromAnUnknownHost()
        ' Ping returns the round trip in milliseconds, expected to be between 0 and 333 for
        ' loopback, and returns -1 for a host name that cannot be resolved.
        Assert.InRange(Defines.Ping("127.0.0.1"), 0, 333)
        Assert.Equal(-1, Defines.Ping("no.such.host.invalid"))
    End Sub

    <Fact>
    Public Sub MirrorHostComesFromItsAddress()
        Assert.Equal("www.belnoria.com", MakeHost("http://www.belnoria.com/updater"))
        Assert.Equal("belnoria.com", MakeHost("belnoria.com"))
    End Sub
End Class
