Option Explicit On
Option Strict On

''' <summary>
''' Describes one I/O option: a code, an IO mode number, a description and an ATIO_Num, with MOdel
''' naming the model it belongs to.
''' </summary>
Public Class TechIO
    Public Code As String = ""
    Public IOmode As Integer = 0 '"0=RV-MX IO   1=RV-M21 IO"
    Public Descript As String = ""
    Public ATIO_Num As Integer = -1
    Public MOdel As String = "RV-M21"
    ''' <summary>
    ''' Sets every field except MOdel, which keeps its "RV-M21" default; the arguments are passed
    ''' ByRef but only read.
    ''' </summary>
    Sub New(ByRef Cd As String, ByRef IOm As Integer, ByRef Descr As String, ATIOm As Integer)
        Code = Cd
        IOmode = IOm
        Descript = Descr
        ATIO_Num = ATIOm
    End Sub
End Class

''' <summary>
''' Most members start as Nothing and are filled in per model elsewhere, so every method below tests
''' each member before touching it. A member left as Nothing is skipped by MergeSettings and left
''' out of GetListOfCommands.
''' </summary>
Public Class TornetoModel
    Public ModelNumber As FeatureSetting
    Public Description As String = ""
    Public Comments As String = ""
    ''' <summary>
    ''' Set when the object is built, then overwritten with the saved value by MergeSettings.
    ''' </summary>
    Public DateSaved As DateTime = Now
    Public SerialNumber As FeatureSetting
    Public FirmwareVersion As FeatureSetting
    Public UpperBandFreq As FeatureSetting
    Public LowerBandFreq As FeatureSetting
    ''' <summary>
    ''' Channels are looked up by ChannelNumber in GetFrequency, but MergeSettings matches them by
    ''' list position.
    ''' </summary>
    Public Channels As List(Of Frequency)
    Public ComPorts As List(Of SerialComPort)
    Public Features As List(Of Feature)
    Public OTAbaud As FeatureSetting
    Public Repeater As RepeaterSetting
    Public Channel As IntegerFeature
    Friend Crypto As FeatureSetting
    Public SleepModes As FeatureSetting
    Public LEDmodes As FeatureSetting
    Public CDthreshold As IntegerFeature
    Public Protocol_Primary As FeatureSetting
    Public Protocol_Alternate As FeatureSetting
    Public PagingRx As PagingRxParmameters
    Public GPSfeatures As GPSparamters
    Public TDMAsettings As TDMAparameters
    Public MyID As HexSetting
    Public TOID As HexSetting
    Public ListenID As HexSetting
    Public IDMask As HexSetting
    Public BusyChanLock As Feature
    Public RemoteAccess As Feature
    Public PersonalLocFeatures As PersonalLocator
    Public RFpowerSetting As IntegerFeature
    Public MaxPacketSize As IntegerFeature
    Public CommandModeTimeout As IntegerFeature
    Public SingleHop As BinaryFeature
    Public RepeterEnabled As BinaryFeature
    Public RepeaterDelay As IntegerFeature
    Public GroupNumber As IntegerFeature
    Public BootLoader As BOOTLOADERS = BOOTLOADERS.BOOT_NONE
    Public FirmwareFile As String = ""
    Friend CommandIFBW As String = ""
    Friend CommandFreqList As String = "ATF"
    Friend MinBootRev As String = ""
    Friend IFprogrammable As Boolean = False
    Friend BANDRange As Feature

    Friend MayNeedATSV As Boolean = False


    Private MAXFRQ As Integer = 99
    Public UnusedTabs As List(Of String) = New List(Of String)

    Friend TechSeriesIO As TechIO
    ''' <summary>
    ''' TechSeriesIO starts as a placeholder entry ("NO", mode -1, ATIO_Num -1). RepeterEnabled is
    ''' the only command object the constructor creates, bound to "ATXR" with both flags False.
    ''' </summary>
    Friend Sub New()
        Me.TechSeriesIO = New TechIO("NO", -1, "Unused", -1)
        Try
            RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        Catch ex As Exception
        End Try
    End Sub


    ''' <summary>
    ''' Copies a saved configuration rm onto this model. Two patterns are used. Fields copied with
    ''' Copy or .Value keep this model's own objects and only take over values, and they do so only
    ''' when both sides exist. Fields assigned directly afterwards point at the very same objects as
    ''' rm, so later edits through either model show in both. Anything rm lacks keeps this model's
    ''' current value, except Protocol_Primary.
    ''' </summary>
    Public Sub MergeSettings(ByRef rm As TornetoModel)
        ' Reference assignment: ModelNumber is shared with rm from here on, not duplicated.
        Me.ModelNumber = rm.ModelNumber
        Me.Description = rm.Description
        Me.DateSaved = rm.DateSaved
        Me.Comments = rm.Comments

        Dim cp As SerialComPort
        ' Only the first port is merged; any further ports keep their current settings. When both
        ' lists exist, rm.ComPorts must hold at least one entry, because Item(0) is read before
        ' the Try.
        If (rm.ComPorts IsNot Nothing) And (Me.ComPorts IsNot Nothing) Then
            cp = rm.ComPorts.Item(0)
            ' HardwareFlowControl and CTSthreshold may be Nothing, and are copied only when both
            ' sides have them. All port fields share one Try, so an exception from any of them
            ' leaves that field and every later one unchanged; the fields already assigned keep
            ' their new values.
            Try
                If cp IsNot Nothing Then
                    ComPorts.Item(0).BaudRate.Value = cp.BaudRate.Value
                    ComPorts.Item(0).CDOperation.Value = cp.CDOperation.Value
                    ComPorts.Item(0).Descr = cp.Descr
                    ComPorts.Item(0).Echo.Value = cp.Echo.Value
                    If (ComPorts.Item(0).HardwareFlowControl IsNot Nothing) And (cp.HardwareFlowControl IsNot Nothing) Then ComPorts.Item(0).HardwareFlowControl.Value = cp.HardwareFlowControl.Value
                    ComPorts.Item(0).IOmode.Value = cp.IOmode.Value
                    ComPorts.Item(0).NumDataBits.Value = cp.NumDataBits.Value
                    ComPorts.Item(0).Parity.Value = cp.Parity.Value
                    ComPorts.Item(0).StopBits.Value = cp.StopBits.Value
                    ComPorts.Item(0).Timeout.Copy(rm.ComPorts.Item(0).Timeout)
                    If (ComPorts.Item(0).CTSthreshold IsNot Nothing) And (cp.CTSthreshold IsNot Nothing) Then ComPorts.Item(0).CTSthreshold.Copy(cp.CTSthreshold)
                End If
            Catch ex As Exception
            End Try
        End If

        ' Every feature in this model whose Command exactly equals a saved feature's Command takes
        ' that saved Value. Unlike FeatureExists, the match is case-sensitive and untrimmed. Saved
        ' features with no counterpart are ignored, and unmatched local features keep their
        ' values.
        If (rm.Features IsNot Nothing) And (Me.Features IsNot Nothing) Then
            For Each fet As Feature In rm.Features
                For Each f2 As Feature In Me.Features
                    If (f2.Command = fet.Command) Then
                        f2.Value = fet.Value
                    End If
                Next
            Next
        End If


        If (rm.RFpowerSetting IsNot Nothing) And (Me.RFpowerSetting IsNot Nothing) Then RFpowerSetting.Copy(rm.RFpowerSetting)

        If (rm.MaxPacketSize IsNot Nothing) And (Me.MaxPacketSize IsNot Nothing) Then MaxPacketSize.Copy(rm.MaxPacketSize)
        If (rm.CDthreshold IsNot Nothing) And (Me.CDthreshold IsNot Nothing) Then CDthreshold.Copy(rm.CDthreshold)
        If (rm.GroupNumber IsNot Nothing) And (Me.GroupNumber IsNot Nothing) Then GroupNumber.Copy(rm.GroupNumber)

        If (rm.LEDmodes IsNot Nothing) And (Me.LEDmodes IsNot Nothing) Then LEDmodes.Copy(rm.LEDmodes)
        If (rm.SleepModes IsNot Nothing) And (Me.SleepModes IsNot Nothing) Then SleepModes.Copy(rm.SleepModes)
        If (rm.OTAbaud IsNot Nothing) And (Me.OTAbaud IsNot Nothing) Then OTAbaud.Copy(rm.OTAbaud)
        ' Channels are matched by index, not by ChannelNumber. For example, with 3 saved channels
        ' and 5 local ones, indices 0 to 2 are overwritten and indices 3 and 4 keep their
        ' frequencies.
        If (rm.Channels IsNot Nothing) And (Me.Channels IsNot Nothing) Then
            Dim dl As Integer = rm.Channels.Count
            ' The index runs up to rm.Channels.Count. A read past the end of the saved list throws
            ' inside the Try before anything is assigned, so only indices present in both lists
            ' are changed.
            For i As Integer = 0 To dl
                If i < Me.Channels.Count Then
                    Try
                        Me.Channels.Item(i).TXfreq = rm.Channels.Item(i).TXfreq
                        Me.Channels.Item(i).RXfreq = rm.Channels.Item(i).RXfreq
                        Me.Channels.Item(i).Bandwidth = rm.Channels.Item(i).Bandwidth
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If
        ' Band limits are shared by reference with rm and may become Nothing if rm has none.
        Me.UpperBandFreq = rm.UpperBandFreq
        Me.LowerBandFreq = rm.LowerBandFreq
        If (rm.Channel IsNot Nothing) And (Me.Channel IsNot Nothing) Then Me.Channel.Copy(rm.Channel)


        If (rm.Repeater IsNot Nothing) And (Me.Repeater IsNot Nothing) Then
            ' The whole repeater table object is taken over by reference, but only when this model
            ' already had one.
            Me.Repeater = rm.Repeater
        End If

        ' Unlike the fields around it, Crypto is replaced whenever rm has one, even if this model
        ' had none.
        If (rm.Crypto IsNot Nothing) Then Me.Crypto = rm.Crypto
        ' Requires both SerialNumber objects to exist: this line is outside any Try, so a Nothing
        ' on either side ends the whole merge with an exception.
        Me.SerialNumber.Value = rm.SerialNumber.Value
        Me.FirmwareVersion = rm.FirmwareVersion
        If (rm.MyID IsNot Nothing) And (Me.MyID IsNot Nothing) Then Me.MyID.Copy(rm.MyID)
        If (rm.TOID IsNot Nothing) And (Me.TOID IsNot Nothing) Then Me.TOID.Copy(rm.TOID)
        If (rm.IDMask IsNot Nothing) And (Me.IDMask IsNot Nothing) Then Me.IDMask.Copy(rm.IDMask)
        If (rm.BusyChanLock IsNot Nothing) And (Me.BusyChanLock IsNot Nothing) Then Me.BusyChanLock.Copy(rm.BusyChanLock)
        If (rm.RemoteAccess IsNot Nothing) And (Me.RemoteAccess IsNot Nothing) Then Me.RemoteAccess.Copy(rm.RemoteAccess)
        If (rm.ListenID IsNot Nothing) And (Me.ListenID IsNot Nothing) Then Me.ListenID.Copy(rm.ListenID)

        ' Protocol_Primary is the one field reset rather than kept: if the saved configuration has
        ' none, this model falls back to its DefaultValue.
        If (Me.Protocol_Primary IsNot Nothing) Then
            If (rm.Protocol_Primary IsNot Nothing) Then
                Me.Protocol_Primary.Copy(rm.Protocol_Primary)
            Else
                Me.Protocol_Primary.Value = Me.Protocol_Primary.DefaultValue
            End If
        End If
        If (rm.Protocol_Alternate IsNot Nothing) And (Me.Protocol_Alternate IsNot Nothing) Then Me.Protocol_Alternate.Copy(rm.Protocol_Alternate)


        If (rm.CommandModeTimeout IsNot Nothing) And (Me.CommandModeTimeout IsNot Nothing) Then CommandModeTimeout.Copy(rm.CommandModeTimeout)
        If (rm.TDMAsettings IsNot Nothing) And (Me.TDMAsettings IsNot Nothing) Then
            Me.TDMAsettings.Copy(rm.TDMAsettings)
        End If
        If (rm.GPSfeatures IsNot Nothing) And (Me.GPSfeatures IsNot Nothing) Then Me.GPSfeatures.Copy(rm.GPSfeatures)
        If (rm.PersonalLocFeatures IsNot Nothing) And (Me.PersonalLocFeatures IsNot Nothing) Then Me.PersonalLocFeatures.Copy(rm.PersonalLocFeatures)
        ' RepeterEnabled, IFprogrammable and MinBootRev are assigned unconditionally. The
        ' constructor's ATXR object is therefore replaced by rm's object, which may be Nothing.
        Me.RepeterEnabled = rm.RepeterEnabled
        Me.IFprogrammable = rm.IFprogrammable


        Me.MinBootRev = rm.MinBootRev

        If (rm.SingleHop IsNot Nothing) And (Me.SingleHop IsNot Nothing) Then Me.SingleHop.Copy(rm.SingleHop)
        If (rm.RepeaterDelay IsNot Nothing) And (Me.RepeaterDelay IsNot Nothing) Then Me.RepeaterDelay.Copy(rm.RepeaterDelay)


        ' The protocols are copied a second time inside a Try, so an exception from Copy here is
        ' absorbed and the merge still returns normally.
        Try
            If (rm.Protocol_Primary IsNot Nothing) Then
                If (Me.Protocol_Primary IsNot Nothing) Then
                    Me.Protocol_Primary.Copy(rm.Protocol_Primary)
                End If
            End If
            If (rm.Protocol_Alternate IsNot Nothing) Then
                If (Me.Protocol_Alternate IsNot Nothing) Then
                    Me.Protocol_Alternate.Copy(rm.Protocol_Alternate)
                End If
            End If
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Case-insensitive, whitespace-trimmed match on Command. feat must not be Nothing, because
    ''' ToUpper on it is outside any Try.
    ''' </summary>
    Public Function FeatureExists(ByRef feat As String) As Boolean
        If Me.Features Is Nothing Then Return False
        If Features.Count = 0 Then Return False

        Dim f As Feature
        For Each f In Me.Features
            If f.Command.ToUpper.Trim = feat.ToUpper.Trim Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Three outcomes: an empty new Feature when Features is Nothing or empty, the matching Feature
    ''' itself (the live object, not a copy) when found, and Nothing when the list has entries but
    ''' none match. Callers must therefore handle both an empty Feature and Nothing.
    ''' </summary>
    Public Function GetFeature(ByRef feat As String) As Feature
        Dim retVal As New Feature
        If Me.Features Is Nothing Then Return retVal
        If Features.Count = 0 Then Return retVal

        ' The loop reuses retVal as its iteration variable, so the preset empty Feature is
        ' discarded as soon as the list has entries.
        For Each retVal In Me.Features
            If retVal.Command.ToUpper.Trim = feat.ToUpper.Trim Then Return retVal
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Stores a value s read back for command into the object ob, provided ob's own Command matches
    ''' case-insensitively. Each type test is independent, so an object that passes more than one
    ''' test is updated once per matching test. Only the IntegerFeature and Feature branches return
    ''' True. The other branches update the object and still fall through to False, as do a Nothing
    ''' ob, a mismatch and any exception.
    ''' </summary>
    Function saveobjectvalue(ByRef command As String, ByRef ob As Object, ByRef s As String) As Boolean
        Try
            If ob IsNot Nothing Then

                ' IntegerFeature values are converted with Subs.StringToInt; the other types store
                ' the trimmed text.
                If TypeOf ob Is IntegerFeature Then
                    Dim f As IntegerFeature = CType(ob, IntegerFeature)
                    If f.Command.ToUpper = command.ToUpper Then
                        f.Value = Subs.StringToInt(s)
                        Return True
                    End If
                End If
                If TypeOf ob Is Feature Then
                    Dim f As Feature = CType(ob, Feature)
                    If f.Command.ToUpper = command.ToUpper Then
                        f.Value = s.Trim
                        Return True
                    End If
                End If
                If TypeOf ob Is FeatureSetting Then
                    Dim f As FeatureSetting = CType(ob, FeatureSetting)
                    If f.Command.ToUpper = command.ToUpper Then
                        f.Value = s.Trim
                    End If
                End If
                ' BinaryFeature receives the text through CommandProp rather than Value.
                If TypeOf ob Is BinaryFeature Then
                    Dim f As BinaryFeature = CType(ob, BinaryFeature)
                    If f.Command.ToUpper = command.ToUpper Then
                        f.CommandProp = s.Trim
                    End If
                End If
                If TypeOf ob Is HexSetting Then
                    Dim f As HexSetting = CType(ob, HexSetting)
                    If f.Command.ToUpper = command.ToUpper Then
                        f.Value = s.Trim
                    End If
                End If
                ' BinMaskedSetting takes the number through ChangeValue instead of a direct
                ' assignment.
                If TypeOf ob Is BinMaskedSetting Then
                    Dim ii As Integer, f As BinMaskedSetting
                    f = CType(ob, BinMaskedSetting)
                    If f.Command.ToUpper = command.ToUpper Then
                        ii = Subs.StringToInt(s)
                        f.ChangeValue(ii)
                    End If
                End If

            End If
        Catch ex As Exception
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Flattens every configurable command object into pm, in a fixed order: top-level settings,
    ''' then Features, per-port settings, GPS, TDMA, personal locator and paging. The entries are
    ''' the live objects, so a caller such as saveobjectvalue changes the model itself.
    ''' </summary>
    Sub GetListOfCommands(ByRef pm As List(Of Object))
        ' pm is replaced, not appended to; whatever list the caller passed in is dropped. If an
        ' exception occurs, the entries added so far are kept and the rest are missing.
        pm = New List(Of Object)
        Try
            If OTAbaud IsNot Nothing Then pm.Add(OTAbaud)
            If Channel IsNot Nothing Then pm.Add(Channel)
            If LEDmodes IsNot Nothing Then pm.Add(LEDmodes)
            If SleepModes IsNot Nothing Then pm.Add(SleepModes)
            If CDthreshold IsNot Nothing Then pm.Add(CDthreshold)
            If MyID IsNot Nothing Then pm.Add(MyID)
            If TOID IsNot Nothing Then pm.Add(TOID)
            If IDMask IsNot Nothing Then pm.Add(IDMask)
            If ListenID IsNot Nothing Then pm.Add(ListenID)
            If BusyChanLock IsNot Nothing Then pm.Add(BusyChanLock)
            If RemoteAccess IsNot Nothing Then pm.Add(RemoteAccess)
            If RFpowerSetting IsNot Nothing Then pm.Add(RFpowerSetting)
            If MaxPacketSize IsNot Nothing Then pm.Add(MaxPacketSize)
            If SingleHop IsNot Nothing Then pm.Add(SingleHop)
            If RepeterEnabled IsNot Nothing Then pm.Add(RepeterEnabled)
            If RepeaterDelay IsNot Nothing Then pm.Add(RepeaterDelay)
            If GroupNumber IsNot Nothing Then pm.Add(GroupNumber)
            If CommandModeTimeout IsNot Nothing Then pm.Add(CommandModeTimeout)
            If Protocol_Alternate IsNot Nothing Then pm.Add(Protocol_Alternate)
            If Protocol_Primary IsNot Nothing Then pm.Add(Protocol_Primary)
            ' Identity fields, band limits, Crypto, Repeater, Channels and BANDRange are never
            ' listed, so saveobjectvalue cannot reach them through this list.
            If Features IsNot Nothing Then
                For Each f As Feature In Features
                    If f IsNot Nothing Then pm.Add(f)
                Next
            End If
            If ComPorts IsNot Nothing Then
                ' A Nothing entry in ComPorts throws here and ends the listing, while Nothing
                ' entries in Features are skipped.
                For Each c As SerialComPort In ComPorts
                    If c.BaudRate IsNot Nothing Then pm.Add(c.BaudRate)
                    If c.CDOperation IsNot Nothing Then pm.Add(c.CDOperation)
                    If c.Echo IsNot Nothing Then pm.Add(c.Echo)
                    If c.HardwareFlowControl IsNot Nothing Then pm.Add(c.HardwareFlowControl)
                    If c.IOmode IsNot Nothing Then pm.Add(c.IOmode)
                    If c.NumDataBits IsNot Nothing Then pm.Add(c.NumDataBits)
                    If c.Parity IsNot Nothing Then pm.Add(c.Parity)
                    If c.StopBits IsNot Nothing Then pm.Add(c.StopBits)
                    If c.Timeout IsNot Nothing Then pm.Add(c.Timeout)
                    If c.CTSthreshold IsNot Nothing Then pm.Add(c.CTSthreshold)
                Next
            End If
            If GPSfeatures IsNot Nothing Then
                If GPSfeatures.GPSmodes IsNot Nothing Then pm.Add(GPSfeatures.GPSmodes)
                If GPSfeatures.IDLErate IsNot Nothing Then pm.Add(GPSfeatures.IDLErate)
                If GPSfeatures.NMEAmask IsNot Nothing Then pm.Add(GPSfeatures.NMEAmask)
                If GPSfeatures.NMEAout IsNot Nothing Then pm.Add(GPSfeatures.NMEAout)
                If GPSfeatures.NMEArate IsNot Nothing Then pm.Add(GPSfeatures.NMEArate)
                If GPSfeatures.ProxTrigger IsNot Nothing Then pm.Add(GPSfeatures.ProxTrigger)
                If GPSfeatures.TrigDx IsNot Nothing Then pm.Add(GPSfeatures.TrigDx)
                If GPSfeatures.TrigSpeed IsNot Nothing Then pm.Add(GPSfeatures.TrigSpeed)
                If GPSfeatures.TXrate IsNot Nothing Then pm.Add(GPSfeatures.TXrate)
                If GPSfeatures.WPTprefix IsNot Nothing Then pm.Add(GPSfeatures.WPTprefix)

            End If
            If TDMAsettings IsNot Nothing Then
                If TDMAsettings.EpochTime IsNot Nothing Then pm.Add(TDMAsettings.EpochTime)
                If TDMAsettings.SlotNumber IsNot Nothing Then pm.Add(TDMAsettings.SlotNumber)
                If TDMAsettings.SlotQuantity IsNot Nothing Then pm.Add(TDMAsettings.SlotQuantity)
                If TDMAsettings.SlotTime IsNot Nothing Then pm.Add(TDMAsettings.SlotTime)
            End If
            If PersonalLocFeatures IsNot Nothing Then
                If PersonalLocFeatures.ManDownTime IsNot Nothing Then pm.Add(PersonalLocFeatures.ManDownTime)
            End If

            If PagingRx IsNot Nothing Then
                If PagingRx.CapCode1 IsNot Nothing Then pm.Add(PagingRx.CapCode1)
                If PagingRx.CapCode2 IsNot Nothing Then pm.Add(PagingRx.CapCode2)
                If PagingRx.DataFormat IsNot Nothing Then pm.Add(PagingRx.DataFormat)
                If PagingRx.OTAbaud IsNot Nothing Then pm.Add(PagingRx.OTAbaud)
                If PagingRx.PagingProtocol IsNot Nothing Then pm.Add(PagingRx.PagingProtocol)
                If PagingRx.Promiscuous IsNot Nothing Then pm.Add(PagingRx.Promiscuous)
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Returns the first channel whose ChannelNumber equals cnum. On no match, or when Channels is
    ''' Nothing (caught), it returns False and leaves retval untouched.
    ''' </summary>
    Function GetFrequency(ByRef cnum As Integer, ByRef retval As Frequency) As Boolean
        Try
            For Each fr As Frequency In Channels
                If fr.ChannelNumber = cnum Then
                    retval = fr
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try

        Return False
    End Function
    ''' <summary>
    ''' Same lookup, keyed on the currently selected channel in Channel.Value. If Channel or
    ''' Channels is Nothing, the exception is caught and the result is False.
    ''' </summary>
    Function GetFrequency(ByRef retval As Frequency) As Boolean
        Try
            For Each fr As Frequency In Channels
                If fr.ChannelNumber = Me.Channel.Value Then
                    retval = fr
                    Return True
                End If
            Next
        Catch ex As Exception
        End Try

        Return False
    End Function


