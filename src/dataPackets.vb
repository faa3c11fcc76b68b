Class DataPackets
    ''' <summary>
    ''' AddPacket trims the store back to this many entries as soon as it grows past it.
    ''' </summary>
    Const MAXnum As Integer = 6   'maximum num packets to store in Dictionary
    Public PackIDX As Integer = 0   'index to send next
    Public SmallestLen As Integer = 0
    Public OldestIDX As Integer = -1
    Private NextIDX As Integer = 0
    Public Packets As New Dictionary(Of Integer, DataPacket)
    ''' <summary>
    ''' Stores a copy of the first sz bytes under PacketNum and replaces any entry with the same
    ''' number. The buffer is one element longer than sz, so its last byte stays zero.
    ''' </summary>
    Public Sub AddPacket(ByRef bt As Byte(), ByRef sz As Integer, ByVal PacketNum As Integer)
        Dim itm As New DataPacket
        itm.Number = PacketNum
        itm.IDX = NextIDX : NextIDX += 1
        ReDim itm.bytes(sz)
        Array.Copy(bt, itm.bytes, sz)
        If Packets.ContainsKey(PacketNum) Then
            Packets.Item(PacketNum) = itm
        Else
            Packets.Add(PacketNum, itm)
        End If
        ' OldestIDX is set only for the first entry or when it is still unset; later adds leave it
        ' alone.
        If Packets.Count = 1 Or OldestIDX < 0 Then
            OldestIDX = PacketNum
        End If

        If Packets.Count > MAXnum Then DeleteOldest()
    End Sub
    Public Sub ClearPacketList()
        Packets = New Dictionary(Of Integer, DataPacket)
    End Sub
    ''' <summary>
    ''' Removes the entry with the smallest IDX, with ties going to the first key enumerated. It
    ''' then scans again to point OldestIDX at the new smallest. An empty store is left as it was.
    ''' </summary>
    Public Sub DeleteOldest()
        Dim PacketKey, SmallestIDX, OldestKey As Integer
        SmallestIDX = Integer.MaxValue : OldestKey = -1
        Dim itm As DataPacket
        For Each PacketKey In Packets.Keys
            itm = Packets(PacketKey)
            If itm.IDX < SmallestIDX Then
                SmallestIDX = itm.IDX
                OldestKey = PacketKey
            End If
        Next
        If OldestKey >= 0 And Packets.ContainsKey(OldestKey) Then Packets.Remove(OldestKey)
        OldestKey = -1 : SmallestIDX = Integer.MaxValue
        For Each PacketKey In Packets.Keys
            itm = Packets(PacketKey)
            If itm.IDX < SmallestIDX Then
                SmallestIDX = itm.IDX
                OldestKey = PacketKey
            End If
        Next
        If OldestKey >= 0 Then OldestIDX = OldestKey
    End Sub
    ''' <summary>
    ''' Returns -1 when idx is not stored, and otherwise the number of positions where the two
    ''' arrays differ. Any exception is swallowed and the count reached so far is returned.
    ''' </summary>
    Public Function CompareBytes(ByVal idx As Integer, ByRef bt As Byte()) As Integer
        Try
            CompareBytes = -1
            If Not Packets.ContainsKey(idx) Then Return -1
            CompareBytes = 0
            Dim i As Integer
            For i = 0 To bt.Count - 1
                If i <= Packets(idx).bytes.Count Then
                    If Packets(idx).bytes(i) <> bt(i) Then CompareBytes += 1
                End If
            Next
        Catch ex As Exception

        End Try
        Return CompareBytes
    End Function
End Class

Class DataPacket
    Public Number As Integer = 0
    ''' <summary>
    ''' DeleteOldest orders entries by this value, and AddPacket sets it from a count that rises with each add.
    ''' </summary>
    Public IDX As Integer = 0
    Public bytes As Byte()
    Public DidReceive As Boolean = False
    Public ByteErrors As Integer = 0
End Class
