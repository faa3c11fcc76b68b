Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SettingCompare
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
        Me.settingCompareGridView = New System.Windows.Forms.DataGridView()
        Me.settingName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.match = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.fileSetting = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.radioSetting = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.loadFileSettingsButton = New System.Windows.Forms.Button()
        CType(Me.settingCompareGridView, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'settingCompareGridView
        '
        Me.settingCompareGridView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.settingCompareGridView.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.settingCompareGridView.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.settingName, Me.match, Me.fileSetting, Me.radioSetting})
        Me.settingCompareGridView.Location = New System.Drawing.Point(12, 104)
        Me.settingCompareGridView.Name = "settingCompareGridView"
        Me.settingCompareGridView.Size = New System.Drawing.Size(452, 295)
        Me.settingCompareGridView.TabIndex = 0
        '
        'settingName
        '
        Me.settingName.HeaderText = "Setting"
        Me.settingName.Name = "settingName"
        Me.settingName.ReadOnly = True
        '
        'match
        '
        Me.match.HeaderText = "Match"
        Me.match.Name = "match"
        Me.match.ReadOnly = True
        Me.match.Visible = False
        '
        'fileSetting
        '
        Me.fileSetting.HeaderText = "File Setting"
        Me.fileSetting.Name = "fileSetting"
        Me.fileSetting.ReadOnly = True
        '
        'radioSetting
        '
        Me.radioSetting.HeaderText = "Radio Setting"
        Me.radioSetting.Name = "radioSetting"
        Me.radioSetting.ReadOnly = True
        '
        'loadFileSettingsButton
        '
        Me.loadFileSettingsButton.Location = New System.Drawing.Point(13, 13)
        Me.loadFileSettingsButton.Name = "loadFileSettingsButton"
        Me.loadFileSettingsButton.Size = New System.Drawing.Size(133, 23)
        Me.loadFileSettingsButton.TabIndex = 1
        Me.loadFileSettingsButton.Text = "Load File Settings..."
        Me.loadFileSettingsButton.UseVisualStyleBackColor = True
        '
        'SettingCompare
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(476, 411)
        Me.Controls.Add(Me.loadFileSettingsButton)
        Me.Controls.Add(Me.settingCompareGridView)
        Me.Name = "SettingCompare"
        Me.Text = "Settings Comparison"
        CType(Me.settingCompareGridView, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents settingCompareGridView As System.Windows.Forms.DataGridView
    Friend WithEvents settingName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents match As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents fileSetting As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents radioSetting As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents loadFileSettingsButton As System.Windows.Forms.Button
End Class
