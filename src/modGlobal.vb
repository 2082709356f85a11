Public Module modGlobal
    Public MainForm As frmMain
    Public OptionForm As frmOptions

    Public DebugFn As String
    Public DebugOn As Boolean
    Public DebugTickCount As Integer

    ' PacketQ holds the packets from the receiver thread; SyncPacketQ is its synchronized wrapper.
    Public PacketQ As Queue
    Public SyncPacketQ As Queue
    Public Qcount As Integer
    Public MaxQcount As Integer

    Public TotalPackets As Long
    Public SequenceErrors As Long
    Public LastSequenceNumber As Long
    Public ChartRunning As Boolean

    ' One entry per channel, channel 1 at index 0 up to channel 199 at index 198.
    Public ChannelReceived(198) As Boolean
    Public ChannelsEnabled(198) As Boolean
    Public ChannelNames(198) As String

    Public Function Version() As String
        Return My.Application.Info.Version.ToString
    End Function

    ''' <summary>
    ''' "Any" first, then every IPv4 address of this machine, loopback included.
    ''' </summary>
    Public Function GetIpAddresses() As String()
        Dim IPs As New List(Of String)
        IPs.Add("Any")
        For Each Nic As Net.NetworkInformation.NetworkInterface In Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
            For Each Address As Net.NetworkInformation.UnicastIPAddressInformation In Nic.GetIPProperties().UnicastAddresses
                If Address.Address.AddressFamily = Net.Sockets.AddressFamily.InterNetwork Then
                    IPs.Add(Address.Address.ToString)
                End If
            Next
        Next
        Return IPs.ToArray
    End Function

    ''' <summary>
    ''' Reads each channel's caption and Enabled from settings. A channel with nothing saved gets an
    ''' empty caption and is enabled.
    ''' </summary>
    Public Sub GetChannelSettings()
        Dim SavedNames As Specialized.StringCollection = My.Settings.ChannelNames
        Dim SavedEnabled As Specialized.StringCollection = My.Settings.ChannelsEnabled
        For i As Integer = 0 To 198
            ChannelNames(i) = ""
            ChannelsEnabled(i) = True
            If SavedNames IsNot Nothing AndAlso i < SavedNames.Count Then
                ChannelNames(i) = SavedNames(i)
            End If
            If SavedEnabled IsNot Nothing AndAlso i < SavedEnabled.Count Then
                ChannelsEnabled(i) = CBool(SavedEnabled(i))
            End If
        Next
    End Sub

    Public Sub SaveChannelSettings()
        Dim SavedNames As New Specialized.StringCollection
        Dim SavedEnabled As New Specialized.StringCollection
        For i As Integer = 0 To 198
            SavedNames.Add(ChannelNames(i))
            SavedEnabled.Add(ChannelsEnabled(i).ToString)
        Next
        My.Settings.ChannelNames = SavedNames
        My.Settings.ChannelsEnabled = SavedEnabled
        My.Settings.Save()
    End Sub
End Module
