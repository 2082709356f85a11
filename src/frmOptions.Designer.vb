<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptions))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.chkDebugEnabled = New System.Windows.Forms.CheckBox()
        Me.btnSaveReceiveTimeout = New System.Windows.Forms.Button()
        Me.txtReceiveTimeout = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnSavePort = New System.Windows.Forms.Button()
        Me.btnSaveInterfaces = New System.Windows.Forms.Button()
        Me.cboNetworkInterfaces = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtUdpPort = New System.Windows.Forms.TextBox()
        Me.lblUdpPort = New System.Windows.Forms.Label()
        Me.grdChannels = New System.Windows.Forms.DataGridView()
        Me.Channel = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ChEnabled = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Caption = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnUpdateChannels = New System.Windows.Forms.Button()
        CType(Me.grdChannels, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(157, 335)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 38
        Me.btnCancel.Text = "Close"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'chkDebugEnabled
        '
        Me.chkDebugEnabled.AutoSize = True
        Me.chkDebugEnabled.Location = New System.Drawing.Point(119, 120)
        Me.chkDebugEnabled.Name = "chkDebugEnabled"
        Me.chkDebugEnabled.Size = New System.Drawing.Size(113, 17)
        Me.chkDebugEnabled.TabIndex = 37
        Me.chkDebugEnabled.Text = "Enable Debug File"
        Me.chkDebugEnabled.UseVisualStyleBackColor = True
        '
        'btnSaveReceiveTimeout
        '
        Me.btnSaveReceiveTimeout.Location = New System.Drawing.Point(238, 79)
        Me.btnSaveReceiveTimeout.Name = "btnSaveReceiveTimeout"
        Me.btnSaveReceiveTimeout.Size = New System.Drawing.Size(94, 23)
        Me.btnSaveReceiveTimeout.TabIndex = 36
        Me.btnSaveReceiveTimeout.Text = "Save Timeout"
        Me.btnSaveReceiveTimeout.UseVisualStyleBackColor = True
        '
        'txtReceiveTimeout
        '
        Me.txtReceiveTimeout.Location = New System.Drawing.Point(191, 81)
        Me.txtReceiveTimeout.Name = "txtReceiveTimeout"
        Me.txtReceiveTimeout.Size = New System.Drawing.Size(41, 20)
        Me.txtReceiveTimeout.TabIndex = 35
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(48, 84)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(137, 13)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "Recieve Timeout (seconds)"
        '
        'btnSavePort
        '
        Me.btnSavePort.Location = New System.Drawing.Point(238, 14)
        Me.btnSavePort.Name = "btnSavePort"
        Me.btnSavePort.Size = New System.Drawing.Size(94, 23)
        Me.btnSavePort.TabIndex = 33
        Me.btnSavePort.Text = "Save Port"
        Me.btnSavePort.UseVisualStyleBackColor = True
        '
        'btnSaveInterfaces
        '
        Me.btnSaveInterfaces.Location = New System.Drawing.Point(238, 46)
        Me.btnSaveInterfaces.Name = "btnSaveInterfaces"
        Me.btnSaveInterfaces.Size = New System.Drawing.Size(94, 23)
        Me.btnSaveInterfaces.TabIndex = 32
        Me.btnSaveInterfaces.Text = "Save Interface"
        Me.btnSaveInterfaces.UseVisualStyleBackColor = True
        '
        'cboNetworkInterfaces
        '
        Me.cboNetworkInterfaces.FormattingEnabled = True
        Me.cboNetworkInterfaces.Location = New System.Drawing.Point(111, 48)
        Me.cboNetworkInterfaces.Name = "cboNetworkInterfaces"
        Me.cboNetworkInterfaces.Size = New System.Drawing.Size(121, 21)
        Me.cboNetworkInterfaces.TabIndex = 31
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 13)
        Me.Label2.TabIndex = 30
        Me.Label2.Text = "Network Interface"
        '
        'txtUdpPort
        '
        Me.txtUdpPort.Location = New System.Drawing.Point(132, 16)
        Me.txtUdpPort.Name = "txtUdpPort"
        Me.txtUdpPort.Size = New System.Drawing.Size(100, 20)
        Me.txtUdpPort.TabIndex = 29
        '
        'lblUdpPort
        '
        Me.lblUdpPort.AutoSize = True
        Me.lblUdpPort.Location = New System.Drawing.Point(74, 19)
        Me.lblUdpPort.Name = "lblUdpPort"
        Me.lblUdpPort.Size = New System.Drawing.Size(52, 13)
        Me.lblUdpPort.TabIndex = 28
        Me.lblUdpPort.Text = "UDP Port"
        '
        'grdChannels
        '
        Me.grdChannels.AllowUserToAddRows = False
        Me.grdChannels.AllowUserToDeleteRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdChannels.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.grdChannels.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdChannels.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Channel, Me.ChEnabled, Me.Caption})
        Me.grdChannels.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.grdChannels.Location = New System.Drawing.Point(356, 14)
        Me.grdChannels.Name = "grdChannels"
        Me.grdChannels.RowHeadersVisible = False
        Me.grdChannels.Size = New System.Drawing.Size(194, 315)
        Me.grdChannels.TabIndex = 39
        '
        'Channel
        '
        Me.Channel.HeaderText = "Chnl"
        Me.Channel.Name = "Channel"
        Me.Channel.ReadOnly = True
        Me.Channel.Width = 40
        '
        'ChEnabled
        '
        Me.ChEnabled.HeaderText = "Enabled"
        Me.ChEnabled.Name = "ChEnabled"
        Me.ChEnabled.Width = 50
        '
        'Caption
        '
        Me.Caption.HeaderText = "Caption"
        Me.Caption.Name = "Caption"
        '
        'btnUpdateChannels
        '
        Me.btnUpdateChannels.Location = New System.Drawing.Point(407, 335)
        Me.btnUpdateChannels.Name = "btnUpdateChannels"
        Me.btnUpdateChannels.Size = New System.Drawing.Size(75, 23)
        Me.btnUpdateChannels.TabIndex = 40
        Me.btnUpdateChannels.Text = "Update"
        Me.btnUpdateChannels.UseVisualStyleBackColor = True
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(566, 364)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnUpdateChannels)
        Me.Controls.Add(Me.grdChannels)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.chkDebugEnabled)
        Me.Controls.Add(Me.btnSaveReceiveTimeout)
        Me.Controls.Add(Me.txtReceiveTimeout)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnSavePort)
        Me.Controls.Add(Me.btnSaveInterfaces)
        Me.Controls.Add(Me.cboNetworkInterfaces)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtUdpPort)
        Me.Controls.Add(Me.lblUdpPort)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "tenBtRealtimeChart Options"
        CType(Me.grdChannels, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents chkDebugEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents btnSaveReceiveTimeout As System.Windows.Forms.Button
    Friend WithEvents txtReceiveTimeout As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSavePort As System.Windows.Forms.Button
    Friend WithEvents btnSaveInterfaces As System.Windows.Forms.Button
    Friend WithEvents cboNetworkInterfaces As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtUdpPort As System.Windows.Forms.TextBox
    Friend WithEvents lblUdpPort As System.Windows.Forms.Label
    Friend WithEvents grdChannels As System.Windows.Forms.DataGridView
    Friend WithEvents Channel As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ChEnabled As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Caption As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnUpdateChannels As System.Windows.Forms.Button
End Class
