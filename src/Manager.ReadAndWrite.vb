Imports System.Threading
Imports RadioManager.Declarations
Imports RadioManager.GlobalModule

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    Public Sub ShowTrigBitInfo(ByRef rad As TornetoModel)
        Try

            ' Each trigger bit's BITFUNCTION is shown as a checked item in the CheckedListBox of
            ' the same index in TrigCLBs. Item 0 is NOTUSED, 1 is ACTIVEHIGH, 2 is ACTIVELOW and 3
            ' is EXCEPTION. GetTrigCheckBoxes reads the boxes back with the same mapping.
            Dim x As Integer
            For x = 0 To rad.GPSfeatures.TrigBits.Count - 1
                ' Bits with no matching list box are skipped. Any exception ends the loop early
                ' and is swallowed, so the bits already shown stay as they are.
                If x < TrigCLBs.Count Then

                    Select Case rad.GPSfeatures.GetTrigbit(x)

                        Case BITFUNCTION.NOTUSED
                            TrigCLBs(x).SetItemChecked(0, True)
                        Case BITFUNCTION.ACTIVEHIGH
                            TrigCLBs(x).SetItemChecked(1, True)
                        Case BITFUNCTION.ACTIVELOW
                            TrigCLBs(x).SetItemChecked(2, True)
                        Case BITFUNCTION.EXCEPTION
                            TrigCLBs(x).SetItemChecked(3, True)

                    End Select
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The single online button toggles the link. ConnectComms decides from the pipe's state
    ''' whether this click connects or disconnects.
    ''' </summary>
    Private Sub ConnectionButton(sender As System.Object, e As System.EventArgs) Handles OnLineButton.Click
        ConnectComms(False)
    End Sub

    ''' <summary>
    ''' This method only records the request: it queues EXIT or sets ComState, and opens nothing
    ''' itself. Pending commands are flushed first, so a disconnect's EXIT or a new session starts
    ''' on an empty queue.
    ''' </summary>
    Public Sub ConnectComms(ForceReconnect As Boolean)
        TerminalWindow.Clear()
        FlushQueue()

        ' With ForceReconnect the pipe is closed before the Connected test. If Close clears
        ' Connected, the method then goes on to request a fresh open instead of sending EXIT.
        If ForceReconnect Then
            MyCommPipe.Close()
        End If

        If MyCommPipe.Connected = True Then
            ' EXIT is queued rather than sent at once, so the radio leaves command mode through
            ' the normal queue. Command mode and the running BERT are marked stopped at the same
            ' time.
            PutInCommandQueue("EXIT", "")
            ConnectedInCommandMode = False
            CurrentOperation = OPERATIONS.DISCONNECTING
            If MyBERT IsNot Nothing Then MyBERT.StopRunning()
        Else
            Try
                Select Case MyCommPipe.MyCommMethod
                    Case CommunicationPipe.CommunicationMethod.COMport
                        ComState = csSTATE.OPEN_CONNECTION
                    Case CommunicationPipe.CommunicationMethod.TCPclient
                        ComState = csSTATE.OPEN_CONNECTION
                    Case CommunicationPipe.CommunicationMethod.TCPserver
                        ' In server mode the button caption is the only record that the server is
                        ' listening. "Stop Server" means this click shuts the listener and returns
                        ' ComState to IDLE.
                        If OnLineButton.Text = "Stop Server" Then
                            ComState = csSTATE.IDLE
                            MyCommPipe.Close()
                        Else
                            ComState = csSTATE.OPEN_CONNECTION
                        End If
                End Select
            Catch ex As Exception
            End Try
         
        End If

    End Sub

    Private Sub TabPage1_Click(sender As System.Object, e As System.EventArgs) Handles TP_Basic.Click

    End Sub

    Private Sub WriteButton_Click(sender As System.Object, e As System.EventArgs) Handles WriteButton.Click
        Update_Radio_Changes()
    End Sub

    ''' <summary>
    ''' Each group whose Update box is ticked has its values queued by its Store routine, in the
    ''' fixed order below. That order is therefore the order the commands reach the radio. Each box
    ''' is cleared as its group is queued, so a second click does not resend it.
    ''' </summary>
    Public Sub Update_Radio_Changes()
        Dim Update As Boolean
        ' ATSV_Needed is set only by the radio-settings, serial and advanced groups, and only when
        ' the firmware is not at least B16. ATSV is then added once, after all other commands.
        Dim ATSV_Needed As Boolean = False
        Update = False

        Declarations.ErrorLog = ""
        TerminalWindow.Clear()

        Declarations.Successful = True

        If Update1.Checked = True Then

            ' If the frequencies fail validation, the user may still write them by answering Yes.
            ' No or Cancel skips the group and leaves Update1 ticked, so it stays pending for the
            ' next write.
            If ValidateReadFreqTree() = True Then

                CurrentOperation = OPERATIONS.RADIO_WRITE
                ReadFreqTree()
                StoreFrequencies(False)
                Update1.Checked = False
                Update = True
            Else

                If MsgBox("Warning: Configured frequencies are outside this model's band range. Continue to update? ", MsgBoxStyle.YesNoCancel) = MsgBoxResult.Yes Then

                    CurrentOperation = OPERATIONS.RADIO_WRITE
                    ReadFreqTree()
                    StoreFrequencies(False)
                    Update1.Checked = False
                    Update = True
                End If
            End If

           
        End If


        ' Radio Settings
        If Update2.Checked = True Then
            Update2.Checked = False
            StoreRadioSettings()
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
            If VersionIsAtLeast("B16") = False Then
                ATSV_Needed = True
            End If
        End If

        ' Com1Ports
        If Update3.Checked = True Then
            Update3.Checked = False
            ' The frequency tree is read here too, before the serial settings are queued, even
            ' when the frequency group itself is not being written.
            ReadFreqTree()

            StoreSerialSettings()
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
            If VersionIsAtLeast("B16") = False Then
                ATSV_Needed = True
            End If
        End If

        ' The groups from here on also need their Update box enabled. BuildFeatureTabs can
        ' presumably disable a box for a model without that feature, and a disabled box is ignored
        ' even if ticked.
        If UpdateOTA.Checked = True And UpdateOTA.Enabled = True Then
            UpdateOTA.Checked = False
            StoreAdvancedSettingsOTA()
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
        End If

        ' Advanced
        If Update4.Checked = True And Update4.Enabled = True Then
            Update4.Checked = False
            StoreAdvancedSettings()
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
            If VersionIsAtLeast("B16") = False Then
                ATSV_Needed = True
            End If
        End If

        If Update10.Checked = True And Update10.Enabled = True Then
            Update10.Checked = False
            StoreGPSmodeSetting()
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True

        End If

        ' GPS 
        If Update5.Checked = True And Update5.Enabled = True Then
            Update5.Checked = False
            StoreGPSsettings()
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True

        End If

        ' TDMA/Slot Milker
        If Update6.Checked = True And Update6.Enabled = True Then
            Update6.Checked = False
            StoreTDMAsettings()
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
        End If

        ' Encryption
        If Update7.Checked = True And Update7.Enabled = True Then
            Update7.Checked = False
            StoreKeyphrase()
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
        End If

        ' Advanced GPS - Trigger commands
        If Update8.Checked = True And Update8.Enabled = True Then
            Update8.Checked = False
            StoreTrigSettings(CurrentRadio)
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
        End If

        ' Update repeater settings
        If Update9.Checked Then
            Update9.Checked = False
            StoreRepeaterSettings()
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
        End If

        If UpdatePaging.Checked = True Then
            StorePaging()
            UpdatePaging.Checked = False
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
        End If

        If UpdatePL1.Checked = True And UpdatePL1.Enabled = True Then
            StoreManDown()
            UpdatePL1.Checked = False
            CurrentOperation = OPERATIONS.RADIO_WRITE
            Update = True
        End If


        ' CurrentOperation becomes RADIO_WRITE only as a group is queued, so the state machine
        ' does not report a write while a message box is up; it is NONE when nothing was queued.
        If Update = False Then
            MsgBox("Nothing was selected for update. Click the UPDATE box or edit a parameter.")
            CurrentOperation = OPERATIONS.NONE
        Else
            ' ATSV is queued only when a pre-B16 group was written and the radio model reports
            ' MayNeedATSV. Both conditions must hold.
            If ATSV_Needed = True And CurrentRadio.MayNeedATSV = True Then
                PutInCommandQueue("ATSV", "")
            End If
        End If


    End Sub


    ''' <summary>
    ''' KeyDown filters by key code, which is converted to a Char. Letter keys give uppercase codes,
    ''' so A-F and the digits row pass, as do Backspace, Delete and the arrow keys. Any other key is
    ''' suppressed before KeyPress runs, and an accepted hex key marks the radio-settings group for
    ''' update.
    ''' </summary>
    Private Sub MyIDBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyIDBox.KeyDown, TB_ListenAddr.KeyDown

        Try

            Dim x As Char = Convert.ToChar(e.KeyCode)

            If e.KeyCode = Keys.Back Or e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Or e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Then
                e.SuppressKeyPress = False
            ElseIf "abcdefABCDEF0123456789".Contains(x) = False Then
                e.SuppressKeyPress = True
            Else
                e.SuppressKeyPress = False
                Update2.Checked = True
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' KeyPress uppercases each typed character in place, so hex digits a-f reach the box as A-F.
    ''' It is shared by the ID, TOID, mask and listen-address boxes, and every keystroke ticks
    ''' Update2.
    ''' </summary>
    Private Sub MyIDBox_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles MyIDBox.KeyPress, TOIDbox.KeyPress, AddrMask.KeyPress, TB_ListenAddr.KeyPress

        Try
            Dim ch As Char = e.KeyChar
            Dim str As String

            str = ch
            str = str.ToUpper
            ch = str.Chars(0)
            e.KeyChar = ch
            Update2.Checked = True

        Catch ex As Exception

        End Try

    End Sub

    Private Sub MyIDBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyIDBox.Leave
        Update2.Checked = True
    End Sub

    Private Sub MyIDBox_MaskInputRejected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles MyIDBox.MaskInputRejected

    End Sub

    ''' <summary>
    ''' Reading replaces the model with what the radio reports, so all Update boxes are cleared
    ''' afterwards. Otherwise stale edits could be written back over the fresh values.
    ''' </summary>
    Private Sub ReadButton_Click(sender As System.Object, e As System.EventArgs) Handles ReadButton.Click

        Try
            MyAppSettings.AdvView = viewMODES.RadioRead
            Declarations.Successful = True

            Declarations.ErrorLog = ""


            TerminalWindow.Clear()


            MyTerminal.Clear()

            ' The model combo's selected index is passed as the radio to read. CurrentOperation is
            ' set to RADIO_READ only after the reads have been queued. The settings controls get
            ' their handles first: a bound control passes a read value on to the model only once
            ' its handle exists, and most sit in groups or on tabs not shown yet. The groups are
            ' shown before: under Mono a group's window takes in a child's made before it (the
            ' frequency tree's, made on a node expand) only when it is made as a shown window.
            ShowSettingsGroupBoxs(True)
            CreateHandles(TC_Interaction)
            ReadAllSettings(ModelNumBox.SelectedIndex)
            ClearUpdateChecks()

            CurrentOperation = OPERATIONS.RADIO_READ

           
        Catch ex As Exception
           
        End Try
    End Sub

    ''' <summary>
    ''' Creates the window handle of the control and of every control inside it, shown or not.
    ''' </summary>
    Private Sub CreateHandles(ByVal c As Control)
        Dim h As IntPtr = c.Handle
        For Each child As Control In c.Controls
            CreateHandles(child)
        Next
    End Sub

    Private Sub ChannelNumber_ValueChanged(sender As System.Object, e As System.EventArgs) Handles ChannelNumber.ValueChanged

        ' ChannelNumber is 1-based and the tree nodes are 0-based. For example, value 3 collapses
        ' the tree and expands node 2. A value beyond the node count leaves the tree untouched,
        ' but the channel is still stored and marked for update.
        If ChannelNumber.Value <= FreqTree.Nodes.Count Then
            FreqTree.CollapseAll()
            Dim x As Integer = ChannelNumber.Value - 1
            FreqTree.Nodes(x).Expand()
        End If

        CurrentRadio.Channel.Value = ChannelNumber.Value

        Update1.Checked = True

    End Sub


    ''' <summary>
    ''' Selects the model whose ModelNumber matches radmod, rebuilds the feature tabs for it and
    ''' returns True. It returns False when no model matches or any step throws, and leaves
    ''' CurrentRadio unchanged.
    ''' </summary>
    Public Function ChangeRadioModel(ByRef radmod As String) As Boolean
        Try

            Dim index As Integer = FindRadioByDescription(radmod)

            If index >= 0 Then
                PositionCombo(ModelNumBox, radmod)
                CurrentRadio = MyRadios(index)
                BuildFeatureTabs(CurrentRadio)
                Return True
            End If
        Catch ex As System.Exception
        End Try

        Return False
    End Function

    Private Sub ModelNumBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ModelNumBox.SelectedIndexChanged
        ' The static busy flag blocks re-entry while the handler changes the selection itself; the
        ' catch branch sets SelectedItem, which can raise this event again. Early exits before
        ' busy is set leave it False.
        Static busy As Boolean
        Dim i As Integer
        If busy = True Then Exit Sub

        Try

            i = FindRadioByDescription(ModelNumBox.SelectedItem)

            If i < 0 Then Exit Sub

            busy = True
            ' A model change clears the firmware version and resets the tech table, because the
            ' previous radio's values no longer apply.
            FirmwareVersion = "-"


            TechTable.InitDefaultGrid()

            CurrentRadio = MyRadios(i)

            BuildFeatureTabs(CurrentRadio)
            '--------------------
            ' Update the Display
            '--------------------
            ClearUpdateChecks()
           
            LBL_FileName.Visible = False

       
        Catch ex As Exception
            ' On any failure the form falls back to the first model in MyRadios.
            CurrentRadio = MyRadios(0)
            PositionCombo(ModelNumBox, CurrentRadio.ModelNumber.Value)

        End Try

        busy = False
    End Sub

    ''' <summary>
    ''' Linear scan that returns the index of the first entry whose ModelNumber.Value equals r. For
    ''' example, a match on the third radio returns 2. No match, or an exception while scanning,
    ''' returns -1.
    ''' </summary>
    Function FindRadioByDescription(ByVal r As String) As Integer
        Dim index As Integer = 0

        Try
            For Each rd As TornetoModel In MyRadios

                If rd.ModelNumber.Value = r Then
                    Return index
                End If

                index += 1

            Next
        Catch ex As Exception

        End Try

        Return -1

    End Function

    Private Sub OTABaudList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Update4.Checked = True
    End Sub

    ''' <summary>
    ''' Unticks every group's Update box, so the next write sends only groups edited after this
    ''' call.
    ''' </summary>
    Public Sub ClearUpdateChecks()

        Update1.Checked = False  ' Freq
        Update2.Checked = False  ' Radio parameters
        Update3.Checked = False  ' Domain 1
        Update4.Checked = False  ' Advanced Settings
        Update5.Checked = False  ' GPS
        Update6.Checked = False  ' TDMA
        Update7.Checked = False  ' Keyphrase
        Update8.Checked = False  ' Trig
        Update9.Checked = False  ' Repeater
        Update10.Checked = False
        UpdatePL1.Checked = False

        UpdatePaging.Checked = False

        UpdateOTA.Checked = False



    End Sub

    Private Sub TOIDbox_MaskInputRejected(sender As System.Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles TOIDbox.MaskInputRejected

    End Sub

    Private Sub AddrMask_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AddrMask.KeyDown

    End Sub

    ''' <summary>
    ''' Allows only hex digits, '*' and backspace (character 8). Anything else is discarded through
    ''' e.Handled. The character is uppercased locally, so a-f pass the test whether or not the
    ''' shared KeyPress handler above has already run.
    ''' </summary>
    Private Sub AddrMask_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles AddrMask.KeyPress

        Dim ch As Char = e.KeyChar
        ch = UCase(ch)

        Dim num As Integer = Asc(ch)

        ' InStr returns the 1-based position or 0, so any nonzero result counts as found.
        If InStr("1234567890ABCDEF*", ch) Or (ch = Convert.ToChar(8)) Then
            Update2.Checked = True
        Else
            e.Handled = True
        End If

    End Sub

    Private Sub AddrMask_KeyUp(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles AddrMask.KeyUp
    End Sub

    Private Sub AddrMask_MaskInputRejected(sender As System.Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles AddrMask.MaskInputRejected
    End Sub

    Private Sub BCLcheck_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles BCLcheck.CheckedChanged
        Update2.Checked = True
    End Sub

   

    ''' <summary>
    ''' Any edit to the serial-port controls marks the serial group (Update3) for the next write.
    ''' </summary>
    Private Sub Serial1BaudList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles Serial1BaudList.SelectedIndexChanged
        Update3.Checked = True
    End Sub

    Private Sub StopBitsBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Update3.Checked = True
    End Sub

    Private Sub ComboBox2_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Update3.Checked = True
    End Sub

    Private Sub ComParity_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles ComParity.SelectedIndexChanged
        Update3.Checked = True
    End Sub

    Private Sub HW_Flow_Control_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles HW_Flow_Control.CheckedChanged
        Update3.Checked = True
    End Sub

    Private Sub IOModeCombo_SelectedIndexChanged(sender As System.Object, e As System.EventArgs)
        Update3.Checked = True
    End Sub

    Private Sub SerTimeout_ValueChanged(sender As System.Object, e As System.EventArgs) Handles SerTimeout.ValueChanged
        Update3.Checked = True
    End Sub


    ''' <summary>
    ''' Editing a channel's child node ticks the first two children of its parent, as well as
    ''' marking the frequency group. Editing a top-level node only marks the group.
    ''' </summary>
    Private Sub FreqTree_AfterLabelEdit(sender As System.Object, e As System.Windows.Forms.NodeLabelEditEventArgs) Handles FreqTree.AfterLabelEdit
        Try
            Update1.Checked = True
            Dim index As Integer
            Dim parent_index As Integer
            index = e.Node.Index
            If e.Node.Parent IsNot Nothing Then
                parent_index = e.Node.Parent.Index
                FreqTree.Nodes(parent_index).Nodes(0).Checked = True
                FreqTree.Nodes(parent_index).Nodes(1).Checked = True
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Commands are queued from the values held in CurrentRadio, not read from the controls. The
    ''' controls' events are expected to have stored their edits in the model already.
    ''' </summary>
    Public Sub StoreRadioSettings()
        ' This sub sends the ID, TOID, ID mask, listen ID, busy channel lock and group settings to the radio
        PutInCommandQueue(CurrentRadio.MyID)

        PutInCommandQueue(CurrentRadio.TOID)

        PutInCommandQueue(CurrentRadio.IDMask)

        PutInCommandQueue(CurrentRadio.ListenID)
        Dim s As String

        s = IsTrue(BCLcheck.Checked)

        PutInCommandQueue(CurrentRadio.BusyChanLock)


        PutInCommandQueue(CurrentRadio.GroupNumber)


    End Sub

    ''' <summary>
    ''' Only the first com port is written. A radio with no ComPorts collection, or an empty one,
    ''' queues nothing.
    ''' </summary>
    Public Sub StoreSerialSettings()
        If CurrentRadio.ComPorts Is Nothing Then Exit Sub
        If CurrentRadio.ComPorts.Count = 0 Then Exit Sub
        PutInCommandQueue(CurrentRadio.ComPorts(0).BaudRate)
        PutInCommandQueue(CurrentRadio.ComPorts(0).StopBits)
        PutInCommandQueue(CurrentRadio.ComPorts(0).NumDataBits)
        PutInCommandQueue(CurrentRadio.ComPorts(0).HardwareFlowControl)

        PutInCommandQueue(CurrentRadio.ComPorts(0).Timeout)

        PutInCommandQueue(CurrentRadio.ComPorts(0).Parity)
        PutInCommandQueue(CurrentRadio.ComPorts(0).Echo)


    End Sub

    Public Sub StoreKeyphrase()
        Try
            '_______________________________
            ' Encryption
            '********************************

            If CurrentRadio.Crypto Is Nothing Then Exit Sub


            ' A blank Crypto command selects the newer keyphrase scheme, where the keyphrase
            ' command alone sets or clears encryption. FeatureList(0).Value is treated as the off
            ' setting: in that case KEYPHRASE 0 is sent instead of a phrase.
            If CurrentRadio.Crypto.Command.Trim.Length = 0 Then
                ' This radio uses a new method of setting the key phrase
                If CurrentRadio.Crypto.Value <> CurrentRadio.Crypto.FeatureList(0).Value Then


                    ' The length must lie within MinValue to MaxValue inclusive. For example, with
                    ' limits 8 and 32, a 5-character phrase shows the message and queues no key.
                    ' The other groups already queued are still sent.
                    If KeyPhrase.Text.Length >= CurrentRadio.Crypto.MinValue And KeyPhrase.Text.Length <= CurrentRadio.Crypto.MaxValue Then
                        PutInCommandQueue("KEYPHRASE", Trim(KeyPhrase.Text))
                    Else
                        MsgBox("Invalid Keyphrase. It must be " & CurrentRadio.Crypto.MinValue.ToString & "-" & CurrentRadio.Crypto.MaxValue.ToString & " characters.")
                    End If

                Else
                    PutInCommandQueue("KEYPHRASE", "0")
                End If

            Else
                ' This radio uses the older method of setting the key phrase
                PutInCommandQueue(CurrentRadio.Crypto)

                ' In the older scheme the Crypto setting is always queued first. A phrase follows
                ' only when encryption is not off and the box is not blank.
                If CurrentRadio.Crypto.Value <> CurrentRadio.Crypto.FeatureList(0).Value And KeyPhrase.Text.Trim.Length > 0 Then
                    If KeyPhrase.Text.Length >= CurrentRadio.Crypto.MinValue And KeyPhrase.Text.Length <= CurrentRadio.Crypto.MaxValue Then
                        PutInCommandQueue("KEYPHRASE", Trim(KeyPhrase.Text))
                    Else
                        MsgBox("Invalid Keyphrase. It must be " & CurrentRadio.Crypto.MinValue.ToString & "-" & CurrentRadio.Crypto.MaxValue.ToString & " characters.")
                    End If
                End If
            End If

        Catch ex As Exception
        End Try


    End Sub

    Public Sub StoreGPSmodeSetting()
        Try
            '********************************
            ' GPS specific settings
            '********************************
            If CurrentRadio.GPSfeatures Is Nothing Then Exit Sub

            PutInCommandQueue(CurrentRadio.GPSfeatures.GPSmodes, CurrentRadio.GPSfeatures.GPSmodes.Value)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' The waypoint prefix and NMEA rate are taken straight from their controls. The NMEA output
    ''' flag and mask come from the model.
    ''' </summary>
    Public Sub StoreGPSsettings()

        If CurrentRadio.GPSfeatures IsNot Nothing Then
            PutInCommandQueue(CurrentRadio.GPSfeatures.WPTprefix, WPLPrefix.Text)

            Dim s As String = Str(IsTrue(CurrentRadio.GPSfeatures.NMEAout.Value))
            PutInCommandQueue(CurrentRadio.GPSfeatures.NMEAout, s)

      
            PutInCommandQueue(CurrentRadio.GPSfeatures.NMEArate, NMEArateUD.Value.ToString)
            PutInCommandQueue(CurrentRadio.GPSfeatures.NMEAmask, CurrentRadio.GPSfeatures.NMEAmask.Value.ToString)

        End If

    End Sub

    Public Sub StoreRepeaterSettings()

        Dim Entry As Integer

        Dim CellText As String
        Dim FromMask As String = ""
        Dim FromId As String = ""
        Dim ToMask As String = ""
        Dim ToId As String = ""


        ' Repeater commands are queued only while the enable control is enabled. In BASIC view,
        ' single hop and repeater delay are forced to False and 0 before queuing, so hidden
        ' settings are never sent with other values.
        If RepeatEnable.Enabled = True Then

            'ATXR1,ATXR2,ATXR3
            PutInCommandQueue("ATXR", CurrentRadio.RepeterEnabled.CommandProp)

            If MyAppSettings.ViewMode = viewMODES.BASIC Then
                CurrentRadio.SingleHop.Value = False

                If CurrentRadio.RepeaterDelay IsNot Nothing Then
                    CurrentRadio.RepeaterDelay.Value = 0
                End If

            End If


            PutInCommandQueue(CurrentRadio.SingleHop)

            PutInCommandQueue(CurrentRadio.RepeaterDelay)

            For Entry = 1 To RepeaterGrid.RowCount

                'Convert the number to 4 digit hex BEFORE converting it to binary
                CellText = Strings.Right("0000" & Trim(RepeaterGrid.Item(0, Entry - 1).Value), 4)
                ConvertMask(CellText, FromId, FromMask)

                CellText = Strings.Right("0000" & Trim(RepeaterGrid.Item(1, Entry - 1).Value), 4)
                ConvertMask(CellText, ToId, ToMask)


                ' Rows are numbered from 1 in the command: grid row 0 is sent as ATX 1 followed by
                ' the four converted values. Trim removes the leading space that Str adds to
                ' positive numbers.
                PutInCommandQueue("ATX", Trim(Str(Entry)) & " " & FromId & " " & FromMask & " " & ToId & " " & ToMask & vbCr)

            Next


        End If
    End Sub

    ''' <summary>
    ''' The distance, speed and proximity triggers are queued first. The check boxes must then be
    ''' copied into TrigBits before BuildTrigMasks, so that the mask, polarity and exception words
    ''' reflect the current boxes. Each word is sent as hex.
    ''' </summary>
    Public Sub StoreTrigSettings(ByRef rad As TornetoModel)
        If rad.GPSfeatures Is Nothing Then Exit Sub
        Try

            PutInCommandQueue(rad.GPSfeatures.TrigDx)
            PutInCommandQueue(rad.GPSfeatures.TrigSpeed)
            PutInCommandQueue(rad.GPSfeatures.ProxTrigger)

            GetTrigCheckBoxes()
            rad.GPSfeatures.BuildTrigMasks()

            Dim s As String = IntToHex(rad.GPSfeatures.TrigMask)
            PutInCommandQueue("TRIGBITS", s)

            s = IntToHex(rad.GPSfeatures.TrigPol)

            PutInCommandQueue("TRIGPOL", s)

            s = IntToHex(rad.GPSfeatures.TrigEx)

            PutInCommandQueue("TRIGEX", s)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reverses ShowTrigBitInfo: the index of each checked item is mapped back to a BITFUNCTION. If
    ''' several items are checked, the last one in CheckedItems order wins. If none is checked, the
    ''' bit keeps its previous value.
    ''' </summary>
    Public Sub GetTrigCheckBoxes()
        Dim x, i As Integer
        Dim clb As CheckedListBox
        Dim selitem As String
        Dim v As Object

        Try
            If CurrentRadio.GPSfeatures Is Nothing Then Exit Sub
            If CurrentRadio.GPSfeatures.TrigBits Is Nothing Then Exit Sub

            For x = 0 To CurrentRadio.GPSfeatures.TrigBits.Count - 1

                i = 0

                If x < TrigCLBs.Count Then

                    clb = TrigCLBs(x)

                    For Each v In clb.CheckedItems

                        i = clb.Items.IndexOf(v)
                        selitem = i.ToString

                        If i >= 0 Then
                            Select Case i
                                Case 0 : CurrentRadio.GPSfeatures.TrigBits(x).value = BITFUNCTION.NOTUSED
                                Case 1 : CurrentRadio.GPSfeatures.TrigBits(x).value = BITFUNCTION.ACTIVEHIGH
                                Case 2 : CurrentRadio.GPSfeatures.TrigBits(x).value = BITFUNCTION.ACTIVELOW
                                Case 3 : CurrentRadio.GPSfeatures.TrigBits(x).value = BITFUNCTION.EXCEPTION
                            End Select
                        End If

                    Next

                End If

            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Both the TDMA settings and the GPS features must exist, because the transmit and idle rates
    ''' belong to the GPS features. DATAMUTE is looked up by name, and the slot values follow it in
    ''' epoch, number, quantity and time order.
    ''' </summary>
    Public Sub StoreTDMAsettings()
        Try

            If CurrentRadio.TDMAsettings Is Nothing Then Exit Sub
            If CurrentRadio.GPSfeatures Is Nothing Then Exit Sub

            PutInCommandQueue(CurrentRadio.GetFeature("DATAMUTE"))
           
            PutInCommandQueue(CurrentRadio.GPSfeatures.TXrate)
            PutInCommandQueue(CurrentRadio.GPSfeatures.IDLErate)

            PutInCommandQueue(CurrentRadio.TDMAsettings.EpochTime)


            PutInCommandQueue(CurrentRadio.TDMAsettings.SlotNumber)

            PutInCommandQueue(CurrentRadio.TDMAsettings.SlotQuantity)

            PutInCommandQueue(CurrentRadio.TDMAsettings.SlotTime)


        Catch ex As Exception
        End Try
    End Sub

    Public Sub StorePaging()

        ' Radios without a paging receiver skip the whole group.
        If CurrentRadio.PagingRx IsNot Nothing Then
            Try
                ' Paging Configuration Settings-----
                '   Stores both Capcodes, 1,2
                '   Data format, OTA baud and promiscuous mode
                PutInCommandQueue(CurrentRadio.PagingRx.CapCode1)


                PutInCommandQueue(CurrentRadio.PagingRx.CapCode2)


                PutInCommandQueue(CurrentRadio.PagingRx.DataFormat)
                PutInCommandQueue(CurrentRadio.PagingRx.OTAbaud)
                PutInCommandQueue(CurrentRadio.PagingRx.Promiscuous)

            Catch ex As Exception
            End Try
        End If
    End Sub

    Public Sub StoreManDown()
        ' The man-down value is taken directly from the timer control, with no model object
        ' involved.
        PutInCommandQueue("MANDOWN", Str(ManDownTimer.Value))
    End Sub

    Public Sub StoreAdvancedSettingsOTA()
        Try
            '*******************************
            ' Update Modem Settings
            '*******************************
            PutInCommandQueue(CurrentRadio.RemoteAccess)

            PutInCommandQueue(CurrentRadio.MaxPacketSize)

            PutInCommandQueue(CurrentRadio.OTAbaud)

            PutInCommandQueue(CurrentRadio.Protocol_Alternate)

            PutInCommandQueue(CurrentRadio.Protocol_Primary)

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' IO mode is queued only when at least one com port exists. The other advanced settings follow
    ''' in a fixed order.
    ''' </summary>
    Public Sub StoreAdvancedSettings()
        Try
            '*******************************
            ' Update Modem Settings
            '*******************************

            If CurrentRadio.ComPorts IsNot Nothing Then If CurrentRadio.ComPorts.Count > 0 Then PutInCommandQueue(CurrentRadio.ComPorts(0).IOmode)


            PutInCommandQueue(CurrentRadio.LEDmodes)

            PutInCommandQueue(CurrentRadio.RFpowerSetting)

            PutInCommandQueue(CurrentRadio.SleepModes)

            PutInCommandQueue(CurrentRadio.CDthreshold)

            PutInCommandQueue(CurrentRadio.ComPorts(0).CDOperation)


        Catch ex As Exception
        End Try

    End Sub
   
End Class
