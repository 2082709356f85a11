''' <summary>
''' Receives the UDP datagrams of a tenBrultechServer on a background thread. Each datagram is one
''' packet and raises PacketReceived with its text; the events are raised on that thread.
''' </summary>
Public Class tenEcmReceive
    Public Event PacketReceived(ByVal s As String)
    Public Event ReceiveError(ByVal s As String)

    ' Seconds without a datagram before ReceiveError reports it. 0 reports nothing.
    Public TimeOutSeconds As Integer

    Private Client As Net.Sockets.UdpClient
    Private ReceiveThread As Threading.Thread
    Private Running As Boolean

    Public Sub New(ByVal Address As Net.IPAddress, ByVal Port As Integer)
        Client = New Net.Sockets.UdpClient(New Net.IPEndPoint(Address, Port))
        Running = True
        ReceiveThread = New Threading.Thread(AddressOf ReceiveLoop)
        ReceiveThread.IsBackground = True
        ReceiveThread.Start()
    End Sub

    Private Sub ReceiveLoop()
        Dim LastReceived As DateTime = Now
        Dim Sender As Net.IPEndPoint = Nothing
        While Running
            Try
                ' Poll waits at most a quarter second, so the timeout and ShutDown are noticed.
                If Client.Client.Poll(250000, Net.Sockets.SelectMode.SelectRead) Then
                    Dim Data() As Byte = Client.Receive(Sender)
                    LastReceived = Now
                    RaiseEvent PacketReceived(Text.Encoding.ASCII.GetString(Data))
                ElseIf TimeOutSeconds > 0 AndAlso (Now - LastReceived).TotalSeconds >= TimeOutSeconds Then
                    LastReceived = Now
                    RaiseEvent ReceiveError("No packet received for " & TimeOutSeconds.ToString & " seconds")
                End If
            Catch ex As Exception
                ' Closing the socket in ShutDown ends a waiting Poll or Receive with an exception.
                If Running Then
                    RaiseEvent ReceiveError("Receive error: " & ex.Message)
                End If
            End Try
        End While
    End Sub

    ''' <summary>
    ''' Stops receiving and closes the socket. Calling it again does nothing more.
    ''' </summary>
    Public Sub ShutDown()
        Running = False
        Client.Close()
    End Sub
End Class
