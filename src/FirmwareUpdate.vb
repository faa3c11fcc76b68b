''' <summary>
''' Runs a radio firmware update as a state machine that a 250 ms timer tick steps through, using
''' BootloaderState. The Change File button picks a file, checks its name against
''' CurrentRadio.FirmwareFile, and reads the whole file into BinaryData and ByteCount. The Send
''' button only moves IDLE to STARTBOOTLOAD. The tick then sends +++ and a reset command at the
''' operational line settings, switches the COM port to 38400 8N1 while a background thread sends
''' wake bursts, and on hearing the bootloader hands BinaryData to the shared Xmodem object, which
''' writes to Manager.MyCommPipe. Every path ends in GOTO_IDLE, which restores the operational line
''' settings.
''' </summary>
Public Class FirmwareUpdate
    Inherits System.Windows.Forms.Form
    Friend MAXFILEBYTES As Integer = 2000000
    Friend FileNameToLoad As String = ""
    Friend FirmExention As String = "bin"
    ''' <summary>
    ''' Starts as MAXFILEBYTES + 1 bytes, but GetBinaryFile replaces it with an array sized to the
    ''' file. ByteCount, not the array length, says how many bytes are valid and will be sent.
    ''' </summary>
    Friend BinaryData(MAXFILEBYTES) As Byte
    Friend ByteCount As Integer = 0
    ''' <summary>
    ''' Only BOOT_2012 has a working path; in every state, BOOT_NONE or any other value sends the
    ''' machine to GOTO_IDLE.
    ''' </summary>
    Friend TargetBootMethod As BOOTLOADERS = BOOTLOADERS.BOOT_2012 'for board based bootloader
    Friend TargetFirmwareVer As String = ""
    Friend BytesTransferred As Integer = 0
    ''' <summary>
    ''' Set by the Stop button and checked at the top of every tick, which turns it into
    ''' BOOTCANCELLED; that state clears it again.
    ''' </summary>
    Friend CancelUpload As Boolean = False
    Enum BootStates
        IDLE
        STARTBOOTLOAD
        START_RESETRADIO
        RESETRADIO
        WAKEBOOTLOADER
        PUTINCOMMANDMODE
        WAITCOMMANDMODE
        HEARDBOOTLOADER
        STARTSENDING
        SENDINGFILE
        DONESENDING
        FAILEDWAKUP
        BOOTCANCELLED
        GOTO_IDLE
    End Enum
    Friend MyXmodem As Xmodem
    ''' <summary>
    ''' Written by the Send button and the close handler as well as by Timer1_Tick, which acts on it
    ''' at the next tick.
    ''' </summary>
    Friend BootloaderState As BootStates = BootStates.IDLE
    ''' <summary>
    ''' When true during WAKEBOOTLOADER it counts the same as a bootloader prompt response; IDLE and
    ''' STARTBOOTLOAD clear it.
    ''' </summary>
    Friend HearTheBootloader As Boolean = False
    Friend UploadInProgress As Boolean = False
    ''' <summary>
    ''' Line settings that ConfigureCommSettings(False) restores after the 38400 8N1 boot-speed
    ''' phase and whenever the machine returns to idle.
    ''' </summary>
    Friend OperationalBaud As Integer = 9600
    Friend Operationalbits As Integer = 8
    Friend Operationalstop As Integer = 1
    Friend OperationalParity As String = "N"

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()
        ' All four Xmodem write delegates point at the same Manager.MyCommPipe, so transfer data
        ' shares the serial link that the state machine uses for +++, the reset command and the
        ' wake bursts.
        MyXmodem = New Xmodem
        MyXmodem.StrWriteFunction = AddressOf Manager.MyCommPipe.Write
        MyXmodem.ChWriteFunction = AddressOf Manager.MyCommPipe.Write
        MyXmodem.ByteWriteFunction = AddressOf Manager.MyCommPipe.WriteByte
        MyXmodem.ByteArrayWriteFunction = AddressOf Manager.MyCommPipe.WriteByteArray
        StopButton.Enabled = False
        ' Overrides the designer's 10 ms interval. Every timing in Timer1_Tick is counted in 250
        ' ms steps, and the machine runs from construction for the whole life of the form.
        Timer1.Interval = 250
        Timer1.Enabled = True
        ProgressBar1.Visible = False
        ProgressBar1.Minimum = 0
        ' PersentDone is copied straight into Value each tick, so it has to stay within this 0 to
        ' 100 range.
        ProgressBar1.Maximum = 100
    End Sub
    ''' <summary>
    ''' Called at the start of every tick to copy the Xmodem counters and texts onto the form.
    ''' </summary>
    Friend Function UpdateStatusInfo() As Boolean
        Try
            BytesSentBox.Text = MyXmodem.TotalBytesOut
            StateBox.Text = MyXmodem.ProtocolText
            BlockErrBox.Text = MyXmodem.TotalBlockErrors.ToString
            BlockCountBox.Text = MyXmodem.TotalBlocksSent.ToString
            TransferStatusText.Text = MyXmodem.StatusText
            FileSizeTxt.Text = ByteCount.ToString + "(bytes)"
            ProgressBar1.Value = MyXmodem.PersentDone
            If MyXmodem.TransferInProgress Then
                ProgressBar1.Visible = True
            Else
                ProgressBar1.Visible = False
                ' This runs on every tick while no transfer is active, so StopThread is called
                ' repeatedly while idle.
                MyXmodem.StopThread() 'just to cover if we get stuck in a wait state, try to stop it again
            End If
        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Closing only hides the form and cancels the close, so the same instance and its timer keep
    ''' running. Setting GOTO_IDLE makes the next tick restore the operational line settings even
    ''' while the form is hidden.
    ''' </summary>
    Private Sub FirmwareUpdate_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            TransferStatusText.Text = ""
            Me.Hide()
            BootloaderState = BootStates.GOTO_IDLE
            e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Because closing only hides the form, Load runs once per instance, not on every reopen.
    ''' </summary>
    Private Sub FirmwareUpdate_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            FileNameToLoad = ""
            CancelUpload = False
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shows TargetFirmwareVer and TargetBootMethod, so the caller sets those first. Zeroing
    ''' ByteCount makes the Send button do nothing until a file is read again.
    ''' </summary>
    Public Sub InitializeForms()
        Try
            OpenFileDialog1.DefaultExt = ".txt"
            ByteCount = 0
            ' GetFileName sets its own filter each time it opens the dialog, so this one applies
            ' only if the dialog is shown elsewhere.
            OpenFileDialog1.Filter = "Radio Firmware files (*." + FirmExention + ")| *." + FirmExention
            OpenFileDialog1.Title = "Select File to Update Firmware"
            CurrentRev.Text = TargetFirmwareVer
            BootloadTypeBox.Text = TargetBootMethod.ToString
            FileNameBox.Text = FileNameToLoad
            MyXmodem.StateCounter = 0
            CancelUpload = False
        Catch ex As Exception

        End Try
    End Sub
    Public Sub ReadBinFromFile()
        Try
            ' Count here is the character count of the name. A name of zero or one character
            ' clears ByteCount, and the Send button then ignores clicks.
            If FileNameToLoad.Count > 1 Then
                FileNameBox.Text = FileNameToLoad
                GetBinaryFile(FileNameToLoad)
            Else
                ByteCount = 0
                FileNameBox.Text = ""
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Shared, so the last folder used is remembered across instances of the form.
    ''' </summary>
    Friend Shared DirectoryName As String = ""
    Public Sub GetBinaryFile(ByVal fname As String)
        Try
            ByteCount = 0
            ' ReadAllBytes returns an array exactly the file's length. If reading fails, ByteCount
            ' stays 0 from the line above and no upload can start.
            BinaryData = My.Computer.FileSystem.ReadAllBytes(fname)
            ByteCount = BinaryData.Count
        Catch ex As Exception
            MsgBox("Error. Could not read firmware file " + fname)
        End Try

    End Sub

    ''' <summary>
    ''' Loops until a file is accepted or the user cancels. When CurrentRadio.FirmwareFile is
    ''' non-empty, a path containing that text is accepted at once. Otherwise the user is asked: Yes
    ''' accepts the file anyway, No reopens the dialog, and Cancel clears FileNameToLoad and
    ''' returns.
    ''' </summary>
    Public Sub GetFileName()
        Try
            Dim HaveFirmwareFlag As Boolean = False
            ' Falls back to the desktop when no folder has been remembered or the remembered
            ' folder no longer exists.
            If (String.IsNullOrEmpty(DirectoryName)) Or System.IO.Directory.Exists(DirectoryName) = False Then
                DirectoryName = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            End If
            While Not HaveFirmwareFlag
                OpenFileDialog1.InitialDirectory = DirectoryName
                OpenFileDialog1.FileName = ""
                OpenFileDialog1.DefaultExt = FirmExention
                OpenFileDialog1.Filter = "Product Firmware (bin)|*.bin| All Files (*.*)|*.*"
                OpenFileDialog1.ShowDialog()
                FileNameToLoad = OpenFileDialog1.FileName
                ' A dialog dismissed without a choice leaves FileName empty, so the remembered
                ' folder is kept.
                If Not String.IsNullOrEmpty(OpenFileDialog1.FileName) Then
                    DirectoryName = System.IO.Path.GetDirectoryName(OpenFileDialog1.FileName)
                End If
                If CurrentRadio.FirmwareFile.Count > 0 Then
                    ' An empty name from a dismissed dialog never contains a non-empty
                    ' FirmwareFile, so it leads to the different-model prompt.
                    If FileNameToLoad.Contains(CurrentRadio.FirmwareFile) Then
                        HaveFirmwareFlag = True
                    Else
                        Select Case MsgBox("This file appears to be for a different model radio. Do you wish to proceed?", MsgBoxStyle.YesNoCancel)
                            Case MsgBoxResult.Yes
                                HaveFirmwareFlag = True
                            Case MsgBoxResult.Cancel
                                FileNameToLoad = ""
                                Exit Sub
                        End Select
                    End If
                Else
                    ' With no model file name to check, any choice is accepted, including an empty
                    ' one, which ReadBinFromFile then treats as no file.
                    HaveFirmwareFlag = True
                End If
            End While
        Catch ex As Exception

        End Try
    End Sub
    Public Sub UpdateFormInformation()
        Try
            BootloadTypeBox.Text = TargetBootMethod.ToString
            FileNameBox.Text = FileNameToLoad
        Catch ex As Exception

        End Try
    End Sub
    Private Sub OpenFileDialog1_FileOk(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles OpenFileDialog1.FileOk
        Try
            FileNameToLoad = OpenFileDialog1.FileName
        Catch ex As Exception

        End Try
    End Sub
    Private Sub CurrentRev_TextChanged(sender As System.Object, e As System.EventArgs) Handles CurrentRev.TextChanged

    End Sub
    ''' <summary>
    ''' Cancels on three levels: the state machine through CancelUpload, the transfer through
    ''' CancelTransfer, and Xmodem's own TransferTimer.
    ''' </summary>
    Private Sub StopButton_Click(sender As System.Object, e As System.EventArgs) Handles StopButton.Click
        Try
            CancelUpload = True
            MyXmodem.CancelTransfer = True
            MyXmodem.TransferTimer.Enabled = False
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Try
            If MyXmodem.TransferInProgress Then
                MsgBox("Wait.  Transfer is already in progress.")
                Exit Sub
            End If
            ' A click starts nothing unless a file has been read and the machine is idle.
            ' Otherwise it is ignored without a message.
            If ByteCount > 0 Then
                If BootloaderState = BootStates.IDLE Then
                    BootloaderState = BootStates.STARTBOOTLOAD
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Order matters: GetFileName sets FileNameToLoad, the form shows it, and ReadBinFromFile then
    ''' loads the bytes that the Send button checks through ByteCount.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Try
            GetFileName()
            UpdateFormInformation()
            ReadBinFromFile()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub Label5_Click(sender As System.Object, e As System.EventArgs) Handles Label5.Click

    End Sub
    ''' <summary>
    ''' Static locals keep their values between ticks. LastState holds the state seen on the last
    ''' tick, so a change of state can be detected before the Select acts.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        Static StateTim As DateTime = Now
        Static commandtimer As DateTime = Now
        Static pingCount As Integer = 0
        Static ResetAttempts As Integer = 0
        Static LastState As Integer = -1
        Static MsInState As Integer = 0
        Static KeepAliveTimer As Integer = 0
        Static MyBootThread As Threading.Thread
        Dim prevState As Integer = 0
        Try
            UpdateStatusInfo()
            ' MsInState counts milliseconds spent in the current state. Example: it is
            ' reset to 0 on the first tick in a state and reaches 1500 on the seventh, so a ">
            ' 1500" test first passes on the eighth tick, about 1.75 s in.
            MsInState += Timer1.Interval
            'deal with state change
            If LastState <> BootloaderState Then
                MsInState = 0
                LastState = BootloaderState
            End If
            ' Runs before the Select, so a Stop press overrides whatever state the tick would have
            ' handled.
            If CancelUpload Then BootloaderState = BootStates.BOOTCANCELLED
            If (Not MyBootThread Is Nothing) Then
                If MyBootThread.IsAlive Then
                    ' Once the machine leaves the wake state, for example on hearing the
                    ' bootloader, any running wake-burst thread is aborted on the next tick.
                    If BootloaderState <> BootStates.WAKEBOOTLOADER Then
                        MyBootThread.Abort()
                    End If
                End If
            End If
            Select Case BootloaderState
                Case BootStates.IDLE
                    BootStateText.Text = ""
                    StopButton.Enabled = False
                    StopButton.Visible = True
                    CancelUpload = False
                    BootStateText.Visible = True
                    HearTheBootloader = False
                    UploadInProgress = False
                    KeepAliveTimer = 0

                Case BootStates.STARTBOOTLOAD
                    ' With Skip Initialization checked, the file goes straight to Xmodem without
                    ' the +++, reset and wake steps.
                    If SkipInitBox.CheckState = CheckState.Checked Then
                        BootloaderState = BootStates.STARTSENDING
                    Else
                        BootloaderState = BootStates.PUTINCOMMANDMODE
                    End If
                    TransferStatusText.Text = ""
                    BootStateText.Text = "Start"
                    BootStateText.Visible = True
                    StopButton.Enabled = True
                    StopButton.Visible = True
                    ResetAttempts = 0
                    HearTheBootloader = False
                    UploadInProgress = True
                    ' Clears received data so that responses left over from before the update are
                    ' not read as replies to the commands that follow.
                    Subs.ClearMyComData()

                Case BootStates.START_RESETRADIO
                    ConfigureCommSettings(False)
                    BootloaderState = BootStates.RESETRADIO

                Case BootStates.RESETRADIO
                    BootStateText.Text = "Reset"
                    BootStateText.Visible = True
                    pingCount = 0
                    ' ResetAttempts counts passes through RESETRADIO since the last start. The check
                    ' below runs after the Select and overrides it, so the eleventh pass fails
                    ' with FAILEDWAKUP.
                    ResetAttempts += 1
                    Select Case TargetBootMethod
                        Case BOOTLOADERS.BOOT_NONE
                            BootloaderState = BootStates.GOTO_IDLE
                        Case BOOTLOADERS.BOOT_2012
                            If MyXmodem IsNot Nothing Then
                                MyXmodem.StatusText = ""
                            End If
                            Manager.MyCommPipe.Write("ATZ 666" & vbCrLf)
                            BootloaderState = BootStates.WAKEBOOTLOADER
                        Case Else
                            BootloaderState = BootStates.GOTO_IDLE
                    End Select
                    If ResetAttempts > 10 Then
                        BootloaderState = BootStates.FAILEDWAKUP
                    End If

                Case BootStates.WAKEBOOTLOADER
                    BootStateText.Text = "Waking " & pingCount.ToString
                    BootStateText.Visible = True
                    ' Called on every tick in this state. It reopens the port at 38400 8N1 only
                    ' the first time, because ConfigureCommSettings skips the reconnect when the
                    ' settings already match.
                    ConfigureCommSettings(True)
                    Select Case TargetBootMethod
                        Case BOOTLOADERS.BOOT_NONE
                            BootloaderState = BootStates.GOTO_IDLE
                        Case BOOTLOADERS.BOOT_2012
                            ' A burst starts on the first tick in this state; a later tick that
                            ' finds it finished falls back below instead of starting another.
                            If MyBootThread Is Nothing OrElse (MsInState = 0 And Not MyBootThread.IsAlive) Then
                                ' Sends wake bursts for about three seconds. WakeCount is
                                ' CInt(3000 / 70) = CInt(42.86) = 43 rounds. Each round writes
                                ' WakeString twice and two carriage returns, then waits until 70
                                ' ms have passed since the round began.
                                MyBootThread = New Threading.Thread(Sub(CommPipe As CommunicationPipe)
                                                                        Dim WakeString As String = "Bo0+1O*)"
                                                                        Dim WakeTime As Integer = 3000
                                                                        Dim WakeInterval As Integer = 70
                                                                        Dim WakeCount As Integer = CInt(WakeTime / WakeInterval)
                                                                        Dim RepeatCount As Integer = 2
                                                                        Dim IntervalWatch As New Stopwatch
                                                                        For i As Integer = 1 To WakeCount
                                                                            IntervalWatch.Reset()
                                                                            IntervalWatch.Start()
                                                                            Dim ElapsedMs As Double
                                                                            For j As Integer = 1 To RepeatCount
                                                                                CommPipe.Write(WakeString)
                                                                            Next
                                                                            CommPipe.Write(vbCr)
                                                                            CommPipe.Write(vbCr)
                                                                            ElapsedMs = IntervalWatch.Elapsed.TotalMilliseconds
                                                                            While IntervalWatch.Elapsed.TotalMilliseconds < WakeInterval
                                                                                Threading.Thread.Sleep(5)
                                                                            End While
                                                                        Next
                                                                    End Sub)
                                MyBootThread.Start(Manager.MyCommPipe)
                            End If
                            ' A finished thread means the burst ended with no bootloader heard.
                            ' The machine goes back to operational settings and sends +++ again,
                            ' which leads to another RESETRADIO pass.
                            If MyBootThread.IsAlive = False Then
                                BootloaderState = BootStates.PUTINCOMMANDMODE
                                ConfigureCommSettings(False)
                            End If
                            If CurrentCommand.Response = RadioResponses.GotBootloadPrompt Or HearTheBootloader Then
                                BootloaderState = BootStates.HEARDBOOTLOADER
                                Manager.MyCommPipe.Write(vbCrLf)
                            End If
                            ' This test runs last, so an OK response overrides the earlier
                            ' transitions in the same tick and returns the machine to command mode
                            ' at operational settings.
                            If CurrentCommand.Response = RadioResponses.GotOK Then
                                BootloaderState = BootStates.PUTINCOMMANDMODE
                                ConfigureCommSettings(False)
                            End If
                        Case Else
                            BootloaderState = BootStates.GOTO_IDLE
                    End Select

                Case BootStates.PUTINCOMMANDMODE
                    BootStateText.Text = "Send +++"
                    Select Case TargetBootMethod
                        Case BOOTLOADERS.BOOT_NONE
                            BootloaderState = BootStates.GOTO_IDLE
                        Case BOOTLOADERS.BOOT_2012
                            ' Waits about 1.75 s in this state before sending +++ (see the
                            ' MsInState example above). Received data is cleared first, so
                            ' the OK checked in WAITCOMMANDMODE comes from this +++.
                            If MsInState > 1500 Then
                                ClearMyComData()
                                Manager.MyCommPipe.Write("+++")
                                commandtimer = Now
                                BootloaderState = BootStates.WAITCOMMANDMODE
                            End If
                        Case Else
                            BootloaderState = BootStates.GOTO_IDLE
                    End Select

                Case BootStates.WAITCOMMANDMODE
                    Select Case TargetBootMethod
                        Case BOOTLOADERS.BOOT_NONE
                            BootloaderState = BootStates.GOTO_IDLE
                        Case BOOTLOADERS.BOOT_2012
                            ' Moves on after an OK or after 1.5 s, whichever comes first, so a
                            ' radio that does not answer is still sent the reset.
                            If (CurrentCommand.Response = RadioResponses.GotOK) Or (Now.Subtract(commandtimer).TotalMilliseconds > 1500.0) Then
                                ClearMyComData()
                                BootloaderState = BootStates.RESETRADIO
                            End If
                        Case Else
                            BootloaderState = BootStates.GOTO_IDLE
                    End Select

                Case BootStates.HEARDBOOTLOADER
                    ' Set before the Select so that only the BOOT_2012 branch keeps it; the other
                    ' branches replace it with GOTO_IDLE.
                    BootloaderState = BootStates.STARTSENDING
                    Select Case TargetBootMethod
                        Case BOOTLOADERS.BOOT_NONE
                            BootloaderState = BootStates.GOTO_IDLE
                        Case BOOTLOADERS.BOOT_2012
                            Manager.MyCommPipe.Write("pr" & vbCrLf)
                        Case Else
                            BootloaderState = BootStates.GOTO_IDLE
                    End Select

                Case BootStates.STARTSENDING
                    BootStateText.Text = "Sending"
                    Select Case TargetBootMethod
                        Case BOOTLOADERS.BOOT_NONE
                            BootloaderState = BootStates.GOTO_IDLE
                        Case BOOTLOADERS.BOOT_2012
                            MyXmodem.OneK = True
                            ' SendBytes is given ByteCount, so only the bytes read from the file
                            ' are sent, whatever the length of BinaryData.
                            MyXmodem.SendBytes(BinaryData, ByteCount, AddressOf Manager.MyCommPipe.Write, AddressOf Manager.MyCommPipe.Write)
                            BootloaderState = BootStates.SENDINGFILE
                        Case Else
                            BootloaderState = BootStates.GOTO_IDLE
                    End Select

                Case BootStates.SENDINGFILE
                    ' Hides the state label in the first half of each second and shows it in the
                    ' second half, which makes "Sending" blink while the transfer runs.
                    If Now.Millisecond < 500 Then BootStateText.Visible = False Else BootStateText.Visible = True
                    Select Case TargetBootMethod
                        Case BOOTLOADERS.BOOT_NONE
                            BootloaderState = BootStates.GOTO_IDLE
                        Case BOOTLOADERS.BOOT_2012
                            ' Xmodem reports the end of the transfer, whether finished, failed or
                            ' cancelled, by clearing TransferInProgress.
                            If Not MyXmodem.TransferInProgress Then
                                BootloaderState = BootStates.GOTO_IDLE
                            End If
                        Case Else
                            BootloaderState = BootStates.GOTO_IDLE
                    End Select

                Case BootStates.FAILEDWAKUP
                    BootloaderState = BootStates.GOTO_IDLE

                Case BootStates.BOOTCANCELLED
                    CancelUpload = False
                    BootloaderState = BootStates.GOTO_IDLE

                Case BootStates.GOTO_IDLE
                    BootloaderState = BootStates.IDLE
                    ' Every finished, failed or cancelled run passes through here, which puts the
                    ' port back on the operational settings before IDLE.
                    ConfigureCommSettings(False)
                Case Else
                    BootloaderState = BootStates.IDLE
            End Select
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' True selects the fixed boot speed of 38400 8N1, False the Operational fields. It acts only
    ''' for BOOT_2012 on a COM port. The port is closed and reopened only when a setting differs, so
    ''' repeated calls from each tick leave an already matching port open.
    ''' </summary>
    Sub ConfigureCommSettings(ByVal BootSpeed As Boolean)
        Try
            Select Case TargetBootMethod
                Case BOOTLOADERS.BOOT_NONE
                Case BOOTLOADERS.BOOT_2012
                    If Manager.MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then
                        If Not BootSpeed Then
                            If (Manager.MyCommPipe.COMbaud <> OperationalBaud) Or (Manager.MyCommPipe.COMbits <> Operationalbits) Or (Manager.MyCommPipe.COMstop <> Operationalstop) Or (Manager.MyCommPipe.COMparity <> OperationalParity) Then
                                Manager.MyCommPipe.Close()
                                Manager.MyCommPipe.COMbaud = OperationalBaud
                                Manager.MyCommPipe.COMbits = Operationalbits
                                Manager.MyCommPipe.COMstop = Operationalstop
                                Manager.MyCommPipe.COMparity = OperationalParity
                                Manager.MyCommPipe.ConnectPipe()
                                ' Keeps the main window's baud selector showing the speed the port
                                ' now uses.
                                PositionCombo(Manager.COMBaudBox, Manager.MyCommPipe.COMbaud.ToString)
                            End If
                        Else
                            If (Manager.MyCommPipe.COMbaud <> 38400) Or (Manager.MyCommPipe.COMbits <> 8) Or (Manager.MyCommPipe.COMstop <> 1) Or (Manager.MyCommPipe.COMparity <> "N") Then
                                Manager.MyCommPipe.Close()
                                Manager.MyCommPipe.COMbaud = 38400
                                Manager.MyCommPipe.COMbits = 8
                                Manager.MyCommPipe.COMstop = 1
                                Manager.MyCommPipe.COMparity = "N"
                                Manager.MyCommPipe.ConnectPipe()
                                PositionCombo(Manager.COMBaudBox, Manager.MyCommPipe.COMbaud.ToString)
                            End If
                        End If
                    End If
                Case Else
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub FirmwareUpdate_Resize(sender As System.Object, e As System.EventArgs) Handles Me.Resize
    End Sub
End Class
