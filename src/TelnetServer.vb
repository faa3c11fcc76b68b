Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports System.Text

''' <summary>
''' Only the background thread started in StartListen touches the listener and the client socket;
''' callers exchange data through InQ and OutQ and steer the thread with OKtoRun, OKtoConnect and
''' ForceReconnect.
''' </summary>
Public Class TelnetServer
    ''' <summary>
    ''' The listener is created in StartListen if none exists, and the worker stops it and builds a
    ''' new one on every pass before it accepts a client.
    ''' </summary>
    Dim ServerSocket As TcpListener
    ''' <summary>
    ''' Holds the one accepted client; each successful AcceptTcpClient replaces it.
    ''' </summary>
    Private WithEvents ServerClientConn As TcpClient
    Dim ClientIPend As IPEndPoint 'contains remote client ip info
    Friend ClientSub As Thread 'does communications with client
    Friend RemoteIPaddress As String = "" 'add these in the event we want to find out where message is from
    ''' <summary>
    ''' RemoteIPport and MyServerPort are String fields that are given numbers; MyServerPort goes
    ''' through CInt when a listener is built, and RemoteIPport is set to -1 by StartListen and to
    ''' "" when a client is dropped.
    ''' </summary>
    Friend RemoteIPport As String = 23
    Friend MyServerPort As String = 5001
    Friend MyServerIP As System.Net.IPAddress
    Friend DesiredServerIP As String = ""
    ''' <summary>
    ''' OKtoRun ends the worker thread for good. OKtoConnect set to False makes the worker stop
    ''' listening, close the client and wait. ForceReconnect is a one-shot request to drop the
    ''' current client.
    ''' </summary>
    Friend OKtoRun As Boolean = True
    Friend OKtoConnect As Boolean = True
    Friend ForceReconnect As Boolean = False
    Friend ConnectionErrorText As String = ""
    Private WithEvents ClientStream As System.Net.Sockets.NetworkStream
    ''' <summary>
    ''' Reset by StartListen and when the worker starts; GetSecondsRunning measures from here.
    ''' </summary>
    Dim StartTime As DateTime = Now()
    ''' <summary>
    ''' InQ holds received byte-array chunks, which the worker trims to the 20 newest; OutQ holds
    ''' chunks waiting to be sent and is locked on SyncRoot by both writers and the worker.
    ''' </summary>
    Dim InQ As Queue
    Dim OutQ As Queue

    Public Function Connected() As Boolean
        'checks whether a Client is connected or not
        Try
            If ServerClientConn IsNot Nothing Then
                Return ServerClientConn.Client.Connected
            Else
                Return False
            End If
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' One call drains the whole queue. The first chunk becomes b and every later chunk is appended
    ''' to it. For example, queued {1,2} and {3} give b = {1,2,3} and a return of 3. If the queue is
    ''' empty, b is left untouched and 0 is returned.
    ''' </summary>
    Public Function Read(ByRef b() As Byte) As Integer
        'function to read incoming TCP/IP data from queue
        Dim ret As Integer = 0
        Try
            If InQ.Count > 0 Then
                SyncLock InQ.SyncRoot
                    b = CType(InQ.Dequeue, Byte())
                End SyncLock
                ret = b.Count
            End If
            While InQ.Count > 0
                Dim c() As Byte
                Dim bp As Integer
                SyncLock InQ.SyncRoot
                    c = CType(InQ.Dequeue, Byte())
                End SyncLock
                bp = b.Count
                ' A chunk is appended only when both b and the chunk are non-empty.
                If b.Count > 0 And c.Count > 0 Then
                    ' bp holds b's old length and is the copy offset. With b of length 2 and c of
                    ' length 3, b grows to 5 elements and c lands at index 2.
                    ReDim Preserve b(b.Count + c.Count - 1)
                    c.CopyTo(b, bp)
                    ret = b.Count
                End If
            End While
        Catch ex As Exception

        End Try
        Return ret
    End Function

    ''' <summary>
    ''' The returned value is the byte count, not the character count. A single two-byte UTF-8
    ''' character decodes into s and returns 2.
    ''' </summary>
    Public Function Read(ByRef s As String) As Integer
        'function to read incoming TCP/IP data from queue, converting it to string
        Dim stringByte(0) As Byte
        Try
            If InQ.Count > 0 Then
                ' The one-element placeholder is replaced through ByRef by the merged array from
                ' the byte overload.
                Read(stringByte)
                If stringByte.Count > 0 Then
                    s = System.Text.Encoding.UTF8.GetString(stringByte, 0, stringByte.Length)
                    Return stringByte.Count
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

    ''' <summary>
    ''' Counts queued chunks, not bytes.
    ''' </summary>
    Public Function GetOutBufferCount() As Integer
        Try
            Return OutQ.Count
        Catch ex As Exception

        End Try
        Return 0
    End Function

    ''' <summary>
    ''' The whole string is encoded one byte per character (code page 28591) and queued as one chunk,
    ''' so the worker sends it in a single stream write.
    ''' </summary>
    Public Function Write(ByRef s As String) As Boolean
        'function to write TCP/IP data to remote device
        Try
            Dim b() As Byte = System.Text.Encoding.GetEncoding(28591).GetBytes(s)
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' A Nothing array is rejected before OutQ is locked, so no empty entry reaches the send loop.
    ''' </summary>
    Public Function WriteBytes(ByVal b() As Byte) As Boolean
        'function to write TCP/IP data to remote device
        'but where bytes are ready to be used
        If b Is Nothing Then
            Return False
        End If
        Try

            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Each byte becomes its own one-element chunk and costs one separate stream write in the
    ''' worker.
    ''' </summary>
    Public Function Write(ByRef bt As Byte) As Boolean
        'function to write TCP/IP data to remote device
        Dim b(0) As Byte
        Try
            b(0) = bt
            SyncLock OutQ.SyncRoot
                OutQ.Enqueue(b)
            End SyncLock
            Return True
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Sequence: resolve the local address, create the listener if absent, hold OKtoConnect False
    ''' while any listening socket is closed, start the worker if none runs, then allow connections
    ''' and reset the remote info and uptime.
    ''' </summary>
    Public Function StartListen() As Boolean
        'start listening process for this server
        Dim ss As String
        Try
            'look through local addresses for one that contains entire DesiredServerIP
            Try
                ' Both branches re-resolve, so a changed DesiredServerIP takes effect on every
                ' call.
                If MyServerIP Is Nothing Then
                    MyServerIP = FindMyIPv4(DesiredServerIP)
                Else
                    MyServerIP = FindMyIPv4(DesiredServerIP)
                End If
            Catch ex As Exception

            End Try
            ' If the host has no IPv4 address, MyServerIP is Nothing, this line throws, and
            ' StartListen returns False.
            ss = MyServerIP.ToString
            If ServerSocket Is Nothing Then
                ServerSocket = New TcpListener(MyServerIP, CInt(MyServerPort))
            End If
        Catch ex As Exception
            Return False
        End Try
        Try
            OKtoConnect = False
            If ServerSocket.Server IsNot Nothing Then
                ServerSocket.Server.Close()
                System.Threading.Thread.Sleep(200)
            End If
            ' The thread is created once, and again only if it has ended. Later calls reuse it, and
            ' reconnection depends on OKtoConnect toggling back to True.
            If ClientSub Is Nothing OrElse Not ClientSub.IsAlive Then
                ClientSub = New Thread(AddressOf TelnetServerTask)
                ClientSub.Start()      'connect to client
            End If
        Catch ex As Exception
            Return False
        End Try
        OKtoConnect = True
        RemoteIPaddress = ""
        RemoteIPport = -1
        OKtoConnect = True
        StartTime = Now()
        Return True
    End Function

    Function FindMyIPv4(ByVal hint As String) As IPAddress
        Dim myHostEntry As IPHostEntry
        Dim myIPaddress As IPAddress
        Dim retIPaddress As IPAddress
        myHostEntry = Dns.GetHostEntry(Dns.GetHostName)
        retIPaddress = Nothing
        myIPaddress = Nothing
        For Each myIPaddress In myHostEntry.AddressList
            If (myIPaddress.AddressFamily = AddressFamily.InterNetwork) Then
                retIPaddress = myIPaddress
                If retIPaddress.ToString = hint.Trim Then Exit For
            End If
        Next
        Return retIPaddress
    End Function

    ''' <summary>
    ''' TotalSeconds is a Double that is converted to Integer on return, so 90.6 seconds reports 91.
    ''' </summary>
    Public Function GetSecondsRunning() As Integer
        Dim span As TimeSpan
        span = Now.Subtract(StartTime)
        Return span.TotalSeconds
    End Function

    ''' <summary>
    ''' Only clears OKtoConnect. The worker notices on its next pass, closes the listener and
    ''' client, and idles; the thread itself keeps running while OKtoRun is True.
    ''' </summary>
    Public Sub Close()
        'close the client connection
        Try
            OKtoConnect = False
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Only stores settings and creates the queues; nothing listens until StartListen is called.
    ''' </summary>
    Public Sub New(ByVal IPadd As String, ByVal IPportNum As Integer)
        'create new client
        DesiredServerIP = IPadd
        MyServerPort = IPportNum
        InQ = New Queue()
        OutQ = New Queue()
    End Sub

    ''' <summary>
    ''' Each outer pass waits while connecting is disallowed, builds a fresh listener, blocks for
    ''' one client, services that client until it disconnects or a flag changes, then clears the
    ''' remote info and closes the client.
    ''' </summary>
    Public Sub TelnetServerTask()
        Dim hh = ""
        Dim nn As Integer
        Try
            StartTime = Now()
            While OKtoRun
                Try
                    ' While disallowed, the worker repeatedly stops the listener and closes any
                    ' client, checking the flags every 300 ms.
                    While OKtoConnect = False And OKtoRun
                        Try
                            If ServerSocket.Server IsNot Nothing Then
                                If ServerSocket.Server.Connected Then
                                    ServerSocket.Server.Close()
                                    ServerSocket.Server.Shutdown(SocketShutdown.Both)
                                End If
                                ServerSocket.Stop()
                            End If
                            If ServerClientConn IsNot Nothing Then
                                If ServerClientConn.Client.Connected Then
                                    ServerClientConn.Close()
                                End If
                            End If
                        Catch ex As Exception

                        End Try
                        Thread.Sleep(300)
                    End While
                    If OKtoConnect And OKtoRun And ServerSocket.Server IsNot Nothing Then
                        ConnectionErrorText = ""
                        Try
                            Dim servend As String = ""

                            servend = MyServerIP.ToString
                            If ServerSocket IsNot Nothing Then ServerSocket.Stop()
                            ServerSocket = New TcpListener(MyServerIP, CInt(MyServerPort))
                            ' ReuseAddress lets the rebuilt listener bind the same address and
                            ' port again on the next pass.
                            ServerSocket.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
                            ServerSocket.Server.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.DontLinger, True)
                            ServerSocket.Start()
                            hh = ServerSocket.Server.LocalEndPoint.ToString
                            Try
                                ' Blocks the worker until a client arrives. Only one client is
                                ' served because no other accept happens until this one ends.
                                ServerClientConn = ServerSocket.AcceptTcpClient()
                            Catch ex As Exception

                            End Try

                            If ServerClientConn.Connected Then
                                ClientIPend = CType(ServerClientConn.Client.RemoteEndPoint, System.Net.IPEndPoint)
                                RemoteIPaddress = ClientIPend.Address.ToString
                                RemoteIPport = ClientIPend.Port
                            End If

                        Catch ex As Exception
                            ' The message is left for callers to show. After a one-second wait the
                            ' outer loop tries again.
                            ConnectionErrorText = ex.Message
                            Thread.Sleep(1000)
                        End Try
                    End If
                Catch ex As Exception
                    ' A connection-refused message delays the next pass by two seconds.
                    If InStr(ex.Message.ToString, "actively refused", CompareMethod.Text) > 0 Then
                        Thread.Sleep(2000)
                    End If
                End Try
                If ServerClientConn IsNot Nothing Then
                    ' Each pass sends at most one queued chunk, then reads whatever bytes are
                    ' already available.
                    While (ServerClientConn.Client.Connected And OKtoRun And OKtoConnect)
                        Try
                            ClientStream = ServerClientConn.GetStream
                            If ClientStream.CanWrite And ClientStream.CanRead Then
                                'send data here
                                If OutQ IsNot Nothing Then
                                    ' The lock is held through the stream write, so Write calls
                                    ' wait while a chunk is sent. A chunk that fails is already
                                    ' dequeued and is not put back; the client is closed instead,
                                    ' which ends this loop.
                                    SyncLock OutQ.SyncRoot
                                        If OutQ.Count > 0 Then
                                            Try
                                                Dim b() As Byte = CType(OutQ.Dequeue, Byte())
                                                If b IsNot Nothing Then
                                                    ClientStream.Write(b, 0, b.Length)
                                                End If
                                            Catch ex As Exception
                                                Try
                                                    ServerClientConn.Close()
                                                    Thread.Sleep(100)
                                                Catch ex3 As Exception
                                                End Try
                                            End Try
                                        End If
                                    End SyncLock
                                End If
                            End If
                        Catch ex As Exception
                            'there was some connection problem that needs to be handled
                        End Try

                        'check for new incoming data and do something with it
                        If ServerClientConn.Client.Connected Then
                            If ServerClientConn.Available > 0 Then
                                ' The array is declared with ReceiveBufferSize as its upper bound,
                                ' giving one extra element, and the read is limited to the
                                ' Available count.
                                Dim memdata(ServerClientConn.ReceiveBufferSize) As Byte
                                Dim databyte() As Byte
                                Dim cou As Integer
                                cou = ServerClientConn.Available
                                cou = ClientStream.Read(memdata, 0, cou)
                                If cou > 0 Then
                                    ' The copy is trimmed to the bytes actually read. If 5 bytes
                                    ' arrive, databyte ends with exactly 5 elements.
                                    databyte = memdata.ToArray
                                    ReDim Preserve databyte(0 To cou - 1)
                                    SyncLock InQ.SyncRoot
                                        InQ.Enqueue(databyte)
                                    End SyncLock
                                End If
                                ' Keeps only the newest 20 chunks, so unread older data is dropped
                                ' if callers do not call Read often enough.
                                SyncLock InQ.SyncRoot
                                    While (InQ.Count > 20)
                                        InQ.Dequeue()
                                    End While
                                End SyncLock
                            Else
                                ' Readable with nothing to read means the client has closed the
                                ' link; closing this end ends the loop, so the next client is served.
                                If ServerClientConn.Client.Poll(0, SelectMode.SelectRead) Then ServerClientConn.Close()
                            End If
                        Else
                            nn = nn
                            Thread.Sleep(40)
                        End If
                        ' The flag is cleared before closing, so one request drops the current
                        ' client once; the outer loop then accepts a new one.
                        If ForceReconnect Then
                            ForceReconnect = False
                            ServerClientConn.Client.Close()
                            ServerClientConn.Close()
                        End If
                    End While
                End If
                Try
                    RemoteIPaddress = ""
                    RemoteIPport = ""
                    If ServerClientConn IsNot Nothing Then
                        ServerClientConn.Close()
                    End If
                Catch ex2 As Exception
                End Try
            End While
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' The host name comes from the global IP properties.
    ''' </summary>
    Public Shared Function FindHostName() As String
        Dim adapters() As System.Net.NetworkInformation.NetworkInterface = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
        Dim globalProperties As System.Net.NetworkInformation.IPGlobalProperties = System.Net.NetworkInformation.IPGlobalProperties.GetIPGlobalProperties
        Dim HostName As String = ""
        HostName = globalProperties.HostName
        Return HostName
    End Function

    ''' <summary>
    ''' Lists every IPv4 address of the host as text, in the same DNS order FindMyIPv4 scans; the
    ''' list is empty if there are none.
    ''' </summary>
    Public Shared Function FindMyIPv4List() As ArrayList
        Dim myHostEntry As IPHostEntry
        Dim IpList As ArrayList
        Dim myIPaddress As IPAddress
        myHostEntry = Dns.GetHostEntry(Dns.GetHostName)
        IpList = New ArrayList
        myIPaddress = Nothing
        For Each myIPaddress In myHostEntry.AddressList
            If (myIPaddress.AddressFamily = AddressFamily.InterNetwork) Then
                IpList.Add(myIPaddress.ToString)
            End If
        Next
        Return IpList
    End Function
End Class
