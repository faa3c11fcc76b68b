<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DisplayParser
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
        Me.RTB_Parser = New System.Windows.Forms.RichTextBox()
        Me.MessageCount = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.PauseButton = New System.Windows.Forms.Button()
        Me.parseSelectComboBox = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'RTB_Parser
        '
        Me.RTB_Parser.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.RTB_Parser.Location = New System.Drawing.Point(0, 0)
        Me.RTB_Parser.Name = "RTB_Parser"
        Me.RTB_Parser.Size = New System.Drawing.Size(692, 348)
        Me.RTB_Parser.TabIndex = 0
        Me.RTB_Parser.Text = ""
        '
        'MessageCount
        '
        Me.MessageCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MessageCount.AutoSize = True
        Me.MessageCount.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MessageCount.Location = New System.Drawing.Point(623, 357)
        Me.MessageCount.Name = "MessageCount"
        Me.MessageCount.Size = New System.Drawing.Size(57, 20)
        Me.MessageCount.TabIndex = 4
        Me.MessageCount.Text = "Count"
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(542, 354)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Clear"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'PauseButton
        '
        Me.PauseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PauseButton.Location = New System.Drawing.Point(461, 354)
        Me.PauseButton.Name = "PauseButton"
        Me.PauseButton.Size = New System.Drawing.Size(75, 23)
        Me.PauseButton.TabIndex = 3
        Me.PauseButton.Text = "Button2"
        Me.PauseButton.UseVisualStyleBackColor = True
        '
        'parseSelectComboBox
        '
        Me.parseSelectComboBox.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.parseSelectComboBox.FormattingEnabled = True
        Me.parseSelectComboBox.Location = New System.Drawing.Point(99, 354)
        Me.parseSelectComboBox.Name = "parseSelectComboBox"
        Me.parseSelectComboBox.Size = New System.Drawing.Size(121, 21)
        Me.parseSelectComboBox.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 359)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(81, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Parsing Method"
        '
        'DisplayParser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(692, 386)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.parseSelectComboBox)
        Me.Controls.Add(Me.RTB_Parser)
        Me.Controls.Add(Me.MessageCount)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.PauseButton)
        Me.KeyPreview = True
        Me.Name = "DisplayParser"
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout

End Sub
    Friend WithEvents RTB_Parser As System.Windows.Forms.RichTextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents PauseButton As System.Windows.Forms.Button
    Friend WithEvents MessageCount As System.Windows.Forms.Label
    Friend WithEvents parseSelectComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
