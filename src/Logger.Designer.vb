<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Logger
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
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.LBL_BytesLogged = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.LB_InsertDT = New System.Windows.Forms.Label()
        Me.UD_StampInterval = New System.Windows.Forms.NumericUpDown()
        Me.CB_InsertTimestamp = New System.Windows.Forms.CheckBox()
        Me.GB_LogDir = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.BUT_ChangeLogFile = New System.Windows.Forms.Button()
        Me.TB_LogFileName = New System.Windows.Forms.TextBox()
        Me.BUT_StartLog = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.CB_StampAll = New System.Windows.Forms.CheckBox()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.UD_StampInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_LogDir.SuspendLayout()
        Me.SuspendLayout()
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox2)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GroupBox1)
        Me.SplitContainer1.Panel1.Controls.Add(Me.GB_LogDir)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.BUT_StartLog)
        Me.SplitContainer1.Size = New System.Drawing.Size(484, 288)
        Me.SplitContainer1.SplitterDistance = 237
        Me.SplitContainer1.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.LBL_BytesLogged)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(244, 101)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(222, 100)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Statistics"
        '
        'LBL_BytesLogged
        '
        Me.LBL_BytesLogged.AutoSize = True
        Me.LBL_BytesLogged.Location = New System.Drawing.Point(108, 25)
        Me.LBL_BytesLogged.Name = "LBL_BytesLogged"
        Me.LBL_BytesLogged.Size = New System.Drawing.Size(39, 13)
        Me.LBL_BytesLogged.TabIndex = 1
        Me.LBL_BytesLogged.Text = "Label2"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(75, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Bytes Logged:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.CB_StampAll)
        Me.GroupBox1.Controls.Add(Me.LB_InsertDT)
        Me.GroupBox1.Controls.Add(Me.UD_StampInterval)
        Me.GroupBox1.Controls.Add(Me.CB_InsertTimestamp)
        Me.GroupBox1.Location = New System.Drawing.Point(14, 102)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(211, 132)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Log Options"
        '
        'LB_InsertDT
        '
        Me.LB_InsertDT.AutoSize = True
        Me.LB_InsertDT.Location = New System.Drawing.Point(12, 86)
        Me.LB_InsertDT.Name = "LB_InsertDT"
        Me.LB_InsertDT.Size = New System.Drawing.Size(173, 13)
        Me.LB_InsertDT.TabIndex = 2
        Me.LB_InsertDT.Text = "Insert Timestamp Interval(Seconds)"
        '
        'UD_StampInterval
        '
        Me.UD_StampInterval.Location = New System.Drawing.Point(31, 106)
        Me.UD_StampInterval.Maximum = New Decimal(New Integer() {999999, 0, 0, 0})
        Me.UD_StampInterval.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.UD_StampInterval.Name = "UD_StampInterval"
        Me.UD_StampInterval.Size = New System.Drawing.Size(122, 20)
        Me.UD_StampInterval.TabIndex = 1
        Me.UD_StampInterval.Value = New Decimal(New Integer() {60, 0, 0, 0})
        '
        'CB_InsertTimestamp
        '
        Me.CB_InsertTimestamp.AutoSize = True
        Me.CB_InsertTimestamp.Location = New System.Drawing.Point(15, 66)
        Me.CB_InsertTimestamp.Name = "CB_InsertTimestamp"
        Me.CB_InsertTimestamp.Size = New System.Drawing.Size(138, 17)
        Me.CB_InsertTimestamp.TabIndex = 0
        Me.CB_InsertTimestamp.Text = "Insert Date/Time in Log"
        Me.CB_InsertTimestamp.UseVisualStyleBackColor = True
        '
        'GB_LogDir
        '
        Me.GB_LogDir.Controls.Add(Me.Button1)
        Me.GB_LogDir.Controls.Add(Me.BUT_ChangeLogFile)
        Me.GB_LogDir.Controls.Add(Me.TB_LogFileName)
        Me.GB_LogDir.Location = New System.Drawing.Point(12, 12)
        Me.GB_LogDir.Name = "GB_LogDir"
        Me.GB_LogDir.Size = New System.Drawing.Size(462, 82)
        Me.GB_LogDir.TabIndex = 0
        Me.GB_LogDir.TabStop = False
        Me.GB_LogDir.Text = "Log File"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(339, 44)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(116, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Explore Log Directory"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'BUT_ChangeLogFile
        '
        Me.BUT_ChangeLogFile.Location = New System.Drawing.Point(14, 44)
        Me.BUT_ChangeLogFile.Name = "BUT_ChangeLogFile"
        Me.BUT_ChangeLogFile.Size = New System.Drawing.Size(116, 23)
        Me.BUT_ChangeLogFile.TabIndex = 1
        Me.BUT_ChangeLogFile.Text = "Change Log File"
        Me.BUT_ChangeLogFile.UseVisualStyleBackColor = True
        '
        'TB_LogFileName
        '
        Me.TB_LogFileName.Location = New System.Drawing.Point(12, 19)
        Me.TB_LogFileName.Name = "TB_LogFileName"
        Me.TB_LogFileName.Size = New System.Drawing.Size(443, 20)
        Me.TB_LogFileName.TabIndex = 0
        '
        'BUT_StartLog
        '
        Me.BUT_StartLog.Location = New System.Drawing.Point(17, 9)
        Me.BUT_StartLog.Name = "BUT_StartLog"
        Me.BUT_StartLog.Size = New System.Drawing.Size(100, 30)
        Me.BUT_StartLog.TabIndex = 0
        Me.BUT_StartLog.Text = "Start Logging"
        Me.BUT_StartLog.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'CB_StampAll
        '
        Me.CB_StampAll.AutoSize = True
        Me.CB_StampAll.Location = New System.Drawing.Point(15, 24)
        Me.CB_StampAll.Name = "CB_StampAll"
        Me.CB_StampAll.Size = New System.Drawing.Size(125, 17)
        Me.CB_StampAll.TabIndex = 3
        Me.CB_StampAll.Text = "TimestampMessages"
        Me.CB_StampAll.UseVisualStyleBackColor = True
        '
        'Logger
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 288)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Name = "Logger"
        Me.Text = "Log File Manager"
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.UD_StampInterval, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_LogDir.ResumeLayout(False)
        Me.GB_LogDir.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents GB_LogDir As System.Windows.Forms.GroupBox
    Friend WithEvents TB_LogFileName As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BUT_ChangeLogFile As System.Windows.Forms.Button
    Friend WithEvents BUT_StartLog As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents LB_InsertDT As System.Windows.Forms.Label
    Friend WithEvents UD_StampInterval As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_InsertTimestamp As System.Windows.Forms.CheckBox
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents LBL_BytesLogged As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CB_StampAll As System.Windows.Forms.CheckBox
End Class
