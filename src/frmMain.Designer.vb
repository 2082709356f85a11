<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.tmrStartup = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.RestoreToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblClosing = New System.Windows.Forms.Label()
        Me.Qtimer = New System.Windows.Forms.Timer(Me.components)
        Me.btnOptions = New System.Windows.Forms.Button()
        Me.lblDebugOn = New System.Windows.Forms.Label()
        Me.txtTotalPackets = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDroppedPackets = New System.Windows.Forms.TextBox()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.lblQueueCount = New System.Windows.Forms.Label()
        Me.btnStartChart = New System.Windows.Forms.Button()
        Me.btnUnZoom = New System.Windows.Forms.Button()
        Me.cboXinterval = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrStartup
        '
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RestoreToolStripMenuItem, Me.ToolStripSeparator1, Me.OptionsToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(117, 76)
        '
        'RestoreToolStripMenuItem
        '
        Me.RestoreToolStripMenuItem.Name = "RestoreToolStripMenuItem"
        Me.RestoreToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.RestoreToolStripMenuItem.Text = "Restore"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(113, 6)
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.OptionsToolStripMenuItem.Text = "Options"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(116, 22)
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'lblClosing
        '
        Me.lblClosing.AutoSize = True
        Me.lblClosing.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblClosing.ForeColor = System.Drawing.Color.Red
        Me.lblClosing.Location = New System.Drawing.Point(492, 12)
        Me.lblClosing.Name = "lblClosing"
        Me.lblClosing.Size = New System.Drawing.Size(127, 20)
        Me.lblClosing.TabIndex = 143
        Me.lblClosing.Text = "Shutting Down"
        '
        'Qtimer
        '
        Me.Qtimer.Interval = 250
        '
        'btnOptions
        '
        Me.btnOptions.Location = New System.Drawing.Point(402, 18)
        Me.btnOptions.Name = "btnOptions"
        Me.btnOptions.Size = New System.Drawing.Size(62, 23)
        Me.btnOptions.TabIndex = 144
        Me.btnOptions.Text = "Options"
        Me.btnOptions.UseVisualStyleBackColor = True
        '
        'lblDebugOn
        '
        Me.lblDebugOn.AutoSize = True
        Me.lblDebugOn.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDebugOn.ForeColor = System.Drawing.Color.Red
        Me.lblDebugOn.Location = New System.Drawing.Point(501, 36)
        Me.lblDebugOn.Name = "lblDebugOn"
        Me.lblDebugOn.Size = New System.Drawing.Size(118, 13)
        Me.lblDebugOn.TabIndex = 145
        Me.lblDebugOn.Text = "Debug File Enabled"
        '
        'txtTotalPackets
        '
        Me.txtTotalPackets.Location = New System.Drawing.Point(334, 7)
        Me.txtTotalPackets.Name = "txtTotalPackets"
        Me.txtTotalPackets.Size = New System.Drawing.Size(50, 20)
        Me.txtTotalPackets.TabIndex = 146
        Me.txtTotalPackets.Text = "0"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(279, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 147
        Me.Label1.Text = "Packets:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(277, 31)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 149
        Me.Label2.Text = "Dropped:"
        '
        'txtDroppedPackets
        '
        Me.txtDroppedPackets.Location = New System.Drawing.Point(334, 28)
        Me.txtDroppedPackets.Name = "txtDroppedPackets"
        Me.txtDroppedPackets.Size = New System.Drawing.Size(50, 20)
        Me.txtDroppedPackets.TabIndex = 148
        Me.txtDroppedPackets.Text = "0"
        '
        'Chart1
        '
        Legend1.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Location = New System.Drawing.Point(12, 53)
        Me.Chart1.Name = "Chart1"
        Me.Chart1.Size = New System.Drawing.Size(935, 377)
        Me.Chart1.TabIndex = 150
        Me.Chart1.Text = "Chart1"
        '
        'lblQueueCount
        '
        Me.lblQueueCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblQueueCount.ForeColor = System.Drawing.Color.Red
        Me.lblQueueCount.Location = New System.Drawing.Point(509, 15)
        Me.lblQueueCount.Name = "lblQueueCount"
        Me.lblQueueCount.Size = New System.Drawing.Size(100, 21)
        Me.lblQueueCount.TabIndex = 151
        Me.lblQueueCount.Text = "Queue Now 000"
        '
        'btnStartChart
        '
        Me.btnStartChart.Location = New System.Drawing.Point(12, 2)
        Me.btnStartChart.Name = "btnStartChart"
        Me.btnStartChart.Size = New System.Drawing.Size(89, 23)
        Me.btnStartChart.TabIndex = 152
        Me.btnStartChart.Text = "Start"
        Me.btnStartChart.UseVisualStyleBackColor = True
        '
        'btnUnZoom
        '
        Me.btnUnZoom.Location = New System.Drawing.Point(12, 27)
        Me.btnUnZoom.Name = "btnUnZoom"
        Me.btnUnZoom.Size = New System.Drawing.Size(89, 23)
        Me.btnUnZoom.TabIndex = 153
        Me.btnUnZoom.Text = "Cancel Zoom"
        Me.btnUnZoom.UseVisualStyleBackColor = True
        '
        'cboXinterval
        '
        Me.cboXinterval.FormattingEnabled = True
        Me.cboXinterval.Items.AddRange(New Object() {"15 mins.", "1 hour", "6 hours", "12 hours", "24 hours"})
        Me.cboXinterval.Location = New System.Drawing.Point(194, 26)
        Me.cboXinterval.Name = "cboXinterval"
        Me.cboXinterval.Size = New System.Drawing.Size(77, 21)
        Me.cboXinterval.TabIndex = 154
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(194, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(45, 13)
        Me.Label3.TabIndex = 155
        Me.Label3.Text = "Interval:"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(624, 442)
        Me.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cboXinterval)
        Me.Controls.Add(Me.btnUnZoom)
        Me.Controls.Add(Me.btnStartChart)
        Me.Controls.Add(Me.lblQueueCount)
        Me.Controls.Add(Me.Chart1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDroppedPackets)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtTotalPackets)
        Me.Controls.Add(Me.lblDebugOn)
        Me.Controls.Add(Me.btnOptions)
        Me.Controls.Add(Me.lblClosing)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "tenBtRealtimeChart"
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tmrStartup As System.Windows.Forms.Timer
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents RestoreToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents lblClosing As System.Windows.Forms.Label
    Friend WithEvents Qtimer As System.Windows.Forms.Timer
    Friend WithEvents btnOptions As System.Windows.Forms.Button
    Friend WithEvents lblDebugOn As System.Windows.Forms.Label
    Friend WithEvents txtTotalPackets As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDroppedPackets As System.Windows.Forms.TextBox
    Friend WithEvents Chart1 As System.Windows.Forms.DataVisualization.Charting.Chart
    Friend WithEvents lblQueueCount As System.Windows.Forms.Label
    Friend WithEvents btnStartChart As System.Windows.Forms.Button
    Friend WithEvents btnUnZoom As System.Windows.Forms.Button
    Friend WithEvents cboXinterval As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Receiver As tenEcmReceive
End Class
