''' <summary>
''' Pings an unresolvable .invalid name and expects Measure to record the 1000 ms timeout as its
''' time.
''' </summary>
Public Class PingTests
    <Fact>
    Public Sub AnUnansweredPingIsRecordedAsTheTimeoutItWaited()
        Dim Address As String = Ping.Address
        Ping.Address = "nosuchhost.invalid"
        Try
            Ping.Measure()
        Finally
            Ping.Address = Address
        End Try
        Assert.Equal(1000, Ping.PingTimes.Last)
    End Sub
End Class
