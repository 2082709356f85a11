' Main window that listens for UDP packets, turns each into per-channel wattage points and plots
' them live. Startup work runs on the first tick of a one-shot timer. It loads settings, opens the
' desktop debug log, picks the listening interface, configures the chart, and creates the shared
' packet queue before the receiver that fills it. Receiver events only enqueue raw packet strings.
' The queue timer removes one packet per tick and hands it to ProcessPacket, which validates
' fields, counts skipped sequence numbers and appends points to series trimmed to the chosen time
' window.
Imports tenBtRealtimeChart.modGlobal

Public Class frmMain
    Private Sub frmMain_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        tmrStartup.Start()    ' Start timer to do the things we should do after form is shown
    End Sub

    Private Sub tmrStartup_Tick(sender As System.Object, e As System.EventArgs) Handles tmrStartup.Tick
        ' Stopping first makes this setup run exactly once, even though the timer would otherwise
        ' keep ticking.
        tmrStartup.Stop()

        MainForm = Me

        lblClosing.Visible = False
        lblQueueCount.Visible = False
        lblQueueCount.BackColor = Color.Transparent
        lblDebugOn.Hide()
        btnUnZoom.Hide()
        Refresh()       ' Make sure form is correctly painted before doing lengthy processing. Minimizes painting problems on startup

        ' The options form is created hidden here, because its combo box and text fields are
        ' filled below before the user ever opens it.
        OptionForm = New frmOptions
        OptionForm.Hide()

        ' SettingsNeedUpgrading is cleared right after Upgrade, so the copy from earlier settings
        ' happens only on the first run that still sees the flag set.
        If My.Settings.SettingsNeedUpgrading Then
            My.Settings.Upgrade()
            My.Settings.SettingsNeedUpgrading = False
            tenLog("New version of tenBtRealtimeChart detected, settings copied from prior version")
        End If

        'Set up debugging
        DebugFn = My.Computer.FileSystem.SpecialDirectories.Desktop
        ' The desktop path is given a trailing backslash only if it lacks one, so the log file
        ' name is never glued onto the folder name.
        If DebugFn.Substring(DebugFn.Length - 1, 1) <> "\" Then DebugFn = DebugFn & "\"
        DebugFn = DebugFn & "tenBtRealtimeChart.log"
        DebugOn = My.Settings.DebugFileEnabled

        tenDebug("===============================================================")
        tenLog("tenBtRealtimeChart(" & Version() & ") Started")
        If DebugOn Then
            tenLog("Writing Debug Log to: " & DebugFn)
        End If

        ' Find suitable Network Interfaces
        Dim MyIPs() As String = GetIpAddresses()
        Dim i As Integer
        For i = 0 To MyIPs.Length - 1
            OptionForm.cboNetworkInterfaces.Items.Add(MyIPs(i))
            tenDebug("NIC: " & MyIPs(i))
        Next
        ' The saved interface is reselected only if it still appears among this machine's
        ' addresses; otherwise the first entry is used.
        If OptionForm.cboNetworkInterfaces.FindStringExact(My.Settings.NetworkInterface) >= 0 Then
            OptionForm.cboNetworkInterfaces.SelectedIndex = OptionForm.cboNetworkInterfaces.FindStringExact(My.Settings.NetworkInterface)
        Else
            OptionForm.cboNetworkInterfaces.SelectedIndex = 0
        End If
        ' Items were added to the combo box in the same order as MyIPs, so the selected index maps
        ' straight back to the address string.
        Dim NetworkInterface As String = MyIPs(OptionForm.cboNetworkInterfaces.SelectedIndex)
        Dim MyIpAddress As Net.IPAddress
        ' "Any" binds the listener on all local interfaces; every other entry must parse as a
        ' literal IP address.
        If NetworkInterface = "Any" Then
            MyIpAddress = Net.IPAddress.Any
        Else
            MyIpAddress = Net.IPAddress.Parse(NetworkInterface)
        End If
        OptionForm.cboNetworkInterfaces.Enabled = True
        OptionForm.btnSaveInterfaces.Visible = True
        tenLog("Using Network Interface: " & NetworkInterface)

        OptionForm.txtReceiveTimeout.Text = My.Settings.ReceiveTimeout.ToString
        OptionForm.chkDebugEnabled.Checked = My.Settings.DebugFileEnabled

        cboXinterval.SelectedIndex = My.Settings.Xinterval

        GetChannelSettings()
        ' Just initialize this so chart will show case where we are missing packets during startup
        For i = 0 To 198
            ' Indices 0 through 198 are cleared so every channel starts as not yet received until
            ' a packet covering it arrives.
            ChannelReceived(i) = False
        Next

        ' Set up Chart
        Chart1.ChartAreas.Add("Area1")
        ' Put dotted gridlines out
        Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "hh:mm:ss"
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        Chart1.ChartAreas(0).CursorX.IsUserEnabled = True
        Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True
        ' An interval of zero lets the cursor and selection land anywhere instead of snapping to
        ' grid steps.
        Chart1.ChartAreas(0).CursorX.Interval = 0.0
        Chart1.ChartAreas(0).AxisX.ScrollBar.IsPositionedInside = True
        Chart1.ChartAreas(0).AxisX.ScrollBar.Size = 12.0
        ' Together with MinSizeType below, this stops the user from zooming the time axis in to
        ' less than one minute.
        Chart1.ChartAreas(0).AxisX.ScaleView.MinSize = 1.0
        Chart1.ChartAreas(0).AxisX.ScaleView.MinSizeType = DataVisualization.Charting.DateTimeIntervalType.Minutes
        Chart1.ChartAreas(0).AxisX.ScaleView.Zoomable = True

        Chart1.ChartAreas(0).AxisY.LabelStyle.Format = "#,0"
        Chart1.ChartAreas(0).CursorY.IsUserEnabled = True
        Chart1.ChartAreas(0).CursorY.IsUserSelectionEnabled = True
        Chart1.ChartAreas(0).CursorY.Interval = 0
        Chart1.ChartAreas(0).AxisY.ScrollBar.IsPositionedInside = True
        Chart1.ChartAreas(0).AxisY.ScrollBar.Size = 12.0
        Chart1.ChartAreas(0).AxisY.ScaleView.MinSize = 1.0
        Chart1.ChartAreas(0).AxisY.ScaleView.MinSizeType = DataVisualization.Charting.DateTimeIntervalType.Number
        Chart1.ChartAreas(0).AxisY.ScaleView.Zoomable = True
        Chart1.ChartAreas(0).AxisY.Title = "Watts"
        Chart1.ChartAreas(0).AxisY.TitleFont = New System.Drawing.Font("Arial", 14, Drawing.FontStyle.Bold)

        ' The queue is made before Qtimer starts and before the receiver exists, since both
        ' handlers touch it from their first call.
        PacketQ = New Queue
        SyncPacketQ = Queue.Synchronized(PacketQ)
        Qtimer.Start()
        Receiver = New tenEcmReceive(MyIpAddress, My.Settings.UdpPort)
        Receiver.TimeOutSeconds = My.Settings.ReceiveTimeout
        tenLog("Listening on UDP Port " & My.Settings.UdpPort.ToString())
    End Sub

    Private Sub EnqueuePackets(s As String) Handles Receiver.PacketReceived
        ' Locking SyncRoot makes this enqueue exclusive with the count-and-dequeue step in
        ' CheckQueueForPackets.
        SyncLock SyncPacketQ.SyncRoot
            SyncPacketQ.Enqueue(s)
        End SyncLock
    End Sub

    Private Sub HandleReceiveError(s As String) Handles Receiver.ReceiveError
        tenLog(s)
    End Sub

    ''' <summary>
    ''' Each tick removes at most one packet, so a burst of arrivals drains over several ticks.
    ''' Qcount records the backlog seen before the removal.
    ''' </summary>
    Friend Sub CheckQueueForPackets(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Qtimer.Tick
        Dim s As String = ""
        ' The timer is paused while a packet is handled and restarted at the end, so a slow packet
        ' cannot cause overlapping ticks.
        Qtimer.Stop()

        If DebugOn Then
            lblDebugOn.Visible = True
            ' This makes the debug label blink. DebugTickCount turns it red at 3 and gray at 6,
            ' and at 7 it resets to 0 and then goes to 1, giving a seven-tick cycle.
            Select Case DebugTickCount
                Case 3
                    lblDebugOn.ForeColor = Color.Red
                Case 6
                    lblDebugOn.ForeColor = Color.Gray
                Case Is > 6
                    DebugTickCount = 0
            End Select

            DebugTickCount += 1
        Else
            lblDebugOn.Visible = False
        End If

        SyncLock SyncPacketQ.SyncRoot
            ' Reading the count and dequeuing under one lock keeps Qcount consistent with whether
            ' an item was actually taken.
            Qcount = SyncPacketQ.Count
            If Qcount > 0 Then
                s = CType(SyncPacketQ.Dequeue, String)
            End If
        End SyncLock
        lblQueueCount.Text = "Queue = " & Qcount.ToString
        ' The label appears only when more than four packets are waiting, which shows the display
        ' is falling behind.
        If Qcount > 4 Then
            lblQueueCount.Visible = True
        Else
            lblQueueCount.Visible = False
        End If

        If Qcount > 0 Then
            ProcessPacket(s)
        End If

        If Qcount > MaxQcount Then
            MaxQcount = Qcount
        End If

        Qtimer.Start()
    End Sub

    ''' <summary>
    ''' A packet is comma separated. Field 1 is the sequence number, field 2 the timestamp, and
    ''' fields 3 and 4 the first and last channel. Four fields follow per channel. Any failed check
    ''' logs the packet and drops it whole before any counter or chart changes.
    ''' </summary>
    Private Sub ProcessPacket(ByVal s As String)
        Dim SampleDate As String

        tenDebug("Packet:" & s)

        Dim FirstChannel As Integer
        Dim LastChannel As Integer
        Dim Fields() As String = s.Split(","c)
        ' The field count must be (Last − First) × 4 + 11. For channels 1 to 3 that is 2 × 4 + 11
        ' = 19 fields. CLng keeps the subtraction from overflowing on extreme channel numbers.
        If Fields.Length < 5 OrElse
           Not Integer.TryParse(Fields(3), FirstChannel) OrElse
           Not Integer.TryParse(Fields(4), LastChannel) OrElse
           Fields.Length <> (CLng(LastChannel) - CLng(FirstChannel)) * 4 + 11 Then
            tenLog("Invalid tenBrultechServer Packet. # Items=" & Fields.Length.ToString)
            If Fields.Length >= 5 Then
                tenLog("    First Channel= " & Fields(3) & "    Last Channel= " & Fields(4))
            End If

            Exit Sub
        End If

        ' Channel numbers are one-based and become array indices minus one, so LastChannel − 1
        ' must fit within all three channel arrays.
        If FirstChannel < 1 OrElse
           LastChannel - 1 > UBound(ChannelReceived) OrElse
           LastChannel - 1 > UBound(ChannelsEnabled) OrElse
           LastChannel - 1 > UBound(ChannelNames) Then
            tenLog("Invalid tenBrultechServer Packet. First Channel= " & Fields(3) & "    Last Channel= " & Fields(4))
            Exit Sub
        End If

        Dim SequenceNumber As Long
        If Not Long.TryParse(Fields(1), SequenceNumber) Then
            tenLog("Invalid tenBrultechServer Packet. SequenceNumber= " & Fields(1))
            Exit Sub
        End If

        SampleDate = Fields(2)
        Dim PacketDate As DateTime
        ' Only the first 14 characters are read, as month, day, four-digit year, then 24-hour
        ' time. Anything after them is ignored.
        If SampleDate.Length < 14 OrElse
           Not DateTime.TryParseExact(SampleDate.Substring(0, 14), "MMddyyyyHHmmss",
                                      System.Globalization.CultureInfo.InvariantCulture,
                                      System.Globalization.DateTimeStyles.None, PacketDate) Then
            tenLog("Invalid tenBrultechServer Packet. Date= " & SampleDate)
            Exit Sub
        End If

        TotalPackets += 1
        txtTotalPackets.Text = Format(TotalPackets, "#,0")

        ' Check for lost packets using SequenceNumber
        If SequenceNumber = 1 Then
            ' Do a check to see if tenbrultechServer restarted and reset packet counter
            tenLog("Detected tenBrultechServer Restart")
        End If
        tenDebug("SequenceNumber:" & SequenceNumber.ToString & " LastSequenceNumber:" & LastSequenceNumber.ToString)

        ' Gaps are judged only when both numbers exceed 1. The first packet and the one after a
        ' server restart therefore never count as drops.
        If (LastSequenceNumber > 1) And (SequenceNumber > 1) Then
            If SequenceNumber <> LastSequenceNumber + 1 Then
                ' Example: last 10 and this 13 means 11 and 12 were skipped, so 2 is added to
                ' SequenceErrors.
                If SequenceNumber > LastSequenceNumber + 1 Then
                    SequenceErrors += (SequenceNumber - LastSequenceNumber - 1)
                    tenLog("Dropped " & (SequenceNumber - LastSequenceNumber - 1).ToString & " Packets")
                    txtDroppedPackets.Text = Format(SequenceErrors, "#,0")
                Else
                    tenLog("Sequence Error. Last: " & LastSequenceNumber.ToString & "  This: " & SequenceNumber.ToString)
                    ' A number going backwards brings the window into view as well as logging it.
                    Visible = True
                End If
            End If
        End If
        LastSequenceNumber = SequenceNumber

        Dim idx As Integer
        ' Every channel in the packet is flagged as received, whether or not it is enabled or the
        ' chart is running.
        For idx = FirstChannel - 1 To LastChannel - 1
            ChannelReceived(idx) = True
        Next idx

        ' Points are plotted only after btnStartChart_Click sets ChartRunning, so packets before
        ' that only update counters.
        If ChartRunning Then
            For idx = FirstChannel - 1 To LastChannel - 1
                If ChannelsEnabled(idx) Then
                    ' A series is named "CH" plus a three-digit channel number, so index 4 becomes
                    ' "CH005". It is created the first time its channel shows up after a start or
                    ' restart.
                    If Not SeriesExist("CH" & Format(idx + 1, "000")) Then  ' Just put the channel number here so we can skip if not wanted
                        Dim NewSeries As DataVisualization.Charting.Series
                        NewSeries = Chart1.Series.Add("CH" & Format(idx + 1, "000"))
                        NewSeries.LegendText = ChannelNames(idx)
                        NewSeries.IsXValueIndexed = False
                        NewSeries.ChartType = DataVisualization.Charting.SeriesChartType.FastLine
                        NewSeries.ChartArea = "Area1"
                        NewSeries.BorderWidth = 2
                        NewSeries.XValueType = DataVisualization.Charting.ChartValueType.DateTime
                        NewSeries.YValueType = DataVisualization.Charting.ChartValueType.Double
                        NewSeries.MarkerSize = 5
                    End If
                    ' Select correct field which has Current Watts for each Channel
                    Dim Watts As Double
                    ' The watts field for a channel is 8 + (idx − FirstChannel + 1) × 4. With
                    ' FirstChannel 1, channel 1 (idx 0) reads field 8 and channel 3 (idx 2) reads
                    ' field 16.
                    If Not Double.TryParse(Fields(8 + ((idx - FirstChannel + 1) * 4)), Watts) Then
                        tenLog("Invalid Watts value for Channel " & (idx + 1).ToString)
                        Continue For
                    End If

                    With Chart1.Series("CH" & Format(idx + 1, "000"))
                        .Points.AddXY(PacketDate, Watts)

                        ' Past 5000 points in a series, axis labels drop the seconds.
                        ' btnStartChart_Click puts the seconds back.
                        If .Points.Count > 5000 Then
                            Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "hh:mmt"
                        End If

                        ' Prune data if necessary to keep it within the specified time intervals
                        While DateDiff(DateInterval.Minute,
                                  DateTime.FromOADate(.Points(0).XValue),
                                  DateTime.FromOADate(.Points(.Points.Count - 1).XValue)) > GetInterval()
                            ' The oldest points are removed while the span from first to last
                            ' point exceeds the chosen window in minutes. With the 15-minute
                            ' window, a 16-minute span drops points until it is 15 or less.
                            .Points.RemoveAt(0)
                        End While

                        ' The X axis is pinned to this series' trimmed range. When several
                        ' channels are enabled, the last one processed in the packet sets the
                        ' range.
                        Chart1.ChartAreas(0).AxisX.Minimum = .Points(0).XValue
                        Chart1.ChartAreas(0).AxisX.Maximum = .Points(.Points.Count - 1).XValue
                    End With
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' This is a linear search by exact series name. It lets ProcessPacket create each channel's
    ''' series only once.
    ''' </summary>
    Private Function SeriesExist(ByVal SeriesName As String) As Boolean
        Dim idx As Integer
        For idx = 0 To Chart1.Series.Count - 1
            If Chart1.Series(idx).Name = SeriesName Then
                Return True
            End If
        Next
        Return False
    End Function

    Friend Sub tenLog(ByVal Message As String)
        ' tenDebug will log to File if debugging is enabled
        tenDebug(Message)
    End Sub

    ''' <summary>
    ''' The log file is opened, appended and closed on every call, so each line is written out at
    ''' once even if the program ends abruptly.
    ''' </summary>
    Friend Sub tenDebug(ByVal s As String)
        If DebugOn Then
            Dim tw As IO.TextWriter = IO.File.AppendText(DebugFn)
            tw.WriteLine(Format(Now, "MM/dd HH:mm:ss ") & s)
            tw.Flush()
            tw.Close()
        End If
    End Sub

    Private Sub frmMain_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        e.Cancel = False
        Shutdown()
    End Sub

    ''' <summary>
    ''' The receiver is shut down before the form closes. End then terminates the whole process, and
    ''' any exception on the way is swallowed.
    ''' </summary>
    Public Sub Shutdown()
        Try
            lblClosing.Visible = True
            tenDebug("Shutting Down")
            Receiver.ShutDown()
            Me.Close()
            End
        Catch ex As Exception
            ' Exit quietly if cannot close
        End Try
    End Sub

    Friend Sub ShowOptionForm()
        OptionForm.UpdateChannelTable()
        OptionForm.Show()
    End Sub

    Private Sub btnOptions_Click(sender As System.Object, e As System.EventArgs) Handles btnOptions.Click
        ShowOptionForm()
    End Sub


    Private Sub RestoreToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles RestoreToolStripMenuItem.Click
        Visible = True
    End Sub

    Private Sub OptionsToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        ShowOptionForm()
    End Sub

    Private Sub ExitToolStripMenuItem_Click(sender As System.Object, e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Shutdown()
    End Sub

    Private Sub btnStartChart_Click(sender As System.Object, e As System.EventArgs) Handles btnStartChart.Click
        ' Clearing all series means ProcessPacket rebuilds each enabled channel's series from the
        ' next packet. NaN limits hand the X axis back to automatic scaling until new points pin
        ' it.
        ChartRunning = False
        btnStartChart.Text = "Restart"
        Chart1.Series.Clear()
        Chart1.ChartAreas(0).AxisX.Minimum = [Double].NaN
        Chart1.ChartAreas(0).AxisX.Maximum = [Double].NaN
        Chart1.ChartAreas(0).AxisX.LabelStyle.Format = "hh:mm:ss"   ' Reset format back to minutes
        ChartRunning = True
    End Sub

    Private Sub frmMain_Resize(sender As Object, e As System.EventArgs) Handles MyBase.Resize

        ' Size limits are skipped while minimized, so the form can shrink to the taskbar.
        If WindowState = FormWindowState.Minimized Then
            Return
        End If

        ' The window is held to at least 640 × 480. The chart then fills the client area with
        ' 12-pixel side and bottom margins below a 53-pixel top band.
        If Width < 640 Then
            Width = 640
        End If
        If Height < 480 Then
            Height = 480
        End If
        Chart1.Left = 12
        Chart1.Width = ClientRectangle.Width - 12 - 12
        Chart1.Top = 53
        Chart1.Height = ClientRectangle.Height - 53 - 12
    End Sub

    Private Sub Chart1_SelectionRangeChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataVisualization.Charting.CursorEventArgs) Handles Chart1.SelectionRangeChanged
        btnUnZoom.Show()
    End Sub

    Private Sub Chart1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Chart1.MouseUp
    End Sub

    Private Sub btnUnZoom_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUnZoom.Click
        btnUnZoom.Hide()
        ' ZoomReset(0) undoes every stacked zoom level on both axes, not just the last one.
        Chart1.ChartAreas(0).AxisX.ScaleView.ZoomReset(0)
        Chart1.ChartAreas(0).AxisY.ScaleView.ZoomReset(0)
    End Sub

    ''' <summary>
    ''' The saved index selects the window length, so indices 0 to 4 give 15 minutes, 1 hour, 6, 12
    ''' and 24 hours. ProcessPacket prunes series against this value.
    ''' </summary>
    Public Function GetInterval() As Integer    ' returns minutes
        Dim minutes() As Integer = {15, 60, 360, 720, 1440}
        Return minutes(My.Settings.Xinterval)
    End Function

    Private Sub cboXinterval_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cboXinterval.SelectedIndexChanged
        ' The choice is saved immediately, and the next packet's pruning uses the new window
        ' through GetInterval.
        My.Settings.Xinterval = cboXinterval.SelectedIndex
        My.Settings.Save()
    End Sub

End Class
