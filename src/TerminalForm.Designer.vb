<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TerminalForm
    Inherits System.Windows.Forms.Form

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

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Terminal = New UILibrary.ShellControl()
        Me.SuspendLayout()
        '
        'Terminal
        '
        Me.Terminal.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Terminal.Location = New System.Drawing.Point(0, 0)
        Me.Terminal.Name = "Terminal"
        Me.Terminal.Size = New System.Drawing.Size(584, 361)
        Me.Terminal.TabIndex = 0
        '
        'TerminalForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(584, 361)
        Me.Controls.Add(Me.Terminal)
        Me.Name = "TerminalForm"
        Me.Text = "Terminal"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Terminal As UILibrary.ShellControl
End Class