End Class

''' <summary>
''' Holds the repeater table rows together with the Command used for writing entries, CommandReadAll
''' for reading the table, and an enabled flag.
''' </summary>
Public Class RepeaterSetting
    Public TableEntries As List(Of RepeaterTableLine)
    Public Command As String = ""
    Public CommandReadAll As String = "ATX"
    Public Enabled As Boolean = False

    Sub New()
        Try
            TableEntries = New List(Of RepeaterTableLine)
        Catch ex As Exception
        End Try
    End Sub
    Sub New(ByRef cmd As String, Optional ByRef en As Boolean = False)
        Try
            TableEntries = New List(Of RepeaterTableLine)
            Command = cmd
            Enabled = en
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' The arguments are passed to RepeaterTableLine in the order from-ID, from-mask, to-ID,
    ''' to-mask. AddEntry("1","FF","2","0F") therefore gives FromID "1", FromMask "FF", ToID "2" and
    ''' ToMask "0F", not ToID "FF".
    ''' </summary>
    Sub AddEntry(ByVal E1 As String, ByVal E2 As String, ByVal E3 As String, ByVal E4 As String)
        Try
            Dim rt As New RepeaterTableLine(E1, E2, E3, E4)
            TableEntries.Add(rt)
            rt = Nothing
        Catch ex As Exception
        End Try
    End Sub

End Class

''' <summary>
''' One repeater table row; all four parts are text and default to "0".
''' </summary>
Public Class RepeaterTableLine
    Public FromID As String = "0"
    Public ToID As String = "0"
    Public FromMask As String = "0"
    Public ToMask As String = "0"

    Sub New()

    End Sub
    Sub New(ByRef fid As String, ByRef fmask As String, ByRef tid As String, ByRef tmask As String)
        Try
            Me.FromID = fid
            Me.ToID = tid
            Me.FromMask = fmask
            Me.ToMask = tmask
        Catch ex As Exception
        End Try
    End Sub
