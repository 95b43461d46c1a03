Module Ping
    '============= PINGED ADDRESS AND RECORDED TIMES =============
    Public Address As String = "google.com" ' THE DESIGNER'S ADDRESS, UNTIL SETTINGS READS A SAVED ONE
    Public PingTimes As New List(Of Long) ' ROUND-TRIP MS, OLDEST FIRST
    Public PingStarted As Date = Now
    ''' <summary>
    ''' How long one echo waits. A ping that gets no answer, or cannot be sent, is recorded as this
    ''' time, so it goes off the top of the graph.
    ''' </summary>
    Private Const Timeout As Integer = 1000
    Private Pinger As New System.Net.NetworkInformation.Ping
    '=============================================================

    Public Sub Measure()
        Dim RoundTrip As Long = Timeout
        Try
            Dim Reply = Pinger.Send(Address, Timeout)
            If Reply.Status = Net.NetworkInformation.IPStatus.Success Then RoundTrip = Reply.RoundtripTime
        Catch ex As Exception
        End Try
        PingTimes.Add(RoundTrip)
    End Sub

    Public Function Test(ByVal TestAddress As String) As Boolean
        ' An empty address would be answered by the local host, so it fails here.
        If TestAddress = "" Then Return False
        Try
            Return Pinger.Send(TestAddress, Timeout).Status = Net.NetworkInformation.IPStatus.Success
        Catch ex As Exception
            Return False
        End Try
    End Function
End Module
