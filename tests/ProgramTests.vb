Imports tenBtRealtimeChart.modGlobal
Imports tenBtRealtimeChart.Tests.RunningProgram

''' <summary>
''' Same collection as ChartTests, so this class uses the same running form, whose packet and
''' dropped counters are never reset between tests.
''' </summary>
<Collection("Program")>
Public Class ProgramTests
    Private ReadOnly P As RunningProgram

    Public Sub New(ByVal Program As RunningProgram)
        P = Program
    End Sub

    <Fact>
    Public Sub StartShowsTheMainWindowAndListensOnTheSavedPortAndInterface()
        Assert.True(P.UiGet(Function() P.Form.Visible))
        Assert.Equal("tenBtRealtimeChart", P.UiGet(Function() P.Form.Text))
        Assert.Same(P.Form, MainForm)
        Assert.False(Settings.Default.SettingsNeedUpgrading)
        Assert.Equal("Any", P.UiGet(Function() OptionForm.cboNetworkInterfaces.Items(0)))
        ' Loopback is selected because RunningProgram saved it as the NetworkInterface setting
        ' before creating the form.
        Assert.Equal(Net.IPAddress.Loopback.ToString, P.UiGet(Function() OptionForm.cboNetworkInterfaces.SelectedItem))
        Assert.Equal(1, P.SendAndCount(Packet("400,1,100")))
    End Sub

    <Fact>
    Public Sub ValidPacketsAreCountedAndOnlyGapsInTheSequenceAddToDropped()
        ' Sets the last sequence number to 500, so the packets below are checked against a known
        ' predecessor.
        P.SendAndCount(Packet("500,1,100"))
        Dim DroppedBefore As Long = P.Dropped()

        ' 501 follows 500 with no gap; 504 after 501 skips 502 and 503, so the dropped count rises
        ' by 2.
        Assert.Equal(2, P.SendAndCount(Packet("501,1,100"), Packet("504,1,100")))
        Assert.Equal(DroppedBefore + 2, P.Dropped())

        ' A server restart (sequence 1) and a number going back count no drops.
        Assert.Equal(3, P.SendAndCount(Packet("1,1,100"), Packet("3,1,100"), Packet("2,1,100")))
        ' The dropped count is expected to stay where it was across the whole run 1, 3, 2.
        Assert.Equal(DroppedBefore + 2, P.Dropped())
    End Sub

    <Fact>
    Public Sub InvalidPacketsCountNothing()
        ' Channels 1 and 2 give (2 - 1) x 4 + 11 = 15 fields; each packet below breaks this one in
        ' a single way.
        Dim Good As String = Packet("600,1,100,200")
        Dim WithField = Function(Index As Integer, Value As String)
                            Dim Fields() As String = Good.Split(","c)
                            Fields(Index) = Value
                            Return String.Join(",", Fields)
                        End Function
        Dim DroppedBefore As Long = P.Dropped()

        ' In order: a sixteenth field, first channel 0, a last channel of 200 from first channel
        ' 199 with two values, a sequence that is not a number, and a date with month 13 and day
        ' 45.
        Assert.Equal(0, P.SendAndCount(Good & ",0",
                                       Packet("601,0,100,200"),
                                       Packet("602,199,100,200"),
                                       WithField(1, "x"),
                                       WithField(2, "13452026101010")))
        Assert.Equal(DroppedBefore, P.Dropped())
    End Sub

    <Fact>
    Public Sub ABacklogOfMoreThanFourPacketsIsShown()
        ' Ten datagrams go out in one burst without waiting for processing, so the queue can grow
        ' past four before the form drains it.
        Dim Backlog(9) As String
        For i As Integer = 0 To 9
            Backlog(i) = Packet((700 + i) & ",1,100")
        Next
        P.Send(Backlog)
        Assert.True(WaitFor(Function() P.UiGet(Function() P.Form.lblQueueCount.Visible)))
        Assert.StartsWith("Queue = ", P.UiGet(Function() P.Form.lblQueueCount.Text))

        ' With no packets this only waits until the queue is empty, after which the label is
        ' expected to be hidden.
        P.SendAndCount()
        Assert.False(P.UiGet(Function() P.Form.lblQueueCount.Visible))
    End Sub

    <Fact>
    Public Sub OptionsListTheReceivedChannelsAndUpdateKeepsCaptionsAndEnabledForTheChart()
        Assert.Equal(1, P.SendAndCount(Packet("800,10,100,200,300")))
        Dim Listed As New List(Of String)
        P.Ui(Sub()
                 P.Form.btnOptions.PerformClick()
                 For Each Row As DataGridViewRow In OptionForm.grdChannels.Rows
                     Listed.Add(CStr(Row.Cells(0).Value))
                     ' Column 0 holds the channel number as three digits, column 1 the enabled
                     ' flag and column 2 the caption; packet 800 names channels 10 to 12 only.
                     If CStr(Row.Cells(0).Value) = "011" Then Row.Cells(2).Value = "Solar"
                     If CStr(Row.Cells(0).Value) = "012" Then Row.Cells(1).Value = False
                 Next
                 OptionForm.btnUpdateChannels.PerformClick()
                 OptionForm.btnCancel.PerformClick()
             End Sub)
        Assert.Contains("010", Listed)
        Assert.Contains("011", Listed)
        Assert.Contains("012", Listed)
        Assert.DoesNotContain("013", Listed)

        ' What the next start reads back from the saved settings.
        P.Ui(Sub()
                 ' Reload drops the in-memory settings and GetChannelSettings overwrites the
                 ' arrays, so the checks below see only what Update saved.
                 Settings.Default.Reload()
                 GetChannelSettings()
             End Sub)
        ' Channel n is kept at index n - 1, so index 10 is channel 11 and index 11 is channel 12.
        Assert.Equal("Solar", ChannelNames(10))
        Assert.True(ChannelsEnabled(10))
        Assert.False(ChannelsEnabled(11))

        P.Ui(Sub() P.Form.btnStartChart.PerformClick())
        P.SendAndCount(Packet("801,10,100,200,300"))
        Assert.Equal("Solar", P.UiGet(Function() P.Form.Chart1.Series("CH011").LegendText))
        ' The disabled channel 12 is expected to get no series at all.
        Assert.DoesNotContain("CH012", P.UiGet(Function() P.Form.Chart1.Series.Select(Function(s) s.Name).ToList))
    End Sub

    <Fact>
    Public Sub TheWindowsContextMenuOpensOptionsWithTheReceivedChannels()
        P.SendAndCount(Packet("850,20,100"))
        Assert.Same(P.Form.ContextMenuStrip1, P.UiGet(Function() P.Form.ContextMenuStrip))
        P.Ui(Sub() P.Form.OptionsToolStripMenuItem.PerformClick())
        Try
            Assert.True(P.UiGet(Function() OptionForm.Visible))
            Assert.Contains("020", P.UiGet(Function() OptionForm.grdChannels.Rows.Cast(Of DataGridViewRow).Select(Function(Row) CStr(Row.Cells(0).Value)).ToList))
        Finally
            ' Closes the options window even when an assertion fails, so later tests do not find
            ' it open.
            P.Ui(Sub() OptionForm.btnCancel.PerformClick())
        End Try
    End Sub

    <Fact>
    Public Sub TheDebugFileCheckboxWritesTheLogOnTheDesktop()
        P.Ui(Sub() OptionForm.chkDebugEnabled.Checked = True)
        Try
            ' Sequence 1 makes the program log a server restart as well as the packet itself.
            Dim Sent As String = Packet("1,1,100")
            P.SendAndCount(Sent)
            Dim Log As String = IO.File.ReadAllText(IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "tenBtRealtimeChart.log"))
            Assert.Contains("Packet:" & Sent, Log)
            Assert.Contains("Detected tenBrultechServer Restart", Log)
            Assert.True(Settings.Default.DebugFileEnabled)
            Assert.True(P.UiGet(Function() P.Form.lblDebugOn.Visible))
        Finally
            ' Unchecked in Finally so that later tests run with the debug file off.
            P.Ui(Sub() OptionForm.chkDebugEnabled.Checked = False)
        End Try
    End Sub
End Class
