<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DARTTestForm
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
        Me.ConnectButton = New System.Windows.Forms.Button()
        Me.UplinkTextBox = New System.Windows.Forms.TextBox()
        Me.TowerChannelBankLabel = New System.Windows.Forms.Label()
        Me.DownlinkRSSIStatusLabel = New System.Windows.Forms.Label()
        Me.DownlinkRSSILabel = New System.Windows.Forms.Label()
        Me.PingTestDownlinkRSSILabel = New System.Windows.Forms.Label()
        Me.PingTestButton = New System.Windows.Forms.Button()
        Me.PingTestUplinkRSSIStatusLabel = New System.Windows.Forms.Label()
        Me.LastBeaconTimeLabel = New System.Windows.Forms.Label()
        Me.LastBeaconTimeStatusLabel = New System.Windows.Forms.Label()
        Me.TestStatusLabel = New System.Windows.Forms.Label()
        Me.BSIDLabel = New System.Windows.Forms.Label()
        Me.BSIDStatusLabel = New System.Windows.Forms.Label()
        Me.PingTestUplinkRSSILabel = New System.Windows.Forms.Label()
        Me.TestStatusGroupBox = New System.Windows.Forms.GroupBox()
        Me.PingTestGroupBox = New System.Windows.Forms.GroupBox()
        Me.PingTestDownlinkRSSIStatusLabel = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.DownlinkTextBox = New System.Windows.Forms.TextBox()
        Me.TestStatusGroupBox.SuspendLayout()
        Me.PingTestGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'ConnectButton
        '
        Me.ConnectButton.Location = New System.Drawing.Point(284, 12)
        Me.ConnectButton.Name = "ConnectButton"
        Me.ConnectButton.Size = New System.Drawing.Size(75, 23)
        Me.ConnectButton.TabIndex = 0
        Me.ConnectButton.Text = "Connect"
        Me.ConnectButton.UseVisualStyleBackColor = True
        '
        'UplinkTextBox
        '
        Me.UplinkTextBox.Location = New System.Drawing.Point(52, 14)
        Me.UplinkTextBox.Name = "UplinkTextBox"
        Me.UplinkTextBox.Size = New System.Drawing.Size(87, 20)
        Me.UplinkTextBox.TabIndex = 1
        '
        'TowerChannelBankLabel
        '
        Me.TowerChannelBankLabel.AutoSize = True
        Me.TowerChannelBankLabel.Location = New System.Drawing.Point(14, 17)
        Me.TowerChannelBankLabel.Name = "TowerChannelBankLabel"
        Me.TowerChannelBankLabel.Size = New System.Drawing.Size(37, 13)
        Me.TowerChannelBankLabel.TabIndex = 2
        Me.TowerChannelBankLabel.Text = "Uplink"
        '
        'DownlinkRSSIStatusLabel
        '
        Me.DownlinkRSSIStatusLabel.AutoSize = True
        Me.DownlinkRSSIStatusLabel.Location = New System.Drawing.Point(166, 80)
        Me.DownlinkRSSIStatusLabel.Name = "DownlinkRSSIStatusLabel"
        Me.DownlinkRSSIStatusLabel.Size = New System.Drawing.Size(27, 13)
        Me.DownlinkRSSIStatusLabel.TabIndex = 3
        Me.DownlinkRSSIStatusLabel.Text = "N/A"
        '
        'DownlinkRSSILabel
        '
        Me.DownlinkRSSILabel.AutoSize = True
        Me.DownlinkRSSILabel.Location = New System.Drawing.Point(81, 80)
        Me.DownlinkRSSILabel.Name = "DownlinkRSSILabel"
        Me.DownlinkRSSILabel.Size = New System.Drawing.Size(79, 13)
        Me.DownlinkRSSILabel.TabIndex = 4
        Me.DownlinkRSSILabel.Text = "Downlink RSSI"
        '
        'PingTestDownlinkRSSILabel
        '
        Me.PingTestDownlinkRSSILabel.AutoSize = True
        Me.PingTestDownlinkRSSILabel.Location = New System.Drawing.Point(53, 58)
        Me.PingTestDownlinkRSSILabel.Name = "PingTestDownlinkRSSILabel"
        Me.PingTestDownlinkRSSILabel.Size = New System.Drawing.Size(103, 13)
        Me.PingTestDownlinkRSSILabel.TabIndex = 5
        Me.PingTestDownlinkRSSILabel.Text = "Downlink Test RSSI"
        '
        'PingTestButton
        '
        Me.PingTestButton.Location = New System.Drawing.Point(84, 19)
        Me.PingTestButton.Name = "PingTestButton"
        Me.PingTestButton.Size = New System.Drawing.Size(162, 23)
        Me.PingTestButton.TabIndex = 6
        Me.PingTestButton.Text = "Execute Ping Test"
        Me.PingTestButton.UseVisualStyleBackColor = True
        '
        'PingTestUplinkRSSIStatusLabel
        '
        Me.PingTestUplinkRSSIStatusLabel.AutoSize = True
        Me.PingTestUplinkRSSIStatusLabel.Location = New System.Drawing.Point(162, 45)
        Me.PingTestUplinkRSSIStatusLabel.Name = "PingTestUplinkRSSIStatusLabel"
        Me.PingTestUplinkRSSIStatusLabel.Size = New System.Drawing.Size(27, 13)
        Me.PingTestUplinkRSSIStatusLabel.TabIndex = 7
        Me.PingTestUplinkRSSIStatusLabel.Text = "N/A"
        '
        'LastBeaconTimeLabel
        '
        Me.LastBeaconTimeLabel.AutoSize = True
        Me.LastBeaconTimeLabel.Location = New System.Drawing.Point(37, 103)
        Me.LastBeaconTimeLabel.Name = "LastBeaconTimeLabel"
        Me.LastBeaconTimeLabel.Size = New System.Drawing.Size(123, 13)
        Me.LastBeaconTimeLabel.TabIndex = 8
        Me.LastBeaconTimeLabel.Text = "Time Since Last Beacon"
        '
        'LastBeaconTimeStatusLabel
        '
        Me.LastBeaconTimeStatusLabel.AutoSize = True
        Me.LastBeaconTimeStatusLabel.Location = New System.Drawing.Point(166, 103)
        Me.LastBeaconTimeStatusLabel.Name = "LastBeaconTimeStatusLabel"
        Me.LastBeaconTimeStatusLabel.Size = New System.Drawing.Size(27, 13)
        Me.LastBeaconTimeStatusLabel.TabIndex = 9
        Me.LastBeaconTimeStatusLabel.Text = "N/A"
        '
        'TestStatusLabel
        '
        Me.TestStatusLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 16.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TestStatusLabel.Location = New System.Drawing.Point(6, 16)
        Me.TestStatusLabel.Name = "TestStatusLabel"
        Me.TestStatusLabel.Size = New System.Drawing.Size(335, 40)
        Me.TestStatusLabel.TabIndex = 11
        Me.TestStatusLabel.Text = "Not Connected"
        Me.TestStatusLabel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'BSIDLabel
        '
        Me.BSIDLabel.AutoSize = True
        Me.BSIDLabel.Location = New System.Drawing.Point(128, 56)
        Me.BSIDLabel.Name = "BSIDLabel"
        Me.BSIDLabel.Size = New System.Drawing.Size(32, 13)
        Me.BSIDLabel.TabIndex = 12
        Me.BSIDLabel.Text = "BSID"
        '
        'BSIDStatusLabel
        '
        Me.BSIDStatusLabel.AutoSize = True
        Me.BSIDStatusLabel.Location = New System.Drawing.Point(166, 56)
        Me.BSIDStatusLabel.Name = "BSIDStatusLabel"
        Me.BSIDStatusLabel.Size = New System.Drawing.Size(27, 13)
        Me.BSIDStatusLabel.TabIndex = 13
        Me.BSIDStatusLabel.Text = "N/A"
        '
        'PingTestUplinkRSSILabel
        '
        Me.PingTestUplinkRSSILabel.AutoSize = True
        Me.PingTestUplinkRSSILabel.Location = New System.Drawing.Point(67, 45)
        Me.PingTestUplinkRSSILabel.Name = "PingTestUplinkRSSILabel"
        Me.PingTestUplinkRSSILabel.Size = New System.Drawing.Size(89, 13)
        Me.PingTestUplinkRSSILabel.TabIndex = 14
        Me.PingTestUplinkRSSILabel.Text = "Uplink Test RSSI"
        '
        'TestStatusGroupBox
        '
        Me.TestStatusGroupBox.Controls.Add(Me.TestStatusLabel)
        Me.TestStatusGroupBox.Controls.Add(Me.BSIDLabel)
        Me.TestStatusGroupBox.Controls.Add(Me.BSIDStatusLabel)
        Me.TestStatusGroupBox.Controls.Add(Me.DownlinkRSSILabel)
        Me.TestStatusGroupBox.Controls.Add(Me.DownlinkRSSIStatusLabel)
        Me.TestStatusGroupBox.Controls.Add(Me.LastBeaconTimeLabel)
        Me.TestStatusGroupBox.Controls.Add(Me.LastBeaconTimeStatusLabel)
        Me.TestStatusGroupBox.Location = New System.Drawing.Point(12, 40)
        Me.TestStatusGroupBox.Name = "TestStatusGroupBox"
        Me.TestStatusGroupBox.Size = New System.Drawing.Size(347, 127)
        Me.TestStatusGroupBox.TabIndex = 16
        Me.TestStatusGroupBox.TabStop = False
        Me.TestStatusGroupBox.Text = "Test Status"
        '
        'PingTestGroupBox
        '
        Me.PingTestGroupBox.Controls.Add(Me.PingTestDownlinkRSSIStatusLabel)
        Me.PingTestGroupBox.Controls.Add(Me.PingTestButton)
        Me.PingTestGroupBox.Controls.Add(Me.PingTestUplinkRSSILabel)
        Me.PingTestGroupBox.Controls.Add(Me.PingTestUplinkRSSIStatusLabel)
        Me.PingTestGroupBox.Controls.Add(Me.PingTestDownlinkRSSILabel)
        Me.PingTestGroupBox.Location = New System.Drawing.Point(12, 173)
        Me.PingTestGroupBox.Name = "PingTestGroupBox"
        Me.PingTestGroupBox.Size = New System.Drawing.Size(347, 79)
        Me.PingTestGroupBox.TabIndex = 17
        Me.PingTestGroupBox.TabStop = False
        Me.PingTestGroupBox.Text = "Ping Test"
        '
        'PingTestDownlinkRSSIStatusLabel
        '
        Me.PingTestDownlinkRSSIStatusLabel.AutoSize = True
        Me.PingTestDownlinkRSSIStatusLabel.Location = New System.Drawing.Point(162, 58)
        Me.PingTestDownlinkRSSIStatusLabel.Name = "PingTestDownlinkRSSIStatusLabel"
        Me.PingTestDownlinkRSSIStatusLabel.Size = New System.Drawing.Size(27, 13)
        Me.PingTestDownlinkRSSIStatusLabel.TabIndex = 15
        Me.PingTestDownlinkRSSIStatusLabel.Text = "N/A"
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(140, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Downlink"
        '
        'DownlinkTextBox
        '
        Me.DownlinkTextBox.Location = New System.Drawing.Point(191, 14)
        Me.DownlinkTextBox.Name = "DownlinkTextBox"
        Me.DownlinkTextBox.Size = New System.Drawing.Size(87, 20)
        Me.DownlinkTextBox.TabIndex = 19
        '
        'DARTTestForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(371, 261)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TowerChannelBankLabel)
        Me.Controls.Add(Me.UplinkTextBox)
        Me.Controls.Add(Me.DownlinkTextBox)
        Me.Controls.Add(Me.ConnectButton)
        Me.Controls.Add(Me.TestStatusGroupBox)
        Me.Controls.Add(Me.PingTestGroupBox)
        Me.Name = "DARTTestForm"
        Me.Text = "DART Tower Test"
        Me.TestStatusGroupBox.ResumeLayout(False)
        Me.TestStatusGroupBox.PerformLayout()
        Me.PingTestGroupBox.ResumeLayout(False)
        Me.PingTestGroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ConnectButton As System.Windows.Forms.Button
    Friend WithEvents UplinkTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TowerChannelBankLabel As System.Windows.Forms.Label
    Friend WithEvents DownlinkRSSIStatusLabel As System.Windows.Forms.Label
    Friend WithEvents DownlinkRSSILabel As System.Windows.Forms.Label
    Friend WithEvents PingTestDownlinkRSSILabel As System.Windows.Forms.Label
    Friend WithEvents PingTestButton As System.Windows.Forms.Button
    Friend WithEvents PingTestUplinkRSSIStatusLabel As System.Windows.Forms.Label
    Friend WithEvents LastBeaconTimeLabel As System.Windows.Forms.Label
    Friend WithEvents LastBeaconTimeStatusLabel As System.Windows.Forms.Label
    Friend WithEvents TestStatusLabel As System.Windows.Forms.Label
    Friend WithEvents BSIDLabel As System.Windows.Forms.Label
    Friend WithEvents BSIDStatusLabel As System.Windows.Forms.Label
    Friend WithEvents PingTestUplinkRSSILabel As System.Windows.Forms.Label
    Friend WithEvents TestStatusGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PingTestGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PingTestDownlinkRSSIStatusLabel As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents DownlinkTextBox As System.Windows.Forms.TextBox
End Class
