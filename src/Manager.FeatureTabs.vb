Imports ShellControl.TerminalControl
Imports ShellControl
Imports DispatcherDLL
Imports System.IO.Ports
Imports System.Threading
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System



Partial Public Class Manager
  Inherits System.Windows.Forms.Form

  ''' <summary>
  ''' Copies the sending text box's text into HostIPaddress; if the sender is not a TextBox the cast
  ''' throws, the exception is swallowed and the previous address stays.
  ''' </summary>
  Public Sub HostIP_textchanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Try
      Dim thistextBox As TextBox = CType(sender, TextBox)
      HostIPaddress = thistextBox.Text
    Catch ex As Exception
    End Try
  End Sub

  ''' <summary>
  ''' Any failure while setting the mode is swallowed. BuildFeatureTabs reads ViewMode to decide
  ''' which address and repeater controls are visible.
  ''' </summary>
  Private Sub BasicToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BasicToolStripMenuItem.Click
    Try
      MyAppSettings.ViewMode = viewMODES.BASIC
    Catch ex As Exception

    End Try
  End Sub

  Private Sub ExpertToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExpertToolStripMenuItem.Click
    Try
      MyAppSettings.ViewMode = viewMODES.EXPERT
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' When the sender's runtime type name matches AddrMask's, the mask text is left alone; otherwise
  ''' checking this button writes "0000", the value BuildFeatureTabs treats as receive-all. Update2
  ''' is set on every call, whether or not the mask changed.
  ''' </summary>
  Private Sub RXallButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RXallButton.CheckedChanged
    If sender.GetType.ToString = AddrMask.GetType.ToString Then

    Else
      If RXallButton.Checked Then AddrMask.Text = "0000"
    End If
    Update2.Checked = True
  End Sub

  ''' <summary>
  ''' Mirror of RXallButton_CheckedChanged: checking this button writes "FFFF" into AddrMask unless
  ''' the sender has AddrMask's type. BuildFeatureTabs checks this button for every IDMask other
  ''' than "0000".
  ''' </summary>
  Private Sub RXmeButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RXmeButton.CheckedChanged
    If sender.GetType.ToString = AddrMask.GetType.ToString Then

    Else
      If RXmeButton.Checked Then AddrMask.Text = "FFFF"
    End If

    Update2.Checked = True
  End Sub


  ''' <summary>
  ''' AT$B is queued only when Shift is held, the pipe is connected and no transmit test is running;
  ''' a plain click does nothing.
  ''' </summary>
  Private Sub Button10_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
    If My.Computer.Keyboard.ShiftKeyDown Then
      If MyCommPipe.Connected() Then
        If Not RadioIsTransmitting Then PutInCommandQueue("AT$B", "")
      End If
    End If
  End Sub

  ''' <summary>
  ''' Same guard as Button10: AT$A is queued only with Shift held, a connection and no transmit test
  ''' running.
  ''' </summary>
  Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
    If My.Computer.Keyboard.ShiftKeyDown Then
      If MyCommPipe.Connected() Then
        If Not RadioIsTransmitting Then PutInCommandQueue("AT$A", "")
      End If
    End If
  End Sub

  Private Sub DTRindicator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

  End Sub

  ''' <summary>
  ''' The Upper, Mid and Low preset buttons map to TestChannel 3, 2 and 1; CH4button and Ch5button
  ''' set 4 and 5.
  ''' </summary>
  Private Sub UpperButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpperButton.Click
    TestChannel.Value = 3
  End Sub

  Private Sub MidButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MidButton.Click
    TestChannel.Value = 2
  End Sub

  Private Sub LowButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LowButton.Click
    TestChannel.Value = 1
  End Sub

  Private Sub FactoryBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FactoryBox.Enter

  End Sub

  Private Sub FactoryBox_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FactoryBox.GotFocus

  End Sub

  Private Sub Button10_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.DoubleClick

  End Sub

  Private Sub Button11_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.DoubleClick
  End Sub

  Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
    ' Shows the default TechTable form instance from My.Forms, so repeated clicks reuse the same
    ' window; AdvancedLabel opens the same form.
    My.Forms.TechTable.Show()
  End Sub

  Private Sub AdvancedGroup1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs)
  End Sub

  Private Sub Update1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Update1.CheckedChanged


  End Sub

  ''' <summary>
  ''' Ticks the first two child nodes of every channel node in FreqTree. The Try wraps the whole
  ''' loop, so the first channel node with fewer than two children throws and ends the loop. Nodes
  ''' after it keep their check state.
  ''' </summary>
  Private Sub Update1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Update1.MouseDown
    Try
      For temp = 0 To FreqTree.Nodes.Count - 1
        FreqTree.Nodes(temp).Nodes(0).Checked = True
        FreqTree.Nodes(temp).Nodes(1).Checked = True
      Next
    Catch ex As Exception

    End Try
  End Sub

  ''' <summary>
  ''' Test settings are reloaded each time the TC_Interaction tab control receives focus.
  ''' </summary>
  Private Sub Interaction_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TC_Interaction.GotFocus
    UpdateTestSettings()
  End Sub

  ''' <summary>
  ''' Queues ATTD with argument "8" and sets RadioIsTransmitting, which makes Button10 and Button11
  ''' refuse to queue their commands. UnkeyButton turns red as the transmit indicator; nothing
  ''' happens when not connected.
  ''' </summary>
  Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click
    If MyCommPipe.Connected() Then
      PutInCommandQueue("ATTD", "8")
      RadioIsTransmitting = True
      UnkeyButton.BackColor = Color.Red
    End If
  End Sub

  Private Sub PingButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PingButton.Click
    Dim NewPingID As Int16

    ' An empty box, non-numeric text or a number outside Int16 range all leave NewPingID at 0. The
    ' check below rejects 0, so only the empty-box case shows a message.
    If PingIDbox.Text.Length = 0 Then
      MsgBox("Enter and ID to send the PING message to.")
      NewPingID = 0
    Else
      Try
        NewPingID = Convert.ToInt16(PingIDbox.Text)
      Catch ex As Exception
        NewPingID = 0
      End Try
    End If
    Try
      ' The ping is sent only for IDs 1 through 9998 while connected in command mode; And
      ' evaluates every operand, with no short-circuit. In any other case the result label is
      ' hidden.
      If MyCommPipe.Connected() And NewPingID < 9999 And NewPingID > 0 And ConnectedInCommandMode Then

        PingResult.Visible = True
        ' The terminal is cleared before sending, so only output that follows this ping appears in
        ' it.
        TerminalWindow.Text = ""
        PingResult.Text = "Sending..."
        ' The ID is left-padded to four digits: 42 gives "0000" + "42" = "000042", and Right 4
        ' leaves "0042".
        PutInCommandQueue("PING", Strings.Right("0000" + NewPingID.ToString.Trim, 4))


      Else
        PingResult.Visible = False
      End If
    Catch ex As Exception

    End Try
  End Sub

  Private Sub RSSIval_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles RSSIval.MouseClick
    If MyCommPipe.Connected() Then
      ' ATRQ is queued only when connected; clicking the RSSI value while offline does nothing.
      PutInCommandQueue("ATRQ", "")
    Else

    End If
  End Sub

  Private Sub RSSIval_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RSSIval.TextChanged

  End Sub

  Private Sub Button14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button14.Click
    ' Passes True to StoreFrequencies.
    StoreFrequencies(True)
  End Sub

  Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click

  End Sub

  Private Sub Label12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label12.Click

  End Sub

  Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

  End Sub

  Private Sub CH4button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CH4button.Click
    TestChannel.Value = 4
  End Sub
  Private Sub Ch5button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Ch5button.Click
    TestChannel.Value = 5
  End Sub

  Private Sub SlotNumber_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlotNumber.ValueChanged
    ' A change of slot number sets Update6, the flag tied to the time slot settings.
    Update6.Checked = True
  End Sub

  Private Sub WideButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ' Update4 is shared by this handler and the SM0, SM1, SM2 and SM4 handlers below, so a change
    ' to any of them sets the same flag.
    Update4.Checked = True
  End Sub

  Private Sub AdvancedLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AdvancedLabel.Click
    My.Forms.TechTable.Show()
  End Sub

  Private Sub SM0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Update4.Checked = True
  End Sub

  Private Sub SM1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Update4.Checked = True
  End Sub

  Private Sub SM2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Update4.Checked = True
  End Sub

  Private Sub SM4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Update4.Checked = True
  End Sub

  Private Sub KeyPhrase_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    ' Editing the key phrase sets Update7.
    Update7.Checked = True
  End Sub

  Private Sub RepeaterGroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GB_RepeaterGroup.Enter

  End Sub

  Private Sub Update6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Update6.CheckedChanged

  End Sub

  Private Sub Label38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label38.Click

  End Sub

  Private Sub Label39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label39.Click

  End Sub

  Private Sub MyIPAddressToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyIPAddressToolStripMenuItem.Click
    Dim result As String = ""

    Dim AddressList As New System.Collections.ArrayList
    ' Each entry from FindMyIPv4List is read as a String in the loop below. A non-string entry
    ' would throw InvalidCastException there.
    AddressList = TelnetServer.FindMyIPv4List()
    ' The message starts with "Interface count:N" and then lists one address per line, e.g. two
    ' interfaces give three lines.
    result = "Interface count:" + AddressList.Count.ToString + vbCrLf
    For Each item As String In AddressList
      result += item + vbCrLf
    Next

    MsgBox(result)
  End Sub


  ''' <summary>
  ''' Fills every settings control from the TornetoModel the radio reported. Most Initialize
  ''' helpers return whether their control ended up shown, and that result drives the matching
  ''' label's Visible. Feature group boxes get Enabled plus a Boolean Tag recording whether the
  ''' feature exists. View-mode rules run last, so for AddrMask, RepeaterGrid and the RX buttons
  ''' they override what the feature data set.
  ''' </summary>
  Public Sub BuildFeatureTabs(ByVal Rad As TornetoModel)
    Dim Idx As Integer
    Dim tempcom As SerialComPort
    Dim oldIdx As Integer = TC_Interaction.SelectedIndex

    ' A null model leaves every control as the previous call set it.
    If IsNothing(Rad) Then Exit Sub

    ' The version box turns green only when the firmware meets MinBootRev and the trimmed version
    ' string is not empty. Because And does not short-circuit, VersionIsAtLeast also runs on an
    ' empty version.
    If VersionIsAtLeast(Rad.FirmwareVersion.Value, Rad.MinBootRev) And Rad.FirmwareVersion.Value.Trim.Count > 0 Then
      VersionBox.BackColor = Color.LightGreen
    Else
      VersionBox.BackColor = Color.White
    End If

    ShowTabs_ForUser(Rad)

    ' Each ID label follows its text box's Visible after the helper has decided whether the radio
    ' reports that field.
    InitializeHexTextBox(MyIDBox, Rad.MyID)
    MYIDlabel.Visible = MyIDBox.Visible

    InitializeHexTextBox(TOIDbox, Rad.TOID)
    TOIDlabel.Visible = TOIDbox.Visible

    InitializeHexTextBox(AddrMask, Rad.IDMask)
    AddrMaskLabel.Visible = AddrMask.Visible

    InitializeHexTextBox(TB_ListenAddr, Rad.ListenID)
    ListenIDlabel.Visible = TB_ListenAddr.Visible

    ' BCLcheck, HW_Flow_Control and RemoteAccessCheck are initialized again further down from
    ' other model properties; the last call decides their final state.
    InitializeCheckboxFeature(BCLcheck, Rad.GetFeature("ATBC"), False)

    InitializeCheckboxFeature(HW_Flow_Control, Rad.GetFeature("ATCH"), False)
    RemoteAccessCheck.Visible = InitializeCheckboxFeature(RemoteAccessCheck, Rad.GetFeature("ATRV"), True)


    InitializeCheckboxFeature(DataMuteCheck, Rad.GetFeature("DATAMUTE"), False)

    CarrDetLabel.Visible = InitializeUpDnIntFeature(CarrDetectLevel, Rad.CDthreshold)
    MaxPacketLabel.Visible = InitializeUpDnIntFeature(MaxPacket, Rad.MaxPacketSize)

    InitializeCheckboxFeature(BCLcheck, Rad.BusyChanLock, False)
    InitializeCheckboxFeature(RemoteAccessCheck, Rad.RemoteAccess, True)

    'Serial Port Group
    If Not Rad.ComPorts Is Nothing Then
      If Rad.ComPorts.Count > 0 Then
        GB_SerialPortGroup.Enabled = True
        GB_SerialPortGroup.Tag = True
        tempcom = Rad.ComPorts.Item(0)
        SerialBaudLabel.Visible = InitializeDropCombo(Serial1BaudList, tempcom.BaudRate)
        ParityLabel.Visible = InitializeDropCombo(ComParity, tempcom.Parity)
        InitializeCheckboxFeature(HW_Flow_Control, tempcom.HardwareFlowControl, False)
        InitializeCheckboxFeature(CharEcho, tempcom.Echo, False)
        SerTimeoutLabel.Visible = InitializeUpDnIntFeature(SerTimeout, tempcom.Timeout)
        SerTimeoutUnits.Visible = SerTimeoutLabel.Visible
        DataBitsLabel.Visible = InitializeUpDnIntFeature(NumDataBits, tempcom.NumDataBits)
        StopBitsLabel.Visible = InitializeUpDnIntFeature(StopBitsUD, tempcom.StopBits)

        CDoperationLabel.Visible = InitializeDropCombo(CDoperationCombo, Rad.ComPorts.Item(0).CDOperation)
        Label13.Visible = InitializeUpDnIntFeature(CTSthresholdUD, Rad.ComPorts.Item(0).CTSthreshold)
        CTSthrLabel.Visible = Label13.Visible
        IOModeLabel.Visible = InitializeDropCombo(IOModeCombo, Rad.ComPorts.Item(0).IOmode)
      Else
        GB_SerialPortGroup.Tag = False
        GB_SerialPortGroup.Enabled = False
      End If
    End If

    InitializeUpDnIntFeature(ChannelNumber, Rad.Channel)

    PositionCombo(ModelNumBox, Rad.ModelNumber.Value)

    OTAlabel.Visible = InitializeDropCombo(OB_OTABaudList, Rad.OTAbaud)
    ' The label's final visibility comes from the combo's own Visible, replacing the helper's
    ' return value assigned on the line above.
    OTAlabel.Visible = OB_OTABaudList.Visible

    ' Paging controls are filled only when the radio reports PagingRx; otherwise they keep
    ' whatever an earlier call set.
    If Not Rad.PagingRx Is Nothing Then
      Label20.Visible = InitializeDropCombo(CB_PgRate, Rad.PagingRx.OTAbaud)
      Label18.Visible = InitializeDropCombo(CB_PgDataFormat, Rad.PagingRx.DataFormat)

      InitializeMaskedTextBox(MTB_PgCC1, Rad.PagingRx.CapCode1)
      InitializeMaskedTextBox(MTB_PgCC2, Rad.PagingRx.CapCode2)
      SetCheckboxBinFeature(RB_PgPMoff, Rad.PagingRx.Promiscuous, False)
    End If

    EncryptionLabel.Visible = InitializeDropCombo(EncryptionDD, Rad.Crypto)
    LEDlabel.Visible = InitializeDropCombo(LEDcombo, Rad.LEDmodes)
    SleepModeLabel.Visible = InitializeDropCombo(CB_SleepModeListBox, Rad.SleepModes)
    LBL_PriProtocol.Visible = InitializeDropCombo(CB_PrimaryProtocol, Rad.Protocol_Primary)
    LBL_AltProtocol.Visible = InitializeDropCombo(CB_AlternateProtocol, Rad.Protocol_Alternate)
    POlabel.Visible = InitializeUpDnIntFeature(PowerOutputSetting, Rad.RFpowerSetting)
    GroupLabel.Visible = InitializeUpDnIntFeature(GroupNum, Rad.GroupNumber)

    ' TotalRepeaterEntries is 0 when the radio has no repeater table.
    If Not IsNothing(Rad.Repeater) Then TotalRepeaterEntries = Rad.Repeater.TableEntries.Count Else TotalRepeaterEntries = 0

    SetCheckboxBinFeature(RepeatEnable, Rad.RepeterEnabled, False)
    SetCheckboxBinFeature(SingleHopCB, Rad.SingleHop, False)
    RptDelayLabel.Visible = InitializeUpDnIntFeature(RepeaterDelayUD, Rad.RepeaterDelay)

    If Rad.RepeterEnabled.Value And MyAppSettings.ViewMode = viewMODES.BASIC Then
      RepeaterWarningBox.Visible = True
    Else
      RepeaterWarningBox.Visible = False
    End If

    GB_FreqGroup.Enabled = True

    GB_OTAgroup.Enabled = True

    ' When no crypto feature exists, the group is disabled and its Tag set False, but its Visible
    ' is not changed here.
    If Not IsNothing(Rad.Crypto) Then
      GB_EncryptionGroup.Enabled = True
      GB_EncryptionGroup.Tag = True
      GB_EncryptionGroup.Visible = True
    Else
      GB_EncryptionGroup.Enabled = False
      GB_EncryptionGroup.Tag = False
    End If

    If Not IsNothing(Rad.PersonalLocFeatures) Then
      GB_PLGroupBox.Enabled = True
      GB_PLGroupBox.Tag = True
      InitializeUpDnIntFeature(ManDownTimer, Rad.PersonalLocFeatures.ManDownTime)
      OFFbutton.Visible = True
    Else
      GB_PLGroupBox.Enabled = False
      GB_PLGroupBox.Tag = False
      OFFbutton.Visible = False
    End If

    ' The repeater grid is rebuilt from scratch on each call. If Repeater exists but TableEntries
    ' is null, the grid and RepeatEnable keep their previous state.
    If Not Rad.Repeater Is Nothing Then
      If Not Rad.Repeater.TableEntries Is Nothing Then
        RepeatEnable.Checked = Rad.Repeater.Enabled
        RepeatEnable.Visible = True
        RepeatEnable.Enabled = True

        RepeaterGrid.Enabled = True
        RepeaterGrid.Visible = Rad.Repeater.TableEntries.Count > 0
        RepeaterGrid.Rows.Clear()
        ' An exception part-way through leaves the rows added so far in the grid.
        Try
          If Rad.Repeater.TableEntries.Count > 0 Then
            Dim idstring As String
            Dim maskedidstring As String
            For idx = 0 To Rad.Repeater.TableEntries.Count - 1
              ' Each row holds the From ID/mask in its first column and the To ID/mask in its
              ' second.
              idstring = MakeRepeaterEntry(Rad.Repeater.TableEntries.Item(idx).ToID, Rad.Repeater.TableEntries.Item(idx).ToMask)
              maskedidstring = MakeRepeaterEntry(Rad.Repeater.TableEntries.Item(idx).FromID, Rad.Repeater.TableEntries.Item(idx).FromMask)
              Dim row() = {maskedidstring, idstring}
              RepeaterGrid.Rows.Add(row)
            Next
            RepeaterGrid.SelectionMode = DataGridViewSelectionMode.CellSelect
            RepeaterGrid.ClearSelection()   'Don't let a cell be selected when process is complete
          End If
        Catch ex As Exception

        End Try

      End If
    Else
      RepeaterGrid.Visible = False
      RepeaterGrid.Enabled = False
      RepeatEnable.Visible = False
      RepeatEnable.Enabled = False

    End If

    BuildFreqTree(Rad)

    ' The block that follows re-enables these same groups and DigInBox whenever GPSfeatures
    ' exists. So from this block only the Tag values and the Visible settings of the mode and
    ' function groups carry over.
    If Not Rad.GPSfeatures Is Nothing Then
      If Not IsNothing(Rad.GPSfeatures.GPSmodes) Then
        GB_PositionGroup.Enabled = True
        GB_GPSfunctionGroup.Enabled = GB_PositionGroup.Enabled
        GB_GPSmodeGroup.Enabled = GB_PositionGroup.Enabled
        GB_GPSfunctionGroup.Enabled = GB_PositionGroup.Enabled
        GB_GPSfunctionGroup.Tag = True
        GB_PositionGroup.Tag = True
        GB_GPSmodeGroup.Visible = True
        GB_GPSfunctionGroup.Visible = True
        GB_GPSmodeGroup.Tag = True
        DigInBox.Visible = True
      Else
        GB_PositionGroup.Enabled = False
        GB_GPSfunctionGroup.Enabled = False
        GB_GPSmodeGroup.Enabled = False
        GB_GPSfunctionGroup.Enabled = False

        GB_GPSfunctionGroup.Tag = False
        GB_PositionGroup.Tag = False
        GB_GPSmodeGroup.Tag = False
        DigInBox.Visible = False
      End If
    Else
      GB_PositionGroup.Enabled = False
      GB_GPSfunctionGroup.Enabled = False
      GB_GPSmodeGroup.Enabled = False
      GB_GPSfunctionGroup.Enabled = False
      DigInBox.Visible = False
    End If

    If Not Rad.GPSfeatures Is Nothing Then
      GB_PositionGroup.Enabled = True
      GB_GPSmodeGroup.Enabled = True
      GB_GPSfunctionGroup.Enabled = True
      DigInBox.Visible = True
      InitializeDropCombo(GPSmode, Rad.GPSfeatures.GPSmodes)

      InitializeTextBox(WPLPrefix, Rad.GPSfeatures.WPTprefix)

      InitializeUpDown(NMEArateUD, Rad.GPSfeatures.NMEArate)

      InitializeUpDown(TXrateUD, Rad.GPSfeatures.TXrate)

      InitializeUpDown(IdleRate, Rad.GPSfeatures.IDLErate)


      InitializeUpDown(ProxTrigger, Rad.GPSfeatures.ProxTrigger)
      Label26.Visible = ProxTrigger.Visible

      InitializeUpDown(TrigDXbox, Rad.GPSfeatures.TrigDx)
      Label24.Visible = TrigDXbox.Visible

      InitializeUpDown(TrigSpeedUD, Rad.GPSfeatures.TrigSpeed)
      Label25.Visible = TrigSpeedUD.Visible

      ' Input 0 always offers the same four states, rebuilt on every call so items do not
      ' accumulate.
      In0List.Items.Clear()
      In0List.Items.Add("Unused")
      In0List.Items.Add("Active +")
      In0List.Items.Add("Active -")
      In0List.Items.Add("Exception")
      Dim tempCLB As CheckedListBox

      ' TrigCLBs is rebuilt only when TrigBits has entries, and its index matches the trigger
      ' input number 0 to 2. With no entries, the previous list and the visibility of Trig1CLB and
      ' Trig2CLB stay as they were.
      If Rad.GPSfeatures.TrigBits.Count > 0 Then
        TrigCLBs = New List(Of CheckedListBox)
        TrigCLBs.Clear()

        tempCLB = New CheckedListBox
        tempCLB = CType(In0List, CheckedListBox)
        ' RemoveHandler before AddHandler keeps repeated builds from attaching
        ' TrigCheckBox_ItemChecked twice; removing a handler that is not attached does nothing.
        RemoveHandler tempCLB.ItemCheck, AddressOf TrigCheckBox_ItemChecked
        AddHandler tempCLB.ItemCheck, AddressOf TrigCheckBox_ItemChecked
        TrigCLBs.Add(tempCLB)

        ' The second and third inputs appear only when TrigBits has at least 2 or 3 entries. For
        ' example, a count of 2 shows In0List and Trig1CLB and hides Trig2CLB.
        If Rad.GPSfeatures.TrigBits.Count >= 2 Then
          tempCLB = New CheckedListBox
          tempCLB = CType(Trig1CLB, CheckedListBox)
          tempCLB.Visible = True
          RemoveHandler tempCLB.ItemCheck, AddressOf TrigCheckBox_ItemChecked
          AddHandler tempCLB.ItemCheck, AddressOf TrigCheckBox_ItemChecked
          TrigCLBs.Add(tempCLB)
          In1text.Visible = True
        Else
          Trig1CLB.Visible = False
          In1text.Visible = False
        End If

        If Rad.GPSfeatures.TrigBits.Count >= 3 Then
          tempCLB = New CheckedListBox
          tempCLB = CType(Trig2CLB, CheckedListBox)
          tempCLB.Visible = True
          RemoveHandler tempCLB.ItemCheck, AddressOf TrigCheckBox_ItemChecked
          AddHandler tempCLB.ItemCheck, AddressOf TrigCheckBox_ItemChecked
          TrigCLBs.Add(tempCLB)
          In2Text.Visible = True
        Else
          Trig2CLB.Visible = False
          In2Text.Visible = False
        End If

        ' Runs after TrigCLBs is complete so the trigger info can be shown against every visible
        ' input list.
        ShowTrigBitInfo(Rad)
      End If

      InitializeCheckedListFeatures(NMEAListBox, Rad.GPSfeatures.NMEAmask)

    Else
      GB_PositionGroup.Enabled = False
      GB_GPSmodeGroup.Enabled = False
      GB_GPSfunctionGroup.Enabled = False
      DigInBox.Visible = False
    End If

    ' The TDMA labels follow the helpers' return values; without TDMA settings the group is
    ' disabled and its Tag set False.
    If Not Rad.TDMAsettings Is Nothing Then
      GB_TDMAsettings.Enabled = True
      GB_TDMAsettings.Tag = True
      Label17.Visible = InitializeUpDown(SlotTimeBox, Rad.TDMAsettings.SlotTime)
      TDMAtimeLabel.Visible = InitializeUpDown(FrameTime, Rad.TDMAsettings.EpochTime)
      SlotQtyCaption.Visible = InitializeUpDown(SlotQty, Rad.TDMAsettings.SlotQuantity)
      SlotNumLabel.Visible = InitializeUpDown(SlotNumber, Rad.TDMAsettings.SlotNumber)
    Else
      GB_TDMAsettings.Enabled = False
      GB_TDMAsettings.Tag = False

    End If

    ' These groups are enabled unconditionally here, whatever the earlier branches set for them.
    GB_FreqGroup.Enabled = True
    GB_OTAgroup.Enabled = True
    GB_SerialPortGroup.Enabled = True

    'Frequency range / subbands
    If Rad.LowerBandFreq.IntValue > 0 And Rad.UpperBandFreq.IntValue > 0 Then
      FreqRangeText.Text = "Band: " + Rad.LowerBandFreq.Value + "MHz - " + Rad.UpperBandFreq.Value + "MHz"
      FreqRangeText.ForeColor = Color.Black
      BandFreqLabel.Text = Rad.LowerBandFreq.Value + "-" + Rad.UpperBandFreq.Value
      BandFreqLabel.Enabled = True
      BandFreqLabel.Visible = True

    Else
      BandFreqLabel.Enabled = False
      BandFreqLabel.Text = ""
      BandFreqLabel.Visible = False
    End If

    If MyAppSettings.ViewMode = viewMODES.EXPERT Then
    Else


      ' Setting Checked raises CheckedChanged when the state changes, so those handlers rewrite
      ' AddrMask and set Update2. A mask such as "00FF" can therefore be replaced by "FFFF" if
      ' RXmeButton was not already checked.
      If Rad.IDMask.Value = "0000" Then
        RXallButton.Checked = True
      Else
        RXmeButton.Checked = True
      End If


    End If

    ' These visibility rules run after the feature setup and win over it; AddrMask is shown in
    ' every mode except EXPERT.
    WMXToolStripMenuItem.Visible = (MyAppSettings.ViewMode = viewMODES.EXPERT)
    RepeatCaption.Visible = (MyAppSettings.ViewMode = viewMODES.EXPERT)
    RepeaterGrid.Visible = (MyAppSettings.ViewMode = viewMODES.EXPERT)

    PingResult.Visible = False
    RXallButton.Visible = (MyAppSettings.ViewMode = viewMODES.BASIC)
    RXmeButton.Visible = (MyAppSettings.ViewMode = viewMODES.BASIC)
    AddrMask.Visible = MyAppSettings.ViewMode <> viewMODES.EXPERT
    AddrMaskLabel.Visible = MyAppSettings.ViewMode <> viewMODES.EXPERT
    'reset frequency picker
    If ChannelNumber.Value <= FreqTree.Nodes.Count Then
      FreqTree.CollapseAll()
      Idx = (ChannelNumber.Value - 1)
      FreqTree.Nodes(Idx).Expand()
    End If


    ' The radio reports the timeout in milliseconds, e.g. 30000 becomes 30; 60 is used when the
    ' radio reports none.
    If Not IsNothing(Rad.CommandModeTimeout) Then
      CommandModeTimeout = Rad.CommandModeTimeout.Value / 1000
    Else
      CommandModeTimeout = 60
    End If

    ' Forces the tab control to repaint so all visibility and enable changes appear at once.
    TC_Interaction.Update()
    TC_Interaction.Refresh()

  End Sub

End Class
