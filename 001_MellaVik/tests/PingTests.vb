Imports MellaVik

Public Class PingTests
    <Fact>
    Public Sub RoundTripFromLoopbackAndNoneFromAnUnknownHost()
        Assert.InRange(Defines.Ping("127.0.0.1"), 0, 333)
        Assert.Equal(-1, Defines.Ping("no.such.host.invalid"))
    End Sub
End Class
