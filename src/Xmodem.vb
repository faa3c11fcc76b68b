''' <summary>
''' XMODEM sender. SendBytes returns at once and the transfer runs on its own thread, which writes
''' through the write-function members and reads the receiver's replies from a queue that
''' NewCharIn fills on the UI thread. The receiver picks the block check: 'C' at the start gives
''' CRC-16 (1024-byte STX blocks when OneK is set), NAK gives 128-byte SOH blocks with the 8-bit sum.
''' Every end, whether finished, failed or cancelled, clears TransferInProgress.
''' </summary>
Public Class Xmodem
    Public Delegate Function StrWriter(ByRef s As String) As Boolean
    Public Delegate Function ChWriter(ByRef c As Char) As Boolean
    Public Delegate Function ByteWriter(ByRef b As Byte) As Boolean
    Public Delegate Function ByteArrayWriter(ByRef bt() As Byte, ByRef sz As Integer) As Boolean

    ''' <summary>
    ''' Writes the two CANs of a cancel. SendBytes replaces it with its own string writer.
    ''' </summary>
    Public StrWriteFunction As StrWriter
    ''' <summary>
    ''' Writes EOT. SendBytes replaces it with its own character writer.
    ''' </summary>
    Public ChWriteFunction As ChWriter
    ''' <summary>
    ''' Set by the caller with the others; the transfer itself writes through the other three.
    ''' </summary>
    Public ByteWriteFunction As ByteWriter
    ''' <summary>
    ''' Writes each whole block, header and check included, in one call.
    ''' </summary>
    Public ByteArrayWriteFunction As ByteArrayWriter

    ''' <summary>
    ''' With a CRC receiver, True sends 1024-byte STX blocks and False 128-byte SOH blocks. A
    ''' checksum receiver always gets 128-byte blocks.
    ''' </summary>
    Public OneK As Boolean
    ''' <summary>
    ''' Set True to stop a transfer: the thread sends CAN CAN and ends within about 100 ms.
    ''' SendBytes clears it.
    ''' </summary>
    Public CancelTransfer As Boolean
    ''' <summary>
    ''' Times each wait for a reply; when it elapses the wait counts as a time-out.
    ''' </summary>
    Public TransferTimer As New System.Timers.Timer
    ''' <summary>
    ''' The transfer's state as a number (XStates); ProtocolText gives it as text. 0 is idle.
    ''' </summary>
    Public StateCounter As Integer
    ''' <summary>
    ''' True from SendBytes until the thread ends.
    ''' </summary>
    Public TransferInProgress As Boolean
    ''' <summary>
    ''' Data bytes of the blocks the receiver has acknowledged, never more than the count given.
    ''' </summary>
    Public TotalBytesOut As Integer
    ''' <summary>
    ''' Blocks acknowledged by the receiver.
    ''' </summary>
    Public TotalBlocksSent As Integer
    ''' <summary>
    ''' Every NAK or time-out that made a block or the EOT go again.
    ''' </summary>
    Public TotalBlockErrors As Integer
    ''' <summary>
    ''' 0 to 100, from TotalBytesOut against the count given.
    ''' </summary>
    Public PersentDone As Integer
    Public ProtocolText As String = ""
    Public StatusText As String = ""

    Const SOH As Byte = &H1
    Const STX As Byte = &H2
    Const EOT As Byte = &H4
    Const ACK As Byte = &H6
    Const NAK As Byte = &H15
    Const CAN As Byte = &H18
    Const CRCREQUEST As Byte = &H43   'C
    Const PADBYTE As Byte = &H1A
    Const MAXRETRIES As Integer = 10
    Const TIMEDOUT As Integer = -1
    Const STOPPED As Integer = -2
    ''' <summary>
    ''' Receivers repeat their 'C' or NAK for about a minute before giving up.
    ''' </summary>
    Const STARTTIMEOUT As Integer = 60000
    Const REPLYTIMEOUT As Integer = 10000

    Enum XStates
        IDLE
        WAITSTART
        SENDBLOCK
        SENDEOT
        DONE
        CANCELLED
        FAILED
    End Enum

    Private RxQueue As New Queue(Of Byte)
    Private TimerElapsed As Boolean = False
    Private StopRequested As Boolean = False
    Private SendThread As Threading.Thread
    Private Mode As String = ""

    Sub New()
        TransferTimer.AutoReset = False
        AddHandler TransferTimer.Elapsed, AddressOf TransferTimer_Elapsed
    End Sub

    ''' <summary>
    ''' Starts sending the first count bytes of data and returns at once with TransferInProgress
    ''' True. sw and cw, when given, replace StrWriteFunction and ChWriteFunction.
    ''' </summary>
    Public Sub SendBytes(ByVal data() As Byte, ByVal count As Integer, ByVal sw As StrWriter, ByVal cw As ChWriter)
        Try
            If sw IsNot Nothing Then StrWriteFunction = sw
            If cw IsNot Nothing Then ChWriteFunction = cw
            SyncLock RxQueue
                RxQueue.Clear()
            End SyncLock
            CancelTransfer = False
            StopRequested = False
            TotalBytesOut = 0
            TotalBlocksSent = 0
            TotalBlockErrors = 0
            PersentDone = 0
            Mode = ""
            StatusText = "Waiting for receiver"
            TransferInProgress = True
            SendThread = New Threading.Thread(Sub() Transfer(data, count))
            SendThread.IsBackground = True
            SendThread.Start()
        Catch ex As Exception
            StatusText = "Error. " + ex.Message
            TransferInProgress = False
        End Try
    End Sub

    ''' <summary>
    ''' Takes every byte received from the link. Bytes are kept only while a transfer runs.
    ''' </summary>
    Public Sub NewCharIn(ByVal b As Byte)
        If Not TransferInProgress Then Exit Sub
        SyncLock RxQueue
            RxQueue.Enqueue(b)
            Threading.Monitor.PulseAll(RxQueue)
        End SyncLock
    End Sub

    ''' <summary>
    ''' Asks a running transfer thread to end, as a cancel does; nothing happens when none runs.
    ''' </summary>
    Public Sub StopThread()
        If SendThread Is Nothing OrElse Not SendThread.IsAlive Then Exit Sub
        StopRequested = True
        SyncLock RxQueue
            Threading.Monitor.PulseAll(RxQueue)
        End SyncLock
    End Sub

    Private Sub TransferTimer_Elapsed(sender As Object, e As System.Timers.ElapsedEventArgs)
        SyncLock RxQueue
            TimerElapsed = True
            Threading.Monitor.PulseAll(RxQueue)
        End SyncLock
    End Sub

    Private Sub SetState(ByVal st As XStates)
        StateCounter = st
        ProtocolText = (Mode + " " + st.ToString).Trim
    End Sub

    ''' <summary>
    ''' Waits up to ms milliseconds for one of the wanted bytes and returns it, dropping any other
    ''' byte. Returns TIMEDOUT when TransferTimer elapses and STOPPED on a cancel or StopThread.
    ''' </summary>
    Private Function WaitFor(ByVal ms As Integer, ByVal ParamArray wanted() As Byte) As Integer
        SyncLock RxQueue
            TimerElapsed = False
        End SyncLock
        TransferTimer.Interval = ms
        TransferTimer.Enabled = True
        Try
            SyncLock RxQueue
                Do
                    If CancelTransfer Or StopRequested Then Return STOPPED
                    While RxQueue.Count > 0
                        Dim b As Byte = RxQueue.Dequeue()
                        If wanted.Contains(b) Then Return b
                    End While
                    If TimerElapsed Then Return TIMEDOUT
                    Threading.Monitor.Wait(RxQueue, 100)
                Loop
            End SyncLock
        Finally
            TransferTimer.Enabled = False
        End Try
    End Function

    ''' <summary>
    ''' Builds one block: header, block number and its complement, the data padded with 1A, then
    ''' the CRC-16 (high byte first) or the 8-bit sum.
    ''' </summary>
    Private Function MakeBlock(ByRef data() As Byte, ByVal offset As Integer, ByVal count As Integer, ByVal blocknum As Byte, ByVal size As Integer, ByVal usecrc As Boolean) As Byte()
        Dim blk(size + 3 + If(usecrc, 2, 1) - 1) As Byte
        blk(0) = If(size = 1024, STX, SOH)
        blk(1) = blocknum
        blk(2) = 255 - blocknum
        For i As Integer = 0 To size - 1
            blk(3 + i) = If(offset + i < count, data(offset + i), PADBYTE)
        Next
        If usecrc Then
            Dim crc As Integer = Crc16(blk, 3, size)
            blk(size + 3) = (crc >> 8) And &HFF
            blk(size + 4) = crc And &HFF
        Else
            Dim sum As Integer = 0
            For i As Integer = 0 To size - 1
                sum += blk(3 + i)
            Next
            blk(size + 3) = sum And &HFF
        End If
        Return blk
    End Function

    ''' <summary>
    ''' CRC-16/XMODEM: polynomial 1021, starting at 0, no reflection.
    ''' </summary>
    Private Function Crc16(ByRef buf() As Byte, ByVal start As Integer, ByVal len As Integer) As Integer
        Dim crc As Integer = 0
        For i As Integer = start To start + len - 1
            crc = crc Xor (CInt(buf(i)) << 8)
            For j As Integer = 1 To 8
                If (crc And &H8000) <> 0 Then
                    crc = ((crc << 1) Xor &H1021) And &HFFFF
                Else
                    crc = (crc << 1) And &HFFFF
                End If
            Next
        Next
        Return crc
    End Function

    ''' <summary>
    ''' Sends CAN CAN and ends the transfer with the given text.
    ''' </summary>
    Private Sub SendCancel(ByVal why As String)
        StrWriteFunction(Chr(CAN) & Chr(CAN))
        SetState(XStates.CANCELLED)
        StatusText = why
    End Sub

    ''' <summary>
    ''' Writes with send until the receiver ACKs, sending again on NAK or time-out, and returns
    ''' ACK. A cancel (STOPPED) or the receiver's CAN ends the transfer and is returned; after
    ''' MAXRETRIES errors TIMEDOUT is returned for the caller to end it.
    ''' </summary>
    Private Function SendUntilAck(ByVal send As Action) As Integer
        For tries As Integer = 1 To MAXRETRIES
            send()
            Dim r As Integer = WaitFor(ReplyTimeout, ACK, NAK, CAN)
            Select Case r
                Case ACK
                    Return ACK
                Case STOPPED
                    SendCancel("Cancelled")
                    Return r
                Case CAN
                    SetState(XStates.CANCELLED)
                    StatusText = "Cancelled by receiver"
                    Return r
            End Select
            TotalBlockErrors += 1
        Next
        Return TIMEDOUT
    End Function

    ''' <summary>
    ''' The transfer thread: the receiver's start request, then each block and the EOT through
    ''' SendUntilAck.
    ''' </summary>
    Private Sub Transfer(ByVal data() As Byte, ByVal count As Integer)
        Try
            Mode = ""
            SetState(XStates.WAITSTART)
            Dim r As Integer = WaitFor(StartTimeout, CRCREQUEST, NAK, CAN)
            Select Case r
                Case STOPPED
                    SendCancel("Cancelled")
                    Exit Sub
                Case TIMEDOUT
                    SetState(XStates.FAILED)
                    StatusText = "No response from receiver"
                    Exit Sub
                Case CAN
                    SetState(XStates.CANCELLED)
                    StatusText = "Cancelled by receiver"
                    Exit Sub
            End Select
            Dim usecrc As Boolean = (r = CRCREQUEST)
            Dim size As Integer = If(usecrc And OneK, 1024, 128)
            Mode = If(size = 1024, "1K", "128") + If(usecrc, " CRC", " Sum")
            SetState(XStates.SENDBLOCK)
            StatusText = "Sending"

            Dim offset As Integer = 0
            Dim blocknum As Byte = 1
            While offset < count
                Dim blk() As Byte = MakeBlock(data, offset, count, blocknum, size, usecrc)
                r = SendUntilAck(Sub() ByteArrayWriteFunction(blk, blk.Length))
                If r = TIMEDOUT Then
                    SendCancel("Failed. Too many errors on block " + TotalBlocksSent.ToString)
                    SetState(XStates.FAILED)
                End If
                If r <> ACK Then Exit Sub
                offset += size
                blocknum = (blocknum + 1) And &HFF
                TotalBlocksSent += 1
                TotalBytesOut = Math.Min(offset, count)
                PersentDone = CInt(100.0 * TotalBytesOut / count)
            End While

            SetState(XStates.SENDEOT)
            r = SendUntilAck(Sub() ChWriteFunction(Chr(EOT)))
            If r = TIMEDOUT Then
                SetState(XStates.FAILED)
                StatusText = "Failed. No reply to EOT"
            End If
            If r <> ACK Then Exit Sub
            PersentDone = 100
            SetState(XStates.DONE)
            StatusText = "Transfer complete"
        Catch ex As Exception
            SetState(XStates.FAILED)
            StatusText = "Error. " + ex.Message
        Finally
            TransferTimer.Enabled = False
            TransferInProgress = False
        End Try
    End Sub
End Class
