<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_IOsetup
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Me.CBOX_IOmode = New System.Windows.Forms.ComboBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.NUD_DataCount = New System.Windows.Forms.NumericUpDown()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.NUD_RegNum = New System.Windows.Forms.NumericUpDown()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NUD_BitNum = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TXBX_Description = New System.Windows.Forms.TextBox()
        Me.Panel1.SuspendLayout()
        CType(Me.NUD_DataCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_RegNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_BitNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CBOX_IOmode
        '
        Me.CBOX_IOmode.FormattingEnabled = True
        Me.CBOX_IOmode.Location = New System.Drawing.Point(57, 23)
        Me.CBOX_IOmode.Name = "CBOX_IOmode"
        Me.CBOX_IOmode.Size = New System.Drawing.Size(117, 21)
        Me.CBOX_IOmode.TabIndex = 0
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.NUD_DataCount)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.NUD_RegNum)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.NUD_BitNum)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.TXBX_Description)
        Me.Panel1.Controls.Add(Me.CBOX_IOmode)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(486, 51)
        Me.Panel1.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(428, 4)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(32, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "# Data"
        '
        'NUD_DataCount
        '
        Me.NUD_DataCount.Location = New System.Drawing.Point(427, 23)
        Me.NUD_DataCount.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NUD_DataCount.Name = "NUD_DataCount"
        Me.NUD_DataCount.Size = New System.Drawing.Size(43, 20)
        Me.NUD_DataCount.TabIndex = 8
        Me.NUD_DataCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NUD_DataCount.Value = New Decimal(New Integer() {6, 0, 0, 0})
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(345, 5)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 12)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Register #"
        '
        'NUD_RegNum
        '
        Me.NUD_RegNum.Location = New System.Drawing.Point(338, 23)
        Me.NUD_RegNum.Maximum = New Decimal(New Integer() {65525, 0, 0, 0})
        Me.NUD_RegNum.Name = "NUD_RegNum"
        Me.NUD_RegNum.Size = New System.Drawing.Size(79, 20)
        Me.NUD_RegNum.TabIndex = 6
        Me.NUD_RegNum.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.Location = New System.Drawing.Point(66, 5)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "IO Mode"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(3, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Bit"
        '
        'NUD_BitNum
        '
        Me.NUD_BitNum.Location = New System.Drawing.Point(3, 23)
        Me.NUD_BitNum.Name = "NUD_BitNum"
        Me.NUD_BitNum.Size = New System.Drawing.Size(48, 20)
        Me.NUD_BitNum.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(210, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Description"
        '
        'TXBX_Description
        '
        Me.TXBX_Description.Location = New System.Drawing.Point(180, 23)
        Me.TXBX_Description.Name = "TXBX_Description"
        Me.TXBX_Description.Size = New System.Drawing.Size(152, 20)
        Me.TXBX_Description.TabIndex = 1
        '
        'UC_IOsetup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Panel1)
        Me.Name = "UC_IOsetup"
        Me.Size = New System.Drawing.Size(486, 51)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.NUD_DataCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_RegNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_BitNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CBOX_IOmode As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NUD_BitNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TXBX_Description As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents NUD_RegNum As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents NUD_DataCount As System.Windows.Forms.NumericUpDown

End Class
