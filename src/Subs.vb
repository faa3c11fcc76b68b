''' <summary>
''' Queues radio commands, binds radio settings to Windows Forms controls, and parses the radio's
''' text replies. ReadAllSettings flushes the shared CommandQueue and refills it through the
''' PutInCommandQueue overloads, which filter each setting by expert view and by MinVersion through
''' VersionIsAtLeast before the string overload stores command and parameter in the first free slot
''' from 1 to 200; RemovedFromQueue then shifts the queue up by one, dropping slot 1. Replies sit in
''' the shared Lines array with their count in CurrentCommand.TotalLines, which ClearMyComData resets
''' and ParseRepeaterTable, ParseRPRresponse and ParseFrequencies read from index 1. The Initialize
''' and Set helpers attach each control to its setting, enable it only when the firmware shown in
''' VersionBox is new enough, and show it only when the setting is not expert-only or the form is in
''' expert view. The remaining functions convert between hex, binary, masked repeater ID and numeric
''' strings.
''' </summary>
Module Subs

    Private ListBoxHandlers As New System.Collections.Generic.Dictionary(Of CheckedListBox, EventHandler)
    Private ComboHandlers As New System.Collections.Generic.Dictionary(Of ComboBox, EventHandler)

    Private Sub AttachListBoxHandler(cb As CheckedListBox, h As EventHandler)
        Dim OldHandler As EventHandler = Nothing
        If ListBoxHandlers.TryGetValue(cb, OldHandler) Then
            RemoveHandler cb.SelectedValueChanged, OldHandler
        End If
        AddHandler cb.SelectedValueChanged, h
        ListBoxHandlers(cb) = h
    End Sub

    Private Sub InvertBoolean(sender As Object, e As ConvertEventArgs)
        If TypeOf e.Value Is Boolean Then
            e.Value = Not CBool(e.Value)
        End If
    End Sub

    ''' <summary>
    ''' Fills the command queue for a full read in a fixed order: serial number, firmware version
    ''' and frequency list first, then per-channel reads in expert view, the repeater table, the
    ''' band range, and last every command the radio object lists. The queue is flushed and both
    ''' counters zeroed first, so entries and errors from an earlier read are not mixed into this
    ''' one. The serial, band and key phrase boxes are blanked and Update7 cleared so old values are
    ''' not on screen while replies arrive.
    ''' </summary>
    Public Sub ReadAllSettings(TheModelNumber As Integer)
        Dim CmdListObjects As System.Collections.Generic.List(Of Object)
        Dim CmdObj As Object
        Dim CH As Frequency

        FlushQueue()
        CommandCount = 0
        CommandErrorCount = 0
        Manager.SerialBox.Text = ""
        Manager.BandBox.Text = ""
        Manager.KeyPhrase.Text = ""
        Manager.Update7.Checked = False
        PutInCommandQueue(CurrentRadio.SerialNumber, "")
        PutInCommandQueue(CurrentRadio.FirmwareVersion, "")
        PutInCommandQueue(CurrentRadio.CommandFreqList, "")
        'Read each channel if we are using IF frequency:
        If Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT Then
            If CurrentRadio.CommandFreqList.Count > 0 And CurrentRadio.Channels IsNot Nothing And CurrentRadio.IFprogrammable Then
                ' For each channel three entries are queued back to back: the channel command
                ' carrying that channel's number, the same command with no parameter, and the IF
                ' bandwidth read, so the two reads sit directly after the entry that names their
                ' channel.
                For Each CH In CurrentRadio.Channels
                    PutInCommandQueue(CurrentRadio.Channel.Command, CH.ChannelNumber.ToString)
                    PutInCommandQueue(CurrentRadio.Channel.Command, "")
                    PutInCommandQueue(CurrentRadio.CommandIFBW, "")
                Next
                ' After the loop the Channel setting is queued once more through a single-argument
                ' overload, which sends the value the setting itself holds, so the last channel
                ' entry in the queue carries that value rather than the number of the last channel
                ' in the list.
                PutInCommandQueue(CurrentRadio.Channel)
            End If
        End If
        If CurrentRadio.Repeater IsNot Nothing Then
            PutInCommandQueue(CurrentRadio.Repeater.CommandReadAll, "")
        End If
        ' Without a band range command the band box shows "??" instead of staying blank.
        If CurrentRadio.BANDRange IsNot Nothing Then
            PutInCommandQueue(CurrentRadio.BANDRange, "")
            Manager.BandBox.Text = ""
        Else
            Manager.BandBox.Text = "??"
        End If

        ' The list is set to Nothing before GetListOfCommands fills it by reference, so only what
        ' that call supplies is walked; Nothing entries in it are skipped.
        CmdListObjects = Nothing
        CurrentRadio.GetListOfCommands(CmdListObjects)
        For Each CmdObj In CmdListObjects
            If CmdObj IsNot Nothing Then
                PutInCommandQueue(CmdObj, "")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Queues a FeatureSetting with its own trimmed Value as the parameter. An expert-only setting
    ''' is dropped unless the form is in expert view; there is no MinVersion check, and an exception
    ''' such as one from a Nothing Value is swallowed so one bad setting does not stop the caller's
    ''' batch.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As FeatureSetting)
        Try
            If fs IsNot Nothing Then
                If (fs.Expert = False) Or (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT) Then
                    PutInCommandQueue(fs.Command, fs.Value.Trim)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Queues the setting's command with the caller's parameter, skipping only a Nothing setting:
    ''' neither view mode nor firmware version is checked, so this path queues even an expert-only
    ''' setting in basic view.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As FeatureSetting, ByRef parm As String)
        Try
            If fs IsNot Nothing Then
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' A HexSetting with a caller's parameter is filtered by view mode only, with no MinVersion
    ''' check.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As HexSetting, ByRef parm As String)
        Try
            If fs IsNot Nothing Then
                If Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT Or (fs.Expert = False) Then
                    PutInCommandQueue(fs.Command, parm)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends the HexSetting's own Value, again filtered by view mode only.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As HexSetting)
        Try
            If fs IsNot Nothing Then
                If Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT Or (fs.Expert = False) Then
                    PutInCommandQueue(fs.Command, fs.Value)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The firmware check comes before the view check, so a feature newer than the radio is skipped
    ''' in every view. VersionIsAtLeast answers True for a blank MinVersion, so such features are
    ''' filtered by view mode alone.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As Feature)
        Try
            If fs IsNot Nothing Then
                If Not VersionIsAtLeast(fs.MinVersion) Then
                    Exit Sub
                End If
                If (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT) Or (fs.Expert = False) Then
                    PutInCommandQueue(fs.Command, fs.Value)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' With an explicit parameter the version is checked only when MinVersion is non-blank and view
    ''' mode is ignored, so an expert-only feature is still queued from basic view. A Nothing
    ''' MinVersion throws on Trim, is swallowed, and nothing is queued.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As Feature, ByRef parm As String)
        Try
            If fs IsNot Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fs.MinVersion) Then
                        Exit Sub
                    End If
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same rule as the Feature overload with a parameter: optional version check, no view check.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As IntegerFeature, ByRef parm As String)
        Try
            If fs IsNot Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fs.MinVersion) Then
                        Exit Sub
                    End If
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The numeric Value is sent through ToString after the optional version check and the view
    ''' filter; a Value of 4800 queues the parameter "4800".
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As IntegerFeature)
        Try
            If fs IsNot Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fs.MinVersion) Then
                        Exit Sub
                    End If
                End If

                If (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT) Or (fs.Expert = False) Then
                    PutInCommandQueue(fs.Command, fs.Value.ToString)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' A BinaryFeature sends CommandProp as its parameter rather than a Value, and is filtered by
    ''' view mode but not by firmware version.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinaryFeature)
        Try
            If fs IsNot Nothing Then
                If (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT) Or (fs.Expert = False) Then
                    PutInCommandQueue(fs.Command, fs.CommandProp)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With an explicit parameter the BinaryFeature is checked against firmware version but not
    ''' against view mode.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinaryFeature, ByRef parm As String)
        Try
            If fs IsNot Nothing Then
                If Not VersionIsAtLeast(fs.MinVersion) Then
                    Exit Sub
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' BinMaskedSetting entries are filtered by firmware version alone; view mode plays no part in
    ''' either BinMaskedSetting overload.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinMaskedSetting, ByRef parm As String)
        Try
            If fs IsNot Nothing Then
                If Not VersionIsAtLeast(fs.MinVersion) Then
                    Exit Sub
                End If
                PutInCommandQueue(fs.Command, parm)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Sends the mask setting's own Value once the optional MinVersion test passes.
    ''' </summary>
    Public Sub PutInCommandQueue(ByRef fs As BinMaskedSetting)
        Try
            If fs IsNot Nothing Then
                If fs.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fs.MinVersion) Then
                        Exit Sub
                    End If
                End If
                PutInCommandQueue(fs.Command, fs.Value)

            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Shows the control and returns True after loading the feature's value, or hides and disables
    ''' it and returns False when the feature is missing or its Command is blank. A Value that is
    ''' not a number, or one outside Minimum to Maximum (the Value setter throws on it), leaves the
    ''' control at Minimum, so "abc" or 500 on a 0 to 255 control both give 0. No binding is made,
    ''' so later edits do not reach the feature.
    ''' </summary>
    Public Function SetUpDownFeature(ByRef cb As NumericUpDown, ByRef ft As Feature) As Boolean
        'ONLY sets the up/down value to the feature setting's value.  
        'Does NOT bind anything up/down or enable/visible!
        Try
            If ft Is Nothing Then
                cb.Visible = False
                cb.Enabled = False
                Return False
            End If

            If ft.Command.Trim.Count = 0 Then
                cb.Visible = False
                cb.Enabled = False
                Return False
            End If

            Try
                cb.Value = Convert.ToDecimal(ft.Value)
            Catch ex As Exception
                cb.Value = cb.Minimum
            End Try
            cb.Visible = True
            cb.Enabled = True
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' The check state comes from IsTrueOrOne, which tests for "0" before "1", so a value such as
    ''' "10" leaves the box unchecked. A missing feature or blank Command hides and disables the box
    ''' instead.
    ''' </summary>
    Public Sub SetCheckFeature(ByRef cb As CheckBox, ByRef ft As Feature, ByRef inverted As Boolean)
        'ONLY sets the checkbox to the feature setting's value.  
        'Does NOT bind anything to the checkbox or enable/visible!
        Try
            If ft Is Nothing Then
                cb.Visible = False
                cb.Enabled = False
                Exit Sub
            End If

            If ft.Command.Trim.Count = 0 Then
                cb.Visible = False
                cb.Enabled = False
                Exit Sub
            End If

            cb.Checked = IsTrueOrOne(ft.Value)

            cb.Visible = True
            cb.Enabled = True

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Attaches a CheckedListBox to the setting's FeatureList and routes SelectedValueChanged to
    ''' the setting, which is how user changes reach it. Enabled follows the firmware check, while
    ''' Visible and the return value follow the expert rule alone, so the control can be visible and
    ''' return True yet stay disabled on older firmware. Any error returns False.
    ''' </summary>
    Public Function InitializeCheckedListFeatures(ByRef cb As CheckedListBox, ByRef fl As FeatureSetting) As Boolean


        Try
            cb.DataBindings.Clear()

            Try

                If fl Is Nothing Then
                    cb.Visible = False
                    cb.Enabled = False

                    Return False
                End If

                Dim Fb As Binding
                Dim I As Integer
                Fb = New Binding("Checked", fl, "DescriptionText", False, DataSourceUpdateMode.OnPropertyChanged)
                I = 0
                AttachListBoxHandler(cb, AddressOf fl.SelectedValueChanged)
                cb.DataSource = fl.FeatureList
                cb.DisplayMember = "DescriptionText"

                If fl.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fl.MinVersion) Then
                        cb.Enabled = False
                    Else
                        cb.Enabled = True
                    End If
                Else
                    cb.Enabled = True
                End If

                If fl.Expert = False Then
                    cb.Visible = True
                    Return True
                Else
                    cb.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                    Return (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                End If
            Catch ex As Exception

            End Try

            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same wiring for a bit-mask setting, with the list taken from BitList and shown by
    ''' ListedText. The control is stored in MyCheckListbox before the list is attached, so the
    ''' setting holds a reference to the list box it is shown in.
    ''' </summary>
    Public Function InitializeCheckedListFeatures(ByRef cb As CheckedListBox, ByRef bms As BinMaskedSetting) As Boolean
        Try
            cb.DataBindings.Clear()

            Try

                If bms Is Nothing Then
                    cb.Visible = False
                    cb.Enabled = False
                    Return False
                End If


                If bms.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(bms.MinVersion) Then
                        cb.Enabled = False
                    Else
                        cb.Enabled = True
                    End If
                Else
                    cb.Enabled = True
                End If


                bms.MyCheckListbox = cb
                Dim Fb As Binding
                Dim I As Integer
                Fb = New Binding("Checked", bms, "Description", False, DataSourceUpdateMode.OnPropertyChanged)
                I = 0
                AttachListBoxHandler(cb, AddressOf bms.SelectedValueChanged)
                cb.DataSource = bms.BitList
                cb.DisplayMember = "ListedText"


                If bms.Expert = False Then
                    cb.Visible = True
                    Return True
                Else
                    cb.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                    Return (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                End If

            Catch ex As Exception

            End Try

            Return False
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Binds Checked to the feature's BinaryOneProperty, or to BinaryZeroProperty when inverted is
    ''' True, pushing each change to the feature at once. A missing feature or blank Command hides
    ''' and disables the box and sets Checked to inverted, so a hidden inverted box reads checked.
    ''' Enabled follows the firmware check; the result is True only when the box is made visible.
    ''' Clearing DataBindings first lets the new binding replace any earlier one on the control.
    ''' </summary>
    Public Function InitializeCheckboxFeature(ByRef cb As CheckBox, ByRef ft As Feature, ByRef inverted As Boolean) As Boolean
        Dim Fb As Binding
        cb.DataBindings.Clear()

        Try
            If Not inverted Then
                Fb = New Binding("Checked", ft, "BinaryOneProperty", False, DataSourceUpdateMode.OnPropertyChanged)
            Else
                Fb = New Binding("Checked", ft, "BinaryZeroProperty", False, DataSourceUpdateMode.OnPropertyChanged)
            End If

            ' The binding object exists before this test but is only added once the feature is
            ' known to have a command.
            If ft Is Nothing Then
                cb.Visible = False
                cb.Checked = inverted
                cb.Enabled = False
                Return False
            End If


            If ft.Command.Trim.Count = 0 Then
                cb.Visible = False
                cb.Checked = inverted
                cb.Enabled = False
                Return False
            End If

            '   Responds to binaryOneProperty etc
            cb.DataBindings.Add(Fb)

            If ft.MinVersion.Trim.Length > 0 Then
                If Not VersionIsAtLeast(ft.MinVersion) Then
                    cb.Enabled = False
                Else
                    cb.Enabled = True
                End If
            Else
                '   No minVersion is specified, so enable it.
                cb.Enabled = True
            End If


            If ft.Expert = False Then
                cb.Visible = True
                Return True
            Else
                cb.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                Return (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
            End If

        Catch ex As Exception

        End Try

        Return False
    End Function


    ''' <summary>
    ''' Binds Checked to the BinaryFeature's ValueProp. A missing feature hides and disables the
    ''' box, sets Checked to inverted and returns False; otherwise Enabled follows the firmware
    ''' check and the result follows the expert rule, with False on any error.
    ''' </summary>
    Public Function SetCheckboxBinFeature(ByRef cb As CheckBox, ByRef ft As BinaryFeature, ByRef inverted As Boolean) As Boolean
        Dim Fb As Binding
        cb.DataBindings.Clear()

        Try
            If Not inverted Then
                Fb = New Binding("Checked", ft, "ValueProp", False, DataSourceUpdateMode.OnPropertyChanged)
            Else
                Fb = New Binding("Checked", ft, "ValueProp", False, DataSourceUpdateMode.OnPropertyChanged)
                AddHandler Fb.Format, AddressOf InvertBoolean
                AddHandler Fb.Parse, AddressOf InvertBoolean
            End If

            If ft Is Nothing Then
                cb.Visible = False
                cb.Checked = inverted
                cb.Enabled = False
                Return False
            End If


            '   Responds to value prop
            cb.DataBindings.Add(Fb)

            If ft.MinVersion.Trim.Length > 0 Then
                If Not VersionIsAtLeast(ft.MinVersion) Then
                    cb.Enabled = False
                Else
                    cb.Enabled = True
                End If
            Else
                '   No minVersion is specified, so enable it.
                cb.Enabled = True
            End If


            If ft.Expert = False Then
                cb.Visible = True
                Return True
            Else
                cb.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                Return (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Moves the control to the largest multiple of its Increment not above ParmI and returns the
    ''' value set, or -1 when ParmI is outside Minimum to Maximum or anything throws. Example:
    ''' Increment 5 and ParmI 17 give Int(3.4) * 5 = 15; with Minimum 12, ParmI 13 rounds to 10,
    ''' which is below Minimum, so 12 is set. An Increment of 0 makes the division throw and gives
    ''' -1.
    ''' </summary>
    Public Function PositionUpDown(ByRef ud As NumericUpDown, ParmI As Integer) As Integer
        'NOTE This sub will be called every time the text in the UpDown is changed- and then if that results
        'in an error.Vbcrlf, then other text.  This is probably not a good thing.

        Try
            If ParmI < ud.Minimum Or ParmI > ud.Maximum Then
                'NOTE This sub will be called every time the text in the UpDown is changed- and then if that results
                'in an error.Vbcrlf, then other text.  This is probably not a good thing.
                Return -1
            End If
            Dim I As Integer
            I = Int(ParmI / ud.Increment) * ud.Increment
            If I < ud.Minimum Then
                ud.Value = ud.Minimum
            ElseIf I > ud.Maximum Then
                ud.Value = I
            Else
                ud.Value = I
            End If
            Return ud.Value
        Catch ex As Exception
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Shows and enables the control, then sets val if it fits the range, otherwise def if that
    ''' fits, otherwise Minimum, and returns what was set. Example on 0 to 100: val 150 with def 50
    ''' gives 50; val 150 with def 200 gives 0. -1 comes back only when an exception occurs.
    ''' </summary>
    Public Function SetUpDownValue(ByRef UpDn As NumericUpDown, val As Integer, def As Integer) As Integer
        Try
            UpDn.Enabled = True
            UpDn.Visible = True
            If val >= UpDn.Minimum And val <= UpDn.Maximum Then
                UpDn.Value = val
                Return UpDn.Value
            ElseIf def >= UpDn.Minimum And def <= UpDn.Maximum Then
                UpDn.Value = def
                Return UpDn.Value
            Else
                UpDn.Value = UpDn.Minimum
                Return UpDn.Value
            End If
        Catch ex As Exception
            Return -1
        End Try
    End Function


    ''' <summary>
    ''' Binds the control's Value to the feature's IntegerProperty with formatting on, after loading
    ''' the limits from MaxValue and MinValue. A feature Value outside those limits is reset to
    ''' MinValue before the binding is added, so the bound value fits the control; limits 1 to 10
    ''' with Value 0 store 1 in the feature. Enabled follows the firmware check and the result the
    ''' expert rule; a missing feature hides the control and returns False.
    ''' </summary>
    Public Function InitializeUpDown(ByRef WinObj As NumericUpDown, ByRef fl As Feature) As Boolean
        Try
            WinObj.DataBindings.Clear()

            Dim Fb As Binding
            Fb = New Binding("Value", fl, "IntegerProperty", True, DataSourceUpdateMode.OnPropertyChanged)

            If fl Is Nothing Then
                WinObj.Visible = False
                WinObj.Enabled = False
                Return False
            End If

            If fl.MinVersion.Trim.Length > 0 Then
                If Not VersionIsAtLeast(fl.MinVersion) Then
                    WinObj.Enabled = False
                Else
                    WinObj.Enabled = True
                End If
            Else
                WinObj.Enabled = True
            End If

            '   Changing the value- so can reset- or go offscale.
            WinObj.Maximum = fl.MaxValue
            WinObj.Minimum = fl.MinValue
            If fl.Value < WinObj.Minimum Or fl.Value > WinObj.Maximum Then
                fl.Value = fl.MinValue
            End If

            WinObj.DataBindings.Add(Fb)

            If fl.Expert = False Then
                WinObj.Visible = True
                Return True
            Else
                WinObj.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                Return (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
            End If
        Catch ex As Exception
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Works like InitializeUpDown for a FeatureSetting but with no firmware check: Enabled and
    ''' Visible both follow the expert rule, so an expert-only setting in basic view is hidden and
    ''' disabled.
    ''' </summary>
    Public Function InitializeUpDownFeature(ByRef WinObj As NumericUpDown, ByRef fl As FeatureSetting) As Boolean

        Try

            WinObj.DataBindings.Clear()

            Dim Fb As Binding
            Fb = New Binding("Value", fl, "IntegerProperty", True, DataSourceUpdateMode.OnPropertyChanged)

            If fl Is Nothing Then
                WinObj.Visible = False
                WinObj.Enabled = False
                Return False
            End If


            '   Changing the value- so can reset- or go offscale.
            WinObj.Maximum = fl.MaxValue
            WinObj.Minimum = fl.MinValue
            If fl.Value < WinObj.Minimum Or fl.Value > WinObj.Maximum Then
                fl.Value = fl.MinValue
            End If

            WinObj.DataBindings.Add(Fb)

            If fl.Expert = False Then
                WinObj.Visible = True
                WinObj.Enabled = True
                Return True
            Else
                WinObj.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                WinObj.Enabled = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                Return (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
            End If

        Catch ex As Exception

        End Try

        Return False
    End Function

    ''' <summary>
    ''' Binds the control to the IntegerFeature's ValueProperty and widens the control's range when
    ''' the feature's value does not fit, instead of changing the value. Too-old firmware leaves the
    ''' control visible but disabled, though the expert rule at the end can still hide it. A Nothing
    ''' control returns False at once, a Nothing feature hides the control, and any exception ends
    ''' in a False result.
    ''' </summary>
    Public Function InitializeUpDnIntFeature(ByRef WinObj As NumericUpDown, ByRef fl As IntegerFeature) As Boolean

        Try
            If WinObj Is Nothing Then
                Return False
            End If

            If fl Is Nothing Or WinObj Is Nothing Then
                WinObj.Visible = False
                WinObj.Enabled = False
                Return False
            End If

            If fl.MinVersion.Trim.Length > 0 Then
                If Not VersionIsAtLeast(fl.MinVersion) Then
                    WinObj.Visible = True
                    WinObj.Enabled = False
                Else
                    WinObj.Enabled = True
                End If
            Else
                WinObj.Enabled = True
            End If

            StopBindings(WinObj)    ' before the range changes below
            WinObj.DataBindings.Clear()

            Dim Fb As Binding
            Fb = New Binding("Value", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)

            '   Changing the value- so can reset- or go offscale.
            WinObj.Maximum = fl.MaxValue
            WinObj.Minimum = fl.MinValue

            ' With distinct limits only the side that is crossed moves: MaxValue 100 and Value 150
            ' give Maximum 300; MinValue 20 and Value 10 give Minimum 10 / 2 - 1 = 4. Equal limits
            ' leave no usable range, so both ends are rebuilt around the value, and Value 10 gives
            ' Maximum 20 and Minimum 4.
            If fl.MaxValue <> fl.MinValue Then
                If fl.Value > WinObj.Maximum Then
                    WinObj.Maximum = fl.Value * 2
                End If

                If fl.Value < WinObj.Minimum Then
                    WinObj.Minimum = fl.Value / 2 - 1
                End If
            Else
                WinObj.Maximum = fl.Value * 2
                WinObj.Minimum = fl.Value / 2 - 1
            End If

            WinObj.DataBindings.Add(Fb)

            If fl.Expert = False Then
                WinObj.Visible = True
                Return True
            Else
                WinObj.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                Return (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
            End If

        Catch ex As Exception

        End Try

    End Function

    ''' <summary>
    ''' Fills the combo from the setting's FeatureList, selects the entry whose Value equals the
    ''' setting's Value, and only then attaches the setting's SelectedIndexChanged handler. A
    ''' missing setting hides the combo and returns False; otherwise visibility, enabled state and
    ''' result follow the expert rule.
    ''' </summary>
    Public Function InitializeDropCombo(ByRef combo As ComboBox, ByRef fl As FeatureSetting) As Boolean

        Dim RetBool As Boolean
        RetBool = True

        Try
            If fl Is Nothing Then
                If combo IsNot Nothing Then
                    combo.Visible = False
                End If
                Return False
            End If

            Dim CurSetting As Setting
            Dim Fb As Binding
            Try
                ' Detaching the handler before the selection moves keeps the setting from reacting
                ' to the positioning below, and together with the AddHandler further down stops
                ' repeated calls from leaving several copies attached; removing a handler that is
                ' not attached does nothing. The handler of the list last shown in the combo, such
                ' as another model's, is removed as well.
                RemoveHandler combo.SelectedIndexChanged, AddressOf fl.ComboBox_SelectedIndexChanged
                RemoveHandler combo.SelectedIndexChanged, AddressOf fl.ComboBox_SelectedIndexChanged
                If ComboHandlers.ContainsKey(combo) Then RemoveHandler combo.SelectedIndexChanged, ComboHandlers(combo)
                combo.Enabled = False
            Catch ex As Exception

            End Try

            If fl IsNot Nothing Then
                ' The list is assigned on first use and swapped only when the combo shows a
                ' different list. Before a swap DataSource is set to Nothing, because Items cannot
                ' be cleared while a DataSource is set.
                If combo.DataSource Is Nothing Then
                    combo.DataSource = fl.FeatureList
                End If

                If Not combo.DataSource.Equals(fl.FeatureList) Then
                    combo.DataSource = Nothing
                    combo.Items.Clear()
                    combo.DataSource = fl.FeatureList
                End If

                combo.DisplayMember = "ListedText"

                ' The match is made on Value, but the combo is then positioned by that entry's
                ' DescriptionText through PositionCombo's search; if nothing matches or
                ' nothing ends up selected, the first item is chosen.
                If fl.FeatureList.Count > 0 Then
                    For Each CurSetting In fl.FeatureList
                        If CurSetting.Value = fl.Value Then
                            PositionCombo(combo, CurSetting.DescriptionText)
                            Exit For
                        End If
                    Next
                End If
                If combo.SelectedIndex < 0 And combo.Items.Count > 0 Then
                    combo.SelectedIndex = 0
                End If

                AddHandler combo.SelectedIndexChanged, AddressOf fl.ComboBox_SelectedIndexChanged
                ComboHandlers(combo) = AddressOf fl.ComboBox_SelectedIndexChanged

                If fl.Expert Then
                    combo.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                    combo.Enabled = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                    RetBool = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                Else
                    combo.Visible = True
                    combo.Enabled = True
                    RetBool = True
                End If
                Return RetBool
            Else
                combo.Visible = False
                combo.Enabled = False
                Return False
            End If
        Catch ex As Exception

        End Try

        Return RetBool
    End Function

    ''' <summary>
    ''' Under Mono a removed binding stays hooked to its control and goes on writing to its old
    ''' setting, so each is stopped before the control's bindings are cleared.
    ''' </summary>
    Sub StopBindings(ByVal ctl As Control)
        For Each b As Binding In ctl.DataBindings
            b.DataSourceUpdateMode = DataSourceUpdateMode.Never
        Next
    End Sub

    ''' <summary>
    ''' Binds the box's Text to the HexSetting's ValueProperty with formatting on; the mask "aaaa"
    ''' admits up to four optional letters or digits. Too-old firmware keeps the box visible but
    ''' disabled, though an expert-only setting is still hidden in basic view; a Nothing setting
    ''' hides the box.
    ''' </summary>
    Public Sub InitializeHexTextBox(ByRef mtb As MaskedTextBox, ByRef fl As HexSetting)
        'Manages masked HEX text box control to Hex type features.
        Try
            ' The old binding is stopped first; the mask, whose setting clears the text, goes on
            ' before the new binding.
            StopBindings(mtb)
            mtb.DataBindings.Clear()
            If fl IsNot Nothing Then
                Dim Fb As Binding
                mtb.Mask = "aaaa"
                Fb = New Binding("Text", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)
                mtb.DataBindings.Add(Fb)

                If fl.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fl.MinVersion) Then
                        mtb.Visible = True
                        mtb.Enabled = False
                    Else
                        mtb.Enabled = True
                    End If
                Else
                    mtb.Enabled = True
                End If


                If fl.Expert Then
                    mtb.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                Else
                    mtb.Visible = True
                End If
            Else
                mtb.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Same pattern for an IntegerFeature; the mask "##########" has ten optional digit positions,
    ''' the number of digits in Int32.MaxValue, 2147483647.
    ''' </summary>
    Public Sub InitializeMaskedTextBox(ByRef mtb As MaskedTextBox, ByRef fl As IntegerFeature)
        'Manages masked text box control to an integer- decimal value.
        Try
            ' The old binding is stopped first; the mask, whose setting clears the text, goes on
            ' before the new binding.
            StopBindings(mtb)
            mtb.DataBindings.Clear()
            If fl IsNot Nothing Then
                Dim Fb As Binding
                mtb.Mask = "##########"
                ' A blank prompt: Mono keeps the prompt in Text, where the Integer binding cannot parse it.
                mtb.PromptChar = " "c
                Fb = New Binding("Text", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)
                mtb.DataBindings.Add(Fb)

                If fl.MinVersion.Trim.Length > 0 Then
                    If Not VersionIsAtLeast(fl.MinVersion) Then
                        mtb.Visible = True
                        mtb.Enabled = False
                    Else
                        mtb.Enabled = True
                    End If
                Else
                    mtb.Enabled = True
                End If

                If fl.Expert Then
                    mtb.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                Else
                    mtb.Visible = True
                End If
            Else
                mtb.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Binds Text to the feature's ValueProperty with no firmware check; a missing feature hides
    ''' the box and otherwise visibility follows the expert rule.
    ''' </summary>
    Public Sub InitializeTextBox(ByRef mtb As System.Windows.Forms.TextBox, ByRef fl As Feature)
        Try
            mtb.DataBindings.Clear()
            If fl IsNot Nothing Then
                Dim Fb As Binding
                Fb = New Binding("Text", fl, "ValueProperty", True, DataSourceUpdateMode.OnPropertyChanged)
                mtb.DataBindings.Add(Fb)

                If fl.Expert Then
                    mtb.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                    mtb.Visible = (Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT)
                Else
                    mtb.Enabled = True
                    mtb.Visible = True
                End If
            Else
                mtb.Visible = False
                mtb.Visible = False
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Out-of-range values land on the nearest limit instead of making the Value setter throw: on a
    ''' 0 to 100 control, -5 stores 0 and 250 stores 100. v is ByRef but is left unchanged.
    ''' </summary>
    Public Sub StoreNumericValue(ByRef nud As NumericUpDown, ByRef v As Integer)
        'Store a value in an up/down numeric control.

        Try

            If v >= nud.Minimum And v <= nud.Maximum Then
                nud.Value = v
            Else
                If v < nud.Minimum Then
                    nud.Value = nud.Minimum
                ElseIf v > nud.Maximum Then
                    nud.Value = nud.Maximum
                End If
            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' FindStringExact finds an item equal to Txt, else FindString the first item whose text
    ''' starts with Txt, both ignoring case; if they fail, a case-sensitive StartsWith scan runs,
    ''' and when that also finds nothing index 0 is selected.
    ''' An empty combo leaves Found at 0, which is not below Items.Count, so -1 is returned.
    ''' </summary>
    Public Function PositionCombo(ByVal Comb As ComboBox, ByVal Txt As String) As Integer
        'Position combo box to an item equal to or greater, than the sent text.
        'Assumes that the combo box is sorted, and that the list is sorted alpha-numerically
        'according to the order of the ASCII character set, which is to say Z<z (if you look
        'at the HTML color codes, you will find that you assign light red as a color to #ffaaaa
        '(colors in the HTML are specified in hexadecial, where the lowest value of RED has
        'the highest hex value.  In the ASCII character set, lower case has a higher value than
        'upper case.
        'Returns:
        '   The position of the combo box.
        '   -1 on any error

        Dim Found As Integer
        Dim I As Integer

        Try
            Found = Comb.FindStringExact(Txt)
            If Found < 0 Then Found = Comb.FindString(Txt)
            If Found < 0 Then
                Found = 0
                For I = 0 To Comb.Items.Count - 1
                    If Comb.Items(I).ToString.StartsWith(Txt) Then
                        Found = I
                        Exit For
                    End If
                Next
            End If
            If Found < Comb.Items.Count Then
                Comb.SelectedIndex = Found
                PositionCombo = Comb.SelectedIndex      'Has triggered selected item to change, if needed.
                Return Found
            Else
                Return -1
            End If
        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Replaces occurrences of cS in V with Chr(B), at most five per call, searching again from the
    ''' start after each change. The tail after a match is taken from two characters past the match
    ''' start, so a two-character cS is replaced whole: "AB^MC" with cS "^M" and B 13 becomes "AB",
    ''' Chr(13), "C".
    ''' </summary>
    Public Sub ReplaceControl(ByRef V As String, cS As String, B As Integer)
        '
        'Replace any chars <cS>, with CHR(B)
        '
        Dim I As Integer
        Dim C As Integer
        Dim E As String
        C = 0
        E = ""
        I = InStr(V, cS)
        Do While (I > 0 And C < 5)
            C = C + 1
            Try
                If V.Length > I Then
                    E = Right(V, V.Length - (I + 1))
                Else
                    E = ""
                End If
                V = Left(V, I - 1) & Chr(B) & E
                I = InStr(V, cS)
            Catch ex As Exception
                I = 0
            End Try
        Loop
    End Sub

    ''' <summary>
    ''' Stores the entry in the first free slot, scanning from slot 1. When slots 1 to 199 are all
    ''' taken the scan stops at 200 and that slot is written whether or not it is free, so a full
    ''' queue overwrites its last entry rather than growing. An empty command is ignored. QueueSize
    ''' shows the slot index used, which equals the number of queued entries when the queue has no
    ''' gaps.
    ''' </summary>
    Public Sub PutInCommandQueue(Comd As String, Parm As String)

        'Puts the command and its associated parm into the response queue.
        '
        Dim I As Integer

        I = 1
        If Comd.Count = 0 Then
            Exit Sub
        End If

        Do Until (Not (CommandQueue(I).EntryInQueue)) Or I >= maxQUEUE
            I = I + 1
        Loop

        Manager.QueueSize.Text = Str(I)

        CommandQueue(I).EntryInQueue = True
        CommandQueue(I).CommandToSend = Comd
        CommandQueue(I).ParameterToSend = Parm
    End Sub

    ''' <summary>
    ''' Resets each slot's flag, command, parameter and status and shows a size of 0; the queue's
    ''' slots are numbered from 1, and index 0 is not touched here.
    ''' </summary>
    Public Sub FlushQueue()
        '
        'Reads through the command queue, and flushes all entries.
        '
        Dim I As Integer
        I = 1
        Do Until I > maxQUEUE
            CommandQueue(I).EntryInQueue = False
            CommandQueue(I).CommandToSend = ""
            CommandQueue(I).ParameterToSend = ""
            CommandQueue(I).Status = RadioResponses.NothingYet
            I = I + 1
        Loop
        Manager.QueueSize.Text = Str(0)
    End Sub

    ''' <summary>
    ''' Drops slot 1 by moving every later slot down one place, then blanks slot 200. LastWaiting
    ''' ends as the highest slot still holding an entry, which for a gap-free queue is the remaining
    ''' count, or 0 when the queue is now empty.
    ''' </summary>
    Public Sub RemovedFromQueue()
        '
        ' Moves all items in the queue up one.
        '
        Dim I As Integer
        Dim LastWaiting As Integer
        I = 1
        Do Until I >= maxQUEUE
            CommandQueue(I) = CommandQueue(I + 1)
            If CommandQueue(I).EntryInQueue Then LastWaiting = I
            I = I + 1
        Loop
        CommandQueue(maxQUEUE).EntryInQueue = False
        CommandQueue(maxQUEUE).CommandToSend = ""
        CommandQueue(maxQUEUE).ParameterToSend = ""
        CommandQueue(maxQUEUE).Status = RadioResponses.NothingYet
        Manager.QueueSize.Text = Str(LastWaiting)
    End Sub
    ''' <summary>
    ''' Resets the reply state and blanks Lines(0) through Lines(200), so the parsers, which read
    ''' Lines(1) to Lines(TotalLines), see only the reply to the next command.
    ''' </summary>
    Public Sub ClearMyComData()
        '
        'This procedure is used to clear the fields before a new
        'command is sent.
        '
        Dim I As Integer
        CurrentCommand.InputBytes = ""
        CurrentCommand.TotalLines = 0
        CurrentCommand.TotalBytes = 0
        CurrentCommand.CommandSent = ""
        CurrentCommand.AbortOnErr = False
        CurrentCommand.GotEOL = False
        CurrentCommand.GotRPR = False
        CurrentCommand.Response = RadioResponses.NothingYet
        CurrentCommand.GotPASSprompt = False
        For I = 0 To maxCOMMANDLINES
            Lines(I) = ""
        Next
    End Sub

    Public Sub ParseRepeaterTable()
        '
        'Parses all lines in the Lines array, and places those identifying a repeater
        'entry into the Repeater Entry list, or displaying them on the screen.
        '
        Dim I As Integer
        Dim J As Integer
        Dim X As Integer
        Dim Lng As Integer
        Dim Q As String
        Dim RepeatNum As Integer

        I = CurrentCommand.TotalLines
        If (I < maxCOMMANDLINES) Then
            For J = 1 To I
                Lng = Len(Lines(J))
                Lines(J) = UCase(Trim(Lines(J)))
                X = InStr(Lines(J), "ENTRY")
                If X > 0 Then
                    RepeatNum = Val(GetWordInString(Lines(J), 2))
                    ' Str puts a leading space before a non-negative number, so X is the position
                    ' of that space and skipping X + 2 characters starts the tail after the
                    ' number. Example: "ENTRY 3 1234 FFFF 5678 FFFF" gives X = 6 and a tail of 27
                    ' - 6 - 2 = 19 characters, "1234 FFFF 5678 FFFF".
                    X = InStr(Lines(J), Str(RepeatNum))
                    If Len(Lines(J)) > (X + 2) Then
                        Q = Right(Lines(J), Len(Lines(J)) - X - 2)
                        ParseRepeaterEntry(RepeatNum, Q)
                    End If
                End If
            Next J
        End If

    End Sub

    ''' <summary>
    ''' Finds the last line containing "&lt;RPR&gt;" and the last containing "&lt;/RPR&gt;"; when
    ''' the opening tag comes first, the next line is read as "FROM=n" into FromID and the line
    ''' after that, cut before any "&lt;/RPR&gt;", becomes RPRtext. Example: lines "&lt;RPR&gt;",
    ''' "FROM=12", "HELLO&lt;/RPR&gt;" give FromID 12 and RPRtext "HELLO". Lines are uppercased in
    ''' place, so the text comes back in upper case. With no such pair, or both tags on one line,
    ''' FromID and RPRtext keep what the caller passed.
    ''' </summary>
    Public Sub ParseRPRresponse(ByRef FromID As Integer, ByRef RPRtext As String)
        '
        ' This sub looks for the <RPR> records in the Lines[] responses,
        ' and extracts the response if it is from the ID specified in FromID

        Dim I As Integer
        Dim X As Integer
        Dim J As Integer
        Dim Lng As Integer
        Dim Q As String
        Dim RepeatNum As Integer
        Dim LineCount As Integer
        Dim FromLine As Integer
        Dim ToLine As Integer
        FromLine = -1
        ToLine = -1
        I = CurrentCommand.TotalLines
        If (I < maxCOMMANDLINES) Then
            For J = 1 To I
                Lng = Len(Lines(J))
                Lines(J) = UCase(Trim(Lines(J)))
                If InStr(Lines(J), "<RPR>") > 0 Then
                    FromLine = J
                End If
                If InStr(Lines(J), "</RPR>") > 0 Then
                    ToLine = J
                End If
            Next J
            If FromLine < ToLine And FromLine >= 0 Then
                LineCount = FromLine + 1
                Q = Lines(LineCount)
                If InStr(Q, "FROM=") > 0 Then
                    Try
                        ' Everything after the first "=" is converted to a 16-bit integer; text
                        ' that is not a number or does not fit leaves FromID unchanged.
                        FromID = Convert.ToInt16(Right(Q, Q.Length - InStr(Q, "=")))
                    Catch ex As Exception

                    End Try
                End If
                LineCount = LineCount + 1
                If LineCount <= ToLine Then
                    Q = Lines(LineCount)
                    X = InStr(Q, "</RPR>")
                    If X > 0 Then
                        Try
                            ' When "</RPR>" starts the line, Left with a length of 0 gives an
                            ' empty text.
                            If X < Q.Length Then
                                Q = Left(Q, X - 1)
                            Else
                                Q = ""
                            End If

                        Catch ex As Exception
                            Q = ""
                        End Try
                    End If
                End If
                RPRtext = Q
            End If
        End If
    End Sub

    ''' <summary>
    ''' Takes words 1 to 4 of the entry as FromID, FromMask, ToID and ToMask, uppercases them,
    ''' left-pads each with zeros and keeps the last four characters, then writes them into the
    ''' Entrynum-th table row, counting from 1. Example: "12 ff 5678 FFFF" gives FromID "0012" and
    ''' FromMask "00FF". Entry numbers outside 1 to TotalRepeaterEntries, or a radio without a
    ''' repeater table, leave the table untouched.
    ''' </summary>
    Public Sub ParseRepeaterEntry(Entrynum As Integer, Entry As String)
        '
        'Parses the string <entry> into the repeater Entrynum (1,2,3,4,5...)
        '
        Dim ToID As String
        Dim ToMask As String
        Dim FromID As String
        Dim FromMask As String

        ToID = UCase(GetWordInString(Entry, 3))
        ToMask = UCase(GetWordInString(Entry, 4))
        FromID = UCase(GetWordInString(Entry, 1))
        FromMask = UCase(GetWordInString(Entry, 2))

        If Entrynum >= 1 And Entrynum <= TotalRepeaterEntries Then
            ToID = Right("0000" & Trim(ToID), 4)
            FromID = Right("0000" & Trim(FromID), 4)
            ToMask = Right("0000" & Trim(ToMask), 4)
            FromMask = Right("0000" & Trim(FromMask), 4)
            Dim Ent As RepeaterTableLine
            Dim I As Integer

            If CurrentRadio.Repeater IsNot Nothing Then
                If CurrentRadio.Repeater.TableEntries IsNot Nothing Then
                    I = 1
                    For Each Ent In CurrentRadio.Repeater.TableEntries
                        If I = Entrynum Then
                            Ent.FromID = FromID
                            Ent.FromMask = FromMask
                            Ent.ToID = ToID
                            Ent.ToMask = ToMask
                        End If
                        I = I + 1
                    Next
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' Answers True only when repeating is enabled and either RepeaterDelay is above 0, SingleHop
    ''' is on, or any table field differs from "0000". A mask digit of 0 is a wildcard in
    ''' MakeRepeaterEntry, so a table of all "0000" is the repeat-everything case. Disabled
    ''' repeating, a missing table or any exception gives False.
    ''' </summary>
    Public Function IsExpertRepeater() As Boolean
        'Returns TRUE if the repeater list has anything other than
        '   ************ to ************
        '   Or if one of the "Expert" repeater phrases is enabled:
        ' On the Gx series:
        '   RP Time1, SINGLE HOP, DELAY, TIME2

        Dim Ent As RepeaterTableLine
        Dim I As Integer

        Try
            If CurrentRadio.Repeater IsNot Nothing Then
                If CurrentRadio.Repeater.TableEntries IsNot Nothing Then
                    If Not CurrentRadio.RepeterEnabled.Value Then
                        Return False
                    End If


                    If CurrentRadio.RepeaterDelay.Value > 0 Then
                        Return True
                    End If

                    If CurrentRadio.SingleHop.Value = True Then
                        Return True
                    End If

                    I = 1
                    For Each Ent In CurrentRadio.Repeater.TableEntries
                        If Ent.FromID <> "0000" Then
                            Return True
                        End If
                        If Ent.FromMask <> "0000" Then
                            Return True
                        End If
                        If Ent.ToID <> "0000" Then
                            Return True
                        End If
                        If Ent.ToMask <> "0000" Then
                            Return True
                        End If
                    Next
                End If
            End If
        Catch ex As Exception

        End Try
        Return False

    End Function

    ''' <summary>
    ''' Pads ID and Mask on the left with zeros to four characters and replaces each ID digit whose
    ''' mask digit is "0" with "*". Example: ID "12AB" with Mask "FF00" gives "12**", and ID "7"
    ''' with Mask "F" gives "***7". Only a literal "0" in the mask makes a wildcard.
    ''' </summary>
    Public Function MakeRepeaterEntry(ID As String, Mask As String) As String
        'Generates the proper string consisting of the ID, but if the mask
        'is 0, replace with *.
        Dim Q As String
        Dim R As String
        Dim I As Integer
        Q = ""
        R = ""
        Try
            ID = Right("0000" & Trim(ID), 4)
            Mask = Right("0000" & Trim(Mask), 4)
            Q = ""
            For I = 1 To 4
                R = Mid(ID, I, 1)
                If (Mid(Mask, I, 1) = "0") Then R = "*"
                Q = Q & R
            Next I
        Catch ex As Exception

        End Try
        Return Q
    End Function

    ''' <summary>
    ''' Looks in each reply line for "CH", reads the two characters after it with Val as the channel
    ''' number, and looks that channel up through GetFrequency. On a found channel the text after
    ''' "TX=" or "RX=" to the end of the line becomes that frequency: a value with a decimal point
    ''' is stored as written, one without is divided by 1,000,000. Example: "CH01 TX=450125000"
    ''' gives channel 1 and TXfreq 450.125. Each update marks Bandwidth UNKNOWN; text that is not
    ''' numeric stores 0. Lines are not uppercased here, so the search is case-sensitive.
    ''' </summary>
    Public Sub ParseFrequencies()
        '
        'Parses all lines in the Lines[] array for Channel frequencies.
        '
        Dim I As Integer
        Dim J As Integer
        Dim X As Integer
        Dim Lng As Integer
        Dim Q As String
        Dim CHnum As Integer
        Dim CH As Frequency

        I = CurrentCommand.TotalLines
        If (I < maxCOMMANDLINES) Then
            For J = 1 To I
                Lng = Len(Lines(J))
                '   Get the CH number so we know which to update.
                X = InStr(Lines(J), "CH")
                If X > 0 Then
                    '   CH found.
                    CHnum = Val(Mid(Lines(J), X + 2, 2))
                    CH = Nothing
                    CurrentRadio.GetFrequency(CHnum, CH)
                    If CH IsNot Nothing Then
                        X = InStr(Lines(J), "TX=")
                        If X > 0 And X < (Lng - 3) And Lng > 6 Then
                            Q = Right(Lines(J), Lng - X - 2)
                            If InStr(Q, ".") > 0 Then
                                CH.TXfreq = StringToDouble(Q)
                            Else
                                CH.TXfreq = (StringToDouble(Q) / 1000000)
                            End If
                            CH.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                        End If
                        X = InStr(Lines(J), "RX=")
                        If X > 0 And X < Lng And Lng > 6 Then
                            Q = Right(Lines(J), Lng - X - 2)
                            If InStr(Q, ".") > 0 Then
                                CH.RXfreq = StringToDouble(Q)
                            Else
                                CH.RXfreq = (StringToDouble(Q) / 1000000)
                            End If
                            CH.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                        End If
                    End If
                End If
            Next J
        End If

    End Sub

    ''' <summary>
    ''' Tests characters in a fixed order: any "0" gives False, otherwise a "1", "T" or "t" gives
    ''' True, and anything else gives False, including Nothing, whose exception is caught. Examples:
    ''' "1" and "True" give True; "10" and "false" give False.
    ''' </summary>
    Public Function IsTrueOrOne(ByRef s As String) As Boolean
        Try
            If s.Contains("0") Then
                Return False
            End If
            If s.Contains("1") Then
                Return True
            End If
            If s.Contains("T") Then
                Return True
            End If
            If s.Contains("t") Then
                Return True
            End If
            If s.Contains("F") Then
                Return False
            End If
            If s.Contains("F") Then
                Return False
            End If
        Catch ex As Exception

        End Try

        Return False
    End Function


    ''' <summary>
    ''' Maps True to 1 and False to 0.
    ''' </summary>
    Public Function IsTrue(V As Boolean) As Integer
        If V Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Creates a new ToolTip in mytip and sets the form's hints. The status line's tip holds
    ''' ErrorLog as it is at this moment, and the RepeatEnable tip is chosen by the current view
    ''' mode, so neither follows later changes unless this runs again.
    ''' </summary>
    Public Sub LoadToolTips()
        '
        'Loads the Tooltips.
        '
        Dim F As Manager
        F = Manager
        mytip = New System.Windows.Forms.ToolTip
        '
        ' Set up the ToolTip text for the object.
        '
        mytip.Active = True
        mytip.SetToolTip(F.StatusTextTop, ErrorLog)
        mytip.SetToolTip(F.OB_OTABaudList, "Preferred Settings: " & vbCr & "Narrow Band: 4800 2L" & vbCr & "Wide Band: 9600 2L")
        mytip.SetToolTip(F.SlotTimeBox, "All radios in your system should have the same SLOTTIME setting.")
        mytip.SetToolTip(F.BCLcheck, "Busy Channel Lock-Out stops the transmitter from keying on a busy channel.")
        mytip.SetToolTip(F.MyIDBox, "The ID of the radio you are configuring.")
        mytip.SetToolTip(F.TOIDbox, "The ID of the other radio this one will send data to.")
        mytip.SetToolTip(F.AddrMask, "The Address Mask. **** causes unit to ignore addresses and receive everything.")
        mytip.SetToolTip(F.IOModeCombo, "The I/O type on the product. Not all versions support all I/O types.")
        mytip.SetToolTip(F.PowerOutputSetting, "Power output setting.  Use a wattmeter to set the desired power level. 100=full power.")
        mytip.SetToolTip(F.SerTimeout, "The no-activity time in milliseconds that will cause the transmitter to key and send data in the radio's buffer.")
        mytip.SetToolTip(F.GPSmode, "The general operation mode for the -GX product.")
        mytip.SetToolTip(F.GroupNum, "Group numbering only supported in firmware C10 and higher.")
        mytip.SetToolTip(F.ChannelNumber, "The channel number of the frequency to use.")
        mytip.SetToolTip(F.RXallButton, "Radio will receive all messages for any ID.")
        mytip.SetToolTip(F.RXmeButton, "Radio will only receive messages sent with a TOID matching this unit's ID.")
        mytip.SetToolTip(F.Serial1BaudList, "The Baud Rate of the RS-232 serial port. This must be configured AFTER the GPS mode is programmed if you want to change it from the default baudrate.")

        mytip.SetToolTip(F.DiscoverButton, "Begin communications with your product.")
        mytip.SetToolTip(F.ReadButton, "Upload into this computer, the configuration settings from your product.")
        mytip.SetToolTip(F.StoreAllBut, "Automatically checks every UPDATE chckbox so all parameters may be stored to the radio.")


        If Manager.MyAppSettings.ViewMode = Manager.viewMODES.BASIC Then
            mytip.SetToolTip(F.RepeatEnable, "Enable this unit to be a repeater. It will re-broadcast everything it receives, regardless of ID.")
        Else
            mytip.SetToolTip(F.RepeatEnable, "Enable this unit to be a repeater. Configure the IDs to repeat in the table below.")
        End If

        F = Nothing
    End Sub

    ''' <summary>
    ''' Turns a displayed repeater ID back into an ID and a mask, the reverse of MakeRepeaterEntry:
    ''' a "*" becomes "0" in both, and any other character is kept in the ID with "F" in the mask.
    ''' Example: "12**" gives Id "1200" and Mask "FF00". Only the first four characters of S are
    ''' read.
    ''' </summary>
    Public Sub ConvertMask(S As Object, ByRef Id As Object, ByRef Mask As Object)
        Mask = ""
        Id = ""
        For I = 1 To 4
            If Mid(S, I, 1) = "*" Then
                Mask = Mask + "0"
                Id = Id + "0"
            Else
                Mask = Mask + "F"
                Id = Id + Mid(S, I, 1)
            End If
        Next I
    End Sub

    Public Function StringToDouble(ByRef s As String) As Double
        '
        'Returns the double value of a string, or 0. If it is not a valid number. or is non-numeric.
        '
        Dim I As Double
        I = 0D
        Try
            If IsNumeric(s) Then
                I = Convert.ToDouble(s)
                Return I
            Else
                Return 0D
            End If
        Catch ex As Exception

        End Try
        Return 0D
    End Function

    ''' <summary>
    ''' Text that IsNumeric accepts but Int32 parsing rejects, such as "1.5" or a value beyond the
    ''' Int32 range, throws in Convert.ToInt32 and comes back as 0, so 0 stands for both zero and
    ''' failure.
    ''' </summary>
    Public Function StringToInt(ByRef s As String) As Integer
        '
        'Returns the integer value of a string, or 0. If it is not a valid integer. or is non-numeric.
        '
        Dim I As Integer
        I = 0
        Try
            If IsNumeric(s) Then
                I = Convert.ToInt32(s)
                Return I
            Else
                Return 0
            End If
        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Uppercases V, replaces each "*" with "0" and keeps the last four characters, left-padded
    ''' with zeros. Example: "a*" becomes "A0" and then "00A0"; "12345" becomes "2345". Empty text
    ''' gives an empty result, and an error such as a Nothing V gives "0000".
    ''' </summary>
    Public Sub MaskToDecimal(ByRef V As String)
        '
        'Takes the hex values from the text box, recobines, and converts to decimal.
        '
        Try
            Dim J As Integer
            Dim Dec As String
            Dec = ""
            If V.Length > 0 Then
                V = V.ToUpper
                'Always forces text to Upper case.
                For J = 1 To V.Length
                    If Mid(V, J, 1) = "*" Then Dec = Dec & "0" Else Dec = Dec & Mid(V, J, 1)
                Next J
                Dec = "0000" & Dec
            Else
                V = ""
            End If
            V = Right(Dec, 4)
        Catch ex As Exception
            V = "0000"
        End Try

    End Sub

    ''' <summary>
    ''' Trims and uppercases S, drops leading zeros while keeping at least one digit, then folds
    ''' each character in as value * 16 + digit, counting characters above "9" from "A" as 10.
    ''' Example: "01f" becomes "1F", giving 1 * 16 + 15 = 31. Nothing or blank input returns -1. S
    ''' is ByRef and comes back trimmed, uppercased and without leading zeros.
    ''' </summary>
    Public Function HexAsciiToInt(ByRef S As String) As Integer
        Dim I As Integer
        Dim J As Integer
        J = 0
        Try
            If S Is Nothing Then Return -1
            S = S.Trim.ToUpper
            If S.Length < 1 Then Return -1
            While Left(S, 1) = "0" And S.Length > 1
                S = Right(S, S.Length - 1)
            End While

            For I = 0 To S.Length - 1
                If Asc(S(I)) > 57 Then
                    J = J * 16 + (Asc((S(I))) - 65) + 10
                Else
                    J = J * 16 + (Asc((S(I))) - 48)
                End If
            Next I

            Return J
        Catch ex As Exception

        End Try
    End Function

    Public Function BinAsciiToInt(ByRef S As String, ByRef RetVal As Integer) As Boolean
        Dim I As Integer
        Dim J As Integer
        J = 0
        BinAsciiToInt = True
        Try
            If S Is Nothing Then Return True
            S = S.Trim.ToUpper
            If S.Length < 1 Then Return True
            While Left(S, 1) = "0" And S.Length > 1
                S = Right(S, S.Length - 1)
            End While

            For I = 0 To S.Length - 1
                If Asc(S(I)) > 49 Then
                    Return False
                Else
                    J = J * 2 + (Asc((S(I))) - 48)
                End If
            Next I
            RetVal = J
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Val reads the "&amp;H"-prefixed text as a hexadecimal number, so "1F" gives 31. HexValue is
    ''' ByRef and comes back trimmed.
    ''' </summary>
    Public Function HexToDec(ByRef HexValue As String) As Integer
        '
        'Converts from hex ASCII to its numeric value
        '
        Dim A As Integer
        Try
            HexValue = Trim(HexValue)
            A = Val("&H" & HexValue & "&")
            Return A
        Catch ex As Exception
            Return -1
        End Try

    End Function

    ''' <summary>
    ''' Peels ival into bytes from the low end with Mod 256 and integer division by 256, putting
    ''' each byte's Hex text in front, so 255 gives "FF" and 0 gives "0".
    ''' </summary>
    Public Function IntToHex(ival As Integer) As String
        'Converts all the way down to a byte length.
        Dim B As Byte
        Dim I As Integer
        Dim J As String
        J = ""
        Dim Q As Integer

        If ival = 0 Then
            Return "0"
        Else

            Try
                While (ival <> 0)
                    I = ival Mod 256
                    B = I
                    ival = ival \ 256
                    J = Hex(B) & J
                End While
            Catch ex As Exception

            End Try

            Return J
        End If

    End Function

    ''' <summary>
    ''' The same byte loop, but each byte is written as two digits and the result is then
    ''' left-padded with "0" to at least Bytes characters, counting characters rather than bytes.
    ''' Example: 266 with Bytes 6 gives bytes 0A and 01, then "010A", then "00010A".
    ''' </summary>
    Public Function IntToHex(ival As Integer, Bytes As Integer) As String
        '
        'A FULL Integer (full 2,4 or 8 bytes)  to a string of hex characters, left padded with zeros to at least Bytes characters
        '
        Dim B As Byte
        Dim I As Integer
        Dim J As String
        Dim E As String
        J = ""
        E = ""
        Dim Q As Integer

        If ival = 0 Then
            Return "0".PadLeft(Math.Max(Bytes, 1), "0"c)
        Else
            Try
                While (ival <> 0)
                    I = ival Mod 256
                    B = I
                    ival = ival \ 256
                    E = Hex(B)
                    If E.Length = 1 Then E = "0" & E
                    J = E & J
                End While
                While J.Length < Bytes
                    J = "0" & J
                End While
            Catch ex As Exception

            End Try
            Return J
        End If

    End Function

    ''' <summary>
    ''' Hex converts the whole value at once, and one "0" is added in front when the length is odd,
    ''' so the text always holds whole bytes. Example: 266 gives "10A" and then "010A"; 0 gives
    ''' "00". A negative ival comes out as its 32-bit two's complement, so -1 gives "FFFFFFFF".
    ''' </summary>
    Public Function UnsignedIntToHex(ival As Integer) As String
        'Converts from an int to a hex ASCII string.
        Dim J As String
        Dim E As String

        J = ""
        If ival = 0 Then
            Return "00"
        End If
        J = Hex(ival)
        If J.Trim.Length = 0 Then J = "00"
        While (J.Trim.Length Mod 2) <> 0
            J = "0" + J.Trim
        End While

        Return J

    End Function

    ''' <summary>
    ''' Convert.ToString with base 2 gives the digits with no leading zeros, so 5 gives "101"; a
    ''' negative ival gives its 32-bit two's complement pattern.
    ''' </summary>
    Public Function IntToBinary(ival As Integer) As String
        '
        'Generates a string with the variable converted to a binary string.
        '
        Dim J As String
        J = ""
        If ival = 0 Then
            Return "0"
        Else
            Try
                J = Convert.ToString(ival, 2)
            Catch ex As Exception

            End Try
            Return J
        End If
    End Function

    ''' <summary>
    ''' Keeps only hex digits and "*" after uppercasing, then returns the last four, left-padded
    ''' with "0". Example: "a1-z" keeps "A1" and returns "00A1"; "12345" returns "2345".
    ''' </summary>
    Public Function ForceHexString(S As String) As String
        Dim I As Integer
        Dim J As String
        Dim V As Char
        J = ""
        For I = 1 To Len(S)
            V = Mid(S, I, 1)
            V = UCase(V)
            If InStr("0123456789ABCDEF*", V) > 0 Then J = J & V
        Next I
        J = Right("0000" & J, 4)
        ForceHexString = J
    End Function

    ''' <summary>
    ''' Returns the path up to and including its last backslash, so "dir\radio.ini" gives "dir\"; a
    ''' name without a backslash gives an empty string.
    ''' </summary>
    Public Function GetDirName(Fname) As String
        '
        'Returns the directory name of the path passed.
        '
        Dim I As Integer
        I = InStrRev(Fname, "\")
        GetDirName = Left(Fname, I)
    End Function
    ''' <summary>
    ''' Dir returns the first matching file name or an empty string, so a wildcard pattern counts as
    ''' existing when any file matches. A Nothing name returns the default False.
    ''' </summary>
    Public Function FileExists(ByRef fn As String) As Boolean
        '
        ' Tests whether a file exists.
        '
        Dim pos As String
        If Not fn Is Nothing Then
            pos = Dir(fn)
            If pos = "" Then
                Return False
            Else
                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Only exactly 1 gives True; 2 or -1 give False.
    ''' </summary>
    Public Function IsOne(I As Integer) As Boolean
        If I = 1 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Checks the version shown in VersionBox against MinVer. Every feature counts as supported
    ''' while the comm pipe is not connected, while VersionBox is blank, or when MinVer is blank. An
    ''' exception, such as one from a Nothing MinVer, gives False, so callers treat that feature as
    ''' unsupported.
    ''' </summary>
    Public Function VersionIsAtLeast(MinVer As String) As Boolean
        '
        '   Returns TRUE if the firmware version is at least as new as minVer.
        '   Returns FALSE if an older version.
        Dim Ver As String
        Try
            If Not Manager.MyCommPipe.Connected Then
                Return True     'Assume the radio is new- until we overlay the old INI file over
                'the new pkl file.
            End If

            Ver = Trim(UCase(Manager.VersionBox.Text))
            If Ver.Trim.Length = 0 Then
                'Unknown current version. Can use all features for this radio.
                Return True
            End If

            If MinVer.Trim.Length = 0 Then
                'Unknown min version.  All versions are OK.
                Return True
            End If

            Return VersionIsAtLeast(Ver, MinVer)
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Compares versions shaped as a letter followed by a number: letters first, and the numbers
    ''' only when the letters match. Example: "C12" against "C10" gives True, "B99" against "C10"
    ''' gives False, and "D1" against "C10" gives True. If either string is shorter than two
    ''' characters the result stays True. MinVer is ByRef and comes back trimmed and uppercased,
    ''' while CheckedVer is compared as passed, so its case matters. Val stops at the first
    ''' non-digit, so "C10A" counts as 10.
    ''' </summary>
    Public Function VersionIsAtLeast(ByRef CheckedVer As String, ByRef MinVer As String) As Boolean

        Dim CheckedLetter As Char
        Dim MinVerLetter As Char
        Dim CheckedNum As Integer
        Dim MinVerNum As Integer


        If Not Manager.MyCommPipe.Connected Then
            Return True     'Assume the radio is new- until we overlay the old INI file over
            'the new pkl file.
        End If

        MinVer = Trim(MinVer.ToUpper)

        VersionIsAtLeast = True

        If Len(MinVer) > 1 And Len(CheckedVer) > 1 Then
            CheckedLetter = Left(CheckedVer, 1)
            MinVerLetter = Left(MinVer, 1)
            Try
                CheckedNum = Val(Right(CheckedVer, Len(CheckedVer) - 1))
            Catch ex As Exception
                CheckedNum = 99
                CheckedLetter = "Z"

            End Try

            Try
                MinVerNum = Val(Right(MinVer, Len(MinVer) - 1))
            Catch ex As Exception
                MinVerNum = 0
            End Try
            '
            '   Return true if the checked version is at least the minimum version (no older)
            '
            If CheckedLetter > MinVerLetter Then
                Return True
            ElseIf ((CheckedLetter = MinVerLetter) And (CheckedNum >= MinVerNum)) Then
                Return True
            Else
                Return False
            End If
        End If

    End Function

    ''' <summary>
    ''' Trims and uppercases HexText in place, then collects hex digits two at a time and converts
    ''' each pair through HexAsciiToInt. The result is False for Nothing, or when any character,
    ''' spaces included, is not a hex digit.
    ''' </summary>
    Private Function HexTextToInteger(ByRef HexText As String, ByRef IntVal As Integer) As Boolean
        '
        'Converts from the STRING of Hex ASCII bytes to the string equivalmnets.
        'If it cannot convert everything- such as a byte is invalid- then FALSE is
        'returned.  (e.g. a byte must be terminated with a space before the next
        'entry.
        '   The Hexvalue must be the string of ASCII characters "0BA37C2DE04FB"(e.g.)
        '
        Dim I As Integer
        Dim C As Char
        Dim Csave As String
        Dim V As String
        Dim HexVal As Integer
        Dim J As Integer
        Csave = ""
        V = ""
        HexVal = 0

        HexTextToInteger = True

        If HexText Is Nothing Then
            Return False
        End If

        HexText = HexText.Trim.ToUpper

        Try
            For I = 0 To HexText.Length - 1
                Csave = HexText(I)
                If InStr("0123456789ABCDEF", Csave) > 0 Then
                    V = V & Csave
                    If V.Length > 0 And (Not HexTextToInteger Or I = HexText.Length - 1 Or V.Length = 2) Then
                        HexVal = HexAsciiToInt(V)
                        If HexVal >= 0 And HexVal <= 255 Then
                            'Assure that it is a number from 0-255
                            C = Chr(HexVal)
                            J = J + 1
                        End If
                        V = ""
                    End If
                Else
                    HexTextToInteger = False            'Something besides valid hex digit
                End If
            Next I
        Catch ex As Exception

        End Try

        Return HexTextToInteger
    End Function

End Module
