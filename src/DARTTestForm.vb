''' <summary>
''' Runs a tower link test. A Connect click clears the shown values, writes a fixed command sequence
''' with both channel fields over Manager.MyCommPipe, and sets the state to not connected.
''' ProcessInput is fed received bytes one at a time and builds lines ending in CRLF. From beacon
''' lines it keeps the station ID and RSSI, and status lines switch the connection state. Each
''' Timer1 tick redraws the labels from that shared state and advances the time since the last
''' beacon.
''' </summary>
Public Class DARTTestForm
    Public Enum TestStatus
        NotStarted
        NotConnected
        Connected
    End Enum
    Private dartTestStatus As TestStatus = TestStatus.NotStarted

    Private beaconParamsValid As Boolean = False
    ''' <summary>
    ''' lastBeaconTime counts milliseconds; ProcessInput resets it on every beacon line, and each
    ''' timer tick adds to it.
    ''' </summary>
    Private lastBeaconBSID, lastBeaconTime, lastBeaconRSSI As Integer
    Private inputBuffer As String

    Private Sub ClearTestParameters()
        beaconParamsValid = False
        TestStatusLabel.Text = "Not Connected"
        BSIDStatusLabel.Text = "N/A"
        DownlinkRSSIStatusLabel.Text = "N/A"
        LastBeaconTimeStatusLabel.Text = "N/A"
    End Sub

    Private Sub ConnectButton_Click(sender As Object, e As EventArgs) Handles ConnectButton.Click
        'Sends a series of commands to connect to the tower
        ClearTestParameters()

        Manager.MyCommPipe.Write("+++")
        ' Each pause blocks the UI thread, about 2.4 s for the whole sequence.
        Threading.Thread.Sleep(2000)
        Manager.MyCommPipe.Write("wmx 0" & vbCrLf)
        Threading.Thread.Sleep(100)
        ' Channel text goes in as typed, with no checks.
        Manager.MyCommPipe.Write("atfc 1 " & UplinkTextBox.Text & " " & DownlinkTextBox.Text & " 0 0 0" & vbCrLf)
        Threading.Thread.Sleep(100)
        Manager.MyCommPipe.Write("scb 1 1 1 C" & vbCrLf)
        Threading.Thread.Sleep(100)
        Manager.MyCommPipe.Write("tower 1" & vbCrLf)
        Threading.Thread.Sleep(100)
        Manager.MyCommPipe.Write("exit" & vbCrLf)
        dartTestStatus = TestStatus.NotConnected
    End Sub

    Public Sub ProcessInput(ByVal C As Byte)
        'Checks for three states:  "S_CHECKBUFFER", " - - - Beacon", and "S_HUNTING" (anything else is ignored)
        inputBuffer = inputBuffer & Convert.ToChar(C)

        If inputBuffer.EndsWith(vbCrLf) Then
            'Beacon packet received
            If inputBuffer.StartsWith(" - - - Beacon") Then
                beaconParamsValid = True
                lastBeaconTime = 0
                Dim stringParts As String() = inputBuffer.Split(" ")
                ' Fields 6 and 7 must read name:value, so "x:42" yields 42 and a failed parse
                ' stores 0. With fewer than eight fields the old ID and RSSI stay, yet the time
                ' still resets.
                If Not stringParts.Count < 8 Then
                    Dim tempParts = stringParts(6).Split(":")
                    If Not tempParts.Count < 2 Then Integer.TryParse(tempParts(1), lastBeaconBSID)
                    tempParts = stringParts(7).Split(":")
                    If Not tempParts.Count < 2 Then Integer.TryParse(tempParts(1), lastBeaconRSSI)
                End If
            ElseIf inputBuffer.Contains("S_CHECKBUFFER") Then
                dartTestStatus = TestStatus.Connected
            ElseIf inputBuffer.Contains("S_HUNTING") Then
                dartTestStatus = TestStatus.NotConnected
            End If

            inputBuffer = ""
        End If

        ' Drops input that never reaches a CRLF, keeping the buffer under about 1000 characters.
        If inputBuffer.Length > 1000 Then inputBuffer = ""
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If beaconParamsValid Then
            'Beacon received
            lastBeaconTime += Timer1.Interval
            ' With the default 100 ms interval, 25 ticks give 2500, shown as "2s".
            LastBeaconTimeStatusLabel.Text = Math.Floor(lastBeaconTime / 1000) & "s"
            BSIDStatusLabel.Text = lastBeaconBSID
            DownlinkRSSIStatusLabel.Text = lastBeaconRSSI & "dBm"
        End If

        Select Case dartTestStatus
            Case TestStatus.NotStarted
                TestStatusLabel.Text = "Not Started"

            Case TestStatus.NotConnected
                TestStatusLabel.Text = "Not Connected"

            Case TestStatus.Connected
                TestStatusLabel.Text = "Connected"
        End Select
    End Sub
End Class
