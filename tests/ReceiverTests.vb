''' <summary>
''' Drives a tenEcmReceive directly on a free loopback port, without the form, and collects its two
''' events in blocking collections so the test thread can wait on each with a timeout.
''' </summary>
Public Class ReceiverTests
    <Fact>
    Public Sub ReceiverRaisesEachDatagramAndTheTimeoutUntilShutDown()
        Dim Port As Integer = RunningProgram.FreeUdpPort()
        Dim Received As New Concurrent.BlockingCollection(Of String)
        Dim Errors As New Concurrent.BlockingCollection(Of String)
        Dim Receiver As New tenEcmReceive(Net.IPAddress.Loopback, Port)
        AddHandler Receiver.PacketReceived, Sub(s) Received.Add(s)
        AddHandler Receiver.ReceiveError, Sub(s) Errors.Add(s)
        Receiver.TimeOutSeconds = 1

        RunningProgram.SendTo(Port, "7,first")
        Dim Text As String = Nothing
        Assert.True(Received.TryTake(Text, 5000))
        Assert.Equal("7,first", Text)

        ' Silence past TimeOutSeconds is reported, and receiving goes on.
        Dim Message As String = Nothing
        ' Nothing arrives after the first datagram, so with TimeOutSeconds 1 and quarter-second
        ' polls the error comes about a second later, well inside the 5-second wait.
        Assert.True(Errors.TryTake(Message, 5000))
        Assert.Contains("1 seconds", Message)
        RunningProgram.SendTo(Port, "8,second")
        Assert.True(Received.TryTake(Text, 5000))
        Assert.Equal("8,second", Text)

        Receiver.ShutDown()
        ' The second call must not throw; afterwards a datagram to the port is expected to raise
        ' nothing within a second.
        Receiver.ShutDown()
        RunningProgram.SendTo(Port, "9,late")
        Assert.False(Received.TryTake(Text, 1000))
    End Sub
End Class
