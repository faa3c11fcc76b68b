Partial Class Manager
    Inherits System.Windows.Forms.Form

    Friend WithEvents Timer_Comm As System.Windows.Forms.Timer
    Friend WithEvents Communications As System.Windows.Forms.GroupBox
    Friend WithEvents ButtonBox As System.Windows.Forms.GroupBox
    Friend WithEvents ReadButton As System.Windows.Forms.Button
    Friend WithEvents Product_InfoBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents VersionBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents WriteButton As System.Windows.Forms.Button
    Friend WithEvents HelpToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContentsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SerialBox As System.Windows.Forms.TextBox
    Friend WithEvents TC_Interaction As System.Windows.Forms.TabControl
    Friend WithEvents TP_Basic As System.Windows.Forms.TabPage
    Friend WithEvents TP_Advanced As System.Windows.Forms.TabPage
    Friend WithEvents TP_GXtab As System.Windows.Forms.TabPage
    Friend WithEvents GB_SerialPortGroup As System.Windows.Forms.GroupBox
    Friend WithEvents SerialBaudLabel As System.Windows.Forms.Label
    Friend WithEvents GB_OTAgroup As System.Windows.Forms.GroupBox
    Friend WithEvents ComPortList As System.Windows.Forms.ComboBox
    Friend WithEvents COMBaudBox As System.Windows.Forms.ComboBox
    Friend WithEvents Serial1BaudList As System.Windows.Forms.ComboBox
    Friend WithEvents ParityLabel As System.Windows.Forms.Label
    Friend WithEvents DataBitsLabel As System.Windows.Forms.Label
    Friend WithEvents StopBitsLabel As System.Windows.Forms.Label
    Friend WithEvents ComParity As System.Windows.Forms.ComboBox
    Friend WithEvents Update3 As System.Windows.Forms.CheckBox
    Friend WithEvents MYIDlabel As System.Windows.Forms.Label
    Friend WithEvents MyIDBox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents ModelNumBox As System.Windows.Forms.ComboBox
    Friend WithEvents DiscoverButton As System.Windows.Forms.Button
    Friend WithEvents OnLineButton As System.Windows.Forms.Button
    Friend WithEvents FreqTree As System.Windows.Forms.TreeView
    Friend WithEvents Update2 As System.Windows.Forms.CheckBox
    Friend WithEvents Update1 As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ChannelNumber As System.Windows.Forms.NumericUpDown
    Friend WithEvents HW_Flow_Control As System.Windows.Forms.CheckBox
    Friend WithEvents BCLcheck As System.Windows.Forms.CheckBox
    Friend WithEvents TOIDlabel As System.Windows.Forms.Label
    Friend WithEvents TOIDbox As System.Windows.Forms.MaskedTextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox

    Private Sub InitializeComponent()
    End Sub
End Class
