Imports System.IO
Imports System.IO.Ports
Imports System.Text


''' <summary>
''' Holds one active link chosen by MyCommMethod and forwards every open, close, read and write to
''' the serial port, the TCP client or the TCP server, so the other members must agree with that
''' setting.
''' </summary>
Public Class CommunicationPipe
    ''' <summary>
    ''' The default is serial, so a new pipe uses RS232Port with the COM settings below until
    ''' SetCommMethod picks another link.
    ''' </summary>
    Public MyCommMethod As CommunicationMethod = CommunicationMethod.COMport
    Public StatusText As String = ""

    Public Enum CommunicationMethod
        COMport = 0
        TCPclient = 1
        TCPserver = 2
    End Enum

    ''' <summary>
    ''' This is a Windows Forms timer, so its Tick runs on the UI message loop and needs that loop
    ''' running. ConnectPipe enables it and Close disables it.
    ''' </summary>
    Friend WithEvents GPtimer As Windows.Forms.Timer
    ''' <summary>
    ''' Counts seconds since ConnectPipe or Close reset it. Each tick adds Interval/1000, so with
    ''' the 100 ms interval ten ticks give 1.0.
    ''' </summary>
    Friend TimeSinceOpen As Double = 0
    Sub New()
        GPtimer = New Windows.Forms.Timer
        GPtimer.Interval = 100
        ' TimerTick has no Handles clause, so this AddHandler is its only wiring to the timer.
        AddHandler GPtimer.Tick, AddressOf TimerTick
    End Sub
    Sub SetCommMethod(ByVal cm As CommunicationMethod)
        Try
            ' Close chooses what to shut down from MyCommMethod, so it must run before the new
            ' method is assigned. Otherwise the old link would stay open and the new, unopened one
            ' would be closed. Picking the current method again does nothing.
            If cm <> Me.MyCommMethod Then
                Me.Close()
                Me.MyCommMethod = cm
            End If
        Catch ex As Exception
        End Try
    End Sub

    '''
    ''' General timer tick.
    Sub TimerTick()
        ' Copies the serial control-line states into the Friend flags on every tick, so readers
        ' see a snapshot up to 100 ms old. A missing or closed port reports all five lines as
        ' False.
        Try
            TimeSinceOpen += (GPtimer.Interval / 1000)
            If RS232Port IsNot Nothing Then
                If RS232Port.IsOpen Then
                    Me.DsrHolding = RS232Port.DsrHolding
                    Me.CdHolding = RS232Port.CDHolding
                    Me.CTSHolding = RS232Port.CtsHolding
                    Me.DtrEnable = RS232Port.DtrEnable
                    Me.RtsEnable = RS232Port.RtsEnable
                Else
                    Me.DsrHolding = False
                    Me.CdHolding = False
                    Me.CTSHolding = False
                    Me.DtrEnable = False
                    Me.RtsEnable = False
                End If
            Else
                Me.DsrHolding = False
                Me.CdHolding = False
                Me.CTSHolding = False
                Me.DtrEnable = False
                Me.RtsEnable = False
            End If
        Catch ex As Exception
        End Try
    End Sub

    Function Connected() As Boolean
        Try
            ' If RS232Port was set to Nothing by Shutdown, reading IsOpen throws. The catch
            ' swallows it and the function returns its default, False.
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return (RS232Port.IsOpen)
                Case CommunicationMethod.TCPclient
                    If MyTelnetClient IsNot Nothing Then
                        Return (MyTelnetClient.Connected)
                    End If
                    Return False
                Case CommunicationMethod.TCPserver
                    If MyTelnetServer IsNot Nothing Then
                        Return (MyTelnetServer.Connected)
                    End If
                    Return False
            End Select
        Catch ex As Exception
        End Try
    End Function
    '''  <summary>
    ''' Connect the pipe.
    '''  </summary>
    Function ConnectPipe() As Boolean
        Dim OK As Boolean = False
        Try
            ' Clears the status and restarts the open-time counter before the attempt, so a failed
            ' connect still leaves the timer running and StatusText holding the error.
            StatusText = ""
            TimeSinceOpen = 0
            GPtimer.Enabled = True

            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    ' RS232Port is passed ByRef, so the SerialPort that OpenThePort creates
                    ' replaces the field. This also rebuilds the port after Shutdown has set it to
                    ' Nothing.
                    If OpenThePort(RS232Port, COMport, COMbaud, COMbits, COMstop, COMparity) Then
                        OK = True
                        StatusText = "Connected to " & COMport
                    Else
                        StatusText = "Error. Cannot connect to :" & COMport
                    End If
                Case CommunicationMethod.TCPclient
                    If Not Me.ConnectTelnetSocket() Then
                        StatusText = "Error. Cannot connect to server "
                    Else
                        OK = True
                        StatusText = "Connected to server." & Me.HostIP & ":" & HostPort
                    End If
                Case CommunicationMethod.TCPserver
                    ' In server mode the status reads as listening only when StartTheServer
                    ' succeeds.
                    If StartTheServer() Then
                        OK = True
                        StatusText = "Server listening on" & HostIP & ":" & HostPort
                    Else
                        StatusText = "Error. Cannot start server on " & HostIP & ":" & HostPort
                    End If

            End Select
        Catch ex As Exception
        End Try
        Return OK
    End Function

    '''  <summary>
    '''   Hard shutdown.
    '''      set these to nothing if possible.
    '''  </summary>
    Function Shutdown()
        ' Closes all three transports, whatever MyCommMethod says, and then drops the references.
        ' Later calls that use these fields without a null check throw, and their catches turn
        ' that into default results. ConnectPipe creates new objects again.
        Try
            If Me.MyTelnetClient IsNot Nothing Then
                MyTelnetClient.Close()
                MyTelnetClient.OKtoRun = False
            End If
            If Me.MyTelnetServer IsNot Nothing Then
                MyTelnetServer.Close()
                MyTelnetServer.OKtoRun = False
            End If
            If RS232Port IsNot Nothing Then
                Me.RS232Port.Close()
            End If
            MyTelnetClient = Nothing
            MyTelnetServer = Nothing
            Me.RS232Port = Nothing
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    '''  <summary>
    ''' Disconnect and shut down
    '''  </summary>
    Function Close() As Boolean
        ' The result is set to True first and never changed, so Close always returns True, even
        ' when closing throws and the catch swallows it.
        Close = True
        Try
            StatusText = "Closed"
            TimeSinceOpen = 0
            GPtimer.Enabled = False
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Me.RS232Port.Close()
                Case CommunicationMethod.TCPclient
                    If Me.MyTelnetClient IsNot Nothing Then
                        MyTelnetClient.Close()
                    End If
                Case CommunicationMethod.TCPserver
                    If Me.MyTelnetServer IsNot Nothing Then
                        MyTelnetServer.Close()
                    End If
            End Select
        Catch ex As Exception
        End Try
    End Function

    '''  <summary>
    ''' Return number of characters in waiting to be sent.
    '''  </summary>
    Function OutputCount() As Integer
        Try
            ' The TCP cases do not check for Nothing. A missing client or server throws, and the
            ' catch makes the function return 0.
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If Me.RS232Port IsNot Nothing Then
                        If Me.RS232Port.IsOpen Then
                            Return Me.RS232Port.BytesToWrite
                        End If
                    End If
                    Return 0
                Case CommunicationMethod.TCPclient
                    Return Me.MyTelnetClient.GetOutBufferCount()
                Case CommunicationMethod.TCPserver
                    Return Me.MyTelnetServer.GetOutBufferCount()
            End Select
        Catch ex As Exception
        End Try
    End Function

    '''  <summary>
    '''  is there free space in the output queue
    '''  </summary>
    Function OutputSpaceAvailable() As Boolean
        ' Return Nothing in a Boolean function gives False, so a missing or closed serial port
        ' reports no space. The TCP links always report space.
        Select Case MyCommMethod
            Case CommunicationMethod.COMport
                If Me.RS232Port IsNot Nothing Then
                    If Me.RS232Port.IsOpen Then
                        Return Me.RS232Port.BytesToWrite < Me.RS232Port.WriteBufferSize

                    End If
                End If
                Return Nothing
            Case CommunicationMethod.TCPclient
                Return True
            Case CommunicationMethod.TCPserver
                Return True
        End Select
    End Function

    '''
    ''' Write  a string to the current output device.
    Function Write(ByRef s As String) As Boolean
        Try
            ' Serial writes return WriteRS232string's result, so an empty string or a closed port
            ' gives False. TCP writes return True, while an exception gives False from the catch.
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return WriteRS232string(s)
                Case CommunicationMethod.TCPclient
                    MyTelnetClient.Write(s)
                    Return True
                Case CommunicationMethod.TCPserver
                    MyTelnetServer.Write(s)
                    Return True
            End Select
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' 
    ''' Write  a character to the current output device 
    ''' but do NOT wait for buffer space.
    Function Write(ByRef c As Char) As Boolean
        ' Convert.ToByte throws for a character code above 255. The catch then returns False,
        ' so nothing is sent on any link. The serial branch writes the character as a string
        ' through the port's code page 1252 encoding, while the TCP branches send the raw byte.
        Try
            Dim ba(0) As Byte
            ba(0) = Convert.ToByte(c)
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If Me.RS232Port.IsOpen = False Then
                        Return False
                    Else
                        Dim s As String = c
                        Me.RS232Port.Write(s)
                        Return True
                    End If
                Case CommunicationMethod.TCPclient
                    Me.MyTelnetClient.WriteBytes(ba)
                    Return True
                Case CommunicationMethod.TCPserver
                    MyTelnetServer.WriteBytes(ba)
                    Return True
            End Select
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function
    ''' 
    ''' Write  a byte to the current output device 
    ''' but do NOT wait for buffer space.
    Function WriteByte(ByRef b As Byte) As Boolean
        ' On serial, Chr(b) turns the byte into a character, and the port's 1252 encoding turns it
        ' back into a byte for sending. Exceptions give False here, unlike the Write overloads.
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If Me.RS232Port.IsOpen = False Then
                        Return False
                    Else
                        Me.RS232Port.Write(Chr(b))
                        Return True
                    End If
                Case CommunicationMethod.TCPclient
                    Me.MyTelnetClient.WriteByte(b)
                    Return True
                Case CommunicationMethod.TCPserver
                    MyTelnetServer.Write(b)
                    Return True
            End Select
        Catch ex As Exception
        End Try
        Return False
    End Function

    '''  <summary>      
    ''' Write  a byte array of size sz.
    '''  </summary>
    Function WriteByteArray(ByRef bt() As Byte, ByRef sz As Integer) As Boolean
        ' Copies the first sz bytes into a new array so the TCP links get exactly sz bytes. The
        ' serial branch writes from bt with offset 0 and count sz. If sz is larger than bt, the
        ' copy throws and the result is False. If sz is 0, xbt is empty.
        Try
            Dim xbt(sz - 1) As Byte
            Dim i As Integer
            For i = 0 To sz - 1
                xbt(i) = bt(i)
            Next

            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    If RS232Port.IsOpen = True Then
                        RS232Port.Write(bt, 0, sz)
                        Return True
                    Else
                        Return False
                    End If
                Case CommunicationMethod.TCPclient
                    Me.MyTelnetClient.WriteBytes(xbt)
                    Return True
                Case CommunicationMethod.TCPserver
                    MyTelnetServer.WriteBytes(xbt)
                    Return True
            End Select
        Catch ex As Exception
        End Try
        Return False
    End Function

    '''  <summary>
    ''' WRITES a regular string to the RS232 Port
    ''' no extra translation is done.
    '''  </summary>
    Function WriteRS232string(ByRef s As String)
        Try
            ' And is not short-circuit, so IsOpen is read even for an empty string. If RS232Port
            ' is Nothing, the exception is caught and the function returns False.
            If s.Count > 0 And RS232Port.IsOpen Then
                RS232Port.Write(s)
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
        Return False
    End Function
    '''  <summary>
    ''' Get number of input byte currently available in the input losts
    '''  </summary>
    Function InputCount() As Integer
        ' Every branch returns 0, so callers cannot learn the amount of waiting input here. They
        ' must call GetComDataStream and read its Count.
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return 0
                Case CommunicationMethod.TCPclient
                    Return 0
                Case CommunicationMethod.TCPserver
                    Return 0
            End Select
        Catch ex As Exception
        End Try
        Return 0
    End Function

    '''
    ''' Get text for display describing the interface.
    Function InterfaceText() As String
        Try
            ' The text depends on the mode. Serial gives the port name, and the client gives the
            ' configured host and port. The server gives the remote endpoint once a peer is
            ' connected, otherwise its listening port. A server that was never created falls to
            ' the empty string.
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Return Me.COMport
                Case CommunicationMethod.TCPclient
                    Return "TCP to " & Me.HostIP & ":" & HostPort.ToString
                Case CommunicationMethod.TCPserver
                    If Me.MyTelnetServer IsNot Nothing Then
                        If Me.MyTelnetServer.Connected Then
                            Return "TCP server to " & Me.MyTelnetServer.RemoteIPaddress & ":" & Me.MyTelnetServer.RemoteIPport.ToString
                        Else
                            Return "TCP server on " & Me.MyTelnetServer.MyServerPort.ToString & " not connected."
                        End If
                    End If
            End Select
        Catch ex As Exception
        End Try
        Return ""
    End Function

    ''' <summary>
    ''' Passed to the TelnetServer as its address to listen on. It is empty by default.
    ''' </summary>
    Friend ServerAddrHint As String = ""
    '''  <summary>
    ''' Start the degenerate server for this user
    '''  </summary>
    Function StartTheServer() As Boolean
        ' The server object is created with ServerAddrHint and HostPortNumber, and is replaced
        ' when the port number changes. Otherwise later calls update only DesiredServerIP before
        ' listening again.
        Try
            If MyTelnetServer IsNot Nothing AndAlso MyTelnetServer.MyServerPort <> HostPortNumber Then
                MyTelnetServer.Close()
                MyTelnetServer.OKtoRun = False
                MyTelnetServer = Nothing
            End If
            If MyTelnetServer Is Nothing Then
                MyTelnetServer = New TelnetServer(ServerAddrHint, HostPortNumber)
            Else
                MyTelnetServer.DesiredServerIP = ServerAddrHint
            End If
            MyTelnetServer.StartListen()
        Catch ex As Exception
            Return False
        End Try
        Return True
    End Function

    '''  <summary>
    ''' Connect to a remote as a client EVEN IF I am a SERVER.
    '''  </summary>
    Function ConnectTelnetSocket() As Boolean
        ' The client object is created once and reused. ConnectTelnet runs on every call with the
        ' current HostIPaddress and HostPortNumber, and any exception gives False.
        Try
            '2.0.0
            If MyTelnetClient Is Nothing Then
                MyTelnetClient = New TelnetClient(HostIPaddress, HostPortNumber)
            End If
        Catch ex As Exception
            Return False
        End Try

        Try
            MyTelnetClient.ConnectTelnet(HostIPaddress, HostPortNumber)
        Catch ex As Exception
            Return False
        End Try
        If MyTelnetClient Is Nothing Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' The defaults are COM1 at 9600 baud, 8 data bits, no parity and 1 stop bit. ConnectPipe
    ''' passes these to OpenThePort.
    ''' </summary>
    Friend COMbaud As Integer = 9600
    Friend COMstop As Integer = 1
    Friend COMbits As Integer = 8
    Friend COMparity As String = "N"
    Friend COMport As String = "COM1"
    ''' <summary>
    ''' These five flags are snapshots written by TimerTick, and also by SetDTR and SetRTS. Setting
    ''' them does not change the port.
    ''' </summary>
    Friend DsrHolding As Boolean = False
    Friend CdHolding As Boolean = False
    Friend CTSHolding As Boolean = False
    Friend DtrEnable As Boolean = False
    Friend RtsEnable As Boolean = False
    Friend MyTelnetClient As TelnetClient
    Friend HostIP As String = ""
    ''' <summary>
    ''' 23 is the standard Telnet port.
    ''' </summary>
    Friend HostPort As Integer = 23
    Friend MyTelnetServer As TelnetServer

    Friend WithEvents RS232Port As New SerialPort

    '''  <summary>
    ''' Open a serial port with the given settings and handshaking
    '''  </summary>
    Function OpenThePort(ByRef SerPort As SerialPort, ByVal COMnum As String, ByVal BaudRate As Integer, ByVal NumOfBits As Integer, ByVal stopbitnum As Integer, ByVal parity As String) As Boolean
        ' The old port is closed first and its errors are ignored, so a closed or Nothing port
        ' does not stop the reopen.
        Try
            Try
                SerPort.Close()
            Catch
            End Try
            ' Parity letters are matched without regard to case. For example "e" gives Even, and
            ' any letter other than E, S, O or M gives None.
            Dim pty As System.IO.Ports.Parity = System.IO.Ports.Parity.None
            If parity.ToUpper = "E" Then pty = System.IO.Ports.Parity.Even
            If parity.ToUpper = "S" Then pty = System.IO.Ports.Parity.Space
            If parity.ToUpper = "O" Then pty = System.IO.Ports.Parity.Odd
            If parity.ToUpper = "M" Then pty = System.IO.Ports.Parity.Mark

            ' Only 2 selects two stop bits. Any other number, 1.5 included, gives one.
            Dim StopBit As StopBits = StopBits.One
            If stopbitnum = 2 Then
                StopBit = StopBits.Two
            End If
            SerPort = New SerialPort(COMnum, BaudRate, pty, NumOfBits, StopBit)
            SerPort.Handshake = Handshake.None
            SerPort.Encoding = Encoding.Default
            ' A ParityReplace of 0 turns off byte replacement on parity errors, so bad bytes reach
            ' the reader unchanged. Mono does not implement this setter; the port opens without it.
            Try
                SerPort.ParityReplace = 0
            Catch ex As NotImplementedException
            End Try
            AddHandler SerPort.ErrorReceived, AddressOf SerialPort1_ErrorReceived
            SerPort.WriteTimeout = 1000

            ' This replaces the Encoding.Default set above, so string and character writes are
            ' encoded with code page 1252.
            SerPort.Encoding = System.Text.Encoding.GetEncoding(1252)

            ' SetDTR and SetRTS work on the RS232Port field and only act when that port is already
            ' open. The new port gets DTR and RTS directly, and raises them when it opens.
            SerPort.DtrEnable = True
            SerPort.RtsEnable = True
            SetDTR(True)
            SetRTS(True)
            ' If Open throws, for example because the port is in use or missing, the outer catch
            ' returns False.
            SerPort.Open()
            Return True
        Catch
        End Try
        Return False
    End Function
    Dim ErrorCount As Integer = 0

    '''  <summary>
    ''' Get a data stream from the protocol.  
    ''' Count is input max and ouput count filled.
    ''' This returns Nothing, or the data pulled in from the port
    ''' or the SOCKET
    '''  </summary>
    Function GetComDataStream(ByRef Count As Integer) As Byte()
        ' When the serial port is missing or closed, the SerialBytes returned here has two zero bytes
        ' and Count is 0. Callers must trust Count, not the array length.
        Dim SerialBytes(1) As Byte
        Dim tempRow(-1) As Byte
        Dim SizeToUse As Integer
        Static Base As Date = Now
        Dim sz As Integer = 0
        Dim ts As TimeSpan

        sz = Now.Subtract(Base).TotalMilliseconds
        Base = Now
        Count = 0
        SerialBytes(0) = 0
        Try
            Select Case MyCommMethod
                Case CommunicationMethod.COMport
                    Try
                        If Me.RS232Port Is Nothing Then Return SerialBytes
                        If Me.RS232Port.IsOpen = False Then Return SerialBytes
                        Dim xC As Integer
                        While (RS232Port.BytesToRead > 0)
                            ' ReDim Preserve with Count as the upper bound sizes the array to
                            ' exactly Count+1 elements. For example, three waiting bytes grow it
                            ' to lengths 1, 2 and 3, and the call ends with Count = 3. The loop
                            ' drains everything available, one byte at a time.
                            ReDim Preserve SerialBytes(Count)
                            xC = RS232Port.BytesToRead
                            SerialBytes(Count) = RS232Port.ReadByte
                            If SerialBytes(Count) = Nothing Then
                                Count = Count
                                xC = SerialBytes.Length
                            End If
                            Count += 1

                            ts = Now.Subtract(Base)
                            If ts.TotalMilliseconds > 50 Then
                                xC = xC
                            End If
                        End While
                    Catch bt As Exception
                    End Try

                    ' Any bytes read before an exception are still returned, with Count matching
                    ' the bytes kept.
                    Return SerialBytes
                Case CommunicationMethod.TCPclient
                    If MyTelnetClient IsNot Nothing Then
                        ' Read fills tempRow and returns a length. Only a positive length is
                        ' returned to the caller. Zero falls through to Return Nothing with Count
                        ' left at 0.
                        SizeToUse = MyTelnetClient.Read(tempRow)
                        If SizeToUse > 0 Then
                            Count = SizeToUse
                            GetComDataStream = tempRow
                            Exit Function
                        End If
                    End If
                Case CommunicationMethod.TCPserver
                    ' The server branch takes Count from the array length, not from Read's return
                    ' value. A missing server throws and yields Nothing.
                    If Me.MyTelnetServer.Read(tempRow) > 0 Then
                        Count = tempRow.Count
                        Return tempRow
                    End If
            End Select
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    '''  <summary>
    ''' Display a SERIAL port error to the user.
    '''    IO.Ports.SerialError.Frame
    '''     IO.Ports.SerialError.Overrun
    ''' IO.Ports.SerialError.RXOver
    ''' IO.Ports.SerialError.RXParity
    ''' IO.Ports.SerialError.TXFull
    '''  </summary>
    Private Sub SerialPort1_ErrorReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialErrorReceivedEventArgs) Handles RS232Port.ErrorReceived
        Try
            ' Only writes the error type to the console. No state changes and the port stays open.
            Console.WriteLine(e.EventType)
        Catch ex As Exception
        End Try
    End Sub

    ''' 
    ''' Set DTR.
    Friend Sub SetDTR(ByVal value As Boolean)
        ' On a missing or closed port the call is ignored and the cached DtrEnable flag stays as
        ' it was.
        If RS232Port IsNot Nothing Then
            If RS232Port.IsOpen Then
                DtrEnable = value
                RS232Port.DtrEnable = value
            End If
        End If
    End Sub

    ''' <summary>
    ''' Set RTS.
    ''' </summary>
    Friend Sub SetRTS(ByVal value As Boolean)
        ' Like SetDTR, this does nothing unless the port is open, and the cached flag changes only
        ' together with the port.
        If RS232Port IsNot Nothing Then
            If RS232Port.IsOpen Then
                RtsEnable = value
                RS232Port.RtsEnable = value
            End If
        End If
    End Sub


    ''' <summary>
    ''' A queue of text waiting for DoOutput. WriteSlow adds to its end and DoOutput removes from
    ''' its front.
    ''' </summary>
    Dim SlowOutputChars As New System.Text.StringBuilder
    '''  <summary>
    ''' Write to the serial port at a SLOW RATE to prevent 
    ''' text clobbering in GUI
    '''  </summary>
    Sub WriteSlow(ByRef S As String)
        ' Only queues the text. Nothing is sent until DoOutput is called again and again.
        SlowOutputChars.Append(S)
    End Sub

    ReadOnly Property DoneWithSlowWrite() As Boolean
        Get
            ' This becomes True once the last character has been passed to Write, which can be
            ' before the port has actually sent it.
            Return SlowOutputChars.Length = 0
        End Get
    End Property

    Dim OutputTimer As New Stopwatch
    ''' <summary>
    ''' Must be polled. Each call sends at most one queued character, and only when more than 50 ms
    ''' have passed since the last send. The best rate is about 20 characters per second, so "HELLO"
    ''' needs at least five sending calls spread over about 250 ms. The first call only starts the
    ''' stopwatch and sends nothing.
    ''' </summary>
    Sub DoOutput()
        If OutputTimer.IsRunning = False Then
            OutputTimer.Start()
        End If
        If OutputTimer.ElapsedMilliseconds > 50 Then
            OutputTimer.Reset()
            OutputTimer.Start()
            If SlowOutputChars.Length > 0 Then
                ' Goes through the Char overload of Write, so each character follows that
                ' overload's rules for whichever link is active.
                Write(SlowOutputChars.Chars(0))
                SlowOutputChars.Remove(0, 1)
            End If
        End If
    End Sub

End Class
