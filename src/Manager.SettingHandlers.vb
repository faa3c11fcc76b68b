Imports RaveCommDevices
Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Walks the frequency tree in node order, and for each channel whose RX node is checked (or
    ''' every channel when StoreAll is true) queues the channel select, RX and TX commands and, if
    ''' applicable, the bandwidth command. Only the RX node's check is read, so a channel whose TX
    ''' node alone is checked is skipped unless StoreAll is set. Both checks are cleared only after
    ''' the commands for that channel are queued.
    ''' </summary>
    Sub StoreFrequencies(ByVal StoreAll As Boolean)
        Dim freqchan As String
        Dim fi As Integer
        Dim sourcef As Frequency

        ' Nothing is queued without a radio model and its channel setting, because every command
        ' below uses CurrentRadio.Channel.Command.
        If CurrentRadio Is Nothing Then Exit Sub
        If CurrentRadio.Channel Is Nothing Then Exit Sub

        ' fi is 1-based because GetFrequency takes the channel position from 1, while the tree's
        ' Nodes collection is 0-based, hence the repeated fi - 1.
        For fi = 1 To FreqTree.Nodes.Count
            If (FreqTree.Nodes(fi - 1).Nodes(0).Checked Or StoreAll) Then
                sourcef = Nothing ' Will force lookup of program storr
                ' A False return or a Nothing result leaves this channel's checks in place, so the
                ' channel is still marked on the next store.
                If CurrentRadio.GetFrequency(fi, sourcef) Then
                    If Not (sourcef Is Nothing) Then
                        ' The channel select is queued first so that the RX and TX values after it
                        ' follow it in the queue for the same channel.
                        PutInCommandQueue(CurrentRadio.Channel.Command, sourcef.ChannelNumber.ToString)
                        ' Frequencies are always sent with four decimals, for example 451.5
                        ' becomes "451.5000".
                        PutInCommandQueue(Frequency.RXCommand, sourcef.RXfreq.ToString("0.0000"))
                        PutInCommandQueue(Frequency.TXCommand, sourcef.TXfreq.ToString("0.0000"))
                        ' Bandwidth is sent only when it is known and the radio model allows IF
                        ' programming; UNKNOWN sends nothing, so the radio keeps its current
                        ' bandwidth.
                        If sourcef.Bandwidth <> Frequency.BANDWIDTHTYPES.UNKNOWN And CurrentRadio.IFprogrammable Then
                            If sourcef.Bandwidth = Frequency.BANDWIDTHTYPES.NARROW Then PutInCommandQueue(CurrentRadio.CommandIFBW, "N")
                            If sourcef.Bandwidth = Frequency.BANDWIDTHTYPES.WIDE Then PutInCommandQueue(CurrentRadio.CommandIFBW, "W")
                        End If
                        FreqTree.Nodes(fi - 1).Nodes(0).Checked = False
                        FreqTree.Nodes(fi - 1).Nodes(1).Checked = False

                    End If

                End If
                freqchan = Trim(Str(FreqTree.Nodes(fi - 1).Nodes(0).Text))
            End If
        Next fi
        ' After all channels are queued, the radio's own current channel value is selected again,
        ' so the queue ends on that channel rather than on the last one written.
        PutInCommandQueue(CurrentRadio.Channel.Command, CurrentRadio.Channel.Value.ToString)
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************

    Private Sub MyIDBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyIDBox.TextChanged
        ' Mirrors the unit ID on every keystroke, before MyIDBox_Validated has reformatted it.
        UnitIdText.Text = MyIDBox.Text

    End Sub

    ' ****************************************************************************
    ' ****************************************************************************

    Private Sub MyIDBox_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyIDBox.Validated

        ' The typed ID is passed through ForceHexString and written back, so the box shows the
        ' form that will be stored.
        MyIDBox.Text = ForceHexString(MyIDBox.Text)

        ' Update2 is the flag for the address group: unit ID, TOID, address mask and group number
        ' all set it.
        Update2.Checked = True

    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub StoreAllBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StoreAllBut.Click
        Dim i As Integer

        ' Marks every settings group as changed, so that later writes send the whole setup rather
        ' than only what was edited.
        Update1.Checked = True
        Update2.Checked = True
        Update3.Checked = True
        Update4.Checked = True
        Update5.Checked = True
        Update6.Checked = True
        Update7.Checked = True
        Update8.Checked = True
        Update9.Checked = True
        Update10.Checked = True

        UpdatePaging.Checked = True
        UpdateOTA.Checked = True

        ' Only the RX and TX child nodes are checked; a third bandwidth node, where present, is
        ' left as it was, and StoreFrequencies reads only the RX node anyway.
        For i = 0 To (FreqTree.Nodes.Count - 1)
            FreqTree.Nodes(i).Nodes(0).Checked = True
            FreqTree.Nodes(i).Nodes(1).Checked = True
        Next

    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Label24_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub TXrate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXrateUD.ValueChanged
        Dim newval As Integer

        ' Any change to the TX rate marks the timing group, even when the value is then rounded
        ' below.
        Update6.Checked = True

        Try
            If TXrateUD.Value > 0 Then
                ' Rounds down to a whole number of increments, which FrameTime_ValueChanged keeps
                ' equal to the frame time: with increment 100 and value 250, Int(2.5) is 2 and
                ' newval is 200. A value under one increment, such as 50, gives 0 and is replaced
                ' by the frame time.
                newval = TXrateUD.Increment * Int(TXrateUD.Value / TXrateUD.Increment)
                If newval = 0 Then newval = FrameTime.Value

            Else
                ' Zero or a negative entry becomes 0; the check below treats 0 as a valid setting
                ' and does not warn on it.
                newval = 0
            End If

            ' Writing a changed value back raises this handler again; on that pass the value is
            ' already a multiple of the increment, so it stays the same and the recursion stops.
            If newval >= 0 Then TXrateUD.Value = newval
        Catch err As Exception
            ' If the increment is zero the decimal division throws, and the rate falls back to the
            ' frame time.
            TXrateUD.Value = FrameTime.Value
        End Try

        Try
            ValidateSettings()
            ' A nonzero TX rate below the frame time is reported but left in place; the user must
            ' change one of the two values.
            If TXrateUD.Value < FrameTime.Value And TXrateUD.Value <> 0 Then
                MsgBox("TX Rate cannot be less than the TDMA Frame Time." & vbCr & _
                       "Decrease Frame Time or increase TX Rate")

            End If
        Catch err As Exception


        End Try
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub PositionGroup_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GB_PositionGroup.Enter

    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub TrigDXbox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrigDXbox.ValueChanged
        ' The trigger distance, trigger speed, proximity and input-trigger controls all set
        ' Update8, the flag for the position/trigger group.
        Update8.Checked = True
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub TrigSpeed_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TrigSpeedUD.ValueChanged
        Update8.Checked = True

    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub ProxTrigger_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProxTrigger.ValueChanged
        Update8.Checked = True
    End Sub

    ' ****************************************************************************
    ' ************************************************************************
    Private Sub TrigCheckBox_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles In0List.ItemCheck
        Dim index As Integer
        ' Static, so the flag persists across calls; it blocks re-entry, because SetItemCheckState
        ' below raises ItemCheck again for each item it unchecks.
        Static cs As Boolean
        Dim j As Integer
        Dim i As Integer = 0
        Dim myclb As System.Windows.Forms.CheckedListBox


        Try
            ' A nested ItemCheck raised by the unchecking loop returns here at once, so those
            ' items are unchecked without further handling.
            If cs = True Then Exit Sub
            cs = True
            index = e.Index

            myclb = DirectCast(sender, CheckedListBox)

            ' Empty the checklist box except for this time.
            For Each j In myclb.CheckedIndices
                myclb.SetItemCheckState(j, CheckState.Unchecked)
            Next

            ' The clicked item is forced to Checked even if the user was unchecking it, so one
            ' item is always selected once any has been.
            e.NewValue = CheckState.Checked
            Update8.Checked = True

        Catch err As Exception
        End Try

        ' Reset outside the Try, so an exception inside it does not leave the guard set and block
        ' every later click.
        cs = False
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub TOIDbox_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TOIDbox.Validated
        TOIDbox.Text = ForceHexString(TOIDbox.Text)
        Update2.Checked = True
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub AddrMask_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddrMask.TextChanged
        Update2.Checked = True

        ' The set of strings that selects the receive-all button depends on whether the mask box
        ' is visible: when hidden, "0", "1000", "F000" and "*" are accepted as well as "0000" and
        ' "****". Any other text leaves both radio buttons as they were.
        If Not AddrMask.Visible Then
            ' Comparison is case-insensitive, so "ffff" also selects the receive-mine button.
            If (AddrMask.Text.ToUpper = "FFFF") Then RXmeButton.Checked = True
            If ((AddrMask.Text.ToUpper = "0") Or (AddrMask.Text.ToUpper = "1000") Or (AddrMask.Text.ToUpper = "0000") Or (AddrMask.Text.ToUpper = "F000") Or (AddrMask.Text.ToUpper = "****") Or (AddrMask.Text.ToUpper = "*")) Then RXallButton.Checked = True
        Else
            If (AddrMask.Text.ToUpper = "FFFF") Then RXmeButton.Checked = True
            If ((AddrMask.Text.ToUpper = "0000") Or (AddrMask.Text.ToUpper = "****")) Then RXallButton.Checked = True
        End If

    End Sub


    ' **********************************************
    ' Clean up a mask string:
    ' keep 1-9 and A-F, turn 0 or * into 0, drop anything else
    Private Function MakeMask(ByVal m As String) As String
        ' Example: "a*x1" becomes "A" for a, "0" for *, nothing for x and "1" for 1, giving "A01".
        ' The result can be shorter than the input and is not padded.
        Dim newm As String = ""
        Dim i As Integer
        Dim Ch As Char


        ' An empty input returns an empty string without entering the loop.
        If m.Length > 0 Then
            m = m.ToUpper
            newm = ""
            For i = 1 To m.Length
                Ch = Mid(m, i, 1)
                If InStr("123456789ABCDEF", Ch) <> 0 Then
                    newm = newm & Ch
                Else
                    If InStr("0*", Ch) <> 0 Then newm = newm & "0"
                End If
            Next i
        Else
            newm = ""
        End If
        Return newm
    End Function

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub AddrMask_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddrMask.Validated
        ' Validated runs after editing ends, so the mask is reformatted here while TextChanged has
        ' already matched the raw text against the receive-mode buttons.
        AddrMask.Text = ForceHexString(AddrMask.Text)
        Update2.Checked = True
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub NumDataBits_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumDataBits.ValueChanged
        ' The number of data bits sets Update3; power, I/O mode, echo and LED settings share
        ' Update4; baud, max packet and remote access share UpdateOTA.
        Update3.Checked = True

    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        MsgBox("Radio Manager.  Version " & Me.ProductVersion)
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub PowerOutputSetting_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PowerOutputSetting.ValueChanged
        Update4.Checked = True
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub MaxPacket_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MaxPacket.ValueChanged
        UpdateOTA.Checked = True
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub IOModeCombo_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IOModeCombo.SelectedIndexChanged
        Update4.Checked = True

    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub EchoCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub RemoteAccessCheck_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoteAccessCheck.CheckedChanged
        UpdateOTA.Checked = True

    End Sub
    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub LEDsOFF_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub LEDsButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update4.Checked = True
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub SatusTextTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusTextTop.Click
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub SatusTextTop_MouseHover(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusTextTop.MouseHover
        ' The tooltip shows the whole accumulated error log, or "No Errors" when the log is empty.
        If Len(ErrorLog) > 0 Then
            mytip.Active = True
            mytip.SetToolTip(StatusTextTop, ErrorLog)
        Else
            mytip.Active = True
            mytip.SetToolTip(StatusTextTop, "No Errors")
        End If
    End Sub

    Private Sub SaveRadioSetupToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveRadioSetupToolStripMenuItem.Click
        ' The serial number is offered as the default file name.
        SaveDialog1.FileName = Trim(SerialBox.Text)
        SaveDialog1.AddExtension = True
        SaveDialog1.DefaultExt = FileExtenstion
        SaveDialog1.OverwritePrompt = True
        SaveDialog1.Title = "Save Radio Setup Information"
        SaveDialog1.Filter = "Radio config files (*.rdax)| *.rdax"
        ' A stored directory of one character or less is treated as unset, and the manager data
        ' directory is used instead.
        If LastStoreDirectory.Length > 1 Then
            SaveDialog1.InitialDirectory = LastStoreDirectory
        Else
            SaveDialog1.InitialDirectory = ManagerDataDir
        End If


        If SaveDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub

        If Len(SaveDialog1.FileName) > 0 Then

            CurrentRadio.DateSaved = Now()
            ' Pushes any pending text in the bound unit ID box into the radio object, so the saved
            ' file holds the value currently on screen even if the box has not been validated.
            If MyIDBox.DataBindings.Count > 0 Then MyIDBox.DataBindings(0).WriteValue()

            SaveRadioData(SaveDialog1.FileName, CurrentRadio)
            LastStoreDirectory = SaveDialog1.FileName
            Dim found As Boolean = False
            While LastStoreDirectory.Length > 0 And Not found
                If Strings.Right(LastStoreDirectory, 1) <> "\" Then
                    LastStoreDirectory = Strings.Left(LastStoreDirectory, LastStoreDirectory.Length - 1)
                Else
                    found = True
                End If
            End While
        End If

    End Sub
    ''' <summary>
    ''' Reads an XML radio setup into a new model object, switches the form to that model number,
    ''' then merges the loaded values into the current radio. The order matters: ChangeRadioModel
    ''' must run first so the merge lands in a radio of the loaded model. Update checks are cleared
    ''' after the merge so loaded values are not marked as pending writes, and the tabs are rebuilt
    ''' to show them. Any exception, or a file without a model number, returns False.
    ''' </summary>
    Public Function LoadRadioModelxml(ByRef fname As String) As Boolean
        Dim StoredConfig As XMLsaver
        Dim NewRadioModel As TornetoModel
        Dim sourcefile As String
        Dim newradioModelstr As String

        Try
            StoredConfig = New XMLsaver
            NewRadioModel = New TornetoModel
            sourcefile = fname

            StoredConfig.RestoreXMLobject(sourcefile, NewRadioModel)
            If NewRadioModel.ModelNumber IsNot Nothing Then

                newradioModelstr = NewRadioModel.ModelNumber.Value
                ChangeRadioModel(newradioModelstr)
                ' If ChangeRadioModel leaves no current radio, the loaded values are dropped, but
                ' the checks are still cleared and the screen is rebuilt.
                If CurrentRadio IsNot Nothing Then
                    CurrentRadio.MergeSettings(NewRadioModel)
                End If
                ClearUpdateChecks()

                BuildFeatureTabs(CurrentRadio) ' Rebuild screen
                Me.Refresh()
                Me.Update()
                Return True
            Else
                Return False
            End If
        Catch err As Exception

            Return False
        End Try

    End Function
    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub LoadConfigurationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        OpenFileDialog1.AddExtension = True
        OpenFileDialog1.DefaultExt = ".ini"
        OpenFileDialog1.FileName = ManagerConfigFile
        OpenFileDialog1.Title = "Load Manager Configuration"

        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' CheckFileExists is the dialog's option flag; while it is set, the dialog only lets the
        ' user choose an existing file.
        If OpenFileDialog1.CheckFileExists Then LoadConfig(OpenFileDialog1.FileName)

    End Sub


    Private Sub OTABaudList_SelectedIndexChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OB_OTABaudList.SelectedIndexChanged
        Try
            Dim mysetting As Setting = New Setting
            ' SelectedValue is cast to a Setting; if it is something else the cast throws, and the
            ' catch skips the UpdateOTA flag as well.
            mysetting = OB_OTABaudList.SelectedValue
            If Not mysetting Is Nothing Then
                ' The chosen baud rate is copied straight into the radio object here, not only
                ' flagged for writing.
                CurrentRadio.OTAbaud.Value = mysetting.Value
            End If

            UpdateOTA.Checked = True

        Catch err As Exception

        End Try
    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub NMEAout_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Update5.Checked = True
    End Sub

    Private Sub SlotTimeBox_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlotTimeBox.ValueChanged
        Update6.Checked = True
        ' ValidateSettings runs on slot time and frame time changes, but not on slot quantity or
        ' idle rate changes.
        ValidateSettings()

    End Sub

    Private Sub SlotQty_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SlotQty.ValueChanged
        Update6.Checked = True
    End Sub

    Private Sub FrameTime_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrameTime.ValueChanged
        ' Both rate controls step in whole frames, so TXrate_ValueChanged rounds the TX rate to a
        ' multiple of the current frame time.
        IdleRate.Increment = FrameTime.Value
        TXrateUD.Increment = FrameTime.Value
        Update6.Checked = True
        ValidateSettings()
    End Sub

    Private Sub IdleRate_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IdleRate.ValueChanged
        Try
            Update6.Checked = True
        Catch err As Exception

        End Try
    End Sub


    Private Sub RepeatEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepeatEnable.CheckedChanged
        Dim row As Integer
        ' In basic view, enabling the repeater also shows the warning box.
        If RepeatEnable.Checked Then
            If MyAppSettings.ViewMode = viewMODES.BASIC Then
                RepeaterWarningBox.Visible = True
            Else
                RepeaterWarningBox.Visible = False
            End If
            RepeaterGrid.Enabled = True
            RepeatCaption.Enabled = True
            ' When the grid is hidden the user cannot enter routes, so every row is filled with
            ' the "****" wildcard in both columns.
            If RepeaterGrid.Visible = False Then
                For row = 1 To RepeaterGrid.RowCount
                    RepeaterGrid.Item(0, row - 1).Value = "****"
                    RepeaterGrid.Item(1, row - 1).Value = "****"
                Next

            End If

        Else
            RepeaterWarningBox.Visible = False
            RepeaterGrid.Enabled = False
            RepeatCaption.Enabled = False
            ' Disabling also clears the selection on the current cell.
            RepeaterGrid.CurrentCell.Selected = False
        End If
        ' Update9 is set whether the repeater is being turned on or off.
        Update9.Checked = True

    End Sub

    Private Sub Button5_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Butt_Defaults.Click
        Dim NewRadioModel As TornetoModel

        ' What this button does depends on AdvView, and DiscoverButton.Tag is used as a Boolean
        ' flag whose state is shown by the button's colour.
        Select Case MyAppSettings.AdvView
            Case viewMODES.RadioRead
                Try
                    ' Loads the model matching the selected model number; if none is found the
                    ' current radio is kept, but checks are still cleared and the tabs rebuilt. A
                    ' missing selection throws and the catch skips the rebuild.
                    NewRadioModel = FindRadioModel(ModelNumBox.SelectedItem.ToString)
                    If NewRadioModel IsNot Nothing Then
                        CurrentRadio = NewRadioModel
                    End If
                    ClearUpdateChecks()
                    BuildFeatureTabs(CurrentRadio) ' Rebuild screen

                Catch
                End Try

            Case viewMODES.EXPERT
                ' In expert view the flag is only shown, not changed: ActiveCaption when it is
                ' False, Control when it is True.
                If DiscoverButton.Tag = False Then
                    Butt_Defaults.BackColor = System.Drawing.SystemColors.ActiveCaption
                Else
                    Butt_Defaults.BackColor = System.Drawing.SystemColors.Control
                End If

            Case viewMODES.UnreadRadio
                ' Flips the flag: comparing True with Not Tag gives Not Tag.
                DiscoverButton.Tag = (True = (Not DiscoverButton.Tag))
                ' In this view the colours run the other way from expert view: ActiveCaption when
                ' the flag is True.
                If DiscoverButton.Tag = True Then
                    Butt_Defaults.BackColor = System.Drawing.SystemColors.ActiveCaption
                Else
                    Butt_Defaults.BackColor = System.Drawing.SystemColors.Control
                End If

            ' Basic view does nothing.
            Case viewMODES.BASIC

            Case Else
                DiscoverButton.Tag = False
                Butt_Defaults.BackColor = System.Drawing.SystemColors.ActiveCaption
        End Select

    End Sub


    Private Sub RepeaterGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RepeaterGrid.CellContentClick

    End Sub

    Private Sub RepeaterGrid_CellLeave(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RepeaterGrid.CellLeave
        ValidateRepeaterEntries()

    End Sub

    Private Sub RepeaterGrid_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RepeaterGrid.CellValueChanged
        Update9.Checked = True


    End Sub

    Sub ValidateRepeaterEntries()
        Dim row As Integer
        Dim workstring As String

        ' Commits any edit in progress first, so the loop sees the value the user just typed
        ' rather than the old cell value.
        RepeaterGrid.EndEdit()

        For row = 1 To RepeaterGrid.RowCount
            ' A single "*" becomes the four-character wildcard before padding; otherwise it would
            ' be padded to "000*".
            If RepeaterGrid.Item(1, row - 1).Value = "*" Then RepeaterGrid.Item(1, row - 1).Value = "****"
            If RepeaterGrid.Item(0, row - 1).Value = "*" Then RepeaterGrid.Item(0, row - 1).Value = "****"

            ' Every entry is left-padded with zeros and cut to its last four characters: "7"
            ' becomes "0007", "12345" becomes "2345", and an empty cell becomes "0000".
            workstring = Strings.Right("0000" & Trim(RepeaterGrid.Item(1, row - 1).Value), 4)
            RepeaterGrid.Item(1, row - 1).Value = workstring
            workstring = Strings.Right("0000" & Trim(RepeaterGrid.Item(0, row - 1).Value), 4)
            RepeaterGrid.Item(0, row - 1).Value = workstring
        Next

    End Sub

    Private Sub Update9_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Update9.CheckedChanged

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        TerminalWindow.Clear()
        MyTerminal.Clear()
        ' Clearing both terminal views and flushing the queue before the request means only this
        ' status reply, and no earlier pending command, follows in the terminal.
        FlushQueue()
        PutInCommandQueue("Stat 2", "")
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        TerminalWindow.Clear()
        MyTerminal.Clear()
        FlushQueue()
        PutInCommandQueue("Stat 1", "")
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        TerminalWindow.Clear()
        MyTerminal.Clear()
        FlushQueue()
        PutInCommandQueue("Stat", "")
    End Sub

    Private Sub GroupNum_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupNum.ValueChanged
        Try
            Update2.Checked = True

        Catch err As Exception

        End Try
    End Sub

    Private Sub ClearUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClearUpdates.Click
        ' Clears the pending-write marks without changing any setting values.
        ClearUpdateChecks()
    End Sub

    Private Sub RepeaterGrid_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles RepeaterGrid.Leave
        ValidateRepeaterEntries()
    End Sub

    ' ****************************************************************************************
    ' ****************************************************************************************
    ' ****************************************************************************************

    Public Sub BuildFreqTree(ByRef ch As TornetoModel)
        Dim NodeName As String
        Dim NumChan As Integer
        Dim i As Integer
        Dim FCH As Frequency

        If ch Is Nothing Then Exit Sub

        ' NumChan stays 0 when there are no channels; the tree is cleared in either case before
        ' the early exit.
        If ch.Channels IsNot Nothing Then NumChan = ch.Channels.Count

        FreqTree.Nodes.Clear()
        If ch.Channels Is Nothing Then Exit Sub

        FreqCMS = New ContextMenuStrip
        BandwidthCMS = New ContextMenuStrip

        AddHandler FreqCMS.ItemClicked, AddressOf FreqCMS_ItemClicked
        AddHandler BandwidthCMS.ItemClicked, AddressOf Bandwidth_ItemClicked

        Try
            For i = 0 To NumChan - 1
                FCH = ch.Channels(i)

                ' Nodes are labelled from 1, while an unset (negative) ChannelNumber is filled
                ' with the 0-based index: the third entry is "Channel  3" with ChannelNumber 2.
                ' Str adds a leading space for positive numbers.
                NodeName = "Channel " & Str(i + 1)
                If FCH.ChannelNumber < 0 Then FCH.ChannelNumber = i

                ' The tree was cleared above, so at this point Count equals i and each pass adds a
                ' new node; the text-compare branch applies only to nodes that already exist.
                If i < FreqTree.Nodes.Count Then
                    If FreqTree.Nodes(i).Nodes(0).Text <> FCH.RXfreq.ToString Then

                        FreqTree.Nodes(i).Nodes(0).Text = FCH.RXfreq.ToString
                        FreqTree.Nodes(i).Nodes(0).Checked = False
                    End If

                    If FreqTree.Nodes(i).Nodes(1).Text <> FCH.TXfreq.ToString Then
                        FreqTree.Nodes(i).Nodes(1).Text = FCH.TXfreq.ToString
                        FreqTree.Nodes(i).Nodes(1).Checked = False
                    End If

                Else
                    ' If it does notAlready exist, create another node and child levels

                    FreqTree.Nodes.Add(NodeName)
                    FreqTree.Nodes(i).ImageIndex = 0
                    FreqTree.Nodes(i).SelectedImageIndex = 0

                    FreqTree.Nodes(i).Nodes.Add("RX")
                    FreqTree.Nodes(i).Nodes.Add("TX")

                    FreqTree.Nodes(i).Nodes(0).Text = FCH.RXfreq.ToString

                    ' Icons are looked up by key in the tree's image list; IndexOfKey gives -1
                    ' when a key is absent.
                    FreqTree.Nodes(i).Nodes(0).ImageIndex = FreqTree.ImageList.Images.IndexOfKey("IMG_RX")
                    FreqTree.Nodes(i).Nodes(0).SelectedImageIndex = FreqTree.ImageList.Images.IndexOfKey("IMG_RX")
                    FreqTree.Nodes(i).Nodes(0).Checked = False

                    FreqTree.Nodes(i).Nodes(1).Text = FCH.TXfreq.ToString
                    FreqTree.Nodes(i).Nodes(1).ImageIndex = FreqTree.ImageList.Images.IndexOfKey("IMG_TX")
                    FreqTree.Nodes(i).Nodes(1).SelectedImageIndex = FreqTree.ImageList.Images.IndexOfKey("IMG_TX")
                    FreqTree.Nodes(i).Nodes(1).Checked = False
                    If ch.IFprogrammable And MyAppSettings.ViewMode = viewMODES.EXPERT Then
                        Dim s As String = ""

                        FreqTree.Nodes(i).Nodes.Add("BW")

                        ' The BW node shows N, W or "?"; any other bandwidth value leaves it
                        ' empty.
                        Select Case FCH.Bandwidth
                            Case Frequency.BANDWIDTHTYPES.NARROW
                                s = "N"

                            Case Frequency.BANDWIDTHTYPES.UNKNOWN
                                s = "?"

                            Case Frequency.BANDWIDTHTYPES.WIDE
                                s = "W"

                        End Select
                        FreqTree.Nodes(i).Nodes(2).Text = s
                        FreqTree.Nodes(i).Nodes(2).ImageIndex = FreqTree.ImageList.Images.IndexOfKey("IMG_BANDWIDTH")
                        FreqTree.Nodes(i).Nodes(2).SelectedImageIndex = FreqTree.ImageList.Images.IndexOfKey("IMG_BANDWIDTH")
                        FreqTree.Nodes(i).Nodes(2).Checked = False
                    End If

                    ' Runs for each new node, so the tree ends collapsed with only the first
                    ' channel open.
                    FreqTree.CollapseAll()
                    FreqTree.Nodes(0).Expand()
                End If
                FreqTree.Nodes(i).Nodes(0).ContextMenuStrip = FreqCMS
                FreqTree.Nodes(i).Nodes(1).ContextMenuStrip = FreqCMS
                ' A bandwidth menu is attached only where the third child exists, that is only for
                ' IF-programmable radios in expert view.
                If FreqTree.Nodes(i).Nodes.Count > 2 Then
                    FreqTree.Nodes(i).Nodes(2).ContextMenuStrip = BandwidthCMS
                End If

            Next i

            FreqCMS.Items.Add("Enter Frequency")
            FreqCMS.Enabled = True

            FreqTree.CausesValidation = True

            ' Menu items are added after the nodes so both menus are filled once per rebuild;
            ' Bandwidth_ItemClicked receives these item texts.
            BandwidthCMS.Items.Add("Wide (12.5kHz)")
            BandwidthCMS.Items.Add("Narrow (25kHz)")
            BandwidthCMS.Enabled = True


        Catch err As Exception

        End Try

    End Sub
    ' ****************************************************************************
    ' ****************************************************************************
    ' ****************************************************************************

    Private Sub TerminalWindow_MouseDoubleClick(ByVal sender As Object, ByVal e As Object) Handles TerminalWindow.MouseDoubleClick
        ShowCommterminal(True)
    End Sub
    Sub ShowCommterminal(ByVal DisplayIt As Boolean)
        If DisplayIt Then
            ' The terminal form is created once on the current comm pipe and reused; hiding keeps
            ' the instance, so a later show brings back the same window.
            If MyTerminal Is Nothing Then
                MyTerminal = New TerminalForm(MyCommPipe)
            End If
            MyTerminal.Show()
        Else
            If Not MyTerminal Is Nothing Then
                MyTerminal.Hide()
            End If
        End If

    End Sub

    ' ****************************************************************************
    ' ****************************************************************************
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub WPLPrefix_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles WPLPrefix.KeyPress

        ' Both the key press and the text change mark Update5, so typing sets it twice, with the
        ' same result.
        Update5.Checked = True

    End Sub

    Private Sub WPLPrefix_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WPLPrefix.TextChanged
        Update5.Checked = True
    End Sub



    Private Sub VersionBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VersionBox.TextChanged

    End Sub
    Private Sub InteractionTab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InteractionTab.Click
        ' The test settings are refreshed each time the tab is clicked.
        UpdateTestSettings()
    End Sub

    Private Sub InteractionTab_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InteractionTab.DoubleClick
        ' Ctrl plus double-click toggles the factory panel, and FactoryFunctions is set to match
        ' its visibility so the flag and the panel stay in step.
        If My.Computer.Keyboard.CtrlKeyDown Then

            If FactoryBox.Visible = True Then
                FactoryFunctions = False
                FactoryBox.Visible = False
            Else
                FactoryFunctions = True
                FactoryBox.Visible = True
            End If

        End If

    End Sub
    Private Sub Button3_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        ' key the radio for transmit


        If MyCommPipe.Connected Then
            ' The key and test-tone buttons send the same command with different arguments, and
            ' only while the pipe is connected; the red unkey button shows that the radio may be
            ' transmitting.
            PutInCommandQueue("ATTD", "1")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = Color.Red
        End If
    End Sub

    Private Sub CWbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CWbutton.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATTD", "7")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = Color.Red
        End If

    End Sub

    Private Sub TXsquarebutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TXsquarebutton.Click
        If MyCommPipe.Connected Then
            PutInCommandQueue("ATTD", "3")
            RadioIsTransmitting = True
            UnkeyButton.BackColor = Color.Red
        End If
    End Sub

    Private Sub UnkeyButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UnkeyButton.Click
        If MyCommPipe.Connected Then
            ' Unkeying writes two bare carriage returns straight to the pipe rather than through
            ' the command queue, so they do not wait behind queued commands.
            MyCommPipe.Write("" & vbCr)
            MyCommPipe.Write("" & vbCr)
            RadioIsTransmitting = False
            ' The unkey button takes back the colour of the square-wave button, its normal colour.
            UnkeyButton.BackColor = TXsquarebutton.BackColor
        End If
    End Sub

End Class
