Imports System.Reflection
Imports tenBtRealtimeChart.modGlobal
Imports tenBtRealtimeChart.Tests.RunningProgram

''' <summary>
''' Shares the one RunningProgram fixture with ProgramTests; xUnit runs the tests of a collection
''' one at a time, so they see each other's counters and settings.
''' </summary>
<Collection("Program")>
Public Class ChartTests
    Private ReadOnly P As RunningProgram
    Private ReadOnly T As New DateTime(2026, 12, 1, 12, 0, 0)

    Public Sub New(ByVal Program As RunningProgram)
        P = Program
        ' xUnit builds a new instance for each test, so every test starts with this click; on a
        ' running chart the click restarts it, which empties the series, as the end of the first
        ' test checks.
        P.Ui(Sub() P.Form.btnStartChart.PerformClick())
    End Sub

    Private Function Points(ByVal SeriesName As String) As DataVisualization.Charting.DataPoint()
        Return P.UiGet(Function() P.Form.Chart1.Series(SeriesName).Points.ToArray)
    End Function

    <Fact>
    Public Sub StartChartsEachChannelsWattsAtThePacketTimesAndRestartEmptiesIt()
        ' Channels 1 to 3 get 100, 200, 300 and then 110, 210, 310, so channel c expects 100c and
        ' 100c + 10; T has whole seconds, so the packet's seconds-resolution date gives back the
        ' same OADate.
        P.SendAndCount(Packet("900,1,100,200,300", T), Packet("901,1,110,210,310", T.AddSeconds(5)))

        Assert.Equal("Restart", P.UiGet(Function() P.Form.btnStartChart.Text))
        For Channel As Integer = 1 To 3
            Dim Name As String = "CH00" & Channel
            Dim Series As DataVisualization.Charting.Series = P.UiGet(Function() P.Form.Chart1.Series(Name))
            Assert.Equal({T.ToOADate, T.AddSeconds(5).ToOADate}, Series.Points.Select(Function(Point) Point.XValue))
            Assert.Equal({100.0 * Channel, 100.0 * Channel + 10}, Series.Points.Select(Function(Point) Point.YValues(0)))
            Assert.Equal(ChannelNames(Channel - 1), Series.LegendText)
        Next

        P.Ui(Sub() P.Form.btnStartChart.PerformClick())
        Assert.Equal(0, P.UiGet(Function() P.Form.Chart1.Series.Count))
    End Sub

    <Fact>
    Public Sub TheIntervalIsSavedAndPointsOlderThanItArePruned()
        P.Ui(Sub() P.Form.cboXinterval.SelectedIndex = 1)
        Assert.Equal(1, Settings.Default.Xinterval)
        P.SendAndCount(Packet("950,5,100", T), Packet("951,5,100", T.AddMinutes(20)))
        Assert.Equal(2, Points("CH005").Length)

        ' Index 1 kept two points 20 minutes apart; after switching to index 0, the packet at T +
        ' 21 minutes is expected to prune the point at T but keep T + 20.
        P.Ui(Sub() P.Form.cboXinterval.SelectedIndex = 0)
        P.SendAndCount(Packet("952,5,100", T.AddMinutes(21)))
        Assert.Equal({T.AddMinutes(20).ToOADate, T.AddMinutes(21).ToOADate}, Points("CH005").Select(Function(Point) Point.XValue))
    End Sub

    <Fact>
    Public Sub DraggingAcrossTheChartZoomsAndCancelZoomHidesItself()
        P.SendAndCount(Packet("970,1,100", T), Packet("971,1,200", T.AddMinutes(1)))
        P.Ui(Sub()
                 For Each Mouse As String In {"OnMouseDown", "OnMouseUp"}
                     ' OnMouseDown and OnMouseUp are protected, so they are reached by reflection
                     ' on Control and dispatch to the Chart overrides; x 100 to 300 is a 200-pixel
                     ' drag, past the 3-pixel threshold.
                     GetType(Control).GetMethod(Mouse, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(P.Form.Chart1,
                         {New MouseEventArgs(MouseButtons.Left, 1, If(Mouse = "OnMouseDown", 100, 300), 100, 0)})
                 Next
             End Sub)
        Assert.True(P.UiGet(Function() P.Form.btnUnZoom.Visible))

        P.Ui(Sub() P.Form.btnUnZoom.PerformClick())
        Assert.False(P.UiGet(Function() P.Form.btnUnZoom.Visible))
    End Sub
End Class
