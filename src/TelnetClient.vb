Public Class TelnetClient
    ''' <summary>
    ''' Replaced by a new TcpClient on each connect attempt in TelnetClientTask, so references taken
    ''' outside the worker can go stale.
    ''' </summary>
    Dim ClientSocket As System.Net.Sockets.TcpClient
    ''' <summary>
    ''' The worker thread running TelnetClientTask; ConnectTelnet starts it only while this is
    ''' Nothing.
    ''' </summary>
    Friend ClientSub As Threading.Thread
    Friend IPaddress As String = ""
    ''' <summary>
    ''' The port is kept as a String, and Integer values are converted implicitly on assignment; 23
    ''' is the Telnet port.
    ''' </summary>
    Friend IPport As String = 23
    ''' <summary>
    ''' Both loops in TelnetClientTask run only while this is True; nothing in this class sets it to
    ''' False.
    ''' </summary>
    Friend OKtoRun As Boolean = True
    ''' <summary>
    ''' When False, the worker closes any open socket and idles in 300 ms steps; Close clears it and
    ''' Connect sets it.
    ''' </summary>
    Friend OKtoConnect As Boolean = True
    ''' <summary>
    ''' Last chunk sent and last chunk received, decoded as UTF-8; DataIn is decoded from the whole
    ''' 1001-byte buffer, so it can carry trailing zero characters.
    ''' </summary>
    Friend DataOut, DataIn As String

    ''' <summary>
    ''' Checked on every pass of the connected loop, which clears it and closes the socket so the
    ''' outer loop reconnects.
    ''' </summary>
    Friend ForceReconnect As Boolean = False
    ''' <summary>
    ''' Message from the last failed connect; it is cleared at the start of each attempt.
    ''' </summary>
    Friend ConnectionErrorText As String = ""

    Private WithEvents ClientStream As System.Net.Sockets.NetworkStream '(Do not need an event for buffer...polling instead handles it)
    Dim StartTime As DateTime = Now
    ''' <summary>
    ''' InQ holds received byte arrays and OutQ holds byte arrays waiting to be sent; both are
    ''' created only in New, so every other method depends on the constructor having run.
    ''' </summary>
    Private InQ As Queue
    Private OutQ As Queue

    ''' <summary>
    ''' False when no socket exists yet; if an exception is caught, the function reaches its end and
    ''' returns the default False.
    ''' </summary>
    Public Function Connected() As Boolean
        Try
            If ClientSocket IsNot Nothing Then
                Return ClientSocket.Connected
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Takes one received chunk off InQ, copies it into a new array that replaces the caller's b,
    ''' and returns its length; it returns 0 when the queue is empty.
    ''' </summary>
    Public Function Read(ByRef b As Byte()) As Integer
        Dim Length As Integer = 0
        Dim BufferData() As Byte
        Dim index As Integer = 0
        Try
            If InQ.Count > 0 Then
                Length = InQ.Count
                SyncLock InQ.SyncRoot
                    BufferData = DirectCast(InQ.Dequeue(), Byte())
                End SyncLock
                Length = BufferData.Length
                ReDim b(0 To Length - 1)
                index = 0
                While index < Length
                    'Return our byte array 
                    b(index) = BufferData(index)
                    index = index + 1
                End While
                Return b.Count
            End If
        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' Decodes one chunk as UTF-8 into s and returns the character count, not the byte count; for
    ''' example the two-byte "é" returns 1. An empty queue or chunk sets s to "".
    ''' </summary>
    Public Function Read(ByRef s As String) As Integer
        Try
            If InQ.Count > 0 Then
                Dim data As Byte()
                SyncLock InQ.SyncRoot
                    data = DirectCast(InQ.Dequeue(), Byte())
                End SyncLock
                If data.Count > 0 Then
                    s = System.Text.Encoding.UTF8.GetString(data, 0, data.Length)
                    Return s.Length
                Else
                    s = ""
                    Return 0
                End If


            Else
                s = ""
                Return 0
            End If
        Catch ex As Exception

        End Try
        Return 0
    End Function

    Public Function Write(ByRef s As String) As Boolean
        'We should write the data that was passed into us

        Try
            Dim bytData() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(s)

            'Enqueue the data into our outbound buffer 
            ' Uses the same SyncRoot lock the worker holds while dequeuing, so a chunk is never
            ' taken off OutQ halfway through an Enqueue.
            SyncLock OutQ.SyncRoot
                'Add data to our out queue
                OutQ.Enqueue(bytData)
            End SyncLock
            Return True

        Catch ex As Exception

        End Try
    End Function
    ''' <summary>
    ''' Counts queued chunks, not bytes.
    ''' </summary>
    Public Function GetOutBufferCount() As Integer
        Try
            Return OutQ.Count
        Catch ex As Exception
        End Try

    End Function
    ''' <summary>
    ''' The array reference itself is queued, so changing b before the worker sends it changes what
    ''' goes out.
    ''' </summary>
    Public Function WriteBytes(ByRef b() As Byte) As Boolean
        Try
            SyncLock OutQ.SyncRoot
                'Add data to our out queue
                OutQ.Enqueue(b)
            End SyncLock
            Return True
        Catch ex As Exception
        End Try
    End Function
    Public Function WriteByte(ByRef bt As Byte) As Boolean
        ' A single byte is wrapped in a one-element array so it goes out as its own chunk.
        Dim byTemp(0) As Byte

        Try
            byTemp(0) = bt
            SyncLock OutQ.SyncRoot
                'Add data to our out queue
                OutQ.Enqueue(byTemp)
            End SyncLock
            Return True
        Catch ex As Exception
        End Try

    End Function

    ''' <summary>
    ''' True means the socket object exists and the worker is running, not that a connection was
    ''' made; later calls only update the address and port and set OKtoConnect.
    ''' </summary>
    Public Function ConnectTelnet(IPadd As String, IPportNum As Integer) As Boolean

        Try
            'Create our new socket
            If ClientSocket Is Nothing Then 'create the socket because it should not exist yet
                ' The worker reads ClientSocket.Client before its first connect, so an object must
                ' exist before the thread starts.
                ClientSocket = New System.Net.Sockets.TcpClient
            End If
        Catch ex As Exception
            Return False
        End Try

        OKtoConnect = True
        IPaddress = IPadd
        IPport = IPportNum
        Try
            'Create our thread for the server to run on 
            If ClientSub Is Nothing Then
                ClientSub = New Threading.Thread(AddressOf TelnetClientTask)
                ClientSub.Start()
            End If
        Catch ex As Exception
            Return False
        End Try


        ' Also resets StartTime, the watchdog base read by GetSecondsRunning.
        Connect()
        Return True

    End Function

    Public Function GetSecondsRunning() As Integer
        Dim elapsedToClose As TimeSpan = Now.Subtract(StartTime)

        ' Seconds since the last Connect or worker start; the Double is rounded to the nearest
        ' Integer, halves going to the even number.
        Return (elapsedToClose.TotalSeconds)
    End Function
    ''' <summary>
    ''' Only clears OKtoConnect; the worker closes the socket on its next pass and then idles.
    ''' </summary>
    Public Sub Close()
        Try
            OKtoConnect = False
        Catch ex As Exception

        End Try
    End Sub
    Public Sub Connect()
        Try
            OKtoConnect = True
            StartTime = Now 'used as a watchdog timer later so other app knows when task is running
        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Creates the queues only; no socket or thread exists until ConnectTelnet.
    ''' </summary>
    Public Sub New(IPadd As String, IPportNum As Integer)
        IPaddress = IPadd
        IPport = IPportNum
        InQ = New Queue
        OutQ = New Queue
    End Sub
    ''' <summary>
    ''' Worker loop: wait while connecting is off, try to connect, then while connected send at most
    ''' one queued chunk, read what is available and sleep 40 ms, reconnecting whenever the socket
    ''' drops.
    ''' </summary>
    Public Sub TelnetClientTask()
        Dim index As Integer
        'Declare the GPS buffer
        Dim GPSbuffer() As Byte
        Dim BytesRead As Integer

        Try
            ' An address shorter than 4 characters ends the worker before any attempt; ClientSub
            ' stays set, so ConnectTelnet will not start another.
            If IPaddress.Length < 4 Then
                Exit Sub
            End If
        Catch ex As Exception
        End Try


        Try
            StartTime = Now 'used as a watchdog timer later so other app knows when task is running

            'We should keep trying until we connect 
            While OKtoRun
                Try

                    'Here we should wait until connected
                    While OKtoConnect = False And OKtoRun 'we are asleep until the main unit tell us to start to connect
                        Try
                            If Me.ClientSocket.Client IsNot Nothing Then
                                If ClientSocket.Connected = True Then
                                    ClientSocket.Close()
                                End If
                            End If
                        Catch ex As Exception
                        End Try
                        System.Threading.Thread.Sleep(300)
                    End While

                    ' Each attempt uses a fresh TcpClient because a closed one cannot be reused.
                    If OKtoConnect = True And OKtoRun = True And ClientSocket.Client IsNot Nothing Then
                        ConnectionErrorText = ""
                        Try
                            ClientSocket.Close()
                            ClientSocket = New System.Net.Sockets.TcpClient
                            ClientSocket.Connect(IPaddress, IPport)
                            If ClientSocket.Client IsNot Nothing Then
                                If ClientSocket.Connected = False Then ' will only sleep if not connected
                                    'We failed to connect 
                                    System.Threading.Thread.Sleep(1000)
                                End If
                            Else
                                System.Threading.Thread.Sleep(1000)
                            End If
                        Catch ex As Exception
                            ' A failed Connect throws; its message is kept and the next attempt
                            ' comes after 1 second.
                            ConnectionErrorText = ex.Message
                            System.Threading.Thread.Sleep(1000)
                        End Try
                    End If
                Catch ex_main As Exception
                    ' Only exceptions outside the inner Try reach here; a refused connection adds
                    ' a 2 second wait before the next pass.
                    If InStr(ex_main.Message.ToString, "actively refused", CompareMethod.Text) > 0 Then
                        System.Threading.Thread.Sleep(2000)
                    End If
                End Try


                'We are now connected so we can now read and write until an error

                While ClientSocket.Connected And OKtoRun And OKtoConnect

                    'Get the stream
                    ClientStream = ClientSocket.GetStream

                    'If we can write and we are connected then start the writing
                    If ClientStream.CanWrite And ClientStream.CanRead Then
                        'Get the data out of our write queue and write it to the stream
                        ' The lock stays held during the network write, so Write calls block until
                        ' the chunk is sent; with the 40 ms sleep this sends roughly 25 chunks per
                        ' second at most.
                        SyncLock OutQ.SyncRoot
                            If OutQ IsNot Nothing Then
                                'If we have data then lets write it
                                If OutQ.Count > 0 Then
                                    'Get out data
                                    Try
                                        'Get out data
                                        Dim Buffer() As Byte = DirectCast(OutQ.Dequeue(), Byte())

                                        'Write to out through the stream
                                        ClientStream.Write(Buffer, 0, Buffer.Length)
                                        DataOut = System.Text.Encoding.UTF8.GetString(Buffer, 0, Buffer.Length)
                                    Catch ex As Exception

                                        'We have failed so we shoudl try to shut down and try again to connect
                                        Try
                                            ' Closing makes Connected false, so the connected loop
                                            ' ends and the outer loop reconnects; the chunk that
                                            ' failed is not requeued.
                                            ClientSocket.Close()
                                            System.Threading.Thread.Sleep(100)
                                        Catch ecm As Exception

                                        End Try

                                    End Try
                                End If
                            End If
                        End SyncLock
                    End If

                    'If we can read
                    If ClientSocket.Connected Then
                        If ClientSocket.Available > 0 Then
                            ' The buffer holds 1001 bytes, but at most 1000 are read into it.
                            ReDim GPSbuffer(0 To 1000)

                            'Read from the stream 1,000 bytes at a time
                            BytesRead = ClientStream.Read(GPSbuffer, 0, 1000)

                            If BytesRead > 0 Then
                                DataIn = System.Text.Encoding.UTF8.GetString(GPSbuffer)

                                'We have read something so we should reduce our array to get rid of extra values
                                ReDim Preserve GPSbuffer(0 To BytesRead - 1)

                                'Store this in the queue 
                                SyncLock InQ.SyncRoot
                                    InQ.Enqueue(GPSbuffer)
                                    ' Only the newest 20 chunks are kept; older unread data is
                                    ' dropped.
                                    While InQ.Count > 20 'should not get this long but just in case take care of it now
                                        InQ.Dequeue()
                                    End While
                                End SyncLock
                            End If
                        End If
                    End If

                    If ForceReconnect Then
                        ForceReconnect = False
                        ' Closing the socket ends the connected loop, so the outer loop makes a
                        ' new connection.
                        ClientSocket.Client.Close()
                        ClientSocket.Close()
                    End If
                    ' Polling pause between passes; it sets the latency of both sending and
                    ' receiving.
                    System.Threading.Thread.Sleep(40)
                End While
            End While

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns this computer's host name from IPGlobalProperties.
    ''' </summary>
    Public Shared Function FindHostName() As String
        Dim nics() As System.Net.NetworkInformation.NetworkInterface = _
           System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        ' Retrieve the object that describes the properties of 
        ' this computer.
        Dim computerProperties As System.Net.NetworkInformation.IPGlobalProperties = _
            System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties()

        Dim hostName As String = ""
        ' Get the host name of this computer.
        hostName = computerProperties.HostName
        Return hostName
    End Function
    Public Shared Function FindMyIPv4List() As ArrayList
        ' Resolves this computer's own host name through DNS and keeps only IPv4 (InterNetwork)
        ' addresses, as strings.
        Dim IPs As Net.IPHostEntry = Net.Dns.GetHostEntry(Net.Dns.GetHostName)
        Dim IPv4list As New ArrayList
        Dim temp As Net.IPAddress = Nothing

        For Each temp In IPs.AddressList
            If (temp.AddressFamily = Net.Sockets.AddressFamily.InterNetwork) Then
                IPv4list.Add(temp.ToString)
            End If
        Next
        Return IPv4list
    End Function
End Class
'''''''''''''''''''''''''''''''''''''''''''''''''''''''END OF FILE'''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
