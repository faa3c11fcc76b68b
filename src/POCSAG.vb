Public Class POCSAG
    Public TransmitPage As Pocsag
    Public Response As Integer
    Public ComOK As Boolean
    Public FileOK As Boolean
    Public DiagON As Boolean
    Public PageProOK As Boolean
    Public BaudRate As String
    Public ComBuff As String
    Public TermMode As Boolean
    Public InsertLF As Boolean
    Public TerminalEnable As Boolean
    Public PPBaud As Integer
    Public PPInvert As Boolean
    Public Configurable As Boolean
    Public pagecount As Integer
    Public Userfile As String
    Public PPDirectory As String
    Public Capcode As String
    Public Statusbuffer As String
    Public Last_code As String
    Public OriginalCode As String
    Public PagerType As Integer
    Public MessageToSend As String
    Public BatchesToSend As Integer
    Public ComPort As String
    Public PageSuccess As Boolean
    Public LastMessage As String
    ''' <summary>
    ''' One bit per element, indexed from 1. Each batch fills BatchSize consecutive positions and
    ''' starts with its sync word.
    ''' </summary>
    Public BitStream(8000) As Integer
    Public NumberOfBits As Integer
    Public Const ComBufferSize As Integer = 1000
    ''' <summary>
    ''' TXPage fills this from index 1 with preamble bytes, the packed codewords and one closing
    ''' byte. MaxBytesToSend marks the last index used.
    ''' </summary>
    Public TxBytes(1000) As Byte
    Public BytePoint As Integer
    Public MaxBytesToSend As Integer
    Public Beeper(1000) As Record
    Public TempUser As Record
    Public LastDeletedRecord As Record
    Public TotalRecords As Integer
    Public Selected As Integer
    Public Record_point As Integer
    Public Top_of_list As Integer
    Public Beepfile As String
    Public INIfile As String
    Public AddMode As Boolean
    Public TxStatus As Integer
    Public TOT As Integer
    Public FirstReset As Boolean
    Public Const MaxINILines As Integer = 99
    Public INILine(99) As String
    Public NumberOfINILines As Integer
    Public INIChange As Boolean
    Public SoftwareName As String
    ''' <summary>
    ''' 544 bits is 17 codewords of 32 bits: one sync word, then 8 frames of 2 codewords each.
    ''' </summary>
    Public Const BatchSize As Integer = 544
    ''' <summary>
    ''' TXPage turns these 576 bits into 72 preamble bytes.
    ''' </summary>
    Public Const PreambleLength As Integer = 576
    ''' <summary>
    ''' 1999999 fits in 21 bits: the 18 that InsertAddress writes plus the 3 that choose the frame.
    ''' </summary>
    Public Const MaxCapValue As Long = 1999999
    Public Const MaxCapLength As Integer = 7
    Public Const MaxMessageLength As Integer = 200
    Public Const MaxRecords As Integer = 999
    Public Const MaxNameLength As Integer = 50
    Public Const MaxTermBuff As Integer = 5000
    Public Const PageProWait As Double = 4
    Public Const QuickResponse As Double = 0.5
    Public Const StatBufMax As Integer = 2000
    ''' <summary>
    ''' These type values also serve as the two function bits that InsertAddress sets.
    ''' </summary>
    Public Const TypeNumeric As Integer = 0
    Public Const TypeAlpha As Integer = 3
    Public Const TypeTone As Integer = 1
    Public Const PPHeight As Integer = 6400
    Public Const PPWidth As Integer = 5600
    Public Const StatHeight As Integer = 285
    Public Const Boarder As Integer = 200

    ''' <summary>
    ''' Divides the 21 bits at BitPos (flag plus 20 data bits) by the generator with taps at offsets
    ''' 0, 1, 2, 4, 5, 7 and 10. It writes the 10-bit remainder to offsets 21 to 30 and a parity bit
    ''' to offset 31, so callers must write all 21 bits first.
    ''' </summary>
    Public Sub ComputeBCH(ByVal BitPos As Integer)
        Dim j, parity As Integer
        Dim bits(32) As Integer
        Dim i, shift As Integer
        For j = 0 To 20
            bits(j) = BitStream(BitPos + j)
        Next
        ' Each pass XORs the generator in when the leading bit is 1, then shifts left by one.
        ' Zeros come in from the upper elements, so after 21 passes bits 0 to 9 hold the
        ' remainder.
        For shift = 0 To 20
            If bits(0) = 1 Then
                bits(0) = bits(0) Xor 1
                bits(1) = bits(1) Xor 1
                bits(2) = bits(2) Xor 1
                bits(4) = bits(4) Xor 1
                bits(5) = bits(5) Xor 1
                bits(7) = bits(7) Xor 1
                bits(10) = bits(10) Xor 1
            End If
            For i = 0 To 31
                bits(i) = bits(i + 1)
            Next
        Next
        For i = 0 To 9
            BitStream(BitPos + 21 + i) = bits(i)
        Next
        ' Parity counts all 31 earlier bits, check bits included, so the whole 32-bit word has an
        ' even number of ones.
        parity = 0
        For j = 0 To 30
            parity = parity + BitStream(BitPos + j)
        Next
        parity = parity And 1
        BitStream(BitPos + 31) = parity
    End Sub

    ''' <summary>
    ''' Returns the low 7 bits, least significant first: 'C' (67, binary 1000011) gives "1100001".
    ''' Higher bits are dropped.
    ''' </summary>
    Public Function ConvertToBinary(ByVal Dec As Integer) As String
        Dim result As String = ""
        Dim i As Integer
        For i = 0 To 6
            Dim p As Integer = CInt(2 ^ i)
            If (p And Dec) = p Then
                result += "1"
            Else
                result += "0"
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Rebuilds BitStream for TransmitPage. It fills 8 batches with idle and sync words, writes the
    ''' address into batch 1 and then the message codewords, which may raise BatchesToSend above 1.
    ''' </summary>
    Public Sub BuildBeep()
        NumberOfBits = 0
        BatchesToSend = 1
        Dim fr, frame As Integer
        Dim batch As Integer
        For batch = 1 To 8
            For fr = 0 To 7
                ' Frame fr's two codewords start 32 and 64 bits into the batch plus 64 per frame;
                ' batch 2, frame 3 gives 33 + 192 + 544 = 769.
                InsertIdle(33 + fr * 64 + BatchSize * (batch - 1))
                InsertIdle(65 + fr * 64 + BatchSize * (batch - 1))
            Next
            InsertSync((batch - 1) * BatchSize + 1)
        Next
        Dim pType As Integer = TransmitPage.Type
        Dim cap As Long = CLng(Val(TransmitPage.Code))
        ' The low 3 bits of the address pick the frame. 1234567 leaves 7, so the address takes the
        ' last frame and a longer message carries on into batch 2.
        frame = CInt(cap And 7)
        InsertAddress(frame, TransmitPage.Code, pType)
        Select Case TransmitPage.Type
            Case TypeTone
            Case TypeNumeric
                ' The argument is passed by reference, so the filtered text replaces
                ' TransmitPage.Message before it is encoded.
                ConvertToNumeric(TransmitPage.Message)
                ' The message starts in the codeword just after the address, in the same frame.
                If Len(TransmitPage.Message) > 0 Then InsertNumeric(1, frame, TransmitPage.Message)
            Case TypeAlpha
                If Len(TransmitPage.Message) > 0 Then InsertAlpha(1, frame, TransmitPage.Message)
            Case Else
                ' Any other type only sounds a beep, and the stream keeps just the address and
                ' idle words.
                Beep()
        End Select
    End Sub

    ''' <summary>
    ''' Cuts the text to MaxMessageLength characters, then appends 7 bits per character, so 3
    ''' characters give 21 bits.
    ''' </summary>
    Public Sub ConvertToBits(ByVal TextIn As String, ByRef BitsOut As String)
        BitsOut = ""
        If Len(TextIn) > MaxMessageLength Then TextIn = Left(TextIn, MaxMessageLength)
        Dim i As Integer
        Dim ch As String
        For i = 1 To Len(TextIn)
            ch = Mid(TextIn, i, 1)
            BitsOut += ConvertToBinary(Asc(ch))
        Next
    End Sub

    ''' <summary>
    ''' Writes the bit string 20 bits per codeword, starting at word 1 of frame FNum in batch Batch
    ''' and alternating word 0 and word 1 through the frames.
    ''' </summary>
    Public Sub InsertAlpha(ByVal Batch As Integer, ByVal FNum As Integer, ByVal Message As String)
        Dim pos, j As Integer
        Dim done As Boolean
        Dim frame, word As Integer
        Dim bat As Integer
        Dim bits As String = ""
        bat = Batch
        done = False
        Message = Trim(Message)
        frame = FNum
        word = 1
        ConvertToBits(Message, bits)
        While Not done
            ' Offset = batch start + 32 for the sync word + 64 per frame + 32 per word; batch 1,
            ' frame 0, word 1 gives 65.
            pos = 32 + (bat - 1) * BatchSize + 32 * word + 64 * frame + 1
            ' A leading 1 marks a message codeword, unlike the 0 that InsertAddress writes.
            BitStream(pos) = 1
            For j = 1 To 20
                ' The appended "0" pads the last codeword once the bits run out: 21 bits fill one
                ' word, and the next gets 1 bit plus 19 zeros.
                If Left(bits & "0", 1) = "0" Then
                    BitStream(pos + j) = 0
                Else
                    BitStream(pos + j) = 1
                End If
                If Len(bits) > 0 Then bits = Right(bits, Len(bits) - 1)
            Next
            ComputeBCH(pos)
            word = word + 1
            If word = 2 Then
                word = 0
                frame = frame + 1
            End If
            If Len(bits) = 0 Then done = True
            ' After frame 7 the text goes on at word 0, frame 0 of the next batch. That batch's
            ' sync word is rewritten and BatchesToSend is raised to cover it.
            If frame > 7 And Not done Then
                bat = bat + 1
                If BatchesToSend < bat Then BatchesToSend = bat
                InsertSync((bat - 1) * BatchSize + 1)
                frame = 0
                word = 0
            End If
        End While
    End Sub

    ''' <summary>
    ''' Packs five 4-bit codes from Numeric into each codeword, with the same placement and batch
    ''' overflow as InsertAlpha.
    ''' </summary>
    Public Sub InsertNumeric(ByVal Batch As Integer, ByVal FNum As Integer, ByVal Message As String)
        Dim pos, j As Integer
        Dim mask As Long
        Dim done As Boolean
        Dim frame As Integer
        Dim chPos, word As Integer
        Dim ch As String
        Dim digit As Integer
        Dim value As Long
        Dim bat As Integer = Batch
        done = False
        Message = Trim(Message)
        frame = FNum
        chPos = 1
        word = 1
        While Not done
            pos = 32 + (bat - 1) * BatchSize + 32 * word + 64 * frame + 1
            BitStream(pos) = 1
            value = 0
            For j = 1 To 5
                If Not Len(Message) < chPos Then
                    ch = Mid(Message, chPos, 1)
                    digit = Numeric(ch)
                Else
                    ' Once the text runs out, the remaining digits get code 3 and the loop ends
                    ' after this word. "12345" fills one word and then writes a second word of
                    ' five code-3 digits.
                    digit = 3
                    done = True
                End If
                chPos = chPos + 1
                ' Each step shifts 4 bits left, so the first character ends up in the top 4 bits
                ' of the 20-bit value.
                value = value * 16 + digit
            Next
            ' Bit j goes to offset 20-j, so the value's most significant bit lands at pos+1.
            For j = 0 To 19
                mask = CLng(2 ^ j)
                If (mask And value) > 0 Then
                    BitStream(pos + (20 - j)) = 1
                Else
                    BitStream(pos + (20 - j)) = 0
                End If
            Next
            ComputeBCH(pos)
            word = word + 1
            If word = 2 Then
                word = 0
                frame = frame + 1
            End If
            If frame > 7 And Not done Then
                bat = bat + 1
                If BatchesToSend < bat Then BatchesToSend = bat
                InsertSync((bat - 1) * BatchSize + 1)
                frame = 0
                word = 0
            End If
        End While
    End Sub

    ''' <summary>
    ''' Keeps only digits, space, U, - and square brackets, then trims; "12a-3 " becomes "12-3".
    ''' </summary>
    Public Sub ConvertToNumeric(ByRef st As String)
        Dim filtered As String = ""
        Dim ch As String
        For i As Integer = 1 To Len(st)
            ch = Mid(st, i, 1)
            If InStr("0123456789 U-[]", ch) <> 0 Then filtered += ch
        Next
        st = Trim(filtered)
    End Sub

    ''' <summary>
    ''' Returns the zero-based place of the first character in the table, or 3 if it is absent. '8'
    ''' gives 1 (0001) and '2' gives 4 (0100), so each code holds the digit's 4 bits in reverse
    ''' order.
    ''' </summary>
    Public Function Numeric(ByVal TC As String) As Integer
        Dim idx As Integer = InStr(1, "084 2?6]195-3U7[", Left(TC, 1))
        If idx > 0 Then
            idx = idx - 1
        Else
            idx = 3
        End If
        Return idx
    End Function

    ''' <summary>
    ''' Packs the BitStream and BatchesToSend left by BuildBeep into TxBytes. When TxStatus is 0 it
    ''' only sets MaxBytesToSend to 0; otherwise it sets TxStatus to 2.
    ''' </summary>
    Public Sub TXPage()
        If TxStatus = 0 Then
            MaxBytesToSend = 0
        Else
            TxStatus = 2
            Dim bitsLeft As Integer
            Dim preamble As Integer = 0
            bitsLeft = BatchesToSend * BatchSize
            preamble = CInt(Int(PreambleLength / 8))
            Dim bytePos, bitPos As Integer
            Dim finished As Boolean
            Dim b As Byte
            For i As Integer = 1 To preamble
                ' Each preamble byte, 170, is 10101010 in binary.
                TxBytes(i) = 170
            Next
            bytePos = preamble
            finished = False
            bitPos = 1
            While Not finished
                b = 0
                For j As Integer = 0 To 7
                    ' Bits are packed most significant first, so BitStream(bitPos) becomes bit 7
                    ' of the byte.
                    If BitStream(bitPos + j) = 1 Then b = CByte(b + 2 ^ (7 - j))
                    bitsLeft = bitsLeft - 1
                Next
                bytePos = bytePos + 1
                TxBytes(bytePos) = b
                bitPos = bitPos + 8
                ' The loop stops only when bitsLeft drops below zero, so one byte past the batches
                ' is packed. One batch of 544 bits gives 69 bytes, and with 72 preamble bytes and
                ' the closing byte MaxBytesToSend becomes 142.
                If bitsLeft < 0 Then finished = True
            End While
            bytePos = bytePos + 1
            TxBytes(bytePos) = 170
            ' BytePoint starts again at 1, the first preamble byte.
            BytePoint = 1
            MaxBytesToSend = bytePos
        End If
    End Sub

    ''' <summary>
    ''' Writes the address codeword at the first word of FrameNumber in batch 1: flag 0, bits 20
    ''' down to 3 of the address, two function bits from Source, then the check bits. Text that Val
    ''' cannot read gives address 0.
    ''' </summary>
    Public Sub InsertAddress(ByVal FrameNumber As Integer, ByVal Address As String, ByVal Source As Integer)
        Dim pos, j As Integer
        Dim mask As Long
        Dim cap As Long = CLng(Val(Address))
        pos = 32 + 64 * FrameNumber + 1
        BitStream(pos) = 0
        For j = 0 To 17
            mask = CLng(2 ^ (j + 3))
            If (mask And cap) > 0 Then
                BitStream(pos + (18 - j)) = 1
            Else
                BitStream(pos + (18 - j)) = 0
            End If
        Next
        ' These bits are only ever set. For TypeNumeric, offsets 19 and 20 keep the zeros that
        ' BuildBeep's idle word put there; TypeAlpha sets both and TypeTone only offset 20.
        If (Source And 1) > 0 Then BitStream(pos + 20) = 1
        If (Source And 2) > 0 Then BitStream(pos + 19) = 1
        ComputeBCH(pos)
    End Sub

    ''' <summary>
    ''' Writes the fixed 32-bit idle word from Spoint; BuildBeep puts one in every codeword slot, so
    ''' unused slots carry it.
    ''' </summary>
    Public Sub InsertIdle(ByVal Spoint As Integer)
        BitStream(Spoint) = 0
        BitStream(Spoint + 1) = 1
        BitStream(Spoint + 2) = 1
        BitStream(Spoint + 3) = 1
        BitStream(Spoint + 4) = 1
        BitStream(Spoint + 5) = 0
        BitStream(Spoint + 6) = 1
        BitStream(Spoint + 7) = 0
        BitStream(Spoint + 8) = 1
        BitStream(Spoint + 9) = 0
        BitStream(Spoint + 10) = 0
        BitStream(Spoint + 11) = 0
        BitStream(Spoint + 12) = 1
        BitStream(Spoint + 13) = 0
        BitStream(Spoint + 14) = 0
        BitStream(Spoint + 15) = 1
        BitStream(Spoint + 16) = 1
        BitStream(Spoint + 17) = 1
        BitStream(Spoint + 18) = 0
        BitStream(Spoint + 19) = 0
        BitStream(Spoint + 20) = 0
        BitStream(Spoint + 21) = 0
        BitStream(Spoint + 22) = 0
        BitStream(Spoint + 23) = 1
        BitStream(Spoint + 24) = 1
        BitStream(Spoint + 25) = 0
        BitStream(Spoint + 26) = 0
        BitStream(Spoint + 27) = 1
        BitStream(Spoint + 28) = 0
        BitStream(Spoint + 29) = 1
        BitStream(Spoint + 30) = 1
        BitStream(Spoint + 31) = 1
    End Sub

    ''' <summary>
    ''' Writes the fixed 32-bit sync word from Spoint, which callers give as the first bit of a
    ''' batch.
    ''' </summary>
    Public Sub InsertSync(ByVal Spoint As Integer)
        BitStream(Spoint) = 0
        BitStream(Spoint + 1) = 1
        BitStream(Spoint + 2) = 1
        BitStream(Spoint + 3) = 1
        BitStream(Spoint + 4) = 1
        BitStream(Spoint + 5) = 1
        BitStream(Spoint + 6) = 0
        BitStream(Spoint + 7) = 0
        BitStream(Spoint + 8) = 1
        BitStream(Spoint + 9) = 1
        BitStream(Spoint + 10) = 0
        BitStream(Spoint + 11) = 1
        BitStream(Spoint + 12) = 0
        BitStream(Spoint + 13) = 0
        BitStream(Spoint + 14) = 1
        BitStream(Spoint + 15) = 0
        BitStream(Spoint + 16) = 0
        BitStream(Spoint + 17) = 0
        BitStream(Spoint + 18) = 0
        BitStream(Spoint + 19) = 1
        BitStream(Spoint + 20) = 0
        BitStream(Spoint + 21) = 1
        BitStream(Spoint + 22) = 0
        BitStream(Spoint + 23) = 1
        BitStream(Spoint + 24) = 1
        BitStream(Spoint + 25) = 1
        BitStream(Spoint + 26) = 0
        BitStream(Spoint + 27) = 1
        BitStream(Spoint + 28) = 1
        BitStream(Spoint + 29) = 0
        BitStream(Spoint + 30) = 0
        BitStream(Spoint + 31) = 0
    End Sub

    ''' <summary>
    ''' Code is the address text read by Val. Type chooses the encoder in BuildBeep and the function
    ''' bits in InsertAddress.
    ''' </summary>
    Public Structure Pocsag
        Public Code As String
        Public Message As String
        Public AlertMode As Integer
        Public [Type] As Integer
    End Structure

    Public Structure Record
        Public ID As Integer
        Public Name As String
        Public HisCode As String
        Public [Type] As Integer
        Public Number_of_pages As Integer
        Public LastPage As String
    End Structure
End Class