End Class

''' <summary>
''' Settings of one serial port. HardwareFlowControl and CTSthreshold start as Nothing, while the
''' others are created empty, so only those two need null checks before use.
''' </summary>
Public Class SerialComPort
    Public Descr As String = ""
    Public BaudRate As FeatureSetting = New FeatureSetting
    Public IOmode As FeatureSetting = New FeatureSetting
    Public CDOperation As FeatureSetting = New FeatureSetting
    Public NumDataBits As IntegerFeature = New IntegerFeature
    Public Timeout As IntegerFeature = New IntegerFeature
    Public StopBits As IntegerFeature = New IntegerFeature
    Public Parity As FeatureSetting = New FeatureSetting
    Public HardwareFlowControl As Feature
    Public CTSthreshold As IntegerFeature
    Public Echo As Feature = New Feature
    Sub Copy(ByRef inf As SerialComPort)
    End Sub

End Class


''' <summary>
''' Personal locator options. GPSmode stays -1 unless set by the one-argument constructor.
''' </summary>
Public Class PersonalLocator
    Public ManDownTime As IntegerFeature
    Friend GPSmode As Integer = -1
    Sub New()
    End Sub
    Sub New(ByRef g As Integer)
        Me.GPSmode = g
    End Sub

    ''' <summary>
    ''' Copies only the ManDownTime value, and only when both sides have one. A Nothing pl throws in
    ''' the test and is absorbed by the Try, leaving this object unchanged.
    ''' </summary>
    Public Sub Copy(ByRef pl As PersonalLocator)
        Try
            If Me.ManDownTime IsNot Nothing And pl.ManDownTime IsNot Nothing Then Me.ManDownTime.Value = pl.ManDownTime.Value
        Catch ex As Exception
        End Try
    End Sub


End Class


''' <summary>
''' One baud rate choice: the numeric rate, its display text, and the command and parameter that
''' select it.
''' </summary>
Public Class BaudRateType
    Public rate As Integer = 0
    Public text As String = ""
    Public command As String = ""
    Public parm As String = ""
    Sub New()

    End Sub

    Sub Copy(ByRef inf As BaudRateType)
    End Sub

    ''' <summary>
    ''' Same assignments as the four-argument constructor, for reusing an existing instance.
    ''' </summary>
    Friend Sub SetRate(r As Integer, t As String, c As String, p As String)
        rate = r
        text = t
        command = c
        parm = p
    End Sub

    Friend Sub New(r As Integer, t As String, c As String, p As String)
        rate = r
        text = t
        command = c
        parm = p
    End Sub

