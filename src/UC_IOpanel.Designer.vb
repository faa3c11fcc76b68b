<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_IOpanel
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
        Me.PNL_UC = New System.Windows.Forms.Panel()
        Me.LBL_Descr = New System.Windows.Forms.Label()
        Me.LBL_Status = New System.Windows.Forms.Label()
        Me.PNL_OnOff = New System.Windows.Forms.Panel()
        Me.LBL_Pin = New System.Windows.Forms.Label()
        Me.PNL_BitVal = New System.Windows.Forms.Panel()
        Me.PNL_UC.SuspendLayout()
        Me.SuspendLayout()
        '
        'PNL_UC
        '
        Me.PNL_UC.BackColor = System.Drawing.SystemColors.Window
        Me.PNL_UC.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_UC.Controls.Add(Me.PNL_BitVal)
        Me.PNL_UC.Controls.Add(Me.LBL_Descr)
        Me.PNL_UC.Controls.Add(Me.LBL_Status)
        Me.PNL_UC.Controls.Add(Me.PNL_OnOff)
        Me.PNL_UC.Controls.Add(Me.LBL_Pin)
        Me.PNL_UC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PNL_UC.Location = New System.Drawing.Point(0, 0)
        Me.PNL_UC.Name = "PNL_UC"
        Me.PNL_UC.Size = New System.Drawing.Size(108, 54)
        Me.PNL_UC.TabIndex = 3
        '
        'LBL_Descr
        '
        Me.LBL_Descr.AutoSize = True
        Me.LBL_Descr.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Descr.Location = New System.Drawing.Point(6, 37)
        Me.LBL_Descr.Name = "LBL_Descr"
        Me.LBL_Descr.Size = New System.Drawing.Size(35, 13)
        Me.LBL_Descr.TabIndex = 8
        Me.LBL_Descr.Text = "Descr"
        '
        'LBL_Status
        '
        Me.LBL_Status.AutoSize = True
        Me.LBL_Status.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Status.Location = New System.Drawing.Point(62, 3)
        Me.LBL_Status.Name = "LBL_Status"
        Me.LBL_Status.Size = New System.Drawing.Size(31, 18)
        Me.LBL_Status.TabIndex = 7
        Me.LBL_Status.Text = "ON"
        '
        'PNL_OnOff
        '
        Me.PNL_OnOff.BackColor = System.Drawing.Color.Black
        Me.PNL_OnOff.Location = New System.Drawing.Point(4, 24)
        Me.PNL_OnOff.Name = "PNL_OnOff"
        Me.PNL_OnOff.Size = New System.Drawing.Size(97, 11)
        Me.PNL_OnOff.TabIndex = 6
        '
        'LBL_Pin
        '
        Me.LBL_Pin.AutoSize = True
        Me.LBL_Pin.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LBL_Pin.Location = New System.Drawing.Point(4, 3)
        Me.LBL_Pin.Name = "LBL_Pin"
        Me.LBL_Pin.Size = New System.Drawing.Size(26, 18)
        Me.LBL_Pin.TabIndex = 5
        Me.LBL_Pin.Text = "P#"
        '
        'PNL_BitVal
        '
        Me.PNL_BitVal.BackColor = System.Drawing.Color.Black
        Me.PNL_BitVal.Location = New System.Drawing.Point(35, 8)
        Me.PNL_BitVal.Name = "PNL_BitVal"
        Me.PNL_BitVal.Size = New System.Drawing.Size(21, 27)
        Me.PNL_BitVal.TabIndex = 9
        '
        'UC_IOpanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.PNL_UC)
        Me.Name = "UC_IOpanel"
        Me.Size = New System.Drawing.Size(108, 54)
        Me.PNL_UC.ResumeLayout(False)
        Me.PNL_UC.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PNL_UC As System.Windows.Forms.Panel
    Friend WithEvents LBL_Pin As System.Windows.Forms.Label
    Friend WithEvents LBL_Status As System.Windows.Forms.Label
    Friend WithEvents PNL_OnOff As System.Windows.Forms.Panel
    Friend WithEvents LBL_Descr As System.Windows.Forms.Label
    Friend WithEvents PNL_BitVal As Panel
End Class
