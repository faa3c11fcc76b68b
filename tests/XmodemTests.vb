''' <summary>
''' Runs the Xmodem sender against an in-memory receiver and checks the bytes it writes. Receiver
''' points all four write delegates at Answer, which records each write and replies by calling
''' NewCharIn, so each reply reaches the sender from inside its own write call. Run calls SendBytes,
''' feeds in the receiver's opening byte ('C' for CRC mode or NAK for checksum mode), and polls
''' TransferInProgress for up to five seconds. RefCrc is an independent bitwise CRC-16/XMODEM that
''' the block checks are compared against.
''' </summary>
Public Class XmodemTests

    ''' <summary>
    ''' Plays the receiving side: keeps every write, answers each block with ACK (or NAK, for the
    ''' first NakCount arrivals) and the EOT with ACK, through NewCharIn. With Silent it answers
    ''' nothing.
    ''' </summary>
    Private Class Receiver
        Public X As New Xmodem
        Public Writes As New List(Of Byte())
        Public NakCount As Integer = 0
        Public Silent As Boolean = False

        ''' <summary>
        ''' All four write paths lead to Answer, so every write is recorded in order, whichever path
        ''' the sender used.
        ''' </summary>
        Sub New()
            X.StrWriteFunction = AddressOf WriteStr
            X.ChWriteFunction = AddressOf WriteCh
            X.ByteWriteFunction = AddressOf WriteB
            X.ByteArrayWriteFunction = AddressOf WriteArray
        End Sub
        Function WriteStr(ByRef s As String) As Boolean
            Return Answer(s.Select(Function(c) CByte(AscW(c))).ToArray)
        End Function
        Function WriteCh(ByRef c As Char) As Boolean
            Return Answer({CByte(AscW(c))})
        End Function
        Function WriteB(ByRef b As Byte) As Boolean
            Return Answer({b})
        End Function
        Function WriteArray(ByRef bt() As Byte, ByRef sz As Integer) As Boolean
            Return Answer(bt.Take(sz).ToArray)
        End Function
        Private Function Answer(ByVal bytes() As Byte) As Boolean
            SyncLock Writes
                Writes.Add(bytes)
            End SyncLock
            ' CAN (0x18) writes are recorded but never answered, and Silent answers nothing, so
            ' the transfer is left waiting.
            If Silent Or bytes(0) = &H18 Then Return True
            ' Only multi-byte writes (the blocks) can be NAKed (0x15) while NakCount lasts. A
            ' single byte such as EOT always gets ACK (0x06).
            If bytes.Length > 1 AndAlso NakCount > 0 Then
                NakCount -= 1
                X.NewCharIn(&H15)
            Else
                X.NewCharIn(&H6)
            End If
            Return True
        End Function

        ''' <summary>
        ''' Starts the transfer, sends the receiver's opening byte and waits for the end.
        ''' </summary>
        Sub Run(ByVal data() As Byte, ByVal start As Byte, Optional ByVal whileRunning As Action = Nothing)
            ' TransferInProgress must already be true after SendBytes, before any opening byte, so
            ' the sender is waiting for the receiver to start.
            X.SendBytes(data, data.Length, Nothing, Nothing)
            Assert.True(X.TransferInProgress)
            X.NewCharIn(start)
            If whileRunning IsNot Nothing Then whileRunning()
            Dim sw As Stopwatch = Stopwatch.StartNew
            ' The loop ends on completion or after 5000 ms. The assert that follows fails a
            ' transfer that never finished.
            While X.TransferInProgress And sw.ElapsedMilliseconds < 5000
                Threading.Thread.Sleep(10)
            End While
            Assert.False(X.TransferInProgress)
        End Sub
    End Class

    ''' <summary>
    ''' Bitwise CRC-16/XMODEM, the reference the blocks are checked with.
    ''' </summary>
    Private Shared Function RefCrc(ByVal data As IEnumerable(Of Byte)) As Integer
        Dim crc As Integer = 0
        For Each b As Byte In data
            For i As Integer = 7 To 0 Step -1
                ' The CRC is computed most significant bit first, with initial value 0. The
                ' feedback bit is the CRC's top bit XOR the data bit; the CRC is shifted, masked
                ' to 16 bits, and XORed with 0x1021 when feedback is set.
                Dim fb As Boolean = ((crc >> 15) And 1) <> ((b >> i) And 1)
                crc = (crc << 1) And &HFFFF
                If fb Then crc = crc Xor &H1021
            Next
        Next
        Return crc
    End Function

    <Fact>
    Public Sub CrcRequestSendsOneKBlockWithCrc16()
        ' 0x31C3 is the standard CRC-16/XMODEM check value for "123456789", which confirms RefCrc
        ' itself.
        Assert.Equal(&H31C3, RefCrc(Text.Encoding.ASCII.GetBytes("123456789")))
        Dim rx As New Receiver
        rx.X.OneK = True
        Dim data() As Byte = Text.Encoding.ASCII.GetBytes("123456789")
        rx.Run(data, AscW("C"c))
        Dim blk() As Byte = rx.Writes(0)
        ' A 1K block is STX (2), block number 1, its complement 0xFE, 1024 data bytes and 2 CRC
        ' bytes, 1029 in all. The 9 data bytes are padded with 1015 bytes of 0x1A, and the CRC's
        ' high byte comes first.
        Assert.Equal(1029, blk.Length)
        Assert.Equal({CByte(2), CByte(1), CByte(&HFE)}, blk.Take(3))
        Dim body() As Byte = blk.Skip(3).Take(1024).ToArray
        Assert.Equal(data.Concat(Enumerable.Repeat(CByte(&H1A), 1015)), body)
        Dim crc As Integer = RefCrc(body)
        Assert.Equal({CByte(crc >> 8), CByte(crc And &HFF)}, blk.Skip(1027))
        ' The second write is EOT (4), and the progress reaches 100.
        Assert.Equal({CByte(4)}, rx.Writes(1))
        Assert.Equal(100, rx.X.PersentDone)
    End Sub

    <Fact>
    Public Sub NakAtStartFallsBackTo128ByteBlocksWithSum()
        Dim rx As New Receiver
        rx.X.OneK = True
        Dim data() As Byte = Enumerable.Range(0, 200).Select(Function(i) CByte(i)).ToArray
        ' With NAK as the opening byte, the sender drops OneK and sends 128-byte blocks with a
        ' 1-byte sum: SOH, number, complement, 128 data bytes and the sum, 132 in all. 200 bytes
        ' need two blocks, plus EOT, giving 3 writes.
        rx.Run(data, &H15)
        Assert.Equal(3, rx.Writes.Count)
        Assert.All(rx.Writes.Take(2), Sub(b) Assert.Equal(132, b.Length))
        Dim second() As Byte = rx.Writes(1)
        Assert.Equal({CByte(1), CByte(2), CByte(&HFD)}, second.Take(3))
        ' The sum byte is the low 8 bits of the total of the 128 data bytes.
        Assert.Equal(CByte(second.Skip(3).Take(128).Sum(Function(b) CInt(b)) And &HFF), second(131))
        ' The first 200 data bytes of the two blocks, taken together, equal the input; the rest is
        ' padding.
        Assert.Equal(data, rx.Writes.Take(2).SelectMany(Function(b) b.Skip(3).Take(128)).Take(200))
        Assert.Equal(2, rx.X.TotalBlocksSent)
    End Sub

    <Fact>
    Public Sub NakResendsTheSameBlock()
        Dim rx As New Receiver
        ' The first block gets one NAK, so it is written again unchanged, followed by EOT: 3
        ' writes, 1 error counted and 1 block sent.
        rx.NakCount = 1
        rx.Run(New Byte() {1, 2, 3}, AscW("C"c))
        Assert.Equal(3, rx.Writes.Count)
        Assert.Equal(rx.Writes(0), rx.Writes(1))
        Assert.Equal(1, rx.X.TotalBlockErrors)
        Assert.Equal(1, rx.X.TotalBlocksSent)
    End Sub

    <Fact>
    Public Sub CancelSendsCanAndEnds()
        Dim rx As New Receiver
        rx.Silent = True
        ' The receiver is silent, so the first of the 301-byte transfer's blocks goes unanswered.
        ' After 200 ms CancelTransfer is set; the last write must then be two CAN bytes, with no
        ' block counted as sent.
        rx.Run(New Byte(300) {}, AscW("C"c), Sub()
                                                Threading.Thread.Sleep(200)
                                                rx.X.CancelTransfer = True
                                            End Sub)
        Assert.Equal({CByte(&H18), CByte(&H18)}, rx.Writes.Last)
        Assert.Equal(0, rx.X.TotalBlocksSent)
    End Sub

End Class
