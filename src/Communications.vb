Imports System.IO.Ports
Imports System.Threading

Public Module Communications

    ''' <summary>
    ''' Rolling record of received characters, cut back whenever it passes 500 characters.
    ''' </summary>
    Dim dbug As String = ""


    ''' <summary>
    ''' Probes COM1 up to COM&lt;MaxPortsToScan&gt; with a single SerialPort and lists every port
    ''' that opens. Ports that are absent or in use throw on Open and are skipped. Example: if only
    ''' COM1 and COM4 open, LB holds COM1, COM4, TCP Client and TCP Server, with index 1 (COM4)
    ''' selected, because each hit selects itself.
    ''' </summary>
    Public Sub LoadComPortBox(ByVal LB As ComboBox, ByVal MaxPortsToScan As Integer)
        Dim SerialDevice As SerialPort
        Dim cc As Integer
        Dim PortsFound As Integer
        Dim PortString As String

        PortsFound = 0
        LB.Items.Clear()              'clear the box of stuff
        SerialDevice = New IO.Ports.SerialPort

        For cc = 1 To MaxPortsToScan
            Try
                ' The port is closed before each probe because PortName cannot be changed while
                ' the port is open.
                SerialDevice.Close()
            Catch ex As Exception

            End Try
            Try
                SerialDevice.Close()
                ' Str puts a leading space before positive numbers, so Trim is needed to get
                ' "COM3" rather than "COM 3".
                PortString = "COM" & Trim(Str(cc))         'we are looking for this serial device
                Manager.StatusTextTop.Text = "Search for :" & PortString
                ' Forces a repaint so the status text shows while this loop blocks the UI thread.
                Manager.Update()
                Manager.Refresh()
                SerialDevice.PortName = PortString          'pass it in
                SerialDevice.Open()

                If SerialDevice.IsOpen = True Then         'found it!

                    LB.Items.Add(PortString)                       'put it into the combo box and display it
                    LB.SelectedIndex = PortsFound
                    LB.ValueMember = CStr(cc)
                    PortsFound = PortsFound + 1
                End If
            Catch ex As System.Exception
            End Try
            Try
                SerialDevice.Close()
            Catch ex As Exception

            End Try
        Next cc
        ' These texts equal the TCPCLIENT_TXT and TCPSERVER_TXT constants in Declarations.
        LB.Items.Add(TCPCLIENT_TXT)
        LB.Items.Add(TCPSERVER_TXT)

    End Sub

    ''' <summary>
    ''' Hands each received byte to every open consumer, then to the line builder. The line builder
    ''' fills Lines from index 1 and records the radio's reply in CurrentCommand. A CR ends the current
    ''' line and classifies it; the next printable byte opens a new line, so LF and backspace are
    ''' simply dropped. Example: with TotalLines at 0, the bytes "AT\r\nOK\r\n" leave Lines(1)="AT",
    ''' Lines(2)="OK" and Response=GotOK.
    ''' </summary>
    Sub ProcessNewData(ByVal SomeNewBytes() As Byte)
        Dim commandline As String = ""
        Dim valC As Char           'this is a single char
        Dim valB As Byte           'this is the byte value
        Dim valI As Integer = 0
        Dim lineoftext As String
        Dim i As Integer
        Dim ubound As Integer

        Try
            If MyTerminal Is Nothing = False Then
                ' The terminal receives the whole buffer at once, before any per-byte processing.
                MyTerminal.AddText(SomeNewBytes)    'pass to the terminal
            End If
            For i = 0 To SomeNewBytes.Length - 1    'take each new bytes and pass it on to everyone
                Try
                    valB = SomeNewBytes(i)           'read 1 byte from the new data
                    ' Convert.ToChar maps each byte 0 to 255 to the character with the same code,
                    ' so valC holds one character per byte.
                    valC = Convert.ToChar(SomeNewBytes(i))
                    valI = Asc(valC)

                    dbug &= valC
                    If dbug.Length > 500 Then
                        dbug = Right(dbug, 400)
                    End If
                    ' These calls sit inside the inner Try. An exception from any consumer skips
                    ' the rest of them for that byte, but the line building below still runs.
                    Manager.myWMXform.InputWMXchars(valB)                 'pass byte into WMX interpreter
                    If Manager.m_DartTestForm.Visible = True Then
                        Manager.m_DartTestForm.ProcessInput(valB)
                    End If
                    CurrentCommand.TotalBytes += 1                                'count them
                    If MySerialViewer.Visible = True Then
                       MySerialViewer.UpdateRXviewer(valC, valI)  'send this data to RX viewer 
                    End If
                    If Manager.MyDisplayParser Is Nothing = False Then
                        If Manager.MyDisplayParser.Visible = True Then
                            Manager.MyDisplayParser.AddText(valB)
                        End If
                    End If
                    If Manager.MyFirmwareUpdate Is Nothing = False Then
                        If Manager.MyFirmwareUpdate.MyXmodem Is Nothing = False Then
                            Manager.MyFirmwareUpdate.MyXmodem.NewCharIn(valB)
                        End If

                    End If

                    If Manager.MyLogger Is Nothing = False Then
                        Manager.MyLogger.LogByte(valB)
                    End If

                    lineoftext = valC.ToString
                    Manager.mySyncdAL.Add(lineoftext)

                Catch ex As Exception

                End Try

                Select Case valI

                    ' The checks run in order and the last match wins, so a line holding both
                    ' "ERROR" and "</RPR>" ends as GotEndRPR. The CR itself never enters Lines,
                    ' which lets "OK" be compared exactly.
                    Case 13                                   '<CR> new character
                        commandline &= valC                   '<LF> 10, move to new line in box
                        If CurrentCommand.TotalLines > 0 Then
                            CurrentCommand.GotEOL = True                  'this forces the current line forward to next line
                            If Lines(CurrentCommand.TotalLines) = "OK" Then
                                CurrentCommand.Response = RadioResponses.GotOK
                            End If
                            ' Any line containing either text counts as a bootloader prompt and
                            ' also sets HearTheBootloader on the firmware updater when one exists.
                            If Lines(CurrentCommand.TotalLines).Contains("Bootload") Or Lines(CurrentCommand.TotalLines).Contains("RVBL>") Then
                                CurrentCommand.Response = RadioResponses.GotBootloadPrompt
                                If Manager.MyFirmwareUpdate Is Nothing = False Then
                                    Manager.MyFirmwareUpdate.HearTheBootloader = True
                                End If
                            End If

                            If Lines(CurrentCommand.TotalLines) = "TIMEOUT" Then
                                CurrentCommand.Response = RadioResponses.GotTIMEOUT

                            End If
                            If InStr(Lines(CurrentCommand.TotalLines).ToUpper, "ERROR") > 0 Then
                                CurrentCommand.Response = RadioResponses.GotError
                            End If

                            If InStr(Lines(CurrentCommand.TotalLines).ToUpper, "</RPR>") > 0 Then
                                CurrentCommand.Response = RadioResponses.GotEndRPR
                                CurrentCommand.GotRPR = True
                                CurrentCommand.GotEOL = True

                            End If
                        End If

                    ' A colon is appended to the current line without opening a new one, even
                    ' right after a CR. This keeps a prompt such as "Password:" on one line, where
                    ' the check below sets GotPASSprompt.
                    Case 58                       '":"
                        commandline &= valC             'this does not increment line #
                        CurrentCommand.GotEOL = False
                        If Lines(CurrentCommand.TotalLines).Length < 200 Then
                            Lines(CurrentCommand.TotalLines) = Lines(CurrentCommand.TotalLines) & valC
                            CurrentCommand.InputBytes &= valC
                        End If
                        If InStr(Lines(CurrentCommand.TotalLines).ToUpper, "password:".ToUpper) > 0 Then
                            CurrentCommand.GotPASSprompt = True

                        End If

                    ' Every byte above 13 except the colon lands here, including other control
                    ' codes. Bytes below 13 match no case and never reach Lines.
                    Case Is > 13               'anything else

                        commandline &= valC
                        If CurrentCommand.TotalLines = 0 Then                             'no lines yet
                            CurrentCommand.TotalLines = 1                                 'need to start
                            Lines(CurrentCommand.TotalLines) = ""               'initialize it
                        End If
                        ' Once TotalLines reaches the top index of Lines (200), no new line is
                        ' opened, and further text is appended to the last line.
                        If CurrentCommand.GotEOL And CurrentCommand.TotalLines < Lines.GetUpperBound(0) Then            'if already got an <CR> / EOL character & not too many lines
                            CurrentCommand.TotalLines += 1                                'move to a NEW LINE
                            Lines(CurrentCommand.TotalLines) = ""             'initialize a new sub-string
                        End If
                        ' A line holds at most 200 characters; extra characters are dropped from
                        ' both the line and InputBytes.
                        If Lines(CurrentCommand.TotalLines).Length < 200 Then
                            Lines(CurrentCommand.TotalLines) = Lines(CurrentCommand.TotalLines) & valC        'chacters < do not increment lines # or move down in window          
                            CurrentCommand.InputBytes &= valC
                        End If
                        CurrentCommand.GotEOL = False
                    Case 10

                    Case 8


                End Select

            Next

            ' Code page 28591 (ISO-8859-1) turns each byte into the character with the same value,
            ' which matches valC above.
            Manager.TerminalWindow.WriteText(System.Text.ASCIIEncoding.GetEncoding(28591).GetString(SomeNewBytes))
            If MySerialViewer.Visible = True Then
                MySerialViewer.DataGridViewRX.Refresh()
            End If
        Catch exx As Exception

        End Try

    End Sub

    Sub ProcessCommandQueue()

    End Sub


End Module
