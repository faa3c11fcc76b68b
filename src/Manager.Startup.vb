Imports System.IO
Imports System.Data
Imports System.Xml
Imports System.Xml.Serialization
Imports RadioManager.Subs
Imports RadioManager.Manager
Imports RadioManager.SubsModels
Imports RadioManager.INIsubs
Imports RadioManager.RadioUtilities
Imports RadioManager.PasswordEncryptor
Imports RadioManager.ProductFormMaker
Imports System.Reflection.Emit

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    Private WithEvents TCPportNumBox As System.Windows.Forms.NumericUpDown
    Private WithEvents TCPhostIP As System.Windows.Forms.TextBox
    Private WithEvents TCPServerIP As System.Windows.Forms.ComboBox

    Public HiddenTabs As New List(Of TabPage)
    Public ColorCollector As New Collection

#Region "Global Declarations"
    ''' <summary>
    ''' Backing store for mySyncdAL; code that adds text for the display should go through the
    ''' synchronized wrapper, because adding here directly skips its lock.
    ''' </summary>
    Public myAL As New ArrayList
    ''' <summary>
    ''' Both names refer to the same list; the wrapper locks each call on its own, and the timer
    ''' tick removes entries from the front and appends them to TextBoxCommchars.
    ''' </summary>
    Public mySyncdAL As ArrayList = ArrayList.Synchronized(myAL)
    ''' <summary>
    ''' Filled once by the constructor, in a fixed order; nothing else here adds or removes entries.
    ''' </summary>
    Public TechIOlist As New List(Of TechIO)
#End Region

    ''' <summary>
    ''' InitializeComponent must run first, because the last lines use LBL_FileName, which it
    ''' creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        ' Entries are appended in this exact order; note that the "?" Unknown entry and the "U"
        ' USB entry are given the same second value, 1.
        Dim NewTechIO As TechIO
        NewTechIO = New TechIO("S", 0, "RS232", 8)
        TechIOlist.Add(NewTechIO)
        NewTechIO = New TechIO("U", 1, "USB", 8)
        TechIOlist.Add(NewTechIO)
        NewTechIO = New TechIO("T", 6, "RS485", 8)
        TechIOlist.Add(NewTechIO)
        NewTechIO = New TechIO("F", 2, "RS422", 8)
        TechIOlist.Add(NewTechIO)
        NewTechIO = New TechIO("G", 4, "GPIO", 8)
        TechIOlist.Add(NewTechIO)
        NewTechIO = New TechIO("A", 3, "DTX Analog", 8)
        TechIOlist.Add(NewTechIO)
        NewTechIO = New TechIO("D", 9, "FIO", 8)
        TechIOlist.Add(NewTechIO)
        NewTechIO = New TechIO("?", 1, "Unknown", 8)
        TechIOlist.Add(NewTechIO)
        NewTechIO = New TechIO("E", 5, "Ethernet", 8)
        TechIOlist.Add(NewTechIO)

        ' The file name label stays hidden and empty until some other code fills it; the Discover
        ' button hides it again each time it is clicked.
        LBL_FileName.Visible = False
        LBL_FileName.Text = ""
    End Sub

