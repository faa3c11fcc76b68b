''' <summary>
''' Each Model Sub below fills one TornetoModel template in place. It assigns the members it knows
''' about and appends to that object's lists. None of them creates or clears radio.UnusedTabs, so
''' the caller must pass an object whose UnusedTabs list already exists. A member that a given Sub
''' never assigns, such as TDMAsettings in ModelRVM7 or Repeater in ModelTK8, keeps whatever the
''' object already held. Filling a reused object can therefore leave another model's settings
''' behind.
''' </summary>
Module RadioConfigurations

    ''' <summary>
    ''' Builds the template with no Try block, so any exception reaches the caller, for example when
    ''' radio or radio.UnusedTabs is Nothing. The ByRef parameter is only used to reach members; the
    ''' caller's reference is never replaced. TDMAsettings, GPSfeatures, Crypto, Protocol_Alternate
    ''' and TechSeriesIO are not assigned here.
    ''' </summary>
    Friend Sub ModelRVM7(ByRef radio As TornetoModel)

        ' FindRadioModel matches on ModelNumber.Value after trimming and upper-casing, so this
        ' model string decides which name finds the template. If two templates in MyRadios carried
        ' the same string, the lookup would always return the first one.
        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7", False)
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)

        radio.Description = "Data Radio Modem"
        radio.FirmwareFile = ""
        radio.Comments = ""


        ' These containers are replaced with empty objects so that the Add calls further down
        ' start from nothing rather than appending to a previous model's entries. OTAbaud and
        ' LEDmodes are replaced a second time later in the Sub with configured instances, and
        ' those later objects are the ones that remain on radio.
        radio.OTAbaud = New FeatureSetting
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        radio.LEDmodes = New FeatureSetting
        ' The band edges default to 0 and 999, the same numbers BANDRange below receives as its
        ' lower and upper arguments. Every Sub in this module uses these same band defaults.
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
        radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "B10")
        ' PagingRx is set to Nothing here. Any code reading PagingRx members must test for Nothing
        ' first. Only ModelRVM8T, ModelRVM8S and ModelRVM8R build a PagingRxParmameters;
        ' ModelRVM7GX does not assign PagingRx at all.
        radio.PagingRx = Nothing
        ' MayNeedATSV is True only in this Sub; every other Sub in the module sets it to False.
        radio.MayNeedATSV = True
        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
        ' All templates in this module use BOOT_2012. MinBootRev is the only boot value that
        ' differs between them.
        radio.BootLoader = BOOTLOADERS.BOOT_2012
        radio.MinBootRev = "D40"

        ' The channel bound of 1 to 6 matches the six Frequency entries added further down, whose
        ' last argument numbers them 1 through 6.
        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
        ' CommandIFBW is assigned in this Sub and in ModelRVM7GX, ModelM8, ModelTK8 and the three
        ' locator Subs. The paging-capable Subs and ModelRVM6 leave it at whatever value the
        ' object already had.
        radio.CommandIFBW = "ATBW"
        radio.IFprogrammable = False
        radio.CommandFreqList = "ATF"
        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
        ' The four addressing settings are hex strings of four digits. MyID, TOID and IDMask use
        ' the same defaults in every Sub that sets them; only ListenID switches between 0001 and
        ' FFFF depending on the model family.
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")
        ' No range is passed here. ModelRVM7GX and the locator Subs bound the same ATCT timeout to
        ' 100 through 120000, and the 60000 default lies inside that bound.
        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")


        ' The bounds are 0 to 3, but only keys "0" and "2" are offered. The key strings are
        ' therefore not a contiguous count, and the selected protocol has to be identified by its
        ' key rather than by its position in the list.
        radio.Protocol_Primary = New FeatureSetting("ATMT", 0, True, 0, 3)
        radio.Protocol_Primary.Add("0", "Data Packet(Recommended)")
        radio.Protocol_Primary.Add("2", "Streaming, no CRC")

        '---- generic serial port
        Dim p As New SerialComPort
        ' Only one serial port is described for this model. Every setting on it is a separate
        ' object carrying its own AT command, and each is filled before the port is appended to
        ' radio.ComPorts.
        p.Descr = "Front panel serial port"
        p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
        ' Data bits run from 5 to 8 here, as in ModelRVM7GX, ModelM8, ModelTK8 and the locators.
        ' ModelRVM8T, ModelRVM8S, ModelRVM6 and ModelRVM8R allow only 7 to 8.
        p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
        ' The serial timeout defaults to 20 within bounds of 1 to 5000. Every port in the module
        ' uses the same values.
        p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
        p.Echo = New Feature("ATE", "0", False, "Char Echo")
        ' This IntegerFeature overload receives a default and a trailing code string but no
        ' minimum or maximum, unlike StopBits, NumDataBits and Timeout just above.
        p.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "B25")
        ' IOmode is built with the parameterless constructor and gets its Command and Expert
        ' afterwards. No default key is passed, unlike FeatureSettings built with the
        ' three-argument form such as SleepModes.
        p.IOmode = New FeatureSetting
        p.IOmode.Command = "ATIO"
        p.IOmode.Expert = False
        ' Keys 0 to 4 select the interface labels shown. ModelRVM8T, ModelRVM8S, ModelRVM6,
        ' ModelRVM8R, ModelM8 and ModelTK8 instead offer keys 0, 5 and 8, and the locator Subs
        ' offer only key 0.
        p.IOmode.Add("0", "RS232")
        p.IOmode.Add("1", "Mimic")
        p.IOmode.Add("2", "RS485 Duplex")
        p.IOmode.Add("3", "RS485 Simplex")
        p.IOmode.Add("4", "RS422")
        p.Parity = New FeatureSetting
        p.Parity.Command = "ATNB"
        p.Parity.Expert = False
        ' Parity keys 0 to 4 map to the letters N, O, E, M and S. Every port in the module carries
        ' these same five entries except the one in ModelTK8, which never assigns Parity.
        p.Parity.Add("0", "N")
        p.Parity.Add("1", "O")
        p.Parity.Add("2", "E")
        p.Parity.Add("3", "M")
        p.Parity.Add("4", "S")
        p.CDOperation = New FeatureSetting
        p.CDOperation.Command = "ATR1"
        ' Carrier-detect operation is the one port setting marked Expert. This model offers three
        ' modes, while the ModelRVM8T-style ports add key 3 Always Off and key 4 Data Framing.
        p.CDOperation.Expert = True
        p.CDOperation.Add("0", "RF Carrier")
        p.CDOperation.Add("1", "Data Det.")
        p.CDOperation.Add("2", "Always On")
        p.BaudRate = New FeatureSetting
        p.BaudRate.Expert = False
        p.BaudRate.Command = "ATBD"
        ' Baud keys run consecutively from 0 to 7, so key 3 is 9600 and key 7 is 115200. Every
        ' port in the module uses this same eight-entry table.
        p.BaudRate.Add("0", "1200")
        p.BaudRate.Add("1", "2400")
        p.BaudRate.Add("2", "4800")
        p.BaudRate.Add("3", "9600")
        p.BaudRate.Add("4", "19200")
        p.BaudRate.Add("5", "38400")
        p.BaudRate.Add("6", "57600")
        p.BaudRate.Add("7", "115200")
        ' The port is appended only after all of its settings exist, so radio.ComPorts(0) is this
        ' fully populated port.
        radio.ComPorts.Add(p)
        ' Features holds new Feature objects even for commands that also have a dedicated
        ' property, such as ATBC in BusyChanLock and ATRV in RemoteAccess. A change made to one
        ' does not affect the other. The ATCT entry here also keeps its default as the string
        ' "60000", while CommandModeTimeout holds it as an IntegerFeature.
        Dim f As Feature = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.Features.Add(f)
        f = New Feature("ATCH", "0", False, "Hardware Flow Control")
        radio.Features.Add(f)
        f = New Feature("ATRV", "0", True, "Remote Access OTA")
        radio.Features.Add(f)
        f = New Feature("ATCT", "60000", False, "Command Mode Time Out")
        radio.Features.Add(f)
        ' RF power defaults to 100 within 0 to 110 here. ModelRVM8T, ModelRVM8S and ModelRVM6
        ' allow up to 200, and ModelRVM8R sets no RF power at all.
        radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
        radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
        ' The carrier-detect default of -110 lies inside the -127 to 0 bounds passed with it, and
        ' every Sub that sets CDthreshold uses these same numbers.
        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
        ' The group number is bounded 0 to 255, so its values fit in one byte. ModelRVM8S,
        ' ModelTK8 and the locator Subs never assign GroupNumber.
        radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "B9")

        ' This replaces the empty LEDmodes created at the top of the Sub, so only the two options
        ' added to this instance remain on radio.
        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")


        ' Sleep keys here are 0 to 2, with 2 meaning RX OFF. ModelRVM8S gives key 2 a different
        ' label and moves RX OFF to key 4, so a stored value of 2 means a different mode depending
        ' on the template.
        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        radio.SleepModes.Add("2", "RX OFF")


        ' The default "5" matches the entry labelled 9600 2L among the eleven keys 0 to 10 added
        ' below. If this list is edited, the default should stay one of its keys.
        radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
        radio.OTAbaud.Add("0", "800 2L")
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("4", "8000 4L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")
        radio.OTAbaud.Add("7", "5142 2L")
        radio.OTAbaud.Add("8", "9600 4L")
        radio.OTAbaud.Add("9", "2000 2L")
        radio.OTAbaud.Add("10", "14400 4L")

        ' Each Frequency gets two values, a bandwidth type and a channel number. Here the two
        ' values are equal for channels 1 and 2 but differ from channel 3 on; channel 3, for
        ' instance, gets 150.3 and 150.5. Only channel 6 is NARROW, and the rest are UNKNOWN.
        Dim t As Frequency = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 1)
        radio.Channels.Add(t)
        t = New Frequency(150.2, 150.2, Frequency.BANDWIDTHTYPES.UNKNOWN, 2)
        radio.Channels.Add(t)
        t = New Frequency(150.3, 150.5, Frequency.BANDWIDTHTYPES.UNKNOWN, 3)
        radio.Channels.Add(t)
        t = New Frequency(150.4, 152.2, Frequency.BANDWIDTHTYPES.UNKNOWN, 4)
        radio.Channels.Add(t)
        t = New Frequency(150.5, 153.2, Frequency.BANDWIDTHTYPES.UNKNOWN, 5)
        radio.Channels.Add(t)
        t = New Frequency(150.6, 154.2, Frequency.BANDWIDTHTYPES.NARROW, 6)
        radio.Channels.Add(t)

        ' The repeater table receives four rows, each of four fields set to "0000". This same
        ' four-row table is built in every Sub except ModelTK8, which leaves Repeater untouched.
        radio.Repeater = New RepeaterSetting("ATX")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        ' The repeater enable and single-hop flags both start as False. The member name
        ' RepeterEnabled is used as it stands, so code reading it must use that spelling.
        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        ' The repeater delay defaults to 0 within 0 to 1000. The numbers are identical in every
        ' template that sets them.
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        ' Tab names are only ever appended to UnusedTabs in this module, never removed. Running
        ' two Model Subs on one object would hide the union of both lists. TP_GXtab is hidden only
        ' by this template.
        radio.UnusedTabs.Add("SecurityTab")
        radio.UnusedTabs.Add("TP_GXtab")
        radio.UnusedTabs.Add("TP_DART")

    End Sub


    ''' <summary>
    ''' Builds a template that adds paging receiver parameters, an alternate protocol and a
    ''' six-channel plan between 457.55 and 467.4375. Like ModelRVM7, it has no Try block, so
    ''' failures reach the caller.
    ''' </summary>
    Friend Sub ModelRVM8T(ByRef radio As TornetoModel)

        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M8T", False)
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)

        radio.Description = "OEM Radio Modem"
        radio.FirmwareFile = ""
        radio.Comments = ""
        ' The same empty containers are created first so the Add calls below do not append to a
        ' previous model's data. OTAbaud and LEDmodes are replaced again later in the Sub.
        radio.OTAbaud = New FeatureSetting
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        radio.LEDmodes = New FeatureSetting
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)

        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)

        ' BANDRange gets the same 0.0 to 999.0 bounds as in ModelRVM7, with a different trailing
        ' code string.
        radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "A0")
        radio.MayNeedATSV = False
        ' The paging parameters are built only in this Sub, ModelRVM8S and ModelRVM8R.
        ' PagingProtocol "3" is the same key that Protocol_Primary and Protocol_Alternate below
        ' label POCSAG Decode.
        radio.PagingRx = New PagingRxParmameters
        radio.PagingRx.PagingProtocol = "3"
        ' DataFormat and the paging OTAbaud are built with the parameterless constructor and then
        ' given Command and Expert, so no default key is passed for either one.
        radio.PagingRx.DataFormat = New FeatureSetting
        radio.PagingRx.DataFormat.Command = "DF"
        radio.PagingRx.DataFormat.Expert = True
        radio.PagingRx.DataFormat.Add("0", "Numeric")
        radio.PagingRx.DataFormat.Add("1", "Alpha")
        radio.PagingRx.DataFormat.Add("2", "DF2")
        radio.PagingRx.DataFormat.Add("3", "DF3")
        ' DataFormat keys run 0 to 4, with key 4 labelled Auto. Keys 2 and 3 carry only their own
        ' codes as labels.
        radio.PagingRx.DataFormat.Add("4", "Auto")
        radio.PagingRx.OTAbaud = New FeatureSetting
        radio.PagingRx.OTAbaud.Command = "PR"
        radio.PagingRx.OTAbaud.Expert = True
        ' The paging baud keys are the rates themselves ("512", "1200", "2400"). This differs from
        ' radio.OTAbaud, whose keys are the index strings "0" to "10".
        radio.PagingRx.OTAbaud.Add("512", "512")
        radio.PagingRx.OTAbaud.Add("1200", "1200")
        radio.PagingRx.OTAbaud.Add("2400", "2400")
        ' Both capcodes share bounds of -1 to 2097144. The lower bound of -1 keeps CapCode2's
        ' default of -1 inside the range, while CapCode1 starts at 279001.
        radio.PagingRx.CapCode1 = New IntegerFeature("CC1", 279001, False, "Capcode 1", -1, 2097144)
        radio.PagingRx.CapCode2 = New IntegerFeature("CC2", -1, False, "Capcode 1", -1, 2097144)
        ' Promiscuous mode starts as False, and the value is the same in all three paging
        ' templates.
        radio.PagingRx.Promiscuous = New BinaryFeature("PM", False, False, "Promiscuous Mode")

        radio.BootLoader = BOOTLOADERS.BOOT_2012
        ' This family uses MinBootRev "C1". ModelRVM6 uses "A1", and ModelRVM7, ModelRVM7GX,
        ' ModelM8, ModelTK8 and the locators use "D40".
        radio.MinBootRev = "C1"
        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
        ' IFprogrammable is True only in ModelRVM6, ModelSM, ModelPL and ModelPT. This Sub does
        ' not assign CommandIFBW, so that member keeps its prior value.
        radio.IFprogrammable = False
        radio.CommandFreqList = "ATF"
        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        ' ListenID defaults to FFFF in this family, against 0001 in ModelRVM7, ModelRVM7GX,
        ' ModelM8 and the locators.
        radio.ListenID = New HexSetting("ATLA", "FFFF", False, "Listen also to this ID", "A0")

        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")
        ' The bounds are again 0 to 3, but the keys offered are "0" and "3". Key 3 matches
        ' PagingProtocol above.
        radio.Protocol_Primary = New FeatureSetting("ATMT", 0, True, 0, 3)
        radio.Protocol_Primary.Add("0", "Data Packet")
        radio.Protocol_Primary.Add("3", "POCSAG Decode")

        ' Protocol_Alternate is bounded from -1, so its default of -1, labelled None, falls inside
        ' the -1 to 3 range. Only the three paging templates create Protocol_Alternate.
        radio.Protocol_Alternate = New FeatureSetting("ATMA", -1, True, -1, 3)
        radio.Protocol_Alternate.Add("-1", "None")
        radio.Protocol_Alternate.Add("0", "Data Packet")
        radio.Protocol_Alternate.Add("3", "POCSAG Decode")

        '---- generic serial port
        Dim p As New SerialComPort
        p.Descr = "primary serial port"
        p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
        ' Data bits are limited to 7 and 8 in this family, against 5 to 8 in ModelRVM7.
        p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 7, 8)

        p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
        p.Echo = New Feature("ATE", "0", False, "Char Echo")
        ' CTSthreshold again gets a default and a code string with no bounds, as in ModelRVM7.
        p.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "A0")
        p.IOmode = New FeatureSetting
        p.IOmode.Command = "ATIO"
        p.IOmode.Expert = False
        ' The IO keys 0, 5 and 8 are not contiguous, so a selected mode must be found by its key
        ' string rather than by its position in the list.
        p.IOmode.Add("0", "Serial UART")
        p.IOmode.Add("5", "Digital IO")
        p.IOmode.Add("8", "Tech Series")
        p.Parity = New FeatureSetting
        p.Parity.Command = "ATNB"
        p.Parity.Expert = False
        p.Parity.Add("0", "N")
        p.Parity.Add("1", "O")
        p.Parity.Add("2", "E")
        p.Parity.Add("3", "M")
        p.Parity.Add("4", "S")
        p.CDOperation = New FeatureSetting
        p.CDOperation.Command = "ATR1"
        p.CDOperation.Expert = True
        p.CDOperation.Add("0", "RF Carrier")
        p.CDOperation.Add("1", "Data Det.")
        p.CDOperation.Add("2", "Always On")
        ' Keys 3 and 4 extend carrier-detect operation beyond the three modes that ModelRVM7
        ' offers. The same five-entry list is used in ModelRVM8S, ModelRVM6 and ModelRVM8R.
        p.CDOperation.Add("3", "Always Off")
        p.CDOperation.Add("4", "Data Framing")
        p.BaudRate = New FeatureSetting
        p.BaudRate.Expert = False
        p.BaudRate.Command = "ATBD"
        p.BaudRate.Add("0", "1200")

        p.BaudRate.Add("1", "2400")
        p.BaudRate.Add("2", "4800")
        p.BaudRate.Add("3", "9600")
        p.BaudRate.Add("4", "19200")
        p.BaudRate.Add("5", "38400")
        p.BaudRate.Add("6", "57600")
        p.BaudRate.Add("7", "115200")


        ' The port is complete before it is appended, so radio.ComPorts(0) holds every setting
        ' built above.
        radio.ComPorts.Add(p)
        ' The same four generic Features as in ModelRVM7, in the same order: ATBC, ATCH, ATRV,
        ' ATCT.
        Dim f As New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.Features.Add(f)
        f = New Feature("ATCH", "0", False, "Hardware Flow Control")
        radio.Features.Add(f)
        f = New Feature("ATRV", "0", True, "Remote Access OTA")
        radio.Features.Add(f)
        f = New Feature("ATCT", "60000", False, "Command Mode Time Out")
        radio.Features.Add(f)
        ' RF power may go up to 200 here, with the default still 100.
        radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 200)
        radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "A0")
        radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "A0")
        ' This LEDmodes replaces the empty one created earlier. Keys 0 and 1 enable and disable
        ' the LEDs.
        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")
        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        radio.SleepModes.Add("2", "RX OFF")
        ' The eleven over-the-air rate keys 0 to 10 are identical to ModelRVM7's, including the
        ' default of "5".
        radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
        radio.OTAbaud.Add("0", "800 2L")
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("4", "8000 4L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")
        radio.OTAbaud.Add("7", "5142 2L")
        radio.OTAbaud.Add("8", "9600 4L")
        radio.OTAbaud.Add("9", "2000 2L")
        radio.OTAbaud.Add("10", "14400 4L")

        ' The same six NARROW channels, with equal value pairs, are built in ModelRVM8S, ModelRVM6
        ' and ModelRVM8R. Channel 5 at 457.55 sits below channel 1, so list order follows channel
        ' number rather than frequency.
        Dim t As Frequency = New Frequency(462.2125, 462.2125, Frequency.BANDWIDTHTYPES.NARROW, 1)
        radio.Channels.Add(t)
        t = New Frequency(462.4375, 462.4375, Frequency.BANDWIDTHTYPES.NARROW, 2)
        radio.Channels.Add(t)
        t = New Frequency(467.2125, 467.2125, Frequency.BANDWIDTHTYPES.NARROW, 3)
        radio.Channels.Add(t)
        t = New Frequency(467.4375, 467.4375, Frequency.BANDWIDTHTYPES.NARROW, 4)
        radio.Channels.Add(t)
        t = New Frequency(457.55, 457.55, Frequency.BANDWIDTHTYPES.NARROW, 5)
        radio.Channels.Add(t)
        t = New Frequency(465.7, 465.7, Frequency.BANDWIDTHTYPES.NARROW, 6)
        radio.Channels.Add(t)

        ' The same four all-"0000" repeater rows and default flags as in ModelRVM7.
        radio.Repeater = New RepeaterSetting("ATX")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        ' TP_SCADA is hidden only by this template. TP_GXtab, hidden for ModelRVM7, stays visible
        ' here.
        radio.UnusedTabs.Add("SecurityTab")
        radio.UnusedTabs.Add("TP_DART")
        radio.UnusedTabs.Add("TP_SCADA")

    End Sub

    ''' <summary>
    ''' Builds the paging template of ModelRVM8T and adds TDMA and GPS parameters on top.
    ''' GroupNumber is never assigned here, so it keeps whatever value radio already carried. The
    ''' OTAbaud and SleepModes lists differ from the rest of the family. There is no Try block.
    ''' </summary>
    Friend Sub ModelRVM8S(ByRef radio As TornetoModel)

        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M8S", False)
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)

        radio.Description = "Radio Modem Module"
        radio.FirmwareFile = ""
        radio.Comments = ""


        radio.OTAbaud = New FeatureSetting
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        radio.LEDmodes = New FeatureSetting
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)

        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
        ' BANDRange is built with the same bounds but without a trailing code string, unlike the
        ' other templates.
        radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0)
        radio.MayNeedATSV = False
        radio.PagingRx = New PagingRxParmameters
        radio.PagingRx.PagingProtocol = "3"
        radio.PagingRx.DataFormat = New FeatureSetting
        radio.PagingRx.DataFormat.Command = "DF"
        radio.PagingRx.DataFormat.Expert = True
        radio.PagingRx.DataFormat.Add("0", "Numeric")
        radio.PagingRx.DataFormat.Add("1", "Alpha")
        radio.PagingRx.DataFormat.Add("2", "DF2")
        radio.PagingRx.DataFormat.Add("3", "DF3")
        radio.PagingRx.DataFormat.Add("4", "Auto")
        radio.PagingRx.OTAbaud = New FeatureSetting
        radio.PagingRx.OTAbaud.Command = "PR"
        radio.PagingRx.OTAbaud.Expert = True
        radio.PagingRx.OTAbaud.Add("512", "512")
        radio.PagingRx.OTAbaud.Add("1200", "1200")
        radio.PagingRx.OTAbaud.Add("2400", "2400")
        radio.PagingRx.CapCode1 = New IntegerFeature("CC1", 279001, False, "Capcode 1", -1, 2097144)
        radio.PagingRx.CapCode2 = New IntegerFeature("CC2", -1, False, "Capcode 1", -1, 2097144)
        radio.PagingRx.Promiscuous = New BinaryFeature("PM", False, False, "Promiscuous Mode")

        radio.BootLoader = BOOTLOADERS.BOOT_2012
        radio.MinBootRev = "C1"
        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
        radio.IFprogrammable = False
        radio.CommandFreqList = "ATF"
        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        ' ListenID also gets no trailing code string here.
        radio.ListenID = New HexSetting("ATLA", "FFFF", False, "Listen also to this ID")

        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")

        ' TDMA slot time defaults to "100" within 10 to 1000, and slot quantity defaults to "1"
        ' within 1 to 99. Epoch time and slot number share 1 to 3659. The defaults are strings
        ' while the bounds are numbers. The locator Subs widen all of these bounds.
        radio.TDMAsettings = New TDMAparameters
        radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", "100", True, "TDMA Slot Time", 10, 1000)
        radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", "1", True, "TDMA Slot Qty", 1, 99)
        radio.TDMAsettings.EpochTime = New Feature("TDMATIME", "10", False, "TDMA Epoch Time", 1, 3659)
        radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", "1", False, "My Slot Number", 1, 3659)

        ' The primary and alternate protocols match ModelRVM8T exactly: keys 0 and 3, with -1
        ' meaning None for the alternate.
        radio.Protocol_Primary = New FeatureSetting("ATMT", 0, True, 0, 3)
        radio.Protocol_Primary.Add("0", "Data Packet")
        radio.Protocol_Primary.Add("3", "POCSAG Decode")

        radio.Protocol_Alternate = New FeatureSetting("ATMA", -1, True, -1, 3)
        radio.Protocol_Alternate.Add("-1", "None")
        radio.Protocol_Alternate.Add("0", "Data Packet")
        radio.Protocol_Alternate.Add("3", "POCSAG Decode")

        '---- generic serial port
        Dim p As New SerialComPort
        p.Descr = "primary serial port"
        p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
        p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 7, 8)

        p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
        p.Echo = New Feature("ATE", "0", False, "Char Echo")
        ' CTSthreshold is built here without a trailing code string, unlike the other Subs in this
        ' family.
        p.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold")
        p.IOmode = New FeatureSetting
        p.IOmode.Command = "ATIO"
        p.IOmode.Expert = False
        p.IOmode.Add("0", "Serial UART")
        p.IOmode.Add("5", "Digital IO")
        p.IOmode.Add("8", "Tech Series")
        p.Parity = New FeatureSetting
        p.Parity.Command = "ATNB"
        p.Parity.Expert = False
        p.Parity.Add("0", "N")
        p.Parity.Add("1", "O")
        p.Parity.Add("2", "E")
        p.Parity.Add("3", "M")
        p.Parity.Add("4", "S")
        p.CDOperation = New FeatureSetting
        p.CDOperation.Command = "ATR1"
        p.CDOperation.Expert = True
        p.CDOperation.Add("0", "RF Carrier")
        p.CDOperation.Add("1", "Data Det.")
        p.CDOperation.Add("2", "Always On")
        p.CDOperation.Add("3", "Always Off")
        p.CDOperation.Add("4", "Data Framing")
        p.BaudRate = New FeatureSetting
        p.BaudRate.Expert = False
        p.BaudRate.Command = "ATBD"
        p.BaudRate.Add("0", "1200")

        p.BaudRate.Add("1", "2400")
        p.BaudRate.Add("2", "4800")
        p.BaudRate.Add("3", "9600")
        p.BaudRate.Add("4", "19200")
        p.BaudRate.Add("5", "38400")
        p.BaudRate.Add("6", "57600")
        p.BaudRate.Add("7", "115200")


        ' The port is appended before the GPS block is built; the two do not depend on each other.
        radio.ComPorts.Add(p)

        ' GPSfeatures is created only here, in ModelRVM7GX and in the locator Subs. GPSmodes
        ' defaults to "2", which is one of the keys added below.
        radio.GPSfeatures = New GPSparamters
        radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "2", False)
        radio.GPSfeatures.GPSmodes.Expert = False
        ' The waypoint prefix and NMEA output switch receive numeric defaults of 0 and 1 and no
        ' bounds.
        radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
        radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
        ' The NMEA rate defaults to 5 within 0 to 99, and the active report interval defaults to
        ' 10 within 1 to 999.
        radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0.0, 99.0)
        radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1.0, 999.0)
        radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1.0, 999.0)
        ' The proximity, movement and speed triggers all default to 0 within 0 to 999, and in this
        ' template they are the only GPS settings passed True as the third argument.
        radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0.0, 999.0)
        radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0.0, 999.0)
        radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0.0, 999.0)
        ' GPS mode keys here are 1 to 5, 11 and 15, with key 1 as the disabled mode. The locator
        ' Subs use key 0 for that same label instead.
        radio.GPSfeatures.GPSmodes.Add("1", "GPS Disabled.  MODEM only")
        radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
        radio.GPSfeatures.GPSmodes.Add("3", "Radar")
        radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
        radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
        radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
        radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")
        ' Input bits 0 to 2 are all NOTUSED for this model. The locator Subs give the same three
        ' bits ACTIVELOW, ACTIVEHIGH and EXCEPTION.
        radio.GPSfeatures.AddInputBit(0, BITFUNCTION.NOTUSED)
        radio.GPSfeatures.AddInputBit(1, BITFUNCTION.NOTUSED)
        radio.GPSfeatures.AddInputBit(2, BITFUNCTION.NOTUSED)

        ' The mask starts at 0. Its entries use the numbers 0, 1, 7, 3, 4, 6 and 8, which are
        ' neither contiguous nor in ascending order, so nothing should assume list position equals
        ' the number. Only GLL is passed True.
        radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False)
        radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
        radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
        radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
        radio.GPSfeatures.NMEAmask.Add(3, False, "VTG")
        radio.GPSfeatures.NMEAmask.Add(4, False, "GSV")
        radio.GPSfeatures.NMEAmask.Add(6, False, "HPR")
        radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")

        ' The same four generic Features as the other modem templates.
        Dim f As New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.Features.Add(f)
        f = New Feature("ATCH", "0", False, "Hardware Flow Control")
        radio.Features.Add(f)
        f = New Feature("ATRV", "0", True, "Remote Access OTA")
        radio.Features.Add(f)
        f = New Feature("ATCT", "60000", False, "Command Mode Time Out")
        radio.Features.Add(f)
        radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 200)
        radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0)

        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")
        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        ' Key 2 here is labelled TX,RX OFF, and RX OFF moves to key 4. In ModelRVM7, ModelRVM8T,
        ' ModelRVM6 and ModelRVM8R, key 2 is RX OFF, so the same stored number maps to a different
        ' label across templates.
        radio.SleepModes.Add("2", "TX,RX OFF")
        radio.SleepModes.Add("4", "RX OFF")

        ' This template offers only keys 1, 2, 3, 5, 6, 7 and 8. The default "5" is still among
        ' them, but keys 0, 4, 9 and 10 from the other modem templates are absent.
        radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")
        radio.OTAbaud.Add("7", "5142 2L")
        radio.OTAbaud.Add("8", "9600 4L")

        ' The same six-channel plan as ModelRVM8T.
        Dim t As Frequency = New Frequency(462.2125, 462.2125, Frequency.BANDWIDTHTYPES.NARROW, 1)
        radio.Channels.Add(t)
        t = New Frequency(462.4375, 462.4375, Frequency.BANDWIDTHTYPES.NARROW, 2)
        radio.Channels.Add(t)
        t = New Frequency(467.2125, 467.2125, Frequency.BANDWIDTHTYPES.NARROW, 3)
        radio.Channels.Add(t)
        t = New Frequency(467.4375, 467.4375, Frequency.BANDWIDTHTYPES.NARROW, 4)
        radio.Channels.Add(t)
        t = New Frequency(457.55, 457.55, Frequency.BANDWIDTHTYPES.NARROW, 5)
        radio.Channels.Add(t)
        t = New Frequency(465.7, 465.7, Frequency.BANDWIDTHTYPES.NARROW, 6)
        radio.Channels.Add(t)

        radio.Repeater = New RepeaterSetting("ATX")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        ' TP_PLtab is hidden here, where ModelRVM8T hid TP_SCADA instead.
        radio.UnusedTabs.Add("SecurityTab")
        radio.UnusedTabs.Add("TP_DART")
        radio.UnusedTabs.Add("TP_PLtab")
        ' TechSeriesIO is assigned only here and in ModelRVM6, ModelRVM8R, ModelM8 and ModelTK8,
        ' always with the same arguments. Other templates leave the member untouched.
        radio.TechSeriesIO = New TechIO("?", 1, "Unknown", 8)
    End Sub


    ''' <summary>
    ''' Builds a modem template with no paging, no alternate protocol, no GPS and no TDMA.
    ''' IFprogrammable is True, and the OTAbaud list has one gap. There is no Try block.
    ''' </summary>
    Friend Sub ModelRVM6(ByRef radio As TornetoModel)

        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M6S", False)
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)
        radio.Description = "Radio Modem Module"
        radio.FirmwareFile = ""
        radio.Comments = ""


        radio.OTAbaud = New FeatureSetting
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        radio.LEDmodes = New FeatureSetting
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)

        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
        radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "A0")
        radio.MayNeedATSV = False
        ' PagingRx is cleared here, as in ModelRVM7, so readers must allow for Nothing.
        radio.PagingRx = Nothing
        radio.BootLoader = BOOTLOADERS.BOOT_2012
        ' "A1" is the lowest MinBootRev string in the module and appears only in this template.
        radio.MinBootRev = "A1"
        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
        ' The IF is marked programmable here, while CommandIFBW is not assigned and keeps its
        ' previous value.
        radio.IFprogrammable = True
        radio.CommandFreqList = "ATF"
        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        radio.ListenID = New HexSetting("ATLA", "FFFF", False, "Listen also to this ID", "A0")

        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")
        ' The primary protocol offers keys 0 and 3 within bounds of 0 to 3, and no
        ' Protocol_Alternate is built.
        radio.Protocol_Primary = New FeatureSetting("ATMT", 0, True, 0, 3)
        radio.Protocol_Primary.Add("0", "Data Packet")
        radio.Protocol_Primary.Add("3", "POCSAG Decode")


        '---- generic serial port
        Dim p As New SerialComPort
        p.Descr = "primary serial port"
        p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
        p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 7, 8)

        p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
        p.Echo = New Feature("ATE", "0", False, "Char Echo")
        p.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "A0")
        p.IOmode = New FeatureSetting
        p.IOmode.Command = "ATIO"
        p.IOmode.Expert = False
        p.IOmode.Add("0", "Serial UART")
        p.IOmode.Add("5", "Digital IO")
        p.IOmode.Add("8", "Tech Series")
        p.Parity = New FeatureSetting
        p.Parity.Command = "ATNB"
        p.Parity.Expert = False
        p.Parity.Add("0", "N")
        p.Parity.Add("1", "O")
        p.Parity.Add("2", "E")
        p.Parity.Add("3", "M")
        p.Parity.Add("4", "S")
        p.CDOperation = New FeatureSetting
        p.CDOperation.Command = "ATR1"
        p.CDOperation.Expert = True
        p.CDOperation.Add("0", "RF Carrier")
        p.CDOperation.Add("1", "Data Det.")
        p.CDOperation.Add("2", "Always On")
        p.CDOperation.Add("3", "Always Off")
        p.CDOperation.Add("4", "Data Framing")
        p.BaudRate = New FeatureSetting
        p.BaudRate.Expert = False
        p.BaudRate.Command = "ATBD"
        p.BaudRate.Add("0", "1200")

        p.BaudRate.Add("1", "2400")
        p.BaudRate.Add("2", "4800")
        p.BaudRate.Add("3", "9600")
        p.BaudRate.Add("4", "19200")
        p.BaudRate.Add("5", "38400")
        p.BaudRate.Add("6", "57600")
        p.BaudRate.Add("7", "115200")


        radio.ComPorts.Add(p)
        Dim f As Feature = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.Features.Add(f)
        f = New Feature("ATCH", "0", False, "Hardware Flow Control")
        radio.Features.Add(f)
        f = New Feature("ATRV", "0", True, "Remote Access OTA")
        radio.Features.Add(f)
        f = New Feature("ATCT", "60000", False, "Command Mode Time Out")
        radio.Features.Add(f)
        ' RF power may go up to 200, as in ModelRVM8T and ModelRVM8S.
        radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 200)

        radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "A0")
        radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "A0")
        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")
        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        radio.SleepModes.Add("2", "RX OFF")
        ' The keys run 0 to 6 and then 8 to 10. Key 7 is the only one missing compared with
        ' ModelRVM7's list, and the default "5" is still present.
        radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
        radio.OTAbaud.Add("0", "800 2L")
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("4", "8000 4L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")

        radio.OTAbaud.Add("8", "9600 4L")
        radio.OTAbaud.Add("9", "2000 2L")
        radio.OTAbaud.Add("10", "14400 4L")

        ' The same six NARROW channels as ModelRVM8T.
        Dim t As Frequency = New Frequency(462.2125, 462.2125, Frequency.BANDWIDTHTYPES.NARROW, 1)
        radio.Channels.Add(t)
        t = New Frequency(462.4375, 462.4375, Frequency.BANDWIDTHTYPES.NARROW, 2)
        radio.Channels.Add(t)
        t = New Frequency(467.2125, 467.2125, Frequency.BANDWIDTHTYPES.NARROW, 3)
        radio.Channels.Add(t)
        t = New Frequency(467.4375, 467.4375, Frequency.BANDWIDTHTYPES.NARROW, 4)
        radio.Channels.Add(t)
        t = New Frequency(457.55, 457.55, Frequency.BANDWIDTHTYPES.NARROW, 5)
        radio.Channels.Add(t)
        t = New Frequency(465.7, 465.7, Frequency.BANDWIDTHTYPES.NARROW, 6)
        radio.Channels.Add(t)

        radio.Repeater = New RepeaterSetting("ATX")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)


        ' Only SecurityTab and TP_DART are hidden, so TP_PLtab stays visible for this model.
        radio.UnusedTabs.Add("SecurityTab")
        radio.UnusedTabs.Add("TP_DART")

        radio.TechSeriesIO = New TechIO("?", 1, "Unknown", 8)

    End Sub

    ''' <summary>
    ''' Builds a receive-only template from the paging layout of ModelRVM8T. RFpowerSetting and
    ''' MaxPacketSize are never assigned, and Features gets only two entries. Those members keep
    ''' whatever radio already held. There is no Try block.
    ''' </summary>
    Friend Sub ModelRVM8R(ByRef radio As TornetoModel)

        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M8R", False)
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)

        radio.Description = "Data Receiver Module"
        radio.FirmwareFile = ""
        radio.Comments = ""


        radio.OTAbaud = New FeatureSetting
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        radio.LEDmodes = New FeatureSetting
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)

        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
        ' BANDRange uses the same bounds and code string as ModelRVM8T.
        radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "A0")
        radio.MayNeedATSV = False
        radio.PagingRx = New PagingRxParmameters
        radio.PagingRx.PagingProtocol = "3"
        radio.PagingRx.DataFormat = New FeatureSetting
        radio.PagingRx.DataFormat.Command = "DF"
        radio.PagingRx.DataFormat.Expert = True
        radio.PagingRx.DataFormat.Add("0", "Numeric")
        radio.PagingRx.DataFormat.Add("1", "Alpha")
        radio.PagingRx.DataFormat.Add("2", "DF2")
        radio.PagingRx.DataFormat.Add("3", "DF3")
        radio.PagingRx.DataFormat.Add("4", "Auto")
        radio.PagingRx.OTAbaud = New FeatureSetting
        radio.PagingRx.OTAbaud.Command = "PR"
        radio.PagingRx.OTAbaud.Expert = True
        radio.PagingRx.OTAbaud.Add("512", "512")
        radio.PagingRx.OTAbaud.Add("1200", "1200")
        radio.PagingRx.OTAbaud.Add("2400", "2400")

        ' The capcode bounds and defaults match the other paging templates: -1 to 2097144, with
        ' CapCode2 starting at -1.
        radio.PagingRx.CapCode1 = New IntegerFeature("CC1", 279001, False, "Capcode 1", -1, 2097144)
        radio.PagingRx.CapCode2 = New IntegerFeature("CC2", -1, False, "Capcode 1", -1, 2097144)
        radio.PagingRx.Promiscuous = New BinaryFeature("PM", False, False, "Promiscuous Mode")

        radio.BootLoader = BOOTLOADERS.BOOT_2012
        radio.MinBootRev = "C1"
        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
        ' IFprogrammable is False and CommandIFBW is not assigned.
        radio.IFprogrammable = False
        radio.CommandFreqList = "ATF"
        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        radio.ListenID = New HexSetting("ATLA", "FFFF", False, "Listen also to this ID", "A0")

        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")

        ' The primary and alternate protocols match ModelRVM8T, including the -1 None key on the
        ' alternate.
        radio.Protocol_Primary = New FeatureSetting("ATMT", 0, True, 0, 3)
        radio.Protocol_Primary.Add("0", "Data Packet")
        radio.Protocol_Primary.Add("3", "POCSAG Decode")

        radio.Protocol_Alternate = New FeatureSetting("ATMA", -1, True, -1, 3)
        radio.Protocol_Alternate.Add("-1", "None")
        radio.Protocol_Alternate.Add("0", "Data Packet")
        radio.Protocol_Alternate.Add("3", "POCSAG Decode")


        '---- generic serial port
        Dim p As New SerialComPort
        p.Descr = "primary serial port"
        p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
        p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 7, 8)

        p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
        p.Echo = New Feature("ATE", "0", False, "Char Echo")
        ' This port is otherwise identical to ModelRVM8T's port, including the five carrier-detect
        ' modes.
        p.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "A0")
        p.IOmode = New FeatureSetting
        p.IOmode.Command = "ATIO"
        p.IOmode.Expert = False
        p.IOmode.Add("0", "Serial UART")
        p.IOmode.Add("5", "Digital IO")
        p.IOmode.Add("8", "Tech Series")
        p.Parity = New FeatureSetting
        p.Parity.Command = "ATNB"
        p.Parity.Expert = False
        p.Parity.Add("0", "N")
        p.Parity.Add("1", "O")
        p.Parity.Add("2", "E")
        p.Parity.Add("3", "M")
        p.Parity.Add("4", "S")
        p.CDOperation = New FeatureSetting
        p.CDOperation.Command = "ATR1"
        p.CDOperation.Expert = True
        p.CDOperation.Add("0", "RF Carrier")
        p.CDOperation.Add("1", "Data Det.")
        p.CDOperation.Add("2", "Always On")
        p.CDOperation.Add("3", "Always Off")
        p.CDOperation.Add("4", "Data Framing")
        p.BaudRate = New FeatureSetting
        p.BaudRate.Expert = False
        p.BaudRate.Command = "ATBD"
        p.BaudRate.Add("0", "1200")

        p.BaudRate.Add("1", "2400")
        p.BaudRate.Add("2", "4800")
        p.BaudRate.Add("3", "9600")
        p.BaudRate.Add("4", "19200")
        p.BaudRate.Add("5", "38400")
        p.BaudRate.Add("6", "57600")
        p.BaudRate.Add("7", "115200")


        ' The port is complete before it is appended, so radio.ComPorts(0) holds every setting
        ' built above.
        radio.ComPorts.Add(p)
        ' Only ATCH and ATCT are placed in Features here. ATBC and ATRV, present in the
        ' transmitting templates' lists, are left out.
        Dim f As New Feature("ATCH", "0", False, "Hardware Flow Control")
        radio.Features.Add(f)
        f = New Feature("ATCT", "60000", False, "Command Mode Time Out")
        radio.Features.Add(f)

        ' CDthreshold and GroupNumber match ModelRVM8T.
        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "A0")
        radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "A0")

        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")
        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        radio.SleepModes.Add("2", "RX OFF")
        ' The full eleven-key over-the-air list with default "5" is still built for this template.
        radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
        radio.OTAbaud.Add("0", "800 2L")
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("4", "8000 4L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")
        radio.OTAbaud.Add("7", "5142 2L")
        radio.OTAbaud.Add("8", "9600 4L")
        radio.OTAbaud.Add("9", "2000 2L")
        radio.OTAbaud.Add("10", "14400 4L")

        Dim t As Frequency = New Frequency(462.2125, 462.2125, Frequency.BANDWIDTHTYPES.NARROW, 1)
        radio.Channels.Add(t)
        t = New Frequency(462.4375, 462.4375, Frequency.BANDWIDTHTYPES.NARROW, 2)
        radio.Channels.Add(t)
        t = New Frequency(467.2125, 467.2125, Frequency.BANDWIDTHTYPES.NARROW, 3)
        radio.Channels.Add(t)
        t = New Frequency(467.4375, 467.4375, Frequency.BANDWIDTHTYPES.NARROW, 4)
        radio.Channels.Add(t)
        t = New Frequency(457.55, 457.55, Frequency.BANDWIDTHTYPES.NARROW, 5)
        radio.Channels.Add(t)
        t = New Frequency(465.7, 465.7, Frequency.BANDWIDTHTYPES.NARROW, 6)
        radio.Channels.Add(t)
        ' The repeater table and flags are built just as in the transmitting templates.
        radio.Repeater = New RepeaterSetting("ATX")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        ' This template hides SecurityTab, TP_PLtab and TP_DART, in a different order from
        ' ModelRVM8S; only membership matters for the list's contents.
        radio.UnusedTabs.Add("SecurityTab")
        radio.UnusedTabs.Add("TP_PLtab")
        radio.UnusedTabs.Add("TP_DART")
        radio.TechSeriesIO = New TechIO("?", 1, "Unknown", 8)
    End Sub
    ''' <summary>
    ''' Builds a GPS-with-TDMA template. Several members are assigned twice, the later assignment
    ''' replacing the earlier: BusyChanLock, RemoteAccess, Repeater, SingleHop, RepeaterDelay and
    ''' OTAbaud. PagingRx, Protocol_Primary and TechSeriesIO are never assigned. There is no Try
    ''' block.
    ''' </summary>
    Friend Sub ModelRVM7GX(ByRef radio As TornetoModel)

        radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-GX", False)
        radio.SerialNumber = New FeatureSetting("ATSL", "", False)

        radio.Description = "GPS Transponder"

        radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
        radio.Comments = ""

        radio.BootLoader = BOOTLOADERS.BOOT_2012
        radio.MinBootRev = "D40"

        radio.FirmwareFile = ""
        ' MayNeedATSV is set before the containers below are created; the order does not matter,
        ' since none of these assignments reads another member.
        radio.MayNeedATSV = False
        radio.OTAbaud = New FeatureSetting
        ' This parameterless RepeaterSetting is replaced later in the Sub by one built with "ATX"
        ' and four rows. Only the later object remains on radio.
        radio.Repeater = New RepeaterSetting
        radio.Channels = New List(Of Frequency)
        radio.ComPorts = New List(Of SerialComPort)
        radio.Features = New List(Of Feature)
        radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
        radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
        radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "A0")
        ' BusyChanLock and RemoteAccess are assigned again further down with identical arguments,
        ' so these two objects are discarded.
        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")

        ' The command timeout is bounded 100 to 120000 here, and the 60000 default lies inside
        ' that range.
        radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)
        ' Crypto is built with an empty command string, a default of 1 and bounds of 3 to 16. The
        ' locator Subs use the command ATEN and add a third key, 2.
        radio.Crypto = New FeatureSetting("", 1, True)
        radio.Crypto.MinValue = 3
        radio.Crypto.MaxValue = 16
        radio.Crypto.Add("0", "OFF")
        radio.Crypto.Add("1", "AES")

        ' The TDMA bounds match ModelRVM8S, but slot quantity and slot number also get trailing
        ' code strings.
        radio.TDMAsettings = New TDMAparameters
        radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", "100", True, "TDMA Slot Time", 10, 1000)
        radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", "1", True, "TDMA Slot Qty", 1, 99, "B22")
        radio.TDMAsettings.EpochTime = New Feature("TDMATIME", "10", False, "TDMA Epoch Time", 1, 3659)
        radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", "1", False, "My Slot Number", 1, 3659, "B23")

        ' SingleHop and RepeaterDelay are rebuilt with the same arguments near the end of the Sub,
        ' so these first objects are replaced.
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        radio.CommandIFBW = "ATBW"
        radio.IFprogrammable = False
        radio.CommandFreqList = "ATF"
        radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
        radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
        radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
        radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
        radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
        ' ListenID uses the 0001 default of ModelRVM7, not the FFFF of the paging family.
        radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

        '--- PTT1 Features------
        Dim f As Feature = New Feature("ATCH", "0", False, "Hardware Flow Control")
        radio.Features.Add(f)

        ' ATRV is passed False as the third argument here, where ModelRVM7's Features entry passes
        ' True.
        f = New Feature("ATRV", "0", False, "Remote Access OTA")
        radio.Features.Add(f)
        ' DATAMUTE appears in Features only in this Sub and the three locator Subs, and only here
        ' with a trailing code string.
        f = New Feature("DATAMUTE", "0", False, "Do not transmit serial data", "C12")
        radio.Features.Add(f)

        ' RF power is bounded 0 to 110, as in ModelRVM7.
        radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
        '--- PTT1 End ---

        radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
        ' MaxPacketSize defaults to 400 within 1 to 2000, and GroupNumber defaults to 0 within 0
        ' to 255.
        radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
        radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "B9")

        radio.LEDmodes = New FeatureSetting("ATL", "0", False)
        radio.LEDmodes.Expert = False
        radio.LEDmodes.Add("0", "LEDs enabled")
        radio.LEDmodes.Add("1", "LEDs disabled")


        ' Sleep keys 0 to 2 follow ModelRVM7's labels.
        radio.SleepModes = New FeatureSetting("ATSM", "0", True)
        radio.SleepModes.Add("0", "Normal")
        radio.SleepModes.Add("1", "DTR")
        radio.SleepModes.Add("2", "RX OFF")

        Dim p As New SerialComPort
        p.Descr = "Front panel serial port"

        ' StopBits is the only port setting passed True as the third argument here, where every
        ' other template passes False for it.
        p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
        p.StopBits = New IntegerFeature("ATNS", 1, True, "Num of Stop Bits", 1, 2)
        p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
        p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
        p.Echo = New Feature("ATE", "0", False, "Char Echo")
        p.Parity = New FeatureSetting
        p.Parity.Command = "ATNB"
        p.Parity.Expert = False
        p.Parity.Add("0", "N")
        p.Parity.Add("1", "O")
        p.Parity.Add("2", "E")
        p.Parity.Add("3", "M")
        p.Parity.Add("4", "S")
        ' The interface keys 0 to 4 follow ModelRVM7's list.
        p.IOmode = New FeatureSetting
        p.IOmode.Command = "ATIO"
        p.IOmode.Expert = False
        p.IOmode.Add("0", "RS232")
        p.IOmode.Add("1", "Mimic")
        p.IOmode.Add("2", "RS485 Duplex")
        p.IOmode.Add("3", "RS485 Simplex")
        p.IOmode.Add("4", "RS422")
        p.CDOperation = New FeatureSetting
        p.CDOperation.Command = "ATR1"
        p.CDOperation.Expert = True
        p.CDOperation.Add("0", "RF Carrier")
        p.CDOperation.Add("1", "Data Det.")
        p.CDOperation.Add("2", "Always On")
        p.BaudRate = New FeatureSetting
        p.BaudRate.Expert = False
        p.BaudRate.Command = "ATBD"
        p.BaudRate.Add("0", "1200")

        p.BaudRate.Add("1", "2400")
        p.BaudRate.Add("2", "4800")
        p.BaudRate.Add("3", "9600")
        p.BaudRate.Add("4", "19200")
        p.BaudRate.Add("5", "38400")
        p.BaudRate.Add("6", "57600")
        p.BaudRate.Add("7", "115200")
        radio.ComPorts.Add(p)

        ' OTAbaud is built with the parameterless constructor and given Command and Expert
        ' afterwards, so no default key is passed. ModelRVM7 passes "5" through its constructor.
        radio.OTAbaud = New FeatureSetting
        radio.OTAbaud.Expert = True
        radio.OTAbaud.Command = "ATR2"
        radio.OTAbaud.Add("0", "800 2L")
        radio.OTAbaud.Add("1", "1200 2L")
        radio.OTAbaud.Add("2", "2400 2L")
        radio.OTAbaud.Add("3", "4800 2L")
        radio.OTAbaud.Add("4", "8000 4L")
        radio.OTAbaud.Add("5", "9600 2L")
        radio.OTAbaud.Add("6", "19200 4L")
        radio.OTAbaud.Add("7", "5142 2L")
        radio.OTAbaud.Add("8", "9600 4L")
        radio.OTAbaud.Add("9", "2000 2L")
        radio.OTAbaud.Add("10", "14400 4L")


        ' The GPS block matches ModelRVM8S apart from the mask's extra entries and its code
        ' string.
        radio.GPSfeatures = New GPSparamters
        radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "2", False)
        radio.GPSfeatures.GPSmodes.Expert = False
        radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
        radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
        radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0.0, 99.0)
        radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1.0, 999.0)
        radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1.0, 999.0)
        radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0.0, 999.0)
        radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0.0, 999.0)
        radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0.0, 999.0)
        radio.GPSfeatures.GPSmodes.Add("1", "GPS Disabled.  MODEM only")
        radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
        radio.GPSfeatures.GPSmodes.Add("3", "Radar")
        radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
        radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
        radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
        radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")
        radio.GPSfeatures.AddInputBit(0, BITFUNCTION.NOTUSED)
        radio.GPSfeatures.AddInputBit(1, BITFUNCTION.NOTUSED)
        radio.GPSfeatures.AddInputBit(2, BITFUNCTION.NOTUSED)

        ' The mask starts at 0 and receives nine entries: ModelRVM8S's seven plus 5 ZDA and 11
        ' PTNL, again not in ascending order.
        radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "B20")

        radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
        radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
        radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
        radio.GPSfeatures.NMEAmask.Add(3, False, "VTG")
        radio.GPSfeatures.NMEAmask.Add(4, False, "GSV")
        radio.GPSfeatures.NMEAmask.Add(5, False, "ZDA")
        radio.GPSfeatures.NMEAmask.Add(6, False, "HPR")
        radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")
        radio.GPSfeatures.NMEAmask.Add(11, False, "PTNL")


        ' Five channels are created, all at 150.1 with UNKNOWN bandwidth, numbered 1 to 5.
        Dim t As Frequency = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 1)
        radio.Channels.Add(t)
        t = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 2)
        radio.Channels.Add(t)
        t = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 3)
        radio.Channels.Add(t)
        t = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 4)
        radio.Channels.Add(t)
        t = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 5)
        radio.Channels.Add(t)

        radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
        ' This assignment replaces the parameterless RepeaterSetting created near the top of the
        ' Sub.
        radio.Repeater = New RepeaterSetting("ATX")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
        radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
        radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
        radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

        ' Hides SecurityTab, TP_PLtab and TP_DART.
        radio.UnusedTabs.Add("SecurityTab")
        radio.UnusedTabs.Add("TP_PLtab")
        radio.UnusedTabs.Add("TP_DART")

    End Sub

    ''' <summary>
    ''' Builds a modem template matching ModelRVM7 in most values, with the 0, 5, 8 IO modes and
    ''' TechSeriesIO added. The whole body runs inside a Try with an empty Catch. If any step
    ''' throws, the remaining steps are skipped without notice, and radio keeps only the members
    ''' assigned before the failure. FirmwareFile is not assigned.
    ''' </summary>
    Friend Sub ModelM8(ByRef radio As TornetoModel)
        Try

            ' The model string set here is what FindRadioModel compares against for this template.
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M8", False)
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.Description = "Data Radio Modem"
            radio.Comments = ""


            ' The containers are reset first so the later Add calls start empty; OTAbaud and
            ' LEDmodes are replaced again further down.
            radio.OTAbaud = New FeatureSetting
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LEDmodes = New FeatureSetting
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)

            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "A0")
            radio.PagingRx = Nothing
            radio.MayNeedATSV = False
            radio.BootLoader = BOOTLOADERS.BOOT_2012
            ' MinBootRev "D40" matches ModelRVM7.
            radio.MinBootRev = "D40"


            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
            radio.CommandIFBW = "ATBW"
            radio.IFprogrammable = False
            radio.CommandFreqList = "ATF"
            radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            ' The addressing defaults match ModelRVM7, including ListenID 0001.
            radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")
            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")

            '---- generic serial port
            Dim p As New SerialComPort
            p.Descr = "Front panel serial port"
            p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
            p.Echo = New Feature("ATE", "0", False, "Char Echo")

            ' CTSthreshold takes a default and a code string with no bounds.
            p.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "B25")

            p.IOmode = New FeatureSetting
            p.IOmode.Command = "ATIO"
            p.IOmode.Expert = False
            ' Key 0 is labelled just Serial here, and keys 5 and 8 are shared with the paging
            ' family.
            p.IOmode.Add("0", "Serial")
            p.IOmode.Add("5", "Digital IO")
            p.IOmode.Add("8", "Tech Series")

            p.Parity = New FeatureSetting
            p.Parity.Command = "ATNB"
            p.Parity.Expert = False
            p.Parity.Add("0", "N")
            p.Parity.Add("1", "O")
            p.Parity.Add("2", "E")
            p.Parity.Add("3", "M")
            p.Parity.Add("4", "S")
            ' Three carrier-detect modes, as in ModelRVM7.
            p.CDOperation = New FeatureSetting
            p.CDOperation.Command = "ATR1"
            p.CDOperation.Expert = True
            p.CDOperation.Add("0", "RF Carrier")
            p.CDOperation.Add("1", "Data Det.")
            p.CDOperation.Add("2", "Always On")

            p.BaudRate = New FeatureSetting
            p.BaudRate.Expert = False
            p.BaudRate.Command = "ATBD"
            p.BaudRate.Add("0", "1200")

            p.BaudRate.Add("1", "2400")
            p.BaudRate.Add("2", "4800")
            p.BaudRate.Add("3", "9600")
            p.BaudRate.Add("4", "19200")
            p.BaudRate.Add("5", "38400")
            p.BaudRate.Add("6", "57600")
            p.BaudRate.Add("7", "115200")

            ' The port is complete before it is appended, so radio.ComPorts(0) holds every setting
            ' built above.
            radio.ComPorts.Add(p)


            '--- PTT1 Features------

            Dim f As Feature = New Feature("ATBC", "0", False, "Busy Channel Lockout")
            ' The same four generic Features as ModelRVM7. The first one is declared on the line
            ' above.
            radio.Features.Add(f)
            f = New Feature("ATCH", "0", False, "Hardware Flow Control")
            radio.Features.Add(f)
            f = New Feature("ATRV", "0", True, "Remote Access OTA")
            radio.Features.Add(f)
            f = New Feature("ATCT", "60000", False, "Command Mode Time Out")
            radio.Features.Add(f)
            ' RF power is bounded 0 to 110.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)


            '--- PTT1 End ---
            radio.MaxPacketSize = New IntegerFeature("ATTT", 400, True, " Max Packet Size (Bytes)", 1, 2000)
            ' CDthreshold and GroupNumber use the same code strings as ModelRVM7.
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
            radio.GroupNumber = New IntegerFeature("ATGP", 0, True, "Group Number", 0, 255, "B9")

            radio.LEDmodes = New FeatureSetting("ATL", "0", False)
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")


            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("1", "DTR")
            radio.SleepModes.Add("2", "RX OFF")


            ' The eleven-key over-the-air list with default "5", identical to ModelRVM7.
            radio.OTAbaud = New FeatureSetting("ATR2", "5", True)
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            ' The channel plan is ModelRVM7's: equal value pairs on channels 1 and 2, differing
            ' pairs from channel 3, and only channel 6 NARROW.
            Dim t As Frequency = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 1)
            radio.Channels.Add(t)
            t = New Frequency(150.2, 150.2, Frequency.BANDWIDTHTYPES.UNKNOWN, 2)
            radio.Channels.Add(t)
            t = New Frequency(150.3, 150.5, Frequency.BANDWIDTHTYPES.UNKNOWN, 3)
            radio.Channels.Add(t)
            t = New Frequency(150.4, 152.2, Frequency.BANDWIDTHTYPES.UNKNOWN, 4)
            radio.Channels.Add(t)
            t = New Frequency(150.5, 153.2, Frequency.BANDWIDTHTYPES.UNKNOWN, 5)
            radio.Channels.Add(t)
            t = New Frequency(150.6, 154.2, Frequency.BANDWIDTHTYPES.NARROW, 6)
            radio.Channels.Add(t)

            radio.Repeater = New RepeaterSetting("ATX")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

            ' Hides SecurityTab, TP_DART and TP_PLtab.
            radio.UnusedTabs.Add("SecurityTab")
            radio.UnusedTabs.Add("TP_DART")
            radio.UnusedTabs.Add("TP_PLtab")

            ' This is the last step inside the Try, so an earlier failure leaves TechSeriesIO
            ' unassigned.
            radio.TechSeriesIO = New TechIO("?", 1, "Unknown", 8)
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Builds a minimal template inside a Try with an empty Catch. Addressing, busy-channel, remote
    ''' access, repeater, sleep, carrier-detect and group settings are never assigned, so they keep
    ''' whatever radio held before. OTAbaud stays the empty FeatureSetting created at the top.
    ''' FirmwareFile is not assigned.
    ''' </summary>
    Friend Sub ModelTK8(ByRef radio As TornetoModel)
        Try

            radio.ModelNumber = New FeatureSetting("MODEL", "RV-TK8", False)
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)

            radio.Description = "DART Radio Modem"
            radio.Comments = ""


            radio.OTAbaud = New FeatureSetting
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LEDmodes = New FeatureSetting
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)

            ' FirmwareVersion and BANDRange are the only band and version members set besides the
            ' BANDL and BANDH defaults above.
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "A0")
            radio.PagingRx = Nothing
            radio.MayNeedATSV = False

            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"


            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)
            radio.CommandIFBW = "ATBW"
            radio.IFprogrammable = False
            radio.CommandFreqList = "ATF"
            ' The command timeout carries no bounds here.
            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout")

            '---- generic serial port
            Dim p As New SerialComPort
            ' This port never receives Parity or CDOperation, unlike every other port in the
            ' module.
            p.Descr = "Front panel serial port"
            p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)
            p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
            p.Echo = New Feature("ATE", "0", False, "Char Echo")

            ' CTSthreshold gets the same code string as ModelRVM7.
            p.CTSthreshold = New IntegerFeature("ATJF", 3800, True, "CTS Treshold", "B25")

            p.IOmode = New FeatureSetting
            p.IOmode.Command = "ATIO"
            p.IOmode.Expert = False
            ' IO keys 0, 5 and 8, with key 0 labelled Serial.
            p.IOmode.Add("0", "Serial")
            p.IOmode.Add("5", "Digital IO")
            p.IOmode.Add("8", "Tech Series")

            p.BaudRate = New FeatureSetting
            p.BaudRate.Expert = False
            p.BaudRate.Command = "ATBD"
            p.BaudRate.Add("0", "1200")

            p.BaudRate.Add("1", "2400")
            p.BaudRate.Add("2", "4800")
            p.BaudRate.Add("3", "9600")
            p.BaudRate.Add("4", "19200")
            p.BaudRate.Add("5", "38400")
            p.BaudRate.Add("6", "57600")
            p.BaudRate.Add("7", "115200")

            ' The port is complete before it is appended, so radio.ComPorts(0) holds every setting
            ' built above.
            radio.ComPorts.Add(p)


            '--- PTT1 Features------

            Dim f As Feature = New Feature("ATCT", "60000", False, "Command Mode Time Out")
            ' Features receives only the ATCT entry in this template.
            radio.Features.Add(f)
            ' RF power is bounded 0 to 110.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)


            '--- PTT1 End ---

            radio.LEDmodes = New FeatureSetting("ATL", "0", False)
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")

            ' Only one channel is created, at 150.1 with UNKNOWN bandwidth, while Channel above
            ' still allows 1 to 6.
            Dim t As Frequency = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 1)
            radio.Channels.Add(t)

            ' Unlike the other Crypto settings, this one uses the command TURING and fixes both
            ' MinValue and MaxValue at 16. It also sets ValueType and DefaultValue, and offers
            ' keys 0 OFF and 1 AES128.
            radio.Crypto = New FeatureSetting("TURING", 1, True)
            radio.Crypto.MinValue = 16
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES128")
            radio.Crypto.ValueType = "HEX"
            radio.Crypto.DefaultValue = "11112222333344445555666677778888"
            ' TP_DART, hidden by every other template, stays visible here; only SecurityTab and
            ' TP_PLtab are hidden.
            radio.UnusedTabs.Add("SecurityTab")
            radio.UnusedTabs.Add("TP_PLtab")
            radio.TechSeriesIO = New TechIO("?", 1, "Unknown", 8)
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Builds a personal-locator template with TDMA, GPS, encryption and a man-down timer. The body
    ''' is wrapped in a Try with an empty Catch, so a failing step silently ends the fill part way.
    ''' RFpowerSetting and Repeater are assigned twice, the later object replacing the earlier.
    ''' GroupNumber and MaxPacketSize are never assigned.
    ''' </summary>
    Friend Sub ModelSM(ByRef radio As TornetoModel)
        Try
            ' Description is set before ModelNumber here. Order does not matter, since none of
            ' these assignments reads another member.
            radio.Description = "Atlas SM Personal Locator"
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-SM", False)
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)


            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.Comments = ""

            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"

            radio.FirmwareFile = ""
            radio.PagingRx = Nothing
            radio.MayNeedATSV = False
            ' This parameterless RepeaterSetting is replaced by the "ATX" table built near the end
            ' of the Sub.
            radio.Repeater = New RepeaterSetting
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
            radio.OTAbaud = New FeatureSetting
            radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "A0")
            ' PersonalLocFeatures is created only in this Sub, ModelPL and ModelPT. Its
            ' ManDownTime is then replaced on the next line.
            radio.PersonalLocFeatures = New PersonalLocator(15)

            ' The man-down time defaults to 0 within 0 to 9999.
            radio.PersonalLocFeatures.ManDownTime = New IntegerFeature("MANDOWN", 0, False, "Mand Down Time", 0, 9999)

            ' Features gets ATCH, ATRV passed False, and DATAMUTE without a code string, matching
            ' ModelPL and ModelPT.
            Dim f As Feature = New Feature("ATCH", "0", False, "Hardware Flow Control")
            radio.Features.Add(f)

            f = New Feature("ATRV", "0", False, "Remote Access OTA")
            radio.Features.Add(f)
            f = New Feature("DATAMUTE", "0", False, "Do not transmit serial data")
            radio.Features.Add(f)

            ' This RFpowerSetting is replaced by an identical object built a few lines further
            ' down.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            ' The command timeout is bounded 100 to 120000, as in ModelRVM7GX.
            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)

            radio.TDMAsettings = New TDMAparameters
            ' The TDMA bounds are far wider than in ModelRVM7GX: slot time, quantity and epoch
            ' reach 9999, and slot number reaches 32000. EpochTime is passed True here where
            ' ModelRVM7GX passes False.
            radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", "100", True, "TDMA Slot Time", 10, 9999)
            radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", "1", True, "TDMA Slot Qty", 1, 9999)
            radio.TDMAsettings.EpochTime = New Feature("TDMATIME", "10", True, "TDMA Epoch Time", 1, 9999)
            radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", "1", False, "TDMA Slot Number", 1, 32000, "B23")

            radio.CommandIFBW = "ATBW"
            ' The IF is programmable, and CommandIFBW is set just above.
            radio.IFprogrammable = True
            radio.CommandFreqList = "ATF"
            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

            radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
            ' This replaces the RFpowerSetting assigned earlier with an object built from the same
            ' arguments.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
            ' LEDmodes is built with the parameterless constructor and given its Command
            ' afterwards, so no default key is passed. Keys 0, 1 and 4 are not contiguous.
            radio.LEDmodes = New FeatureSetting
            radio.LEDmodes.Command = "ATL"
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")

            radio.LEDmodes.Add("4", "ALert Only")

            ' Crypto uses ATEN with a default of 1 and bounds of 3 to 16, and adds key 2 SCR
            ' beyond the OFF and AES keys of ModelRVM7GX.
            radio.Crypto = New FeatureSetting("ATEN", 1, True)
            radio.Crypto.MinValue = 3
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES")
            radio.Crypto.Add("2", "SCR")

            ' Only sleep keys 0 and 5 are offered, so none of the modem templates' keys 1, 2 or 4
            ' is valid for this model.
            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("5", "TDMA Response")

            ' This OTAbaud replaces the empty one from the top of the Sub. It is built without a
            ' default key, with Command and Expert set afterwards.
            radio.OTAbaud = New FeatureSetting
            radio.OTAbaud.Expert = True
            radio.OTAbaud.Command = "ATR2"
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            ' CTSthreshold is set to Nothing explicitly, so code that reads it from this port must
            ' test for Nothing.
            Dim p As New SerialComPort
            p.CTSthreshold = Nothing
            p.Descr = "Front panel serial port"
            p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)

            p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
            p.Echo = New Feature("ATE", "0", False, "Char Echo")


            p.IOmode = New FeatureSetting
            p.IOmode.Command = "ATIO"
            p.IOmode.Expert = False
            ' Only key 0 is offered for the IO mode.
            p.IOmode.Add("0", "RS232")

            p.Parity = New FeatureSetting
            p.Parity.Command = "ATNB"
            p.Parity.Expert = False
            p.Parity.Add("0", "N")
            p.Parity.Add("1", "O")
            p.Parity.Add("2", "E")
            p.Parity.Add("3", "M")
            p.Parity.Add("4", "S")
            p.CDOperation = New FeatureSetting
            p.CDOperation.Command = "ATR1"
            p.CDOperation.Expert = True
            p.CDOperation.Add("0", "RF Carrier")
            p.CDOperation.Add("1", "Data Det.")
            p.CDOperation.Add("2", "Always On")

            ' The three-argument constructor passes a default of "5", the 38400 entry in the list
            ' below. Expert is never set on this BaudRate, unlike the other ports that assign it.
            p.BaudRate = New FeatureSetting("ATBD", "5", False)
            p.BaudRate.Add("0", "1200")

            p.BaudRate.Add("1", "2400")
            p.BaudRate.Add("2", "4800")
            p.BaudRate.Add("3", "9600")
            p.BaudRate.Add("4", "19200")
            p.BaudRate.Add("5", "38400")
            p.BaudRate.Add("6", "57600")
            p.BaudRate.Add("7", "115200")

            radio.ComPorts.Add(p)


            Dim b As New BaudRateType
            radio.GPSfeatures = New GPSparamters
            ' GPSmodes defaults to "15", one of the keys below. The disabled mode uses key 0 here
            ' rather than key 1.
            radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "15", False)
            radio.GPSfeatures.GPSmodes.Expert = False
            radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
            radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
            radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0.0, 99.0)
            ' The mask starts at 0 with nine entries, the same numbers and order as ModelRVM7GX,
            ' but with a different code string.
            radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "C0")
            radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
            radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
            radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
            radio.GPSfeatures.NMEAmask.Add(3, False, "VTG")
            radio.GPSfeatures.NMEAmask.Add(4, False, "GSV")
            radio.GPSfeatures.NMEAmask.Add(5, False, "ZDA")
            radio.GPSfeatures.NMEAmask.Add(6, False, "HPR")
            radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")
            radio.GPSfeatures.NMEAmask.Add(11, False, "PTNL")

            ' The report intervals and movement distance may reach 9999. The proximity and speed
            ' triggers stay bounded at 999.
            radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1.0, 9999.0)
            radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1.0, 9999.0)
            radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0.0, 999.0)
            radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0.0, 9999.0)
            radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0.0, 999.0)
            radio.GPSfeatures.GPSmodes.Add("0", "GPS Disabled.  MODEM only")
            radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
            radio.GPSfeatures.GPSmodes.Add("3", "Radar")
            radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
            radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
            radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
            radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")
            ' The three input bits get distinct functions here, where the modem templates mark all
            ' three NOTUSED.
            radio.GPSfeatures.AddInputBit(0, BITFUNCTION.ACTIVELOW)
            radio.GPSfeatures.AddInputBit(1, BITFUNCTION.ACTIVEHIGH)
            radio.GPSfeatures.AddInputBit(2, BITFUNCTION.EXCEPTION)

            ' Channel 1 is WIDE at 148.35, channel 2 is UNKNOWN at 150.1, and channels 3 to 6 are
            ' NARROW, each with an equal pair of values. The same plan is built in ModelPL and
            ' ModelPT.
            Dim t As Frequency = New Frequency(148.35, 148.35, Frequency.BANDWIDTHTYPES.WIDE, 1)
            radio.Channels.Add(t)
            t = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 2)
            radio.Channels.Add(t)
            t = New Frequency(150.3, 150.3, Frequency.BANDWIDTHTYPES.NARROW, 3)
            radio.Channels.Add(t)
            t = New Frequency(150.4, 150.4, Frequency.BANDWIDTHTYPES.NARROW, 4)
            radio.Channels.Add(t)
            t = New Frequency(150.5, 150.5, Frequency.BANDWIDTHTYPES.NARROW, 5)
            radio.Channels.Add(t)
            t = New Frequency(150.6, 150.6, Frequency.BANDWIDTHTYPES.NARROW, 6)
            radio.Channels.Add(t)

            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)

            radio.Repeater = New RepeaterSetting("ATX")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

            ' SecurityTab is left visible for this model and for ModelPL. ModelPT and all the
            ' modem templates hide it.
            radio.UnusedTabs.Add("TP_PLtab")
            radio.UnusedTabs.Add("TP_DART")

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Builds the same locator template as ModelSM, inside the same Try with an empty Catch. It
    ''' differs in three places: FirmwareFile is Nothing, the NMEA mask holds only four entries, and
    ''' the same two tabs are hidden.
    ''' </summary>
    Friend Sub ModelPL(ByRef radio As TornetoModel)
        Try
            radio.Description = "Atlas PL Personal Locator"
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-PL", False)
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)

            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.Comments = ""

            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"

            ' FirmwareFile is set to Nothing here, while every other template that assigns it uses
            ' an empty string. Code reading FirmwareFile can see either.
            radio.FirmwareFile = Nothing
            radio.PagingRx = Nothing
            radio.MayNeedATSV = False
            radio.Repeater = New RepeaterSetting
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
            radio.OTAbaud = New FeatureSetting
            radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "A0")
            ' Created with the same argument as in ModelSM; ManDownTime is then replaced on the
            ' next line.
            radio.PersonalLocFeatures = New PersonalLocator(15)

            radio.PersonalLocFeatures.ManDownTime = New IntegerFeature("MANDOWN", 0, False, "Mand Down Time", 0, 9999)

            Dim f As Feature = New Feature("ATCH", "0", False, "Hardware Flow Control")
            radio.Features.Add(f)

            f = New Feature("ATRV", "0", False, "Remote Access OTA")
            radio.Features.Add(f)
            f = New Feature("DATAMUTE", "0", False, "Do not transmit serial data")
            radio.Features.Add(f)

            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            ' The command timeout uses the same 100 to 120000 bounds as ModelSM.
            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)

            radio.TDMAsettings = New TDMAparameters
            radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", "100", True, "TDMA Slot Time", 10, 9999)
            radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", "1", True, "TDMA Slot Qty", 1, 9999)
            radio.TDMAsettings.EpochTime = New Feature("TDMATIME", "10", True, "TDMA Epoch Time", 1, 9999)
            ' Slot number may reach 32000, with the same code string as ModelSM.
            radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", "1", False, "TDMA Slot Number", 1, 32000, "B23")

            radio.CommandIFBW = "ATBW"
            radio.IFprogrammable = True
            radio.CommandFreqList = "ATF"
            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

            radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
            ' This replaces the RFpowerSetting assigned earlier with an identical object.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")
            radio.LEDmodes = New FeatureSetting
            radio.LEDmodes.Command = "ATL"
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")

            radio.LEDmodes.Add("4", "ALert Only")
            ' Crypto matches ModelSM: ATEN, bounds 3 to 16, keys 0 to 2.
            radio.Crypto = New FeatureSetting("ATEN", 1, True)
            radio.Crypto.MinValue = 3
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES")
            radio.Crypto.Add("2", "SCR")


            ' Only sleep keys 0 and 5, as in ModelSM.
            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("5", "TDMA Response")


            radio.OTAbaud = New FeatureSetting
            radio.OTAbaud.Expert = True
            radio.OTAbaud.Command = "ATR2"
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            Dim p As New SerialComPort
            p.Descr = "Front panel serial port"
            p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)

            p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
            p.Echo = New Feature("ATE", "0", False, "Char Echo")


            p.IOmode = New FeatureSetting
            p.IOmode.Command = "ATIO"
            p.IOmode.Expert = False
            p.IOmode.Add("0", "RS232")
            p.Parity = New FeatureSetting
            p.Parity.Command = "ATNB"
            p.Parity.Expert = False
            p.Parity.Add("0", "N")
            p.Parity.Add("1", "O")
            p.Parity.Add("2", "E")
            p.Parity.Add("3", "M")
            p.Parity.Add("4", "S")
            p.CDOperation = New FeatureSetting
            p.CDOperation.Command = "ATR1"
            p.CDOperation.Expert = True
            p.CDOperation.Add("0", "RF Carrier")
            p.CDOperation.Add("1", "Data Det.")
            p.CDOperation.Add("2", "Always On")

            ' The baud default of "5" comes through the constructor, and Expert is left
            ' unassigned.
            p.BaudRate = New FeatureSetting("ATBD", "5", False)
            p.BaudRate.Add("0", "1200")

            p.BaudRate.Add("1", "2400")
            p.BaudRate.Add("2", "4800")
            p.BaudRate.Add("3", "9600")
            p.BaudRate.Add("4", "19200")
            p.BaudRate.Add("5", "38400")
            p.BaudRate.Add("6", "57600")
            p.BaudRate.Add("7", "115200")

            radio.ComPorts.Add(p)

            Dim b As New BaudRateType
            radio.GPSfeatures = New GPSparamters
            radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "15", False)
            radio.GPSfeatures.GPSmodes.Expert = False
            radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
            radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
            radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0.0, 99.0)
            ' Only entries 0, 1, 7 and 8 are added to this mask. The ZDA, VTG, GSV, HPR and PTNL
            ' entries of ModelSM are absent.
            radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "C0")
            radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
            radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
            radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
            radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")
            radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1.0, 9999.0)
            radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1.0, 9999.0)
            radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0.0, 999.0)
            radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0.0, 9999.0)
            radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0.0, 999.0)
            radio.GPSfeatures.GPSmodes.Add("0", "GPS Disabled.  MODEM only")
            radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
            radio.GPSfeatures.GPSmodes.Add("3", "Radar")
            radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
            radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
            radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
            radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")
            radio.GPSfeatures.AddInputBit(0, BITFUNCTION.ACTIVELOW)
            radio.GPSfeatures.AddInputBit(1, BITFUNCTION.ACTIVEHIGH)
            radio.GPSfeatures.AddInputBit(2, BITFUNCTION.EXCEPTION)

            ' The same channel plan as ModelSM, with channel 1 WIDE at 148.35.
            Dim t As Frequency = New Frequency(148.35, 148.35, Frequency.BANDWIDTHTYPES.WIDE, 1)
            radio.Channels.Add(t)
            t = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 2)
            radio.Channels.Add(t)
            t = New Frequency(150.3, 150.3, Frequency.BANDWIDTHTYPES.NARROW, 3)
            radio.Channels.Add(t)
            t = New Frequency(150.4, 150.4, Frequency.BANDWIDTHTYPES.NARROW, 4)
            radio.Channels.Add(t)
            t = New Frequency(150.5, 150.5, Frequency.BANDWIDTHTYPES.NARROW, 5)
            radio.Channels.Add(t)
            t = New Frequency(150.6, 150.6, Frequency.BANDWIDTHTYPES.NARROW, 6)
            radio.Channels.Add(t)
            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)

            ' Replaces the parameterless RepeaterSetting created near the top of the Sub.
            radio.Repeater = New RepeaterSetting("ATX")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)


            ' SecurityTab stays visible, as in ModelSM.
            radio.UnusedTabs.Add("TP_PLtab")
            radio.UnusedTabs.Add("TP_DART")

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Builds the same locator template as ModelPL, inside a Try with an empty Catch. FirmwareFile
    ''' is an empty string, the four-entry NMEA mask is kept, and SecurityTab is added to the hidden
    ''' tabs.
    ''' </summary>
    Friend Sub ModelPT(ByRef radio As TornetoModel)
        Try
            radio.Description = "Atlas PT Personal Locator"
            ' SerialNumber is assigned before ModelNumber here. Order does not matter, since
            ' neither assignment reads the other.
            radio.SerialNumber = New FeatureSetting("ATSL", "", False)
            radio.ModelNumber = New FeatureSetting("MODEL", "RV-M7-PT", False)
            radio.FirmwareVersion = New FeatureSetting("ATVR", "", False)
            radio.Comments = ""

            radio.BootLoader = BOOTLOADERS.BOOT_2012
            radio.MinBootRev = "D40"

            radio.FirmwareFile = ""
            radio.PagingRx = Nothing
            radio.MayNeedATSV = False
            radio.Repeater = New RepeaterSetting
            radio.Channels = New List(Of Frequency)
            radio.ComPorts = New List(Of SerialComPort)
            radio.Features = New List(Of Feature)
            radio.LowerBandFreq = New FeatureSetting("BANDL", "0", False)
            radio.UpperBandFreq = New FeatureSetting("BANDH", "999", False)
            radio.OTAbaud = New FeatureSetting
            radio.BANDRange = New Feature("BAND", 0, False, "This model's frequency band", 0.0, 999.0, "A0")
            ' PersonalLocFeatures and its ManDownTime are built exactly as in ModelSM and ModelPL.
            radio.PersonalLocFeatures = New PersonalLocator(15)

            radio.PersonalLocFeatures.ManDownTime = New IntegerFeature("MANDOWN", 0, False, "Mand Down Time", 0, 9999)

            Dim f As Feature = New Feature("ATCH", "0", False, "Hardware Flow Control")
            radio.Features.Add(f)

            f = New Feature("ATRV", "0", False, "Remote Access OTA")
            radio.Features.Add(f)
            f = New Feature("DATAMUTE", "0", False, "Do not transmit serial data")
            radio.Features.Add(f)

            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CommandModeTimeout = New IntegerFeature("ATCT", 60000, True, "Command mode Timeout", 100, 120000)

            radio.TDMAsettings = New TDMAparameters
            radio.TDMAsettings.SlotTime = New Feature("SLOTTIME", "100", True, "TDMA Slot Time", 10, 9999)
            radio.TDMAsettings.SlotQuantity = New Feature("SLOTQTY", "1", True, "TDMA Slot Qty", 1, 9999)
            radio.TDMAsettings.EpochTime = New Feature("TDMATIME", "10", True, "TDMA Epoch Time", 1, 9999)
            ' The TDMA bounds match the other two locator templates.
            radio.TDMAsettings.SlotNumber = New Feature("SLOTNUM", "1", False, "TDMA Slot Number", 1, 32000, "B23")

            radio.CommandIFBW = "ATBW"
            radio.IFprogrammable = True
            radio.CommandFreqList = "ATF"
            radio.MyID = New HexSetting("ATMY", "1234", False, "This unit's ID")
            radio.TOID = New HexSetting("TOID", "1000", False, "Send to this ID")
            radio.IDMask = New HexSetting("ATMK", "FFFF", False, "Address Mask")
            radio.ListenID = New HexSetting("ATLA", "0001", False, "Listen also to this ID", "C22")

            radio.BusyChanLock = New Feature("ATBC", "0", False, "Busy Channel Lockout")
            radio.RemoteAccess = New Feature("ATRV", "0", True, "Remote Access")
            ' This second RF power assignment replaces the first with an identical object.
            radio.RFpowerSetting = New IntegerFeature("ATPO", 100, False, "RF Power Output", 0, 110)
            radio.CDthreshold = New IntegerFeature("ATCD", -110, False, "RF Carrier Detect", -127, 0, "C2")


            radio.LEDmodes = New FeatureSetting
            radio.LEDmodes.Command = "ATL"
            radio.LEDmodes.Expert = False
            radio.LEDmodes.Add("0", "LEDs enabled")
            radio.LEDmodes.Add("1", "LEDs disabled")
            radio.LEDmodes.Add("4", "ALert Only")
            ' Crypto matches the other locator templates.
            radio.Crypto = New FeatureSetting("ATEN", 1, True)
            radio.Crypto.MinValue = 3
            radio.Crypto.MaxValue = 16
            radio.Crypto.Add("0", "OFF")
            radio.Crypto.Add("1", "AES")
            radio.Crypto.Add("2", "SCR")


            radio.SleepModes = New FeatureSetting("ATSM", "0", True)
            radio.SleepModes.Add("0", "Normal")
            radio.SleepModes.Add("5", "TDMA Response")


            radio.OTAbaud = New FeatureSetting
            radio.OTAbaud.Expert = True
            radio.OTAbaud.Command = "ATR2"
            radio.OTAbaud.Add("0", "800 2L")
            radio.OTAbaud.Add("1", "1200 2L")
            radio.OTAbaud.Add("2", "2400 2L")
            radio.OTAbaud.Add("3", "4800 2L")
            radio.OTAbaud.Add("4", "8000 4L")
            radio.OTAbaud.Add("5", "9600 2L")
            radio.OTAbaud.Add("6", "19200 4L")
            radio.OTAbaud.Add("7", "5142 2L")
            radio.OTAbaud.Add("8", "9600 4L")
            radio.OTAbaud.Add("9", "2000 2L")
            radio.OTAbaud.Add("10", "14400 4L")

            Dim p As New SerialComPort
            p.Descr = "Front panel serial port"
            p.StopBits = New IntegerFeature("ATNS", 1, False, "Num of Stop Bits", 1, 2)
            p.NumDataBits = New IntegerFeature("ATND", 8, False, "Num of Data Bits", 5, 8)

            p.Timeout = New IntegerFeature("ATR3", 20, False, "Serial Port Time Out", 1, 5000)
            p.HardwareFlowControl = New Feature("ATCH", "0", False, "Hardware Flow Control")
            p.Echo = New Feature("ATE", "0", False, "Char Echo")


            p.IOmode = New FeatureSetting
            p.IOmode.Command = "ATIO"
            p.IOmode.Expert = False
            p.IOmode.Add("0", "RS232")
            p.Parity = New FeatureSetting
            p.Parity.Command = "ATNB"
            p.Parity.Expert = False
            p.Parity.Add("0", "N")
            p.Parity.Add("1", "O")
            p.Parity.Add("2", "E")
            p.Parity.Add("3", "M")
            p.Parity.Add("4", "S")
            p.CDOperation = New FeatureSetting
            p.CDOperation.Command = "ATR1"
            p.CDOperation.Expert = True
            p.CDOperation.Add("0", "RF Carrier")
            p.CDOperation.Add("1", "Data Det.")
            p.CDOperation.Add("2", "Always On")

            ' The baud default "5" is passed through the constructor, as in the other locator
            ' ports.
            p.BaudRate = New FeatureSetting("ATBD", "5", False)
            p.BaudRate.Add("0", "1200")

            p.BaudRate.Add("1", "2400")
            p.BaudRate.Add("2", "4800")
            p.BaudRate.Add("3", "9600")
            p.BaudRate.Add("4", "19200")
            p.BaudRate.Add("5", "38400")
            p.BaudRate.Add("6", "57600")
            p.BaudRate.Add("7", "115200")

            radio.ComPorts.Add(p)

            Dim b As New BaudRateType
            radio.GPSfeatures = New GPSparamters
            radio.GPSfeatures.GPSmodes = New FeatureSetting("GPS", "15", False)
            radio.GPSfeatures.GPSmodes.Expert = False
            radio.GPSfeatures.WPTprefix = New Feature("PREFIX", 0, False, "Waypoint Prefix")
            radio.GPSfeatures.NMEAout = New Feature("NMEAOUT", 1, False, "NMEA Message output enable")
            radio.GPSfeatures.NMEArate = New Feature("NMEARATE", 5, False, "NMEA Message output rate", 0.0, 99.0)
            ' The four-entry mask is the same as ModelPL's.
            radio.GPSfeatures.NMEAmask = New BinMaskedSetting("NMEAMASK", 0, False, "C0")
            radio.GPSfeatures.NMEAmask.Add(0, False, "GGA")
            radio.GPSfeatures.NMEAmask.Add(1, True, "GLL")
            radio.GPSfeatures.NMEAmask.Add(7, False, "PRAVE")
            radio.GPSfeatures.NMEAmask.Add(8, False, "RMC")
            radio.GPSfeatures.TXrate = New Feature("TXRATE", 10, False, "Active Report Interval", 1.0, 9999.0)
            radio.GPSfeatures.IDLErate = New Feature("IDLERATE", 0, False, "Idle Report Interval", 1.0, 9999.0)
            radio.GPSfeatures.ProxTrigger = New Feature("PROX", 0, True, "Proximity Trigger Distance", 0.0, 999.0)
            radio.GPSfeatures.TrigDx = New Feature("TRIGDX", 0, True, "Movement Trigger Distance", 0.0, 9999.0)
            radio.GPSfeatures.TrigSpeed = New Feature("TRIGSPEED", 0, True, "Speed Trigger", 0.0, 999.0)
            radio.GPSfeatures.GPSmodes.Add("0", "GPS Disabled.  MODEM only")
            radio.GPSfeatures.GPSmodes.Add("2", "RavTrack PC/Base")
            radio.GPSfeatures.GPSmodes.Add("3", "Radar")
            radio.GPSfeatures.GPSmodes.Add("4", "GPS Display")
            radio.GPSfeatures.GPSmodes.Add("5", "LX Receive Only")
            radio.GPSfeatures.GPSmodes.Add("11", "GPS and Data")
            radio.GPSfeatures.GPSmodes.Add("15", "Atlas SM")
            radio.GPSfeatures.AddInputBit(0, BITFUNCTION.ACTIVELOW)
            radio.GPSfeatures.AddInputBit(1, BITFUNCTION.ACTIVEHIGH)
            radio.GPSfeatures.AddInputBit(2, BITFUNCTION.EXCEPTION)

            ' The same six-channel locator plan as ModelSM and ModelPL.
            Dim t As Frequency = New Frequency(148.35, 148.35, Frequency.BANDWIDTHTYPES.WIDE, 1)
            radio.Channels.Add(t)
            t = New Frequency(150.1, 150.1, Frequency.BANDWIDTHTYPES.UNKNOWN, 2)
            radio.Channels.Add(t)
            t = New Frequency(150.3, 150.3, Frequency.BANDWIDTHTYPES.NARROW, 3)
            radio.Channels.Add(t)
            t = New Frequency(150.4, 150.4, Frequency.BANDWIDTHTYPES.NARROW, 4)
            radio.Channels.Add(t)
            t = New Frequency(150.5, 150.5, Frequency.BANDWIDTHTYPES.NARROW, 5)
            radio.Channels.Add(t)
            t = New Frequency(150.6, 150.6, Frequency.BANDWIDTHTYPES.NARROW, 6)
            radio.Channels.Add(t)
            radio.Channel = New IntegerFeature("ATHP", 1, False, "Channel Number", 1, 6)

            radio.Repeater = New RepeaterSetting("ATX")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.Repeater.AddEntry("0000", "0000", "0000", "0000")
            radio.RepeterEnabled = New BinaryFeature("ATXR", False, False, "Repeater enable")
            radio.SingleHop = New BinaryFeature("ATHX", False, True, "Single Hop Repeat")
            radio.RepeaterDelay = New IntegerFeature("ATXT", 0, True, "Repeater Delay", 0, 1000)

            ' Unlike ModelSM and ModelPL, this template also hides SecurityTab.
            radio.UnusedTabs.Add("SecurityTab")
            radio.UnusedTabs.Add("TP_PLtab")
            radio.UnusedTabs.Add("TP_DART")
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Searches MyRadios in order and returns the first template whose model value matches m,
    ''' ignoring case and surrounding spaces. For example, " ab-1 " matches a stored "AB-1". It
    ''' returns Nothing when no template matches or MyRadios is empty. In the empty case m is never
    ''' touched, but a Nothing m throws as soon as one template is compared. m is taken ByRef but
    ''' never changed.
    ''' </summary>
    Public Function FindRadioModel(ByRef m As String) As TornetoModel
        For Each r As TornetoModel In MyRadios
            ' Both sides are trimmed and upper-cased on every iteration, so a template whose
            ' ModelNumber is Nothing makes the call throw rather than being skipped.
            If r.ModelNumber.Value.ToUpper.Trim = m.ToUpper.Trim Then Return r
        Next
        ' Reached only after every template has been compared without a match.
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the zero-based position of the first BaudRateType whose rate equals b, or -1 if none
    ''' does. For a list with rates 1200, 9600, 9600, a b of 9600 gives 1 and a b of 4800 gives -1.
    ''' An empty list returns -1 at once.
    ''' </summary>
    Private Function FindBaudIndex(ByRef l As List(Of BaudRateType), ByRef b As Integer) As Integer
        Dim i As Integer = 0
        For Each x As BaudRateType In l
            If x.rate = b Then Return i
            ' For Each gives no index, so i is advanced after each non-matching element to track
            ' the current position.
            i += 1
        Next
        Return -1
    End Function


End Module
