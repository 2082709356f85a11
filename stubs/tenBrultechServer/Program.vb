' Stand-in for the tenBrultechServer, the program that sends tenBtRealtimeChart its packets.
' Arguments: host (default 127.0.0.1) and port (default 3741). Each line read from standard input,
' "sequence,firstChannel,watts1,...,wattsN", is sent as one UDP datagram in the packet format.
Public Module Program
    Sub Main(ByVal args() As String)
        Dim Host As String = If(args.Length > 0, args(0), "127.0.0.1")
        Dim Port As Integer = If(args.Length > 1, CInt(args(1)), 3741)
        Using Client As New Net.Sockets.UdpClient
            Dim Line As String = Console.ReadLine()
            While Line IsNot Nothing
                If Line.Trim <> "" Then
                    Dim Data() As Byte = Text.Encoding.ASCII.GetBytes(BuildPacket(Line, Now))
                    Client.Send(Data, Data.Length, Host, Port)
                End If
                Line = Console.ReadLine()
            End While
        End Using
    End Sub

    ''' <summary>
    ''' Field 1 sequence, field 2 date as MMddyyyyHHmmss, fields 3 and 4 first and last channel, each
    ''' channel's watts at field 8 + 4 x (channel - first channel), (last - first) x 4 + 11 fields in
    ''' all; the fields the client does not read are 0.
    ''' </summary>
    Public Function BuildPacket(ByVal Line As String, ByVal SampleDate As DateTime) As String
        Dim Values() As String = Line.Split(","c)
        Dim FirstChannel As Integer = CInt(Values(1))
        Dim LastChannel As Integer = FirstChannel + Values.Length - 3
        Dim Fields((LastChannel - FirstChannel) * 4 + 10) As String
        For i As Integer = 0 To Fields.Length - 1
            Fields(i) = "0"
        Next
        Fields(1) = Values(0).Trim
        Fields(2) = SampleDate.ToString("MMddyyyyHHmmss", Globalization.CultureInfo.InvariantCulture)
        Fields(3) = FirstChannel.ToString
        Fields(4) = LastChannel.ToString
        For Channel As Integer = 0 To LastChannel - FirstChannel
            Fields(8 + 4 * Channel) = Values(2 + Channel).Trim
        Next
        Return String.Join(",", Fields)
    End Function
End Module
