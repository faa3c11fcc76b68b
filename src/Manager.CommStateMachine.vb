Imports System.Text
Imports System.Security.AccessControl
Imports System.Threading.Thread

Imports System.Net.Sockets
Imports Microsoft.Win32
Imports System.IO.Ports
Imports RadioManager.RadioEnums
Imports OfficeOpenXml
Imports OfficeOpenXml.Style

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

#Region "Start Up and Communications"

    ''' <summary>
    ''' Runs one step of the connection state machine per call, chosen by ComState. It then
    ''' refreshes the controls that depend on ConnectedInCommandMode and on the pipe, and finally
    ''' drains any bytes waiting on MyCommPipe into Communications.ProcessNewData. Incoming data is
    ''' read only after the state Select has run, so whatever that data changes in CurrentCommand is
    ''' seen by the states on the next call. NewByteCount returns the number of bytes read in this
    ''' call, or 0 when none arrived. The return value is the whole milliseconds spent since
    ''' TimeAtStart was set at entry.
    ''' </summary>
    Public Function RunCommStateMachine(Optional ByRef NewByteCount As Integer = 0) As Integer
        ' Static, so it outlives the call, but it is reassigned at entry on every call. It is the
        ' reference point for the lap times and for the return value.
        Static TimeAtStart As DateTime = Now
        Dim LapTime1 As Integer = 0
        Dim LapTime2 As Integer = 0
        Dim LapTime3 As Integer = 0
        Dim LapTime4 As Integer = 0
        Dim LapTime5 As Integer = 0
        Dim TotalTime As Integer
        ' EffectivePeriod and TimeAtLastCall are Static, so together they carry the gap between
        ' consecutive calls. If the previous call began 40 ms before this one, EffectivePeriod
        ' becomes 40. On the very first call TimeAtLastCall has just been initialised to Now, so
        ' the gap reads as about zero.
        Static EffectivePeriod As Integer
        Static TimeAtLastCall As DateTime = Now
        Dim TimeLapsed As TimeSpan

        '*************************************************
        'Get all data from device and put into a buffer.
        '*************************************************
        EffectivePeriod = Now.Subtract(TimeAtLastCall).TotalMilliseconds
        ' TimeAtLastCall is updated only after EffectivePeriod has been computed from it. In the
        ' other order the gap would always read as about zero.
        TimeAtLastCall = Now
        TimeAtStart = Now

        '*****************************************************
        'Here were doing on incoming communication port stuff
        '*****************************************************
        TotalTime = 0
        ' The ByRef result is reset up front, so a call that reads nothing, or runs with the pipe
        ' closed, reports 0 bytes.
        NewByteCount = 0
        ' Each Case either stays put, waiting for ComTimer to pass a limit or for
        ' CurrentCommand.Response to change, or assigns a new ComState that is acted on by the next
        ' call. The usual discovery path runs OPEN_CONNECTION, WAITING_TO_CONNECT,
        ' SEND_PLUSPLUSPLUS, WAIT4COMMAND_MODE and WAIT4PASSWORDPROMPT, optionally
        ' GET_PASS_FROM_USER and SENDPASSWORD_STATE, then OK_PASSWORD_STATE, SENSE_IO,
        ' WAIT_FOR_IO_INFO and GET_RADIO_INFO. It ends in READY4COMMAND, which cycles through the
        ' wait and response states once for every queued command.
        Select Case ComState
            Case csSTATE.IDLE
                '******************************************************************
                ' If we get here then communication hardware is idle.  No message
                ' is being sent or received.  Ready to send a command.
                '******************************************************************
                FactoryReadIn = False
                TerminalWindow.ShellTextBackColor = Color.Gainsboro
                TerminalWindow.ShellTextForeColor = SystemColors.WindowText
                If MyTerminal IsNot Nothing Then
                    MyTerminal.ConnectedLook(False)
                End If
                AdvancedLabel.Text = "Radio must be On-Line to execute the functions."
                DiscoverButton.Text = "Discover Radio"
                DiscoverButton.Enabled = True
                RadioStatus.Text = "Radio: Off-Line"
                ' The version, tech series and band fields are cleared and hidden, so values read
                ' from a previous radio are not left on screen while off-line.
                VersionBox.Text = ""
                VersionBox.BackColor = Color.White
                VersionBox.Visible = False
                LBL_TechSeries.Visible = False
                TXBX_TechSeries.Visible = False
                TXBX_TechSeries.Text = ""
                Label3.Visible = False
                BandFreqLabel.Visible = False

                ' The same button caption and status line are reused for every transport. Their
                ' wording follows MyCommMethod: open for a COM port, connect for a TCP client,
                ' listen for a TCP server.
                Select Case MyCommPipe.MyCommMethod
                    Case CommunicationPipe.CommunicationMethod.COMport
                        OnLineButton.Text = "Open COM"
                        StatusTextTop.Text = ComPortList.Text & " is closed."

                    Case CommunicationPipe.CommunicationMethod.TCPclient
                        OnLineButton.Text = "Connect"
                        StatusTextTop.Text = "TCP socket not connected."

                    Case CommunicationPipe.CommunicationMethod.TCPserver
                        OnLineButton.Text = "Listen"
                        StatusTextTop.Text = "TCP server is closed."

                End Select
                ' Resetting ComTimer, the attempt counter and CurrentOperation here makes every
                ' new connection attempt start from zero. A pipe still open while idle is closed,
                ' so the next OPEN_CONNECTION always begins from a closed pipe.
                ComTimer = 0
                ConnectedInCommandMode = False
                ' Idle polls slowly. The states that wait on the radio set shorter intervals (25,
                ' 50, 20, 10 or 3) as they run.
                Timer_Comm.Interval = 200
                If MyCommPipe.Connected() Then
                    MyCommPipe.Close()
                End If
                CommandModeTries = 0
                CurrentOperation = OPERATIONS.NONE
                RetrieveGroup.Enabled = False
                BandScopeButton.Enabled = False

                ' Each pass through IDLE discards the error text accumulated by INVALID_RESPONSE
                ' and NO_RESPONSE.
                ErrorLog = "" 'this is to clear the em log when idle

            Case csSTATE.OPEN_CONNECTION
                '******************************************************************
                'Stay here until the intended communication pipe is physically 
                'connected
                '******************************************************************
                ClearMyComData()
                ' The host address and port are copied into the pipe before ConnectPipe, so a TCP
                ' connection uses the current values. The state advances on this same call without
                ' waiting; WAITING_TO_CONNECT then polls for completion.
                MyCommPipe.HostIP = HostIPaddress
                MyCommPipe.HostPort = HostPortNumber
                MyCommPipe.ConnectPipe()
                ComState = csSTATE.WAITING_TO_CONNECT

            Case csSTATE.WAITING_TO_CONNECT
                '******************************************************
                'There are significant differences between how a com 
                'pipe and socket pipe opens. 
                '******************************************************
                If MyCommPipe.Connected() Then
                    If CurrentOperation = COperation.qSearchRadio Then
                        ComState = csSTATE.SEND_PLUSPLUSPLUS
                    Else
                        ComState = csSTATE.COMOPEN_BUT_OFFLINE
                    End If

                End If

                Select Case MyCommPipe.MyCommMethod
                    Case CommunicationPipe.CommunicationMethod.COMport
                        ' COM ports and TCP clients give up once the pipe's TimeSinceOpen exceeds
                        ' 5, closing the pipe and returning to IDLE. A TCP server has no limit
                        ' here and stays in this state while it listens.
                        If MyCommPipe.TimeSinceOpen > 5 Then
                            ComState = csSTATE.IDLE
                            MyCommPipe.Close()
                        End If

                    Case CommunicationPipe.CommunicationMethod.TCPclient
                        StatusTextTop.Text = "TCP client calling " & MyCommPipe.InterfaceText
                        If MyCommPipe.TimeSinceOpen > 5 Then
                            ComState = csSTATE.IDLE
                            MyCommPipe.Close()
                        End If

                    Case CommunicationPipe.CommunicationMethod.TCPserver
                        OnLineButton.Text = "Stop Server"
                        StatusTextTop.Text = "Server listening on " & MyCommPipe.HostPort.ToString
                End Select

            Case csSTATE.COMOPEN_BUT_OFFLINE
                '******************************************************************
                'Here were if we have an open port, but the radio is in X3A mode
                'Or an external device is attaced.
                '******************************************************************

                'If we make it to here the port is open. Sometimes a socket loses
                'not show it cause we do not restart here. (Status pole not run.)
                'So we will check here
                RadioStatus.Text = "Radio: Operational, not command mode."
                DiscoverButton.Text = "Discover Radio"
                ConnectedInCommandMode = False

                ' While the pipe is open but command mode has not been entered, the shorter
                ' interval makes this state and the data read at the end of the function run more
                ' often.
                Timer_Comm.Interval = 25
                ' Terminal colours come from ColorCollector when the "BGColor" and "TxtColor" keys
                ' exist, and otherwise from fixed defaults. READY4COMMAND repeats the same choice.
                If ColorCollector.Contains("BGColor") = False Then
                    TerminalWindow.ShellTextBackColor = Color.FromArgb(255, 255, 128)
                Else
                    TerminalWindow.ShellTextBackColor = ColorCollector("BGColor")
                End If

                If ColorCollector.Contains("TxtColor") = False Then
                    TerminalWindow.ShellTextForeColor = SystemColors.WindowText
                Else
                    TerminalWindow.ShellTextForeColor = ColorCollector("TxtColor")
                End If

                If MyTerminal IsNot Nothing Then
                    MyTerminal.ConnectedLook(True)
                End If

                OnLineButton.Text = "Disconnect"
                StatusTextTop.Text = "Connected to device: " & MyCommPipe.InterfaceText

                ' A pipe that has dropped is noticed here. Apart from this check, the state is
                ' only left through CurrentOperation 5.
                If MyCommPipe.Connected() = False Then
                    ComState = csSTATE.IDLE
                End If

                If CurrentOperation = OPERATIONS.DISCONNECTING Then
                    ComState = csSTATE.IDLE
                End If


                '***************************************************************
                'Here we check to see if there is something in our TX queue.
                'This is a buffer of commands that must be sent to the actual 
                'radio The queue is defined in the 'Subs' module.
                '***************************************************************
                If CommandQueue(1).EntryInQueue Then
                    ClearMyComData()
                    Select Case CommandQueue(1).CommandToSend.Trim.ToUpper
                        Case "ASCII"
                            MyCommPipe.Write(CommandQueue(1).ParameterToSend)
                        Case Else
                            MyCommPipe.Write(CommandQueue(1).CommandToSend & " " & CommandQueue(1).ParameterToSend & vbCr)
                    End Select

                    ' Only the head entry, CommandQueue(1), is sent per call. It is removed only
                    ' after its fields have been read.
                    RemovedFromQueue()
                End If
            Case csSTATE.SEND_PLUSPLUSPLUS
                '************************************************************************
                '***Here were we are sending out +++ to attempt to put the radio in to***
                '***command mode.																					***
                '************************************************************************
                ClearMyComData()

                ' If we have a radio set under the rug, clear it.
                NoFactorySettings()
                Timer_Comm.Interval = 50
                StatusTextTop.Text = "Searching for Radio on " & MyCommPipe.InterfaceText

                ' If the pipe is not connected when this state runs, no +++ is written and the
                ' machine returns to IDLE.
                If MyCommPipe.Connected() Then
                    ' Write errors are swallowed. The machine still moves to WAIT4COMMAND_MODE,
                    ' where a missing OK ends in FAILED_ENTERING by timeout.
                    Try
                        MyCommPipe.Write("+++")
                    Catch ex As Exception
                    End Try

                    ' Recording "+++" as the command sent lets the reply be matched to it.
                    ' ComTimer is zeroed so the wait that follows counts from this write.
                    CurrentCommand.CommandSent = "+++"
                    ComState = csSTATE.WAIT4COMMAND_MODE
                    ComTimer = 0
                Else
                    ComState = csSTATE.IDLE
                End If

            Case csSTATE.WAIT4COMMAND_MODE
                '*********************************************
                'Wait a little time to see if we get any data
                'back. If so, process it.
                '*********************************************
                If MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport And ComTimer > PPP_WAIT Then
                    '*************************************************************
                    ' Time after the +++ to go back into command mode.  If we do
                    ' not respond on the same line, we have some internal option
                    ' delays that need to time out.  After we time out, we never
                    ' get an "OK".  (we need if else ahead of if+) Set to zero
                    ' to no-op for verification only.
                    '*************************************************************
                    ComState = csSTATE.FAILED_ENTERING
                Else
                    If ComTimer > PPPTCP_WAIT Then
                        ComState = csSTATE.FAILED_ENTERING
                    End If
                End If

                ' Once OK arrives, the reply is processed. With CurrentRadio known, the machine
                ' goes on to look for a password prompt; otherwise it moves on only once ComTimer
                ' exceeds 1.5. An exception during processing is swallowed and leaves the state
                ' unchanged.
                If CurrentCommand.Response = RadioResponses.GotOK Then
                    Try
                        ProcessRadioReponses()
                        If Not CurrentRadio Is Nothing Then
                            ComState = csSTATE.WAIT4PASSWORDPROMPT
                        Else
                            If ComTimer > 1.5 Then
                                ComState = csSTATE.WAIT4PASSWORDPROMPT
                            End If
                        End If
                        If ComState = csSTATE.WAIT4PASSWORDPROMPT OrElse CurrentCommand.Response <> RadioResponses.GotOK Then ComTimer = 0
                    Catch ex As Exception

                    End Try

                End If

            Case csSTATE.WAIT4PASSWORDPROMPT
                '*********************************************
                'Wait a little time to see if we get any data
                'back. If so, process it.
                '*********************************************
                If ComTimer > PASS_WAIT Then
                    ComState = csSTATE.OK_PASSWORD_STATE
                End If

                If CurrentCommand.GotPASSprompt Then

                    Try
                        ClearMyComData()

                        ' ComTimer is zeroed here, so the limit of 30 in GET_PASS_FROM_USER counts
                        ' from the moment the form is shown.
                        ComState = csSTATE.GET_PASS_FROM_USER
                        '*********************************************
                        'Start a count down timer until we decide 
                        'that the password has not been entered.
                        '*********************************************
                        ComTimer = 0
                        StatusTextTop.Text = "Get Password from User."
                        DiscoverButton.Text = "Disconnect"
                        If PassWordForm.Visible Then PassWordForm.Close()
                        PassWordForm.Close()
                        PassWordForm.Show()

                    Catch ex As Exception
                    End Try
                End If
            Case csSTATE.GET_PASS_FROM_USER
                '*************************************************************
                'Once the password form is entered and closed, we will send
                'out the password from the form.
                '*************************************************************

                If PassWordForm.Visible = False Then
                    ' The form no longer being visible is the signal that entry has finished.
                    ' Whatever ThePassWord holds at that moment is written, followed by vbCr.
                    MyCommPipe.Write(ThePassWord & vbCr)
                    ComState = csSTATE.SENDPASSWORD_STATE
                    ComTimer = 0
                    StatusTextTop.Text = "Sending Password."
                    DiscoverButton.Text = "Disconnect"
                End If

                ' If the form is still open once ComTimer exceeds 30, the attempt fails and the
                ' form is closed. Sending the password zeroes ComTimer first, so this check cannot
                ' override a password that has just been sent.
                If ComTimer > MAX_PASS_WAIT Then
                    '*********************************************
                    'Wait 30 seconds. If no password is input
                    'just bail out.
                    '*********************************************
                    ComState = csSTATE.FAILED_ENTERING
                    PassWordForm.Close()
                End If
            Case csSTATE.SENDPASSWORD_STATE
                '*********************************************
                'Wait 2 seconds or return on "OK" to see if we
                'got the password correct and move on.
                '*********************************************
                If ComTimer > ENTERED_PASS_WAIT Then
                    ComState = csSTATE.FAILED_ENTERING
                End If
                If CurrentCommand.Response = RadioResponses.GotOK Then
                    ComState = csSTATE.OK_PASSWORD_STATE
                End If
            Case csSTATE.OK_PASSWORD_STATE

                '*********************************************
                'From here were we will go out and start to 
                'work with the radio.
                '*********************************************
                If ComTimer > PASS_WAIT Then
                    ComState = csSTATE.FAILED_ENTERING
                End If

                '*********************************************
                'If we find that a valid model number was 
                'returned by the radio in its OK, then continue
                'with this code.
                '*********************************************
                If CurrentCommand.Response = RadioResponses.GotOK Then

                    Try
                        '*********************************************
                        'Assume that raido is now in new view, and 
                        'bring contorls back to default in this view.
                        '*********************************************
                        MyAppSettings.AdvView = viewMODES.RadioRead
                        ' The RadioRead view and the product info box are switched on before the
                        ' reply is processed, so processing runs with the on-line view already
                        ' selected.
                        Product_InfoBox.Visible = True
                        ProcessRadioReponses()

                        ClearMyComData()

                        ' Without a CurrentRadio, or without a ComPorts description, the I/O mode
                        ' query is skipped and the machine goes straight to GET_RADIO_INFO.
                        ' SENSE_IO is entered only when both exist, which is what lets it use
                        ' CurrentRadio.ComPorts without a null check on CurrentRadio.
                        If CurrentRadio Is Nothing Then
                            ComState = csSTATE.GET_RADIO_INFO
                        Else
                            If CurrentRadio.ComPorts Is Nothing Then
                                ComState = csSTATE.GET_RADIO_INFO
                            Else
                                ComState = csSTATE.SENSE_IO
                            End If
                        End If


                    Catch ex As Exception
                    End Try

                End If
            Case csSTATE.SENSE_IO
                ' An empty ComPorts list also skips the query. Response and TotalLines are reset,
                ' and CommandSent is set, before writing, so WAIT_FOR_IO_INFO reacts only to the
                ' reply to this command.
                If Not CurrentRadio.ComPorts Is Nothing AndAlso CurrentRadio.ComPorts.Count > 0 Then
                    '******************************************************************
                    ' Find out if com port is in RADIO of X3A mode.
                    ' Only provide extra time at end of Case: is a an active operation.
                    '******************************************************************

                    ComTimer = 0
                    CurrentCommand.Response = RadioResponses.NothingYet
                    CurrentCommand.TotalLines = 0
                    CurrentCommand.CommandSent = CurrentRadio.ComPorts(0).IOmode.Command
                    ' The query is sent with WriteSlow rather than Write. GET_RADIO_INFO later
                    ' uses DoneWithSlowWrite to learn when slow output has finished.
                    MyCommPipe.WriteSlow(CurrentRadio.ComPorts(0).IOmode.Command & vbCr)
                    ComState = csSTATE.WAIT_FOR_IO_INFO
                Else
                    ComState = csSTATE.GET_RADIO_INFO
                End If
            Case csSTATE.WAIT_FOR_IO_INFO
                ' The I/O query is allowed until ComTimer passes 1.5. A missing or unusable answer
                ' only skips the check and continues to GET_RADIO_INFO; it does not fail the
                ' connection.
                If ComTimer > 1.5 Then
                    ComState = csSTATE.GET_RADIO_INFO
                End If
                ' Both an OK and at least two received lines are required before the reply is
                ' read.
                If CurrentCommand.Response = RadioResponses.GotOK And CurrentCommand.TotalLines > 1 Then
                    ProcessRadioReponses()
                    'New AT command response came in
                    Dim IOvalue As Integer = 0
                    ' The value is parsed from Lines(TotalLines - 1), so with TotalLines = 3 it
                    ' reads Lines(2). A reply that is not an integer sends the machine on to
                    ' GET_RADIO_INFO.
                    If Integer.TryParse(Lines(CurrentCommand.TotalLines - 1), IOvalue) Then
                        ' A value of 3 switches echo off. The Echo setting is set false, its
                        ' command and value are written slowly, and the response tracking is reset
                        ' before moving on.
                        If IOvalue = 3 Then
                            TerminalWindow.WriteText(vbCrLf & "-- Automatically Disabling Echo! --" & vbCrLf)
                            CurrentRadio.ComPorts(0).Echo.SetBinaryOneValue(False)
                            MyCommPipe.WriteSlow(CurrentRadio.ComPorts(0).Echo.Command & " " & CurrentRadio.ComPorts(0).Echo.Value & vbCr)
                            ComTimer = 0
                            CurrentCommand.Response = RadioResponses.NothingYet
                            CurrentCommand.TotalLines = 0
                            ComState = csSTATE.GET_RADIO_INFO
                        Else
                            '-----------------------------------------------------
                            'We got a possible wrong mode from X3 to enter. try
                            'different values if submodel number was found
                            '-----------------------------------------------------
                            If CurrentRadio.TechSeriesIO.ATIO_Num > 0 Then
                                If IOvalue = CurrentRadio.TechSeriesIO.ATIO_Num Then
                                    LBL_TechSeries.Visible = True
                                    TXBX_TechSeries.Visible = True
                                    TXBX_TechSeries.Text = CurrentRadio.TechSeriesIO.MOdel
                                End If
                            End If

                        End If
                    Else
                        'Not an integer ouput bail
                        ComState = csSTATE.GET_RADIO_INFO
                    End If
                End If
            Case csSTATE.GET_RADIO_INFO
                ' Waits until ComTimer exceeds 1.5 or the pending slow write has finished, and
                ' only while CurrentRadio is set; without it, the entry fails once ComTimer exceeds
                ' 1.5. The serial number and firmware commands are
                ' queued rather than written, so READY4COMMAND sends them one at a time with
                ' normal response handling.
                If (ComTimer > 1.5 Or MyCommPipe.DoneWithSlowWrite) And Not CurrentRadio Is Nothing Then

                    '******************************************************************
                    ' The last action was getting the verison.  Get the serial number.
                    '******************************************************************
                    PutInCommandQueue(CurrentRadio.SerialNumber.Command, "")
                    PutInCommandQueue(CurrentRadio.FirmwareVersion.Command, "")
                    ComState = csSTATE.READY4COMMAND
                    ComTimer = 0
                    StatusTextTop.Text = "Radio is On-Line."
                    DiscoverButton.Text = "Disconnect"
                ElseIf CurrentRadio Is Nothing And ComTimer > 1.5 Then
                    ComState = csSTATE.FAILED_ENTERING
                End If
            Case csSTATE.FAILED_ENTERING
                ' Each failure counts one attempt; the pipe is closed when no retry follows. A retry needs fewer than 3
                ' counted attempts and a visible DiscoverButton: failures one and two retry, and
                ' the third shows "Could not find a radio." and returns to IDLE.
                CommandModeTries = CommandModeTries + 1
                'This is done to try new baudrates when searching out the radio.
                If CommandModeTries < 3 And DiscoverButton.Visible = True Then
                    ComState = csSTATE.SEND_PLUSPLUSPLUS
                    ' When DiscoverButton.Tag is True on a COM port, each failure instead picks
                    ' the next baud rate from BaudTries (0: 9600, 1: 4800, 2: 38400, 3: 1200, 4:
                    ' 19200, 5: 9600 again). It then resets the attempt count and reopens the
                    ' pipe. A BaudTries above 5 reports that no radio was found and sets IDLE.
                    If DiscoverButton.Tag = True And MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then


                        Select Case BaudTries
                            Case 0
                                PositionCombo(COMBaudBox, "9600")
                            Case 1
                                PositionCombo(COMBaudBox, "4800")
                            Case 2
                                PositionCombo(COMBaudBox, "38400")
                            Case 3
                                PositionCombo(COMBaudBox, "1200")
                            Case 4
                                PositionCombo(COMBaudBox, "19200")
                            Case 5
                                PositionCombo(COMBaudBox, "9600")
                                If COMbits.Value = 7 Then
                                    COMbits.Value = 8
                                Else
                                    COMbits.Value = 7
                                End If
                            Case Else
                                StatusTextTop.Text = "Could not find a radio."
                                BaudTries = 0
                                ComState = csSTATE.IDLE
                        End Select
                        BaudTries += 1
                        CommandModeTries = 0
                        If BaudTries <> 6 Then COMbits.Value = 8
                        MyCommPipe.Close()
                        MyCommPipe.ConnectPipe()
                    End If
                Else
                    '***********************************
                    ' Report could not connect
                    '***********************************
                    MyCommPipe.Close()
                    Cursor = Cursors.Default
                    StatusTextTop.Text = "Could not find a radio."
                    ComState = csSTATE.IDLE
                End If

                'The next code is to prevent, in the case of X3 only, the state
                'machine from putting done one banks vert, plus plus plus
                MyAppSettings.AdvView = viewMODES.UnreadRadio

            Case csSTATE.READY4COMMAND
                '******************************************************************
                ' For some reason (normal), we think we are listening to the radio
                ' is in command mode.	At this point we can give commands.
                '******************************************************************
                OnLineButton.Text = "Disconnect"
                ' This state re-applies the on-line look on every call in which it runs, since the
                ' machine returns here after every command.
                RadioStatus.Text = "Radio: Connected and Online"
                DiscoverButton.Text = "Disconnect"
                RetrieveGroup.Enabled = True
                ConnectedInCommandMode = True

                MyAppSettings.AdvView = viewMODES.RadioRead

                If ColorCollector.Contains("BGColor") = False Then
                    TerminalWindow.ShellTextBackColor = Color.FromArgb(255, 255, 128)
                Else
                    TerminalWindow.ShellTextBackColor = ColorCollector("BGColor")
                End If

                If ColorCollector.Contains("TxtColor") = False Then
                    TerminalWindow.ShellTextForeColor = SystemColors.WindowText
                Else
                    TerminalWindow.ShellTextForeColor = ColorCollector("TxtColor")
                End If

                If MyTerminal IsNot Nothing Then
                    MyTerminal.ConnectedLook(True)
                End If

                ' The interval drops to 3 while Spectrum is visible and is otherwise 20.
                If Spectrum.Visible Then
                    Timer_Comm.Interval = 3
                Else
                    Timer_Comm.Interval = 20
                End If
                BandScopeButton.Enabled = True

                '******************************************************************
                ' If there is a command in the output queue then send it, but
                ' if there was more than one commmand in sequence then do not
                ' remove the existing enter (vbCr with "Remove Right").
                '******************************************************************
                If CommandQueue(1).EntryInQueue Then
                    ' One queued command is sent per call, always as command, space, parameter and
                    ' vbCr; there is no "ASCII" special case here. CommandSent and
                    ' ParameterSent record what went out, and Response is reset to NothingYet so
                    ' the wait states react only to this command's reply.
                    AdvancedLabel.Text = "Busy."
                    ClearMyComData()

                    MyCommPipe.Write(CommandQueue(1).CommandToSend & " " & CommandQueue(1).ParameterToSend & vbCr)
                    CurrentCommand.CommandSent = CommandQueue(1).CommandToSend
                    CurrentCommand.ParameterSent = CommandQueue(1).ParameterToSend
                    CurrentCommand.AbortOnErr = False
                    CurrentCommand.Response = RadioResponses.NothingYet
                    StatusTextTop.Text = "Please Wait..."
                    ' The next state is chosen from CommandQueue(1) before RemovedFromQueue drops
                    ' it. "EXIT" goes to IDLE without awaiting a reply, "PING" goes to
                    ' WAIT4PINGANSWER with its longer limit, and anything else goes to
                    ' WAIT4RESPONSE. The comparisons are exact, so names in lower case take the
                    ' normal path.
                    If CommandQueue(1).CommandToSend = "EXIT" Then
                        ComState = csSTATE.IDLE
                        StatusTextTop.Text = "Exiting command mode."
                    Else
                        ComState = csSTATE.WAIT4RESPONSE
                    End If
                    If CommandQueue(1).CommandToSend = "PING" Then
                        ComState = csSTATE.WAIT4PINGANSWER
                        StatusTextTop.Text = "Sent Ping."
                    End If

                    RemovedFromQueue()
                    ' ComTimer is zeroed so the response limits count from this write, and the
                    ' interval is cut to 10 so the reply is polled more often.
                    ComTimer = 0
                    Timer_Comm.Interval = 10
                    ProgressBar2.Enabled = True

                    ' The bar tracks the number shown in QueueSize. Maximum is raised first
                    ' because a ProgressBar rejects a Value above its Maximum. With Maximum at 5
                    ' and 40 commands queued, Maximum becomes 40 and the bar counts down as
                    ' entries are sent; each finished operation sets Maximum back to 5.
                    If Val(QueueSize.Text) > ProgressBar2.Maximum Then
                        ProgressBar2.Maximum = Val(QueueSize.Text)
                    End If
                    ProgressBar2.Value = Val(QueueSize.Text)
                Else
                    '******************************************************************
                    ' Here we handle the case that nothing is the queue to be sent.
                    ' This ready to send more commands indication is reset only when
                    ' the command that was sent has been replied to.  There are some
                    ' other timers, schedulers, that are continuously updated every
                    ' 500mS and can add to the queue.  At this point there is nothing
                    ' in the queue.  If we were doing a radio read or writes, then at
                    ' this point we need to finish up.
                    '******************************************************************
                    AdvancedLabel.Text = "Ready."
                    ClearMyComData()
                    ' With the queue empty, once ComTimer passes half of CommandModeTimeout an
                    ' "ATVR" is queued. Sending it zeroes ComTimer, so an otherwise quiet link
                    ' gets a command roughly every half timeout; with a timeout of 60, ATVR is
                    ' queued after 30.
                    If ComTimer > CommandModeTimeout / 2 Then
                        PutInCommandQueue("ATVR", "")
                    End If
                    ' CurrentOperation records which bulk operation was running. Once the queue
                    ' has drained, its Case finishes the operation and most Cases set
                    ' CurrentOperation to 0, so the finish runs once. Case 5 instead goes to IDLE,
                    ' which clears it on the next call.
                    Select Case CurrentOperation
                        Case OPERATIONS.RADIO_READ
                            '*********************************************
                            ' Finished with RadioRead
                            '*********************************************
                            CurrentOperation = OPERATIONS.NONE
                            ProgressBar2.Value = 0
                            ProgressBar2.Enabled = False
                            ' A read counts as partly successful when Successful is false but more
                            ' than 10 commands were counted. CommandCount 40 with 3 errors shows
                            ' "Radio Read complete. With 3 errors." and still shows the settings.
                            ' A count of 10 or fewer shows failure and marks the radio unread.
                            If Successful Then
                                StatusTextTop.Text = "Radio Read was successful."
                                TC_Interaction.Visible = True
                                ShowSettingsGroupBoxs(True)
                            Else
                                If CommandCount > 10 Then
                                    StatusTextTop.Text = "Radio Read complete. With " & CommandErrorCount.ToString & " errors."
                                    ShowSettingsGroupBoxs(True)
                                Else
                                    StatusTextTop.Text = "Radio Read failed."
                                    ShowSettingsGroupBoxs(False)
                                    MyAppSettings.AdvView = viewMODES.UnreadRadio
                                End If
                            End If
                            ProgressBar2.Maximum = 5
                            ' BuildFeatureTabs runs whatever the outcome, using CurrentRadio as it
                            ' stands after the read.
                            BuildFeatureTabs(CurrentRadio)
                            '*************************************************************
                            ' This forces the first tab in the command selection control
                            ' to be active.  When the read is complete and the features
                            ' are populated the first one is not selected properly by the
                            ' timer.  Same is true for the select index change.  This
                            ' and the one evary 300 ms seems to be needed.  Some timing
                            ' stuff.
                            '*************************************************************
                            TC_Interaction.TabPages.Item(0).Select()
                            TC_Interaction.TabPages.Item(0).Focus()
                            TC_Interaction.TabPages.Item(0).Refresh()
                            TC_Interaction.Refresh()
                            TC_Interaction.SelectedIndex = 1
                            TC_Interaction.Refresh()
                            TC_Interaction.Update()
                            TC_Interaction.TabPages.Item(0).Select()
                            TC_Interaction.Refresh()
                            TC_Interaction.SelectedIndex = 1
                            TC_Interaction.Refresh()
                            TC_Interaction.Update()
                            Update()
                            Refresh()
                            ClearUpdateChecks()


                        Case OPERATIONS.RADIO_WRITE
                            '*********************************************
                            ' Finished with RadioWrite
                            '*********************************************
                            CurrentOperation = OPERATIONS.NONE
                            ProgressBar2.Value = 0
                            ProgressBar2.Enabled = False
                            If Successful Then
                                StatusTextTop.Text = "Radio write was successful."
                            Else
                                StatusTextTop.Text = "Radio write failed."
                            End If
                            ProgressBar2.Maximum = 5
                            ClearUpdateChecks()
                        Case 2
                            '*********************************************
                            ' Finished with RadioWriteAndOffline
                            '*********************************************
                            ComState = csSTATE.GOING_TO_IDLE
                            ' Write-and-offline differs from a plain write only in leaving through
                            ' GOING_TO_IDLE, which closes the pipe.
                            CurrentOperation = OPERATIONS.NONE
                            ProgressBar2.Value = 0
                            ProgressBar2.Enabled = False
                            ProgressBar2.Maximum = 5
                            If Successful Then
                                StatusTextTop.Text = "Radio write was successful."
                            Else
                                StatusTextTop.Text = "Radio write failed."
                            End If
                            ClearUpdateChecks()

                        Case OPERATIONS.DISCONNECTING
                            '******************************************************************
                            ' We just want to disconnect and do not want to talk to the radio.
                            '******************************************************************
                            ComState = csSTATE.IDLE
                            ' Case 5 leaves CurrentOperation set; IDLE clears it on the next call.
                            ProgressBar2.Value = 0
                            ProgressBar2.Enabled = False
                            ProgressBar2.Maximum = 5
                        Case COperation.qSearchRadio

                            ' Operation 4, which WAITING_TO_CONNECT routed into the +++ sequence,
                            ' ends here. For a COM port, the data bits and baud rate of the open
                            ' port are copied into NumDataBits and Serial1BaudList, and any error
                            ' is ignored.
                            CurrentOperation = OPERATIONS.NONE

                            StatusTextTop.Text = "Ready."
                            ClearUpdateChecks()
                            If MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then
                                Try
                                    NumDataBits.Value = MyCommPipe.RS232Port.DataBits
                                    PositionCombo(Serial1BaudList, MyCommPipe.RS232Port.BaudRate.ToString)
                                Catch ex As Exception

                                End Try
                            End If


                    End Select
                End If

                ' A visible firmware update form takes over the machine. The check is made on
                ' every pass and overrides any state chosen above, even just after a command was
                ' sent.
                If MyFirmwareUpdate.Visible Then
                    ComState = csSTATE.FIRMWARE_UPDATE
                End If
            Case csSTATE.WAIT4RESPONSE
                '******************************************************************
                ' We will sit in thie state until we get back a response from the 
                ' radio or a time out.
                '******************************************************************
                If ComTimer > COMAND_WAIT Then
                    ComState = csSTATE.NO_RESPONSE
                End If

                If CurrentCommand.Response = RadioResponses.GotOK Then
                    ComState = csSTATE.VALID_RESPONSE
                End If
                If CurrentCommand.Response = RadioResponses.GotEndRPR Then
                    ComState = csSTATE.VALID_RESPONSE
                End If
                If CurrentCommand.Response = RadioResponses.GotError Then
                    ComState = csSTATE.INVALID_RESPONSE
                End If
                If ConnectedInCommandMode = False Then
                    '******************************************************************
                    ' If, for some reason the radio drops into receive mode.
                    '******************************************************************
                    ComState = csSTATE.GOING_TO_IDLE
                End If

            Case csSTATE.WAIT4PINGANSWER
                '******************************************************************
                ' We will sit in thie state until we get back any data.  It could
                ' be the OK just no answer or the PINGRVINGR.  This will cover both
                ' cases.  Anything.
                '******************************************************************
                If ComTimer > COMAND_WAIT_PING Then
                    ComState = csSTATE.NO_RESPONSE
                    If PingResult.Visible Then
                        PingResult.Text = "Can't Send"
                    End If
                End If
                If CurrentCommand.Response = RadioResponses.GotTIMEOUT Then
                    PingTimeOut = True
                    ComState = csSTATE.VALID_RESPONSE
                    If PingResult.Visible Then
                        PingResult.Text = "Timed Out. No Response."
                    End If
                End If
                If CurrentCommand.Response = RadioResponses.GotEndRPR Then
                    ComState = csSTATE.VALID_RESPONSE
                End If
                If CurrentCommand.Response = RadioResponses.GotOK Then
                    ComState = csSTATE.VALID_RESPONSE
                End If
                If CurrentCommand.Response = RadioResponses.GotError Then
                    ComState = csSTATE.INVALID_RESPONSE
                End If
                If ConnectedInCommandMode = False Then
                    '******************************************************************
                    ' If, for some reason the radio drops into receive mode.
                    '******************************************************************
                    ComState = csSTATE.GOING_TO_IDLE
                End If


            Case csSTATE.INVALID_RESPONSE
                '******************************************************************
                ' This la hacky.  In a different module "ProcessRadioErrors()"
                ' processes what commands made it.  	""
                ' the response was not OK.  We need to trap the not
                ' OK respnse in a better way.
                '******************************************************************
                If ProcessRadioErrors() = False Then
                    'Functin will return false if NOT an NAK response counter.
                    Successful = False
                End If

                ' Every error reply is counted for the read summary. Successful is cleared only
                ' when ProcessRadioErrors returns False.
                CommandErrorCount = CommandErrorCount + 1
                'get the error status
                ErrorLog = ErrorLog & vbCr & "Invalid Command: " & CurrentCommand.CommandSent & vbCr & "Reply: " & CurrentCommand.Response
                ' Normally the machine returns to READY4COMMAND for the next queued command. A
                ' lost command mode, or a reply to "ATSV", ends the session through GOING_TO_IDLE;
                ' NO_RESPONSE and VALID_RESPONSE apply the same rule.
                ComState = csSTATE.READY4COMMAND
                If ConnectedInCommandMode = False Or CurrentCommand.CommandSent = "ATSV" Then
                    ComState = csSTATE.GOING_TO_IDLE
                End If
            Case csSTATE.NO_RESPONSE
                '******************************************************************
                ' This is also not a legit respnse.	It is a response because No
                ' Considered successful
                '******************************************************************
                Successful = False 'We will erase this if not an acceptable RD error.
                ' A missing reply always clears Successful and is logged with the command name,
                ' after which the queue continues.
                RadioStatus.Text = "Radio: ?"
                StatusTextTop.Text = "Error. No response to:" & CurrentCommand.CommandSent
                ErrorLog = ErrorLog & vbCr & "No Response to command: " & CurrentCommand.CommandSent & vbCr & "Reply: " & CurrentCommand.Response
                ComState = csSTATE.READY4COMMAND
                If ConnectedInCommandMode = False Or CurrentCommand.CommandSent = "ATSV" Then
                    ComState = csSTATE.GOING_TO_IDLE
                End If
            Case csSTATE.VALID_RESPONSE
                '******************************************************************
                ' We got some kind of good response.  This could be a missed
                ' command response (OK) or could be data from a radio read.
                '******************************************************************
                ProcessRadioReponses()
                ' ComTimer is zeroed on every good reply, which also postpones the ATVR that
                ' READY4COMMAND queues.
                ComState = csSTATE.READY4COMMAND
                ComTimer = 0
                If ConnectedInCommandMode = False Or CurrentCommand.CommandSent = "ATSV" Then
                    ComState = csSTATE.GOING_TO_IDLE
                End If
                ' ClearMyComData runs only after ProcessRadioReponses has handled the reply.
                ClearMyComData()

            Case csSTATE.FIRMWARE_UPDATE
                ' Just have some code, and if it goes beyond the firmware update
                ' screen that this state is entered, then go to idle
                RadioStatus.Text = "Updating Firmware."
                ' The machine stays in this state while the firmware update form is visible. Once
                ' the form is hidden it passes through GOING_TO_IDLE, which closes the pipe.
                StatusTextTop.Text = ""
                If MyFirmwareUpdate.Visible = False Then
                    ComState = csSTATE.GOING_TO_IDLE
                End If

            Case csSTATE.GOING_TO_IDLE
                '******************************************************************
                ' This state just puts the radio into recieve mode before going to
                ' IDLE mode.
                '******************************************************************
                ClearMyComData()

                NoFactorySettings() 'If we have a radio set under the rug, clear it.
                ' GOING_TO_IDLE does its cleanup in one call and hands over to IDLE, which resets
                ' the rest of the interface on the next call. BuildFeatureTabs is rerun with the
                ' current CurrentRadio.
                ComState = csSTATE.IDLE
                ComTimer = 0
                ConnectedInCommandMode = False
                StatusTextTop.Text = "Ready..."
                If MyCommPipe.Connected Then
                    MyCommPipe.Close()
                End If
                BuildFeatureTabs(CurrentRadio)
        End Select

        ' Applied after every state: controls that send commands are enabled only while
        ' ConnectedInCommandMode is true, and Butt_Defaults only in the EXPERT view.
        PingGroupBox.Enabled = ConnectedInCommandMode
        ReadButton.Enabled = ConnectedInCommandMode
        StoreAllBut.Enabled = ConnectedInCommandMode

        If MyAppSettings.ViewMode = viewMODES.EXPERT Then Butt_Defaults.Enabled = ConnectedInCommandMode
        OnLineButton.Enabled = True

        ' For each transport, the version and serial boxes follow ConnectedInCommandMode. The COM
        ' port case also shows the CD, CTS and DSR inputs on LED labels and mirrors DTR and RTS
        ' into the check boxes while connected. A TCP server changes nothing here.
        Select Case MyCommPipe.MyCommMethod
            Case CommunicationPipe.CommunicationMethod.TCPclient

                If ConnectedInCommandMode = False Then
                    BandBox.Visible = False
                    BandBox.Text = ""
                    BandLabel.Visible = False
                    BandFreqLabel.Visible = False
                    VersionBox.Enabled = False
                Else
                    VersionBox.Enabled = True
                    VersionBox.Visible = True
                    Label3.Visible = True
                    SerialBox.Enabled = True
                End If

            Case CommunicationPipe.CommunicationMethod.COMport
                If ConnectedInCommandMode = False Then
                    SerialBox.Text = ""
                    SerialBox.Enabled = False

                    BandBox.Visible = False
                    BandBox.Text = ""
                    BandLabel.Visible = False
                    BandFreqLabel.Visible = False
                    VersionBox.Enabled = False
                Else
                    VersionBox.Enabled = True
                    VersionBox.Visible = True
                    Label3.Visible = True
                    SerialBox.Enabled = True
                End If

                If MyCommPipe.Connected Then
                    SetLabelLEDStatus(TB_IO_CD, MyCommPipe.CdHolding)
                    SetLabelLEDStatus(TB_IO_CTS, MyCommPipe.CTSHolding)
                    SetLabelLEDStatus(TB_IO_DSR, MyCommPipe.DsrHolding)

                    CB_DTROn.Checked = MyCommPipe.DtrEnable
                    CB_RTSOn.Checked = MyCommPipe.RtsEnable
                Else
                    ClearMyComData()
                End If

                SetLabelLedEnable(TB_IO_CD, MyCommPipe.Connected)
                SetLabelLedEnable(TB_IO_CTS, MyCommPipe.Connected)
                SetLabelLedEnable(TB_IO_DSR, MyCommPipe.Connected)
                CB_DTROn.Enabled = MyCommPipe.Connected
                CB_RTSOn.Enabled = MyCommPipe.Connected

            Case CommunicationPipe.CommunicationMethod.TCPserver
        End Select
        Dim NewByteLast As Integer = 0 'Current Bytes offered for reading
        ' Incoming bytes are drained once per call whatever the state. GetComDataStream reports
        ' the count through its ByRef argument, and the buffer is passed on only when that count
        ' is above zero. The same bytes go to ProcessNewData and, when MyBERT exists, to MyBERT as
        ' well.
        If MyCommPipe.Connected Then
            Dim buffer() As Byte = MyCommPipe.GetComDataStream(NewByteLast)
            If NewByteLast > 0 Then
                NewByteCount = NewByteLast
                '*******************************************************************
                'First timer stop is just to see the time it taks to get the data
                '*******************************************************************
                LapTime1 = Now.Subtract(TimeAtStart).TotalMilliseconds
                If LapTime1 > 50 Then
                    LapTime1 += 1
                End If
                RadioManager.Communications.ProcessNewData(buffer)
                LapTime2 = Now.Subtract(TimeAtStart).TotalMilliseconds
                If MyBERT IsNot Nothing Then
                    MyBERT.AddNewBytes(buffer)
                End If
                LapTime3 = Now.Subtract(TimeAtStart).TotalMilliseconds
            End If

            ' DoOutput is called on every call while connected, after input has been handled.
            MyCommPipe.DoOutput()
        End If

        ' ClearUpdates is enabled while any of the update check boxes is ticked.
        ClearUpdates.Enabled = Update1.Checked Or Update2.Checked Or Update3.Checked Or Update4.Checked Or Update5.Checked Or Update6.Checked Or
                Update7.Checked Or Update8.Checked Or Update9.Checked Or Update10.Checked Or
                UpdatePL1.Checked Or UpdatePaging.Checked Or UpdateOTA.Checked

        '-------------------------------------------------------------
        'need to recalculate the lap-time
        'Update time at exit.
        LapTime5 = Now.Subtract(TimeAtStart).TotalMilliseconds
        ' TotalMilliseconds is a Double, so assigning it to an Integer rounds it: a call that took
        ' 12.6 ms returns 13. The time counts from TimeAtStart, which was set at entry.
        TotalTime = LapTime5
        Return TotalTime

    End Function

#End Region

End Class
