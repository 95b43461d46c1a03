''' <summary>
''' Once StartPingThread is called, a background task flips the shared PingThreadResult between 1
''' and 0 each second, without ever stopping.
''' </summary>
Module AppThreading
    Public PingThreadResult As Integer = 0
    Public Sub StartPingThread()
        Dim PingTask As New Task(AddressOf PingThread)
        PingTask.Start()
    End Sub
    Public Sub PingThread()
        Do While True
            Threading.Thread.Sleep(1000)
            PingThreadResult = 1
            Threading.Thread.Sleep(1000)
            PingThreadResult = 0
        Loop
    End Sub
End Module