#Region "General Utility Programs"

    ''' <summary>
    ''' Saves in a fixed order: the XML app settings, then the ini file, then the comm pipe is shut
    ''' down; if SaveConfig throws, Shutdown is skipped and the error is silently discarded.
    ''' </summary>
    Private Sub ManagerClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If MyAppSettings IsNot Nothing Then Me.SaveAppSettings(AppSetFileName, MyAppSettings)
            INIsubs.SaveConfig(ManagerConfigFile)
            MyCommPipe.Shutdown()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' rd is passed ByRef so the restore routine can hand back a different instance; any error is
    ''' ignored, so whatever values the caller set before the call stay in place.
    ''' </summary>
    Sub LoadAppSettings(ByVal Fname As String, ByRef rd As Object)
        Dim MyXMLsvr As New XMLsaver
        Try
            MyXMLsvr.RestoreXMLobject(Fname, rd)
        Catch ex As Exception
        End Try
        MyXMLsvr = Nothing
    End Sub

    ''' <summary>
    ''' Errors while writing are swallowed, so the caller gets no sign that saving failed.
    ''' </summary>
    Public Sub SaveAppSettings(ByVal Fname As String, ByRef rd As AppSettings)
        Dim MyXMLsvr As New XMLsaver
        Try
            MyXMLsvr.SaveObjectToXML(Fname, rd)
        Catch ex As Exception

        End Try
        MyXMLsvr = Nothing
    End Sub

    ''' <summary>
    ''' Escape clears both the embedded terminal and the separate terminal form, but only while
    ''' connected with the factory box showing; any other key is passed through untouched.
    ''' </summary>
    Private Sub Manager_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If MyCommPipe.Connected And FactoryBox.Visible = True Then
            Select Case e.KeyChar
                Case ChrW(Keys.Escape)
                    TerminalWindow.Clear()
                    MyTerminal.Clear()
                    e.Handled = True
            End Select
        End If
    End Sub

    Private Sub Manager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim MyImageList As ImageList
        Dim MyMem As Integer

        ' Remembers the designed minimum size before any settings can change the window.
        DefaultWindowSize = MinimumSize
        Text = "Radio Manager" & ProductVersion
        MySerialViewer = New SerialViewer

        Try
            MyAppSettings = New AppSettings()
            ' EXPERT is set before the file is read, so it survives when the XML file is missing
            ' or cannot be read.
            MyAppSettings.ViewMode = viewMODES.EXPERT        'Start with EXPERT view

            LoadAppSettings(AppSetFileName, MyAppSettings)
            If MyAppSettings IsNot Nothing And MyAppSettings.Assistance <> helpNeeded.NoHelp Then
                MyAppSettings.Assistance = helpNeeded.Firsttimer
            Else
                MyAppSettings.ViewMode = viewMODES.BASIC          'Then Maybe start with beginner view,  unless expert is selected
            End If
            ' Marks the radio as not yet read; the Discover button sets this again every time it
            ' is clicked.
            MyAppSettings.AdvView = viewMODES.UnreadRadio
        Catch ex As Exception
        End Try

        Try
            MyCommPipe = New CommunicationPipe        '  Create the Com port and thread settings
            MyFirmwareUpdate = New FirmwareUpdate       'Initialize Update class
            ' TerminalForm takes MyCommPipe in its constructor, so this line has to come after the
            ' pipe is created.
            If MyTerminal Is Nothing Then MyTerminal = New TerminalForm(MyCommPipe)      'This form should be created after commport pipe is.
            MyTerminal.Hide()                                                'Keep hidden

            If myWMXform Is Nothing Then
                myWMXform = New WMXform      ' Create form for selecting assign features
                myWMXform.Hide()
            End If

            If m_DartTestForm Is Nothing Then
                m_DartTestForm = New DARTTestForm()
                m_DartTestForm.Hide()
            End If

        Catch ex As Exception

        End Try

        Try
            UpdateFirmwareToolStripMenuItem.Visible = True
            FactoryBox.Visible = False
            ConfigFileText.Text = "None"
            LoadToolTips()

            ' Icons for the frequency tree

            MyImageList = New ImageList
            MyImageList.Images.Add("IMG_CH", My.Resources.ch)
            MyImageList.Images.Add("IMG_RX", My.Resources.rx)
            MyImageList.Images.Add("IMG_TX", My.Resources.tx)
            MyImageList.Images.Add("IMG_WIDE", My.Resources.wide)
            MyImageList.Images.Add("IMG_NARROW", My.Resources.narrow)
            MyImageList.Images.Add("IMG_BANDWIDTH", My.Resources.bandwidth)
            FreqTree.ImageList = MyImageList

            ' Tag holds whether a search is running; the Discover click sets it to True when a
            ' search starts and to False when it stops.
            DiscoverButton.Tag = False
            ManagerIOport = "COM1"
            MyCommPipe.COMbaud = 9600
            TC_Interaction.SelectTab(0)
            COMbits.Minimum = 7
            COMbits.Maximum = 8
            COMbits.Value = 8

            InitializeRadioList()                ' Load the current list of M5 and M7 radios and parameters
            ModelNumBox.Items.Clear()            ' Look for different types of radios
            ' "    None" takes index 0 and models with no ModelNumber are skipped, so the combo
            ' index matches the MyRadios position plus one only when every model has a number.
            ModelNumBox.Items.Add("    None")
            For Each Model In MyRadios
                If Model.ModelNumber IsNot Nothing Then ModelNumBox.Items.Add(Model.ModelNumber.Value)
            Next
            ModelNumBox.SelectedIndex = 0

            UpdateTestSettings()
            TestChannel.Value = 1
            NoFactorySettings()        'Dont't show advanced stuff

            ' Fill ComPortList combobox 
            LoadComPortBox(ComPortList, 32)

            Try
                ' The log name uses the year and the day of the year with no padding, so on day 45
                ' it ends in "_45.txt" and a new file name starts each day.
                LogFilePath = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & CompanyName & "\"
                logFilename = "RMlog_" & Now.Year & "_" & Now.DayOfYear & ".txt"
                ' Built from the My Documents special folder; the directory created below is this
                ' one, and the ini file lives in it.
                ManagerDataDir = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\" & CompanyName & "\" & Application.ProductName & "\"
                ManagerConfigFile = ManagerDataDir & "manager.ini"
                LastStoreDirectory = ""
            Catch ex As Exception
            End Try

            Try
                If Not (My.Computer.FileSystem.DirectoryExists(ManagerDataDir)) Then My.Computer.FileSystem.CreateDirectory(ManagerDataDir)
            Catch ex As Exception
                MsgBox("Error.  Cannot create RadioManger data directory: " & ManagerDataDir)
            End Try

            Try
                ' If there is no ini file yet, RV-M7 becomes the current radio and a default ini
                ' file is written, so the next start takes the LoadConfig branch.
                If My.Computer.FileSystem.FileExists(ManagerConfigFile) Then
                    LoadConfig(ManagerConfigFile)          'Get current ini file
                Else
                    CurrentRadio = GetRadioModel("RV-M7")        'Set default to M7
                    SaveConfig(ManagerConfigFile)                    'Write out default ini file
                End If

            Catch ex As Exception
                MsgBox("Error.  Cannot create RadioManger . ini settings file in: " & ManagerConfigFile)
            End Try

            MyAppSettings.ViewMode = viewMODES.EXPERT

            ' Ensures BuildFeatureTabs below gets a model even if LoadConfig left CurrentRadio
            ' empty.
            If CurrentRadio Is Nothing Then CurrentRadio = GetRadioModel("RV-M7")      'just in case!
            Me.Text = MyCompanyName & " Radio Manager " & Microsoft.VisualBasic.Left(Me.ProductVersion.ToString, 3)

        Catch ex As Exception

        End Try

        Try
            BuildFeatureTabs(CurrentRadio)
            ClearUpdateChecks()

            If ManagerIOport Is Nothing Then ManagerIOport = "COM1"
            ' A negative result from PositionCombo is treated as "not found": if the saved port is
            ' not in the list, the first listed port is selected and stored back in ManagerIOport;
            ' with an empty list, ManagerIOport is left as it is.
            ' A TCP client link named by manager.ini's CommMode is shown and used again.
            If MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.TCPclient Then
                ComPortList.SelectedItem = TCPCLIENT_TXT
            ElseIf PositionCombo(ComPortList, ManagerIOport) < 0 And ComPortList.Items.Count > 0 Then       ''Make sure that some port is actually selected and use that port
                ComPortList.SelectedIndex = 0
                ManagerIOport = ComPortList.SelectedItem
            End If
            ' Comparing with Nothing checks against the type's default value, so a zero baud
            ' becomes 9600.
            If MyCommPipe.COMbaud = Nothing Then MyCommPipe.COMbaud = 9600
            ' This only changes what the combo shows; COMbaud itself keeps its value.
            If PositionCombo(COMBaudBox, MyCommPipe.COMbaud.ToString) < 0 Then PositionCombo(COMBaudBox, "9600")

            ' ComTimer starts from zero; each tick then adds the timer interval in seconds, and
            ' pressing Enter in the terminal resets it.
            ComTimer = 0
            Timer_Comm.Start()          ' Begin timer for periodic communcation  must be after input port is set....
            DiscoverButton.Focus()              ' Set focus to detect button
        Catch ex As Exception

        End Try

        Try
            ' Settings group boxes stay hidden, and write buttons stay off, until a radio has been
            ' read.
            ShowSettingsGroupBoxs(False)           ' Start as invis,  Do Not enable Write buttons yet
            MyTextViewer = New TextViewer
            MyTextViewer.Hide()

        Catch ex As Exception

        End Try

    End Sub

    Function App_Path() As String
        App_Path = System.AppDomain.CurrentDomain.BaseDirectory
    End Function

    ''' <summary>
    ''' Top-level nodes (Level 0) cannot have their labels edited; any deeper node can.
    ''' </summary>
    Private Sub FreqTree_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles FreqTree.AfterSelect
        Dim myindex As Integer = e.Node.Index
        Dim level As Integer = e.Node.Level

        If level = 0 Then
            FreqTree.LabelEdit = False
        Else
            FreqTree.LabelEdit = True
        End If
        If e.Node.Index = 1 Then
        End If

    End Sub

    Private Sub BasicBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ContextMenuStrip1_Opening(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs)

    End Sub

    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub

    Private Sub FileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.Click

    End Sub

    Private Sub Label6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SerialBaudLabel.Click

    End Sub


    ''' <summary>
    ''' Writes to the path worked out in Manager_Load, so it depends on that load having run first.
    ''' </summary>
    Private Sub SaveConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        SaveConfig(ManagerConfigFile)
    End Sub

#End Region


    ''' <summary>
    ''' The Static locals keep their values between ticks; they exist once per method, not once per
    ''' call.
    ''' </summary>
    Public Sub Timer_Comm_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Comm.Tick
        Static TickCycle As Integer = 0
        Static MachineMs As Integer = 0
        Static BytesRead As Integer = 0
        Static mSprocc As Double = 0.0
        Static LastTickTime As Date = Now
        Dim ts As TimeSpan
        Dim msElapsed As Integer

        ' Measures the real time since the previous tick, which can be longer than the set
        ' interval when the UI thread is busy.
        msElapsed = CInt((Now.Subtract(LastTickTime).TotalMilliseconds))
        LastTickTime = Now
        ' Adds the nominal interval, not the time actually elapsed; with a 100 ms interval each
        ' tick adds 0.1 because "/" divides as floating point.
        ComTimer = ComTimer + Me.Timer_Comm.Interval / 1000
        ' Each part is padded to two digits, so 9:05:03 is shown as "09:05:03".
        TimeLabel.Text = Now.TimeOfDay.Hours.ToString("00") & ":" & Now.TimeOfDay.Minutes.ToString("00") & ":" & Now.TimeOfDay.Seconds.ToString("00")


        ' Sets the title on every tick from the current view mode, replacing whatever title
        ' Manager_Load set.
        If MyAppSettings.ViewMode = viewMODES.EXPERT Then Me.Text = "Radio Manager  " & Me.ProductVersion & "   (Expert mode)" Else Me.Text = "Radio Manager  " & Me.ProductVersion

        ' The state machine's return value drives the BERT display below, which only updates when
        ' it is greater than 1.
        MachineMs = RunCommStateMachine(BytesRead)
        If MachineMs > 50 Then
            msElapsed = msElapsed
        End If

        ' Start/Stop operations based on serial port status
        ClearUpdates.Enabled = (Update1.Checked Or Update2.Checked Or Update3.Checked Or Update4.Checked _
                                  Or Update5.Checked Or Update6.Checked Or Update7.Checked Or Update8.Checked _
                                  Or Update9.Checked Or Update10.Checked Or UpdatePL1.Checked Or UpdatePaging.Checked _
                                  Or UpdateOTA.Checked)
        ' ClearUpdates.Enabled was just set to "any update box checked", so with Update3 checked
        ' but no connection the Write button stays off.
        WriteButton.Enabled = ClearUpdates.Enabled And MyCommPipe.Connected          ' Show  update button only if there are some text updates

        ' Counts 1, 2, 3, 4 and then back to 0, a cycle of five ticks.
        TickCycle = TickCycle + 1
        If TickCycle > 4 Then
            TickCycle = 0
        End If

        If MyBERT IsNot Nothing Then
            If MyBERT.Visible And MachineMs > 1 Then
                ' Shown as "ms(bytes)ratio"; for example, MachineMs 12 with BytesRead 4 shows
                ' "12(4)3".
                mSprocc = MachineMs / BytesRead
                MyBERT.LBL_mSprocc.Text = MachineMs & "(" & BytesRead.ToString & ")" & mSprocc.ToString
            End If
        End If

        ts = Now.Subtract(LastTickTime)
        If ts.TotalMilliseconds > 100 Then
            msElapsed = msElapsed
        End If

        ' Keeps the newest text: at 5200 characters, the first 1200 are dropped.
        If TextBoxCommchars.Text.Length > 5000 Then TextBoxCommchars.Text = Microsoft.VisualBasic.Right(TextBoxCommchars.Text, 4000)

        Dim incommingsring = ""

        '' Items in Arraylist from data thread,  sync
        If Me.mySyncdAL.Count > 0 Then
            ' Joins the queued items in the order they arrived and appends them with one
            ' AppendText call; items added while the loop runs are picked up by the same loop.
            Do While Me.mySyncdAL.Count > 0
                incommingsring = incommingsring & Me.mySyncdAL(0)
                Me.mySyncdAL.RemoveAt(0)
            Loop
            Me.TextBoxCommchars.AppendText(incommingsring)
        End If


    End Sub

    ''' <summary>
    ''' Toggles between starting and stopping a search for a radio, based on whether the comm state
    ''' is IDLE.
    ''' </summary>
    Private Sub DiscoverButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DiscoverButton.Click
        Dim myreply As DialogResult
        Dim clickDone As Boolean = False
        Try
            ' While a firmware upload is running, the click returns at once and changes nothing.
            If MyFirmwareUpdate.Visible Then
                If MyFirmwareUpdate IsNot Nothing Then
                    If Not MyFirmwareUpdate.UploadInProgress Then
                        MyFirmwareUpdate.Hide()
                        MyFirmwareUpdate.Visible = False
                    Else
                        Exit Sub                          ' firmware update in progress........DO not start quick discover
                    End If
                End If
            End If

            If ComState = csSTATE.IDLE Then
                DiscoverButton.Text = "Stop Searching"
                TerminalWindow.Clear()
                ComState = csSTATE.OPEN_CONNECTION       ' Start comm state machine. should look for response from radio. 
                ' Pending queued commands are discarded before the search operation is set.
                FlushQueue()
                DiscoverButton.Tag = True
                CurrentOperation = COperation.qSearchRadio
                LBL_FileName.Visible = False

            Else
                DiscoverButton.Text = "Discover Radio"          'Stop 
                TerminalWindow.Clear()
                FlushQueue()
                ' Sets the comm state to GOING_TO_IDLE rather than IDLE, and, when connected,
                ' queues EXIT so the radio leaves command mode.
                ComState = csSTATE.GOING_TO_IDLE
                StatusTextTop.Text = "Off-Line"
                DiscoverButton.Tag = False
                If MyCommPipe.Connected Then
                    PutInCommandQueue("EXIT", "")       ' to radiocommand state
                    ConnectedInCommandMode = False
                    CurrentOperation = COperation.qRadiotoTextMode
                End If
                MyAppSettings.AdvView = viewMODES.UnreadRadio
                LBL_FileName.Visible = False
            End If
            clickDone = True

        Catch ex As Exception

        End Try
        ' Runs only after a swallowed error: when the link is connected, EXIT is queued and
        ' the operation becomes qRadiotoTextMode.
        If Not clickDone AndAlso MyCommPipe.Connected Then
            PutInCommandQueue("EXIT", "")       ' to radiocommand state
            ConnectedInCommandMode = False
            CurrentOperation = COperation.qRadiotoTextMode
            MyAppSettings.AdvView = viewMODES.UnreadRadio
        End If
        MyAppSettings.AdvView = viewMODES.UnreadRadio
    End Sub

    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Me.Close()
    End Sub

    Private Sub COMBaudBox_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles COMBaudBox.Click
    End Sub

    Private Sub COMBaudBox_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles COMBaudBox.MouseClick

    End Sub

    Private Sub COMBaudBox_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles COMBaudBox.MouseDown

    End Sub

    ''' <summary>
    ''' If the text cannot be converted, the exception is swallowed and the previous baud stays.
    ''' </summary>
    Private Sub COMBaudBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            MyCommPipe.COMbaud = StringToInt(COMBaudBox.Text)
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Passes typed keys to the radio only while connected; when not connected the terminal control
    ''' handles keys as usual.
    ''' </summary>
    Private Sub TerminalWindow_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TerminalWindow.KeyPress
        Static EscapeCount As Integer = 0
        Static lastESC As Date

        Try
            Dim writeme As Char = e.KeyChar
            If MyCommPipe.Connected Then
                Select Case e.KeyChar
                    Case ChrW(Keys.Escape)
                        ' Shift+Escape clears the terminal without sending anything, while a plain
                        ' Escape is sent; neither sets Handled, so the control also receives the
                        ' key.
                        If My.Computer.Keyboard.ShiftKeyDown Then
                            TerminalWindow.Clear()
                        Else
                            MyCommPipe.Write(writeme)
                        End If
                        EscapeCount += 1
                        lastESC = Now
                    Case ChrW(Keys.Enter)
                        ' Enter resets the ComTimer count and the Escape counter before the
                        ' carriage return is sent.
                        ComTimer = 0
                        EscapeCount = 0
                        MyCommPipe.Write(writeme)
                        e.Handled = True

                    ' Character 22 is Ctrl+V: any text on the clipboard is sent to the radio as
                    ' one string, and Handled is left unset.
                    Case ChrW(22)
                        If Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then
                            Dim s As String
                            s = CStr(Clipboard.GetData(DataFormats.Text))    'send clipboard contents to radio
                            MyCommPipe.Write(s)
                        End If

                    Case Else
                        EscapeCount = 0
                        MyCommPipe.Write(writeme)
                        ' Setting Handled stops the control from processing the key itself, so the
                        ' character goes only to the radio.
                        e.Handled = True
                End Select
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Text is dropped without any notice when the link is down; s is passed ByRef but is never
    ''' changed.
    ''' </summary>
    Private Sub SendString(ByRef s As String)
        If MyCommPipe.Connected Then MyCommPipe.Write(s)
        Exit Sub

    End Sub

    ''' <summary>
    ''' The command name is upper-cased before matching, so "band" and "BAND" both return True;
    ''' OPTIONS also returns True, and every other command returns False.
    ''' </summary>
    Public Function ProcessRadioErrors() As Boolean

        Dim CmdSentToRadio As String = UCase(CurrentCommand.CommandSent)

        ProcessRadioErrors = False
        Select Case CmdSentToRadio
            Case "BAND"
                Return True
            Case "OPTIONS"
                Return True
            Case Else
                Return False
        End Select

    End Function

End Class
