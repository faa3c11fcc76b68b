<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TextViewer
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TextViewer))
        Me.RichTextBox1 = New System.Windows.Forms.RichTextBox
        Me.ExitButton = New System.Windows.Forms.Button
        Me.ExtendASCII = New System.Windows.Forms.Button
        Me.NLonRX = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'RichTextBox1
        '
        Me.RichTextBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.RichTextBox1.Location = New System.Drawing.Point(0, 0)
        Me.RichTextBox1.Name = "RichTextBox1"
        Me.RichTextBox1.Size = New System.Drawing.Size(702, 425)
        Me.RichTextBox1.TabIndex = 0
        Me.RichTextBox1.Text = ""
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ExitButton.Location = New System.Drawing.Point(287, 431)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(133, 27)
        Me.ExitButton.TabIndex = 1
        Me.ExitButton.Text = "Close"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'ExtendASCII
        '
        Me.ExtendASCII.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.ExtendASCII.Location = New System.Drawing.Point(12, 431)
        Me.ExtendASCII.Name = "ExtendASCII"
        Me.ExtendASCII.Size = New System.Drawing.Size(133, 27)
        Me.ExtendASCII.TabIndex = 2
        Me.ExtendASCII.Text = "Extended ASCII"
        Me.ExtendASCII.UseVisualStyleBackColor = True
        Me.ExtendASCII.Visible = False
        '
        'NLonRX
        '
        Me.NLonRX.Anchor = System.Windows.Forms.AnchorStyles.Bottom
        Me.NLonRX.Location = New System.Drawing.Point(557, 431)
        Me.NLonRX.Name = "NLonRX"
        Me.NLonRX.Size = New System.Drawing.Size(133, 27)
        Me.NLonRX.TabIndex = 3
        Me.NLonRX.Text = "Add NL on RX"
        Me.NLonRX.UseVisualStyleBackColor = True
        '
        'TextViewer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(702, 462)
        Me.Controls.Add(Me.NLonRX)
        Me.Controls.Add(Me.ExtendASCII)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.RichTextBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TextViewer"
        Me.Text = "Form1"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RichTextBox1 As System.Windows.Forms.RichTextBox
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents ExtendASCII As System.Windows.Forms.Button
    Friend WithEvents NLonRX As System.Windows.Forms.Button
End Class
