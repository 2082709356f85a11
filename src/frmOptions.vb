''' <summary>
''' Shows and stores the client's options: UDP port, network interface, receive timeout, debug-file
''' flag and a table of channel names and enabled flags. The port, interface and timeout buttons
''' each save to My.Settings, hide the form, show a restart message, then call MainForm.Shutdown.
''' The channel grid is filled from the shared ChannelReceived, ChannelNames and ChannelsEnabled
''' arrays, and after editing it is written back to them before SaveChannelSettings runs.
''' </summary>
Public Class frmOptions

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub

    Private Sub frmOptions_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtUdpPort.Text = My.Settings.UdpPort.ToString
    End Sub
    ''' <summary>
    ''' Clears the grid first, so repeated calls never duplicate rows, then adds a row only for
    ''' channels whose ChannelReceived flag is True.
    ''' </summary>
    Friend Sub UpdateChannelTable()
        grdChannels.Rows.Clear()
        Dim i As Integer

        For i = 0 To 198
            If ChannelReceived(i) = True Then
                Dim index As Integer = grdChannels.Rows.Add()
                ' The displayed number is one-based and padded, so array index 4 shows as "005";
                ' btnUpdateChannels_Click reverses this.
                grdChannels.Rows(index).Cells(0).Value = Format(i + 1, "000")
                grdChannels.Rows(index).Cells(2).Value = ChannelNames(i)
                grdChannels.Rows(index).Cells(1).Value = ChannelsEnabled(i)
            End If

        Next
    End Sub

   
    Private Sub btnSavePort_Click(sender As Object, e As EventArgs) Handles btnSavePort.Click
        Try
            ' Text that is not a whole number from 0 to 65535, the range of a port, falls to the
            ' catch and resets the port to 3741.
            My.Settings.UdpPort = CUShort(txtUdpPort.Text)
            My.Settings.Save()
        Catch ex As Exception
            My.Settings.UdpPort = 3741
            My.Settings.Save()
            Beep()
            txtUdpPort.Text = "3741"
        End Try
        Me.Hide()
        MsgBox("Restart tenBrultechClient", MsgBoxStyle.OkOnly, "UDP Port Changed")
        ' Saving happens before Shutdown, so the new port is already stored when the application
        ' stops.
        MainForm.Shutdown()

    End Sub

    Private Sub btnSaveInterfaces_Click(sender As Object, e As EventArgs) Handles btnSaveInterfaces.Click
        ' Needs a selected item, because a SelectedIndex of -1 makes this Items lookup throw.
        My.Settings.NetworkInterface = CStr(cboNetworkInterfaces.Items(cboNetworkInterfaces.SelectedIndex))
        My.Settings.Save()
        Me.Hide()
        MsgBox("Restart tenBrultechClient", MsgBoxStyle.OkOnly, "Interface Changed")
        MainForm.Shutdown()
    End Sub

    Private Sub btnSaveReceiveTimeout_Click(sender As Object, e As EventArgs) Handles btnSaveReceiveTimeout.Click

        Try
            ' Only whole numbers above 15 are stored: "10" leaves the old timeout but still
            ' restarts, while text that is not a number, such as "abc", goes to the catch and
            ' stores 60.
            If CInt(txtReceiveTimeout.Text) > 15 Then
                My.Settings.ReceiveTimeout = CInt(txtReceiveTimeout.Text)
                My.Settings.Save()
            End If
        Catch ex As Exception
            txtReceiveTimeout.Text = "60"
            Beep()
            My.Settings.ReceiveTimeout = 60
            My.Settings.Save()
        End Try
        Me.Hide()
        MsgBox("Restart tenBrultechClient", MsgBoxStyle.OkOnly, "Timeout Changed")
        MainForm.Shutdown()
    End Sub

    Private Sub chkDebugEnabled_CheckedChanged(sender As Object, e As EventArgs) Handles chkDebugEnabled.CheckedChanged
        My.Settings.DebugFileEnabled = chkDebugEnabled.Checked
        My.Settings.Save()
        ' DebugOn changes at once, so this setting needs no restart.
        DebugOn = My.Settings.DebugFileEnabled
    End Sub

    Private Sub grdChannels_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles grdChannels.CellValueChanged

    End Sub

    Private Sub btnUpdateChannels_Click(sender As Object, e As EventArgs) Handles btnUpdateChannels.Click


        For i As Integer = 0 To grdChannels.Rows.Count - 1
            ' Reads the channel back from its padded text, so "005" gives 5 and array index 4.
            Dim channelNumber As Integer = CInt(Int(grdChannels.Rows(i).Cells(0).Value))
            ChannelsEnabled(channelNumber - 1) = CBool(grdChannels.Rows(i).Cells(1).Value)
            ChannelNames(channelNumber - 1) = CStr(grdChannels.Rows(i).Cells(2).Value)
        Next
        SaveChannelSettings()
    End Sub
End Class
