Imports ShellControl


Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Matches the test-channel spinner's range to ChannelNumber. It then fills the RX/TX labels
    ''' and the five quick-channel buttons from FreqTree. Each top node is a channel: its first
    ''' child holds the RX frequency and its second child the TX frequency. Channel numbers start at
    ''' 1, so channel N reads node N-1.
    ''' </summary>
    Sub UpdateTestSettings()
        TestChannel.Minimum = ChannelNumber.Minimum
        TestChannel.Maximum = ChannelNumber.Maximum


        Dim ChannelIndex As Integer = CInt(TestChannel.Value)
        ' Returns early when the channel is below 1 or above the node count, and the labels
        ' keep their previous text. For example, with 4 nodes, channel 5 returns here, so only
        ' channels 1 to 4 refresh the labels.
        If ChannelIndex < 1 Or ChannelIndex > FreqTree.Nodes.Count Then Exit Sub
        If FreqTree.Nodes.Count >= ChannelIndex Then
            ' Each label is a 4-character prefix (the two letters plus two spaces) followed by the
            ' node text. TestChannel_ValueChanged depends on this prefix width when it cuts the
            ' label back to a number.
            RXfreq.Text = "RX  " & FreqTree.Nodes(ChannelIndex - 1).Nodes(0).Text
            TXfreq.Text = "TX  " & FreqTree.Nodes(ChannelIndex - 1).Nodes(1).Text
        Else
            RXfreq.Text = "RX  undefined"
            TXfreq.Text = "TX  undefined"
        End If

        ' The first three buttons get the RX text of channels 1 to 3 only when at least three
        ' channels exist, and buttons 4 and 5 only when five exist. Otherwise the buttons are
        ' blanked. Any exception, such as a channel node with no children, is swallowed, so the
        ' buttons keep whatever text was set before the failure.
        Try
            If FreqTree.Nodes.Count >= 3 Then
                LowButton.Text = FreqTree.Nodes(0).Nodes(0).Text
                MidButton.Text = FreqTree.Nodes(1).Nodes(0).Text
                UpperButton.Text = FreqTree.Nodes(2).Nodes(0).Text
            Else
                LowButton.Text = ""
                MidButton.Text = ""
                UpperButton.Text = ""

            End If
            If FreqTree.Nodes.Count >= 5 Then
                CH4button.Text = FreqTree.Nodes(3).Nodes(0).Text
                Ch5button.Text = FreqTree.Nodes(4).Nodes(0).Text
            Else
                CH4button.Text = ""
                Ch5button.Text = ""
            End If
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Handles a new test channel. It highlights the matching quick button, clears the terminal and
    ''' refreshes the labels through UpdateTestSettings. It then queues the channel number to a
    ''' connected radio and turns FreqRangeText red when the TX frequency lies outside the current
    ''' radio's band.
    ''' </summary>
    Private Sub TestChannel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TestChannel.ValueChanged
        Dim TXfreqNumString, TXfreqAlphaString As String
        Dim TXfreqNum As Single
        Dim ChannelIndex As Integer = CInt(TestChannel.Value)
        ' Values below 1, or 99 and above, fall back to channel 1, so the highlight and the queued
        ' commands never use zero or a negative number. For example, 0 becomes 1.
        If ChannelIndex < 1 Or ChannelIndex >= 99 Then ChannelIndex = 1
        ' All five buttons are reset to white before one is tinted, so at most one stays
        ' highlighted. Channels above 5 leave every button white.
        LowButton.BackColor = Color.White
        MidButton.BackColor = Color.White
        UpperButton.BackColor = Color.White
        CH4button.BackColor = Color.White
        Ch5button.BackColor = Color.White
        Select Case ChannelIndex
            Case 1
                LowButton.BackColor = Color.Azure
            Case 2
                MidButton.BackColor = Color.Azure
            Case 3
                UpperButton.BackColor = Color.Azure
            Case 4
                CH4button.BackColor = Color.Azure
            Case 5
                Ch5button.BackColor = Color.Azure
        End Select

        Try
            TerminalWindow.Text = ""
            ' MyTerminal can be Nothing at this point, hence the check before Clear.
            If MyTerminal IsNot Nothing Then MyTerminal.Clear()
            UpdateTestSettings()

            ' The label is "TX  " plus the node text, so 4 characters or fewer means there is no
            ' frequency text. In that case nothing is queued and the range colour is left as it
            ' was.
            If TXfreq.Text.Length <= 4 Then Exit Sub


            ' Drops the first three characters, so the second space stays in front of the number.
            ' For example, "TX  450.125" gives " 450.125".
            TXfreqNumString = TXfreq.Text.Substring(3)


            ' ATHP and ATFX are queued with the channel number whenever the pipe is connected.
            ' This happens before the frequency checks below, so the commands go out even when the
            ' TX text is not a valid number.
            If MyCommPipe.Connected Then
                PutInCommandQueue("ATHP", ChannelIndex.ToString)
                PutInCommandQueue("ATFX", ChannelIndex.ToString)
            End If

            ' The remaining string still includes the leading space, so anything under 3
            ' characters is skipped and the range colour keeps its previous state.
            If TXfreqNumString.Length < 3 Then Exit Sub

            If Not IsNumeric(TXfreqNumString) Then Exit Sub

            TXfreqNum = CSng(TXfreqNumString)

            ' The frequency is compared with the IntValue of both band edges, and the edges
            ' themselves count as in range. For example, if those values are 400 and 470, then 470
            ' stays black and 470.5 turns red. A CurrentRadio of Nothing lands in the Catch.
            If TXfreqNum < CurrentRadio.LowerBandFreq.IntValue Or TXfreqNum > CurrentRadio.UpperBandFreq.IntValue Then
                FreqRangeText.ForeColor = Color.Red
                Exit Sub
            End If
            FreqRangeText.ForeColor = Color.Black

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Refreshes the labels and, only in command mode, queues nine commands with empty arguments.
    ''' Six of them are the command codes that the calibration spinners below send with values
    ''' (ATR9, ATRL, ATRH, AT$P, ATR8, ATR0). The other three are ATRT, ATRA and ATRQ.
    ''' </summary>
    Private Sub Button6_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click

        TerminalWindow.Text = ""
        MyTerminal.Clear()
        UpdateTestSettings()
        If ConnectedInCommandMode Then
            PutInCommandQueue("ATRT", "")
            PutInCommandQueue("ATR9", "")
            PutInCommandQueue("ATRL", "")
            PutInCommandQueue("ATRH", "")
            PutInCommandQueue("AT$P", "")
            PutInCommandQueue("ATR8", "")
            PutInCommandQueue("ATR0", "")
            PutInCommandQueue("ATRA", "")
            PutInCommandQueue("ATRQ", "")
        End If
    End Sub
    ''' <summary>
    ''' Gives every calibration spinner a signed range of -127 to 127, or -127 to 0 for the
    ''' carrier-detect threshold, plus starting values. The value handlers below queue a command
    ''' only when the control has focus. Values assigned here from code therefore reach the radio
    ''' only if that control happens to be focused.
    ''' </summary>
    Private Sub SetupFactoryObjects()
        modulation.Minimum = -127
        modulation.Maximum = 127
        modulation.Value = 0
        Balance.Minimum = -127
        Balance.Maximum = 127
        Balance.Value = 100
        LowBalance.Minimum = -127
        LowBalance.Maximum = 127
        HighBalance.Minimum = -127
        HighBalance.Maximum = 127
        FreqOffset.Minimum = -127
        FreqOffset.Maximum = 127
        FreqOffset.Value = 0
        PowerCalibration.Minimum = -127
        PowerCalibration.Maximum = 127
        PowerCalibration.Value = 0
        CarrierDetectThreshold.Minimum = -127
        CarrierDetectThreshold.Maximum = 0
        CarrierDetectThreshold.Value = -100
    End Sub

    ''' <summary>
    ''' Sends the new balance with ATR9, but only while the user is editing the enabled, focused
    ''' control. The pipe must also be connected, the link in command mode and ComState at
    ''' READY4COMMAND. Values loaded from code therefore are not echoed back to the radio. Clearing
    ''' ChangesSaved records an unsaved edit until Button7 queues ATSV.
    ''' </summary>
    Private Sub Balance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Balance.ValueChanged
        TerminalWindow.Text = ""

        If Balance.Enabled And Balance.Focused And MyCommPipe.Connected() And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATR9", Balance.Value)
            ChangesSaved = False
        End If
    End Sub

    ''' <summary>
    ''' Same five-part condition as Balance; the high balance value is sent with ATRH.
    ''' </summary>
    Private Sub HighBalance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HighBalance.ValueChanged
        TerminalWindow.Text = ""

        If HighBalance.Enabled And HighBalance.Focused And MyCommPipe.Connected() And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATRH", HighBalance.Value)
            ChangesSaved = False
        End If
    End Sub

    ''' <summary>
    ''' Same condition as Balance; LowBalance.Value goes out with the command string written here.
    ''' </summary>
    Private Sub LowBalance_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowBalance.ValueChanged
        TerminalWindow.Text = ""

        If LowBalance.Enabled And LowBalance.Focused And MyCommPipe.Connected() And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATRL", LowBalance.Value)
            ChangesSaved = False
        End If
    End Sub
    ''' <summary>
    ''' Same condition as Balance; the frequency offset is sent with ATR8.
    ''' </summary>
    Private Sub FreqOffset_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FreqOffset.ValueChanged
        TerminalWindow.Text = ""

        If FreqOffset.Enabled And FreqOffset.Focused And MyCommPipe.Connected() And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATR8", FreqOffset.Value)
            ChangesSaved = False
        End If
    End Sub
    ''' <summary>
    ''' Same condition as Balance; the modulation value is sent with ATR0.
    ''' </summary>
    Private Sub modulation_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles modulation.ValueChanged
        TerminalWindow.Text = ""

        If modulation.Enabled And modulation.Focused And MyCommPipe.Connected() And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("ATR0", modulation.Value)
            ChangesSaved = False
        End If
    End Sub

    ''' <summary>
    ''' Queues ATSV whenever the pipe is connected, in or out of command mode. ChangesSaved becomes
    ''' True as soon as the command is queued, not when a reply arrives.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click

        If MyCommPipe.Connected Then
            PutInCommandQueue("ATSV", "")
            ChangesSaved = True
        End If
    End Sub


    Private Sub CarrierDetectThreshold_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarrierDetectThreshold.ValueChanged
    End Sub

    ''' <summary>
    ''' Disables all seven calibration controls. Every value handler above requires Enabled, so no
    ''' calibration command can be queued until they are enabled again.
    ''' </summary>
    Sub NoFactorySettings()
        Balance.Enabled = False
        LowBalance.Enabled = False
        HighBalance.Enabled = False
        modulation.Enabled = False
        FreqOffset.Enabled = False
        PowerCalibration.Enabled = False
        CarrierDetectThreshold.Enabled = False

    End Sub
    ''' <summary>
    ''' Queues ATPO with "10". Button9 queues the same command with "100". Both need only a
    ''' connected pipe, not command mode.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If MyCommPipe.Connected Then PutInCommandQueue("ATPO", "10")
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If MyCommPipe.Connected Then PutInCommandQueue("ATPO", "100")
    End Sub

    ''' <summary>
    ''' Entering the group box shows the collected ErrorLog in a message box when it holds more than
    ''' two characters. Errors here, for example a Nothing log, are swallowed.
    ''' </summary>
    Private Sub GroupBox4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox4.Enter
        Try
            If ErrorLog.Length > 2 Then
                MsgBox(ErrorLog)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Both help menu items open the file named in HelpProvider1.HelpNamespace: this one at its
    ''' contents, the next one at its index.
    ''' </summary>
    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click, HelpContentsMenuItem.Click
        System.Windows.Forms.Help.ShowHelp(Me, HelpProvider1.HelpNamespace)

    End Sub
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        System.Windows.Forms.Help.ShowHelpIndex(Me, HelpProvider1.HelpNamespace)

    End Sub


    ''' <summary>
    ''' Asks for OK and then opens the Spectrum form, only in command mode. The centre frequency is
    ''' the RX text of the channel chosen in ChannelNumber, not TestChannel. If that node lookup
    ''' fails, for example because the channel has no node, a fixed default frequency text is used
    ''' instead.
    ''' </summary>
    Private Sub BandScopeButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BandScopeButton.Click
        Dim ChannelIndex As Integer

        ChannelIndex = CInt(Me.ChannelNumber.Value)

        If ConnectedInCommandMode Then
            If MsgBox("This function may erase the frequency stored in the radio. Do you wish to proceed.", MsgBoxStyle.OkCancel) = MsgBoxResult.Ok Then
                Spectrum.Show()
                Try
                    Spectrum.CenterFreq.Text = FreqTree.Nodes(ChannelIndex - 1).Nodes(0).Text
                Catch ex As Exception
                    Spectrum.CenterFreq.Text = "450.000"
                End Try
            End If

        End If
    End Sub
    ''' <summary>
    ''' Queues ATFR with the trimmed RX text of the ChannelNumber channel plus a carriage return, so
    ''' channel 1 reads node 0. A missing node and not being in command mode both end in the same
    ''' message, which asks the user to check the radio by hand.
    ''' </summary>
    Sub RestoreFrequency()
        Dim ChannelIndex As Integer

        ChannelIndex = CInt(Me.ChannelNumber.Value)
        If ConnectedInCommandMode Then
            Try
                PutInCommandQueue("ATFR ", Trim(FreqTree.Nodes(ChannelIndex - 1).Nodes(0).Text) & vbCr)
            Catch ex As Exception
                MsgBox("Error. Could not restore radio's receive frequency. Please check it.")
            End Try

        Else
            MsgBox("Error. Could not restore radio's receive frequency. Please check it.")
        End If
    End Sub

    ''' <summary>
    ''' Changing the GPS mode ticks Update10. The other setting controls tick Update3, Update5,
    ''' Update6 or UpdatePL1 in the same way when they change.
    ''' </summary>
    Private Sub GPSmode_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GPSmode.SelectedIndexChanged
        Update10.Checked = True
    End Sub

    Private Sub DataMute_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataMuteCheck.CheckedChanged
        Update6.Checked = True
    End Sub
    ''' <summary>
    ''' Checks the GPS report timing against the selected model and marks problems on screen. It
    ''' returns False only when the model uses GPS and the TX rate is nonzero but below the frame
    ''' time. Exceptions are swallowed, and the status reached so far is returned.
    ''' </summary>
    Function ValidateSettings() As Boolean
        Dim GPSmodeEnabled As Boolean = False
        Dim BackGrndColor As Color
        Dim WarningColor As Color
        Dim status As Boolean

        Try
            BackGrndColor = ModelNumBox.BackColor
            WarningColor = Color.LightSalmon
            status = True

            ' Only model indexes 2 and 5 switch on the GPS check; indexes 1, 3 and 4, and any
            ' other value, leave it off. An empty Case in VB does nothing and never falls through,
            ' so Case 1 does not share Case 5's body.
            Select Case ModelNumBox.SelectedIndex
                Case 1
                Case 5
                    GPSmodeEnabled = True
                Case 2
                    GPSmodeEnabled = True
                Case 3
                Case 4

            End Select

            If GPSmodeEnabled Then

                ' A TX rate of zero is exempt. For example, a TX rate of 2 with a frame time of 5
                ' paints both boxes salmon and unticks Update6, while 0 or 5 restores the colour
                ' taken from ModelNumBox.
                If TXrateUD.Value < FrameTime.Value And TXrateUD.Value > 0 Then
                    TXrateUD.BackColor = WarningColor
                    FrameTime.BackColor = WarningColor
                    Update6.Checked = False
                    status = False
                Else
                    TXrateUD.BackColor = BackGrndColor
                    FrameTime.BackColor = BackGrndColor
                End If

            End If

            ' This warning ignores the model and never changes the returned status. It shows only
            ' when both rates are zero; for example, a TX rate of 0 with an idle rate of 30 hides
            ' it.
            If TXrateUD.Value = 0 And IdleRate.Value = 0 Then
                NoReportWarning.Visible = True
            Else
                NoReportWarning.Visible = False
            End If

        Catch ex As Exception

        End Try

        Return status
    End Function

    Private Sub StopBitsBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopBitsUD.ValueChanged
        Update3.Checked = True
    End Sub

    Private Sub TDMAsettings_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GB_TDMAsettings.Enter

    End Sub

    Private Sub WMXToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WMXToolStripMenuItem.Click
        myWMXform.Show()
    End Sub

    Private Sub Manager_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDoubleClick

    End Sub

    ''' <summary>
    ''' Keeps the check box in step with the timer: any positive timeout ticks ManDownEnabled and
    ''' zero clears it. UpdatePL1 is ticked in both cases.
    ''' </summary>
    Private Sub ManDownTimer_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManDownTimer.ValueChanged
        If ManDownTimer.Value > 0 Then
            ManDownEnabled.Checked = True
        Else
            ManDownEnabled.Checked = False
        End If
        UpdatePL1.Checked = True
    End Sub

    ''' <summary>
    ''' Ticking the box while the timer is 0 sets the timer to 15, and unticking sets it to 0.
    ''' Either change re-enters ManDownTimer_ValueChanged, which sets Checked to the value it
    ''' already has. The value guards therefore stop the two handlers from calling each other more
    ''' than once.
    ''' </summary>
    Private Sub ManDownEnabled_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManDownEnabled.CheckedChanged
        If ManDownEnabled.Checked = True Then
            If ManDownTimer.Value = 0 Then ManDownTimer.Value = 15
        Else
            If ManDownTimer.Value > 0 Then ManDownTimer.Value = 0
        End If

    End Sub

    ''' <summary>
    ''' Copies the NMEA interval into the radio model. An interval of 0 stores "0" in NMEAout and
    ''' disables the sentence list, and any other value, for example 5, stores "1" and enables it.
    ''' Update5 is ticked whenever CurrentRadio exists, even when GPSfeatures or NMEAout is Nothing.
    ''' </summary>
    Private Sub NMEAinterval_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NMEArateUD.ValueChanged
        Try
            If CurrentRadio Is Nothing Then Exit Sub
            If CurrentRadio.GPSfeatures IsNot Nothing Then
                If CurrentRadio.GPSfeatures.NMEAout IsNot Nothing Then
                    If NMEArateUD.Value = 0 Then
                        CurrentRadio.GPSfeatures.NMEAout.Value = "0"
                        NMEAListBox.Enabled = False

                    Else
                        CurrentRadio.GPSfeatures.NMEAout.Value = "1"
                        NMEAListBox.Enabled = True
                    End If
                End If
            End If
            Update5.Checked = True

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Uses the same condition as the other calibration spinners and sends the value with AT$P.
    ''' Unlike them, this handler leaves ChangesSaved unchanged.
    ''' </summary>
    Private Sub PowerCalibration_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerCalibration.ValueChanged
        TerminalWindow.Text = ""

        If PowerCalibration.Focused And PowerCalibration.Enabled And MyCommPipe.Connected() And ConnectedInCommandMode And ComState = csSTATE.READY4COMMAND Then
            PutInCommandQueue("AT$P", PowerCalibration.Value)

        End If
    End Sub

    Private Sub ShowSerialViewerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MySerialViewer.Show()
    End Sub

    Private Sub MenuStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)

    End Sub
    Private Sub ConfgureTCPIPConnectionToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Switches the pipe to TCP client, TCP server or serial port and rebuilds the connection panel
    ''' through TelnetMode, TCPServerMode or COMportMode. Any item other than the two TCP names is
    ''' treated as a COM port name.
    ''' </summary>
    Private Sub ComPortList_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComPortList.SelectedIndexChanged
        Dim wasConnected As Boolean

        If MyCommPipe Is Nothing Then Exit Sub

        If ComPortList.SelectedItem = TCPCLIENT_TXT Then
            MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.TCPclient)
            TelnetMode()
            MyCommPipe.HostIP = HostIPaddress
            MyCommPipe.HostPort = CInt(TCPportNumBox.Value)
        Else
            If ComPortList.SelectedItem = TCPSERVER_TXT Then
                MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.TCPserver)
                TCPServerMode()
                MyCommPipe.HostPort = CInt(TCPportNumBox.Value)
            Else
                ' The connected state is read before SetCommMethod. A serial link that was
                ' connected can then be reopened with ConnectComms(True) once the new port and
                ' line settings are in the pipe. The TCP branches never reconnect here.
                wasConnected = MyCommPipe.Connected
                MyCommPipe.SetCommMethod(CommunicationPipe.CommunicationMethod.COMport)
                COMportMode()
                ManagerIOport = ComPortList.SelectedItem
                MyCommPipe.COMbaud = StringToInt(COMBaudBox.Text)
                MyCommPipe.COMbits = CInt(COMbits.Value)
                MyCommPipe.COMbaud = StringToInt(COMBaudBox.Text)
                MyCommPipe.COMstop = CInt(StopUD.Value)
                MyCommPipe.COMport = ComPortList.SelectedItem
                MyCommPipe.COMparity = ParityCombo.Text
                If wasConnected Then
                    ConnectComms(True)

                End If
            End If
        End If
        ' manager.ini's CommMode line, read back at the next start
        ManagerCommMode = MyCommPipe.MyCommMethod.ToString

    End Sub
    ''' <summary>
    ''' Rebuilds the panel for a serial port. It hides the TCP boxes, relabels Label5 and Label30,
    ''' shows the serial controls, refills the baud and parity lists, and then selects the pipe's
    ''' current parity, stop bits and baud.
    ''' </summary>
    Public Sub COMportMode()

        COMBaudBox.Visible = True
        If TCPhostIP IsNot Nothing Then TCPhostIP.Visible = False

        ' Handlers are detached before the lists are cleared and refilled, so setting
        ' SelectedIndex does not call COMBaudBox_SelectedIndexChanged. Only the baud handler is
        ' attached again, and only after SelectedIndex is set.
        RemoveHandler COMbits.ValueChanged, AddressOf HostPort_valuechanged
        RemoveHandler COMBaudBox.SelectedIndexChanged, AddressOf COMBaudBox_SelectedIndexChanged
        If TCPportNumBox IsNot Nothing Then TCPportNumBox.Visible = False
        Label5.AutoSize = True
        Label30.AutoSize = True
        Label5.Text = "Baud Rate"
        ' Centres the label over its control: label x = control x + control width / 2 - label
        ' width / 2. For example, a box at 100 with width 80 and a label of width 60 gives 110.
        Label5.Location = New Point(CInt(COMBaudBox.Location.X + (COMBaudBox.Size.Width / 2) - Label5.Size.Width / 2), Label5.Location.Y)
        Label30.Text = "Data Bits"
        Label30.Location = New Point(CInt(COMbits.Location.X + (COMbits.Size.Width / 2) - Label30.Size.Width / 2), Label30.Location.Y)
        Label42.Visible = True
        Label44.Visible = True
        COMbits.Visible = True
        COMbits.Minimum = 5
        COMbits.Maximum = 8
        ' The pipe's data bits must lie in the 5 to 8 range set just above, or assigning Value
        ' throws. Nothing in this method catches that exception.
        COMbits.Value = MyCommPipe.COMbits
        RefComListBut.Visible = True

        DiscoverButton.Visible = True
        TB_IO_CD.Visible = True
        TB_IO_DSR.Visible = True
        TB_IO_CTS.Visible = True
        CB_DTROn.Visible = True
        CB_RTSOn.Visible = True
        COMBaudBox.Items.Clear()
        COMBaudBox.Items.Add("1200")
        COMBaudBox.Items.Add("2400")
        COMBaudBox.Items.Add("4800")
        COMBaudBox.Items.Add("9600")
        COMBaudBox.Items.Add("19200")
        COMBaudBox.Items.Add("38400")
        COMBaudBox.Items.Add("57600")
        COMBaudBox.Items.Add("115200")
        COMBaudBox.SelectedIndex = 0
        AddHandler COMBaudBox.SelectedIndexChanged, AddressOf COMBaudBox_SelectedIndexChanged


        Dim Parity As String = MyCommPipe.COMparity
        ParityCombo.Items.Clear()
        ParityCombo.Items.Add("N")
        ParityCombo.Items.Add("O")
        ParityCombo.Items.Add("E")
        ParityCombo.Items.Add("M")
        ParityCombo.Items.Add("S")
        ParityCombo.SelectedIndex = 0
        MyCommPipe.COMparity = Parity
        ParityCombo.Visible = True
        StopUD.Minimum = 1
        StopUD.Maximum = 2
        StopUD.Visible = True


        ' An empty parity defaults to "N" before it is selected. If the pipe's baud is not in the
        ' list, PositionCombo returns a value below 0 and 9600 is selected instead; a stored 300,
        ' for example, ends up as 9600.
        If MyCommPipe.COMparity = "" Then MyCommPipe.COMparity = "N"
        PositionCombo(ParityCombo, MyCommPipe.COMparity)
        PositionUpDown(StopUD, MyCommPipe.COMstop)
        If PositionCombo(COMBaudBox, MyCommPipe.COMbaud.ToString) < 0 Then
            PositionCombo(COMBaudBox, "9600")
        End If

    End Sub
    ''' <summary>
    ''' Switches the panel to the TCP client layout. It creates TCPhostIP and TCPportNumBox on first
    ''' use and hides the serial-only controls. The port box takes COMbits' place and the IP box
    ''' takes the baud box's place, then both are spaced evenly and their labels centred. Any
    ''' exception stops the layout part way and is swallowed.
    ''' </summary>
    Sub TelnetMode()
        Dim NewSize As System.Drawing.Size
        Dim slack As Integer
        Dim StartOfSection2 As Integer
        Dim moveBy As Integer
        Dim g As Graphics
        Try
            If TCPhostIP Is Nothing Then TCPhostIP = New TextBox
            If TCPportNumBox Is Nothing Then TCPportNumBox = New NumericUpDown
            If TCPServerIP IsNot Nothing Then TCPServerIP.Visible = False
            DiscoverButton.Visible = False
            DiscoverButton.Tag = False
            TB_IO_CD.Visible = False
            TB_IO_DSR.Visible = False
            TB_IO_CTS.Visible = False
            CB_DTROn.Visible = False
            CB_RTSOn.Visible = False
            ParityCombo.Visible = False
            StopUD.Visible = False
            Label42.Visible = False
            Label44.Visible = False

            ' The handler is removed before the range and Value are set and added back afterwards.
            ' Loading HostPortNumber therefore does not call HostPort_valuechanged, and repeated
            ' calls never leave two subscriptions.
            RemoveHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged
            COMbits.Visible = False
            TCPportNumBox.Location = COMbits.Location
            TCPportNumBox.Visible = True
            NewSize.Height = COMbits.Size.Height
            NewSize.Width = 50
            TCPportNumBox.Size = NewSize
            TCPportNumBox.Enabled = True
            TCPportNumBox.Parent = COMbits.Parent
            TCPportNumBox.Minimum = 2
            TCPportNumBox.Maximum = 65500
            ' HostPortNumber must lie within 2 to 65500. Otherwise the assignment throws and the
            ' Catch skips the rest of the layout.
            TCPportNumBox.Value = HostPortNumber
            TCPportNumBox.TabIndex = 99
            AddHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged

            RemoveHandler COMBaudBox.SelectedIndexChanged, AddressOf COMBaudBox_SelectedIndexChanged
            RemoveHandler TCPhostIP.TextChanged, AddressOf HostIP_textchanged
            COMBaudBox.Visible = False
            TCPhostIP.Text = HostIPaddress
            TCPhostIP.Location = COMBaudBox.Location
            TCPhostIP.Parent = COMBaudBox.Parent
            TCPhostIP.Size = COMBaudBox.Size
            TCPhostIP.Visible = True
            TCPhostIP.Enabled = True
            TCPhostIP.TabIndex = 98
            AddHandler TCPhostIP.TextChanged, AddressOf HostIP_textchanged

            ' slack is the panel width to the right of ComPortList, split into three equal gaps
            ' around the two boxes. For example, slack 300 with boxes of 120 and 50 gives CInt(130
            ' / 3) = 43. The IP box then starts 43 past the list and the port box 206 past it.
            slack = Communications.Size.Width - (ComPortList.Location.X + ComPortList.Size.Width)
            StartOfSection2 = ComPortList.Location.X + ComPortList.Size.Width
            moveBy = CInt((slack - (TCPhostIP.Width + TCPportNumBox.Width)) / 3)
            TCPhostIP.Location = New Point(StartOfSection2 + moveBy, TCPhostIP.Location.Y)
            TCPportNumBox.Location = New Point(StartOfSection2 + TCPhostIP.Width + (2 * moveBy), TCPhostIP.Location.Y)
            Label5.AutoSize = True
            Label30.AutoSize = True
            Label5.Text = "IP Address"

            g = Label5.CreateGraphics
            ' The label width is measured with its own font, so the centring below uses the real
            ' text width. MeasureString returns a Single, which VB converts to an Integer on
            ' assignment.
            Label5.Width = g.MeasureString(Label5.Text, Label5.Font).Width
            g.Dispose()
            Label5.Location = New Point(CInt(TCPhostIP.Location.X + (TCPhostIP.Size.Width / 2) - Label5.Size.Width / 2), Label5.Location.Y)
            Label30.Text = "Port Number"
            g = Label30.CreateGraphics
            Label30.Width = g.MeasureString(Label30.Text, Label30.Font).Width
            g.Dispose()
            Label30.Location = New Point(CInt(TCPportNumBox.Location.X + ((TCPportNumBox.Size.Width / 2) - Label30.Size.Width / 2)), Label30.Location.Y)

        Catch ex As Exception

        End Try



    End Sub
    ''' <summary>
    ''' Works like TelnetMode, but for server mode. Instead of a host text box it shows a combo box
    ''' of this machine's IPv4 addresses from TelnetServer.FindMyIPv4List, and it hands the first
    ''' address to the pipe as ServerAddrHint.
    ''' </summary>
    Public Sub TCPServerMode()
        Dim NewSize As System.Drawing.Size
        Dim AvailableServerAddresses As ArrayList
        Dim TempString As String
        Dim slack, StartOfSection2, moveBy As Integer
        Dim g As Graphics

        Try
            If TCPportNumBox Is Nothing Then TCPportNumBox = New NumericUpDown
            If TCPServerIP Is Nothing Then TCPServerIP = New ComboBox
            DiscoverButton.Visible = False
            DiscoverButton.Tag = False

            TB_IO_CD.Visible = False
            TB_IO_DSR.Visible = False
            TB_IO_CTS.Visible = False
            CB_DTROn.Visible = False
            CB_RTSOn.Visible = False
            ParityCombo.Visible = False
            StopUD.Visible = False
            Label42.Visible = False
            Label44.Visible = False

            If TCPhostIP IsNot Nothing Then
                TCPhostIP.Visible = False
                TCPhostIP.Enabled = False
            End If

            RemoveHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged
            COMbits.Visible = False
            TCPportNumBox.Location = COMbits.Location
            TCPportNumBox.Visible = True
            NewSize.Height = COMbits.Size.Height
            NewSize.Width = 50
            TCPportNumBox.Size = NewSize
            TCPportNumBox.Enabled = True
            TCPportNumBox.Parent = COMbits.Parent
            TCPportNumBox.Minimum = 2
            TCPportNumBox.Maximum = 65500
            TCPportNumBox.Value = HostPortNumber
            TCPportNumBox.TabIndex = 99
            AddHandler TCPportNumBox.ValueChanged, AddressOf HostPort_valuechanged

            COMBaudBox.Visible = False
            ' The selection handler is off while the list is rebuilt, so Clear and SelectedIndex =
            ' 0 do not call ServerIP_SelectionChanged. That is why ServerAddrHint is set directly
            ' below.
            RemoveHandler TCPServerIP.SelectedIndexChanged, AddressOf ServerIP_SelectionChanged
            TCPServerIP.Items.Clear()
            AvailableServerAddresses = TelnetServer.FindMyIPv4List()
            If AvailableServerAddresses.Count > 0 Then
                For Each TempString In AvailableServerAddresses
                    TCPServerIP.Items.Add(TempString)
                Next
            End If
            ' With no addresses found, the combo box stays empty and ServerAddrHint keeps its
            ' previous value.
            If TCPServerIP.Items.Count > 0 Then
                TCPServerIP.SelectedIndex = 0
                MyCommPipe.ServerAddrHint = TCPServerIP.SelectedItem
            End If
            TCPServerIP.Location = COMBaudBox.Location
            TCPServerIP.Parent = COMBaudBox.Parent
            TCPServerIP.Size = COMBaudBox.Size
            TCPServerIP.Visible = True

            TCPServerIP.TabIndex = 98
            TCPServerIP.Enabled = True
            AddHandler TCPServerIP.SelectedIndexChanged, AddressOf ServerIP_SelectionChanged


            slack = Communications.Size.Width - (ComPortList.Location.X + ComPortList.Size.Width)
            StartOfSection2 = ComPortList.Location.X + ComPortList.Size.Width
            moveBy = CInt((slack - (TCPServerIP.Width + TCPportNumBox.Width)) / 3)
            TCPServerIP.Location = New Point(StartOfSection2 + moveBy, TCPServerIP.Location.Y)
            TCPportNumBox.Location = New Point(StartOfSection2 + TCPServerIP.Width + (2 * moveBy), TCPServerIP.Location.Y)

            Label5.Text = "My IP Address"

            g = Label5.CreateGraphics
            Label5.Width = g.MeasureString(Label5.Text, Label5.Font).Width
            g.Dispose()
            Label5.Location = New Point(CInt(TCPServerIP.Location.X + (TCPServerIP.Size.Width / 2) - Label5.Size.Width / 2), Label5.Location.Y)
            Label30.Text = "Port Number"
            g = Label30.CreateGraphics
            Label30.Width = g.MeasureString(Label30.Text, Label30.Font).Width
            g.Dispose()
            Label30.Location = New Point(CInt(TCPportNumBox.Location.X + ((TCPportNumBox.Size.Width / 2) - Label30.Size.Width / 2)), Label30.Location.Y)

        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Stores the port box's value in HostPortNumber, which TelnetMode and TCPServerMode load back
    ''' into the box. If the sender is not a NumericUpDown, the cast fails and the Catch ignores the
    ''' event.
    ''' </summary>
    Sub HostPort_valuechanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim temp As NumericUpDown = CType(sender, NumericUpDown)
            HostPortNumber = CInt(temp.Value)
        Catch ex As Exception

        End Try

    End Sub


End Class
