#Region " Imports "

Imports System.Runtime.InteropServices
Imports Microsoft.Win32.SafeHandles
Imports System.Threading
Imports System.Collections
Imports System.Math
Imports System.Drawing
Imports System.Dynamic
Imports OfficeOpenXml

#End Region ' Imports

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Applies one command reply from the radio to the settings screen and to CurrentRadio. The
    ''' command name picks a branch, and the reply text is first reduced to shared values that the
    ''' branches read: the trimmed text, its length, a numeric value, a 0/1 flag and a leading
    ''' digit. Returns False when no radio is loaded or the command is blank. Otherwise it returns
    ''' True once dispatch finishes, whether or not the command was recognised.
    ''' </summary>
    Public Function ProcessACommand(ByVal Cmd As String, ByVal ParmS As String) As Boolean
        'breaks down the command into 1 to several parameters. then simulates the save of an object if possible. 
        Dim Indx As Integer
        Dim prevTabID As Int32
        Dim Worked As Boolean = True
        Dim Parm0 As String = ""
        Dim Parm1 As String = ""

        ' Every branch reads or writes CurrentRadio, so nothing is done without one. After a MODEL
        ' reply that yields Nothing, later calls stop here.
        If CurrentRadio Is Nothing Then Return False
        ' Upper-casing lets replies match the case labels in whatever case the radio sends them.
        ' The two labels taken from the radio model are upper-cased as well.
        Cmd = UCase(Trim(Cmd))
        If Cmd.Count = 0 Then Return False
        Dim parmList As New ArrayList

        ' Only the first parsed parameter feeds the numeric value below. An empty parse leaves
        ' Parm0 and Parm1 empty, so both numeric conversions fall to 0.
        parmList = ParseCSVspace(ParmS)
        If parmList.Count > 0 Then
            Parm0 = parmList(0)
            Parm0 = Parm0.Trim
            Worked = True
            If parmList.Count > 1 Then
                Parm1 = parmList(0)
                Parm1 = Parm0.Trim
            End If
        Else
            ParmS = Trim(ParmS)
            Worked = True

        End If
        'assign the value...
        ParmS = Trim(ParmS)

        Worked = True

        Dim bValue As Boolean
        ' The flag is True only when the text reads as the number 1. "1" gives True and "0" or "2"
        ' gives False. Because Val reads a leading number, "1 x" also gives True.
        If Val(ParmS) = 1 Then
            bValue = True
        Else
            bValue = False
        End If
        Dim intvalue As Int32 = 0
        Dim lenparm As Int32 = 0

        ' An empty reply forces all derived values to 0. Most branches below check lenparm before
        ' touching a control, so such a reply leaves those controls unchanged.
        If Len(ParmS) > 0 Then

            ' IsNumeric guards Val, so text such as "W" gives 0 rather than a partial number.
            If IsNumeric(Parm0) Then
                intvalue = Val(Parm0)
            Else
                intvalue = 0
            End If
            If IsNumeric(Parm1) Then
                Indx = Val(Parm1)
            Else
                Indx = 0
            End If
            lenparm = Len(ParmS)
            ' Only the first character counts: a reply "2 0 5 10" gives 2, which the ATX branch
            ' uses as the repeater table number.
            prevTabID = Val(Mid(ParmS, 1, 1))
        Else
            intvalue = 0
            prevTabID = 0
            lenparm = 0

        End If

        ' The count is taken before dispatch, so unknown and ignored commands are counted too.
        CommandCount += 1
        ' Select Case runs the first matching label only. The band and bandwidth labels come from
        ' the loaded radio model, so they lose to any literal above them with the same text and
        ' win over any below.
        Select Case Cmd
            Case "MODEL"
                Try
                    ' The reply names a model, and the object returned replaces CurrentRadio
                    ' before the feature tabs are rebuilt from it. If GetRadioModel throws,
                    ' CurrentRadio keeps its old value; any exception here is swallowed.
                    CurrentRadio = GetRadioModel(ParmS)
                    If CurrentRadio IsNot Nothing Then
                        BuildFeatureTabs(CurrentRadio)
                    End If
                Catch ex As Exception

                End Try

            Case CurrentRadio.BANDRange.Command.ToUpper
                If lenparm > 0 Then
                    BandBox.Enabled = True
                    BandBox.Visible = True
                    BandLabel.Enabled = True
                    BandLabel.Visible = True
                    ' The reply is space-separated words: band name, lower frequency and upper
                    ' frequency in MHz. Passing each frequency through Convert.ToSingle and back
                    ' to text normalises it, so "450.000" is stored as "450". A word that is not a
                    ' number makes Convert.ToSingle throw out of this method.
                    BandBox.Text = GetWordInString(ParmS, 1)
                    CurrentRadio.LowerBandFreq.Value = Convert.ToSingle(GetWordInString(ParmS, 2), System.Globalization.CultureInfo.InvariantCulture).ToString
                    CurrentRadio.UpperBandFreq.Value = Convert.ToSingle(GetWordInString(ParmS, 3), System.Globalization.CultureInfo.InvariantCulture).ToString
                    FreqRangeText.Text = "Band: " & CurrentRadio.LowerBandFreq.Value & "MHz - " & CurrentRadio.UpperBandFreq.Value & "MHz"
                    FreqRangeText.ForeColor = Color.Black
                    BandFreqLabel.Enabled = True
                    BandFreqLabel.Visible = True
                    BandFreqLabel.Text = CurrentRadio.LowerBandFreq.Value & "-" & CurrentRadio.UpperBandFreq.Value
                Else
                    ' An empty reply only disables the band controls and hides the range label;
                    ' the stored frequencies keep their old values.
                    BandBox.Enabled = False
                    BandLabel.Enabled = False
                    BandFreqLabel.Visible = False
                End If

            Case "PING"
                Dim FromUnit As Int32 = 0
                Dim SignalString As String = ""
                ' The reply text is not used here. The sender number and signal level shown come
                ' from the two values handed to ParseRPRresponse.
                ParseRPRresponse(FromUnit, SignalString)

                PingResult.Visible = True
                PingResult.Text = "OK. From " & FromUnit.ToString & " (" & SignalString & "dBm)"

            Case "ATSL"
                If lenparm > 0 Then
                    SerialBox.Text = ParmS
                    CurrentRadio.SerialNumber.Value = ParmS
                Else
                    ' "??" and -1 mark a serial number the radio did not report.
                    SerialBox.Text = "??"
                    CurrentRadio.SerialNumber.Value = -1
                End If


            Case CurrentRadio.CommandIFBW.ToUpper
                If lenparm > 0 Then
                    Dim fr As Frequency = Nothing
                    CurrentRadio.GetFrequency(fr)
                    If fr IsNot Nothing Then
                        ' Only the exact replies "W" and "N" change the bandwidth. Any other text,
                        ' or no current frequency, leaves it as it was.
                        If ParmS = "W" Then
                            fr.Bandwidth = Frequency.BANDWIDTHTYPES.WIDE
                        End If
                        If ParmS = "N" Then
                            fr.Bandwidth = Frequency.BANDWIDTHTYPES.NARROW
                        End If

                    End If

                End If

            Case "ATSM"
                ' This runs even on an empty reply, which stores "0".
                CurrentRadio.SleepModes.ChangeValue(intvalue.ToString)
            Case "ATVR"
                If lenparm > 0 Then
                    VersionBox.Text = ParmS
                    CurrentRadio.FirmwareVersion.Value = ParmS.Trim
                Else
                    VersionBox.Text = ""
                    CurrentRadio.FirmwareVersion.Value = ""
                End If
            Case "ATHP"  ' SET THE HOP TABLE
                If lenparm > 0 Then
                    ' The channel goes to both the screen control and the model.
                    ChannelNumber.Value = intvalue
                    CurrentRadio.Channel.Value = intvalue
                End If
            Case "ATBD"  'SET BAUD RATE
                If lenparm > 0 Then
                    ' The reply is an index into the baud list, not a rate. An empty reply selects
                    ' the first entry.
                    Serial1BaudList.SelectedIndex = intvalue

                Else
                    Serial1BaudList.SelectedIndex = 0
                End If
            Case "ATR2"  'SET BAUD RATE
                ' VB's And evaluates both sides. The branch needs the index within the list size
                ' and a non-empty reply.
                If intvalue <= OB_OTABaudList.Items.Count And lenparm > 0 Then
                    If CurrentRadio.OTAbaud IsNot Nothing Then
                        CurrentRadio.OTAbaud.ChangeValue(intvalue)
                        ' The combo is positioned by the description text of the over-the-air baud
                        ' setting, not by index.
                        PositionCombo(OB_OTABaudList, CurrentRadio.OTAbaud.Descr)
                    End If
                Else

                End If
            Case "ATBC"  'SET NOISE on/OFF
                If lenparm > 0 Then
                    BCLcheck.Checked = bValue
                End If
            Case "ATCH"  'SET HARDWARE flow on/off
                If lenparm > 0 Then
                    HW_Flow_Control.Checked = bValue
                End If
            Case "ATNS"  'SET STOP BITS
                If lenparm > 0 Then
                    StopBitsUD.Value = intvalue
                End If
            Case "ATND"  'SET DATA BITS
                ' NumericUpDown.Value throws when set outside Minimum..Maximum, so out-of-range
                ' replies are dropped here instead of raising.
                If lenparm > 0 And intvalue >= NumDataBits.Minimum And intvalue <= NumDataBits.Maximum Then
                    NumDataBits.Value = intvalue
                End If
            Case "ATGP"
                If lenparm > 0 And intvalue >= GroupNum.Minimum And intvalue <= GroupNum.Maximum Then
                    GroupNum.Value = intvalue
                End If
            Case "ATNB"
                If lenparm > 0 Then
                    If intvalue < ComParity.Items.Count Then
                        ComParity.SelectedIndex = intvalue
                    End If
                    ' The model takes the reply too: a combo already showing it raises no change.
                    CurrentRadio.ComPorts(0).Parity.ChangeValue(ParmS)
                End If
            Case "ATF"  ' download HOPING frequency
                If lenparm > 0 Then
                    ' The frequency list is read by ParseFrequencies, not taken from ParmS here.
                    ParseFrequencies()
                End If
                Indx = CurrentRadio.Channels.Count

            Case "ATMY"  ' this is the portable ID

                If lenparm > 0 Then
                    ' The portable ID is mirrored into both ID boxes and stored on the model.
                    MyIDBox.Text = ParmS
                    UnitIdText.Text = MyIDBox.Text
                    CurrentRadio.MyID.Value = ParmS

                End If


            Case "SLOTNUM" 'NUMBER of slots
                ' The bounds are fixed: slot number 1 to 9999, slot quantity 1 to 99. Zero or
                ' non-numeric replies are ignored.
                If lenparm > 0 And intvalue > 0 And intvalue <= 9999 Then
                    SlotNumber.Value = intvalue
                End If
            Case "SLOTQTY"
                If lenparm > 0 And intvalue > 0 And intvalue <= 99 Then
                    SlotQty.Value = intvalue
                End If
            Case "ATDT" ' teh TOID

                If lenparm > 0 Then
                    ' ATDT only updates the box. TOID below also stores the value on the model.
                    TOIDbox.Text = ParmS
                End If
            Case "ATMK" 'ID mask

                If lenparm > 0 Then

                    ' The box shows the mask as MakeMask formats it, while the model keeps the raw
                    ' reply text.
                    AddrMask.Text = MakeMask(ParmS)
                    CurrentRadio.IDMask.Value = ParmS

                End If
            Case "TOID"

                If lenparm > 0 Then
                    CurrentRadio.TOID.Value = ParmS
                    TOIDbox.Text = ParmS


                End If

            Case "ATX"  ' download a repeater sched record
                ' A one-line reply carries the table number as its first character, so "2 0 5 10"
                ' sends table 2 the text "0 5 10". Multi-line or empty replies go to
                ' ParseRepeaterTable instead.
                If lenparm > 0 And (CurrentCommand.TotalLines < 2) Then
                    ParmS = Trim(Microsoft.VisualBasic.Right(ParmS, Len(ParmS) - 1))
                    ParseRepeaterEntry(prevTabID, ParmS)
                Else
                    ParseRepeaterTable()
                End If
                ' A schedule that IsExpertRepeater reports as expert moves a basic view to expert
                ' mode. An expert view is never switched back here.
                If MyAppSettings.ViewMode = viewMODES.BASIC And IsExpertRepeater() Then
                    MyAppSettings.ViewMode = viewMODES.EXPERT
                End If

            Case "ATX1"  ' download a repeater sched record
                ' The table number is fixed by the command, so the whole reply is the entry.
                If lenparm > 0 Then ParseRepeaterEntry(1, ParmS)

            Case "ATX2"  ' download a repeater sched record
                If lenparm > 0 Then ParseRepeaterEntry(2, ParmS)

            Case "ATIO"  ' set the IO mode

                ' The upper bound is Count - 1, so the index always falls inside the list.
                If intvalue <= IOModeCombo.Items.Count - 1 And lenparm > 0 Then
                    IOModeCombo.SelectedIndex = intvalue
                End If
                ' The model takes the reply too: a combo already showing it raises no change.
                CurrentRadio.ComPorts(0).IOmode.ChangeValue(ParmS)

            Case "ATXR"  ' set the repeater mode on or off
                If lenparm > 0 Then
                    If CurrentRadio.Repeater IsNot Nothing Then
                        CurrentRadio.Repeater.Enabled = bValue
                    End If
                End If

            ' ATL and "+++" are matched only so they do nothing instead of falling through to the
            ' command-list search at the end.
            Case "ATL"
                'ignore...

            Case "ATPO"
                If lenparm > 0 And intvalue >= PowerOutputSetting.Minimum And intvalue <= PowerOutputSetting.Maximum Then
                    PowerOutputSetting.Value = intvalue
                End If
            Case "ATR3"  ' set the serial timeout.
                If lenparm > 0 Then

                    SerTimeout.Value = intvalue

                End If
            Case "ATRV" 'remote ACCESS mode
                If lenparm > 0 Then
                    If CurrentRadio.RemoteAccess IsNot Nothing Then
                        ' The numeric value is stored as its text form; an empty reply changes
                        ' nothing.
                        CurrentRadio.RemoteAccess.Value = intvalue.ToString
                    End If
                End If
            Case "NMEAOUT"
                If lenparm > 0 And (CurrentRadio.GPSfeatures IsNot Nothing) Then
                    CurrentRadio.GPSfeatures.NMEAout.SetBinaryOneValue(bValue)
                End If

            Case "ATTT"
                If lenparm > 0 Then
                    If CurrentRadio.MaxPacketSize IsNot Nothing Then
                        CurrentRadio.MaxPacketSize.Value = intvalue
                    End If
                End If

            Case "STAT3"
                If lenparm > 0 Then
                    CompileDate.Text = ParmS
                End If

            Case "GPS"
                ' This runs even on an empty reply, which selects mode 0. The combo is then
                ' positioned by that mode's description.
                If CurrentRadio.GPSfeatures IsNot Nothing Then
                    CurrentRadio.GPSfeatures.GPSmodes.ChangeValue(intvalue)
                    PositionCombo(GPSmode, CurrentRadio.GPSfeatures.GPSmodes.Descr)
                End If
            Case "MANDOWN"
                If lenparm > 0 Then

                    ManDownTimer.Value = intvalue
                Else
                    ' An empty reply resets the timer to 0 instead of leaving it unchanged.
                    ManDownTimer.Value = 0
                End If

            Case "SLOTTIME"
                If lenparm > 0 Then
                    ' The slot time is stored on both the screen and the TDMA settings, and only
                    ' when it lies inside the control's range.
                    If intvalue >= SlotTimeBox.Minimum And intvalue <= SlotTimeBox.Maximum Then

                        SlotTimeBox.Value = intvalue
                        If CurrentRadio.TDMAsettings IsNot Nothing Then
                            CurrentRadio.TDMAsettings.SlotTime.Value = intvalue
                        End If
                    End If

                End If

            Case "NMEARATE"
                If lenparm > 0 Then
                    If intvalue >= NMEArateUD.Minimum And intvalue <= NMEArateUD.Maximum Then
                        NMEArateUD.Value = intvalue
                    End If
                End If

            Case "DATAMUTE"
                If lenparm > 0 Then
                    DataMuteCheck.Checked = bValue
                End If

            Case "TDMATIME"
                If lenparm > 0 Then
                    FrameTime.Value = intvalue
                End If
            Case "TXRATE"

                If lenparm > 0 Then
                    PositionUpDown(TXrateUD, intvalue)
                End If

            Case "ATSV"  'save config
                If lenparm > 0 Then
                    ' Any non-empty save reply marks the tool as no longer in command mode.
                    ConnectedInCommandMode = False

                End If
            Case "PREFIX"
                If lenparm > 0 Then
                    WPLPrefix.Text = ParmS
                End If
            Case "IDLERATE"
                If lenparm > 0 Then
                    StoreNumericValue(IdleRate, intvalue)
                End If

            Case "TRIGDX"
                If lenparm > 0 Then
                    StoreNumericValue(TrigDXbox, intvalue)
                End If

            Case "TRIGSPEED"
                If lenparm > 0 Then
                    StoreNumericValue(TrigSpeedUD, intvalue)
                End If
            Case "PROX"
                If lenparm > 0 Then
                    StoreNumericValue(ProxTrigger, intvalue)
                End If
            Case "TRIGBITS"
                ' Bit i of the value drives trigger bit i. A set bit makes it ACTIVEHIGH and a
                ' clear bit resets it to NOTUSED. For 5 (binary 101), bits 0 and 2 become
                ' ACTIVEHIGH and bit 1 becomes NOTUSED. Value bits beyond the TrigBits count are
                ' ignored.
                If lenparm > 0 And (CurrentRadio.GPSfeatures IsNot Nothing) Then
                    Dim bitcount As Int32 = CurrentRadio.GPSfeatures.TrigBits.Count - 1
                    For Indx = 0 To bitcount
                        ' Pow returns a Double; And converts both sides to whole numbers, and any
                        ' nonzero result counts as True.
                        If Pow(2, Indx) And intvalue Then
                            CurrentRadio.GPSfeatures.TrigBits.Item(Indx).value = BITFUNCTION.ACTIVEHIGH
                        Else
                            CurrentRadio.GPSfeatures.TrigBits.Item(Indx).value = BITFUNCTION.NOTUSED
                        End If
                    Next
                    ShowTrigBitInfo(CurrentRadio)
                End If
            Case "TRIGEX"
                If lenparm > 0 And (CurrentRadio.GPSfeatures IsNot Nothing) Then
                    ' Unlike TRIGBITS, only flagged bits change here and in TRIGPOL, so these
                    ' replies overlay an earlier TRIGBITS. After TRIGBITS 5, TRIGPOL 4 leaves bit
                    ' 0 ACTIVEHIGH and makes bit 2 ACTIVELOW.
                    Dim bitcount As Int32 = CurrentRadio.GPSfeatures.TrigBits.Count - 1
                    For Indx = 0 To bitcount
                        If Pow(2, Indx) And intvalue Then
                            CurrentRadio.GPSfeatures.TrigBits.Item(Indx).value = BITFUNCTION.EXCEPTION
                        End If
                    Next
                    ShowTrigBitInfo(CurrentRadio)
                End If
            Case "KEYPHRASE"
                ' At least two characters are needed, so a one-character reply clears the phrase
                ' just like an empty one. A received phrase also ticks Update7.
                If lenparm > 1 Then
                    KeyPhrase.Text = ParmS
                    Update7.Checked = True
                Else
                    KeyPhrase.Text = ""
                End If

            Case "TRIGPOL"
                If lenparm > 0 And (CurrentRadio.GPSfeatures IsNot Nothing) Then
                    Dim bitcount As Int32 = CurrentRadio.GPSfeatures.TrigBits.Count - 1
                    For Indx = 0 To bitcount
                        If Pow(2, Indx) And intvalue Then
                            CurrentRadio.GPSfeatures.TrigBits.Item(Indx).value = BITFUNCTION.ACTIVELOW
                        End If
                    Next
                    ShowTrigBitInfo(CurrentRadio)
                End If

            Case "ATR9"
                If lenparm > 0 Then

                    Balance.Value = intvalue
                End If
                ' Each calibration control is enabled once its command is seen, even when the
                ' reply is empty and its value is left alone.
                Balance.Enabled = True
            Case "ATRL"
                If lenparm > 0 Then

                    LowBalance.Value = intvalue
                End If
                LowBalance.Enabled = True

            Case "ATRH"
                If lenparm > 0 Then

                    HighBalance.Value = intvalue
                End If
                HighBalance.Enabled = True

            Case "AT$P"
                If lenparm > 0 Then

                    PowerCalibration.Value = intvalue
                End If
                PowerCalibration.Enabled = True

            Case "ATR0" ' - the Radio MODE (5400)
                If lenparm > 0 Then

                    modulation.Value = intvalue
                End If
                modulation.Enabled = True

            Case "ATRA" ' - set the carrier overide. TDMA only

                If lenparm > 0 Then

                    CarrierDetectThreshold.Value = intvalue
                End If
                CarrierDetectThreshold.Enabled = True

            Case "ATR8" ' - set the -carrier detect speed; and sensitivity

                If lenparm > 0 Then

                    FreqOffset.Value = intvalue
                End If
                FreqOffset.Enabled = True

            Case "ATRQ" ' set the CARRIER DETECT  RSSI; aka the carrier overide feature
                If lenparm > 0 Then
                    RSSIval.Text = ParmS
                    RSSIval.Tag = True
                    RSSIval.Enabled = True
                End If

            Case "ATFR" ' the receive frequency read back, in MHz; the band scope's channel mode shows it
                If lenparm > 0 Then LastRXfreq = Val(ParmS) * 1000000

            Case "+++"

            Case "CALVALUE"
                ' The whole reply is passed on as one default calibration row.
                TechTable.AddDefaultValueRow(ParmS)
            Case Else
                ' see if this command is in the list of commands for this radio
                'pass it the full command string.
                Dim CommandList As List(Of Object) = Nothing
                ' Unmatched commands go to the radio's own command objects with the full reply.
                ' The first object whose saveobjectvalue returns True takes it and the search
                ' stops. If none accepts it, or there is no list, the reply is dropped.
                CurrentRadio.GetListOfCommands(CommandList)
                If CommandList IsNot Nothing Then
                    For Each thisCommand As Object In CommandList
                        If CurrentRadio.saveobjectvalue(Cmd, thisCommand, ParmS) = True Then
                            Exit For

                        End If
                    Next
                End If
        End Select

        Return Worked
    End Function

End Class