End Class

''' <summary>
''' One channel's transmit and receive frequencies with its bandwidth class.
''' </summary>
Public Class Frequency
    Public TXfreq As Double
    Public RXfreq As Double
    Public Bandwidth As BANDWIDTHTYPES
    Public ChannelNumber As Integer = 0
    Public Description As String = ""

    Enum BANDWIDTHTYPES
        WIDE = 0
        NARROW = 1
        UNKNOWN = 2
    End Enum

    ''' <summary>
    ''' Shared by all instances: the command prefixes for transmit and receive frequencies.
    ''' </summary>
    Friend Shared TXCommand As String = "ATFT"
    Public Shared RXCommand As String = "ATFR"

    Sub New()

    End Sub

    Sub Copy(ByRef inf As Frequency)
    End Sub

    ''' <summary>
    ''' A frequency built this way gets ChannelNumber -1, so GetFrequency finds it only for a lookup
    ''' of channel -1. The parameterless constructor leaves ChannelNumber at 0.
    ''' </summary>
    Sub New(ByRef t As Double, ByRef r As Double, ByRef b As BANDWIDTHTYPES)
        Me.TXfreq = t
        Me.RXfreq = r
        Me.Bandwidth = b
        Me.ChannelNumber = -1
    End Sub

    Sub New(ByRef t As Double, ByRef r As Double, ByRef b As BANDWIDTHTYPES, ByRef ch As Integer)
        Me.TXfreq = t
        Me.RXfreq = r
        Me.Bandwidth = b
        Me.ChannelNumber = ch
    End Sub
End Class

''' <summary>
''' One entry of a bit-masked option list: a bit number, its description, and whether it is set.
''' Only this assembly can set enabled through the Friend constructor or field.
''' </summary>
Public Class BinMaskedList
    Public bit As Integer = 0
    Public Desc As String = ""
    Friend enabled As Boolean = False

    Sub New()

    End Sub

    Friend Sub New(txt As String, b As Integer, en As Boolean)
        bit = b
        Desc = txt
        enabled = en
    End Sub

End Class
