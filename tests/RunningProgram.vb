Imports System.Threading
Imports tenBtRealtimeChart.modGlobal

''' <summary>
''' Starts frmMain once, as the program does, on its own UI thread, listening on a free UDP port on
''' loopback that the settings name. The form is never closed: closing ends the process.
''' </summary>
Public Class RunningProgram
    Public ReadOnly Port As Integer
    Public Form As frmMain
    Private Arrived As Integer

    Public Sub New()
        Port = FreeUdpPort()
        Settings.Default.UdpPort = Port
        Settings.Default.NetworkInterface = Net.IPAddress.Loopback.ToString
        Settings.Default.Save()

        Dim UiThread As New Thread(Sub()
                                       Form = New frmMain
                                       Application.Run(Form)
                                   End Sub)
        UiThread.IsBackground = True
        UiThread.Start()
        Assert.True(WaitFor(Function() Form IsNot Nothing AndAlso Form.Receiver IsNot Nothing), "startup did not finish")
        ' Added after the program's own handler, so a packet counted here is already queued.
        AddHandler Form.Receiver.PacketReceived, Sub(s) Interlocked.Increment(Arrived)
    End Sub

    Public Shared Function FreeUdpPort() As Integer
        Using Probe As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Loopback, 0))
            Return CType(Probe.Client.LocalEndPoint, Net.IPEndPoint).Port
        End Using
    End Function

    Public Shared Function WaitFor(ByVal Condition As Func(Of Boolean)) As Boolean
        Dim Deadline As DateTime = Now.AddSeconds(20)
        While Now < Deadline
            If Condition() Then Return True
            Thread.Sleep(50)
        End While
        Return Condition()
    End Function

    Public Sub Ui(ByVal Work As Action)
        Form.Invoke(Work)
    End Sub

    Public Function UiGet(Of T)(ByVal Work As Func(Of T)) As T
        Return CType(Form.Invoke(Work), T)
    End Function

    ''' <summary>
    ''' Sends each text as one datagram to the program.
    ''' </summary>
    Public Sub Send(ByVal ParamArray Packets() As String)
        SendTo(Port, Packets)
    End Sub

    Public Shared Sub SendTo(ByVal Port As Integer, ByVal ParamArray Packets() As String)
        Using Client As New Net.Sockets.UdpClient
            For Each Packet As String In Packets
                Dim Data() As Byte = Text.Encoding.ASCII.GetBytes(Packet)
                Client.Send(Data, Data.Length, New Net.IPEndPoint(Net.IPAddress.Loopback, Port))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' A packet as the tenBrultechServer stand-in builds it from "sequence,firstChannel,watts...".
    ''' </summary>
    Public Shared Function Packet(ByVal Line As String, Optional ByVal SampleDate As DateTime = Nothing) As String
        Return tenBrultechServer.Program.BuildPacket(Line, If(SampleDate = Nothing, Now, SampleDate))
    End Function

    Public Function Packets() As Long
        Return CLng(UiGet(Function() Form.txtTotalPackets.Text))
    End Function

    Public Function Dropped() As Long
        Return CLng(UiGet(Function() Form.txtDroppedPackets.Text))
    End Function

    ''' <summary>
    ''' Sends the packets and waits until the program has received them and taken them all from its
    ''' queue. Returns how many it counted.
    ''' </summary>
    Public Function SendAndCount(ByVal ParamArray Sent() As String) As Long
        Dim Before As Long = Packets()
        Dim Expected As Integer = Arrived + Sent.Length
        Send(Sent)
        Assert.True(WaitFor(Function() Arrived >= Expected), "the packets did not arrive")
        Assert.True(WaitFor(Function() UiGet(Function() PacketQ.Count) = 0), "the packets were not processed")
        Return Packets() - Before
    End Function

End Class

<CollectionDefinition("Program")>
Public Class ProgramCollection
    Implements ICollectionFixture(Of RunningProgram)
End Class
