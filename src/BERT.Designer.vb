<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BERT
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
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.CKBX_AddCR = New System.Windows.Forms.CheckBox()
        Me.LBL_ByteCount = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lbl_TimeRunning = New System.Windows.Forms.Label()
        Me.LBL_TimeStarted = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CB_SeqNumber = New System.Windows.Forms.CheckBox()
        Me.RTB_TextToSend = New System.Windows.Forms.RichTextBox()
        Me.RTB_TXLastMessage = New System.Windows.Forms.RichTextBox()
        Me.B_SendOne = New System.Windows.Forms.Button()
        Me.B_StartStop = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.UD_PacketSize = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.UD_Interval = New System.Windows.Forms.NumericUpDown()
        Me.PB_TXicon = New System.Windows.Forms.PictureBox()
        Me.LBL_Running = New System.Windows.Forms.Label()
        Me.CB_Pattern = New System.Windows.Forms.ComboBox()
        Me.LBL_mSprocc = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.CB_DispLastPacket = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.TXBX_MisingByteNum = New System.Windows.Forms.TextBox()
        Me.BPOX_PKT_Errors = New System.Windows.Forms.PictureBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.TB_ErrPacketCount = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TB_MissingPacketCount = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.TB_PER = New System.Windows.Forms.TextBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.RTB_RXLastMessage = New System.Windows.Forms.RichTextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.RB_ByteErr = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.TB_RoundTrip = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.TB_BytesRX = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TB_PacketsRX = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TB_bytesSent = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TB_TXpacketCount = New System.Windows.Forms.TextBox()
        Me.B_ResetCounts = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.UD_PacketSize, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UD_Interval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_TXicon, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        CType(Me.BPOX_PKT_Errors, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.FixedPanel = System.Windows.Forms.FixedPanel.Panel2
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.Panel1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.LBL_mSprocc)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label11)
        Me.SplitContainer1.Panel2.Controls.Add(Me.CB_DispLastPacket)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox3)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Button1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.RTB_RXLastMessage)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.B_ResetCounts)
        Me.SplitContainer1.Size = New System.Drawing.Size(730, 636)
        Me.SplitContainer1.SplitterDistance = 324
        Me.SplitContainer1.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.PaleTurquoise
        Me.Panel1.Controls.Add(Me.CKBX_AddCR)
        Me.Panel1.Controls.Add(Me.LBL_ByteCount)
        Me.Panel1.Controls.Add(Me.Label12)
        Me.Panel1.Controls.Add(Me.lbl_TimeRunning)
        Me.Panel1.Controls.Add(Me.LBL_TimeStarted)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.CB_SeqNumber)
        Me.Panel1.Controls.Add(Me.RTB_TextToSend)
        Me.Panel1.Controls.Add(Me.RTB_TXLastMessage)
        Me.Panel1.Controls.Add(Me.B_SendOne)
        Me.Panel1.Controls.Add(Me.B_StartStop)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.UD_PacketSize)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.UD_Interval)
        Me.Panel1.Controls.Add(Me.PB_TXicon)
        Me.Panel1.Controls.Add(Me.LBL_Running)
        Me.Panel1.Controls.Add(Me.CB_Pattern)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(730, 324)
        Me.Panel1.TabIndex = 4
        '
        'CKBX_AddCR
        '
        Me.CKBX_AddCR.AutoSize = True
        Me.CKBX_AddCR.Location = New System.Drawing.Point(225, 30)
        Me.CKBX_AddCR.Name = "CKBX_AddCR"
        Me.CKBX_AddCR.Size = New System.Drawing.Size(80, 17)
        Me.CKBX_AddCR.TabIndex = 16
        Me.CKBX_AddCR.Text = "Add CR/LF"
        Me.CKBX_AddCR.UseVisualStyleBackColor = True
        '
        'LBL_ByteCount
        '
        Me.LBL_ByteCount.AutoSize = True
        Me.LBL_ByteCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_ByteCount.Location = New System.Drawing.Point(429, 38)
        Me.LBL_ByteCount.Name = "LBL_ByteCount"
        Me.LBL_ByteCount.Size = New System.Drawing.Size(51, 12)
        Me.LBL_ByteCount.TabIndex = 15
        Me.LBL_ByteCount.Text = "Byte Count"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.Location = New System.Drawing.Point(33, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(96, 12)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "Custom Transmit Text"
        '
        'lbl_TimeRunning
        '
        Me.lbl_TimeRunning.AutoSize = True
        Me.lbl_TimeRunning.Location = New System.Drawing.Point(606, 168)
        Me.lbl_TimeRunning.Name = "lbl_TimeRunning"
        Me.lbl_TimeRunning.Size = New System.Drawing.Size(73, 13)
        Me.lbl_TimeRunning.TabIndex = 13
        Me.lbl_TimeRunning.Text = "Time Running"
        '
        'LBL_TimeStarted
        '
        Me.LBL_TimeStarted.AutoSize = True
        Me.LBL_TimeStarted.Location = New System.Drawing.Point(606, 155)
        Me.LBL_TimeStarted.Name = "LBL_TimeStarted"
        Me.LBL_TimeStarted.Size = New System.Drawing.Size(67, 13)
        Me.LBL_TimeStarted.TabIndex = 12
        Me.LBL_TimeStarted.Text = "Time Started"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(3, 180)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(116, 13)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "TX Bytes Sent Last"
        '
        'CB_SeqNumber
        '
        Me.CB_SeqNumber.AutoSize = True
        Me.CB_SeqNumber.Location = New System.Drawing.Point(225, 8)
        Me.CB_SeqNumber.Name = "CB_SeqNumber"
        Me.CB_SeqNumber.Size = New System.Drawing.Size(137, 17)
        Me.CB_SeqNumber.TabIndex = 10
        Me.CB_SeqNumber.Text = "Add Sequence Number"
        Me.CB_SeqNumber.UseVisualStyleBackColor = True
        '
        'RTB_TextToSend
        '
        Me.RTB_TextToSend.Location = New System.Drawing.Point(3, 53)
        Me.RTB_TextToSend.Name = "RTB_TextToSend"
        Me.RTB_TextToSend.Size = New System.Drawing.Size(772, 98)
        Me.RTB_TextToSend.TabIndex = 9
        Me.RTB_TextToSend.Text = ""
        '
        'RTB_TXLastMessage
        '
        Me.RTB_TXLastMessage.BackColor = System.Drawing.Color.LightSteelBlue
        Me.RTB_TXLastMessage.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.RTB_TXLastMessage.Location = New System.Drawing.Point(0, 197)
        Me.RTB_TXLastMessage.Name = "RTB_TXLastMessage"
        Me.RTB_TXLastMessage.Size = New System.Drawing.Size(730, 127)
        Me.RTB_TXLastMessage.TabIndex = 11
        Me.RTB_TXLastMessage.Text = ""
        '
        'B_SendOne
        '
        Me.B_SendOne.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_SendOne.Location = New System.Drawing.Point(626, 7)
        Me.B_SendOne.Name = "B_SendOne"
        Me.B_SendOne.Size = New System.Drawing.Size(93, 35)
        Me.B_SendOne.TabIndex = 8
        Me.B_SendOne.Text = "Send One"
        Me.B_SendOne.UseVisualStyleBackColor = True
        '
        'B_StartStop
        '
        Me.B_StartStop.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.B_StartStop.Location = New System.Drawing.Point(524, 7)
        Me.B_StartStop.Name = "B_StartStop"
        Me.B_StartStop.Size = New System.Drawing.Size(93, 35)
        Me.B_StartStop.TabIndex = 5
        Me.B_StartStop.Text = "Start"
        Me.B_StartStop.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(272, 157)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Number of Bytes"
        '
        'UD_PacketSize
        '
        Me.UD_PacketSize.Location = New System.Drawing.Point(275, 173)
        Me.UD_PacketSize.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UD_PacketSize.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UD_PacketSize.Name = "UD_PacketSize"
        Me.UD_PacketSize.Size = New System.Drawing.Size(82, 20)
        Me.UD_PacketSize.TabIndex = 2
        Me.UD_PacketSize.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UD_PacketSize.Value = New Decimal(New Integer() {20, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(161, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Interval (mS) "
        '
        'UD_Interval
        '
        Me.UD_Interval.Location = New System.Drawing.Point(159, 173)
        Me.UD_Interval.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.UD_Interval.Name = "UD_Interval"
        Me.UD_Interval.Size = New System.Drawing.Size(86, 20)
        Me.UD_Interval.TabIndex = 1
        Me.UD_Interval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.UD_Interval.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'PB_TXicon
        '
        Me.PB_TXicon.Image = My.Resources.Resources.TXicon
        Me.PB_TXicon.Location = New System.Drawing.Point(431, 164)
        Me.PB_TXicon.Name = "PB_TXicon"
        Me.PB_TXicon.Size = New System.Drawing.Size(28, 27)
        Me.PB_TXicon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PB_TXicon.TabIndex = 4
        Me.PB_TXicon.TabStop = False
        '
        'LBL_Running
        '
        Me.LBL_Running.AutoSize = True
        Me.LBL_Running.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Running.ForeColor = System.Drawing.Color.MediumBlue
        Me.LBL_Running.Location = New System.Drawing.Point(465, 156)
        Me.LBL_Running.Name = "LBL_Running"
        Me.LBL_Running.Size = New System.Drawing.Size(120, 25)
        Me.LBL_Running.TabIndex = 7
        Me.LBL_Running.Text = "Running..."
        '
        'CB_Pattern
        '
        Me.CB_Pattern.FormattingEnabled = True
        Me.CB_Pattern.Location = New System.Drawing.Point(6, 15)
        Me.CB_Pattern.Name = "CB_Pattern"
        Me.CB_Pattern.Size = New System.Drawing.Size(210, 21)
        Me.CB_Pattern.TabIndex = 0
        '
        'LBL_mSprocc
        '
        Me.LBL_mSprocc.AutoSize = True
        Me.LBL_mSprocc.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_mSprocc.Location = New System.Drawing.Point(369, 285)
        Me.LBL_mSprocc.Name = "LBL_mSprocc"
        Me.LBL_mSprocc.Size = New System.Drawing.Size(19, 12)
        Me.LBL_mSprocc.TabIndex = 17
        Me.LBL_mSprocc.Text = "mS"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Italic), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.Location = New System.Drawing.Point(10, 5)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Receive Bytes"
        '
        'CB_DispLastPacket
        '
        Me.CB_DispLastPacket.AutoSize = True
        Me.CB_DispLastPacket.Location = New System.Drawing.Point(210, 5)
        Me.CB_DispLastPacket.Name = "CB_DispLastPacket"
        Me.CB_DispLastPacket.Size = New System.Drawing.Size(144, 17)
        Me.CB_DispLastPacket.TabIndex = 16
        Me.CB_DispLastPacket.Text = "Display Only Last Packet"
        Me.CB_DispLastPacket.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.TXBX_MisingByteNum)
        Me.GroupBox3.Controls.Add(Me.BPOX_PKT_Errors)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.TB_ErrPacketCount)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.TB_MissingPacketCount)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.TB_PER)
        Me.GroupBox3.Location = New System.Drawing.Point(499, 165)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(219, 134)
        Me.GroupBox3.TabIndex = 15
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "General Statistics"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 94)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(97, 13)
        Me.Label14.TabIndex = 20
        Me.Label14.Text = "Missing Byte Count"
        '
        'TXBX_MisingByteNum
        '
        Me.TXBX_MisingByteNum.Location = New System.Drawing.Point(118, 91)
        Me.TXBX_MisingByteNum.Name = "TXBX_MisingByteNum"
        Me.TXBX_MisingByteNum.Size = New System.Drawing.Size(90, 20)
        Me.TXBX_MisingByteNum.TabIndex = 19
        '
        'BPOX_PKT_Errors
        '
        Me.BPOX_PKT_Errors.Image = My.Resources.Resources.XiconBlue
        Me.BPOX_PKT_Errors.Location = New System.Drawing.Point(190, 14)
        Me.BPOX_PKT_Errors.Name = "BPOX_PKT_Errors"
        Me.BPOX_PKT_Errors.Size = New System.Drawing.Size(17, 19)
        Me.BPOX_PKT_Errors.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.BPOX_PKT_Errors.TabIndex = 18
        Me.BPOX_PKT_Errors.TabStop = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 68)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(97, 13)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Error Packet Count"
        '
        'TB_ErrPacketCount
        '
        Me.TB_ErrPacketCount.Location = New System.Drawing.Point(118, 65)
        Me.TB_ErrPacketCount.Name = "TB_ErrPacketCount"
        Me.TB_ErrPacketCount.Size = New System.Drawing.Size(90, 20)
        Me.TB_ErrPacketCount.TabIndex = 6
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(2, 43)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(110, 13)
        Me.Label10.TabIndex = 5
        Me.Label10.Text = "Missing Packet Count"
        '
        'TB_MissingPacketCount
        '
        Me.TB_MissingPacketCount.Location = New System.Drawing.Point(118, 39)
        Me.TB_MissingPacketCount.Name = "TB_MissingPacketCount"
        Me.TB_MissingPacketCount.Size = New System.Drawing.Size(90, 20)
        Me.TB_MissingPacketCount.TabIndex = 4
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(91, 13)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Pack Err Rate (%)"
        '
        'TB_PER
        '
        Me.TB_PER.Location = New System.Drawing.Point(118, 13)
        Me.TB_PER.Name = "TB_PER"
        Me.TB_PER.Size = New System.Drawing.Size(50, 20)
        Me.TB_PER.TabIndex = 4
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(583, 2)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(136, 29)
        Me.Button1.TabIndex = 14
        Me.Button1.Text = "Clear Byte Window"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'RTB_RXLastMessage
        '
        Me.RTB_RXLastMessage.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RTB_RXLastMessage.BackColor = System.Drawing.Color.DarkBlue
        Me.RTB_RXLastMessage.ForeColor = System.Drawing.Color.White
        Me.RTB_RXLastMessage.Location = New System.Drawing.Point(3, 40)
        Me.RTB_RXLastMessage.Name = "RTB_RXLastMessage"
        Me.RTB_RXLastMessage.Size = New System.Drawing.Size(716, 119)
        Me.RTB_RXLastMessage.TabIndex = 12
        Me.RTB_RXLastMessage.Text = ""
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.RB_ByteErr)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.TB_RoundTrip)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.TB_BytesRX)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.TB_PacketsRX)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 173)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(233, 132)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Receive Statistics"
        '
        'RB_ByteErr
        '
        Me.RB_ByteErr.AutoSize = True
        Me.RB_ByteErr.Checked = True
        Me.RB_ByteErr.Location = New System.Drawing.Point(6, 109)
        Me.RB_ByteErr.Name = "RB_ByteErr"
        Me.RB_ByteErr.Size = New System.Drawing.Size(62, 17)
        Me.RB_ByteErr.TabIndex = 6
        Me.RB_ByteErr.TabStop = True
        Me.RB_ByteErr.Text = "Byte Err"
        Me.RB_ByteErr.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 61)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(107, 13)
        Me.Label8.TabIndex = 5
        Me.Label8.Text = "Round-Trip Time(mS)"
        '
        'TB_RoundTrip
        '
        Me.TB_RoundTrip.Location = New System.Drawing.Point(154, 58)
        Me.TB_RoundTrip.Name = "TB_RoundTrip"
        Me.TB_RoundTrip.Size = New System.Drawing.Size(73, 20)
        Me.TB_RoundTrip.TabIndex = 4
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(16, 15)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(33, 13)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "Bytes"
        '
        'TB_BytesRX
        '
        Me.TB_BytesRX.Location = New System.Drawing.Point(6, 32)
        Me.TB_BytesRX.Name = "TB_BytesRX"
        Me.TB_BytesRX.Size = New System.Drawing.Size(115, 20)
        Me.TB_BytesRX.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(146, 12)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(46, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Packets"
        '
        'TB_PacketsRX
        '
        Me.TB_PacketsRX.Location = New System.Drawing.Point(127, 32)
        Me.TB_PacketsRX.Name = "TB_PacketsRX"
        Me.TB_PacketsRX.Size = New System.Drawing.Size(106, 20)
        Me.TB_PacketsRX.TabIndex = 1
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.TB_bytesSent)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.TB_TXpacketCount)
        Me.GroupBox1.Location = New System.Drawing.Point(251, 165)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(208, 90)
        Me.GroupBox1.TabIndex = 12
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Transmit Statistics"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(17, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Bytes Sent"
        '
        'TB_bytesSent
        '
        Me.TB_bytesSent.Location = New System.Drawing.Point(81, 19)
        Me.TB_bytesSent.Name = "TB_bytesSent"
        Me.TB_bytesSent.Size = New System.Drawing.Size(115, 20)
        Me.TB_bytesSent.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 50)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "Packets Sent"
        '
        'TB_TXpacketCount
        '
        Me.TB_TXpacketCount.Location = New System.Drawing.Point(81, 47)
        Me.TB_TXpacketCount.Name = "TB_TXpacketCount"
        Me.TB_TXpacketCount.Size = New System.Drawing.Size(115, 20)
        Me.TB_TXpacketCount.TabIndex = 1
        '
        'B_ResetCounts
        '
        Me.B_ResetCounts.Location = New System.Drawing.Point(251, 265)
        Me.B_ResetCounts.Name = "B_ResetCounts"
        Me.B_ResetCounts.Size = New System.Drawing.Size(102, 35)
        Me.B_ResetCounts.TabIndex = 6
        Me.B_ResetCounts.Text = "Reset Counts"
        Me.B_ResetCounts.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'BERT
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(730, 636)
        Me.Controls.Add(Me.SplitContainer1)
        Me.MaximumSize = New System.Drawing.Size(803, 675)
        Me.MinimumSize = New System.Drawing.Size(700, 675)
        Me.Name = "BERT"
        Me.Text = "BERT"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.UD_PacketSize, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UD_Interval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_TXicon, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.BPOX_PKT_Errors, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents B_ResetCounts As System.Windows.Forms.Button
    Friend WithEvents B_StartStop As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents UD_PacketSize As System.Windows.Forms.NumericUpDown
    Friend WithEvents UD_Interval As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_Pattern As System.Windows.Forms.ComboBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents TB_TXpacketCount As System.Windows.Forms.TextBox
    Friend WithEvents TB_bytesSent As System.Windows.Forms.TextBox
    Friend WithEvents LBL_Running As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents PB_TXicon As System.Windows.Forms.PictureBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents B_SendOne As System.Windows.Forms.Button
    Friend WithEvents RTB_TextToSend As System.Windows.Forms.RichTextBox
    Friend WithEvents CB_SeqNumber As System.Windows.Forms.CheckBox
    Friend WithEvents RTB_TXLastMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TB_BytesRX As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents TB_PacketsRX As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents RTB_RXLastMessage As System.Windows.Forms.RichTextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TB_RoundTrip As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents TB_PER As System.Windows.Forms.TextBox
    Friend WithEvents LBL_TimeStarted As System.Windows.Forms.Label
    Friend WithEvents lbl_TimeRunning As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TB_MissingPacketCount As System.Windows.Forms.TextBox
    Friend WithEvents CB_DispLastPacket As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents RB_ByteErr As System.Windows.Forms.RadioButton
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LBL_ByteCount As System.Windows.Forms.Label
    Friend WithEvents CKBX_AddCR As System.Windows.Forms.CheckBox
    Friend WithEvents LBL_mSprocc As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TB_ErrPacketCount As System.Windows.Forms.TextBox
    Friend WithEvents BPOX_PKT_Errors As System.Windows.Forms.PictureBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents TXBX_MisingByteNum As System.Windows.Forms.TextBox
End Class
