Imports System.Text
Public Class BERT

    ''' <summary>
    ''' One selectable transmit pattern. `bytes` is the base payload. `Description` is both the
    ''' combo box text and the key compared with MSGCUSTOM to find the editable entry.
    ''' `InsertSequence` is copied into CB_SeqNumber when the pattern is selected.
    ''' </summary>
    Structure DataPattern
        Dim Description As String
        Dim bytes() As Byte
        Dim InsertSequence As Boolean
    End Structure

    ''' <summary>
    ''' Gates periodic sending in Timer1_Tick. StartRunning sets it and StopRunning clears it; Send
    ''' One works regardless of it.
    ''' </summary>
    Public Running As Boolean = False
    Public RunTime As Timer
    Public TXTime As Timer
    ''' <summary>
    ''' Set after a CR byte is shown, so that ShowInbouncBertData drops an LF that follows
    ''' immediately and a CR/LF pair shows as one line break.
    ''' </summary>
    Private LastWasCR As Boolean = False

    ''' <summary>
    ''' Holds boxed DataPattern values in the same order as the CB_Pattern items, so the combo box
    ''' SelectedIndex indexes this list directly. Changing a pattern means assigning the whole
    ''' structure back into the list.
    ''' </summary>
    Public MyPatterns As ArrayList
    Private CurrentPatternIndex As Integer = 0

    Friend Count_TXpackets As Integer = 0 ' Count of TX packets sent
    Friend Count_TXbytes As Integer = 0 ' number of bytes sent.
    Friend Count_RXOKpackets As Integer = 0 ' the number of packets initiated RX packets with good data
    Friend Count_RXpackets As Integer = 0 ' DIRECTLY COUNTED number of RX  erred packets
    Friend Count_RXbytes As Integer = 0 ' number of bytes received 
    ''' <summary>
    ''' Never incremented: Timer1_Tick recomputes it on every tick from packets sent minus packets
    ''' received.
    ''' </summary>
    Friend Count_MissedPackets As Integer = 0
    Friend Count_bytesTosend As Integer = 0

    Private TimeStarted As DateTime = Now
    ''' <summary>
    ''' Time of the last periodic send. Timer1_Tick compares the elapsed time with UD_Interval to
    ''' pace sends, and with ByteTimout to decide whether the newest packet may still be arriving.
    ''' </summary>
    Private LastTX_Time As DateTime = Now
    Private LastTX_PacketNum As Integer = 0
    ''' <summary>
    ''' Length of the last sent message including any "#n:" prefix but not the optional CR.
    ''' </summary>
    Private LastTX_ByteCount As Integer = 0
    ''' <summary>
    ''' The echo expected for the packet now being received. AddNewBytes copies it from
    ''' LastSent_Message when a packet starts, so a send during reception does not change the
    ''' comparison halfway through.
    ''' </summary>
    Private SentTX_MessageToFind As String = ""

    Private LastSent_Message As String = ""
    Private Const MSGCUSTOM As String = "Custom"

    ''' <summary>
    ''' Bytes of the receive packet being assembled; a count of zero marks that the next byte starts
    ''' a new packet. It is created in Form1_Load, so receive handling relies on the form having
    ''' loaded.
    ''' </summary>
    Private PacketBytes As ArrayList
    Public ByteTime As TimeSpan
    ''' <summary>
    ''' Arrival time of the previous byte; the gap since it decides where packets split.
    ''' </summary>
    Public LastByteTime As DateTime = Now
    ''' <summary>
    ''' The same bytes as PacketBytes, each turned into one character by Chr, so it can be compared
    ''' with SentTX_MessageToFind, which is built the same way.
    ''' </summary>
    Public CurrentPacket As String = ""


    Private MyDataPackets As New DataPackets
    ''' <summary>
    ''' Rolling window of the last 100 inter-byte gaps in milliseconds.
    ''' </summary>
    Private ByteRX_Timehist As New List(Of Integer)
    ''' <summary>
    ''' Inter-byte gap in ms above which a byte is treated as the start of a new burst; Timer1_Tick
    ''' also uses it as the in-flight window. It holds 190 until ConfigBERTbaud runs.
    ''' </summary>
    Private ByteTimout As Integer = 190


    ''' <summary>
    ''' The timeout is 140 * (9600 / Brate) + 25, truncated. For example, 9600 baud gives 165 ms,
    ''' 4800 gives 305 ms and 19200 gives 95 ms, so slower links tolerate longer gaps.
    ''' </summary>
    Public Sub ConfigBERTbaud(ByVal Brate As Integer)
        Dim CharPer100mS As Double = 4800
        CharPer100mS = 9600 / Brate
        CharPer100mS = 140 * CharPer100mS + 25
        ByteTimout = Int(CharPer100mS)
    End Sub

    ''' <summary>
    ''' Sets the gap timeout for the link speed before showing, so the first packets are split
    ''' correctly.
    ''' </summary>
    Public Sub SHowBert(Brate As Integer)
        ConfigBERTbaud(Brate)
        Me.Show()
        Me.Update()
        Me.Focus()

    End Sub

    ''' <summary>
    ''' Measured from the last byte handled by AddNewBytes, which also stamps the time again after
    ''' each batch.
    ''' </summary>
    Public Function TimeSinceLastByte() As TimeSpan
        Return Now.Subtract(LastByteTime)
    End Function

    ''' <summary>
    ''' Starts a fresh receive packet. Because timing restarts from now, the first byte of the next
    ''' packet always sees a gap near zero and cannot trip the timeout branch.
    ''' </summary>
    Public Sub ResetRXpacketVars()
        LastByteTime = Now
        PacketBytes.Clear()
        CurrentPacket = ""
    End Sub

    ''' <summary>
    ''' Main receive path. Each byte is appended to the current packet and its gap is timed. A gap
    ''' longer than ByteTimout closes the old packet: it counts as an error packet if more than half
    ''' of UD_PacketSize arrived, otherwise it is dropped as noise. Once the packet is as long as
    ''' the expected echo, it is compared and counted as good or error. Exceptions are swallowed, so
    ''' a failure drops the rest of the batch.
    ''' </summary>
    Public Sub AddNewBytes(ByRef Bts() As Byte)
        Dim RxByte As Integer = 0
        Dim inch As Integer = 0
        Dim ByteIndex As Integer = 0
        Dim Tspan As TimeSpan
        Static ShowLatest As Boolean = True
        Dim MissCount As Integer
        Dim PacketSize As Integer

        Try
            ByteIndex = 0
            While (ByteIndex < Bts.Count)
                RxByte = Bts(ByteIndex)
                ' An empty buffer means this byte opens a packet; the expected message is latched
                ' here, and the display is cleared or trimmed.
                If PacketBytes.Count = 0 Then
                    ResetRXpacketVars()
                    SentTX_MessageToFind = LastSent_Message
                    If CB_DispLastPacket.Checked Then
                        RTB_RXLastMessage.Text = ""
                        RTB_RXLastMessage.Clear()
                        RTB_RXLastMessage.Text = ""
                    Else
                        ' Keeps the appended display bounded: over 10000 characters it is cut to
                        ' the last 9000.
                        If RTB_RXLastMessage.Text.Length > 10000 Then
                            RTB_RXLastMessage.Text = Microsoft.VisualBasic.Right(RTB_RXLastMessage.Text, 9000)
                        End If
                    End If
                End If
                PacketBytes.Add(RxByte)
                ' The gap must be taken before LastByteTime is updated on the next line.
                ByteTime = Now.Subtract(LastByteTime)
                LastByteTime = Now
                Count_RXbytes = Count_RXbytes + 1
                ByteRX_Timehist.Add(ByteTime.TotalMilliseconds)
                While ByteRX_Timehist.Count > 100
                    ByteRX_Timehist.RemoveAt(0)
                End While
                ' Example: with a 165 ms timeout, UD_PacketSize 20 and a 300 ms gap, 12 bytes held
                ' gives 12 > 10 and an error packet, while 5 bytes is noise. In both cases the
                ' buffer restarts holding only this byte.
                If ByteTime.TotalMilliseconds > ByteTimout Then
                    If PacketBytes.Count > UD_PacketSize.Value / 2 Then
                        Count_RXpackets = Count_RXpackets + 1
                        Tspan = Now.Subtract(LastTX_Time)
                        ResetRXpacketVars()
                        PacketBytes.Add(RxByte)
                    Else ' This is noise here just ignore the data and set up for a packet
                        ResetRXpacketVars()
                        PacketBytes.Add(RxByte)
                    End If
                End If

                CurrentPacket = CurrentPacket & Chr(RxByte)
                ShowInbouncBertData(RxByte)
                ' Trim on both sides lets an echoed CR/LF or spaces at either end still match.
                If PacketBytes.Count >= SentTX_MessageToFind.Count Then
                    If CurrentPacket.Trim = SentTX_MessageToFind.Trim Then
                        Count_RXOKpackets = Count_RXOKpackets + 1
                        Tspan = Now.Subtract(LastTX_Time)
                        ' If a newer message was sent while this packet arrived, the next packet
                        ' is checked against that newer one.
                        If SentTX_MessageToFind <> LastSent_Message Then
                            SentTX_MessageToFind = LastSent_Message
                        End If
                    Else ' Check to see if missed bytes or packets
                        ' Counts differing character positions. Up to 2 differences still counts
                        ' as good, so "#5:ABC" received as "#5:AXC" is good, while 3 or more
                        ' counts as an error packet.
                        PacketSize = 0
                        MissCount = 0
                        While PacketSize < PacketBytes.Count
                            If CurrentPacket.Chars(PacketSize) <> SentTX_MessageToFind.Chars(PacketSize) Then
                                MissCount = MissCount + 1
                            End If
                            PacketSize = PacketSize + 1
                        End While
                        If MissCount <= 2 Then
                            Count_RXOKpackets = Count_RXOKpackets + 1
                        Else
                            Count_RXpackets = Count_RXpackets + 1
                        End If
                        SentTX_MessageToFind = LastSent_Message
                    End If
                    ' Either way this packet is finished, so the next byte opens a new one.
                    ResetRXpacketVars()
                Else
                    If PacketBytes.Count > LastTX_ByteCount Then
                        Tspan = Now.Subtract(LastTX_Time)
                    End If
                End If
                ByteIndex = ByteIndex + 1
                ' For expected messages over 5 characters, the rest of the batch is taken in bulk
                ' until one byte short of the expected length, with no gap timing or history
                ' entry. The outer loop then adds the last byte and compares. Example: expected 23
                ' characters, so this loop stops at 22.
                If SentTX_MessageToFind.Count > 5 Then
                    While PacketBytes.Count < SentTX_MessageToFind.Count - 1 And ByteIndex < Bts.Count
                        RxByte = Bts(ByteIndex)
                        ShowInbouncBertData(RxByte)
                        PacketBytes.Add(RxByte)
                        CurrentPacket = CurrentPacket & Chr(RxByte)
                        Count_RXbytes = Count_RXbytes + 1
                        ByteIndex = ByteIndex + 1
                    End While
                End If
            End While
            ' Shown at once here; Timer1_Tick also rewrites these boxes every tick.
            TB_BytesRX.Text = Count_RXbytes.ToString
            TB_PacketsRX.Text = (Count_RXpackets + Count_RXOKpackets).ToString
            ' -----------------------------------------
            ' Test to see if Byts got out of sync
            ' -----------------------------------------
            If CurrentPacket.Count > SentTX_MessageToFind.Count Then
                RB_ByteErr.Visible = True
            Else
                RB_ByteErr.Visible = False
            End If
        Catch ex As Exception

        End Try
        ' Stamped after the batch, so TimeSinceLastByte counts from the end of processing.
        LastByteTime = Now
    End Sub


    ''' <summary>
    ''' Renders one received byte: NUL is dropped, CR is shown and remembered, LF is skipped right
    ''' after a CR, backspace (8) deletes the box's last character, and everything else is appended.
    ''' LatestRX empties itself after 1000 characters.
    ''' </summary>
    Public Sub ShowInbouncBertData(ByVal by As Integer)
        Static LatestRX As String = ""
        Dim sto As String

        Select Case by
            Case 0
            Case 10
                If LastWasCR Then
                    by = by
                Else
                    sto = Convert.ToChar(by)
                    RTB_RXLastMessage.AppendText(sto)
                End If
                LastWasCR = False

            Case 8
                LastWasCR = False

                If RTB_RXLastMessage.Text.Count > 0 Then
                    RTB_RXLastMessage.Text = RTB_RXLastMessage.Text.Remove(RTB_RXLastMessage.Text.Count - 1, 1)
                End If


            Case 13 '
                sto = Convert.ToChar(by)
                RTB_RXLastMessage.AppendText(sto)
                LastWasCR = True
            Case Else
                sto = Convert.ToChar(by)
                RTB_RXLastMessage.AppendText(sto)
                LatestRX = LatestRX & sto
                If LatestRX.Length > 1000 Then
                    LatestRX = ""
                End If

                LastWasCR = False

        End Select
    End Sub
    ''' <summary>
    ''' Hides instead of closing, so the same instance with its counters and patterns can be shown
    ''' again by SHowBert.
    ''' </summary>
    Private Sub BERT_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Timer1 at 20 ms is the clock for both pacing sends and refreshing statistics. RunTime and
    ''' TXTime are created stopped.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        PacketBytes = New ArrayList
        B_StartStop.Text = "Start"
        Timer1.Interval = 20
        Timer1.Enabled = True
        RunTime = New System.Windows.Forms.Timer
        TXTime = New System.Windows.Forms.Timer
        RunTime.Stop()
        TXTime.Stop()
        CB_DispLastPacket.Checked = True
        MyPatterns = New ArrayList
        Dim i As Integer
        Dim pt As New DataPattern
        pt.bytes = System.Text.Encoding.UTF8.GetBytes("ABC")
        pt.Description = "ABC"
        pt.InsertSequence = True
        MyPatterns.Add(pt)

        ' Resets the structure to default values so no field carries over from the previous
        ' pattern.
        pt = Nothing
        pt.bytes = System.Text.Encoding.UTF8.GetBytes("ABCDEFGHIJKLMNOPQRSTUVWXYZ")
        pt.Description = "A..Z"
        pt.InsertSequence = True
        MyPatterns.Add(pt)

        pt = Nothing
        pt.bytes = System.Text.Encoding.UTF8.GetBytes("0123456789")
        pt.Description = "0-9"
        pt.InsertSequence = True
        MyPatterns.Add(pt)

        pt = Nothing
        ' Custom starts empty; GetMessageToSend refills it from RTB_TextToSend at every send.
        pt.bytes = System.Text.Encoding.UTF8.GetBytes("")
        pt.Description = MSGCUSTOM
        pt.InsertSequence = True
        MyPatterns.Add(pt)

        pt = Nothing
        pt.bytes = System.Text.Encoding.UTF8.GetBytes("ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890_&&&ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890_&&&")
        pt.Description = "80 Chars "
        pt.InsertSequence = True
        MyPatterns.Add(pt)

        pt = Nothing
        pt.bytes = System.Text.Encoding.UTF8.GetBytes("ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890_&&&ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890_&&&ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890_&&&ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890_&&&ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890_&&&ABCDEFGHIJKLMNOPQRSTUVWXYZ1234567890_&&&")
        pt.Description = "240 Chars "
        pt.InsertSequence = True
        MyPatterns.Add(pt)

        ' Items are added in list order so the combo box index matches MyPatterns.
        CB_Pattern.Items.Clear()
        For i = 0 To MyPatterns.Count - 1
            pt = CType(MyPatterns.Item(i), DataPattern)
            CB_Pattern.Items.Add(pt.Description)
        Next
        ' The checkbox briefly shows the last pattern's flag. Setting SelectedIndex to 0 next
        ' fires SelectedIndexChanged, which loads pattern 0 and its flag.
        CB_SeqNumber.Checked = pt.InsertSequence
        CB_Pattern.SelectedIndex = 0
        PB_TXicon.Visible = False
        TB_PER.Text = ""
        RB_ByteErr.Visible = False
    End Sub
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Static LastSentTest As Integer = 0
        Static MessagesThisSecond As Integer = 0
        Static TickTime As DateTime = Now.AddMinutes(-1)
        Dim PeriodMs As Integer
        Dim PER As Double = 0.0
        Dim ElaseTime As Integer

        Try
            ' Skips ticks arriving within 5 ms of the previous one. TickTime starts a minute in
            ' the past so the first tick runs.
            If Now.Subtract(TickTime).TotalMilliseconds < 5 Then Exit Sub
            TickTime = Now
            LastSentTest = LastSentTest + Timer1.Interval
            MessagesThisSecond = MessagesThisSecond + Timer1.Interval
            If Running And Manager.MyCommPipe.Connected And CurrentPatternIndex >= 0 Then
                ElaseTime = Now.Subtract(LastTX_Time).TotalMilliseconds
                ' The send period rounds up to the next 20 ms tick; for example, a 50 ms interval
                ' sends about every 60 ms.
                If ElaseTime >= UD_Interval.Value Then
                    SendOneMessage()
                    ' Set to 1 on send, then raised by 20 each tick, so the TX icon below stays
                    ' visible for about five ticks (about 100 ms) after each send.
                    MessagesThisSecond = 1
                    LastTX_Time = Now
                    LastTX_PacketNum = Count_TXpackets
                End If
                LastSentTest = 0
            End If
            If UD_Interval.Value >= 500 Then
                PeriodMs = 200
            Else
                PeriodMs = 40
            End If
            If MessagesThisSecond > 0 And MessagesThisSecond < 100 Then
                PB_TXicon.Visible = True
            Else
                PB_TXicon.Visible = False
            End If
            TB_bytesSent.Text = Count_TXbytes.ToString
            TB_TXpacketCount.Text = Count_TXpackets.ToString
            TB_BytesRX.Text = Count_RXbytes.ToString
            TB_PacketsRX.Text = (Count_RXpackets + Count_RXOKpackets).ToString
            TB_ErrPacketCount.Text = Count_RXpackets.ToString
            TB_MissingPacketCount.Text = Count_MissedPackets.ToString
            ' Can go negative if more bytes arrive than were sent, for example from noise.
            TXBX_MisingByteNum.Text = (Count_TXbytes - Count_RXbytes).ToString
            If Running Then
                B_StartStop.Text = "Stop"
                LBL_Running.Visible = True
                If Count_TXpackets > 0 Then
                    PER = (Count_TXpackets - (Count_RXpackets + Count_RXOKpackets)) / Count_TXpackets * 100.0
                    ' A packet sent within the last ByteTimout ms may still be arriving, so it is
                    ' not yet counted as missed; the result is floored at 0. Example: 10 sent and
                    ' 8 received gives 1 missed just after a send and 2 after the timeout, for a
                    ' PER of 20.0000.
                    If Now.Subtract(LastTX_Time).TotalMilliseconds > ByteTimout Then
                        Count_MissedPackets = Count_TXpackets - (Count_RXpackets + Count_RXOKpackets)

                    Else
                        Count_MissedPackets = Count_TXpackets - (Count_RXpackets + Count_RXOKpackets) - 1
                        If Count_MissedPackets < 0 Then
                            Count_MissedPackets = 0
                        End If
                    End If
                    PER = Count_MissedPackets / Count_TXpackets * 100.0
                    ' Once shown, the error icon is hidden only when stopped or when no packets
                    ' have been sent.
                    If Count_MissedPackets > 1 Then
                        BPOX_PKT_Errors.Visible = True
                    End If
                Else
                    PER = 0
                    Count_MissedPackets = 0
                    BPOX_PKT_Errors.Visible = False
                End If

                TB_PER.Text = Format(PER, "##0.0000")
                lbl_TimeRunning.Text = Format(Now.Subtract(TimeStarted).TotalHours, "###0.000") & "(hours)"
            Else
                BPOX_PKT_Errors.Visible = False

                B_StartStop.Text = "Start"
                LBL_Running.Visible = False
                MessagesThisSecond = 0
                PB_TXicon.Visible = False
            End If
        Catch ex As Exception

        End Try
        ' Stamped after the work, so the 5 ms check measures from the end of the previous tick.
        TickTime = Now
    End Sub

    Private Sub B_StartStop_Click(sender As Object, e As EventArgs) Handles B_StartStop.Click
        Try
            If Running Then
                StopRunning()
            Else
                StartRunning()
            End If

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only stops periodic sending; counters are kept, and the button and labels update on the next
    ''' tick.
    ''' </summary>
    Public Sub StopRunning()
        Try
            Running = False
            RunTime.Stop()

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Clamps the interval to at least 10 ms, ensures a pattern is selected, discards any partial
    ''' receive packet and restarts the running-time clock. Counters are not reset; ResetCounters
    ''' does that.
    ''' </summary>
    Public Sub StartRunning()
        Try
            If UD_Interval.Value < 10 Then
                UD_Interval.Value = 10
            End If
            CurrentPatternIndex = CB_Pattern.SelectedIndex
            If CurrentPatternIndex < 0 Then
                CurrentPatternIndex = 0
                CB_Pattern.SelectedIndex = 0
            End If
            ResetRXpacketVars()
            RunTime.Start()
            Running = True
            TB_PER.Text = ""
            LBL_TimeStarted.Text = "Started:" & Now.ToString
            lbl_TimeRunning.Text = ""
            TimeStarted = Now
            RB_ByteErr.Visible = False
        Catch ex As Exception

        End Try
    End Sub

    Public Sub ResetCounters()
        Count_MissedPackets = 0
        Count_RXbytes = 0
        Count_RXpackets = 0
        Count_RXOKpackets = 0
        Count_TXbytes = 0
        Count_TXpackets = 0
        ' SendOneMessage parses TB_TXpacketCount for its sequence number, so this box also drives
        ' the next "#n:" prefix.
        TB_bytesSent.Text = Count_TXbytes
        TB_TXpacketCount.Text = Count_TXpackets

        TB_BytesRX.Text = Count_RXbytes.ToString
        TB_PacketsRX.Text = Count_RXpackets
        TB_MissingPacketCount.Text = Count_MissedPackets

        TB_RoundTrip.Text = ""
        TB_PER.Text = ""
        LBL_TimeStarted.Text = ""
        lbl_TimeRunning.Text = ""
        TXBX_MisingByteNum.Text = ""

        RTB_RXLastMessage.Clear()
        RTB_TXLastMessage.Clear()
    End Sub

    ''' <summary>
    ''' Loads the chosen pattern into the editor, which is editable only for Custom. The packet size
    ''' is set to the pattern length, or to 3 when that length is outside 1..10000; an empty Custom
    ''' gives 3.
    ''' </summary>
    Private Sub CB_Pattern_SelectedIndexChanged(sender As Object, e As EventArgs) Handles CB_Pattern.SelectedIndexChanged
        Dim dp As DataPattern
        CurrentPatternIndex = CB_Pattern.SelectedIndex
        If CurrentPatternIndex < 0 Then
            CurrentPatternIndex = 0
            CB_Pattern.SelectedIndex = 0
        End If

        dp = CType(MyPatterns(CurrentPatternIndex), DataPattern)
        RTB_TextToSend.Text = System.Text.Encoding.UTF8.GetString(dp.bytes)
        Try
            If dp.Description = MSGCUSTOM Then
                RTB_TextToSend.ReadOnly = False
                RTB_TextToSend.BackColor = Drawing.Color.LightYellow
            Else
                RTB_TextToSend.ReadOnly = True
                RTB_TextToSend.BackColor = Drawing.Color.LightGray
            End If

            ' Setting RTB_TextToSend.Text above has already fired its TextChanged handler, which
            ' sets the size to the text length; this line then decides the final value.
            If dp.bytes.Length >= UD_PacketSize.Minimum And dp.bytes.Length <= UD_PacketSize.Maximum Then
                UD_PacketSize.Value = dp.bytes.Length
            Else
                UD_PacketSize.Value = 3
            End If
            CB_SeqNumber.Checked = dp.InsertSequence

        Catch ex As Exception

        End Try
    End Sub

    Private Sub B_ResetCounts_Click(sender As Object, e As EventArgs) Handles B_ResetCounts.Click
        ResetCounters()
    End Sub

    Private Sub B_SendOne_Click(sender As Object, e As EventArgs) Handles B_SendOne.Click
        SendOneMessage()

    End Sub
    ''' <summary>
    ''' Builds the payload, optionally prefixes "#n:", records the text expected back, optionally
    ''' appends a CR, then writes it to the pipe and counts it. The CR is not in LastSent_Message;
    ''' the Trim in AddNewBytes absorbs an echoed CR.
    ''' </summary>
    Public Sub SendOneMessage()
        Dim outbytes As Integer = 0
        Dim InputBytes As Byte()
        Dim tb As Byte
        Dim SeqBuff As Byte()
        Dim seq As String
        Dim st As String
        Dim OffsetLoc As Integer
        Dim PacketNumber As Integer
        InputBytes = GetMessageToSend()
        Count_bytesTosend = InputBytes.Count

        ' The sequence number is the sent-packet count shown in the box, that is, the packets sent
        ' before this one. Text that does not parse becomes 1.
        If Not Integer.TryParse(TB_TXpacketCount.Text, PacketNumber) Then
            PacketNumber = 1
            TB_TXpacketCount.Text = "1"
        End If

        outbytes = PacketNumber

        If outbytes = 1 Then ' Start new list of packets
            MyDataPackets.ClearPacketList()
        End If

        If CB_SeqNumber.Checked Then
            ' Example: packet number 7 with pattern "ABC" at size 3 gives "#7:ABC", 6 bytes, so
            ' LastTX_ByteCount is 6.
            seq = "#" & PacketNumber.ToString.Trim & ":"
            SeqBuff = System.Text.Encoding.UTF8.GetBytes(seq)
            OffsetLoc = SeqBuff.Length
            Dim NewByts(SeqBuff.Length + InputBytes.Length - 1) As Byte
            Array.Copy(SeqBuff, NewByts, SeqBuff.Length)
            Array.Copy(InputBytes, 0, NewByts, OffsetLoc, InputBytes.Length)
            InputBytes = NewByts
            LastSent_Message = ""
            LastTX_ByteCount = 0
            For Each tb In InputBytes
                LastTX_ByteCount = LastTX_ByteCount + 1
                ' Chr maps each byte to one character, the same way AddNewBytes builds
                ' CurrentPacket, so the echo comparison is byte for byte.
                LastSent_Message = LastSent_Message & Chr(tb)
            Next
        Else
            seq = ""
            SeqBuff = System.Text.Encoding.UTF8.GetBytes(seq)
            OffsetLoc = SeqBuff.Length
            LastSent_Message = ""
            LastTX_ByteCount = 0
            For Each tb In InputBytes
                LastTX_ByteCount = LastTX_ByteCount + 1
                LastSent_Message = LastSent_Message & Chr(tb)
            Next
        End If
        ' Seeds the expected echo when none exists yet, so the first reply has something to
        ' compare against.
        If SentTX_MessageToFind.Trim.Length = 0 Then
            SentTX_MessageToFind = LastSent_Message
        End If
        If CKBX_AddCR.Checked Then
            ' Grows the array by one and puts CR (13) last; it is included in Count_TXbytes.
            ReDim Preserve InputBytes(InputBytes.Length)
            InputBytes(InputBytes.Length - 1) = 13
        End If


        If InputBytes.Length > 0 Then
            Manager.MyCommPipe.WriteByteArray(InputBytes, InputBytes.Length)
            MyDataPackets.AddPacket(InputBytes, InputBytes.Length, outbytes)
            Count_TXbytes = Count_TXbytes + InputBytes.Length
            Count_TXpackets = Count_TXpackets + 1
            Dim u As New Text.UTF8Encoding
            st = u.GetString(InputBytes)
            RTB_TXLastMessage.Text = st
        End If
        RB_ByteErr.Visible = False

    End Sub

    ''' <summary>
    ''' For Custom, the editor text is re-read and written back into MyPatterns. The payload is then
    ''' cut to UD_PacketSize or padded by repeating from its start: "ABC" at size 8 becomes
    ''' "ABCABCAB". Array.Resize and ReDim Preserve allocate new arrays on the local copy, so stored
    ''' patterns keep their length.
    ''' </summary>
    Function GetMessageToSend() As Byte()
        Dim dp As DataPattern
        Dim inserts As Integer = 0
        CurrentPatternIndex = CB_Pattern.SelectedIndex
        If CurrentPatternIndex < 0 Then
            CurrentPatternIndex = 0
            CB_Pattern.SelectedIndex = 0
        End If
        dp = CType(MyPatterns(CurrentPatternIndex), DataPattern)
        If dp.Description = MSGCUSTOM Then
            dp.bytes = System.Text.Encoding.UTF8.GetBytes(RTB_TextToSend.Text)
            MyPatterns(CurrentPatternIndex) = dp
        End If
        While dp.bytes.Count > UD_PacketSize.Value
            Array.Resize(dp.bytes, UD_PacketSize.Value)
        End While
        If dp.bytes.Count < UD_PacketSize.Value Then
            inserts = 0
            ' With an empty base array, the first ReDim creates one zero byte that is then
            ' repeated, so the result is all zero bytes of the set size.
            While dp.bytes.Count < UD_PacketSize.Value
                ReDim Preserve dp.bytes(0 To dp.bytes.Count)
                dp.bytes(dp.bytes.Count - 1) = dp.bytes(inserts)
                inserts = inserts + 1
            End While
        End If
        Return dp.bytes
    End Function

    Private Sub PB_TXicon_Click(sender As Object, e As EventArgs) Handles PB_TXicon.Click
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub Label5_Click(sender As Object, e As EventArgs) Handles Label5.Click

    End Sub

    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click

    End Sub

    Private Sub Label7_Click(sender As Object, e As EventArgs) Handles Label7.Click

    End Sub

    ' Clear the RX data 
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Clears only the display; counters are untouched.
        RTB_RXLastMessage.Text = ""
    End Sub

    Private Sub UD_Interval_ValueChanged(sender As Object, e As EventArgs) Handles UD_Interval.ValueChanged

    End Sub

    Private Sub Label10_Click(sender As Object, e As EventArgs) Handles Label10.Click

    End Sub

    Private Sub RTB_TXLastMessage_TextChanged(sender As Object, e As EventArgs) Handles RTB_TXLastMessage.TextChanged

    End Sub

    Private Sub RTB_TextToSend_TextChanged(sender As Object, e As EventArgs) Handles RTB_TextToSend.TextChanged
        ' Keeps the packet size equal to the character count of the custom text. Empty text leaves
        ' the size unchanged because the minimum is 1.
        If RTB_TextToSend.Text.Length >= UD_PacketSize.Minimum Then
            UD_PacketSize.Value = RTB_TextToSend.Text.Length
        End If
        LBL_ByteCount.Text = RTB_TextToSend.Text.Length.ToString
    End Sub

    Private Sub TB_PacketsRX_TextChanged(sender As Object, e As EventArgs) Handles TB_PacketsRX.TextChanged

    End Sub

    Private Sub UD_PacketSize_ValueChanged(sender As Object, e As EventArgs) Handles UD_PacketSize.ValueChanged

    End Sub
End Class
