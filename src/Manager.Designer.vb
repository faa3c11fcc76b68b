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
    Friend WithEvents SettingComparisonMenuItem As System.Windows.Forms.ToolStripMenuItem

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuStrip2 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SettingComparisonMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WMXMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.FileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LoadRadioSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SaveRadioSetupToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.WMXToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.UpdateFirmwareToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TechTableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DARTTestToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CommTerminalWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LogFileManagerToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DisplayParserTSMI = New System.Windows.Forms.ToolStripMenuItem()
        Me.BERTToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TerminalColorControls = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackgroundToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TextToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ViewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BasicToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExpertToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MyIPAddressToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpContentsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.HelpToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContentsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TimeLabel = New System.Windows.Forms.ToolStripTextBox()
        Me.QueueSize = New System.Windows.Forms.ToolStripTextBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.StatusTextTop = New System.Windows.Forms.Label()
        Me.Communications = New System.Windows.Forms.GroupBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.ComPortList = New System.Windows.Forms.ComboBox()
        Me.COMBaudBox = New System.Windows.Forms.ComboBox()
        Me.COMbits = New System.Windows.Forms.NumericUpDown()
        Me.ParityCombo = New System.Windows.Forms.ComboBox()
        Me.StopUD = New System.Windows.Forms.NumericUpDown()
        Me.TB_IO_CD = New System.Windows.Forms.Label()
        Me.TB_IO_CTS = New System.Windows.Forms.Label()
        Me.TB_IO_DSR = New System.Windows.Forms.Label()
        Me.RefComListBut = New System.Windows.Forms.Button()
        Me.OnLineButton = New System.Windows.Forms.Button()
        Me.DiscoverButton = New System.Windows.Forms.Button()
        Me.CB_DTROn = New System.Windows.Forms.CheckBox()
        Me.CB_RTSOn = New System.Windows.Forms.CheckBox()
        Me.ButtonBox = New System.Windows.Forms.GroupBox()
        Me.ReadButton = New System.Windows.Forms.Button()
        Me.WriteButton = New System.Windows.Forms.Button()
        Me.StoreAllBut = New System.Windows.Forms.Button()
        Me.ClearUpdates = New System.Windows.Forms.Button()
        Me.Butt_Defaults = New System.Windows.Forms.Button()
        Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
        Me.RadioStatus = New System.Windows.Forms.Label()
        Me.Product_InfoBox = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.ModelNumBox = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SerialBox = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.VersionBox = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.RadioTypeBox = New System.Windows.Forms.TextBox()
        Me.BandLabel = New System.Windows.Forms.Label()
        Me.BandBox = New System.Windows.Forms.TextBox()
        Me.BandFreqLabel = New System.Windows.Forms.Label()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.UnitIdText = New System.Windows.Forms.Label()
        Me.CompileDate = New System.Windows.Forms.Label()
        Me.LBL_TechSeries = New System.Windows.Forms.Label()
        Me.TXBX_TechSeries = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.ConfigFileText = New System.Windows.Forms.Label()
        Me.LBL_FileName = New System.Windows.Forms.Label()
        Me.LogoBox1 = New System.Windows.Forms.PictureBox()
        Me.TC_Interaction = New System.Windows.Forms.TabControl()
        Me.TerminalTab = New System.Windows.Forms.TabPage()
        Me.TP_Basic = New System.Windows.Forms.TabPage()
        Me.TP_Advanced = New System.Windows.Forms.TabPage()
        Me.TP_GXtab = New System.Windows.Forms.TabPage()
        Me.TP_PLtab = New System.Windows.Forms.TabPage()
        Me.SecurityTab = New System.Windows.Forms.TabPage()
        Me.TP_SCADA = New System.Windows.Forms.TabPage()
        Me.TP_Others = New System.Windows.Forms.TabPage()
        Me.TP_DART = New System.Windows.Forms.TabPage()
        Me.InteractionTab = New System.Windows.Forms.TabPage()
        Me.GB_FreqGroup = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ChannelNumber = New System.Windows.Forms.NumericUpDown()
        Me.FreqTree = New System.Windows.Forms.TreeView()
        Me.FreqRangeText = New System.Windows.Forms.Label()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.BandScopeButton = New System.Windows.Forms.Button()
        Me.Update1 = New System.Windows.Forms.CheckBox()
        Me.GB_OTAgroup = New System.Windows.Forms.GroupBox()
        Me.MYIDlabel = New System.Windows.Forms.Label()
        Me.MyIDBox = New System.Windows.Forms.MaskedTextBox()
        Me.TOIDlabel = New System.Windows.Forms.Label()
        Me.TOIDbox = New System.Windows.Forms.MaskedTextBox()
        Me.AddrMaskLabel = New System.Windows.Forms.Label()
        Me.AddrMask = New System.Windows.Forms.MaskedTextBox()
        Me.ListenIDlabel = New System.Windows.Forms.Label()
        Me.TB_ListenAddr = New System.Windows.Forms.MaskedTextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.RXallButton = New System.Windows.Forms.RadioButton()
        Me.RXmeButton = New System.Windows.Forms.RadioButton()
        Me.BCLcheck = New System.Windows.Forms.CheckBox()
        Me.GroupLabel = New System.Windows.Forms.Label()
        Me.GroupNum = New System.Windows.Forms.NumericUpDown()
        Me.Update2 = New System.Windows.Forms.CheckBox()
        Me.GB_SerialPortGroup = New System.Windows.Forms.GroupBox()
        Me.SerialBaudLabel = New System.Windows.Forms.Label()
        Me.Serial1BaudList = New System.Windows.Forms.ComboBox()
        Me.ParityLabel = New System.Windows.Forms.Label()
        Me.ComParity = New System.Windows.Forms.ComboBox()
        Me.DataBitsLabel = New System.Windows.Forms.Label()
        Me.NumDataBits = New System.Windows.Forms.NumericUpDown()
        Me.StopBitsLabel = New System.Windows.Forms.Label()
        Me.StopBitsUD = New System.Windows.Forms.NumericUpDown()
        Me.SerTimeoutLabel = New System.Windows.Forms.Label()
        Me.SerTimeout = New System.Windows.Forms.NumericUpDown()
        Me.SerTimeoutUnits = New System.Windows.Forms.Label()
        Me.CTSthrLabel = New System.Windows.Forms.Label()
        Me.CTSthresholdUD = New System.Windows.Forms.NumericUpDown()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.HW_Flow_Control = New System.Windows.Forms.CheckBox()
        Me.CharEcho = New System.Windows.Forms.CheckBox()
        Me.Update3 = New System.Windows.Forms.CheckBox()
        Me.GB_RepeaterGroup = New System.Windows.Forms.GroupBox()
        Me.RepeatEnable = New System.Windows.Forms.CheckBox()
        Me.SingleHopCB = New System.Windows.Forms.CheckBox()
        Me.RptDelayLabel = New System.Windows.Forms.Label()
        Me.RepeaterDelayUD = New System.Windows.Forms.NumericUpDown()
        Me.RepeatCaption = New System.Windows.Forms.Label()
        Me.RepeaterGrid = New System.Windows.Forms.DataGridView()
        Me.RepeaterWarningBox = New System.Windows.Forms.TextBox()
        Me.Update9 = New System.Windows.Forms.CheckBox()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.PNL_OTAbaud = New System.Windows.Forms.Panel()
        Me.OTAlabel = New System.Windows.Forms.Label()
        Me.OB_OTABaudList = New System.Windows.Forms.ComboBox()
        Me.MaxPacketLabel = New System.Windows.Forms.Label()
        Me.MaxPacket = New System.Windows.Forms.NumericUpDown()
        Me.RemoteAccessCheck = New System.Windows.Forms.CheckBox()
        Me.LBL_PriProtocol = New System.Windows.Forms.Label()
        Me.CB_PrimaryProtocol = New System.Windows.Forms.ComboBox()
        Me.LBL_AltProtocol = New System.Windows.Forms.Label()
        Me.CB_AlternateProtocol = New System.Windows.Forms.ComboBox()
        Me.UpdateOTA = New System.Windows.Forms.CheckBox()
        Me.PNL_RFpower = New System.Windows.Forms.Panel()
        Me.POlabel = New System.Windows.Forms.Label()
        Me.PowerOutputSetting = New System.Windows.Forms.NumericUpDown()
        Me.LEDlabel = New System.Windows.Forms.Label()
        Me.LEDcombo = New System.Windows.Forms.ComboBox()
        Me.SleepModeLabel = New System.Windows.Forms.Label()
        Me.CB_SleepModeListBox = New System.Windows.Forms.ComboBox()
        Me.CarrDetLabel = New System.Windows.Forms.Label()
        Me.CarrDetectLevel = New System.Windows.Forms.NumericUpDown()
        Me.IOModeLabel = New System.Windows.Forms.Label()
        Me.IOModeCombo = New System.Windows.Forms.ComboBox()
        Me.CDoperationLabel = New System.Windows.Forms.Label()
        Me.CDoperationCombo = New System.Windows.Forms.ComboBox()
        Me.Update4 = New System.Windows.Forms.CheckBox()
        Me.GB_GPSmodeGroup = New System.Windows.Forms.GroupBox()
        Me.GPSmode = New System.Windows.Forms.ComboBox()
        Me.Update10 = New System.Windows.Forms.CheckBox()
        Me.GB_GPSfunctionGroup = New System.Windows.Forms.GroupBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.WPLPrefix = New System.Windows.Forms.TextBox()
        Me.NMEAmessageLabel = New System.Windows.Forms.Label()
        Me.NMEArateUD = New System.Windows.Forms.NumericUpDown()
        Me.NMEAListBox = New System.Windows.Forms.CheckedListBox()
        Me.TXBX_NmeaMASK = New System.Windows.Forms.TextBox()
        Me.Update5 = New System.Windows.Forms.CheckBox()
        Me.GB_PositionGroup = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.TrigDXbox = New System.Windows.Forms.NumericUpDown()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.TrigSpeedUD = New System.Windows.Forms.NumericUpDown()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.ProxTrigger = New System.Windows.Forms.NumericUpDown()
        Me.DigInBox = New System.Windows.Forms.GroupBox()
        Me.TrigBitLbl = New System.Windows.Forms.Label()
        Me.In0List = New System.Windows.Forms.CheckedListBox()
        Me.In1text = New System.Windows.Forms.Label()
        Me.Trig1CLB = New System.Windows.Forms.CheckedListBox()
        Me.In2Text = New System.Windows.Forms.Label()
        Me.Trig2CLB = New System.Windows.Forms.CheckedListBox()
        Me.Update8 = New System.Windows.Forms.CheckBox()
        Me.GB_TDMAsettings = New System.Windows.Forms.GroupBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.SlotTimeBox = New System.Windows.Forms.NumericUpDown()
        Me.TDMAtimeLabel = New System.Windows.Forms.Label()
        Me.FrameTime = New System.Windows.Forms.NumericUpDown()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.TXrateUD = New System.Windows.Forms.NumericUpDown()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.IdleRate = New System.Windows.Forms.NumericUpDown()
        Me.SlotQtyCaption = New System.Windows.Forms.Label()
        Me.SlotQty = New System.Windows.Forms.NumericUpDown()
        Me.SlotNumLabel = New System.Windows.Forms.Label()
        Me.SlotNumber = New System.Windows.Forms.NumericUpDown()
        Me.DataMuteCheck = New System.Windows.Forms.CheckBox()
        Me.NoReportWarning = New System.Windows.Forms.Label()
        Me.Update6 = New System.Windows.Forms.CheckBox()
        Me.GB_PLGroupBox = New System.Windows.Forms.GroupBox()
        Me.ManDownGroup = New System.Windows.Forms.GroupBox()
        Me.ManDownEnabled = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.ManDownTimer = New System.Windows.Forms.NumericUpDown()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.OFFbutton = New System.Windows.Forms.Button()
        Me.UpdatePL1 = New System.Windows.Forms.CheckBox()
        Me.GB_EncryptionGroup = New System.Windows.Forms.GroupBox()
        Me.EncryptionLabel = New System.Windows.Forms.Label()
        Me.EncryptionDD = New System.Windows.Forms.ComboBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.KeyPhrase = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Update7 = New System.Windows.Forms.CheckBox()
        Me.GB_Paging = New System.Windows.Forms.GroupBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.CB_PgRate = New System.Windows.Forms.ComboBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.CB_PgDataFormat = New System.Windows.Forms.ComboBox()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.MTB_PgCC1 = New System.Windows.Forms.MaskedTextBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.MTB_PgCC2 = New System.Windows.Forms.MaskedTextBox()
        Me.RB_PgPMoff = New System.Windows.Forms.CheckBox()
        Me.UpdatePaging = New System.Windows.Forms.CheckBox()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.AdvancedLabel = New System.Windows.Forms.Label()
        Me.RetrieveGroup = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.PingGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.PingIDbox = New System.Windows.Forms.MaskedTextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PingButton = New System.Windows.Forms.Button()
        Me.PingResult = New System.Windows.Forms.TextBox()
        Me.Button12 = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.TestChannel = New System.Windows.Forms.NumericUpDown()
        Me.RXfreq = New System.Windows.Forms.Label()
        Me.TXfreq = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.LowButton = New System.Windows.Forms.Button()
        Me.MidButton = New System.Windows.Forms.Button()
        Me.UpperButton = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.CH4button = New System.Windows.Forms.Button()
        Me.Ch5button = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.FactoryBox = New System.Windows.Forms.GroupBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.CWbutton = New System.Windows.Forms.Button()
        Me.TXsquarebutton = New System.Windows.Forms.Button()
        Me.Button13 = New System.Windows.Forms.Button()
        Me.UnkeyButton = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.Button11 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Balance = New System.Windows.Forms.NumericUpDown()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.LowBalance = New System.Windows.Forms.NumericUpDown()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.HighBalance = New System.Windows.Forms.NumericUpDown()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.modulation = New System.Windows.Forms.NumericUpDown()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.FreqOffset = New System.Windows.Forms.NumericUpDown()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PowerCalibration = New System.Windows.Forms.NumericUpDown()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.CarrierDetectThreshold = New System.Windows.Forms.NumericUpDown()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.RSSIval = New System.Windows.Forms.TextBox()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.resetATCTButton = New System.Windows.Forms.Button()
        Me.atctFixTime = New System.Windows.Forms.TextBox()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.TerminalWindow = New UILibrary.ShellControl()
        Me.BUT_TM_PPP = New System.Windows.Forms.Button()
        Me.BUT_TM_ATVR = New System.Windows.Forms.Button()
        Me.BUT_TM_Exit = New System.Windows.Forms.Button()
        Me.BUT_TM_Paste = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.SplitContainer4 = New System.Windows.Forms.SplitContainer()
        Me.TextBoxCommchars = New System.Windows.Forms.TextBox()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.BUT_RR = New System.Windows.Forms.Button()
        Me.BUT_RT = New System.Windows.Forms.Button()
        Me.BUT_RX = New System.Windows.Forms.Button()
        Me.SourceID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DestinationID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Timer_Comm = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.BERTtimer = New System.Windows.Forms.Timer(Me.components)
        Me.FreqCMS = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ColorDialog1 = New System.Windows.Forms.ColorDialog()
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.MenuStrip2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.Communications.SuspendLayout()
        CType(Me.COMbits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StopUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ButtonBox.SuspendLayout()
        Me.Product_InfoBox.SuspendLayout()
        CType(Me.LogoBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TC_Interaction.SuspendLayout()
        Me.TerminalTab.SuspendLayout()
        Me.TP_Basic.SuspendLayout()
        Me.TP_Advanced.SuspendLayout()
        Me.TP_GXtab.SuspendLayout()
        Me.TP_PLtab.SuspendLayout()
        Me.SecurityTab.SuspendLayout()
        Me.TP_SCADA.SuspendLayout()
        Me.TP_Others.SuspendLayout()
        Me.TP_DART.SuspendLayout()
        Me.InteractionTab.SuspendLayout()
        Me.GB_FreqGroup.SuspendLayout()
        CType(Me.ChannelNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_OTAgroup.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.GroupNum, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_SerialPortGroup.SuspendLayout()
        CType(Me.NumDataBits, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StopBitsUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SerTimeout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CTSthresholdUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_RepeaterGroup.SuspendLayout()
        CType(Me.RepeaterDelayUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepeaterGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_OTAbaud.SuspendLayout()
        CType(Me.MaxPacket, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PNL_RFpower.SuspendLayout()
        CType(Me.PowerOutputSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrDetectLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_GPSmodeGroup.SuspendLayout()
        Me.GB_GPSfunctionGroup.SuspendLayout()
        CType(Me.NMEArateUD, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PositionGroup.SuspendLayout()
        CType(Me.TrigDXbox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrigSpeedUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProxTrigger, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.DigInBox.SuspendLayout()
        Me.GB_TDMAsettings.SuspendLayout()
        CType(Me.SlotTimeBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FrameTime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TXrateUD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IdleRate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SlotQty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SlotNumber, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_PLGroupBox.SuspendLayout()
        Me.ManDownGroup.SuspendLayout()
        CType(Me.ManDownTimer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_EncryptionGroup.SuspendLayout()
        Me.GB_Paging.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.RetrieveGroup.SuspendLayout()
        Me.PingGroupBox.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.TestChannel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FactoryBox.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.Balance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LowBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HighBalance, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.modulation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FreqOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PowerCalibration, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CarrierDetectThreshold, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer4.Panel1.SuspendLayout()
        Me.SplitContainer4.Panel2.SuspendLayout()
        Me.SplitContainer4.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip2
        '
        Me.MenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ViewMenuItem, Me.ToolStripMenuItem11, Me.TimeLabel, Me.QueueSize})
        Me.MenuStrip2.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip2.Name = "MenuStrip2"
        Me.MenuStrip2.Size = New System.Drawing.Size(1000, 24)
        Me.MenuStrip2.TabIndex = 0
        Me.MenuStrip2.Text = "MenuStrip2"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem2, Me.ToolStripMenuItem3, Me.SettingComparisonMenuItem, Me.WMXMenuItem, Me.ToolStripMenuItem5, Me.FileToolStripMenuItem, Me.ToolStripMenuItem6})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Text = "&File"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Text = "&Load Radio Setup..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Text = "&Save Radio Setup..."
        '
        'SettingComparisonMenuItem
        '
        Me.SettingComparisonMenuItem.Name = "SettingComparisonMenuItem"
        Me.SettingComparisonMenuItem.Text = "&Compare Radio Setup..."
        '
        'WMXMenuItem
        '
        Me.WMXMenuItem.Name = "WMXMenuItem"
        Me.WMXMenuItem.Text = "&WMX Messages..."
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Text = "&Update Firmware..."
        '
        'FileToolStripMenuItem
        '
        Me.FileToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.LoadRadioSetupToolStripMenuItem, Me.SaveRadioSetupToolStripMenuItem, Me.WMXToolStripMenuItem, Me.UpdateFirmwareToolStripMenuItem, Me.ExitToolStripMenuItem})
        Me.FileToolStripMenuItem.Name = "FileToolStripMenuItem"
        Me.FileToolStripMenuItem.Text = "&More"
        '
        'LoadRadioSetupToolStripMenuItem
        '
        Me.LoadRadioSetupToolStripMenuItem.Name = "LoadRadioSetupToolStripMenuItem"
        Me.LoadRadioSetupToolStripMenuItem.Text = "Load Radio Setup"
        '
        'SaveRadioSetupToolStripMenuItem
        '
        Me.SaveRadioSetupToolStripMenuItem.Name = "SaveRadioSetupToolStripMenuItem"
        Me.SaveRadioSetupToolStripMenuItem.Text = "Save Radio Setup (.rdax)..."
        '
        'WMXToolStripMenuItem
        '
        Me.WMXToolStripMenuItem.Name = "WMXToolStripMenuItem"
        Me.WMXToolStripMenuItem.Text = "WMX"
        '
        'UpdateFirmwareToolStripMenuItem
        '
        Me.UpdateFirmwareToolStripMenuItem.Name = "UpdateFirmwareToolStripMenuItem"
        Me.UpdateFirmwareToolStripMenuItem.Text = "Update Firmware"
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Text = "Exit"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Text = "E&xit"
        '
        'ViewMenuItem
        '
        Me.ViewMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem8, Me.ToolStripMenuItem9, Me.ToolStripMenuItem10, Me.TechTableToolStripMenuItem, Me.DARTTestToolStripMenuItem, Me.CommTerminalWindowToolStripMenuItem, Me.LogFileManagerToolStripMenuItem, Me.DisplayParserTSMI, Me.BERTToolStripMenuItem, Me.TerminalColorControls, Me.ViewToolStripMenuItem})
        Me.ViewMenuItem.Name = "ViewMenuItem"
        Me.ViewMenuItem.Text = "&View"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Text = "&Basic"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Text = "&Expert"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Text = "My &IP Addresses"
        '
        'TechTableToolStripMenuItem
        '
        Me.TechTableToolStripMenuItem.Name = "TechTableToolStripMenuItem"
        Me.TechTableToolStripMenuItem.Text = "&Tech Table"
        '
        'DARTTestToolStripMenuItem
        '
        Me.DARTTestToolStripMenuItem.Name = "DARTTestToolStripMenuItem"
        Me.DARTTestToolStripMenuItem.Text = "&DART Test"
        '
        'CommTerminalWindowToolStripMenuItem
        '
        Me.CommTerminalWindowToolStripMenuItem.Name = "CommTerminalWindowToolStripMenuItem"
        Me.CommTerminalWindowToolStripMenuItem.Text = "&Comm Terminal Window"
        '
        'LogFileManagerToolStripMenuItem
        '
        Me.LogFileManagerToolStripMenuItem.Name = "LogFileManagerToolStripMenuItem"
        Me.LogFileManagerToolStripMenuItem.Text = "&Log File Manager"
        '
        'DisplayParserTSMI
        '
        Me.DisplayParserTSMI.Name = "DisplayParserTSMI"
        Me.DisplayParserTSMI.Text = "Display &Parser"
        '
        'BERTToolStripMenuItem
        '
        Me.BERTToolStripMenuItem.Name = "BERTToolStripMenuItem"
        Me.BERTToolStripMenuItem.Text = "BE&RT"
        '
        'TerminalColorControls
        '
        Me.TerminalColorControls.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BackgroundToolStripMenuItem, Me.TextToolStripMenuItem})
        Me.TerminalColorControls.Name = "TerminalColorControls"
        Me.TerminalColorControls.Text = "Terminal C&olors"
        '
        'BackgroundToolStripMenuItem
        '
        Me.BackgroundToolStripMenuItem.Name = "BackgroundToolStripMenuItem"
        Me.BackgroundToolStripMenuItem.Text = "&Background..."
        '
        'TextToolStripMenuItem
        '
        Me.TextToolStripMenuItem.Name = "TextToolStripMenuItem"
        Me.TextToolStripMenuItem.Text = "&Text..."
        '
        'ViewToolStripMenuItem
        '
        Me.ViewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.BasicToolStripMenuItem, Me.ExpertToolStripMenuItem, Me.MyIPAddressToolStripMenuItem})
        Me.ViewToolStripMenuItem.Name = "ViewToolStripMenuItem"
        Me.ViewToolStripMenuItem.Text = "&More"
        '
        'BasicToolStripMenuItem
        '
        Me.BasicToolStripMenuItem.Name = "BasicToolStripMenuItem"
        Me.BasicToolStripMenuItem.Text = "Basic"
        '
        'ExpertToolStripMenuItem
        '
        Me.ExpertToolStripMenuItem.Name = "ExpertToolStripMenuItem"
        Me.ExpertToolStripMenuItem.Text = "Expert"
        '
        'MyIPAddressToolStripMenuItem
        '
        Me.MyIPAddressToolStripMenuItem.Name = "MyIPAddressToolStripMenuItem"
        Me.MyIPAddressToolStripMenuItem.Text = "My IP Address"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.HelpContentsMenuItem, Me.ToolStripSeparator1, Me.ToolStripMenuItem14, Me.HelpToolStripMenuItem})
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Text = "&Help"
        '
        'HelpContentsMenuItem
        '
        Me.HelpContentsMenuItem.Name = "HelpContentsMenuItem"
        Me.HelpContentsMenuItem.Text = "&Contents"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Text = "&About..."
        '
        'HelpToolStripMenuItem
        '
        Me.HelpToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContentsToolStripMenuItem, Me.IndexToolStripMenuItem, Me.toolStripSeparator5, Me.AboutToolStripMenuItem})
        Me.HelpToolStripMenuItem.Name = "HelpToolStripMenuItem"
        Me.HelpToolStripMenuItem.Text = "&More"
        '
        'ContentsToolStripMenuItem
        '
        Me.ContentsToolStripMenuItem.Name = "ContentsToolStripMenuItem"
        Me.ContentsToolStripMenuItem.Text = "Contents"
        '
        'IndexToolStripMenuItem
        '
        Me.IndexToolStripMenuItem.Name = "IndexToolStripMenuItem"
        Me.IndexToolStripMenuItem.Text = "Index"
        '
        'toolStripSeparator5
        '
        Me.toolStripSeparator5.Name = "toolStripSeparator5"
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Text = "About"
        '
        'TimeLabel
        '
        Me.TimeLabel.Name = "TimeLabel"
        Me.TimeLabel.ReadOnly = True
        Me.TimeLabel.Size = New System.Drawing.Size(60, 20)
        Me.TimeLabel.Text = "00:00:00"
        '
        'QueueSize
        '
        Me.QueueSize.Name = "QueueSize"
        Me.QueueSize.ReadOnly = True
        Me.QueueSize.Size = New System.Drawing.Size(40, 20)
        Me.QueueSize.Text = "0"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.StatusTextTop)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 27)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(580, 44)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Status"
        '
        'StatusTextTop
        '
        Me.StatusTextTop.AutoSize = True
        Me.StatusTextTop.Location = New System.Drawing.Point(250, 18)
        Me.StatusTextTop.Name = "StatusTextTop"
        Me.StatusTextTop.Size = New System.Drawing.Size(0, 13)
        Me.StatusTextTop.TabIndex = 0
        '
        'Communications
        '
        Me.Communications.Controls.Add(Me.Label5)
        Me.Communications.Controls.Add(Me.Label30)
        Me.Communications.Controls.Add(Me.Label42)
        Me.Communications.Controls.Add(Me.Label44)
        Me.Communications.Controls.Add(Me.ComPortList)
        Me.Communications.Controls.Add(Me.COMBaudBox)
        Me.Communications.Controls.Add(Me.COMbits)
        Me.Communications.Controls.Add(Me.ParityCombo)
        Me.Communications.Controls.Add(Me.StopUD)
        Me.Communications.Controls.Add(Me.TB_IO_CD)
        Me.Communications.Controls.Add(Me.TB_IO_CTS)
        Me.Communications.Controls.Add(Me.TB_IO_DSR)
        Me.Communications.Controls.Add(Me.RefComListBut)
        Me.Communications.Controls.Add(Me.OnLineButton)
        Me.Communications.Controls.Add(Me.DiscoverButton)
        Me.Communications.Controls.Add(Me.CB_DTROn)
        Me.Communications.Controls.Add(Me.CB_RTSOn)
        Me.Communications.Location = New System.Drawing.Point(12, 73)
        Me.Communications.Name = "Communications"
        Me.Communications.Size = New System.Drawing.Size(580, 100)
        Me.Communications.TabIndex = 1
        Me.Communications.TabStop = False
        Me.Communications.Text = "Communications"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(148, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(57, 13)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "Baud Rate"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(224, 16)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 13)
        Me.Label30.TabIndex = 1
        Me.Label30.Text = "Data Bits"
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(290, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(39, 13)
        Me.Label42.TabIndex = 2
        Me.Label42.Text = "Parity"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(342, 16)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(57, 13)
        Me.Label44.TabIndex = 3
        Me.Label44.Text = "Stop Bits"
        '
        'ComPortList
        '
        Me.ComPortList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComPortList.FormattingEnabled = True
        Me.ComPortList.Location = New System.Drawing.Point(10, 32)
        Me.ComPortList.Name = "ComPortList"
        Me.ComPortList.Size = New System.Drawing.Size(110, 21)
        Me.ComPortList.TabIndex = 4
        '
        'COMBaudBox
        '
        Me.COMBaudBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.COMBaudBox.FormattingEnabled = True
        Me.COMBaudBox.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "19200", "38400", "57600", "115200"})
        Me.COMBaudBox.Location = New System.Drawing.Point(135, 32)
        Me.COMBaudBox.Name = "COMBaudBox"
        Me.COMBaudBox.Size = New System.Drawing.Size(80, 21)
        Me.COMBaudBox.TabIndex = 5
        '
        'COMbits
        '
        Me.COMbits.Location = New System.Drawing.Point(228, 32)
        Me.COMbits.Name = "COMbits"
        Me.COMbits.Size = New System.Drawing.Size(45, 20)
        Me.COMbits.TabIndex = 6
        '
        'ParityCombo
        '
        Me.ParityCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ParityCombo.FormattingEnabled = True
        Me.ParityCombo.Items.AddRange(New Object() {"N", "O", "E", "M", "S"})
        Me.ParityCombo.Location = New System.Drawing.Point(286, 32)
        Me.ParityCombo.Name = "ParityCombo"
        Me.ParityCombo.Size = New System.Drawing.Size(45, 21)
        Me.ParityCombo.TabIndex = 7
        '
        'StopUD
        '
        Me.StopUD.Location = New System.Drawing.Point(344, 32)
        Me.StopUD.Name = "StopUD"
        Me.StopUD.Size = New System.Drawing.Size(45, 20)
        Me.StopUD.TabIndex = 8
        '
        'TB_IO_CD
        '
        Me.TB_IO_CD.BackColor = System.Drawing.Color.Gray
        Me.TB_IO_CD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_IO_CD.ForeColor = System.Drawing.Color.White
        Me.TB_IO_CD.Location = New System.Drawing.Point(420, 32)
        Me.TB_IO_CD.Name = "TB_IO_CD"
        Me.TB_IO_CD.Size = New System.Drawing.Size(40, 20)
        Me.TB_IO_CD.TabIndex = 9
        Me.TB_IO_CD.Text = "CD"
        Me.TB_IO_CD.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_IO_CTS
        '
        Me.TB_IO_CTS.BackColor = System.Drawing.Color.Gray
        Me.TB_IO_CTS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_IO_CTS.ForeColor = System.Drawing.Color.White
        Me.TB_IO_CTS.Location = New System.Drawing.Point(465, 32)
        Me.TB_IO_CTS.Name = "TB_IO_CTS"
        Me.TB_IO_CTS.Size = New System.Drawing.Size(40, 20)
        Me.TB_IO_CTS.TabIndex = 10
        Me.TB_IO_CTS.Text = "CTS"
        Me.TB_IO_CTS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_IO_DSR
        '
        Me.TB_IO_DSR.BackColor = System.Drawing.Color.Gray
        Me.TB_IO_DSR.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TB_IO_DSR.ForeColor = System.Drawing.Color.White
        Me.TB_IO_DSR.Location = New System.Drawing.Point(510, 32)
        Me.TB_IO_DSR.Name = "TB_IO_DSR"
        Me.TB_IO_DSR.Size = New System.Drawing.Size(40, 20)
        Me.TB_IO_DSR.TabIndex = 11
        Me.TB_IO_DSR.Text = "DSR"
        Me.TB_IO_DSR.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RefComListBut
        '
        Me.RefComListBut.Location = New System.Drawing.Point(10, 64)
        Me.RefComListBut.Name = "RefComListBut"
        Me.RefComListBut.Size = New System.Drawing.Size(110, 25)
        Me.RefComListBut.TabIndex = 12
        Me.RefComListBut.Text = "Refresh Ports"
        Me.RefComListBut.UseVisualStyleBackColor = True
        '
        'OnLineButton
        '
        Me.OnLineButton.Location = New System.Drawing.Point(135, 64)
        Me.OnLineButton.Name = "OnLineButton"
        Me.OnLineButton.Size = New System.Drawing.Size(110, 25)
        Me.OnLineButton.TabIndex = 13
        Me.OnLineButton.Text = "Open COM"
        Me.OnLineButton.UseVisualStyleBackColor = True
        '
        'DiscoverButton
        '
        Me.DiscoverButton.Location = New System.Drawing.Point(260, 64)
        Me.DiscoverButton.Name = "DiscoverButton"
        Me.DiscoverButton.Size = New System.Drawing.Size(130, 25)
        Me.DiscoverButton.TabIndex = 14
        Me.DiscoverButton.Text = "Discover Radio"
        Me.DiscoverButton.UseVisualStyleBackColor = True
        '
        'CB_DTROn
        '
        Me.CB_DTROn.AutoSize = True
        Me.CB_DTROn.Location = New System.Drawing.Point(420, 68)
        Me.CB_DTROn.Name = "CB_DTROn"
        Me.CB_DTROn.Size = New System.Drawing.Size(42, 17)
        Me.CB_DTROn.TabIndex = 15
        Me.CB_DTROn.Text = "DTR"
        Me.CB_DTROn.UseVisualStyleBackColor = True
        '
        'CB_RTSOn
        '
        Me.CB_RTSOn.AutoSize = True
        Me.CB_RTSOn.Location = New System.Drawing.Point(480, 68)
        Me.CB_RTSOn.Name = "CB_RTSOn"
        Me.CB_RTSOn.Size = New System.Drawing.Size(42, 17)
        Me.CB_RTSOn.TabIndex = 16
        Me.CB_RTSOn.Text = "RTS"
        Me.CB_RTSOn.UseVisualStyleBackColor = True
        '
        'ButtonBox
        '
        Me.ButtonBox.Controls.Add(Me.ReadButton)
        Me.ButtonBox.Controls.Add(Me.WriteButton)
        Me.ButtonBox.Controls.Add(Me.StoreAllBut)
        Me.ButtonBox.Controls.Add(Me.ClearUpdates)
        Me.ButtonBox.Controls.Add(Me.Butt_Defaults)
        Me.ButtonBox.Controls.Add(Me.ProgressBar2)
        Me.ButtonBox.Controls.Add(Me.RadioStatus)
        Me.ButtonBox.Location = New System.Drawing.Point(600, 27)
        Me.ButtonBox.Name = "ButtonBox"
        Me.ButtonBox.Size = New System.Drawing.Size(388, 146)
        Me.ButtonBox.TabIndex = 2
        Me.ButtonBox.TabStop = False
        Me.ButtonBox.Text = "Radio"
        '
        'ReadButton
        '
        Me.ReadButton.Location = New System.Drawing.Point(10, 20)
        Me.ReadButton.Name = "ReadButton"
        Me.ReadButton.Size = New System.Drawing.Size(115, 28)
        Me.ReadButton.TabIndex = 0
        Me.ReadButton.Text = "Read Radio"
        Me.ReadButton.UseVisualStyleBackColor = True
        '
        'WriteButton
        '
        Me.WriteButton.Location = New System.Drawing.Point(136, 20)
        Me.WriteButton.Name = "WriteButton"
        Me.WriteButton.Size = New System.Drawing.Size(115, 28)
        Me.WriteButton.TabIndex = 1
        Me.WriteButton.Text = "Write Changes"
        Me.WriteButton.UseVisualStyleBackColor = True
        '
        'StoreAllBut
        '
        Me.StoreAllBut.Location = New System.Drawing.Point(262, 20)
        Me.StoreAllBut.Name = "StoreAllBut"
        Me.StoreAllBut.Size = New System.Drawing.Size(115, 28)
        Me.StoreAllBut.TabIndex = 2
        Me.StoreAllBut.Text = "Select All"
        Me.StoreAllBut.UseVisualStyleBackColor = True
        '
        'ClearUpdates
        '
        Me.ClearUpdates.Location = New System.Drawing.Point(10, 54)
        Me.ClearUpdates.Name = "ClearUpdates"
        Me.ClearUpdates.Size = New System.Drawing.Size(115, 28)
        Me.ClearUpdates.TabIndex = 3
        Me.ClearUpdates.Text = "Clear Updates"
        Me.ClearUpdates.UseVisualStyleBackColor = True
        '
        'Butt_Defaults
        '
        Me.Butt_Defaults.Location = New System.Drawing.Point(136, 54)
        Me.Butt_Defaults.Name = "Butt_Defaults"
        Me.Butt_Defaults.Size = New System.Drawing.Size(115, 28)
        Me.Butt_Defaults.TabIndex = 4
        Me.Butt_Defaults.Text = "Defaults"
        Me.Butt_Defaults.UseVisualStyleBackColor = True
        '
        'ProgressBar2
        '
        Me.ProgressBar2.Location = New System.Drawing.Point(10, 92)
        Me.ProgressBar2.Name = "ProgressBar2"
        Me.ProgressBar2.Size = New System.Drawing.Size(367, 16)
        Me.ProgressBar2.TabIndex = 5
        '
        'RadioStatus
        '
        Me.RadioStatus.AutoSize = True
        Me.RadioStatus.Location = New System.Drawing.Point(10, 118)
        Me.RadioStatus.Name = "RadioStatus"
        Me.RadioStatus.Size = New System.Drawing.Size(93, 13)
        Me.RadioStatus.TabIndex = 6
        Me.RadioStatus.Text = "Radio: Off-Line"
        '
        'Product_InfoBox
        '
        Me.Product_InfoBox.Controls.Add(Me.Label2)
        Me.Product_InfoBox.Controls.Add(Me.ModelNumBox)
        Me.Product_InfoBox.Controls.Add(Me.Label4)
        Me.Product_InfoBox.Controls.Add(Me.SerialBox)
        Me.Product_InfoBox.Controls.Add(Me.Label3)
        Me.Product_InfoBox.Controls.Add(Me.VersionBox)
        Me.Product_InfoBox.Controls.Add(Me.Label7)
        Me.Product_InfoBox.Controls.Add(Me.RadioTypeBox)
        Me.Product_InfoBox.Controls.Add(Me.BandLabel)
        Me.Product_InfoBox.Controls.Add(Me.BandBox)
        Me.Product_InfoBox.Controls.Add(Me.BandFreqLabel)
        Me.Product_InfoBox.Controls.Add(Me.Label43)
        Me.Product_InfoBox.Controls.Add(Me.UnitIdText)
        Me.Product_InfoBox.Controls.Add(Me.CompileDate)
        Me.Product_InfoBox.Controls.Add(Me.LBL_TechSeries)
        Me.Product_InfoBox.Controls.Add(Me.TXBX_TechSeries)
        Me.Product_InfoBox.Controls.Add(Me.Label6)
        Me.Product_InfoBox.Controls.Add(Me.ConfigFileText)
        Me.Product_InfoBox.Controls.Add(Me.LBL_FileName)
        Me.Product_InfoBox.Location = New System.Drawing.Point(12, 176)
        Me.Product_InfoBox.Name = "Product_InfoBox"
        Me.Product_InfoBox.Size = New System.Drawing.Size(780, 68)
        Me.Product_InfoBox.TabIndex = 3
        Me.Product_InfoBox.TabStop = False
        Me.Product_InfoBox.Text = "Product Information"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 21)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(33, 13)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Model"
        '
        'ModelNumBox
        '
        Me.ModelNumBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ModelNumBox.FormattingEnabled = True
        Me.ModelNumBox.Location = New System.Drawing.Point(50, 18)
        Me.ModelNumBox.Name = "ModelNumBox"
        Me.ModelNumBox.Size = New System.Drawing.Size(100, 21)
        Me.ModelNumBox.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(160, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(51, 13)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Serial #"
        '
        'SerialBox
        '
        Me.SerialBox.Location = New System.Drawing.Point(210, 18)
        Me.SerialBox.Name = "SerialBox"
        Me.SerialBox.ReadOnly = True
        Me.SerialBox.Size = New System.Drawing.Size(80, 20)
        Me.SerialBox.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(300, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(51, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Firmware"
        '
        'VersionBox
        '
        Me.VersionBox.Location = New System.Drawing.Point(356, 18)
        Me.VersionBox.Name = "VersionBox"
        Me.VersionBox.ReadOnly = True
        Me.VersionBox.Size = New System.Drawing.Size(60, 20)
        Me.VersionBox.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(426, 21)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Type"
        '
        'RadioTypeBox
        '
        Me.RadioTypeBox.Location = New System.Drawing.Point(462, 18)
        Me.RadioTypeBox.Name = "RadioTypeBox"
        Me.RadioTypeBox.ReadOnly = True
        Me.RadioTypeBox.Size = New System.Drawing.Size(110, 20)
        Me.RadioTypeBox.TabIndex = 7
        '
        'BandLabel
        '
        Me.BandLabel.AutoSize = True
        Me.BandLabel.Location = New System.Drawing.Point(582, 21)
        Me.BandLabel.Name = "BandLabel"
        Me.BandLabel.Size = New System.Drawing.Size(27, 13)
        Me.BandLabel.TabIndex = 8
        Me.BandLabel.Text = "Band"
        '
        'BandBox
        '
        Me.BandBox.Location = New System.Drawing.Point(618, 18)
        Me.BandBox.Name = "BandBox"
        Me.BandBox.ReadOnly = True
        Me.BandBox.Size = New System.Drawing.Size(60, 20)
        Me.BandBox.TabIndex = 9
        '
        'BandFreqLabel
        '
        Me.BandFreqLabel.AutoSize = True
        Me.BandFreqLabel.Location = New System.Drawing.Point(686, 21)
        Me.BandFreqLabel.Name = "BandFreqLabel"
        Me.BandFreqLabel.Size = New System.Drawing.Size(0, 13)
        Me.BandFreqLabel.TabIndex = 10
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(8, 46)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(45, 13)
        Me.Label43.TabIndex = 11
        Me.Label43.Text = "Unit ID"
        '
        'UnitIdText
        '
        Me.UnitIdText.AutoSize = True
        Me.UnitIdText.Location = New System.Drawing.Point(56, 46)
        Me.UnitIdText.Name = "UnitIdText"
        Me.UnitIdText.Size = New System.Drawing.Size(0, 13)
        Me.UnitIdText.TabIndex = 12
        '
        'CompileDate
        '
        Me.CompileDate.AutoSize = True
        Me.CompileDate.Location = New System.Drawing.Point(160, 46)
        Me.CompileDate.Name = "CompileDate"
        Me.CompileDate.Size = New System.Drawing.Size(0, 13)
        Me.CompileDate.TabIndex = 13
        '
        'LBL_TechSeries
        '
        Me.LBL_TechSeries.AutoSize = True
        Me.LBL_TechSeries.Location = New System.Drawing.Point(300, 46)
        Me.LBL_TechSeries.Name = "LBL_TechSeries"
        Me.LBL_TechSeries.Size = New System.Drawing.Size(69, 13)
        Me.LBL_TechSeries.TabIndex = 14
        Me.LBL_TechSeries.Text = "Tech Series"
        Me.LBL_TechSeries.Visible = False
        '
        'TXBX_TechSeries
        '
        Me.TXBX_TechSeries.Location = New System.Drawing.Point(370, 43)
        Me.TXBX_TechSeries.Name = "TXBX_TechSeries"
        Me.TXBX_TechSeries.ReadOnly = True
        Me.TXBX_TechSeries.Size = New System.Drawing.Size(100, 20)
        Me.TXBX_TechSeries.TabIndex = 15
        Me.TXBX_TechSeries.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(480, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(75, 13)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "Config File:"
        '
        'ConfigFileText
        '
        Me.ConfigFileText.AutoSize = True
        Me.ConfigFileText.Location = New System.Drawing.Point(546, 46)
        Me.ConfigFileText.Name = "ConfigFileText"
        Me.ConfigFileText.Size = New System.Drawing.Size(27, 13)
        Me.ConfigFileText.TabIndex = 17
        Me.ConfigFileText.Text = "None"
        '
        'LBL_FileName
        '
        Me.LBL_FileName.AutoSize = True
        Me.LBL_FileName.Location = New System.Drawing.Point(620, 46)
        Me.LBL_FileName.Name = "LBL_FileName"
        Me.LBL_FileName.Size = New System.Drawing.Size(0, 13)
        Me.LBL_FileName.TabIndex = 18
        '
        'LogoBox1
        '
        Me.LogoBox1.Image = Global.RadioManager.My.Resources.Resources.Logo
        Me.LogoBox1.Location = New System.Drawing.Point(800, 176)
        Me.LogoBox1.Name = "LogoBox1"
        Me.LogoBox1.Size = New System.Drawing.Size(188, 68)
        Me.LogoBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.LogoBox1.TabIndex = 4
        Me.LogoBox1.TabStop = False
        '
        'TC_Interaction
        '
        Me.TC_Interaction.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TC_Interaction.Controls.Add(Me.TerminalTab)
        Me.TC_Interaction.Controls.Add(Me.TP_Basic)
        Me.TC_Interaction.Controls.Add(Me.TP_Advanced)
        Me.TC_Interaction.Controls.Add(Me.TP_GXtab)
        Me.TC_Interaction.Controls.Add(Me.TP_PLtab)
        Me.TC_Interaction.Controls.Add(Me.SecurityTab)
        Me.TC_Interaction.Controls.Add(Me.TP_SCADA)
        Me.TC_Interaction.Controls.Add(Me.TP_Others)
        Me.TC_Interaction.Controls.Add(Me.TP_DART)
        Me.TC_Interaction.Controls.Add(Me.InteractionTab)
        Me.TC_Interaction.Location = New System.Drawing.Point(12, 250)
        Me.TC_Interaction.Name = "TC_Interaction"
        Me.TC_Interaction.SelectedIndex = 0
        Me.TC_Interaction.Size = New System.Drawing.Size(976, 440)
        Me.TC_Interaction.TabIndex = 5
        '
        'TerminalTab
        '
        Me.TerminalTab.Controls.Add(Me.SplitContainer1)
        Me.TerminalTab.Location = New System.Drawing.Point(4, 22)
        Me.TerminalTab.Name = "TerminalTab"
        Me.TerminalTab.Padding = New System.Windows.Forms.Padding(3)
        Me.TerminalTab.Size = New System.Drawing.Size(968, 414)
        Me.TerminalTab.TabIndex = 0
        Me.TerminalTab.Text = "Terminal"
        Me.TerminalTab.UseVisualStyleBackColor = True
        '
        'TP_Basic
        '
        Me.TP_Basic.Controls.Add(Me.GB_FreqGroup)
        Me.TP_Basic.Controls.Add(Me.GB_OTAgroup)
        Me.TP_Basic.Controls.Add(Me.GB_SerialPortGroup)
        Me.TP_Basic.Controls.Add(Me.GB_RepeaterGroup)
        Me.TP_Basic.Location = New System.Drawing.Point(4, 22)
        Me.TP_Basic.Name = "TP_Basic"
        Me.TP_Basic.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Basic.Size = New System.Drawing.Size(968, 414)
        Me.TP_Basic.TabIndex = 1
        Me.TP_Basic.Text = "Basic"
        Me.TP_Basic.UseVisualStyleBackColor = True
        '
        'TP_Advanced
        '
        Me.TP_Advanced.Controls.Add(Me.Label27)
        Me.TP_Advanced.Controls.Add(Me.PNL_OTAbaud)
        Me.TP_Advanced.Controls.Add(Me.PNL_RFpower)
        Me.TP_Advanced.Location = New System.Drawing.Point(4, 22)
        Me.TP_Advanced.Name = "TP_Advanced"
        Me.TP_Advanced.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Advanced.Size = New System.Drawing.Size(968, 414)
        Me.TP_Advanced.TabIndex = 2
        Me.TP_Advanced.Text = "Advanced"
        Me.TP_Advanced.UseVisualStyleBackColor = True
        '
        'TP_GXtab
        '
        Me.TP_GXtab.Controls.Add(Me.GB_GPSmodeGroup)
        Me.TP_GXtab.Controls.Add(Me.GB_GPSfunctionGroup)
        Me.TP_GXtab.Controls.Add(Me.GB_PositionGroup)
        Me.TP_GXtab.Controls.Add(Me.GB_TDMAsettings)
        Me.TP_GXtab.Location = New System.Drawing.Point(4, 22)
        Me.TP_GXtab.Name = "TP_GXtab"
        Me.TP_GXtab.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_GXtab.Size = New System.Drawing.Size(968, 414)
        Me.TP_GXtab.TabIndex = 3
        Me.TP_GXtab.Text = "GPS"
        Me.TP_GXtab.UseVisualStyleBackColor = True
        '
        'TP_PLtab
        '
        Me.TP_PLtab.Location = New System.Drawing.Point(4, 22)
        Me.TP_PLtab.Name = "TP_PLtab"
        Me.TP_PLtab.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_PLtab.Size = New System.Drawing.Size(968, 414)
        Me.TP_PLtab.TabIndex = 4
        Me.TP_PLtab.Text = "Personal Locator"
        Me.TP_PLtab.UseVisualStyleBackColor = True
        '
        'SecurityTab
        '
        Me.SecurityTab.Controls.Add(Me.GB_EncryptionGroup)
        Me.SecurityTab.Controls.Add(Me.GB_PLGroupBox)
        Me.SecurityTab.Location = New System.Drawing.Point(4, 22)
        Me.SecurityTab.Name = "SecurityTab"
        Me.SecurityTab.Padding = New System.Windows.Forms.Padding(3)
        Me.SecurityTab.Size = New System.Drawing.Size(968, 414)
        Me.SecurityTab.TabIndex = 5
        Me.SecurityTab.Text = "Security"
        Me.SecurityTab.UseVisualStyleBackColor = True
        '
        'TP_SCADA
        '
        Me.TP_SCADA.Location = New System.Drawing.Point(4, 22)
        Me.TP_SCADA.Name = "TP_SCADA"
        Me.TP_SCADA.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_SCADA.Size = New System.Drawing.Size(968, 414)
        Me.TP_SCADA.TabIndex = 6
        Me.TP_SCADA.Text = "SCADA"
        Me.TP_SCADA.UseVisualStyleBackColor = True
        '
        'TP_Others
        '
        Me.TP_Others.Controls.Add(Me.GB_Paging)
        Me.TP_Others.Location = New System.Drawing.Point(4, 22)
        Me.TP_Others.Name = "TP_Others"
        Me.TP_Others.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_Others.Size = New System.Drawing.Size(968, 414)
        Me.TP_Others.TabIndex = 7
        Me.TP_Others.Text = "Others"
        Me.TP_Others.UseVisualStyleBackColor = True
        '
        'TP_DART
        '
        Me.TP_DART.Controls.Add(Me.SplitContainer2)
        Me.TP_DART.Location = New System.Drawing.Point(4, 22)
        Me.TP_DART.Name = "TP_DART"
        Me.TP_DART.Padding = New System.Windows.Forms.Padding(3)
        Me.TP_DART.Size = New System.Drawing.Size(968, 414)
        Me.TP_DART.TabIndex = 8
        Me.TP_DART.Text = "DART"
        Me.TP_DART.UseVisualStyleBackColor = True
        '
        'InteractionTab
        '
        Me.InteractionTab.Controls.Add(Me.AdvancedLabel)
        Me.InteractionTab.Controls.Add(Me.RetrieveGroup)
        Me.InteractionTab.Controls.Add(Me.PingGroupBox)
        Me.InteractionTab.Controls.Add(Me.Button12)
        Me.InteractionTab.Controls.Add(Me.GroupBox1)
        Me.InteractionTab.Controls.Add(Me.FactoryBox)
        Me.InteractionTab.Location = New System.Drawing.Point(4, 22)
        Me.InteractionTab.Name = "InteractionTab"
        Me.InteractionTab.Padding = New System.Windows.Forms.Padding(3)
        Me.InteractionTab.Size = New System.Drawing.Size(968, 414)
        Me.InteractionTab.TabIndex = 9
        Me.InteractionTab.Text = "Test"
        Me.InteractionTab.UseVisualStyleBackColor = True
        '
        'GB_FreqGroup
        '
        Me.GB_FreqGroup.Controls.Add(Me.Label1)
        Me.GB_FreqGroup.Controls.Add(Me.ChannelNumber)
        Me.GB_FreqGroup.Controls.Add(Me.FreqTree)
        Me.GB_FreqGroup.Controls.Add(Me.FreqRangeText)
        Me.GB_FreqGroup.Controls.Add(Me.Button14)
        Me.GB_FreqGroup.Controls.Add(Me.BandScopeButton)
        Me.GB_FreqGroup.Controls.Add(Me.Update1)
        Me.GB_FreqGroup.Location = New System.Drawing.Point(6, 6)
        Me.GB_FreqGroup.Name = "GB_FreqGroup"
        Me.GB_FreqGroup.Size = New System.Drawing.Size(230, 400)
        Me.GB_FreqGroup.TabIndex = 0
        Me.GB_FreqGroup.TabStop = False
        Me.GB_FreqGroup.Text = "Frequencies"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(45, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Channel"
        '
        'ChannelNumber
        '
        Me.ChannelNumber.Location = New System.Drawing.Point(70, 22)
        Me.ChannelNumber.Name = "ChannelNumber"
        Me.ChannelNumber.Size = New System.Drawing.Size(50, 20)
        Me.ChannelNumber.TabIndex = 1
        '
        'FreqTree
        '
        Me.FreqTree.CheckBoxes = True
        Me.FreqTree.Location = New System.Drawing.Point(10, 50)
        Me.FreqTree.Name = "FreqTree"
        Me.FreqTree.Size = New System.Drawing.Size(210, 266)
        Me.FreqTree.TabIndex = 2
        '
        'FreqRangeText
        '
        Me.FreqRangeText.AutoSize = True
        Me.FreqRangeText.Location = New System.Drawing.Point(10, 322)
        Me.FreqRangeText.Name = "FreqRangeText"
        Me.FreqRangeText.Size = New System.Drawing.Size(33, 13)
        Me.FreqRangeText.TabIndex = 3
        Me.FreqRangeText.Text = "Band:"
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(10, 340)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(120, 25)
        Me.Button14.TabIndex = 4
        Me.Button14.Text = "Write All Channels"
        Me.Button14.UseVisualStyleBackColor = True
        '
        'BandScopeButton
        '
        Me.BandScopeButton.Location = New System.Drawing.Point(10, 368)
        Me.BandScopeButton.Name = "BandScopeButton"
        Me.BandScopeButton.Size = New System.Drawing.Size(120, 25)
        Me.BandScopeButton.TabIndex = 5
        Me.BandScopeButton.Text = "Band Scope"
        Me.BandScopeButton.UseVisualStyleBackColor = True
        '
        'Update1
        '
        Me.Update1.AutoSize = True
        Me.Update1.Location = New System.Drawing.Point(150, 344)
        Me.Update1.Name = "Update1"
        Me.Update1.Size = New System.Drawing.Size(60, 17)
        Me.Update1.TabIndex = 6
        Me.Update1.Text = "Update"
        Me.Update1.UseVisualStyleBackColor = True
        '
        'GB_OTAgroup
        '
        Me.GB_OTAgroup.Controls.Add(Me.MYIDlabel)
        Me.GB_OTAgroup.Controls.Add(Me.MyIDBox)
        Me.GB_OTAgroup.Controls.Add(Me.TOIDlabel)
        Me.GB_OTAgroup.Controls.Add(Me.TOIDbox)
        Me.GB_OTAgroup.Controls.Add(Me.AddrMaskLabel)
        Me.GB_OTAgroup.Controls.Add(Me.AddrMask)
        Me.GB_OTAgroup.Controls.Add(Me.ListenIDlabel)
        Me.GB_OTAgroup.Controls.Add(Me.TB_ListenAddr)
        Me.GB_OTAgroup.Controls.Add(Me.Panel1)
        Me.GB_OTAgroup.Controls.Add(Me.BCLcheck)
        Me.GB_OTAgroup.Controls.Add(Me.GroupLabel)
        Me.GB_OTAgroup.Controls.Add(Me.GroupNum)
        Me.GB_OTAgroup.Controls.Add(Me.Update2)
        Me.GB_OTAgroup.Location = New System.Drawing.Point(242, 6)
        Me.GB_OTAgroup.Name = "GB_OTAgroup"
        Me.GB_OTAgroup.Size = New System.Drawing.Size(230, 400)
        Me.GB_OTAgroup.TabIndex = 1
        Me.GB_OTAgroup.TabStop = False
        Me.GB_OTAgroup.Text = "Radio Settings"
        '
        'MYIDlabel
        '
        Me.MYIDlabel.AutoSize = True
        Me.MYIDlabel.Location = New System.Drawing.Point(10, 26)
        Me.MYIDlabel.Name = "MYIDlabel"
        Me.MYIDlabel.Size = New System.Drawing.Size(45, 13)
        Me.MYIDlabel.TabIndex = 0
        Me.MYIDlabel.Text = "Unit ID"
        '
        'MyIDBox
        '
        Me.MyIDBox.Location = New System.Drawing.Point(110, 22)
        Me.MyIDBox.Name = "MyIDBox"
        Me.MyIDBox.Size = New System.Drawing.Size(60, 20)
        Me.MyIDBox.TabIndex = 1
        '
        'TOIDlabel
        '
        Me.TOIDlabel.AutoSize = True
        Me.TOIDlabel.Location = New System.Drawing.Point(10, 54)
        Me.TOIDlabel.Name = "TOIDlabel"
        Me.TOIDlabel.Size = New System.Drawing.Size(33, 13)
        Me.TOIDlabel.TabIndex = 2
        Me.TOIDlabel.Text = "To ID"
        '
        'TOIDbox
        '
        Me.TOIDbox.Location = New System.Drawing.Point(110, 50)
        Me.TOIDbox.Name = "TOIDbox"
        Me.TOIDbox.Size = New System.Drawing.Size(60, 20)
        Me.TOIDbox.TabIndex = 3
        '
        'AddrMaskLabel
        '
        Me.AddrMaskLabel.AutoSize = True
        Me.AddrMaskLabel.Location = New System.Drawing.Point(10, 82)
        Me.AddrMaskLabel.Name = "AddrMaskLabel"
        Me.AddrMaskLabel.Size = New System.Drawing.Size(75, 13)
        Me.AddrMaskLabel.TabIndex = 4
        Me.AddrMaskLabel.Text = "Address Mask"
        '
        'AddrMask
        '
        Me.AddrMask.Location = New System.Drawing.Point(110, 78)
        Me.AddrMask.Name = "AddrMask"
        Me.AddrMask.Size = New System.Drawing.Size(60, 20)
        Me.AddrMask.TabIndex = 5
        '
        'ListenIDlabel
        '
        Me.ListenIDlabel.AutoSize = True
        Me.ListenIDlabel.Location = New System.Drawing.Point(10, 110)
        Me.ListenIDlabel.Name = "ListenIDlabel"
        Me.ListenIDlabel.Size = New System.Drawing.Size(57, 13)
        Me.ListenIDlabel.TabIndex = 6
        Me.ListenIDlabel.Text = "Listen ID"
        '
        'TB_ListenAddr
        '
        Me.TB_ListenAddr.Location = New System.Drawing.Point(110, 106)
        Me.TB_ListenAddr.Name = "TB_ListenAddr"
        Me.TB_ListenAddr.Size = New System.Drawing.Size(60, 20)
        Me.TB_ListenAddr.TabIndex = 7
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.RXallButton)
        Me.Panel1.Controls.Add(Me.RXmeButton)
        Me.Panel1.Location = New System.Drawing.Point(10, 134)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(210, 50)
        Me.Panel1.TabIndex = 8
        '
        'RXallButton
        '
        Me.RXallButton.AutoSize = True
        Me.RXallButton.Location = New System.Drawing.Point(4, 4)
        Me.RXallButton.Name = "RXallButton"
        Me.RXallButton.Size = New System.Drawing.Size(114, 17)
        Me.RXallButton.TabIndex = 0
        Me.RXallButton.TabStop = True
        Me.RXallButton.Text = "Receive all IDs"
        Me.RXallButton.UseVisualStyleBackColor = True
        '
        'RXmeButton
        '
        Me.RXmeButton.AutoSize = True
        Me.RXmeButton.Location = New System.Drawing.Point(4, 26)
        Me.RXmeButton.Name = "RXmeButton"
        Me.RXmeButton.Size = New System.Drawing.Size(132, 17)
        Me.RXmeButton.TabIndex = 1
        Me.RXmeButton.TabStop = True
        Me.RXmeButton.Text = "Receive my ID only"
        Me.RXmeButton.UseVisualStyleBackColor = True
        '
        'BCLcheck
        '
        Me.BCLcheck.AutoSize = True
        Me.BCLcheck.Location = New System.Drawing.Point(10, 192)
        Me.BCLcheck.Name = "BCLcheck"
        Me.BCLcheck.Size = New System.Drawing.Size(150, 17)
        Me.BCLcheck.TabIndex = 9
        Me.BCLcheck.Text = "Busy Channel Lock-Out"
        Me.BCLcheck.UseVisualStyleBackColor = True
        '
        'GroupLabel
        '
        Me.GroupLabel.AutoSize = True
        Me.GroupLabel.Location = New System.Drawing.Point(10, 222)
        Me.GroupLabel.Name = "GroupLabel"
        Me.GroupLabel.Size = New System.Drawing.Size(33, 13)
        Me.GroupLabel.TabIndex = 10
        Me.GroupLabel.Text = "Group"
        '
        'GroupNum
        '
        Me.GroupNum.Location = New System.Drawing.Point(110, 218)
        Me.GroupNum.Name = "GroupNum"
        Me.GroupNum.Size = New System.Drawing.Size(60, 20)
        Me.GroupNum.TabIndex = 11
        '
        'Update2
        '
        Me.Update2.AutoSize = True
        Me.Update2.Location = New System.Drawing.Point(10, 370)
        Me.Update2.Name = "Update2"
        Me.Update2.Size = New System.Drawing.Size(60, 17)
        Me.Update2.TabIndex = 12
        Me.Update2.Text = "Update"
        Me.Update2.UseVisualStyleBackColor = True
        '
        'GB_SerialPortGroup
        '
        Me.GB_SerialPortGroup.Controls.Add(Me.SerialBaudLabel)
        Me.GB_SerialPortGroup.Controls.Add(Me.Serial1BaudList)
        Me.GB_SerialPortGroup.Controls.Add(Me.ParityLabel)
        Me.GB_SerialPortGroup.Controls.Add(Me.ComParity)
        Me.GB_SerialPortGroup.Controls.Add(Me.DataBitsLabel)
        Me.GB_SerialPortGroup.Controls.Add(Me.NumDataBits)
        Me.GB_SerialPortGroup.Controls.Add(Me.StopBitsLabel)
        Me.GB_SerialPortGroup.Controls.Add(Me.StopBitsUD)
        Me.GB_SerialPortGroup.Controls.Add(Me.SerTimeoutLabel)
        Me.GB_SerialPortGroup.Controls.Add(Me.SerTimeout)
        Me.GB_SerialPortGroup.Controls.Add(Me.SerTimeoutUnits)
        Me.GB_SerialPortGroup.Controls.Add(Me.CTSthrLabel)
        Me.GB_SerialPortGroup.Controls.Add(Me.CTSthresholdUD)
        Me.GB_SerialPortGroup.Controls.Add(Me.Label13)
        Me.GB_SerialPortGroup.Controls.Add(Me.HW_Flow_Control)
        Me.GB_SerialPortGroup.Controls.Add(Me.CharEcho)
        Me.GB_SerialPortGroup.Controls.Add(Me.Update3)
        Me.GB_SerialPortGroup.Location = New System.Drawing.Point(478, 6)
        Me.GB_SerialPortGroup.Name = "GB_SerialPortGroup"
        Me.GB_SerialPortGroup.Size = New System.Drawing.Size(230, 400)
        Me.GB_SerialPortGroup.TabIndex = 2
        Me.GB_SerialPortGroup.TabStop = False
        Me.GB_SerialPortGroup.Text = "Serial Port"
        '
        'SerialBaudLabel
        '
        Me.SerialBaudLabel.AutoSize = True
        Me.SerialBaudLabel.Location = New System.Drawing.Point(10, 26)
        Me.SerialBaudLabel.Name = "SerialBaudLabel"
        Me.SerialBaudLabel.Size = New System.Drawing.Size(57, 13)
        Me.SerialBaudLabel.TabIndex = 0
        Me.SerialBaudLabel.Text = "Baud Rate"
        '
        'Serial1BaudList
        '
        Me.Serial1BaudList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Serial1BaudList.FormattingEnabled = True
        Me.Serial1BaudList.Location = New System.Drawing.Point(100, 22)
        Me.Serial1BaudList.Name = "Serial1BaudList"
        Me.Serial1BaudList.Size = New System.Drawing.Size(120, 21)
        Me.Serial1BaudList.TabIndex = 1
        '
        'ParityLabel
        '
        Me.ParityLabel.AutoSize = True
        Me.ParityLabel.Location = New System.Drawing.Point(10, 54)
        Me.ParityLabel.Name = "ParityLabel"
        Me.ParityLabel.Size = New System.Drawing.Size(39, 13)
        Me.ParityLabel.TabIndex = 2
        Me.ParityLabel.Text = "Parity"
        '
        'ComParity
        '
        Me.ComParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComParity.FormattingEnabled = True
        Me.ComParity.Location = New System.Drawing.Point(100, 50)
        Me.ComParity.Name = "ComParity"
        Me.ComParity.Size = New System.Drawing.Size(120, 21)
        Me.ComParity.TabIndex = 3
        '
        'DataBitsLabel
        '
        Me.DataBitsLabel.AutoSize = True
        Me.DataBitsLabel.Location = New System.Drawing.Point(10, 82)
        Me.DataBitsLabel.Name = "DataBitsLabel"
        Me.DataBitsLabel.Size = New System.Drawing.Size(57, 13)
        Me.DataBitsLabel.TabIndex = 4
        Me.DataBitsLabel.Text = "Data Bits"
        '
        'NumDataBits
        '
        Me.NumDataBits.Location = New System.Drawing.Point(100, 78)
        Me.NumDataBits.Name = "NumDataBits"
        Me.NumDataBits.Size = New System.Drawing.Size(50, 20)
        Me.NumDataBits.TabIndex = 5
        '
        'StopBitsLabel
        '
        Me.StopBitsLabel.AutoSize = True
        Me.StopBitsLabel.Location = New System.Drawing.Point(10, 110)
        Me.StopBitsLabel.Name = "StopBitsLabel"
        Me.StopBitsLabel.Size = New System.Drawing.Size(57, 13)
        Me.StopBitsLabel.TabIndex = 6
        Me.StopBitsLabel.Text = "Stop Bits"
        '
        'StopBitsUD
        '
        Me.StopBitsUD.Location = New System.Drawing.Point(100, 106)
        Me.StopBitsUD.Name = "StopBitsUD"
        Me.StopBitsUD.Size = New System.Drawing.Size(50, 20)
        Me.StopBitsUD.TabIndex = 7
        '
        'SerTimeoutLabel
        '
        Me.SerTimeoutLabel.AutoSize = True
        Me.SerTimeoutLabel.Location = New System.Drawing.Point(10, 138)
        Me.SerTimeoutLabel.Name = "SerTimeoutLabel"
        Me.SerTimeoutLabel.Size = New System.Drawing.Size(45, 13)
        Me.SerTimeoutLabel.TabIndex = 8
        Me.SerTimeoutLabel.Text = "Timeout"
        '
        'SerTimeout
        '
        Me.SerTimeout.Location = New System.Drawing.Point(100, 134)
        Me.SerTimeout.Name = "SerTimeout"
        Me.SerTimeout.Size = New System.Drawing.Size(60, 20)
        Me.SerTimeout.TabIndex = 9
        '
        'SerTimeoutUnits
        '
        Me.SerTimeoutUnits.AutoSize = True
        Me.SerTimeoutUnits.Location = New System.Drawing.Point(166, 138)
        Me.SerTimeoutUnits.Name = "SerTimeoutUnits"
        Me.SerTimeoutUnits.Size = New System.Drawing.Size(15, 13)
        Me.SerTimeoutUnits.TabIndex = 10
        Me.SerTimeoutUnits.Text = "ms"
        '
        'CTSthrLabel
        '
        Me.CTSthrLabel.AutoSize = True
        Me.CTSthrLabel.Location = New System.Drawing.Point(10, 166)
        Me.CTSthrLabel.Name = "CTSthrLabel"
        Me.CTSthrLabel.Size = New System.Drawing.Size(81, 13)
        Me.CTSthrLabel.TabIndex = 11
        Me.CTSthrLabel.Text = "CTS Threshold"
        '
        'CTSthresholdUD
        '
        Me.CTSthresholdUD.Location = New System.Drawing.Point(100, 162)
        Me.CTSthresholdUD.Name = "CTSthresholdUD"
        Me.CTSthresholdUD.Size = New System.Drawing.Size(60, 20)
        Me.CTSthresholdUD.TabIndex = 12
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(166, 166)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(33, 13)
        Me.Label13.TabIndex = 13
        Me.Label13.Text = "bytes"
        '
        'HW_Flow_Control
        '
        Me.HW_Flow_Control.AutoSize = True
        Me.HW_Flow_Control.Location = New System.Drawing.Point(10, 192)
        Me.HW_Flow_Control.Name = "HW_Flow_Control"
        Me.HW_Flow_Control.Size = New System.Drawing.Size(150, 17)
        Me.HW_Flow_Control.TabIndex = 14
        Me.HW_Flow_Control.Text = "Hardware Flow Control"
        Me.HW_Flow_Control.UseVisualStyleBackColor = True
        '
        'CharEcho
        '
        Me.CharEcho.AutoSize = True
        Me.CharEcho.Location = New System.Drawing.Point(10, 216)
        Me.CharEcho.Name = "CharEcho"
        Me.CharEcho.Size = New System.Drawing.Size(108, 17)
        Me.CharEcho.TabIndex = 15
        Me.CharEcho.Text = "Character Echo"
        Me.CharEcho.UseVisualStyleBackColor = True
        '
        'Update3
        '
        Me.Update3.AutoSize = True
        Me.Update3.Location = New System.Drawing.Point(10, 370)
        Me.Update3.Name = "Update3"
        Me.Update3.Size = New System.Drawing.Size(60, 17)
        Me.Update3.TabIndex = 16
        Me.Update3.Text = "Update"
        Me.Update3.UseVisualStyleBackColor = True
        '
        'GB_RepeaterGroup
        '
        Me.GB_RepeaterGroup.Controls.Add(Me.RepeatEnable)
        Me.GB_RepeaterGroup.Controls.Add(Me.SingleHopCB)
        Me.GB_RepeaterGroup.Controls.Add(Me.RptDelayLabel)
        Me.GB_RepeaterGroup.Controls.Add(Me.RepeaterDelayUD)
        Me.GB_RepeaterGroup.Controls.Add(Me.RepeatCaption)
        Me.GB_RepeaterGroup.Controls.Add(Me.RepeaterGrid)
        Me.GB_RepeaterGroup.Controls.Add(Me.RepeaterWarningBox)
        Me.GB_RepeaterGroup.Controls.Add(Me.Update9)
        Me.GB_RepeaterGroup.Location = New System.Drawing.Point(714, 6)
        Me.GB_RepeaterGroup.Name = "GB_RepeaterGroup"
        Me.GB_RepeaterGroup.Size = New System.Drawing.Size(246, 400)
        Me.GB_RepeaterGroup.TabIndex = 3
        Me.GB_RepeaterGroup.TabStop = False
        Me.GB_RepeaterGroup.Text = "Repeater"
        '
        'RepeatEnable
        '
        Me.RepeatEnable.AutoSize = True
        Me.RepeatEnable.Location = New System.Drawing.Point(10, 22)
        Me.RepeatEnable.Name = "RepeatEnable"
        Me.RepeatEnable.Size = New System.Drawing.Size(114, 17)
        Me.RepeatEnable.TabIndex = 0
        Me.RepeatEnable.Text = "Enable Repeater"
        Me.RepeatEnable.UseVisualStyleBackColor = True
        '
        'SingleHopCB
        '
        Me.SingleHopCB.AutoSize = True
        Me.SingleHopCB.Location = New System.Drawing.Point(10, 46)
        Me.SingleHopCB.Name = "SingleHopCB"
        Me.SingleHopCB.Size = New System.Drawing.Size(84, 17)
        Me.SingleHopCB.TabIndex = 1
        Me.SingleHopCB.Text = "Single Hop"
        Me.SingleHopCB.UseVisualStyleBackColor = True
        '
        'RptDelayLabel
        '
        Me.RptDelayLabel.AutoSize = True
        Me.RptDelayLabel.Location = New System.Drawing.Point(10, 74)
        Me.RptDelayLabel.Name = "RptDelayLabel"
        Me.RptDelayLabel.Size = New System.Drawing.Size(75, 13)
        Me.RptDelayLabel.TabIndex = 2
        Me.RptDelayLabel.Text = "Repeat Delay"
        '
        'RepeaterDelayUD
        '
        Me.RepeaterDelayUD.Location = New System.Drawing.Point(100, 70)
        Me.RepeaterDelayUD.Name = "RepeaterDelayUD"
        Me.RepeaterDelayUD.Size = New System.Drawing.Size(60, 20)
        Me.RepeaterDelayUD.TabIndex = 3
        '
        'RepeatCaption
        '
        Me.RepeatCaption.AutoSize = True
        Me.RepeatCaption.Location = New System.Drawing.Point(10, 100)
        Me.RepeatCaption.Name = "RepeatCaption"
        Me.RepeatCaption.Size = New System.Drawing.Size(159, 13)
        Me.RepeatCaption.TabIndex = 4
        Me.RepeatCaption.Text = "Repeat messages from / to:"
        '
        'RepeaterGrid
        '
        Me.RepeaterGrid.AllowUserToAddRows = False
        Me.RepeaterGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.RepeaterGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.SourceID, Me.DestinationID})
        Me.RepeaterGrid.Location = New System.Drawing.Point(10, 118)
        Me.RepeaterGrid.Name = "RepeaterGrid"
        Me.RepeaterGrid.Size = New System.Drawing.Size(226, 180)
        Me.RepeaterGrid.TabIndex = 5
        '
        'SourceID
        '
        Me.SourceID.HeaderText = "Source ID"
        Me.SourceID.Name = "SourceID"
        '
        'DestinationID
        '
        Me.DestinationID.HeaderText = "Destination ID"
        Me.DestinationID.Name = "DestinationID"
        '
        'RepeaterWarningBox
        '
        Me.RepeaterWarningBox.Location = New System.Drawing.Point(10, 304)
        Me.RepeaterWarningBox.Multiline = True
        Me.RepeaterWarningBox.Name = "RepeaterWarningBox"
        Me.RepeaterWarningBox.ReadOnly = True
        Me.RepeaterWarningBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.RepeaterWarningBox.Size = New System.Drawing.Size(226, 56)
        Me.RepeaterWarningBox.TabIndex = 6
        Me.RepeaterWarningBox.Text = "This radio will repeat every message it receives. Use the Expert view to choose which IDs it repeats."
        Me.RepeaterWarningBox.Visible = False
        '
        'Update9
        '
        Me.Update9.AutoSize = True
        Me.Update9.Location = New System.Drawing.Point(10, 370)
        Me.Update9.Name = "Update9"
        Me.Update9.Size = New System.Drawing.Size(60, 17)
        Me.Update9.TabIndex = 7
        Me.Update9.Text = "Update"
        Me.Update9.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(8, 8)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(435, 13)
        Me.Label27.TabIndex = 0
        Me.Label27.Text = "Advanced radio settings. Tick a panel's Update box to write its changes."
        '
        'PNL_OTAbaud
        '
        Me.PNL_OTAbaud.Controls.Add(Me.OTAlabel)
        Me.PNL_OTAbaud.Controls.Add(Me.OB_OTABaudList)
        Me.PNL_OTAbaud.Controls.Add(Me.MaxPacketLabel)
        Me.PNL_OTAbaud.Controls.Add(Me.MaxPacket)
        Me.PNL_OTAbaud.Controls.Add(Me.RemoteAccessCheck)
        Me.PNL_OTAbaud.Controls.Add(Me.LBL_PriProtocol)
        Me.PNL_OTAbaud.Controls.Add(Me.CB_PrimaryProtocol)
        Me.PNL_OTAbaud.Controls.Add(Me.LBL_AltProtocol)
        Me.PNL_OTAbaud.Controls.Add(Me.CB_AlternateProtocol)
        Me.PNL_OTAbaud.Controls.Add(Me.UpdateOTA)
        Me.PNL_OTAbaud.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_OTAbaud.Location = New System.Drawing.Point(6, 30)
        Me.PNL_OTAbaud.Name = "PNL_OTAbaud"
        Me.PNL_OTAbaud.Size = New System.Drawing.Size(470, 220)
        Me.PNL_OTAbaud.TabIndex = 1
        '
        'OTAlabel
        '
        Me.OTAlabel.AutoSize = True
        Me.OTAlabel.Location = New System.Drawing.Point(10, 14)
        Me.OTAlabel.Name = "OTAlabel"
        Me.OTAlabel.Size = New System.Drawing.Size(105, 13)
        Me.OTAlabel.TabIndex = 0
        Me.OTAlabel.Text = "Over-the-Air Baud"
        '
        'OB_OTABaudList
        '
        Me.OB_OTABaudList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.OB_OTABaudList.FormattingEnabled = True
        Me.OB_OTABaudList.Location = New System.Drawing.Point(140, 10)
        Me.OB_OTABaudList.Name = "OB_OTABaudList"
        Me.OB_OTABaudList.Size = New System.Drawing.Size(150, 21)
        Me.OB_OTABaudList.TabIndex = 1
        '
        'MaxPacketLabel
        '
        Me.MaxPacketLabel.AutoSize = True
        Me.MaxPacketLabel.Location = New System.Drawing.Point(10, 42)
        Me.MaxPacketLabel.Name = "MaxPacketLabel"
        Me.MaxPacketLabel.Size = New System.Drawing.Size(93, 13)
        Me.MaxPacketLabel.TabIndex = 2
        Me.MaxPacketLabel.Text = "Max Packet Size"
        '
        'MaxPacket
        '
        Me.MaxPacket.Location = New System.Drawing.Point(140, 38)
        Me.MaxPacket.Name = "MaxPacket"
        Me.MaxPacket.Size = New System.Drawing.Size(70, 20)
        Me.MaxPacket.TabIndex = 3
        '
        'RemoteAccessCheck
        '
        Me.RemoteAccessCheck.AutoSize = True
        Me.RemoteAccessCheck.Location = New System.Drawing.Point(10, 68)
        Me.RemoteAccessCheck.Name = "RemoteAccessCheck"
        Me.RemoteAccessCheck.Size = New System.Drawing.Size(102, 17)
        Me.RemoteAccessCheck.TabIndex = 4
        Me.RemoteAccessCheck.Text = "Remote Access"
        Me.RemoteAccessCheck.UseVisualStyleBackColor = True
        '
        'LBL_PriProtocol
        '
        Me.LBL_PriProtocol.AutoSize = True
        Me.LBL_PriProtocol.Location = New System.Drawing.Point(10, 98)
        Me.LBL_PriProtocol.Name = "LBL_PriProtocol"
        Me.LBL_PriProtocol.Size = New System.Drawing.Size(99, 13)
        Me.LBL_PriProtocol.TabIndex = 5
        Me.LBL_PriProtocol.Text = "Primary Protocol"
        '
        'CB_PrimaryProtocol
        '
        Me.CB_PrimaryProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_PrimaryProtocol.FormattingEnabled = True
        Me.CB_PrimaryProtocol.Location = New System.Drawing.Point(140, 94)
        Me.CB_PrimaryProtocol.Name = "CB_PrimaryProtocol"
        Me.CB_PrimaryProtocol.Size = New System.Drawing.Size(150, 21)
        Me.CB_PrimaryProtocol.TabIndex = 6
        '
        'LBL_AltProtocol
        '
        Me.LBL_AltProtocol.AutoSize = True
        Me.LBL_AltProtocol.Location = New System.Drawing.Point(10, 126)
        Me.LBL_AltProtocol.Name = "LBL_AltProtocol"
        Me.LBL_AltProtocol.Size = New System.Drawing.Size(111, 13)
        Me.LBL_AltProtocol.TabIndex = 7
        Me.LBL_AltProtocol.Text = "Alternate Protocol"
        '
        'CB_AlternateProtocol
        '
        Me.CB_AlternateProtocol.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_AlternateProtocol.FormattingEnabled = True
        Me.CB_AlternateProtocol.Location = New System.Drawing.Point(140, 122)
        Me.CB_AlternateProtocol.Name = "CB_AlternateProtocol"
        Me.CB_AlternateProtocol.Size = New System.Drawing.Size(150, 21)
        Me.CB_AlternateProtocol.TabIndex = 8
        '
        'UpdateOTA
        '
        Me.UpdateOTA.AutoSize = True
        Me.UpdateOTA.Location = New System.Drawing.Point(10, 190)
        Me.UpdateOTA.Name = "UpdateOTA"
        Me.UpdateOTA.Size = New System.Drawing.Size(60, 17)
        Me.UpdateOTA.TabIndex = 9
        Me.UpdateOTA.Text = "Update"
        Me.UpdateOTA.UseVisualStyleBackColor = True
        '
        'PNL_RFpower
        '
        Me.PNL_RFpower.Controls.Add(Me.POlabel)
        Me.PNL_RFpower.Controls.Add(Me.PowerOutputSetting)
        Me.PNL_RFpower.Controls.Add(Me.LEDlabel)
        Me.PNL_RFpower.Controls.Add(Me.LEDcombo)
        Me.PNL_RFpower.Controls.Add(Me.SleepModeLabel)
        Me.PNL_RFpower.Controls.Add(Me.CB_SleepModeListBox)
        Me.PNL_RFpower.Controls.Add(Me.CarrDetLabel)
        Me.PNL_RFpower.Controls.Add(Me.CarrDetectLevel)
        Me.PNL_RFpower.Controls.Add(Me.IOModeLabel)
        Me.PNL_RFpower.Controls.Add(Me.IOModeCombo)
        Me.PNL_RFpower.Controls.Add(Me.CDoperationLabel)
        Me.PNL_RFpower.Controls.Add(Me.CDoperationCombo)
        Me.PNL_RFpower.Controls.Add(Me.Update4)
        Me.PNL_RFpower.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PNL_RFpower.Location = New System.Drawing.Point(482, 30)
        Me.PNL_RFpower.Name = "PNL_RFpower"
        Me.PNL_RFpower.Size = New System.Drawing.Size(478, 220)
        Me.PNL_RFpower.TabIndex = 2
        '
        'POlabel
        '
        Me.POlabel.AutoSize = True
        Me.POlabel.Location = New System.Drawing.Point(10, 14)
        Me.POlabel.Name = "POlabel"
        Me.POlabel.Size = New System.Drawing.Size(51, 13)
        Me.POlabel.TabIndex = 0
        Me.POlabel.Text = "RF Power"
        '
        'PowerOutputSetting
        '
        Me.PowerOutputSetting.Location = New System.Drawing.Point(140, 10)
        Me.PowerOutputSetting.Name = "PowerOutputSetting"
        Me.PowerOutputSetting.Size = New System.Drawing.Size(60, 20)
        Me.PowerOutputSetting.TabIndex = 1
        '
        'LEDlabel
        '
        Me.LEDlabel.AutoSize = True
        Me.LEDlabel.Location = New System.Drawing.Point(10, 42)
        Me.LEDlabel.Name = "LEDlabel"
        Me.LEDlabel.Size = New System.Drawing.Size(27, 13)
        Me.LEDlabel.TabIndex = 2
        Me.LEDlabel.Text = "LEDs"
        '
        'LEDcombo
        '
        Me.LEDcombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.LEDcombo.FormattingEnabled = True
        Me.LEDcombo.Location = New System.Drawing.Point(140, 38)
        Me.LEDcombo.Name = "LEDcombo"
        Me.LEDcombo.Size = New System.Drawing.Size(150, 21)
        Me.LEDcombo.TabIndex = 3
        '
        'SleepModeLabel
        '
        Me.SleepModeLabel.AutoSize = True
        Me.SleepModeLabel.Location = New System.Drawing.Point(10, 70)
        Me.SleepModeLabel.Name = "SleepModeLabel"
        Me.SleepModeLabel.Size = New System.Drawing.Size(63, 13)
        Me.SleepModeLabel.TabIndex = 4
        Me.SleepModeLabel.Text = "Sleep Mode"
        '
        'CB_SleepModeListBox
        '
        Me.CB_SleepModeListBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_SleepModeListBox.FormattingEnabled = True
        Me.CB_SleepModeListBox.Location = New System.Drawing.Point(140, 66)
        Me.CB_SleepModeListBox.Name = "CB_SleepModeListBox"
        Me.CB_SleepModeListBox.Size = New System.Drawing.Size(150, 21)
        Me.CB_SleepModeListBox.TabIndex = 5
        '
        'CarrDetLabel
        '
        Me.CarrDetLabel.AutoSize = True
        Me.CarrDetLabel.Location = New System.Drawing.Point(10, 98)
        Me.CarrDetLabel.Name = "CarrDetLabel"
        Me.CarrDetLabel.Size = New System.Drawing.Size(123, 13)
        Me.CarrDetLabel.TabIndex = 6
        Me.CarrDetLabel.Text = "Carrier Detect Level"
        '
        'CarrDetectLevel
        '
        Me.CarrDetectLevel.Location = New System.Drawing.Point(140, 94)
        Me.CarrDetectLevel.Name = "CarrDetectLevel"
        Me.CarrDetectLevel.Size = New System.Drawing.Size(60, 20)
        Me.CarrDetectLevel.TabIndex = 7
        '
        'IOModeLabel
        '
        Me.IOModeLabel.AutoSize = True
        Me.IOModeLabel.Location = New System.Drawing.Point(10, 126)
        Me.IOModeLabel.Name = "IOModeLabel"
        Me.IOModeLabel.Size = New System.Drawing.Size(51, 13)
        Me.IOModeLabel.TabIndex = 8
        Me.IOModeLabel.Text = "I/O Mode"
        '
        'IOModeCombo
        '
        Me.IOModeCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.IOModeCombo.FormattingEnabled = True
        Me.IOModeCombo.Location = New System.Drawing.Point(140, 122)
        Me.IOModeCombo.Name = "IOModeCombo"
        Me.IOModeCombo.Size = New System.Drawing.Size(150, 21)
        Me.IOModeCombo.TabIndex = 9
        '
        'CDoperationLabel
        '
        Me.CDoperationLabel.AutoSize = True
        Me.CDoperationLabel.Location = New System.Drawing.Point(10, 154)
        Me.CDoperationLabel.Name = "CDoperationLabel"
        Me.CDoperationLabel.Size = New System.Drawing.Size(75, 13)
        Me.CDoperationLabel.TabIndex = 10
        Me.CDoperationLabel.Text = "CD Operation"
        '
        'CDoperationCombo
        '
        Me.CDoperationCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CDoperationCombo.FormattingEnabled = True
        Me.CDoperationCombo.Location = New System.Drawing.Point(140, 150)
        Me.CDoperationCombo.Name = "CDoperationCombo"
        Me.CDoperationCombo.Size = New System.Drawing.Size(150, 21)
        Me.CDoperationCombo.TabIndex = 11
        '
        'Update4
        '
        Me.Update4.AutoSize = True
        Me.Update4.Location = New System.Drawing.Point(10, 190)
        Me.Update4.Name = "Update4"
        Me.Update4.Size = New System.Drawing.Size(60, 17)
        Me.Update4.TabIndex = 12
        Me.Update4.Text = "Update"
        Me.Update4.UseVisualStyleBackColor = True
        '
        'GB_GPSmodeGroup
        '
        Me.GB_GPSmodeGroup.Controls.Add(Me.GPSmode)
        Me.GB_GPSmodeGroup.Controls.Add(Me.Update10)
        Me.GB_GPSmodeGroup.Location = New System.Drawing.Point(6, 6)
        Me.GB_GPSmodeGroup.Name = "GB_GPSmodeGroup"
        Me.GB_GPSmodeGroup.Size = New System.Drawing.Size(230, 84)
        Me.GB_GPSmodeGroup.TabIndex = 0
        Me.GB_GPSmodeGroup.TabStop = False
        Me.GB_GPSmodeGroup.Text = "GPS Mode"
        '
        'GPSmode
        '
        Me.GPSmode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.GPSmode.FormattingEnabled = True
        Me.GPSmode.Location = New System.Drawing.Point(10, 22)
        Me.GPSmode.Name = "GPSmode"
        Me.GPSmode.Size = New System.Drawing.Size(210, 21)
        Me.GPSmode.TabIndex = 0
        '
        'Update10
        '
        Me.Update10.AutoSize = True
        Me.Update10.Location = New System.Drawing.Point(10, 54)
        Me.Update10.Name = "Update10"
        Me.Update10.Size = New System.Drawing.Size(60, 17)
        Me.Update10.TabIndex = 1
        Me.Update10.Text = "Update"
        Me.Update10.UseVisualStyleBackColor = True
        '
        'GB_GPSfunctionGroup
        '
        Me.GB_GPSfunctionGroup.Controls.Add(Me.Label22)
        Me.GB_GPSfunctionGroup.Controls.Add(Me.WPLPrefix)
        Me.GB_GPSfunctionGroup.Controls.Add(Me.NMEAmessageLabel)
        Me.GB_GPSfunctionGroup.Controls.Add(Me.NMEArateUD)
        Me.GB_GPSfunctionGroup.Controls.Add(Me.NMEAListBox)
        Me.GB_GPSfunctionGroup.Controls.Add(Me.TXBX_NmeaMASK)
        Me.GB_GPSfunctionGroup.Controls.Add(Me.Update5)
        Me.GB_GPSfunctionGroup.Location = New System.Drawing.Point(6, 96)
        Me.GB_GPSfunctionGroup.Name = "GB_GPSfunctionGroup"
        Me.GB_GPSfunctionGroup.Size = New System.Drawing.Size(230, 310)
        Me.GB_GPSfunctionGroup.TabIndex = 1
        Me.GB_GPSfunctionGroup.TabStop = False
        Me.GB_GPSfunctionGroup.Text = "GPS Functions"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(10, 26)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(63, 13)
        Me.Label22.TabIndex = 0
        Me.Label22.Text = "WPL Prefix"
        '
        'WPLPrefix
        '
        Me.WPLPrefix.Location = New System.Drawing.Point(110, 22)
        Me.WPLPrefix.Name = "WPLPrefix"
        Me.WPLPrefix.Size = New System.Drawing.Size(80, 20)
        Me.WPLPrefix.TabIndex = 1
        '
        'NMEAmessageLabel
        '
        Me.NMEAmessageLabel.AutoSize = True
        Me.NMEAmessageLabel.Location = New System.Drawing.Point(10, 54)
        Me.NMEAmessageLabel.Name = "NMEAmessageLabel"
        Me.NMEAmessageLabel.Size = New System.Drawing.Size(57, 13)
        Me.NMEAmessageLabel.TabIndex = 2
        Me.NMEAmessageLabel.Text = "NMEA Rate"
        '
        'NMEArateUD
        '
        Me.NMEArateUD.Location = New System.Drawing.Point(110, 50)
        Me.NMEArateUD.Name = "NMEArateUD"
        Me.NMEArateUD.Size = New System.Drawing.Size(60, 20)
        Me.NMEArateUD.TabIndex = 3
        '
        'NMEAListBox
        '
        Me.NMEAListBox.FormattingEnabled = True
        Me.NMEAListBox.Location = New System.Drawing.Point(10, 78)
        Me.NMEAListBox.Name = "NMEAListBox"
        Me.NMEAListBox.Size = New System.Drawing.Size(210, 154)
        Me.NMEAListBox.TabIndex = 4
        '
        'TXBX_NmeaMASK
        '
        Me.TXBX_NmeaMASK.Location = New System.Drawing.Point(110, 240)
        Me.TXBX_NmeaMASK.Name = "TXBX_NmeaMASK"
        Me.TXBX_NmeaMASK.ReadOnly = True
        Me.TXBX_NmeaMASK.Size = New System.Drawing.Size(80, 20)
        Me.TXBX_NmeaMASK.TabIndex = 5
        '
        'Update5
        '
        Me.Update5.AutoSize = True
        Me.Update5.Location = New System.Drawing.Point(10, 280)
        Me.Update5.Name = "Update5"
        Me.Update5.Size = New System.Drawing.Size(60, 17)
        Me.Update5.TabIndex = 6
        Me.Update5.Text = "Update"
        Me.Update5.UseVisualStyleBackColor = True
        '
        'GB_PositionGroup
        '
        Me.GB_PositionGroup.Controls.Add(Me.Label24)
        Me.GB_PositionGroup.Controls.Add(Me.TrigDXbox)
        Me.GB_PositionGroup.Controls.Add(Me.Label25)
        Me.GB_PositionGroup.Controls.Add(Me.TrigSpeedUD)
        Me.GB_PositionGroup.Controls.Add(Me.Label26)
        Me.GB_PositionGroup.Controls.Add(Me.ProxTrigger)
        Me.GB_PositionGroup.Controls.Add(Me.DigInBox)
        Me.GB_PositionGroup.Controls.Add(Me.Update8)
        Me.GB_PositionGroup.Location = New System.Drawing.Point(242, 6)
        Me.GB_PositionGroup.Name = "GB_PositionGroup"
        Me.GB_PositionGroup.Size = New System.Drawing.Size(360, 400)
        Me.GB_PositionGroup.TabIndex = 2
        Me.GB_PositionGroup.TabStop = False
        Me.GB_PositionGroup.Text = "Position Triggers"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 26)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(99, 13)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "Distance Trigger"
        '
        'TrigDXbox
        '
        Me.TrigDXbox.Location = New System.Drawing.Point(130, 22)
        Me.TrigDXbox.Name = "TrigDXbox"
        Me.TrigDXbox.Size = New System.Drawing.Size(70, 20)
        Me.TrigDXbox.TabIndex = 1
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 54)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(81, 13)
        Me.Label25.TabIndex = 2
        Me.Label25.Text = "Speed Trigger"
        '
        'TrigSpeedUD
        '
        Me.TrigSpeedUD.Location = New System.Drawing.Point(130, 50)
        Me.TrigSpeedUD.Name = "TrigSpeedUD"
        Me.TrigSpeedUD.Size = New System.Drawing.Size(70, 20)
        Me.TrigSpeedUD.TabIndex = 3
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(10, 82)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(105, 13)
        Me.Label26.TabIndex = 4
        Me.Label26.Text = "Proximity Trigger"
        '
        'ProxTrigger
        '
        Me.ProxTrigger.Location = New System.Drawing.Point(130, 78)
        Me.ProxTrigger.Name = "ProxTrigger"
        Me.ProxTrigger.Size = New System.Drawing.Size(70, 20)
        Me.ProxTrigger.TabIndex = 5
        '
        'DigInBox
        '
        Me.DigInBox.Controls.Add(Me.TrigBitLbl)
        Me.DigInBox.Controls.Add(Me.In0List)
        Me.DigInBox.Controls.Add(Me.In1text)
        Me.DigInBox.Controls.Add(Me.Trig1CLB)
        Me.DigInBox.Controls.Add(Me.In2Text)
        Me.DigInBox.Controls.Add(Me.Trig2CLB)
        Me.DigInBox.Location = New System.Drawing.Point(10, 108)
        Me.DigInBox.Name = "DigInBox"
        Me.DigInBox.Size = New System.Drawing.Size(340, 140)
        Me.DigInBox.TabIndex = 6
        Me.DigInBox.TabStop = False
        Me.DigInBox.Text = "Digital Input Triggers"
        '
        'TrigBitLbl
        '
        Me.TrigBitLbl.AutoSize = True
        Me.TrigBitLbl.Location = New System.Drawing.Point(10, 20)
        Me.TrigBitLbl.Name = "TrigBitLbl"
        Me.TrigBitLbl.Size = New System.Drawing.Size(45, 13)
        Me.TrigBitLbl.TabIndex = 0
        Me.TrigBitLbl.Text = "Input 0"
        '
        'In0List
        '
        Me.In0List.FormattingEnabled = True
        Me.In0List.Location = New System.Drawing.Point(10, 38)
        Me.In0List.Name = "In0List"
        Me.In0List.Size = New System.Drawing.Size(100, 79)
        Me.In0List.TabIndex = 1
        '
        'In1text
        '
        Me.In1text.AutoSize = True
        Me.In1text.Location = New System.Drawing.Point(120, 20)
        Me.In1text.Name = "In1text"
        Me.In1text.Size = New System.Drawing.Size(45, 13)
        Me.In1text.TabIndex = 2
        Me.In1text.Text = "Input 1"
        '
        'Trig1CLB
        '
        Me.Trig1CLB.FormattingEnabled = True
        Me.Trig1CLB.Items.AddRange(New Object() {"Unused", "Active +", "Active -", "Exception"})
        Me.Trig1CLB.Location = New System.Drawing.Point(120, 38)
        Me.Trig1CLB.Name = "Trig1CLB"
        Me.Trig1CLB.Size = New System.Drawing.Size(100, 79)
        Me.Trig1CLB.TabIndex = 3
        '
        'In2Text
        '
        Me.In2Text.AutoSize = True
        Me.In2Text.Location = New System.Drawing.Point(230, 20)
        Me.In2Text.Name = "In2Text"
        Me.In2Text.Size = New System.Drawing.Size(45, 13)
        Me.In2Text.TabIndex = 4
        Me.In2Text.Text = "Input 2"
        '
        'Trig2CLB
        '
        Me.Trig2CLB.FormattingEnabled = True
        Me.Trig2CLB.Items.AddRange(New Object() {"Unused", "Active +", "Active -", "Exception"})
        Me.Trig2CLB.Location = New System.Drawing.Point(230, 38)
        Me.Trig2CLB.Name = "Trig2CLB"
        Me.Trig2CLB.Size = New System.Drawing.Size(100, 79)
        Me.Trig2CLB.TabIndex = 5
        '
        'Update8
        '
        Me.Update8.AutoSize = True
        Me.Update8.Location = New System.Drawing.Point(10, 370)
        Me.Update8.Name = "Update8"
        Me.Update8.Size = New System.Drawing.Size(60, 17)
        Me.Update8.TabIndex = 7
        Me.Update8.Text = "Update"
        Me.Update8.UseVisualStyleBackColor = True
        '
        'GB_TDMAsettings
        '
        Me.GB_TDMAsettings.Controls.Add(Me.Label17)
        Me.GB_TDMAsettings.Controls.Add(Me.SlotTimeBox)
        Me.GB_TDMAsettings.Controls.Add(Me.TDMAtimeLabel)
        Me.GB_TDMAsettings.Controls.Add(Me.FrameTime)
        Me.GB_TDMAsettings.Controls.Add(Me.Label19)
        Me.GB_TDMAsettings.Controls.Add(Me.TXrateUD)
        Me.GB_TDMAsettings.Controls.Add(Me.Label23)
        Me.GB_TDMAsettings.Controls.Add(Me.IdleRate)
        Me.GB_TDMAsettings.Controls.Add(Me.SlotQtyCaption)
        Me.GB_TDMAsettings.Controls.Add(Me.SlotQty)
        Me.GB_TDMAsettings.Controls.Add(Me.SlotNumLabel)
        Me.GB_TDMAsettings.Controls.Add(Me.SlotNumber)
        Me.GB_TDMAsettings.Controls.Add(Me.DataMuteCheck)
        Me.GB_TDMAsettings.Controls.Add(Me.NoReportWarning)
        Me.GB_TDMAsettings.Controls.Add(Me.Update6)
        Me.GB_TDMAsettings.Location = New System.Drawing.Point(608, 6)
        Me.GB_TDMAsettings.Name = "GB_TDMAsettings"
        Me.GB_TDMAsettings.Size = New System.Drawing.Size(352, 400)
        Me.GB_TDMAsettings.TabIndex = 3
        Me.GB_TDMAsettings.TabStop = False
        Me.GB_TDMAsettings.Text = "TDMA"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 26)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(57, 13)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "Slot Time"
        '
        'SlotTimeBox
        '
        Me.SlotTimeBox.Location = New System.Drawing.Point(150, 22)
        Me.SlotTimeBox.Name = "SlotTimeBox"
        Me.SlotTimeBox.Size = New System.Drawing.Size(70, 20)
        Me.SlotTimeBox.TabIndex = 1
        '
        'TDMAtimeLabel
        '
        Me.TDMAtimeLabel.AutoSize = True
        Me.TDMAtimeLabel.Location = New System.Drawing.Point(10, 54)
        Me.TDMAtimeLabel.Name = "TDMAtimeLabel"
        Me.TDMAtimeLabel.Size = New System.Drawing.Size(63, 13)
        Me.TDMAtimeLabel.TabIndex = 2
        Me.TDMAtimeLabel.Text = "Frame Time"
        '
        'FrameTime
        '
        Me.FrameTime.Location = New System.Drawing.Point(150, 50)
        Me.FrameTime.Name = "FrameTime"
        Me.FrameTime.Size = New System.Drawing.Size(70, 20)
        Me.FrameTime.TabIndex = 3
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(10, 82)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(45, 13)
        Me.Label19.TabIndex = 4
        Me.Label19.Text = "TX Rate"
        '
        'TXrateUD
        '
        Me.TXrateUD.Location = New System.Drawing.Point(150, 78)
        Me.TXrateUD.Name = "TXrateUD"
        Me.TXrateUD.Size = New System.Drawing.Size(70, 20)
        Me.TXrateUD.TabIndex = 5
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(10, 110)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(57, 13)
        Me.Label23.TabIndex = 6
        Me.Label23.Text = "Idle Rate"
        '
        'IdleRate
        '
        Me.IdleRate.Location = New System.Drawing.Point(150, 106)
        Me.IdleRate.Name = "IdleRate"
        Me.IdleRate.Size = New System.Drawing.Size(70, 20)
        Me.IdleRate.TabIndex = 7
        '
        'SlotQtyCaption
        '
        Me.SlotQtyCaption.AutoSize = True
        Me.SlotQtyCaption.Location = New System.Drawing.Point(10, 138)
        Me.SlotQtyCaption.Name = "SlotQtyCaption"
        Me.SlotQtyCaption.Size = New System.Drawing.Size(81, 13)
        Me.SlotQtyCaption.TabIndex = 8
        Me.SlotQtyCaption.Text = "Slot Quantity"
        '
        'SlotQty
        '
        Me.SlotQty.Location = New System.Drawing.Point(150, 134)
        Me.SlotQty.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.SlotQty.Name = "SlotQty"
        Me.SlotQty.Size = New System.Drawing.Size(70, 20)
        Me.SlotQty.TabIndex = 9
        '
        'SlotNumLabel
        '
        Me.SlotNumLabel.AutoSize = True
        Me.SlotNumLabel.Location = New System.Drawing.Point(10, 166)
        Me.SlotNumLabel.Name = "SlotNumLabel"
        Me.SlotNumLabel.Size = New System.Drawing.Size(69, 13)
        Me.SlotNumLabel.TabIndex = 10
        Me.SlotNumLabel.Text = "Slot Number"
        '
        'SlotNumber
        '
        Me.SlotNumber.Location = New System.Drawing.Point(150, 162)
        Me.SlotNumber.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.SlotNumber.Name = "SlotNumber"
        Me.SlotNumber.Size = New System.Drawing.Size(70, 20)
        Me.SlotNumber.TabIndex = 11
        '
        'DataMuteCheck
        '
        Me.DataMuteCheck.AutoSize = True
        Me.DataMuteCheck.Location = New System.Drawing.Point(10, 192)
        Me.DataMuteCheck.Name = "DataMuteCheck"
        Me.DataMuteCheck.Size = New System.Drawing.Size(78, 17)
        Me.DataMuteCheck.TabIndex = 12
        Me.DataMuteCheck.Text = "Data Mute"
        Me.DataMuteCheck.UseVisualStyleBackColor = True
        '
        'NoReportWarning
        '
        Me.NoReportWarning.AutoSize = True
        Me.NoReportWarning.ForeColor = System.Drawing.Color.Red
        Me.NoReportWarning.Location = New System.Drawing.Point(10, 220)
        Me.NoReportWarning.Name = "NoReportWarning"
        Me.NoReportWarning.Size = New System.Drawing.Size(327, 13)
        Me.NoReportWarning.TabIndex = 13
        Me.NoReportWarning.Text = "With TX Rate and Idle Rate both 0 no reports are sent."
        Me.NoReportWarning.Visible = False
        '
        'Update6
        '
        Me.Update6.AutoSize = True
        Me.Update6.Location = New System.Drawing.Point(10, 370)
        Me.Update6.Name = "Update6"
        Me.Update6.Size = New System.Drawing.Size(60, 17)
        Me.Update6.TabIndex = 14
        Me.Update6.Text = "Update"
        Me.Update6.UseVisualStyleBackColor = True
        '
        'GB_PLGroupBox
        '
        Me.GB_PLGroupBox.Controls.Add(Me.ManDownGroup)
        Me.GB_PLGroupBox.Controls.Add(Me.OFFbutton)
        Me.GB_PLGroupBox.Controls.Add(Me.UpdatePL1)
        Me.GB_PLGroupBox.Location = New System.Drawing.Point(412, 6)
        Me.GB_PLGroupBox.Name = "GB_PLGroupBox"
        Me.GB_PLGroupBox.Size = New System.Drawing.Size(300, 200)
        Me.GB_PLGroupBox.TabIndex = 0
        Me.GB_PLGroupBox.TabStop = False
        Me.GB_PLGroupBox.Text = "Personal Locator"
        '
        'ManDownGroup
        '
        Me.ManDownGroup.Controls.Add(Me.ManDownEnabled)
        Me.ManDownGroup.Controls.Add(Me.Label16)
        Me.ManDownGroup.Controls.Add(Me.ManDownTimer)
        Me.ManDownGroup.Controls.Add(Me.Label41)
        Me.ManDownGroup.Location = New System.Drawing.Point(10, 20)
        Me.ManDownGroup.Name = "ManDownGroup"
        Me.ManDownGroup.Size = New System.Drawing.Size(280, 90)
        Me.ManDownGroup.TabIndex = 0
        Me.ManDownGroup.TabStop = False
        Me.ManDownGroup.Text = "Man Down"
        '
        'ManDownEnabled
        '
        Me.ManDownEnabled.AutoSize = True
        Me.ManDownEnabled.Location = New System.Drawing.Point(10, 22)
        Me.ManDownEnabled.Name = "ManDownEnabled"
        Me.ManDownEnabled.Size = New System.Drawing.Size(66, 17)
        Me.ManDownEnabled.TabIndex = 0
        Me.ManDownEnabled.Text = "Enabled"
        Me.ManDownEnabled.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 54)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(45, 13)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "Timeout"
        '
        'ManDownTimer
        '
        Me.ManDownTimer.Location = New System.Drawing.Point(80, 50)
        Me.ManDownTimer.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.ManDownTimer.Name = "ManDownTimer"
        Me.ManDownTimer.Size = New System.Drawing.Size(60, 20)
        Me.ManDownTimer.TabIndex = 2
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(146, 54)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(45, 13)
        Me.Label41.TabIndex = 3
        Me.Label41.Text = "seconds"
        '
        'OFFbutton
        '
        Me.OFFbutton.Location = New System.Drawing.Point(10, 120)
        Me.OFFbutton.Name = "OFFbutton"
        Me.OFFbutton.Size = New System.Drawing.Size(120, 25)
        Me.OFFbutton.TabIndex = 1
        Me.OFFbutton.Text = "Turn Radio Off"
        Me.OFFbutton.UseVisualStyleBackColor = True
        '
        'UpdatePL1
        '
        Me.UpdatePL1.AutoSize = True
        Me.UpdatePL1.Location = New System.Drawing.Point(10, 170)
        Me.UpdatePL1.Name = "UpdatePL1"
        Me.UpdatePL1.Size = New System.Drawing.Size(60, 17)
        Me.UpdatePL1.TabIndex = 2
        Me.UpdatePL1.Text = "Update"
        Me.UpdatePL1.UseVisualStyleBackColor = True
        '
        'GB_EncryptionGroup
        '
        Me.GB_EncryptionGroup.Controls.Add(Me.EncryptionLabel)
        Me.GB_EncryptionGroup.Controls.Add(Me.EncryptionDD)
        Me.GB_EncryptionGroup.Controls.Add(Me.Label21)
        Me.GB_EncryptionGroup.Controls.Add(Me.KeyPhrase)
        Me.GB_EncryptionGroup.Controls.Add(Me.Label33)
        Me.GB_EncryptionGroup.Controls.Add(Me.Update7)
        Me.GB_EncryptionGroup.Location = New System.Drawing.Point(6, 6)
        Me.GB_EncryptionGroup.Name = "GB_EncryptionGroup"
        Me.GB_EncryptionGroup.Size = New System.Drawing.Size(400, 160)
        Me.GB_EncryptionGroup.TabIndex = 0
        Me.GB_EncryptionGroup.TabStop = False
        Me.GB_EncryptionGroup.Text = "Encryption"
        '
        'EncryptionLabel
        '
        Me.EncryptionLabel.AutoSize = True
        Me.EncryptionLabel.Location = New System.Drawing.Point(10, 26)
        Me.EncryptionLabel.Name = "EncryptionLabel"
        Me.EncryptionLabel.Size = New System.Drawing.Size(63, 13)
        Me.EncryptionLabel.TabIndex = 0
        Me.EncryptionLabel.Text = "Encryption"
        '
        'EncryptionDD
        '
        Me.EncryptionDD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.EncryptionDD.FormattingEnabled = True
        Me.EncryptionDD.Location = New System.Drawing.Point(110, 22)
        Me.EncryptionDD.Name = "EncryptionDD"
        Me.EncryptionDD.Size = New System.Drawing.Size(200, 21)
        Me.EncryptionDD.TabIndex = 1
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(10, 54)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(63, 13)
        Me.Label21.TabIndex = 2
        Me.Label21.Text = "Key Phrase"
        '
        'KeyPhrase
        '
        Me.KeyPhrase.Location = New System.Drawing.Point(110, 50)
        Me.KeyPhrase.Name = "KeyPhrase"
        Me.KeyPhrase.Size = New System.Drawing.Size(200, 20)
        Me.KeyPhrase.TabIndex = 3
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.Blue
        Me.Label33.Location = New System.Drawing.Point(316, 54)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(45, 13)
        Me.Label33.TabIndex = 4
        Me.Label33.Text = "Default"
        '
        'Update7
        '
        Me.Update7.AutoSize = True
        Me.Update7.Location = New System.Drawing.Point(10, 130)
        Me.Update7.Name = "Update7"
        Me.Update7.Size = New System.Drawing.Size(60, 17)
        Me.Update7.TabIndex = 5
        Me.Update7.Text = "Update"
        Me.Update7.UseVisualStyleBackColor = True
        '
        'GB_Paging
        '
        Me.GB_Paging.Controls.Add(Me.Label20)
        Me.GB_Paging.Controls.Add(Me.CB_PgRate)
        Me.GB_Paging.Controls.Add(Me.Label18)
        Me.GB_Paging.Controls.Add(Me.CB_PgDataFormat)
        Me.GB_Paging.Controls.Add(Me.Label29)
        Me.GB_Paging.Controls.Add(Me.MTB_PgCC1)
        Me.GB_Paging.Controls.Add(Me.Label28)
        Me.GB_Paging.Controls.Add(Me.MTB_PgCC2)
        Me.GB_Paging.Controls.Add(Me.RB_PgPMoff)
        Me.GB_Paging.Controls.Add(Me.UpdatePaging)
        Me.GB_Paging.Location = New System.Drawing.Point(6, 6)
        Me.GB_Paging.Name = "GB_Paging"
        Me.GB_Paging.Size = New System.Drawing.Size(400, 220)
        Me.GB_Paging.TabIndex = 0
        Me.GB_Paging.TabStop = False
        Me.GB_Paging.Text = "Paging"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(10, 26)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(57, 13)
        Me.Label20.TabIndex = 0
        Me.Label20.Text = "Data Rate"
        '
        'CB_PgRate
        '
        Me.CB_PgRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_PgRate.FormattingEnabled = True
        Me.CB_PgRate.Location = New System.Drawing.Point(120, 22)
        Me.CB_PgRate.Name = "CB_PgRate"
        Me.CB_PgRate.Size = New System.Drawing.Size(150, 21)
        Me.CB_PgRate.TabIndex = 1
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 54)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(69, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = "Data Format"
        '
        'CB_PgDataFormat
        '
        Me.CB_PgDataFormat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_PgDataFormat.FormattingEnabled = True
        Me.CB_PgDataFormat.Location = New System.Drawing.Point(120, 50)
        Me.CB_PgDataFormat.Name = "CB_PgDataFormat"
        Me.CB_PgDataFormat.Size = New System.Drawing.Size(150, 21)
        Me.CB_PgDataFormat.TabIndex = 3
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(10, 82)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(63, 13)
        Me.Label29.TabIndex = 4
        Me.Label29.Text = "Cap Code 1"
        '
        'MTB_PgCC1
        '
        Me.MTB_PgCC1.Location = New System.Drawing.Point(120, 78)
        Me.MTB_PgCC1.Name = "MTB_PgCC1"
        Me.MTB_PgCC1.Size = New System.Drawing.Size(100, 20)
        Me.MTB_PgCC1.TabIndex = 5
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 110)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(63, 13)
        Me.Label28.TabIndex = 6
        Me.Label28.Text = "Cap Code 2"
        '
        'MTB_PgCC2
        '
        Me.MTB_PgCC2.Location = New System.Drawing.Point(120, 106)
        Me.MTB_PgCC2.Name = "MTB_PgCC2"
        Me.MTB_PgCC2.Size = New System.Drawing.Size(100, 20)
        Me.MTB_PgCC2.TabIndex = 7
        '
        'RB_PgPMoff
        '
        Me.RB_PgPMoff.AutoSize = True
        Me.RB_PgPMoff.Location = New System.Drawing.Point(10, 136)
        Me.RB_PgPMoff.Name = "RB_PgPMoff"
        Me.RB_PgPMoff.Size = New System.Drawing.Size(144, 17)
        Me.RB_PgPMoff.TabIndex = 8
        Me.RB_PgPMoff.Text = "Promiscuous Mode Off"
        Me.RB_PgPMoff.UseVisualStyleBackColor = True
        '
        'UpdatePaging
        '
        Me.UpdatePaging.AutoSize = True
        Me.UpdatePaging.Location = New System.Drawing.Point(10, 190)
        Me.UpdatePaging.Name = "UpdatePaging"
        Me.UpdatePaging.Size = New System.Drawing.Size(60, 17)
        Me.UpdatePaging.TabIndex = 9
        Me.UpdatePaging.Text = "Update"
        Me.UpdatePaging.UseVisualStyleBackColor = True
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer2.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label32)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Size = New System.Drawing.Size(962, 408)
        Me.SplitContainer2.SplitterDistance = 300
        Me.SplitContainer2.TabIndex = 0
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(8, 8)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(357, 13)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "DART tower tests run in their own window: View > DART Test."
        '
        'AdvancedLabel
        '
        Me.AdvancedLabel.AutoSize = True
        Me.AdvancedLabel.Location = New System.Drawing.Point(8, 8)
        Me.AdvancedLabel.Name = "AdvancedLabel"
        Me.AdvancedLabel.Size = New System.Drawing.Size(285, 13)
        Me.AdvancedLabel.TabIndex = 0
        Me.AdvancedLabel.Text = "Radio must be On-Line to execute the functions."
        '
        'RetrieveGroup
        '
        Me.RetrieveGroup.Controls.Add(Me.Button1)
        Me.RetrieveGroup.Controls.Add(Me.Button4)
        Me.RetrieveGroup.Controls.Add(Me.Button2)
        Me.RetrieveGroup.Location = New System.Drawing.Point(6, 30)
        Me.RetrieveGroup.Name = "RetrieveGroup"
        Me.RetrieveGroup.Size = New System.Drawing.Size(200, 90)
        Me.RetrieveGroup.TabIndex = 1
        Me.RetrieveGroup.TabStop = False
        Me.RetrieveGroup.Text = "Radio Status"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(10, 22)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(85, 25)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Stat"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(105, 22)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(85, 25)
        Me.Button4.TabIndex = 1
        Me.Button4.Text = "Stat 1"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(10, 54)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(85, 25)
        Me.Button2.TabIndex = 2
        Me.Button2.Text = "Stat 2"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'PingGroupBox
        '
        Me.PingGroupBox.Controls.Add(Me.Label9)
        Me.PingGroupBox.Controls.Add(Me.PingIDbox)
        Me.PingGroupBox.Controls.Add(Me.Label15)
        Me.PingGroupBox.Controls.Add(Me.PingButton)
        Me.PingGroupBox.Controls.Add(Me.PingResult)
        Me.PingGroupBox.Location = New System.Drawing.Point(6, 126)
        Me.PingGroupBox.Name = "PingGroupBox"
        Me.PingGroupBox.Size = New System.Drawing.Size(200, 130)
        Me.PingGroupBox.TabIndex = 2
        Me.PingGroupBox.TabStop = False
        Me.PingGroupBox.Text = "Ping"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(10, 26)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(57, 13)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Remote ID"
        '
        'PingIDbox
        '
        Me.PingIDbox.Location = New System.Drawing.Point(80, 22)
        Me.PingIDbox.Name = "PingIDbox"
        Me.PingIDbox.Size = New System.Drawing.Size(60, 20)
        Me.PingIDbox.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(146, 26)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(39, 13)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "1-9998"
        '
        'PingButton
        '
        Me.PingButton.Location = New System.Drawing.Point(10, 52)
        Me.PingButton.Name = "PingButton"
        Me.PingButton.Size = New System.Drawing.Size(80, 25)
        Me.PingButton.TabIndex = 3
        Me.PingButton.Text = "Ping"
        Me.PingButton.UseVisualStyleBackColor = True
        '
        'PingResult
        '
        Me.PingResult.Location = New System.Drawing.Point(10, 88)
        Me.PingResult.Name = "PingResult"
        Me.PingResult.ReadOnly = True
        Me.PingResult.Size = New System.Drawing.Size(180, 20)
        Me.PingResult.TabIndex = 4
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(6, 264)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(120, 25)
        Me.Button12.TabIndex = 3
        Me.Button12.Text = "Tech Table"
        Me.Button12.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.TestChannel)
        Me.GroupBox1.Controls.Add(Me.RXfreq)
        Me.GroupBox1.Controls.Add(Me.TXfreq)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.LowButton)
        Me.GroupBox1.Controls.Add(Me.MidButton)
        Me.GroupBox1.Controls.Add(Me.UpperButton)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.CH4button)
        Me.GroupBox1.Controls.Add(Me.Ch5button)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Location = New System.Drawing.Point(212, 30)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(300, 160)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Test Channel"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(10, 26)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(45, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Channel"
        '
        'TestChannel
        '
        Me.TestChannel.Location = New System.Drawing.Point(70, 22)
        Me.TestChannel.Name = "TestChannel"
        Me.TestChannel.Size = New System.Drawing.Size(50, 20)
        Me.TestChannel.TabIndex = 1
        '
        'RXfreq
        '
        Me.RXfreq.AutoSize = True
        Me.RXfreq.Location = New System.Drawing.Point(140, 20)
        Me.RXfreq.Name = "RXfreq"
        Me.RXfreq.Size = New System.Drawing.Size(15, 13)
        Me.RXfreq.TabIndex = 2
        Me.RXfreq.Text = "RX"
        '
        'TXfreq
        '
        Me.TXfreq.AutoSize = True
        Me.TXfreq.Location = New System.Drawing.Point(140, 38)
        Me.TXfreq.Name = "TXfreq"
        Me.TXfreq.Size = New System.Drawing.Size(15, 13)
        Me.TXfreq.TabIndex = 3
        Me.TXfreq.Text = "TX"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(10, 66)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(75, 13)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "Channels 1-3"
        '
        'LowButton
        '
        Me.LowButton.Location = New System.Drawing.Point(100, 60)
        Me.LowButton.Name = "LowButton"
        Me.LowButton.Size = New System.Drawing.Size(60, 25)
        Me.LowButton.TabIndex = 5
        Me.LowButton.UseVisualStyleBackColor = True
        '
        'MidButton
        '
        Me.MidButton.Location = New System.Drawing.Point(165, 60)
        Me.MidButton.Name = "MidButton"
        Me.MidButton.Size = New System.Drawing.Size(60, 25)
        Me.MidButton.TabIndex = 6
        Me.MidButton.UseVisualStyleBackColor = True
        '
        'UpperButton
        '
        Me.UpperButton.Location = New System.Drawing.Point(230, 60)
        Me.UpperButton.Name = "UpperButton"
        Me.UpperButton.Size = New System.Drawing.Size(60, 25)
        Me.UpperButton.TabIndex = 7
        Me.UpperButton.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(10, 96)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(75, 13)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "Channels 4-5"
        '
        'CH4button
        '
        Me.CH4button.Location = New System.Drawing.Point(100, 90)
        Me.CH4button.Name = "CH4button"
        Me.CH4button.Size = New System.Drawing.Size(60, 25)
        Me.CH4button.TabIndex = 9
        Me.CH4button.UseVisualStyleBackColor = True
        '
        'Ch5button
        '
        Me.Ch5button.Location = New System.Drawing.Point(165, 90)
        Me.Ch5button.Name = "Ch5button"
        Me.Ch5button.Size = New System.Drawing.Size(60, 25)
        Me.Ch5button.TabIndex = 10
        Me.Ch5button.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 128)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(273, 13)
        Me.Label14.TabIndex = 11
        Me.Label14.Text = "The buttons show each channel's RX frequency."
        '
        'FactoryBox
        '
        Me.FactoryBox.Controls.Add(Me.Button3)
        Me.FactoryBox.Controls.Add(Me.CWbutton)
        Me.FactoryBox.Controls.Add(Me.TXsquarebutton)
        Me.FactoryBox.Controls.Add(Me.Button13)
        Me.FactoryBox.Controls.Add(Me.UnkeyButton)
        Me.FactoryBox.Controls.Add(Me.Button8)
        Me.FactoryBox.Controls.Add(Me.Button9)
        Me.FactoryBox.Controls.Add(Me.Button10)
        Me.FactoryBox.Controls.Add(Me.Button11)
        Me.FactoryBox.Controls.Add(Me.GroupBox2)
        Me.FactoryBox.Controls.Add(Me.resetATCTButton)
        Me.FactoryBox.Controls.Add(Me.atctFixTime)
        Me.FactoryBox.Location = New System.Drawing.Point(518, 30)
        Me.FactoryBox.Name = "FactoryBox"
        Me.FactoryBox.Size = New System.Drawing.Size(442, 376)
        Me.FactoryBox.TabIndex = 5
        Me.FactoryBox.TabStop = False
        Me.FactoryBox.Text = "Factory"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(10, 20)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(80, 25)
        Me.Button3.TabIndex = 0
        Me.Button3.Text = "Key TX"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'CWbutton
        '
        Me.CWbutton.Location = New System.Drawing.Point(95, 20)
        Me.CWbutton.Name = "CWbutton"
        Me.CWbutton.Size = New System.Drawing.Size(80, 25)
        Me.CWbutton.TabIndex = 1
        Me.CWbutton.Text = "CW"
        Me.CWbutton.UseVisualStyleBackColor = True
        '
        'TXsquarebutton
        '
        Me.TXsquarebutton.Location = New System.Drawing.Point(180, 20)
        Me.TXsquarebutton.Name = "TXsquarebutton"
        Me.TXsquarebutton.Size = New System.Drawing.Size(80, 25)
        Me.TXsquarebutton.TabIndex = 2
        Me.TXsquarebutton.Text = "Square"
        Me.TXsquarebutton.UseVisualStyleBackColor = True
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(265, 20)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(80, 25)
        Me.Button13.TabIndex = 3
        Me.Button13.Text = "TX Test"
        Me.Button13.UseVisualStyleBackColor = True
        '
        'UnkeyButton
        '
        Me.UnkeyButton.Location = New System.Drawing.Point(350, 20)
        Me.UnkeyButton.Name = "UnkeyButton"
        Me.UnkeyButton.Size = New System.Drawing.Size(80, 25)
        Me.UnkeyButton.TabIndex = 4
        Me.UnkeyButton.Text = "Unkey"
        Me.UnkeyButton.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(10, 50)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(80, 25)
        Me.Button8.TabIndex = 5
        Me.Button8.Text = "Power 10"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(95, 50)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(80, 25)
        Me.Button9.TabIndex = 6
        Me.Button9.Text = "Power 100"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(180, 50)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(80, 25)
        Me.Button10.TabIndex = 7
        Me.Button10.Text = "AT$B"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(265, 50)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(80, 25)
        Me.Button11.TabIndex = 8
        Me.Button11.Text = "AT$A"
        Me.Button11.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.Balance)
        Me.GroupBox2.Controls.Add(Me.Label36)
        Me.GroupBox2.Controls.Add(Me.LowBalance)
        Me.GroupBox2.Controls.Add(Me.Label35)
        Me.GroupBox2.Controls.Add(Me.HighBalance)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.modulation)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.FreqOffset)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.PowerCalibration)
        Me.GroupBox2.Controls.Add(Me.Label39)
        Me.GroupBox2.Controls.Add(Me.CarrierDetectThreshold)
        Me.GroupBox2.Controls.Add(Me.Label40)
        Me.GroupBox2.Controls.Add(Me.RSSIval)
        Me.GroupBox2.Controls.Add(Me.Button6)
        Me.GroupBox2.Controls.Add(Me.Button7)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 82)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(422, 210)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Calibration"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(10, 24)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(45, 13)
        Me.Label34.TabIndex = 0
        Me.Label34.Text = "Balance"
        '
        'Balance
        '
        Me.Balance.Location = New System.Drawing.Point(110, 20)
        Me.Balance.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.Balance.Minimum = New Decimal(New Integer() {127, 0, 0, -2147483648})
        Me.Balance.Name = "Balance"
        Me.Balance.Size = New System.Drawing.Size(60, 20)
        Me.Balance.TabIndex = 1
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(10, 50)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(69, 13)
        Me.Label36.TabIndex = 2
        Me.Label36.Text = "Low Balance"
        '
        'LowBalance
        '
        Me.LowBalance.Location = New System.Drawing.Point(110, 46)
        Me.LowBalance.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.LowBalance.Minimum = New Decimal(New Integer() {127, 0, 0, -2147483648})
        Me.LowBalance.Name = "LowBalance"
        Me.LowBalance.Size = New System.Drawing.Size(60, 20)
        Me.LowBalance.TabIndex = 3
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(10, 76)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(75, 13)
        Me.Label35.TabIndex = 4
        Me.Label35.Text = "High Balance"
        '
        'HighBalance
        '
        Me.HighBalance.Location = New System.Drawing.Point(110, 72)
        Me.HighBalance.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.HighBalance.Minimum = New Decimal(New Integer() {127, 0, 0, -2147483648})
        Me.HighBalance.Name = "HighBalance"
        Me.HighBalance.Size = New System.Drawing.Size(60, 20)
        Me.HighBalance.TabIndex = 5
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(10, 102)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(63, 13)
        Me.Label38.TabIndex = 6
        Me.Label38.Text = "Modulation"
        '
        'modulation
        '
        Me.modulation.Location = New System.Drawing.Point(110, 98)
        Me.modulation.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.modulation.Minimum = New Decimal(New Integer() {127, 0, 0, -2147483648})
        Me.modulation.Name = "modulation"
        Me.modulation.Size = New System.Drawing.Size(60, 20)
        Me.modulation.TabIndex = 7
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(10, 128)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(69, 13)
        Me.Label37.TabIndex = 8
        Me.Label37.Text = "Freq Offset"
        '
        'FreqOffset
        '
        Me.FreqOffset.Location = New System.Drawing.Point(110, 124)
        Me.FreqOffset.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.FreqOffset.Minimum = New Decimal(New Integer() {127, 0, 0, -2147483648})
        Me.FreqOffset.Name = "FreqOffset"
        Me.FreqOffset.Size = New System.Drawing.Size(60, 20)
        Me.FreqOffset.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 154)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Power Cal."
        '
        'PowerCalibration
        '
        Me.PowerCalibration.Location = New System.Drawing.Point(110, 150)
        Me.PowerCalibration.Maximum = New Decimal(New Integer() {127, 0, 0, 0})
        Me.PowerCalibration.Minimum = New Decimal(New Integer() {127, 0, 0, -2147483648})
        Me.PowerCalibration.Name = "PowerCalibration"
        Me.PowerCalibration.Size = New System.Drawing.Size(60, 20)
        Me.PowerCalibration.TabIndex = 11
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(10, 180)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(75, 13)
        Me.Label39.TabIndex = 12
        Me.Label39.Text = "CD Threshold"
        '
        'CarrierDetectThreshold
        '
        Me.CarrierDetectThreshold.Location = New System.Drawing.Point(110, 176)
        Me.CarrierDetectThreshold.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.CarrierDetectThreshold.Minimum = New Decimal(New Integer() {127, 0, 0, -2147483648})
        Me.CarrierDetectThreshold.Name = "CarrierDetectThreshold"
        Me.CarrierDetectThreshold.Size = New System.Drawing.Size(60, 20)
        Me.CarrierDetectThreshold.TabIndex = 13
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(200, 24)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(27, 13)
        Me.Label40.TabIndex = 14
        Me.Label40.Text = "RSSI"
        '
        'RSSIval
        '
        Me.RSSIval.Location = New System.Drawing.Point(250, 20)
        Me.RSSIval.Name = "RSSIval"
        Me.RSSIval.ReadOnly = True
        Me.RSSIval.Size = New System.Drawing.Size(60, 20)
        Me.RSSIval.TabIndex = 15
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(200, 60)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(90, 25)
        Me.Button6.TabIndex = 16
        Me.Button6.Text = "Read Cal."
        Me.Button6.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(200, 90)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(90, 25)
        Me.Button7.TabIndex = 17
        Me.Button7.Text = "Save Cal."
        Me.Button7.UseVisualStyleBackColor = True
        '
        'resetATCTButton
        '
        Me.resetATCTButton.Location = New System.Drawing.Point(10, 302)
        Me.resetATCTButton.Name = "resetATCTButton"
        Me.resetATCTButton.Size = New System.Drawing.Size(90, 25)
        Me.resetATCTButton.TabIndex = 10
        Me.resetATCTButton.Text = "Reset ATCT"
        Me.resetATCTButton.UseVisualStyleBackColor = True
        '
        'atctFixTime
        '
        Me.atctFixTime.Location = New System.Drawing.Point(110, 304)
        Me.atctFixTime.Name = "atctFixTime"
        Me.atctFixTime.Size = New System.Drawing.Size(50, 20)
        Me.atctFixTime.TabIndex = 11
        Me.atctFixTime.Text = "100"
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(3, 3)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.SplitContainer3)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer4)
        Me.SplitContainer1.Size = New System.Drawing.Size(962, 408)
        Me.SplitContainer1.SplitterDistance = 680
        Me.SplitContainer1.TabIndex = 0
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.TerminalWindow)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.BUT_TM_PPP)
        Me.SplitContainer3.Panel2.Controls.Add(Me.BUT_TM_ATVR)
        Me.SplitContainer3.Panel2.Controls.Add(Me.BUT_TM_Exit)
        Me.SplitContainer3.Panel2.Controls.Add(Me.BUT_TM_Paste)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Button5)
        Me.SplitContainer3.Size = New System.Drawing.Size(680, 408)
        Me.SplitContainer3.SplitterDistance = 360
        Me.SplitContainer3.TabIndex = 0
        '
        'TerminalWindow
        '
        Me.TerminalWindow.AllowDrop = True
        Me.TerminalWindow.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TerminalWindow.Location = New System.Drawing.Point(0, 0)
        Me.TerminalWindow.Name = "TerminalWindow"
        Me.TerminalWindow.Size = New System.Drawing.Size(680, 360)
        Me.TerminalWindow.TabIndex = 0
        '
        'BUT_TM_PPP
        '
        Me.BUT_TM_PPP.Location = New System.Drawing.Point(4, 8)
        Me.BUT_TM_PPP.Name = "BUT_TM_PPP"
        Me.BUT_TM_PPP.Size = New System.Drawing.Size(70, 25)
        Me.BUT_TM_PPP.TabIndex = 0
        Me.BUT_TM_PPP.Text = "+++"
        Me.BUT_TM_PPP.UseVisualStyleBackColor = True
        '
        'BUT_TM_ATVR
        '
        Me.BUT_TM_ATVR.Location = New System.Drawing.Point(80, 8)
        Me.BUT_TM_ATVR.Name = "BUT_TM_ATVR"
        Me.BUT_TM_ATVR.Size = New System.Drawing.Size(70, 25)
        Me.BUT_TM_ATVR.TabIndex = 1
        Me.BUT_TM_ATVR.Text = "ATVR"
        Me.BUT_TM_ATVR.UseVisualStyleBackColor = True
        '
        'BUT_TM_Exit
        '
        Me.BUT_TM_Exit.Location = New System.Drawing.Point(156, 8)
        Me.BUT_TM_Exit.Name = "BUT_TM_Exit"
        Me.BUT_TM_Exit.Size = New System.Drawing.Size(70, 25)
        Me.BUT_TM_Exit.TabIndex = 2
        Me.BUT_TM_Exit.Text = "EXIT"
        Me.BUT_TM_Exit.UseVisualStyleBackColor = True
        '
        'BUT_TM_Paste
        '
        Me.BUT_TM_Paste.Location = New System.Drawing.Point(232, 8)
        Me.BUT_TM_Paste.Name = "BUT_TM_Paste"
        Me.BUT_TM_Paste.Size = New System.Drawing.Size(70, 25)
        Me.BUT_TM_Paste.TabIndex = 3
        Me.BUT_TM_Paste.Text = "Paste"
        Me.BUT_TM_Paste.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(308, 8)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(70, 25)
        Me.Button5.TabIndex = 4
        Me.Button5.Text = "Clear"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'SplitContainer4
        '
        Me.SplitContainer4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer4.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer4.Name = "SplitContainer4"
        Me.SplitContainer4.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer4.Panel1
        '
        Me.SplitContainer4.Panel1.Controls.Add(Me.TextBoxCommchars)
        Me.SplitContainer4.Panel1.Controls.Add(Me.Label31)
        '
        'SplitContainer4.Panel2
        '
        Me.SplitContainer4.Panel2.Controls.Add(Me.BUT_RR)
        Me.SplitContainer4.Panel2.Controls.Add(Me.BUT_RT)
        Me.SplitContainer4.Panel2.Controls.Add(Me.BUT_RX)
        Me.SplitContainer4.Size = New System.Drawing.Size(278, 408)
        Me.SplitContainer4.SplitterDistance = 360
        Me.SplitContainer4.TabIndex = 0
        '
        'TextBoxCommchars
        '
        Me.TextBoxCommchars.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBoxCommchars.Location = New System.Drawing.Point(0, 13)
        Me.TextBoxCommchars.Multiline = True
        Me.TextBoxCommchars.Name = "TextBoxCommchars"
        Me.TextBoxCommchars.ReadOnly = True
        Me.TextBoxCommchars.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TextBoxCommchars.Size = New System.Drawing.Size(278, 347)
        Me.TextBoxCommchars.TabIndex = 0
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(99, 13)
        Me.Label31.TabIndex = 1
        Me.Label31.Text = "Typed characters"
        '
        'BUT_RR
        '
        Me.BUT_RR.Location = New System.Drawing.Point(4, 8)
        Me.BUT_RR.Name = "BUT_RR"
        Me.BUT_RR.Size = New System.Drawing.Size(60, 25)
        Me.BUT_RR.TabIndex = 0
        Me.BUT_RR.Text = "RR"
        Me.BUT_RR.UseVisualStyleBackColor = True
        '
        'BUT_RT
        '
        Me.BUT_RT.Location = New System.Drawing.Point(70, 8)
        Me.BUT_RT.Name = "BUT_RT"
        Me.BUT_RT.Size = New System.Drawing.Size(60, 25)
        Me.BUT_RT.TabIndex = 1
        Me.BUT_RT.Text = "RT"
        Me.BUT_RT.UseVisualStyleBackColor = True
        '
        'BUT_RX
        '
        Me.BUT_RX.Location = New System.Drawing.Point(136, 8)
        Me.BUT_RX.Name = "BUT_RX"
        Me.BUT_RX.Size = New System.Drawing.Size(60, 25)
        Me.BUT_RX.TabIndex = 2
        Me.BUT_RX.Text = "RX"
        Me.BUT_RX.UseVisualStyleBackColor = True
        '
        'Timer_Comm
        '
        Me.Timer_Comm.Interval = 100
        '
        'FreqCMS
        '
        Me.FreqCMS.Name = "FreqCMS"
        Me.FreqCMS.Size = New System.Drawing.Size(61, 4)
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "RadioManager.htm"
        '
        'Manager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 700)
        Me.Controls.Add(Me.TC_Interaction)
        Me.Controls.Add(Me.LogoBox1)
        Me.Controls.Add(Me.Product_InfoBox)
        Me.Controls.Add(Me.ButtonBox)
        Me.Controls.Add(Me.Communications)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.MenuStrip2)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MenuStrip2
        Me.MinimumSize = New System.Drawing.Size(1016, 739)
        Me.Name = "Manager"
        Me.Text = "Radio Manager"
        Me.MenuStrip2.ResumeLayout(False)
        Me.MenuStrip2.PerformLayout()
        Me.SplitContainer4.Panel1.ResumeLayout(False)
        Me.SplitContainer4.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer4.ResumeLayout(False)
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        CType(Me.CarrierDetectThreshold, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PowerCalibration, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FreqOffset, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.modulation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HighBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LowBalance, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Balance, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.FactoryBox.ResumeLayout(False)
        CType(Me.TestChannel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PingGroupBox.ResumeLayout(False)
        Me.PingGroupBox.PerformLayout()
        Me.RetrieveGroup.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.GB_Paging.ResumeLayout(False)
        Me.GB_Paging.PerformLayout()
        Me.GB_EncryptionGroup.ResumeLayout(False)
        Me.GB_EncryptionGroup.PerformLayout()
        CType(Me.ManDownTimer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ManDownGroup.ResumeLayout(False)
        Me.ManDownGroup.PerformLayout()
        Me.GB_PLGroupBox.ResumeLayout(False)
        Me.GB_PLGroupBox.PerformLayout()
        CType(Me.SlotNumber, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SlotQty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IdleRate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TXrateUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FrameTime, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SlotTimeBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_TDMAsettings.ResumeLayout(False)
        Me.GB_TDMAsettings.PerformLayout()
        Me.DigInBox.ResumeLayout(False)
        Me.DigInBox.PerformLayout()
        CType(Me.ProxTrigger, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrigSpeedUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrigDXbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_PositionGroup.ResumeLayout(False)
        Me.GB_PositionGroup.PerformLayout()
        CType(Me.NMEArateUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_GPSfunctionGroup.ResumeLayout(False)
        Me.GB_GPSfunctionGroup.PerformLayout()
        Me.GB_GPSmodeGroup.ResumeLayout(False)
        Me.GB_GPSmodeGroup.PerformLayout()
        CType(Me.CarrDetectLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PowerOutputSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_RFpower.ResumeLayout(False)
        Me.PNL_RFpower.PerformLayout()
        CType(Me.MaxPacket, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PNL_OTAbaud.ResumeLayout(False)
        Me.PNL_OTAbaud.PerformLayout()
        CType(Me.RepeaterGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepeaterDelayUD, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_RepeaterGroup.ResumeLayout(False)
        Me.GB_RepeaterGroup.PerformLayout()
        CType(Me.CTSthresholdUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SerTimeout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StopBitsUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumDataBits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_SerialPortGroup.ResumeLayout(False)
        Me.GB_SerialPortGroup.PerformLayout()
        CType(Me.GroupNum, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GB_OTAgroup.ResumeLayout(False)
        Me.GB_OTAgroup.PerformLayout()
        CType(Me.ChannelNumber, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_FreqGroup.ResumeLayout(False)
        Me.GB_FreqGroup.PerformLayout()
        Me.InteractionTab.ResumeLayout(False)
        Me.InteractionTab.PerformLayout()
        Me.TP_DART.ResumeLayout(False)
        Me.TP_Others.ResumeLayout(False)
        Me.TP_SCADA.ResumeLayout(False)
        Me.SecurityTab.ResumeLayout(False)
        Me.TP_PLtab.ResumeLayout(False)
        Me.TP_GXtab.ResumeLayout(False)
        Me.TP_Advanced.ResumeLayout(False)
        Me.TP_Advanced.PerformLayout()
        Me.TP_Basic.ResumeLayout(False)
        Me.TerminalTab.ResumeLayout(False)
        Me.TC_Interaction.ResumeLayout(False)
        CType(Me.LogoBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Product_InfoBox.ResumeLayout(False)
        Me.Product_InfoBox.PerformLayout()
        Me.ButtonBox.ResumeLayout(False)
        Me.ButtonBox.PerformLayout()
        CType(Me.StopUD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.COMbits, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Communications.ResumeLayout(False)
        Me.Communications.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
