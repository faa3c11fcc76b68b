' Implements a form for sending and receiving framed radio messages over Manager.MyCommPipe.
' Received bytes enter one at a time through InputWMXchars, a state machine that fills the
' per-field buffers. A complete frame goes to GoodWMXrx, which builds a WMSpacket and raises
' WMXReceived, and got_data then shows it in the grid, the per-ID table and an Excel log. Outgoing
' frames start from the text box, are escaped by BinaryEncodeWMX and framed by Build_WMX, then
' written by the send button or the auto-send timer. Timer1 resets a receive that stalls, and
' wmxLoadLog replays a capture file through the same receiver.
Imports System.IO
Imports System.Text
Imports System.Threading
Imports OfficeOpenXml
Imports RadioManager.Subs

Imports RadioManager.CryptoSubs

Imports RadioManager.Declarations
Public Class WMXform
    ''' <summary>
    ''' Upper bound for source IDs, once converted from hex, that get a per-ID packet counter;
    ''' PacketCount has MAX_ID_DECVAL + 1 slots.
    ''' </summary>
    Dim MAX_ID_DECVAL As Integer = 65500 'Max ID value to display
    Public tbl_ID As DataTable

    ''' <summary>
    ''' Auto-send state: AutoSendWMX is toggled by StartAuto_Click, and CurrentAutoID is the hex
    ''' destination for the next timer tick, stepped from FirstID to LastID.
    ''' </summary>
    Dim AutoSendWMX As Boolean = False
    Dim CurrentAutoID As String = "0001"
    ''' <summary>
    ''' Packets received per source ID, indexed by the decimal value of the hex source; cleared by
    ''' InitRXView and Button2_Click.
    ''' </summary>
    Dim PacketCount(MAX_ID_DECVAL) As Integer
    Dim MyIDlist As IDlist
    ''' <summary>
    ''' Time-stamped receive errors, one per line, appended by ErrorWithRX and trimmed to its last
    ''' 10000 characters.
    ''' </summary>
    Dim ErrorLog As String = ""

    ''' <summary>
    ''' Field separators inside a frame header: S1 ends the destination ID, and S2, S3 and S4 come
    ''' before the group, the sequence number and the RSSI. Build_WMX writes the same ASCII values
    ''' as "!", """" and "#".
    ''' </summary>
    Public Const WMX_S1 As Integer = &H21
    Public Const WMX_S2 As Integer = &H22
    Public Const WMX_S3 As Integer = &H23
    Public Const WMX_S4 As Integer = &H24

    ''' <summary>
    ''' Framing bytes: SOH starts a frame, SOT starts the data, DLE followed by ETX ends the data,
    ''' and EOT ends the frame after any checksum bytes.
    ''' </summary>
    Public Const WMX_SOH As Integer = 1
    Public Const WMX_SOT As Integer = 2
    Public Const WMX_ETX As Integer = 3 '&H03
    Public Const WMX_EOT As Integer = 4
    Public Const WMX_DLE As Integer = 16
    ''' <summary>
    ''' Escape byte. In the data, ETX, EOT, CR and this byte itself are sent as DIN_E followed by
    ''' DIN_E minus the value. For example, 0x03 is sent as FF FC, and the receiver gets back FF -
    ''' FC = 03.
    ''' </summary>
    Public Const WMX_DIN_E As Integer = &HFF
    Public Const MAX_WMX_LEN As Integer = 1000
    Private Const MAX_INPUT As Integer = 2000
    ''' <summary>
    ''' Raw bytes of the frame in progress. CharCount is the write position and goes back to 0 after
    ''' each frame, error or stray byte.
    ''' </summary>
    Dim CharsIn(MAX_INPUT) As Byte
    Dim CharCount As Integer = 0
    Private Const MAX_ID_LEN As Integer = 12
    Private Const MAX_GROUP_LEN As Integer = 3
    Private Const MAX_SEQ_LEN As Integer = 3
    Private Const MAX_CKS_LEN As Integer = 4
    Private Const MAX_RSSI_LEN As Integer = 4
    ''' <summary>
    ''' Milliseconds a frame may stay incomplete. Timer1_Tick compares it with RxMessageTimer, which
    ''' grows by the timer interval on each tick.
    ''' </summary>
    Private Const RXTIMEOUT As Integer = 500
    ''' <summary>
    ''' Grid row limit. At this count got_data removes one row near the bottom each time a new row
    ''' is inserted at the top.
    ''' </summary>
    Private Const MAX_MESSAGE_ROWS As Integer = 12000
    ''' <summary>
    ''' Frame types pairing a control byte value with a display name, created in WMX_Load. Their
    ''' Text values are what FrameFormat lists and what the send handlers match against.
    ''' </summary>
    Private WMX_MFT_DataTXNA As FrameFormatStruct
    Private WMX_MFT_DataTXACK As FrameFormatStruct
    Private WMX_MFT_DataRXD As FrameFormatStruct
    Private WMX_MFT_CMD_NA As FrameFormatStruct
    Private WMX_MFT_RAWTX As FrameFormatStruct
    Private WMX_MFT_RESPONSE As FrameFormatStruct
    Private WMX_MFT_CMD_ACK As FrameFormatStruct
    Private WMX_MFT_WNC As FrameFormatStruct
    Private WMX_MFT_BMX As FrameFormatStruct
    ''' <summary>
    ''' Current receive state, one of the WMXrxing values. Every error path and every finished frame
    ''' sets it back to NO_CHARS_YET.
    ''' </summary>
    Dim WMX_RXstate As Integer = WMXrxing.NO_CHARS_YET

    ''' <summary>
    ''' Field buffers filled by the state machine and read by GoodWMXrx. The ID buffers accept up to
    ''' MAX_ID_LEN bytes before a length error.
    ''' </summary>
    Dim SourceID(MAX_ID_LEN) As Byte
    Dim DestinationID(MAX_ID_LEN) As Byte
    Dim GroupNum(MAX_GROUP_LEN) As Byte
    Dim SequenceNum(MAX_SEQ_LEN) As Byte
    ''' <summary>
    ''' Shared write position into whichever field buffer the current state fills. Each separator
    ''' resets it to 0.
    ''' </summary>
    Dim TheIndex As Integer = 0
    Dim RXdataBytes(MAX_INPUT) As Byte
    Dim TheChecksum(MAX_CKS_LEN) As Byte
    Dim TheRSSI(MAX_RSSI_LEN) As Byte
    ''' <summary>
    ''' Per-frame values and counters: the control byte, the milliseconds since idle, the data
    ''' length, the number of frames shown and the number of receive errors.
    ''' </summary>
    Dim RxControlByte As Byte
    Dim RxMessageTimer As Integer = 0
    Dim RxDataLength As Integer = 0
    Dim RxMessageCount As Long = 0
    Dim WMX_msg_errorcount As Long = 0

    ''' <summary>
    ''' Feeds a string into the receiver one character at a time. Convert.ToByte throws for
    ''' characters above 255, and nothing here catches that, so the exception reaches the caller.
    ''' </summary>
    Public Sub WMXdataStream(S As String)
        Dim c As Char
        For Each c In (S.ToArray)
            InputWMXchars(Convert.ToByte(c))
        Next
    End Sub

    ''' <summary>
    ''' Advances the receive state machine by one byte. Bytes outside a frame are dropped until SOH
    ''' arrives. The header fields are then collected up to each separator, the data up to DLE ETX,
    ''' and any checksum bytes up to EOT, at which point GoodWMXrx runs. Overlong fields and
    ''' timeouts go through ErrorWithRX, which resets everything.
    ''' </summary>
    Public Sub InputWMXchars(C As Byte)
        Dim S As String = ""
        CharsIn(CharCount) = C
        CharCount = CharCount + 1
        If C = 0 Then
            C = 0
        End If
        ' The byte has already been stored, so CharCount can reach MAX_INPUT + 1. The FORMAT_ERROR
        ' state then hits Case Else in this same call, which sets CharCount back to 0, so CharsIn
        ' is never written past index MAX_INPUT.
        If CharCount > MAX_INPUT Then WMX_RXstate = WMXrxing.FORMAT_ERROR
        ' The counters are shown only while the form is visible, so a hidden form skips the label
        ' updates for every byte.
        If Visible Then
            BytesInText.Text = Str(CharCount)
            WMXcounttext.Text = RxMessageCount.ToString
        End If

        Select Case WMX_RXstate
            Case WMXrxing.NO_CHARS_YET
                ' Only SOH can start a frame. The buffers are cleared here so that fields from the
                ' last frame can't leak into shorter fields of this one.
                If C = WMX_SOH Then
                    WMX_RXstate = WMXrxing.GOT_SOH
                    ClearWMXrx()
                Else
                    ' A stray byte between frames resets the input count and the stall timer, so
                    ' idle noise never triggers the timeout.
                    CharCount = 0
                    RxMessageTimer = 0 'Time-out waiting for first character
                End If


            ' The byte right after SOH is always taken as the control byte, whatever its value.
            ' The RSSI and sequence buffers are reset here rather than in ClearWMXrx, so
            ' GoodWMXrx's digit scan stops at a 0.
            Case WMXrxing.GOT_SOH
                WMX_RXstate = WMXrxing.GOT_CONTROL
                RxControlByte = C
                TheIndex = 0
                RxDataLength = 0
                For i As Integer = 0 To MAX_RSSI_LEN
                    TheRSSI(i) = 0
                Next

                SequenceNum(0) = 0

            ' Destination ID bytes, up to S1. A 13th byte is stored at index 12, and then TheIndex
            ' = 13 raises the length error.
            Case WMXrxing.GOT_CONTROL
                If C = WMX_S1 Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_1
                    TheIndex = 0
                Else
                    DestinationID(TheIndex) = C
                    TheIndex = TheIndex + 1
                End If
                If TheIndex > MAX_ID_LEN Then ErrorWithRX("Dest ID too long:" + DestinationID.ToString)


            ' After the source ID, any one of S2, S3, S4 or SOT can follow, so the group, sequence
            ' and RSSI fields are all optional. Any other byte is part of the source ID.
            Case WMXrxing.GOT_SEPARATOR_1
                If C = WMX_S2 Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_2
                    TheIndex = 0
                ElseIf C = WMX_S4 Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_4
                    TheIndex = 0
                ElseIf C = WMX_S3 Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_3
                    TheIndex = 0
                ElseIf C = WMX_SOT Then
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                Else
                    SourceID(TheIndex) = C
                    TheIndex = TheIndex + 1
                End If
                If TheIndex > MAX_ID_LEN Then ErrorWithRX("Source ID too long:" + SourceID.ToString)

            ' Group bytes. SOT isn't tested before the Else, so it is first stored in GroupNum,
            ' and the check below then switches to the data state and resets the index. Four group
            ' bytes raise the length error.
            Case WMXrxing.GOT_SEPARATOR_2
                If C = WMX_S3 Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_3
                    TheIndex = 0
                ElseIf C = WMX_S4 Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_4
                    TheIndex = 0
                Else
                    GroupNum(TheIndex) = C
                    TheIndex = TheIndex + 1
                End If
                If C = WMX_SOT Then
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                End If
                If TheIndex > MAX_GROUP_LEN Then ErrorWithRX("Group ID too long")

            ' Sequence digits. After each digit a 0 is written right after it, so GoodWMXrx's scan
            ' ends there. For example, "12" leaves 1, 2, 0 in the buffer. Digits beyond the third
            ' are dropped.
            Case WMXrxing.GOT_SEPARATOR_3
                If C = WMX_S4 Then
                    WMX_RXstate = WMXrxing.GOT_SEPARATOR_4
                    TheIndex = 0
                ElseIf C = WMX_SOT Then
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                Else

                    If TheIndex < MAX_SEQ_LEN Then
                        SequenceNum(TheIndex) = C
                        TheIndex = TheIndex + 1
                        SequenceNum(TheIndex) = 0
                    End If
                End If
                If TheIndex > MAX_SEQ_LEN Then ErrorWithRX("Invalid Sequence Length:" + TheIndex.ToString + ">  " + S)

            ' RSSI bytes up to SOT. A fifth byte makes TheIndex 5, and the bytes collected so far
            ' are logged in hex with the error.
            Case WMXrxing.GOT_SEPARATOR_4
                If C = WMX_SOT Then
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                    TheIndex = 0
                Else
                    TheRSSI(TheIndex) = C
                    TheIndex = TheIndex + 1
                End If
                If TheIndex > MAX_RSSI_LEN Then
                    S = ""
                    For i = 0 To TheIndex - 1
                        S = S + Subs.IntToHex(TheRSSI(i)) & " "
                    Next
                    ErrorWithRX("RSSI field too long:" + TheIndex.ToString + ">  " + S)
                End If

            ' Data bytes. A 0 is kept just past the last byte, and RxDataLength follows TheIndex,
            ' so GoodWMXrx knows how many bytes to copy.
            Case WMXrxing.GOT_START_OF_DATA
                If C = WMX_DLE Then
                    WMX_RXstate = WMXrxing.GOT_A_DLE
                ElseIf C = WMX_DIN_E Then
                    WMX_RXstate = WMXrxing.GOT_BINARY_FLAG
                Else
                    RXdataBytes(TheIndex) = C
                    TheIndex = TheIndex + 1
                    RXdataBytes(TheIndex) = 0
                    RxDataLength = TheIndex
                End If
                If TheIndex > MAX_INPUT Then ErrorWithRX("Data too long")


            ' The 8 is the numeric value of GOT_BINARY_FLAG in WMXrxing, so both labels match the
            ' same state.
            Case WMXrxing.GOT_BINARY_FLAG, 8
                ' Undoes the sender's escape. For example, FF followed by F2 gives FF - F2 = 0D.
                RXdataBytes(TheIndex) = WMX_DIN_E - C
                TheIndex = TheIndex + 1
                RXdataBytes(TheIndex) = 0
                RxDataLength = TheIndex
                WMX_RXstate = WMXrxing.GOT_START_OF_DATA


            ' DLE followed by ETX ends the data. TheIndex goes back to 0 so it can index
            ' TheChecksum, while RxDataLength keeps the data length.
            Case WMXrxing.GOT_A_DLE
                If C = WMX_ETX Then
                    WMX_RXstate = WMXrxing.GOT_END_OF_DATA
                    TheIndex = 0
                Else
                    ' A DLE that isn't followed by ETX is ordinary data, so both it and the byte
                    ' after it are stored, and the second byte isn't checked for DLE or escape
                    ' again.
                    RXdataBytes(TheIndex) = WMX_DLE
                    TheIndex = TheIndex + 1
                    RXdataBytes(TheIndex) = C
                    TheIndex = TheIndex + 1
                    RxDataLength = TheIndex
                    WMX_RXstate = WMXrxing.GOT_START_OF_DATA
                End If
                If TheIndex > MAX_INPUT Then ErrorWithRX("DLE not in time")

            ' Bytes between DLE ETX and EOT are collected as the checksum but aren't checked. EOT
            ' delivers the frame through GoodWMXrx and then resets for the next frame.
            Case WMXrxing.GOT_END_OF_DATA
                If C = WMX_EOT Then
                    WMX_RXstate = WMXrxing.NO_CHARS_YET
                    GoodWMXrx()
                    ClearWMXrx()
                    CharCount = 0
                Else
                    TheChecksum(TheIndex) = C
                    TheIndex = TheIndex + 1
                End If
                ' More than four checksum bytes abandon the frame, and the bytes collected so far
                ' are logged in hex.
                If TheIndex > MAX_CKS_LEN Then
                    S = ""
                    For i = 0 To TheIndex - 1
                        S = S + Subs.IntToHex(TheChecksum(i)) & " "
                    Next
                    ErrorWithRX("Checksum too long:" + TheIndex.ToString + ">  " + S)
                End If

            ' Reached from FORMAT_ERROR and from any state that has no case above. It drops the
            ' partial frame without counting an error.
            Case Else

                WMX_RXstate = WMXrxing.NO_CHARS_YET
                ClearWMXrx()
                CharCount = 0
        End Select


    End Sub
    ''' <summary>
    ''' Receive states. The order matters because Timer1_Tick treats any value above NO_CHARS_YET as
    ''' a frame in progress, and because GOT_BINARY_FLAG's position gives it the value 8 used in
    ''' InputWMXchars.
    ''' </summary>
    Enum WMXrxing
        NO_CHARS_YET
        GOT_SOH
        GOT_CONTROL
        GOT_SEPARATOR_1
        GOT_SEPARATOR_2
        GOT_SEPARATOR_3
        GOT_SEPARATOR_4
        GOT_START_OF_DATA
        GOT_BINARY_FLAG
        GOT_END_OF_DATA
        GOT_A_DLE
        GOT_END_OF_TRANSMISSION
        FORMAT_ERROR
        GOOD_MESSAGE_RECEIVED
    End Enum

    ''' <summary>
    ''' Signature of WMXReceived: the parsed packet plus its data bytes as a string. got_data
    ''' handles it within this class.
    ''' </summary>
    Public Delegate Sub WMXrx(ByRef SA As WMSpacket, ByRef TheData As String)
    Public Event WMXReceived As WMXrx

    ''' <summary>
    ''' Builds a WMSpacket from the field buffers of the frame that just finished and raises
    ''' WMXReceived. Because got_data handles that event, the grid and log updates happen inside
    ''' this call, before InputWMXchars clears the buffers.
    ''' </summary>
    Public Sub GoodWMXrx()
        Dim GoodMsg As WMSpacket = New WMSpacket()
        Dim i As Int16 = 0
        Dim S, S1 As String
        S1 = ""
        GoodMsg.Source = ""
        ' The source ID keeps only its non-zero bytes, so the cleared tail of the buffer adds
        ' nothing.
        For i = 0 To 11
            If SourceID(i) <> 0 Then GoodMsg.Source = GoodMsg.Source & Convert.ToChar(SourceID(i))
        Next
        GoodMsg.Destination = ""
        ' The destination string takes every one of the MAX_ID_LEN + 1 bytes, including zero
        ' bytes, as characters.
        For i = 0 To MAX_ID_LEN
            GoodMsg.Destination = GoodMsg.Destination & Convert.ToChar(DestinationID(i))
        Next
        Dim v As Byte
        Dim DoneParse As Integer
        GoodMsg.RSSI = 0
        S = ""
        ' RSSI is sent as unsigned decimal digits and stored as negative. For example, the bytes
        ' "85" give S = "85" and RSSI = -85, and the first non-digit byte ends the scan.
        For i = 0 To 4
            v = TheRSSI(i)
            If v >= AscW("0") And v <= AscW("9") Then
                S = S & Convert.ToChar(v)
            Else
                DoneParse = 0
                Exit For
            End If
        Next
        GoodMsg.RSSI = Val(S) * -1

        GoodMsg.Sequence = 0
        ' Same digit scan for the sequence number. The 0 written after the last digit stops it, so
        ' "7" gives 7.
        Try
            S = ""
            For i = 0 To 3
                v = SequenceNum(i)
                If v >= AscW("0") And v <= AscW("9") Then
                    S = S & Convert.ToChar(v)
                Else
                    DoneParse = 0
                    Exit For
                End If
            Next
            GoodMsg.Sequence = Val(S)
        Catch ex As Exception

        End Try

        GoodMsg.ControlByte = RxControlByte


        ' Data bytes are widened to characters one-to-one, so the string passed to the event and
        ' DataBytes both hold RxDataLength characters.
        S = ""
        For i = 0 To RxDataLength - 1
            S = S & Convert.ToChar(RXdataBytes(i))
        Next

        GoodMsg.DataBytes = S.ToCharArray



        RaiseEvent WMXReceived(GoodMsg, S)
    End Sub
    ''' <summary>
    ''' Closing the form by the user is cancelled and the form is only hidden, so its state and
    ''' receive buffers persist. Other close reasons aren't cancelled, but the form is hidden
    ''' anyway.
    ''' </summary>
    Private Sub WMXform_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        Me.Hide()
    End Sub
    ''' <summary>
    ''' Shows one received packet. It applies the optional ID filter, inserts a grid row at the top,
    ''' updates the per-ID counter, the tbl_ID summary row and the Excel log row. The log is kept in
    ''' memory and saved only at the end of wmxLoadLog_Click.
    ''' </summary>
    Public Sub got_data(ByRef WXmsg As WMSpacket, ByRef Mssg As String) Handles Me.WMXReceived
        Dim S As String
        Dim FirstID As Integer
        Dim LastID As Integer
        ' With the filter on, FirstID and LastID are read as hex, and sources outside that range
        ' are dropped before anything is counted. For example, 0010 to 001F keeps sources 16 to
        ' 31.
        If CB_Filter.Checked Then
            FirstID = Subs.HexToDec(Me.FirstID.Text)
            LastID = Subs.HexToDec(Me.LastID.Text)
            If Subs.HexToDec(WXmsg.Source) < FirstID Or Subs.HexToDec(WXmsg.Source) > LastID Then

                Exit Sub
            End If
        End If
        ' The columns are created on demand, so packets arriving before WMX_Load don't fail on
        ' missing columns.
        If RxMessageView.Columns.Count = 0 Then InitRXView()
        Dim CurrentSource As Integer

        Dim Index As Integer
        Index = RxMessageView.Rows.Count
        ' This local TheIndex is never assigned, so it stays 0 and every cell below goes to the
        ' row just inserted at the top. It also hides the class field of the same name.
        Dim TheIndex As Integer
        RxMessageView.Rows.Insert(0)
        RxMessageCount += 1

        RxMessageView.Rows(TheIndex).Cells("Source").Value = WXmsg.Source.ToString
        RxMessageView.Rows(TheIndex).Cells("Destination").Value = WXmsg.Destination.ToString
        RxMessageView.Rows(TheIndex).Cells("data").Value = Mssg
        RxMessageView.Rows(TheIndex).Cells("Count").Value = WXmsg.DataBytes.Length
        RxMessageView.Rows(TheIndex).Cells("SeqNum").Value = WXmsg.Sequence


        ' The counter array is indexed by the source's decimal value. Sources at or above
        ' MAX_ID_DECVAL get no count, and their IDcount cell stays empty.
        CurrentSource = Subs.HexToDec(WXmsg.Source)
        If CurrentSource < MAX_ID_DECVAL Then
            PacketCount(CurrentSource) = PacketCount(CurrentSource) + 1
            RxMessageView.Rows(TheIndex).Cells("IDcount").Value = PacketCount(CurrentSource)
        End If


        ' WMX_MFT_RESPONSE exists only after WMX_Load, so until then every row gets a white
        ' Control cell. Response frames are shown in light blue.
        If Not WMX_MFT_RESPONSE Is Nothing Then
            If WXmsg.ControlByte = WMX_MFT_RESPONSE.value Then
                RxMessageView.Rows(TheIndex).Cells("Control").Style.BackColor = Color.LightBlue
            Else
                RxMessageView.Rows(TheIndex).Cells("Control").Style.BackColor = Color.White
            End If
        Else
            RxMessageView.Rows(TheIndex).Cells("Control").Style.BackColor = Color.White
        End If

        ' Only the low four bits of the control byte are displayed. For example, 0x45 shows as 5.
        RxMessageView.Rows(TheIndex).Cells("Control").Value = (WXmsg.ControlByte And &HF).ToString
        RxMessageView.Rows(TheIndex).Cells("MessageNum").Value = RxMessageCount.ToString
        RxMessageView.Rows(TheIndex).Cells("RSSI").Value = WXmsg.RSSI.ToString
        ' During a file replay the time parsed from the capture replaces the clock time, and the
        ' cell is tinted to mark it.
        If useParserTime Then
            RxMessageView.Rows(TheIndex).Cells("Time").Value = parserTime
            RxMessageView.Rows(TheIndex).Cells("Time").Style.BackColor = Color.AliceBlue
        Else
            S = DateTime.Now.ToString
            RxMessageView.Rows(TheIndex).Cells("Time").Value = S
        End If



        ' New rows go in at the top, so removing near the bottom drops the oldest packets once the
        ' limit is reached.
        If RxMessageView.Rows.Count >= MAX_MESSAGE_ROWS Then
            RxMessageView.Rows.RemoveAt(RxMessageView.Rows.Count - 2)
        End If
        RxMessageView.Update()
        RxMessageView.Refresh()

        Dim ID_NextRow As DataRow
        Dim ID_ThisRow As DataRow = Nothing
        ' IDs are right-aligned to four characters. For example, "1A" becomes "001A" and "12345"
        ' becomes "2345".
        Dim IDtext As String = Strings.Right("0000" + WXmsg.Source.ToString.Trim, 4)
        If Not tbl_ID Is Nothing Then
            ' Linear scan without an early exit, so if two rows share an ID the last one is
            ' updated.
            For Each ID_NextRow In tbl_ID.Rows
                If ID_NextRow.Item("ID") = IDtext Then
                    ID_ThisRow = ID_NextRow
                End If
            Next
            ' The first packet from an ID adds a row with zeroed counters. The increment below
            ' then makes its count 1.
            If ID_ThisRow Is Nothing Then
                ID_ThisRow = tbl_ID.NewRow
                ID_ThisRow.Item("ID") = IDtext
                ID_ThisRow.Item("RSSI") = 0
                ID_ThisRow.Item("IDcount") = 0
                ID_ThisRow.Item("SeqNum") = WXmsg.Sequence
                ID_ThisRow.Item("Data") = ""
                tbl_ID.Rows.Add(ID_ThisRow)
            End If
            ID_ThisRow.Item("IDcount") += 1
            ID_ThisRow.Item("RSSI") = Int(WXmsg.RSSI)
            ID_ThisRow.Item("Data") = Mssg
            ID_ThisRow.Item("SeqNum") = WXmsg.Sequence
        End If

        ' The workbook goes to test.xlsx on the desktop and is created the first time it is
        ' needed. It is saved and released only by wmxLoadLog_Click.
        If logPackage Is Nothing Then
            logPackage = New ExcelPackage(New FileInfo(Environment.GetFolderPath(Environment.SpecialFolder.Desktop) + "\test.xlsx"))
        End If
        If logWorksheet Is Nothing Then
            ' Reuses a worksheet named Log if the file already has one, otherwise adds it, and
            ' writes the header row in row 1.
            logWorksheet = If(logPackage.Workbook.Worksheets("Log"), logPackage.Workbook.Worksheets.Add("Log"))
            logWorksheet.Cells(1, 1).Value = "Message Number"
            logWorksheet.Cells(1, 2).Value = "Message Number From This Source"
            logWorksheet.Cells(1, 3).Value = "Source"

            logWorksheet.Cells(1, 4).Value = "Destination"
            logWorksheet.Cells(1, 5).Value = "Data"
            logWorksheet.Cells(1, 6).Value = "Control"
            logWorksheet.Cells(1, 7).Value = "Data Bytes"
            logWorksheet.Cells(1, 8).Value = "RSSI"
            logWorksheet.Cells(1, 9).Value = "Time"

        End If

        ' Row 1 holds the headers, so message N goes in row N + 1. After Button2_Click resets
        ' RxMessageCount, later messages overwrite rows from 2 onward. The values are copied from
        ' grid row 0, the row just filled.
        logWorksheet.Cells(RxMessageCount + 1, 1).Value = RxMessageCount
        logWorksheet.Cells(RxMessageCount + 1, 2).Value = RxMessageView.Rows(0).Cells("IDcount").Value
        logWorksheet.Cells(RxMessageCount + 1, 3).Value = RxMessageView.Rows(0).Cells("Source").Value
        logWorksheet.Cells(RxMessageCount + 1, 4).Value = RxMessageView.Rows(0).Cells("Destination").Value
        logWorksheet.Cells(RxMessageCount + 1, 5).Value = RxMessageView.Rows(0).Cells("data").Value
        logWorksheet.Cells(RxMessageCount + 1, 6).Value = RxMessageView.Rows(0).Cells("Control").Value
        logWorksheet.Cells(RxMessageCount + 1, 7).Value = RxMessageView.Rows(0).Cells("Count").Value

        logWorksheet.Cells(RxMessageCount + 1, 8).Value = RxMessageView.Rows(0).Cells("RSSI").Value
        logWorksheet.Cells(RxMessageCount + 1, 9).Value = RxMessageView.Rows(0).Cells("Time").Value

    End Sub

    ''' <summary>
    ''' Abandons the frame in progress: it clears the buffers, goes back to waiting for SOH, counts
    ''' the error and appends a time-stamped line to ErrorLog.
    ''' </summary>
    Private Sub ErrorWithRX(S As String)
        ClearWMXrx()
        CharCount = 0
        WMX_RXstate = WMXrxing.NO_CHARS_YET
        WMX_msg_errorcount += 1
        ErrorLog = ErrorLog + Now.TimeOfDay.ToString + " " + S + vbCrLf
        ' Keeps only the newest 10000 characters, so the oldest lines are cut, possibly partway
        ' through a line.
        If ErrorLog.Length > 10000 Then ErrorLog = Strings.Right(ErrorLog, 10000)
    End Sub

    ''' <summary>
    ''' Resets the ID, checksum and group buffers and the write position. RSSI and sequence are
    ''' reset in the GOT_SOH state instead.
    ''' </summary>
    Private Sub ClearWMXrx()
        For i = 0 To 11
            SourceID(i) = 0
            DestinationID(i) = 0
        Next
        For i = 0 To 3
            TheChecksum(i) = 0
        Next
        GroupNum(0) = 0
        GroupNum(1) = 0
        GroupNum(2) = 0
        TheIndex = 0
    End Sub
    ''' <summary>
    ''' Fills the command picker, creates the frame types and lists the sendable ones. Each step has
    ''' its own Try, so one failure doesn't stop the later steps.
    ''' </summary>
    Private Sub WMX_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        Try
            UD_Seq.Value = 0
            InitRXView()
        Catch ex As Exception
            MsgBox("Exception 21:" & ex.ToString)
        End Try
        Try

            CommandList.Items.Add("Text from Box Above")
            CommandList.Items.Add("ATVR     ,  Retreive firmware version")
            CommandList.Items.Add("ATSL     ,  Retreive serial number")
            CommandList.Items.Add("REPORT   ,  GPS Position reporting. 0=Off, 1=On")
            CommandList.Items.Add("GPSPING  ,  Ping a unit to report its position back")
            CommandList.Items.Add("TXQTY    ,  Command a unit to report n times")
            CommandList.Items.Add("REPORT 0 ,  Turn GPS Reporting OFF.")
            CommandList.Items.Add("REPORT 1 ,  Turn GPS Reporting ON.")
            CommandList.Items.Add("SETOUT   ,  Set digital output n  high.")
            CommandList.Items.Add("CLROUT   ,  Clear digital output n low.")
            CommandList.Items.Add("READOUT  ,  Read the digital output current state.")
            CommandList.Items.Add("READIN   ,  Read the digital input current state.")
            CommandList.Items.Add("QSIZE    ,  Read the WMX message queue size.")

            CommandList.SelectedIndex = 0

            ' Control byte values for each frame type. SendButton_Click and AutoSendTimer_Tick
            ' copy .value into the packet, and got_data compares against WMX_MFT_RESPONSE.value.
            WMX_MFT_DataTXNA = New FrameFormatStruct(&H40, "Send Data")
            WMX_MFT_DataRXD = New FrameFormatStruct(&H42, "Receive Data")
            WMX_MFT_CMD_NA = New FrameFormatStruct(&H44, "Send Command")
            WMX_MFT_RESPONSE = New FrameFormatStruct(&H45, "Receive Response")
            WMX_MFT_RAWTX = New FrameFormatStruct(&H46, "Send Raw Data")
            WMX_MFT_WNC = New FrameFormatStruct(&H48, "Wireless Network Control")
            WMX_MFT_DataTXACK = New FrameFormatStruct(&H51, "Send Data - Req ACK")
            WMX_MFT_CMD_ACK = New FrameFormatStruct(&H54, "Send Command - Req ACK")
            WMX_MFT_BMX = New FrameFormatStruct(&H4A, "Send BMX Command")

        Catch ex As Exception
            MsgBox("Exception 22:" & ex.ToString)
        End Try

        Try
            ' The order here sets the indexes: 0 is Send Data and 1 is Send Command, which
            ' CommandList_SelectedIndexChanged selects by number. Reordering these lines changes
            ' which format that handler picks.
            FrameFormat.Items.Clear()
            FrameFormat.Items.Add(WMX_MFT_DataTXNA.Text)
            FrameFormat.Items.Add(WMX_MFT_CMD_NA.Text)
            FrameFormat.Items.Add(WMX_MFT_RAWTX.Text)
            FrameFormat.Items.Add(WMX_MFT_WNC.Text)
            FrameFormat.Items.Add(WMX_MFT_BMX.Text)
            FrameFormat.SelectedIndex = 0

        Catch ex As Exception
            MsgBox("Exception 23:" & ex.ToString)
        End Try




    End Sub
    ''' <summary>
    ''' Rebuilds the grid columns. got_data and the log code address them by these names, and it
    ''' also zeroes every per-ID packet counter.
    ''' </summary>
    Public Sub InitRXView()
        RxMessageView.Columns.Clear()
        RxMessageView.Columns.Add("MessageNum", "Mssg #")
        RxMessageView.Columns("MessageNum").Width = 50

        RxMessageView.Columns.Add("Source", "Source")
        RxMessageView.Columns("Source").Width = 50

        RxMessageView.Columns.Add("Destination", "Dest.")
        RxMessageView.Columns("Destination").Width = 50

        RxMessageView.Columns.Add("RSSI", "RSSI")
        RxMessageView.Columns("RSSI").Width = 40


        RxMessageView.Columns.Add("Control", "Type")
        RxMessageView.Columns("Control").Width = 40


        RxMessageView.Columns.Add("Data", "Data in Message")
        RxMessageView.Columns("Data").Width = 150


        RxMessageView.Columns.Add("Time", "Time / Date")
        RxMessageView.Columns("Time").Width = 130

        RxMessageView.Columns.Add("Count", "#Bytes")
        RxMessageView.Columns("Count").Width = 50

        RxMessageView.Columns.Add("IDcount", "# Frm ID")
        RxMessageView.Columns("IDcount").Width = 50


        RxMessageView.Columns.Add("SeqNum", "Seq #")
        RxMessageView.Columns("SeqNum").Width = 50

        Dim i As Integer

        For i = 0 To MAX_ID_DECVAL
            PacketCount(i) = 0
        Next
    End Sub

    ''' <summary>
    ''' Sequence number used by auto-send. It counts 0 to 255 and wraps back to 0.
    ''' </summary>
    Dim AutoSendSequence As Integer = 0

    ''' <summary>
    ''' Parses a complete frame held in a string into NewWMX. InStr positions are 1-based, and 0
    ''' means not found. The fields are read only if SOT, ETX and EOT appear in that order and EOT
    ''' lies within MAX_WMX_LEN. The function returns True either way.
    ''' </summary>
    Public Function ProcessWMX(ByRef NewWMX As WMSpacket, WMX As String) As Boolean
        Dim ID_Start_Index As Integer = InStr(WMX, "!")
        Dim Sequence_Start_Index As Integer = InStr(WMX, """")
        Dim RSSI_Start_Index As Integer = InStr(WMX, "$")
        Dim SOT_Start_index As Integer = InStr(WMX, Chr(WMX_SOT))
        Dim End_Of_Data_index As Integer = InStr(WMX, Chr(WMX_ETX))
        Dim End_Of_Transmission_Index As Integer = InStr(WMX, Chr(WMX_EOT))
        Dim CH As Byte
        Dim S1 As String
        Dim NumText As String
        Dim WMXindex As Integer
        Dim StringIndex As Integer

        If SOT_Start_index > 0 And End_Of_Data_index > SOT_Start_index _
            And End_Of_Transmission_Index < MAX_WMX_LEN And End_Of_Data_index < End_Of_Transmission_Index And SOT_Start_index < End_Of_Data_index Then
            ' Reading starts at the second character and copies each character with a code of 48
            ' or more, stopping before SOT.
            WMXindex = 2
            S1 = Mid(WMX, WMXindex, 1)
            NewWMX.Destination = ""
            ' StringIndex is still 0 here, so its limit test never stops these loops. Each one
            ' ends at the first character with a code below 48 or at its stop position.
            While Asc(S1) >= 48 And StringIndex < 5 And WMXindex < SOT_Start_index
                NewWMX.Destination = NewWMX.Destination + S1
                WMXindex = WMXindex + 1
                S1 = Mid(WMX, WMXindex, 1)
            End While
            NewWMX.Source = ""
            ' The source is read from after the first "!". Without one, it stays empty.
            If ID_Start_Index > 0 Then
                WMXindex = ID_Start_Index + 1
                S1 = Mid(WMX, WMXindex, 1)
                While Asc(S1) >= 48 And StringIndex < 5 And WMXindex < SOT_Start_index
                    NewWMX.Source = NewWMX.Source + S1
                    WMXindex = WMXindex + 1
                    S1 = Mid(WMX, WMXindex, 1)
                End While
            End If

            NewWMX.Sequence = 0
            NumText = ""
            ' The sequence is the run of characters after the first double quote, converted with
            ' Val. For example, the characters 1 and 2 give 12. Without a double quote it stays 0.
            If Sequence_Start_Index > 0 Then
                WMXindex = Sequence_Start_Index + 1
                S1 = Mid(WMX, WMXindex, 1)
                While Asc(S1) >= 48 And StringIndex < 5 And WMXindex < End_Of_Transmission_Index
                    NumText = NumText + S1
                    WMXindex = WMXindex + 1
                    S1 = Mid(WMX, WMXindex, 1)
                End While
                NewWMX.Sequence = Val(NumText)

            End If


            NewWMX.RSSI = 0
            NumText = ""
            ' RSSI is read after the first "$" and kept as the positive number sent. GoodWMXrx
            ' negates it instead.
            If RSSI_Start_Index > 0 Then
                WMXindex = RSSI_Start_Index + 1
                S1 = Mid(WMX, WMXindex, 1)
                While Asc(S1) >= 48 And StringIndex < 5 And WMXindex < End_Of_Transmission_Index
                    NumText = NumText + S1
                    WMXindex = WMXindex + 1
                    S1 = Mid(WMX, WMXindex, 1)
                End While
                NewWMX.RSSI = Val(NumText)

            End If
            WMXindex = SOT_Start_index + 1
            StringIndex = 0
            ' The array is sized from the SOT-to-ETX distance. Escape pairs shrink the output, so
            ' ByteCount, not the array length, gives the number of valid bytes.
            NewWMX.DataBytes = New Byte(End_Of_Data_index - SOT_Start_index) {}
            ' Stops before the DLE just ahead of ETX. For example, with SOT at 10 and ETX at 16,
            ' positions 11 to 14 are read.
            While WMXindex < End_Of_Data_index - 1
                CH = AscW(Mid(WMX, WMXindex, 1))
                ' An escape byte takes the next character too and stores FF minus it, matching the
                ' receiver's GOT_BINARY_FLAG state.
                If CH = WMX_DIN_E Then
                    WMXindex = WMXindex + 1
                    CH = AscW(Mid(WMX, WMXindex, 1))
                    NewWMX.DataBytes(StringIndex) = WMX_DIN_E - CH
                Else
                    NewWMX.DataBytes(StringIndex) = CH
                End If
                WMXindex = WMXindex + 1
                StringIndex = StringIndex + 1
            End While

            NewWMX.ByteCount = StringIndex
        End If
        Return True
    End Function
    ''' <summary>
    ''' Lays out an outgoing frame in a fixed array of MAX_WMX_LEN + 1 characters: SOH, control,
    ''' destination, "!", source, an optional group after a double quote, an optional sequence after
    ''' "#", SOT, the already escaped data, DLE, ETX, EOT. The characters after EOT are unused, so
    ''' callers find the length by scanning for EOT.
    ''' </summary>
    Public Function Build_WMX(M As WMSpacket, IncludeSeq As Boolean) As Array
        Dim TheWMX(MAX_WMX_LEN) As Char
        Dim TheIndex As Integer = 0

        TheWMX(TheIndex) = Chr(WMX_SOH)
        TheIndex += 1
        TheWMX(TheIndex) = Chr(M.ControlByte)
        TheIndex += 1
        ' A missing destination or source is written as "0". The assignment changes the caller's
        ' packet object, not only this frame.
        If M.Destination Is Nothing Then
            M.Destination = "0"
        End If
        For i As Integer = 1 To M.Destination.Length
            TheWMX(TheIndex) = Mid(M.Destination, i, 1)
            TheIndex += 1
        Next
        TheWMX(TheIndex) = "!"
        TheIndex += 1
        If M.Source Is Nothing Then
            M.Source = "0"
        End If
        For i As Integer = 1 To M.Source.Length
            TheWMX(TheIndex) = Mid(M.Source, i, 1)
            TheIndex += 1
        Next
        ' The group is written only when it is above 0, as its decimal digits. For example, 12
        ' becomes the characters 1 and 2.
        If M.Group > 0 Then
            TheWMX(TheIndex) = """"
            TheIndex += 1
            For i As Integer = 1 To M.Group.ToString.Length
                TheWMX(TheIndex) = Mid(M.Group.ToString, i, 1)
                TheIndex += 1
            Next
        End If
        If IncludeSeq Then
            TheWMX(TheIndex) = "#"
            TheIndex += 1
            For i As Integer = 1 To M.Sequence.ToString.Length
                TheWMX(TheIndex) = Mid(M.Sequence.ToString, i, 1)
                TheIndex += 1
            Next
        End If
        TheWMX(TheIndex) = Chr(WMX_SOT)
        TheIndex += 1

        ' ByteCount is a String field, converted to a number for the loop. DataBytes must already
        ' be escaped by BinaryEncodeWMX, because DLE in the data is copied unchanged.
        For i As Integer = 1 To M.ByteCount
            TheWMX(TheIndex) = CChar(M.DataBytes(i - 1))
            TheIndex = TheIndex + 1
        Next


        TheWMX(TheIndex) = Chr(WMX_DLE)
        TheIndex = TheIndex + 1
        TheWMX(TheIndex) = Chr(WMX_ETX)
        TheIndex = TheIndex + 1
        TheWMX(TheIndex) = Chr(WMX_EOT)
        Return TheWMX
    End Function
    ''' <summary>
    ''' Sends one frame built from the text box and the selected frame format. It fills the control
    ''' byte and escaped data, applies the status-request bit and IDs, and then, only if the pipe is
    ''' connected, frames, shows and writes it. The sequence counter advances after every attempt
    ''' that doesn't throw, even when nothing was sent.
    ''' </summary>
    Private Sub SendButton_Click(sender As System.Object, e As System.EventArgs) Handles SendButton.Click
        Dim NewWMX As WMSpacket = New WMSpacket()
        Dim WMXarray() As Char = New Char(MAX_WMX_LEN) {}
        Dim BinaryText() As Char = New Char(500) {}
        Dim EndOfMessage As Boolean
        Dim b As Byte
        Dim IsHEXbytes As Boolean = False


        Try
            If FrameFormat.Text Is Nothing Then Exit Sub    'This should never happen
            ' The command list can leave trailing spaces before the comma, and they are trimmed
            ' here before the length is taken.
            TextBox1.Text = TextBox1.Text.Trim
            If CXBX_TxHEX.Checked Then
                IsHEXbytes = True
            End If

            Select Case FrameFormat.Text
                Case WMX_MFT_DataTXNA.Text
                    NewWMX.ControlByte = WMX_MFT_DataTXNA.value
                    ' When the radio has crypto enabled, Send Data encrypts the text first.
                    ' EncryptIfNeeded may grow BinaryText and returns the new length for the
                    ' escape pass.
                    If Not CurrentRadio.Crypto Is Nothing Then
                        If CurrentRadio.Crypto.Value > 0 Then         'Crypto is expressed as ASCII from the Supervisor
                            BinaryText = TextBox1.Text.ToCharArray
                            NewWMX.ByteCount = EncryptIfNeeded(BinaryText, BinaryText.Length)
                            NewWMX.DataBytes = BinaryEncodeWMX(BinaryText, NewWMX.ByteCount, IsHEXbytes)
                        Else
                            NewWMX.ByteCount = TextBox1.Text.Length
                            NewWMX.DataBytes = BinaryEncodeWMX(TextBox1.Text.ToCharArray, NewWMX.ByteCount, IsHEXbytes)
                        End If
                    Else
                        NewWMX.ByteCount = TextBox1.Text.Length
                        NewWMX.DataBytes = BinaryEncodeWMX(TextBox1.Text.ToCharArray, NewWMX.ByteCount, IsHEXbytes)
                    End If

                Case WMX_MFT_CMD_NA.Text
                    NewWMX.ControlByte = WMX_MFT_CMD_NA.value
                    NewWMX.ByteCount = TextBox1.Text.Length
                    NewWMX.DataBytes = BinaryEncodeWMX(TextBox1.Text.ToCharArray, NewWMX.ByteCount, IsHEXbytes)
                Case WMX_MFT_RAWTX.Text
                    NewWMX.ControlByte = WMX_MFT_RAWTX.value
                    ' Raw frames take the text as hex pairs. HexTextToBinary fills BinaryText and
                    ' returns the byte count, and the hex-mode flag is then applied a second time
                    ' by BinaryEncodeWMX.
                    NewWMX.ByteCount = HexTextToBinary(TextBox1.Text, BinaryText)
                    NewWMX.Group = 0
                    NewWMX.DataBytes = BinaryEncodeWMX(BinaryText, NewWMX.ByteCount, IsHEXbytes)
                Case WMX_MFT_WNC.Text
                    NewWMX.ControlByte = WMX_MFT_WNC.value
                    NewWMX.ByteCount = TextBox1.Text.Length
                    NewWMX.DataBytes = BinaryEncodeWMX(TextBox1.Text.ToCharArray, NewWMX.ByteCount, IsHEXbytes)

                Case WMX_MFT_BMX.Text
                    NewWMX.ControlByte = WMX_MFT_BMX.value
                    NewWMX.ByteCount = TextBox1.Text.Length
                    NewWMX.DataBytes = BinaryEncodeWMX(TextBox1.Text.ToCharArray, NewWMX.ByteCount, IsHEXbytes)

            End Select


            ' Sets bit 0x20 of the control byte. For example, Send Data 0x40 becomes 0x60.
            If requestWMXStatusCheckbox.Checked Then
                NewWMX.ControlByte = NewWMX.ControlByte Or &H20
            End If
            ' QSIZE forces both source and destination to "0", whatever the ID boxes hold. The
            ' match is case-sensitive.
            If InStr(TextBox1.Text, "QSIZE") > 0 Then   'Special Case.  This is a command to the WNC, so the ID is zero.
                NewWMX.Source = "0"                     'Capital letters are required.
            Else
                NewWMX.Source = SourceIDBox.Text
            End If
            If InStr(TextBox1.Text, "QSIZE") > 0 Then   'Special Case.  This is a command to the WNC, so the ID is zero.
                NewWMX.Destination = "0"                'Capital letters are required.
            Else
                NewWMX.Destination = DestinationBox.Text
            End If

            NewWMX.Sequence = UD_Seq.Value

            If Manager.MyCommPipe.Connected Then

                WMXarray = Build_WMX(NewWMX, CB_IncludeSeqNum.Checked)
                Dim p As Integer = 0
                Dim EOT As Boolean = False
                ' Walks the frame up to and including EOT, echoing each character to the serial
                ' viewer. p ends as the frame length.
                While EOT = False And p < MAX_WMX_LEN
                    MySerialViewer.UpdateTXviewer(WMXarray(p), Asc(WMXarray(p)))
                    If (Asc(WMXarray(p)) = WMX_EOT) Then
                        EOT = True
                    End If
                    p += 1
                End While
                ' Cuts the array to the real frame length, so the written string and the hex
                ' display end at EOT.
                ReDim Preserve WMXarray(p - 1)
                MySerialViewer.Refresh()
                Manager.MyCommPipe.Write(New String(WMXarray))
                Show_WMX_msg(WMXarray)


                If Not MyTerminal Is Nothing Then
                    If MyTerminal.Visible Then
                        If MyTerminal.ShowCharEcho Then
                            MyTerminal.AddText(WMXarray)
                            If MyTerminal.AddLinefeed Then
                            End If
                        End If
                    End If
                End If

            End If

            ' The sequence wraps to 0 one step before the control's maximum. For example, with a
            ' maximum of 255, 254 goes to 0.
            If UD_Seq.Value >= (UD_Seq.Maximum - 1) Then
                UD_Seq.Value = 0
            Else
                UD_Seq.Value = UD_Seq.Value + 1
            End If
        Catch ex As Exception
            MsgBox("WMX message not sent: " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Shows the outgoing frame as two-digit hex bytes. Framing and separator bytes are green, SOT
    ''' and the ETX after DLE are blue, and escape bytes and the byte after each one are red.
    ''' </summary>
    Public Sub Show_WMX_msg(ByRef S As Char())
        ' Static, so it keeps the last byte of the previous frame. The first byte's colour can
        ' depend on how that frame ended.
        Static V_last As Byte 'Keep track of last character sent
        Dim i As Integer
        Dim v As Byte
        Dim StringItem As String = ""
        TXBX_OutBoundWMX.Clear()
        For i = 0 To S.Count - 1
            v = Asc(S(i))
            StringItem = Hex(v)
            ' Pads single-digit hex values. For example, 3 shows as "03 ".
            If StringItem.Length = 1 Then StringItem = "0" & StringItem
            StringItem = StringItem & " "
            Select Case v
                Case WMX_SOH
                    TXBX_OutBoundWMX.SelectionColor = Color.Green
                    TXBX_OutBoundWMX.AppendText(StringItem)
                Case WMX_S1
                    TXBX_OutBoundWMX.SelectionColor = Color.Green
                    TXBX_OutBoundWMX.AppendText(StringItem)
                Case WMX_S2
                    TXBX_OutBoundWMX.SelectionColor = Color.Green
                    TXBX_OutBoundWMX.AppendText(StringItem)
                Case WMX_S3
                    TXBX_OutBoundWMX.SelectionColor = Color.Green
                    TXBX_OutBoundWMX.AppendText(StringItem)
                Case WMX_S4
                    TXBX_OutBoundWMX.SelectionColor = Color.Green
                    TXBX_OutBoundWMX.AppendText(StringItem)
                Case WMX_SOT
                    TXBX_OutBoundWMX.SelectionColor = Color.Blue
                    TXBX_OutBoundWMX.AppendText(StringItem)
                Case WMX_ETX
                    If V_last = WMX_DLE Then
                        TXBX_OutBoundWMX.SelectionColor = Color.Blue
                        TXBX_OutBoundWMX.AppendText(StringItem)
                    Else
                        TXBX_OutBoundWMX.SelectionColor = Color.Black
                        TXBX_OutBoundWMX.AppendText(StringItem)
                    End If
                Case WMX_EOT
                    TXBX_OutBoundWMX.SelectionColor = Color.Green
                    TXBX_OutBoundWMX.AppendText(StringItem)
                Case WMX_DIN_E
                    TXBX_OutBoundWMX.SelectionColor = Color.Red
                    TXBX_OutBoundWMX.AppendText(StringItem)
                Case Else
                    If V_last = WMX_DIN_E Then
                        TXBX_OutBoundWMX.SelectionColor = Color.Red
                        TXBX_OutBoundWMX.AppendText(StringItem)
                    Else
                        TXBX_OutBoundWMX.SelectionColor = Color.Black
                        TXBX_OutBoundWMX.AppendText(StringItem)
                    End If
            End Select

            V_last = v
        Next

    End Sub
    ''' <summary>
    ''' Encrypts the buffer only when the radio's crypto value is 1. Shorter data is first padded
    ''' with zero characters to 16. It returns the new length, or L unchanged when no encryption
    ''' applies.
    ''' </summary>
    Private Function EncryptIfNeeded(ByRef bdata As Char(), L As Integer) As Integer
        Dim i As Integer

        EncryptIfNeeded = L
        ' Empty input returns 0 without touching the buffer.
        If L = 0 Then Return 0
        If Not CurrentRadio.Crypto Is Nothing Then         'Crypto is expressed as ASCII from the Supervisor
            If CurrentRadio.Crypto.Value = 1 Then
                ' Pads from position L up to 16 characters. For example, 5 characters get indexes
                ' 5 to 15 set to zero. bdata is ByRef, so the ReDim replaces the caller's array.
                If EncryptIfNeeded < 16 Then
                    For i = L + 1 To 16
                        Try
                            If bdata.Length < i Then
                                ReDim Preserve bdata(i - 1)
                            End If
                            bdata(i - 1) = Chr(0)
                        Catch ex As Exception
                        End Try
                    Next
                End If
                ' The returned length is read after Encryptme, so any change it makes to bdata's
                ' length is reported.
                CryptoSubs.Encryptme(bdata)
                EncryptIfNeeded = bdata.Length
            End If
        End If
    End Function
    ''' <summary>
    ''' Converts hex text into bytes. A byte is written after two hex digits, at a non-hex
    ''' character, or at the end of the text. For example, "1A 2 FF" gives 1A, 02, FF, and a prefix
    ''' such as &amp;H is skipped because its characters aren't hex digits. Any exception ends the
    ''' scan, and the count so far is returned.
    ''' </summary>
    Private Function HexTextToBinary(ByRef HexText As String, ByRef bdata As Char()) As Integer
        Dim i As Integer
        Dim cCurrent As Char
        Dim Temp As String = ""
        Dim HexString As String = ""     'Can also be &Hhh or Hh
        Dim Val As Integer
        Dim ByteCount As Integer = 0
        Dim IsANumber As Boolean = False

        If HexText Is Nothing Then Return 0
        HexText = HexText.Trim.ToUpper
        Try
            For i = 0 To HexText.Length - 1
                Temp = HexText(i)
                If InStr("0123456789ABCDEF", Temp) > 0 Then
                    HexString = HexString + Temp
                    IsANumber = True
                Else
                    IsANumber = False
                End If
                ' This test runs after each character, so a lone digit before a space or at the
                ' end still becomes one byte.
                If HexString.Length > 0 And (Not IsANumber Or i = HexText.Length - 1 Or HexString.Length = 2) Then
                    Val = Subs.HexAsciiToInt(HexString)
                    ' A value outside 0 to FF is skipped without counting. The digit buffer is
                    ' cleared either way.
                    If Val >= 0 And Val <= &HFF Then
                        cCurrent = Chr(Val)
                        bdata(ByteCount) = cCurrent
                        ByteCount = ByteCount + 1
                    End If
                    HexString = ""
                End If
            Next

        Catch ex As Exception

        End Try


        Return ByteCount
    End Function
    ''' <summary>
    ''' Prepares data for the data field of a frame. In hex mode the text is first turned into
    ''' bytes. The escape pass then replaces DIN_E, ETX, EOT and CR with DIN_E followed by DIN_E
    ''' minus the byte. It returns a 1001-character array and sets the ByRef ByteCount to the
    ''' escaped length.
    ''' </summary>
    Private Function BinaryEncodeWMX(ByRef bdata As Char(), ByRef ByteCount As Integer, ByVal IsHEXbytes As Boolean) As Array

        Dim Dtemp(1000) As Char

        Dim TempString(1000) As Char
        Dim d As Char() = bdata
        Dim L As Integer = ByteCount
        Dim i As Integer = 0
        Dim d_MemAddr As Integer = 0
        Dim state As Integer
        Dim ch As Char
        Dim tmp As Char
        Dim s As String
        Dim b_Byte As Byte
        Dim number As Integer

        '==== If data is input in HEX, then it is converted to Binary.  
        If IsHEXbytes Then
            ' Hex mode parses into TempString, and state counts the digits in the current byte.
            ' For example, "41 42" gives 'A' and 'B' with L = 2.
            d = TempString
            d_MemAddr = 0
            state = 0
            number = 0
            i = 0
            While i < ByteCount
                ch = bdata(i)
                s = ch
                s = s.ToUpperInvariant
                tmp = Convert.ToChar(s)
                ' Digits build a number, and the partial value is stored at each step, so the byte
                ' is complete once two digits are in.
                If s.Trim.Length = 1 Then
                    If "1234567890".Contains(s) Then
                        b_Byte = Convert.ToByte(s)
                        number = (number * 16) + Convert.ToInt16(b_Byte)
                        TempString(d_MemAddr) = Convert.ToChar(number)
                        state = state + 1
                    ElseIf "ABCDEF".Contains(s) Then
                        number = (number * 16) + Long.Parse(s, Globalization.NumberStyles.HexNumber)
                        TempString(d_MemAddr) = Convert.ToChar(number)
                        state = state + 1
                    Else

                        ' An X while the value is still 0 discards that 0, so "0x41" parses like
                        ' "41". A space arrives in the Else branch further below instead, because
                        ' it trims to length 0.
                        If number = 0 And s = "X" Or s.Trim.Length = 0 Then
                            state = 0
                            number = 0

                        End If
                        ' Any other non-hex character ends a single-digit byte early. For example,
                        ' "7," gives 07.
                        If state > 0 Then
                            d_MemAddr = d_MemAddr + 1
                            state = 0
                            number = 0
                        Else
                            state = 0
                            number = 0
                        End If
                        number = 0
                    End If
                    ' Two digits complete a byte, and parsing moves to the next slot.
                    If state >= 2 Then
                        d_MemAddr = d_MemAddr + 1
                        state = 0
                        number = 0
                    End If
                Else
                    If state > 0 Then
                        d_MemAddr = d_MemAddr + 1
                    End If
                    state = 0
                    number = 0
                End If
                i = i + 1
            End While

            ' Only bytes that were closed by a second digit or a separator are counted, and L
            ' becomes that count.
            L = d_MemAddr
        End If
        '====
        i = 0
        ' Escape pass. For example, 'A' followed by 0x03 becomes 'A', FF, FC, and ByteCount is
        ' then 3.
        For d_MemAddr = 0 To L - 1
            If d(d_MemAddr) = Chr(WMX_DIN_E) Or d(d_MemAddr) = Chr(WMX_ETX) Or d(d_MemAddr) = Chr(WMX_EOT) Or d(d_MemAddr) = vbCr Then
                Dtemp(i) = Chr(WMX_DIN_E)
                i = i + 1
                Dtemp(i) = Chr(WMX_DIN_E - Asc(d(d_MemAddr)))
            Else
                Dtemp(i) = d(d_MemAddr)
            End If
            i = i + 1
        Next

        BinaryEncodeWMX = Dtemp
        ByteCount = i
    End Function
    Private Sub IDgroup_Enter(sender As Object, e As System.EventArgs) Handles IDgroup.Enter

    End Sub
    ''' <summary>
    ''' Runs the receive timeout and refreshes the error count and the send button. RxMessageTimer
    ''' grows by the tick interval and goes back to 0 only while idle. A frame still incomplete once
    ''' it passes RXTIMEOUT is abandoned through ErrorWithRX.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        RxMessageTimer = RxMessageTimer + Timer1.Interval
        ErrCount.Text = WMX_msg_errorcount.ToString()
        If WMX_RXstate > WMXrxing.NO_CHARS_YET Then
            If RxMessageTimer > RXTIMEOUT Then
                ErrorWithRX("Timeout. " & (RxMessageTimer / 1000).ToString())
            End If
        Else
            RxMessageTimer = 0

        End If
        ' Sending is disabled while the communication state is IDLE.
        If ComState = csSTATE.IDLE Then
            SendButton.Enabled = False
        Else
            SendButton.Enabled = True
        End If
    End Sub

    Private Sub SplitContainer1_Panel2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles SplitContainer1.Panel2.Paint

    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Copies the command word before the comma, trimmed, into the text box. An item without a
    ''' comma, or one starting with a comma, clears the box.
    ''' </summary>
    Private Sub CommandList_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles CommandList.MouseDown
        Try
            If InStr(CommandList.Text, ",") > 1 Then
                TextBox1.Text = Trim(Strings.Left(CommandList.Text, InStr(CommandList.Text, ",") - 1))
            Else
                TextBox1.Text = ""
            End If
        Catch ex As Exception
            TextBox1.Text = ""
        End Try

    End Sub

    Private Sub CommandList_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles CommandList.SelectedIndexChanged
        Try
            If InStr(CommandList.Text, ",") > 1 Then
                TextBox1.Text = Strings.Left(CommandList.Text, InStr(CommandList.Text, ",") - 1)
            Else
                TextBox1.Text = ""
            End If
            ' Any item after the first switches FrameFormat to index 1, which WMX_Load fills with
            ' Send Command.
            If CommandList.SelectedIndex > 0 Then
                FrameFormat.SelectedIndex = 1           'If selected is something meaningful, go to "Send Command" rather than "Send Data".
            End If
        Catch ex As Exception
            TextBox1.Text = ""
        End Try
    End Sub

    ''' <summary>
    ''' Resets the receive view, the message numbering, the per-ID packet counters, the tbl_ID
    ''' counts and the interval count of a visible ID list. Because RxMessageCount restarts, the
    ''' next logged messages overwrite rows in the Excel sheet.
    ''' </summary>
    Private Sub Button2_Click(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        RxMessageView.Rows.Clear()
        RxMessageCount = 0
        Dim i As Integer
        For i = 0 To MAX_ID_DECVAL
            PacketCount(i) = 0
        Next

        If Not tbl_ID Is Nothing Then
            For Each row In tbl_ID.Rows
                row.Item("IDcount") = 0
            Next
        End If
        If Not MyIDlist Is Nothing Then
            If MyIDlist.Visible = True Then
                MyIDlist.NumOfIntervals = 0
            End If
        End If
    End Sub


    ''' <summary>
    ''' F2 fills in a test payload that includes SOH, SOT, ETX, EOT and the escape byte, which
    ''' exercises the escaping in BinaryEncodeWMX.
    ''' </summary>
    Private Sub TextBox1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles TextBox1.KeyDown
        If e.KeyCode = Keys.F2 Then
            TextBox1.Text = "Binary Test: 1" & Chr(1) & "2" & Chr(2) & "3" & Chr(3) & "4" & Chr(4) & "0xff" & Chr(WMX_DIN_E) & "End"
        End If
    End Sub

    Private Sub TextBox1_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox1.KeyPress

    End Sub

    Private Sub TextBox1_TextChanged(sender As System.Object, e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub BinaryDebugCheck_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles BinaryDebugCheck.CheckedChanged
        If BinaryDebugCheck.Checked Then
            MySerialViewer.Show()
        Else
            MySerialViewer.Hide()
        End If
    End Sub

    Private Sub GroupBox6_Enter(sender As Object, e As System.EventArgs) Handles GroupBox6.Enter

    End Sub

    ''' <summary>
    ''' Starts or stops auto-send. Starting needs a FirstID value, sets the timer interval from
    ''' AutoInterval and begins at FirstID. Stopping disables the timer.
    ''' </summary>
    Private Sub StartAuto_Click(sender As System.Object, e As System.EventArgs) Handles StartAuto.Click
        Try
            If AutoSendWMX = False Then
                AutoSendStatus.Text = "Initializing."
                If FirstID.Text.Length > 0 Then
                    CurrentAutoID = FirstID.Text
                    AutoSendWMX = True
                    AutoSendTimer.Interval() = AutoInterval.Value
                    AutoSendTimer.Enabled = True
                    StartAuto.Text = "Stop"
                Else
                    AutoSendWMX = False
                    AutoSendStatus.Text = "Set IDs to send to."
                    StartAuto.Text = "Start"
                End If
            Else
                AutoSendWMX = False
                AutoSendStatus.Text = "-"
                AutoSendTimer.Enabled = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' On each tick while auto-send is on, it sends the text-box payload to CurrentAutoID with the
    ''' next auto sequence number and then steps the hex ID. Formats other than Send Command, Send
    ''' Data and BMX leave the control byte at 0.
    ''' </summary>
    Private Sub AutoSendTimer_Tick(sender As System.Object, e As System.EventArgs) Handles AutoSendTimer.Tick
        Dim NewWMX As WMSpacket
        Dim WMXarray() As Char = New Char(MAX_WMX_LEN) {}

        Dim p As Integer
        Dim EOT As Boolean

        Try
            If FrameFormat.SelectedItem Is Nothing Then Exit Sub
            If FrameFormat.SelectedIndex < 0 Then Exit Sub
            If AutoSendWMX Then

                NewWMX = New WMSpacket()

                Select Case FrameFormat.SelectedItem
                    Case WMX_MFT_CMD_NA.Text
                        NewWMX.ControlByte = WMX_MFT_CMD_NA.value
                    Case WMX_MFT_DataTXNA.Text
                        NewWMX.ControlByte = WMX_MFT_DataTXNA.value
                    Case WMX_MFT_BMX.Text
                        NewWMX.ControlByte = WMX_MFT_BMX.value
                End Select
                ' The length is taken from the untrimmed text, unlike SendButton_Click.
                ' BinaryEncodeWMX then replaces it with the escaped length.
                NewWMX.ByteCount = TextBox1.Text.Length
                NewWMX.DataBytes = BinaryEncodeWMX(TextBox1.Text.ToCharArray, NewWMX.ByteCount, CXBX_TxHEX.Checked)


                NewWMX.Destination = CurrentAutoID
                NewWMX.Sequence = AutoSendSequence
                AutoSendSequence = AutoSendSequence + 1
                If AutoSendSequence > 255 Then AutoSendSequence = 0




                If Manager.MyCommPipe.Connected Then

                    WMXarray = Build_WMX(NewWMX, CB_IncludeSeqNum.Checked)
                    p = 0
                    EOT = False
                    While EOT = False And p < MAX_WMX_LEN
                        MySerialViewer.UpdateTXviewer(WMXarray(p), Asc(WMXarray(p)))
                        If (Asc(WMXarray(p)) = WMX_EOT) Then
                            EOT = True
                        End If
                        p += 1
                    End While

                    MySerialViewer.Refresh()


                    ' Writes only the first p characters, the frame through EOT. The array itself
                    ' keeps its full length.
                    Manager.MyCommPipe.Write(New String(WMXarray, 0, p))
                    AutoSendStatus.Text = ("WMX to " & CurrentAutoID)
                Else
                    AutoSendStatus.Text = "Off-Line. Cannot send."

                End If
            End If
        Catch ex As Exception

        End Try

        ' Steps the ID as hex on every tick, whether or not a frame was sent. For example, with
        ' FirstID 0010 and LastID 0012, the IDs go 0010, 11, 12, then back to 0010. Hex() drops
        ' leading zeros, and a parse failure restarts at FirstID.
        Try
            Dim V As Integer = CLng("&H" & Trim(CurrentAutoID)) + 1
            Dim LastIDVal As Integer = CLng("&H" & Trim(LastID.Text))
            If V > LastIDVal Then
                V = CLng("&H" & FirstID.Text)
            End If
            CurrentAutoID = Hex(V)
        Catch ex As Exception
            CurrentAutoID = FirstID.Text
        End Try

    End Sub

    Private Sub BinaryTestButton_CheckedChanged(sender As System.Object, e As System.EventArgs)
    End Sub

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Try
            ' Builds the per-ID summary table, with ID, RSSI, IDcount, Data and SeqNum columns.
            ' got_data writes these columns by name, and the ID list grid shows them.
            tbl_ID = New DataTable
            Dim col As DataColumn
            col = New DataColumn

            col.ColumnName = "ID"
            col.DataType = Type.GetType("System.String")
            tbl_ID.Columns.Add(col)

            col = New DataColumn()
            col.ColumnName = "RSSI"
            col.DataType = Type.GetType("System.Int32")
            tbl_ID.Columns.Add(col)
            col = New DataColumn()

            col.ColumnName = "IDcount"
            col.DataType = Type.GetType("System.Int32")
            tbl_ID.Columns.Add(col)
            col = New DataColumn()
            col.ColumnName = "Data"
            col.DataType = Type.GetType("System.String")
            tbl_ID.Columns.Add(col)

            col = New DataColumn()
            col.ColumnName = "SeqNum"
            col.DataType = Type.GetType("System.Int32")
            tbl_ID.Columns.Add(col)


        Catch ex As Exception
            MsgBox("Exception in WMX new() " + ex.ToString)
        End Try

    End Sub

    Private Sub GroupBox1_Enter(sender As Object, e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    ''' <summary>
    ''' Double-clicking the group box opens the ID list, created once and then reused, bound to
    ''' tbl_ID so it reflects got_data's updates.
    ''' </summary>
    Private Sub GroupBox1_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GroupBox1.MouseDoubleClick
        If MyIDlist Is Nothing Then MyIDlist = New IDlist
        MyIDlist.Visible = True
        MyIDlist.DataGridView1.DataSource = tbl_ID
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs)
    End Sub

    ''' <summary>
    ''' Shows the receive error log in the shared text viewer, if that viewer exists.
    ''' </summary>
    Private Sub GroupBox6_MouseDoubleClick(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles GroupBox6.MouseDoubleClick
        If Not Manager.MyTextViewer Is Nothing Then
            Manager.MyTextViewer.RichTextBox1.Text = ErrorLog
            Manager.MyTextViewer.Show()
        End If
    End Sub

    Private Sub Button3_Click_1(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        If Not Manager.MyTextViewer Is Nothing Then
            Manager.MyTextViewer.RichTextBox1.Text = ErrorLog
            Manager.MyTextViewer.Show()
        End If
    End Sub

    ''' <summary>
    ''' Clears the error log and the error count shown by Timer1_Tick.
    ''' </summary>
    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click
        If Not Manager.MyTextViewer Is Nothing Then
            Manager.MyTextViewer.RichTextBox1.Text = ""
        End If
        ErrorLog = ""
        WMX_msg_errorcount = 0
    End Sub

    Dim dialog As OpenFileDialog
    ''' <summary>
    ''' Set during a file replay so that got_data stamps rows with the time parsed from the capture
    ''' instead of the clock.
    ''' </summary>
    Dim useParserTime As Boolean = False
    Dim parserTime As String = ""
    ''' <summary>
    ''' States of the time-tag scanner in wmxLoadLog_Click: waiting for two '&gt;' characters,
    ''' reading "TIME " and the value, then confirming with a second '&lt;'.
    ''' </summary>
    Enum TimeParserState
        'time = 2017 / 4 / 25 12:11:05
        OpenBrace
        TimeString
        CloseBrace
    End Enum

    ''' <summary>
    ''' Excel log shared by got_data, which creates and fills it, and wmxLoadLog_Click, which saves
    ''' and releases it.
    ''' </summary>
    Dim logPackage As ExcelPackage = Nothing
    Dim logWorksheet As ExcelWorksheet = Nothing

    ''' <summary>
    ''' Replays a capture file one character at a time through the receiver. Alongside, it scans for
    ''' time tags so that packets after a tag are stamped with its time. At the end it saves the
    ''' Excel log.
    ''' </summary>
    Private Sub wmxLoadLog_Click(sender As System.Object, e As System.EventArgs) Handles wmxLoadLog.Click
        If dialog Is Nothing Then
            dialog = New OpenFileDialog
            dialog.Filter = "All Files (*.*)|*.*"
        End If
        ' Name validation and the file-exists check are off, so any typed name is returned. A
        ' cancelled dialog leaves FileName unchanged, and a blank name skips the replay.
        dialog.ValidateNames = False
        dialog.CheckFileExists = False
        dialog.ShowDialog()

        Dim FilePath As String
        Dim fileStream2 As StreamReader
        Dim readCount As Integer = -1
        Dim readChars As Char()

        ' Code page 28591 is a single-byte encoding, so the one character read becomes exactly one
        ' byte for InputWMXchars.
        Dim textEncoding As Encoding = Encoding.GetEncoding(28591)
        Dim asciiBytes As Byte()
        Dim parserState As TimeParserState = TimeParserState.OpenBrace
        Dim timeIndex As Integer = 0
        Dim timeString As String = ""
        Dim timeValue As String = ""
        If dialog.FileName <> "" Then
            FilePath = dialog.FileName
            fileStream2 = New StreamReader(FilePath)
            readChars = New Char(0) {}
            While Not fileStream2.EndOfStream
                fileStream2.Read(readChars, 0, 1)

                asciiBytes = textEncoding.GetBytes(readChars)
                ' Every character, including those in time tags, also goes to the receiver, where
                ' text outside a frame is dropped as stray bytes.
                InputWMXchars(asciiBytes(0))

                Select Case parserState
                    Case TimeParserState.OpenBrace
                        ' Two '>' in a row start a tag. Any other character resets the count.
                        If readChars(0) = ">"c Then
                            timeIndex += 1
                            If timeIndex >= 2 Then
                                timeIndex = 0
                                timeValue = ""
                                timeString = ""
                                parserState = TimeParserState.TimeString
                            End If
                        Else
                            timeIndex = 0
                        End If
                    Case TimeParserState.TimeString
                        timeIndex += 1
                        ' A tag that runs past 50 characters is abandoned.
                        If timeIndex > 50 Then
                            parserState = TimeParserState.OpenBrace
                            timeIndex = 0
                        End If
                        ' The text must match "TIME " exactly, in capitals. For example, ">>TIME
                        ' 12:11:05<<" gives timeValue "12:11:05". The first '<' moves to
                        ' CloseBrace, and the second confirms it.
                        If timeString <> "TIME " Then
                            If "TIME ".StartsWith(timeString) Then
                                timeString += readChars(0)
                            Else
                                parserState = TimeParserState.OpenBrace
                                timeIndex = 0
                            End If
                        Else

                            If readChars(0) = "<"c Then
                                parserState = TimeParserState.CloseBrace
                            Else
                                timeValue += readChars(0)
                            End If
                        End If

                    ' Only a second '<' makes the time current. From then on, got_data uses it for
                    ' every packet until the next tag.
                    Case TimeParserState.CloseBrace
                        If readChars(0) = "<"c Then
                            useParserTime = True
                            parserTime = timeValue
                        End If
                        parserState = TimeParserState.OpenBrace
                        timeIndex = 0
                    Case Else
                        parserState = TimeParserState.OpenBrace
                        timeIndex = 0
                End Select
            End While
            ' The parsed time is dropped once the file ends, and the workbook is saved and
            ' released, so the next replay or live packet starts a new package.
            fileStream2.Close()
            useParserTime = False

            If Not logPackage Is Nothing Then
                logPackage.Save()
                logPackage = Nothing
                logWorksheet = Nothing
            End If
        End If
    End Sub

    Private Sub RxMessageView_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles RxMessageView.CellContentClick

    End Sub


    ''' <summary>
    ''' The sequence spinner is editable only while sequence numbers are included in outgoing
    ''' frames.
    ''' </summary>
    Private Sub CB_IncludeSeqNum_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CB_IncludeSeqNum.CheckedChanged
        UD_Seq.Enabled = CB_IncludeSeqNum.Checked
    End Sub

    Private Sub FrameFormat_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles FrameFormat.SelectedIndexChanged

    End Sub

    Private Sub Label1_Click(sender As System.Object, e As System.EventArgs) Handles Label1.Click

    End Sub

    Private Sub MaskedTextBox1_MaskInputRejected(sender As Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles SourceIDBox.MaskInputRejected

    End Sub

    Private Sub DestinationBox_MaskInputRejected(sender As Object, e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles DestinationBox.MaskInputRejected

    End Sub

    ''' <summary>
    ''' Shows the hex-entry display only while hex mode is on, the same flag the send paths pass to
    ''' BinaryEncodeWMX.
    ''' </summary>
    Private Sub CXBX_TxHEX_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CXBX_TxHEX.CheckedChanged
        TXBX_TXinfoHEX.Visible = CXBX_TxHEX.Checked
    End Sub

    ''' <summary>
    ''' One message, used both for parsed received frames and for frames being built. DataBytes
    ''' holds characters or bytes depending on the producer.
    ''' </summary>
    Public Class WMSpacket
        Public Source As String = ""
        Friend Destination As String = ""
        Friend Group As Byte = 0
        Friend DataBytes As Array = Nothing
        ''' <summary>
        ''' Declared as String. Integer counts assigned to it are converted implicitly, and they are
        ''' converted back where it is used as a number, such as Build_WMX's loop bound.
        ''' </summary>
        Friend ByteCount As String = ""
        Friend ControlByte As Byte = 0
        Friend Sequence As Integer = 0
        Friend RSSI As Integer = 0

    End Class
End Class
