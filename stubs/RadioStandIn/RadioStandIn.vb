' Stand-in for the radio modem, which isn't here. A console program that RadioManager talks to over
' TCP instead of a COM port: it listens on 127.0.0.1:<port> (or, with --connect, calls the
' program's TCP server), one link at a time, and answers as ../shared/radio-protocol.md and src/
' expect. Outside command mode it loops received bytes back, as a remote radio in loopback would.
' "+++" enters command mode (model line, OK, optional "Password:"); AT commands read and write the
' settings it keeps in memory for its run (start values from the table in InitSettings); PING,
' ATRQ (an RSSI computed from the receive frequency), Stat pages, the DART tower report, AUX-RF
' packets (--aux-rf) and a bootloader that takes a file by XMODEM ("ATZ 666") are computed here.
' Run: mono RadioStandIn.exe --port N [options]; --help lists the options.

Module StandIn

    Const SOH As Byte = 1, STX As Byte = 2, EOT As Byte = 4, ACK As Byte = 6, NAK As Byte = 21, CAN As Byte = 24
    Const WakeString As String = "Bo0+1O*)"
    Const Channels As Integer = 6
    Const RepeaterEntries As Integer = 4

    ' ---- command line
    Dim ListenPort As Integer = -1
    Dim ConnectHost As String = ""
    Dim ConnectPort As Integer = 0
    Dim ModelName As String = "RV-M7"
    Dim Password As String = ""
    Dim CarrierMHz As Double = 0
    Dim FirmwareOut As String = ""
    Dim AuxRfSeconds As Double = 0
    Dim OkOnly As Boolean = False
    Dim ChecksumOnly As Boolean = False
    Dim NakBlockNumber As Integer = 0
    Dim SetOptions As New List(Of String)

    ' ---- the radio's settings, kept for the whole run
    Dim Settings As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Dim RxFreq(Channels) As Double
    Dim TxFreq(Channels) As Double
    Dim Bandwidth(Channels) As String
    Dim Repeater(RepeaterEntries) As String
    Dim Latin1 As Encoding = Encoding.GetEncoding(28591)
    Dim StartTime As DateTime = Now

    ' ---- the current link
    Enum Modes
        Data
        PasswordWait
        Command
        BootWait
        BootPrompt
        XmodemReceive
    End Enum
    Dim Mode As Modes = Modes.Data
    Dim Link As Socket
    Dim LineBuf As New StringBuilder
    Dim EchoBuf As New List(Of Byte)
    Dim HeldPluses As Integer = 0
    Dim LastPlusTime As DateTime
    Dim SessionTower As Boolean = False
    Dim DartActive As Boolean = False
    Dim DartConnected As Boolean = False
    Dim DartNext As DateTime
    Dim AuxNext As DateTime
    Dim AuxCount As Integer = 0
    Dim BootDeadline As DateTime
    Dim WakeWindow As String = ""
    Dim LfAfterCommand As Boolean = False
    Dim CancelTail As Boolean = False

    ' ---- XMODEM receiver
    Dim XmBlock As New List(Of Byte)
    Dim XmData As New MemoryStream
    Dim XmExpected As Integer
    Dim XmCrc As Boolean
    Dim XmStarted As Boolean
    Dim XmPolls As Integer
    Dim XmErrors As Integer
    Dim XmLastByte As DateTime
    Dim XmLastPoll As DateTime
    Dim XmNakDone As Boolean

    Sub Main(args As String())
        If Not ParseArgs(args) Then
            Console.WriteLine("Usage: RadioStandIn.exe --port N | --connect host:port  [--model RV-M7] [--password P]")
            Console.WriteLine("         [--set CMD=value]... [--carrier MHz] [--firmware-out path] [--aux-rf seconds]")
            Console.WriteLine("         [--ok-only] [--checksum] [--nak-block N]")
            Environment.Exit(2)
        End If
        InitSettings()
        If ConnectHost <> "" Then
            Console.WriteLine("Radio stand-in " & ModelName & ", calling " & ConnectHost & ":" & ConnectPort)
            Do
                Dim s As New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
                Try
                    s.Connect(ConnectHost, ConnectPort)
                Catch ex As SocketException
                    s.Close()
                    Threading.Thread.Sleep(1000)
                    Continue Do
                End Try
                RunLink(s)
            Loop
        Else
            Dim listener As New TcpListener(IPAddress.Loopback, ListenPort)
            listener.Start()
            Console.WriteLine("Radio stand-in " & ModelName & ", listening on 127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
            Do
                RunLink(listener.AcceptSocket())
            Loop
        End If
    End Sub

    Function ParseArgs(args As String()) As Boolean
        Dim i As Integer = 0
        Try
            While i < args.Length
                Dim a As String = args(i).ToLowerInvariant
                Dim v As String = If(i + 1 < args.Length, args(i + 1), "")
                Select Case a
                    Case "--port" : ListenPort = Integer.Parse(v) : i += 1
                    Case "--connect"
                        Dim p As Integer = v.LastIndexOf(":"c)
                        ConnectHost = v.Substring(0, p)
                        ConnectPort = Integer.Parse(v.Substring(p + 1))
                        i += 1
                    Case "--model" : ModelName = v.ToUpperInvariant : i += 1
                    Case "--password" : Password = v : i += 1
                    Case "--set" : SetOptions.Add(v) : i += 1
                    Case "--carrier" : CarrierMHz = Double.Parse(v, CultureInfo.InvariantCulture) : i += 1
                    Case "--firmware-out" : FirmwareOut = v : i += 1
                    Case "--aux-rf" : AuxRfSeconds = Double.Parse(v, CultureInfo.InvariantCulture) : i += 1
                    Case "--nak-block" : NakBlockNumber = Integer.Parse(v) : i += 1
                    Case "--ok-only" : OkOnly = True
                    Case "--checksum" : ChecksumOnly = True
                    Case Else : Return False
                End Select
                i += 1
            End While
        Catch ex As Exception
            Return False
        End Try
        Return ListenPort >= 0 Or ConnectHost <> ""
    End Function

    ''' <summary>Start values of the radio, a VHF or a UHF set depending on the model.</summary>
    Sub InitSettings()
        Dim uhf As Boolean = {"RV-M8T", "RV-M8S", "RV-M8R", "RV-M6S"}.Contains(ModelName)
        Dim table As String() = {
            "ATSL=1804517", "ATVR=D40", "ATIO=0", "ATHP=1",
            "ATR2=5", "ATL=0", "ATSM=0", "ATCD=-105", "ATMY=0042", "TOID=0001", "ATMK=FFFF", "ATLA=FFFF",
            "ATBC=0", "ATRV=0", "ATPO=80", "ATTT=400", "ATHX=0", "ATXR=0", "ATXT=0", "ATGP=3",
            "ATCT=60000", "ATMT=0", "ATMA=-1", "ATCH=0", "ATBD=3", "ATR1=0", "ATE=0", "ATND=8",
            "ATNB=0", "ATNS=1", "ATR3=20", "ATJF=3800", "ATEN=1", "TURING=1", "MANDOWN=0",
            "GPS=2", "IDLERATE=60", "NMEAMASK=2", "NMEAOUT=1", "NMEARATE=5", "PROX=0", "TRIGDX=0",
            "TRIGSPEED=0", "TXRATE=10", "PREFIX=RV", "TDMATIME=10", "SLOTNUM=1", "SLOTQTY=4",
            "SLOTTIME=100", "DATAMUTE=0", "CC1=279001", "CC2=-1", "DF=4", "PR=1200", "PM=0",
            "ATR9=0", "ATRL=0", "ATRH=0", "AT$P=64", "ATR8=0", "ATR0=0", "ATRA=-100", "ATRT=25",
            If(uhf, "BAND=UHF 450.000 470.000", "BAND=VHF 136.000 174.000")}
        For Each entry As String In table.Concat(SetOptions)
            Dim p As Integer = entry.IndexOf("="c)
            If p > 0 Then Settings(entry.Substring(0, p).Trim) = entry.Substring(p + 1).Trim
        Next
        Dim rx As Double() = If(uhf, {451.125, 452.375, 456.8, 458.125, 460.525, 461.0375},
                                      {151.625, 151.925, 152.885, 154.57, 154.6, 158.4})
        Dim tx As Double() = If(uhf, {451.125, 452.375, 456.8, 458.125, 465.525, 466.0375},
                                      {151.625, 151.925, 152.885, 154.57, 159.48, 153.4})
        For c As Integer = 1 To Channels
            RxFreq(c) = rx(c - 1)
            TxFreq(c) = tx(c - 1)
            Bandwidth(c) = If(c = 1, "W", "N")
        Next
        Repeater(1) = "1200 FF00 0042 FFFF"
        For e As Integer = 2 To RepeaterEntries
            Repeater(e) = "0000 0000 0000 0000"
        Next
        ' The one other transmitter on the air sits 15 kHz above channel 1 unless --carrier says.
        If CarrierMHz = 0 Then CarrierMHz = RxFreq(1) + 0.015
    End Sub

    ' ================================================================ link

    Sub RunLink(s As Socket)
        Link = s
        Console.WriteLine("Link open from " & s.RemoteEndPoint.ToString)
        Mode = Modes.Data
        LineBuf.Clear()
        EchoBuf.Clear()
        HeldPluses = 0
        DartActive = False
        AuxNext = Now.AddSeconds(AuxRfSeconds)
        Dim buf(8191) As Byte
        Try
            Do
                If s.Poll(10000, SelectMode.SelectRead) Then
                    Dim n As Integer = s.Receive(buf)
                    If n = 0 Then Exit Do
                    For i As Integer = 0 To n - 1
                        HandleByte(buf(i))
                    Next
                    FlushEcho()
                End If
                Tick()
            Loop
        Catch ex As SocketException
        Catch ex As ObjectDisposedException
        End Try
        s.Close()
        Console.WriteLine("Link closed")
    End Sub

    Sub Send(bytes As Byte())
        FlushEcho()
        Link.Send(bytes)
    End Sub

    Sub SendLine(text As String)
        Console.WriteLine("  < " & text)
        Send(Latin1.GetBytes(text & vbCrLf))
    End Sub

    Sub FlushEcho()
        If EchoBuf.Count > 0 Then
            Dim b As Byte() = EchoBuf.ToArray
            EchoBuf.Clear()
            Link.Send(b)
        End If
    End Sub

    Sub HandleByte(b As Byte)
        Select Case Mode
            Case Modes.Data
                ' The LF of a CRLF that ended command mode is not data.
                If b = 10 AndAlso LfAfterCommand Then
                    LfAfterCommand = False
                    Exit Sub
                End If
                LfAfterCommand = False
                ' The rest of a sender's CAN CAN CAN is not data either.
                If b = CAN AndAlso CancelTail Then Exit Sub
                CancelTail = False
                ' "+" is held back until it is known not to be part of "+++".
                If b = AscW("+"c) Then
                    HeldPluses += 1
                    LastPlusTime = Now
                    If HeldPluses = 3 Then
                        HeldPluses = 0
                        EnterCommandMode()
                    End If
                Else
                    ReleasePluses()
                    EchoBuf.Add(b)
                End If
            Case Modes.PasswordWait, Modes.Command, Modes.BootPrompt
                Select Case b
                    Case 13
                        LfAfterCommand = True
                        Dim line As String = LineBuf.ToString
                        LineBuf.Clear()
                        Select Case Mode
                            Case Modes.PasswordWait : CheckPassword(line)
                            Case Modes.Command : DoCommand(line)
                            Case Modes.BootPrompt : If line.Trim.ToLowerInvariant = "pr" Then StartXmodem()
                        End Select
                    Case 10
                    Case 8
                        If LineBuf.Length > 0 Then LineBuf.Length -= 1
                    Case Else
                        LineBuf.Append(ChrW(b))
                        If Mode = Modes.Command AndAlso LineBuf.ToString = "+++" Then
                            LineBuf.Clear()
                            Console.WriteLine("  > +++")
                            AnswerPlusPlusPlus()
                        End If
                End Select
            Case Modes.BootWait
                WakeWindow &= ChrW(b)
                If WakeWindow.Length > WakeString.Length Then WakeWindow = WakeWindow.Substring(1)
                If WakeWindow = WakeString Then
                    Console.WriteLine("Bootloader woken")
                    SendLine("RVBL>")
                    Mode = Modes.BootPrompt
                    LineBuf.Clear()
                    BootDeadline = Now.AddSeconds(30)
                End If
            Case Modes.XmodemReceive
                XmodemByte(b)
        End Select
    End Sub

    Sub ReleasePluses()
        For k As Integer = 1 To HeldPluses
            EchoBuf.Add(AscW("+"c))
        Next
        HeldPluses = 0
    End Sub

    ''' <summary>Timed work, run about every 10 ms while a link is open.</summary>
    Sub Tick()
        Select Case Mode
            Case Modes.Data
                If HeldPluses > 0 AndAlso (Now - LastPlusTime).TotalSeconds > 1 Then
                    ReleasePluses()
                    FlushEcho()
                End If
                If DartActive AndAlso Now >= DartNext Then DartReport()
                If AuxRfSeconds > 0 AndAlso Now >= AuxNext Then
                    SendAuxPacket()
                    AuxNext = Now.AddSeconds(AuxRfSeconds)
                End If
            Case Modes.BootWait, Modes.BootPrompt
                If Now > BootDeadline Then
                    Console.WriteLine("Bootloader timed out; running the firmware")
                    Mode = Modes.Data
                End If
            Case Modes.XmodemReceive
                XmodemTick()
        End Select
    End Sub

    ' ================================================================ command mode

    Sub EnterCommandMode()
        Console.WriteLine("  > +++")
        DartActive = False
        SessionTower = False
        LineBuf.Clear()
        AnswerPlusPlusPlus()
        If Password <> "" Then
            SendLine("Password:")
            Mode = Modes.PasswordWait
        Else
            Mode = Modes.Command
        End If
    End Sub

    Sub AnswerPlusPlusPlus()
        If Not OkOnly Then SendLine(ModelName)
        SendLine("OK")
    End Sub

    Sub CheckPassword(line As String)
        If line.Trim = "" Then Exit Sub
        Console.WriteLine("  > (password)")
        If line.Trim = Password Then
            SendLine("OK")
            Mode = Modes.Command
        Else
            SendLine("ERROR")
            Mode = Modes.Data
        End If
    End Sub

    Function Channel() As Integer
        Return Integer.Parse(Settings("ATHP"))
    End Function

    Function Mhz(f As Double) As String
        Return f.ToString("0.0000", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>One command line: "CMD" reads, "CMD value" writes.</summary>
    Sub DoCommand(line As String)
        line = line.Trim
        If line = "" Then Exit Sub
        Console.WriteLine("  > " & line)
        Dim sp As Integer = line.IndexOf(" "c)
        Dim cmd As String = If(sp < 0, line, line.Substring(0, sp)).ToUpperInvariant
        Dim param As String = If(sp < 0, "", line.Substring(sp + 1).Trim)
        Dim isRead As Boolean = (param = "")
        Dim value As Double

        Select Case cmd
            Case "EXIT"
                Mode = Modes.Data
                If SessionTower Then StartDart()
            Case "ATCN", "ATSV"
                SendLine("OK")
                Mode = Modes.Data
            Case "MODEL"
                If isRead Then SendLine(ModelName) : SendLine("OK") Else SendLine("ERROR")
            Case "ATVR", "ATSL", "BAND"
                If isRead Then SendValue(cmd) Else SendLine("ERROR")
            Case "ATF"
                For c As Integer = 1 To Channels
                    SendLine("CH" & c.ToString("00") & " TX=" & Mhz(TxFreq(c)))
                    SendLine("CH" & c.ToString("00") & " RX=" & Mhz(RxFreq(c)))
                Next
                SendLine("OK")
            Case "ATHP"
                Dim c As Integer
                If isRead Then
                    SendValue(cmd)
                ElseIf Integer.TryParse(param, c) AndAlso c >= 1 AndAlso c <= Channels Then
                    Settings(cmd) = c.ToString
                    SendLine("OK")
                Else
                    SendLine("ERROR")
                End If
            Case "ATFR", "ATFT"
                If isRead Then
                    SendLine(Mhz(If(cmd = "ATFR", RxFreq(Channel), TxFreq(Channel))))
                    SendLine("OK")
                ElseIf Double.TryParse(param, NumberStyles.Float, CultureInfo.InvariantCulture, value) AndAlso value > 0 Then
                    If cmd = "ATFR" Then RxFreq(Channel) = value Else TxFreq(Channel) = value
                    SendLine("OK")
                Else
                    SendLine("ERROR")
                End If
            Case "ATBW"
                If isRead Then
                    SendLine(Bandwidth(Channel))
                    SendLine("OK")
                ElseIf param.ToUpperInvariant = "N" Or param.ToUpperInvariant = "W" Then
                    Bandwidth(Channel) = param.ToUpperInvariant
                    SendLine("OK")
                Else
                    SendLine("ERROR")
                End If
            Case "ATX"
                If isRead Then
                    For e As Integer = 1 To RepeaterEntries
                        SendLine("ENTRY " & e & " " & Repeater(e))
                    Next
                    SendLine("OK")
                Else
                    Dim w As String() = param.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
                    Dim e As Integer
                    If w.Length = 5 AndAlso Integer.TryParse(w(0), e) AndAlso e >= 1 AndAlso e <= RepeaterEntries Then
                        Repeater(e) = String.Join(" ", w.Skip(1).Select(Function(x) x.ToUpperInvariant))
                        SendLine("OK")
                    Else
                        SendLine("ERROR")
                    End If
                End If
            Case "ATRQ"
                SendLine(RssiAt(RxFreq(Channel)).ToString)
                SendLine("OK")
            Case "PING"
                ' The remote with that ID answers, heard at the level on the receive frequency;
                ' pinging this radio's own ID gets no answer.
                If param.PadLeft(4, "0"c).ToUpperInvariant = Settings("ATMY").PadLeft(4, "0"c).ToUpperInvariant Then
                    SendLine("TIMEOUT")
                Else
                    SendLine("<RPR>")
                    SendLine("FROM=" & param)
                    SendLine(RssiAt(RxFreq(Channel)).ToString & "</RPR>")
                End If
            Case "STAT"
                SendStatus(param)
            Case "ATZ"
                If param = "666" Then
                    Console.WriteLine("Reset into the bootloader")
                    Mode = Modes.BootWait
                    WakeWindow = ""
                    BootDeadline = Now.AddSeconds(10)
                Else
                    SendLine("OK")
                End If
            Case Else
                ' Any other command: a write stores its value, a read returns what is stored;
                ' one never seen before just answers OK.
                If isRead Then
                    SendValue(cmd)
                Else
                    Settings(cmd) = param
                    If cmd = "TOWER" Then SessionTower = True
                    SendLine("OK")
                End If
        End Select
    End Sub

    Sub SendValue(cmd As String)
        If Settings.ContainsKey(cmd) AndAlso Settings(cmd) <> "" Then SendLine(Settings(cmd))
        SendLine("OK")
    End Sub

    ''' <summary>Status pages for "Stat", "Stat 1" and "Stat 2", made from the current settings.</summary>
    Sub SendStatus(page As String)
        Dim c As Integer = Channel()
        Select Case page
            Case "1"
                SendLine("CHANNEL " & c & " RX " & Mhz(RxFreq(c)) & " TX " & Mhz(TxFreq(c)) & " BW " & Bandwidth(c))
                SendLine("RSSI " & RssiAt(RxFreq(c)) & " dBm, POWER " & Settings("ATPO"))
            Case "2"
                SendLine("SERIAL ATBD " & Settings("ATBD") & " ATND " & Settings("ATND") & " ATNB " & Settings("ATNB") & " ATNS " & Settings("ATNS") & " ATCH " & Settings("ATCH"))
            Case Else
                SendLine(ModelName & " SN " & Settings("ATSL") & " VER " & Settings("ATVR"))
                SendLine("ID " & Settings("ATMY") & " UP " & CInt((Now - StartTime).TotalSeconds) & " s")
        End Select
        SendLine("OK")
    End Sub

    ''' <summary>
    ''' Signal level in dBm heard on a frequency: one carrier at CarrierMHz (-50 dBm, falling
    ''' with the square of the offset, -64 dBm at 15 kHz) over a noise floor near -117 dBm.
    ''' </summary>
    Function RssiAt(f As Double) As Integer
        Dim offsetKHz As Double = (f - CarrierMHz) * 1000
        Dim carrier As Double = -50 - 0.064 * offsetKHz * offsetKHz
        Dim floor As Double = -117 + 3 * Math.Sin(f * 1000 / 7)
        Return CInt(Math.Round(Math.Max(carrier, floor)))
    End Function

    ' ================================================================ DART tower report

    ''' <summary>After "tower n" and "exit" the radio hunts for the tower, then reports its beacons.</summary>
    Sub StartDart()
        DartActive = True
        DartConnected = False
        SendLine("S_HUNTING")
        DartNext = Now.AddSeconds(1)
    End Sub

    ''' <summary>
    ''' The tower is found only on a numeric downlink channel ("atfc 1 up down ..."). Its BSID is
    ''' the tower number, its RSSI -60 dBm less the downlink channel modulo 40.
    ''' </summary>
    Sub DartReport()
        Dim fc As String() = If(Settings.ContainsKey("ATFC"), Settings("ATFC"), "").Split(" "c)
        Dim downlink, bsid As Integer
        If fc.Length > 2 AndAlso Integer.TryParse(fc(2), downlink) AndAlso Integer.TryParse(Settings("TOWER"), bsid) Then
            SendLine(" - - - Beacon CH:" & downlink & " BSID:" & bsid & " RSSI:" & (-60 - Math.Abs(downlink Mod 40)) & " UL:" & fc(1))
            If Not DartConnected Then SendLine("S_CHECKBUFFER")
            DartConnected = True
        Else
            SendLine("S_HUNTING")
        End If
        DartNext = Now.AddSeconds(2)
    End Sub

    ' ================================================================ AUX-RF packet

    ''' <summary>
    ''' An AUX-RF "OTA Data Bytes" packet, as DisplayParser reads it: SOH, '1', type, 'E' (EchoLink),
    ''' RSSI (&amp;H80 + level), module type, signal quality, then marker/data pairs (data length,
    ''' device 6 with the top of the serial, serial, serial, button bits, sum), EOT, CR, LF. The
    ''' RSSI is the level on the receive frequency, the serial this radio's ATSL modulo 2^19, the
    ''' button bits a packet count. From index 6 on the parser ends a packet at any byte of 4 or
    ''' less, so such a data byte is sent plus 5.
    ''' </summary>
    Sub SendAuxPacket()
        Dim rssi As Integer = RssiAt(RxFreq(Channel))
        Dim serial As Integer = 0
        Dim digits As String = New String(Settings("ATSL").Where(Function(ch) Char.IsDigit(ch)).Take(9).ToArray)
        If digits <> "" Then serial = CInt(Long.Parse(digits) Mod 524288)
        AuxCount += 1
        Dim data As New List(Of Integer) From {5, &H30 Or (serial >> 16), (serial >> 8) And &HFF, serial And &HFF, &H20 Or (AuxCount Mod 16)}
        data.Add(data.Sum() And &HFF)
        Dim packet As New List(Of Byte) From {SOH, CByte(AscW("1"c)), CByte(AscW("R"c)), CByte(AscW("E"c)),
            CByte(&H80 Or Math.Min(127, -rssi)), CByte(AscW("P"c)), CByte(48 + Math.Max(0, Math.Min(9, (rssi + 120) \ 7)))}
        For Each d As Integer In data
            packet.Add(CByte(AscW("8"c)))
            packet.Add(CByte(If(d <= 4, d + 5, d)))
        Next
        packet.AddRange({EOT, CByte(13), CByte(10)})
        Console.WriteLine("  < AUX-RF packet " & AuxCount & ", RSSI " & rssi)
        Send(packet.ToArray)
    End Sub

    ' ================================================================ bootloader, XMODEM receiver

    Sub StartXmodem()
        Console.WriteLine("Bootloader: receiving by XMODEM")
        Mode = Modes.XmodemReceive
        XmBlock.Clear()
        XmData = New MemoryStream
        XmExpected = 1
        XmCrc = Not ChecksumOnly
        XmStarted = False
        XmPolls = 0
        XmErrors = 0
        XmNakDone = False
        XmLastByte = Now
        XmPoll()
    End Sub

    ''' <summary>Asks the sender to start: 'C' for CRC-16, NAK for the 8-bit sum.</summary>
    Sub XmPoll()
        XmPolls += 1
        ' After 3 unanswered 'C' the receiver falls back to the checksum, as XMODEM receivers do.
        If XmPolls > 3 Then XmCrc = False
        ' The receiver polls about once a second (the XmodemTick timer) and gives up after the
        ' 13th unanswered poll, roughly 13 s in all. A classic XMODEM receiver instead repeats its
        ' NAK about every 10 seconds, so a sender here gets far less time to start.
        If XmPolls > 13 Then
            XmAbort("no sender")
            Exit Sub
        End If
        Send({If(XmCrc, CByte(AscW("C"c)), NAK)})
        XmLastPoll = Now
    End Sub

    Sub XmodemTick()
        If XmBlock.Count > 0 AndAlso (Now - XmLastByte).TotalSeconds > 1 Then
            XmBlock.Clear()
            XmNak("block timed out")
        ElseIf Not XmStarted AndAlso (Now - XmLastPoll).TotalSeconds > 1 Then
            XmPoll()
        ElseIf XmStarted AndAlso (Now - XmLastByte).TotalSeconds > 3 AndAlso (Now - XmLastPoll).TotalSeconds > 3 Then
            XmLastPoll = Now
            XmNak("sender silent")
        End If
    End Sub

    Sub XmodemByte(b As Byte)
        XmLastByte = Now
        If XmBlock.Count = 0 Then
            Select Case b
                Case SOH, STX
                    XmBlock.Add(b)
                Case EOT
                    Send({ACK})
                    XmFinish()
                Case CAN
                    Console.WriteLine("Bootloader: sender cancelled after " & XmData.Length & " bytes")
                    Mode = Modes.Data
                    CancelTail = True
            End Select
            Exit Sub
        End If
        XmBlock.Add(b)
        Dim size As Integer = If(XmBlock(0) = SOH, 128, 1024)
        Dim total As Integer = 3 + size + If(XmCrc, 2, 1)
        If XmBlock.Count < total Then Exit Sub

        Dim blk As Integer = XmBlock(1)
        Dim data As Byte() = XmBlock.GetRange(3, size).ToArray
        Dim good As Boolean = (blk + XmBlock(2) = 255)
        If XmCrc Then
            Dim crc As Integer = Crc16(data)
            good = good And XmBlock(total - 2) = (crc >> 8) And XmBlock(total - 1) = (crc And &HFF)
        Else
            good = good And XmBlock(total - 1) = (data.Sum(Function(x) CInt(x)) And &HFF)
        End If
        XmBlock.Clear()
        XmStarted = True
        If Not good Then
            XmNak("bad block")
        ElseIf blk = XmExpected AndAlso blk = NakBlockNumber AndAlso Not XmNakDone Then
            XmNakDone = True
            XmNak("block " & blk & " taken as damaged (--nak-block)")
        ElseIf blk = XmExpected Then
            XmData.Write(data, 0, size)
            XmExpected = (XmExpected + 1) And &HFF
            XmErrors = 0
            Send({ACK})
        ElseIf blk = ((XmExpected + 255) And &HFF) Then
            Send({ACK})     ' a repeat of the block already taken
        Else
            XmAbort("block " & blk & " out of sequence, expected " & XmExpected)
        End If
    End Sub

    Sub XmNak(why As String)
        XmErrors += 1
        Console.WriteLine("Bootloader: NAK, " & why)
        If XmErrors > 10 Then
            XmAbort("too many errors")
        Else
            Send({NAK})
        End If
    End Sub

    Sub XmAbort(why As String)
        Console.WriteLine("Bootloader: transfer abandoned, " & why)
        Send({CAN, CAN, CAN})
        Mode = Modes.Data
    End Sub

    ''' <summary>Writes what came, without the 1A padding of the last block, and runs the firmware again.</summary>
    Sub XmFinish()
        Dim bytes As Byte() = XmData.ToArray
        Dim n As Integer = bytes.Length
        While n > 0 AndAlso bytes(n - 1) = &H1A
            n -= 1
        End While
        Array.Resize(bytes, n)
        If FirmwareOut <> "" Then File.WriteAllBytes(FirmwareOut, bytes)
        Console.WriteLine("Bootloader: received " & n & " bytes" & If(FirmwareOut <> "", " into " & FirmwareOut, ""))
        Mode = Modes.Data
    End Sub

    Function Crc16(data As Byte()) As Integer
        Dim crc As Integer = 0
        For Each b As Byte In data
            crc = crc Xor (CInt(b) << 8)
            For k As Integer = 1 To 8
                crc = If((crc And &H8000) <> 0, (crc << 1) Xor &H1021, crc << 1) And &HFFFF
            Next
        Next
        Return crc
    End Function

End Module
