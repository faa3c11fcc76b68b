Imports System.ComponentModel
''' <summary>
''' Takes received bytes one at a time through AddText, which drops them while paused, counts the
''' rest and passes each to the decoder picked in the combo box. The AUX-RF path runs a state
''' machine that gathers a packet beginning with SOH into a static buffer and, once a terminator
''' byte has been seen, prints it one byte per line with its fields decoded. The external battery
''' path keeps a sliding window of recent characters, echoes each one, and sends the handshake reply
''' through the manager form's comm pipe when the window equals the prompt. Pause state, parse state
''' and the byte count are fields shared by the handlers, and closing only hides the window, so this
''' state survives until the form is shown again.
''' </summary>
Public Class DisplayParser
    ''' <summary>
    ''' Toggled by the Pause button, F12 and the P key in the text box; while True, AddText discards
    ''' bytes before counting or parsing them.
    ''' </summary>
    Public paused As Boolean = False
    ''' <summary>
    ''' Counts every byte that reached a parser; it is never reset here and is shown in the title
    ''' after each AUX-RF packet.
    ''' </summary>
    Public CharCount As Integer = 0
    Public LastWasCR As Boolean = False
    Public MAX_TEXT_COUNT As Integer = 20000
    Public Enum AUX_P_STATES
        LOOK_START
        LOOK_FUNC
        LOOK_COMAND
        LOOK_PARM
        LOOK_PROTOFLAG
        LOOK_RSSI
        LOOK_SIGQUAL
        LOOK_DD1
        LOOK_DD2
        FOUND_EOT
    End Enum
    ''' <summary>
    ''' Shared between calls of ParseAUXrf, which moves it forward one step per stored byte and
    ''' returns it to LOOK_START after a packet is displayed, or to LOOK_FUNC when the byte that
    ''' triggered the display is SOH.
    ''' </summary>
    Public ParseState As AUX_P_STATES = AUX_P_STATES.LOOK_START
    Public ParserProtocol As Protocols
    Private ExternalBatteryBuffer As System.Text.StringBuilder

    ''' <summary>
    ''' Load lists these values in the combo box in declaration order, and the combo box shows each
    ''' item's enum name.
    ''' </summary>
    Public Enum Protocols
        <Description("AUX-RF")>
        AUXRF = 0
        <Description("Internal PT Battery")>
        InternalBattery
        <Description("External PT Battery")>
        ExternalBattery
    End Enum


    '' Entry point compatible with non-TMDE Programming Tool
    Private Const BatteryTestEntryPrompt As String = "6A910_TMDE"
    Private Const BatteryTestEntryString As String = "b4t73ry"


    Private Sub DisplayParser_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Cancelling the close keeps this instance, with its static parser buffers and
            ' settings, alive for the next Show.
            If e.CloseReason <> System.Windows.Forms.CloseReason.ApplicationExitCall AndAlso e.CloseReason <> System.Windows.Forms.CloseReason.WindowsShutDown Then
                e.Cancel = True ''  Dont allow it to be destroyed
                Me.Hide()
            End If
        Catch ex As Exception

        End Try

    End Sub
    Private Sub DisplayParser_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = System.Windows.Forms.Keys.F12 Then
            PauseButton_Click(sender, e)
        End If
    End Sub

    Private Sub DisplayParser_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        If e.KeyChar.ToString = "F12" Then
            If paused = False Then
                Me.PauseButton.Text = "UN-PAUSE"
                paused = True
            Else
                Me.PauseButton.Text = "Pause"
                paused = False
            End If
        End If

    End Sub

    Private Sub DisplayParser_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Load runs only on the first display, so AUX-RF is the starting decoder until the user
        ' picks another.
        ParserProtocol = Protocols.AUXRF
        If paused Then
            Me.PauseButton.Text = "UN-PAUSE"
        Else
            Me.PauseButton.Text = "Pause"
        End If

        ' Items are the enum values themselves, so SelectedItem can be assigned straight back to
        ' ParserProtocol.
        Me.parseSelectComboBox.Items.Clear()
        For Each item As Protocols In [Enum].GetValues(GetType(Protocols))
            Me.parseSelectComboBox.Items.Add(item)
        Next
    End Sub

    Public Sub AddText(ByRef B As Byte)
        Dim N As Integer = B
        Dim Count As Integer = 0
        Static started As Boolean = True
        '******************************************************************
        'Display text
        '******************************************************************
        If paused Then
            Exit Sub
        End If
        CharCount = CharCount + 1

        Select Case ParserProtocol
            Case Protocols.AUXRF
                ParseAUXrf(B)
            Case Protocols.ExternalBattery
                ParseExternalBattery(B)
            ' InternalBattery has no decoder, so its bytes are counted but otherwise ignored.
            Case Else
        End Select


        If N = 8 Then
        End If
    End Sub

    Public Sub ParseAUXrf(ByRef B As Byte)
        Dim N As Integer = B
        ' These statics belong to this form instance and carry a partly received packet from one
        ' byte to the next.
        Static MessLen As Integer = 0
        Static Message(500) As Byte
        Static PacketStartDetect As Boolean = False
        Static PacketCount As Integer = 0

        ' Outside a packet every byte is ignored until SOH arrives, which is stored as byte 0.
        If PacketStartDetect = False Then
            If N = Asc(vbSOH) Then
                PacketStartDetect = True
                Message(0) = Asc(vbSOH)
                MessLen = 1
                ParseState = AUX_P_STATES.LOOK_FUNC
            Else
                MessLen = 0
                Message(0) = 0
                Me.ParseState = AUX_P_STATES.LOOK_START
            End If
        Else
            ' The buffer has 501 slots; once 500 bytes have gathered the count restarts at 0 and
            ' this byte is dropped, so writes never pass the array's end.
            If MessLen >= 500 Then
                MessLen = 0
                Message(0) = 0
                PacketStartDetect = False
                Me.ParseState = AUX_P_STATES.LOOK_START
                Exit Sub
            End If

            Message(MessLen) = B
            MessLen += 1

            ' Each header state advances after one stored byte: function at index 1, command at 2,
            ' protocol flag at 3, RSSI at 4, signal quality at 5; data bytes follow from index 6.
            Select Case Me.ParseState
                Case AUX_P_STATES.LOOK_START
                    MessLen = 0
                    Message(0) = 0
                    PacketStartDetect = False
                Case AUX_P_STATES.LOOK_FUNC
                    If MessLen >= 2 Then
                        Me.ParseState = AUX_P_STATES.LOOK_COMAND
                    End If
                Case AUX_P_STATES.LOOK_COMAND
                    If MessLen >= 2 Then
                        Me.ParseState = AUX_P_STATES.LOOK_PROTOFLAG
                    End If
                Case AUX_P_STATES.LOOK_PROTOFLAG
                    If MessLen >= 2 Then
                        Me.ParseState = AUX_P_STATES.LOOK_RSSI
                    End If
                Case AUX_P_STATES.LOOK_RSSI
                    If MessLen >= 2 Then
                        Me.ParseState = AUX_P_STATES.LOOK_SIGQUAL
                    End If
                Case AUX_P_STATES.LOOK_SIGQUAL
                    If MessLen >= 2 Then
                        Me.ParseState = AUX_P_STATES.LOOK_DD1
                    End If
                ' From index 6 on, any byte of 4 or less ends the packet; DD1 and DD2 just
                ' alternate on other values.
                Case AUX_P_STATES.LOOK_DD1
                    If N <= 4 Then 'End of message
                        Me.ParseState = AUX_P_STATES.FOUND_EOT
                    Else
                        Me.ParseState = AUX_P_STATES.LOOK_DD2
                    End If
                Case AUX_P_STATES.LOOK_DD2
                    If N <= 4 Then 'End of message
                        Me.ParseState = AUX_P_STATES.FOUND_EOT
                    Else
                        Me.ParseState = AUX_P_STATES.LOOK_DD1
                    End If
                ' The packet is printed when the byte after the terminator arrives, and that byte
                ' has already been stored, so it appears as the packet's last line.
                Case AUX_P_STATES.FOUND_EOT
                    PacketCount = PacketCount + 1
                    ' The text box is wiped before every tenth packet (10, 20, ...) so the output
                    ' stays short.
                    If PacketCount Mod 10 = 0 Then
                        RTB_Parser.Clear()
                    End If

                    DisplayAUXpacket(Message, MessLen)
                    Me.ParseState = AUX_P_STATES.LOOK_START
                    MessLen = 0
                    Message(0) = 0
                    If N = Asc(vbSOH) Then
                        Message(0) = Asc(vbSOH)
                        MessLen = 1
                        Me.ParseState = AUX_P_STATES.LOOK_FUNC
                    End If
                    Me.MessageCount.Text = PacketCount.ToString
            End Select
            If Me.ParseState = DisplayParser.AUX_P_STATES.FOUND_EOT Then
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes one line per byte: a two-digit position, the byte in two-digit hex, then a label;
    ''' only packets whose function byte is '1' get their fields decoded past index 2.
    ''' </summary>
    Public Sub DisplayAUXpacket(ByRef ba() As Byte, ByVal num As Integer)
        Dim linecount As Integer = 0
        Dim linedivs As Integer = 0
        Dim bytecount As Integer
        Dim line As String
        Dim i As Integer
        Dim B As Byte
        Dim RSSI As Integer
        Dim command As Byte
        Dim pmodtype As Byte
        Dim Data(2) As Int64
        Dim pserial As Int64

        If ba Is Nothing Then
            Exit Sub
        End If

        bytecount = ba.Count
        line = "AUXRF:" & vbCrLf
        RTB_Parser.AppendText(line)


        command = 0

        For i = 0 To num - 1
            B = CByte(ba(i))
            ' Right of the padded strings keeps two digits: position 1 gives "01", byte 5 gives
            ' "05".
            line = Microsoft.VisualBasic.Right("000" & (i + 1).ToString, 2) & " " & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Hex(B), 2) & " "
            If i = 0 Then
                line = line & "SOH"
            End If
            If i = 1 Then
                line = line & "Function: "
                command = B
                Select Case B
                    Case Asc("0")
                        line = line & "Command"
                    Case Asc("1")
                        line = line & "OTA Data Bytes"
                    Case Asc("2")
                        line = line & "Response/Async Message"
                    Case Else
                        line = line & "???"
                End Select
            End If
            If i = 2 Then
                line = line & "Command/Type Byte ='" & Microsoft.VisualBasic.Chr(B) & "'"
            End If
            If command = Asc("1") Then
                If i = 3 Then
                    line = line & "Protocol: "
                    pmodtype = B
                    Select Case B
                        Case Asc("E")
                            line = line & "EchoLink"
                        Case Asc("D")
                            line = line & "DSC"
                        Case Else
                            line = line & "???"
                    End Select
                End If
                If i = 4 Then
                    ' Only the low seven bits are used and shown as negative, so &HC5 gives &H45 =
                    ' 69 and RSSI=-69.
                    RSSI = -1 * (B And &H7F)

                    line = line & "RSSI=" & RSSI.ToString
                End If
                If i = 5 Then
                    line = line & " Module type: " & Convert.ToChar(B)
                End If
                If i = 6 Then
                    line = line & "Sig Quality=" & Convert.ToChar(B)
                End If
                ' From index 7 the odd bytes are markers and the even bytes are data; each even
                ' byte raises linedivs, so index 8 is field 1, 10 is field 2, up to 18 as field 6.
                If i >= 7 Then
                    If i Mod 2 = 0 Then
                        linedivs = linedivs + 1
                        line = line & " Data=" & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Hex(B), 2) & "h   " & B.ToString & "d"
                        '' EchoLink four bytes serial numbers
                        Select Case pmodtype
                            Case Asc("E")
                                Select Case linedivs
                                    Case 1
                                        line = line & "  { data len = " & B.ToString & " }"
                                    Case 2
                                        ' The upper five bits give the device and the low three
                                        ' bits are the serial's top part: &H31 gives device 6 and
                                        ' Data(0)=1.
                                        linecount = (B And &HFF) \ 8
                                        line = line & "  { device = " & linecount.ToString & " }"
                                        Data(0) = B And &H7
                                    Case 3
                                        Data(1) = B
                                    Case 4
                                        Data(2) = B
                                        ' With Data = 1, 2, 3 this is 65536 + 512 + 3 = 66051,
                                        ' shown as 10203h.
                                        pserial = Data(0) * 256 * 256 + Data(1) * 256 + Data(2)
                                        line = line & "  { Serial Number = " & pserial.ToString & "d " & Microsoft.VisualBasic.Hex(pserial) & "h }"
                                    Case 5
                                        ' Button and battery bits are decoded only for device 6;
                                        ' Exit Select leaves the field switch so " {}" is not
                                        ' added.
                                        If linecount = 6 Then
                                            line = line & "  { Button bits: " & (B And &HF).ToString
                                            If (B And 16) > 0 Then
                                                line = line & "  ,Low Battery"
                                            Else
                                                line = line & "  ,Battery OK"
                                            End If
                                            line = line & " }"
                                            Exit Select
                                        End If
                                        line = line & " {}"
                                    Case 6
                                        line = line & "  { CRC = " & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Hex(B), 2) & "h }"
                                End Select
                            Case Asc("D")
                                Select Case linedivs
                                    Case 1
                                        line = line & "  { data 1:6 = " & Microsoft.VisualBasic.Hex(B).ToString & "h }"
                                    Case 2
                                        ' DSC splits the byte into nibbles: the high one is the
                                        ' device, the low one the serial's top part.
                                        linecount = B \ 16
                                        line = line & "  { device = " & linecount.ToString & " }"
                                        Data(0) = B And &HF
                                    Case 3
                                        Data(1) = B
                                    Case 4
                                        Data(2) = B
                                    Case 5
                                        Dim d3 As Int64 = B
                                        ' Four bytes form the serial, the first weighted by 2^24,
                                        ' so 1, 2, 3, 4 gives 16909060 = 1020304h.
                                        pserial = Data(0) * 256 * 256 * 256 + Data(1) * 256 * 256 + Data(2) * 256 + d3
                                        line = line & "  { Serial Number = " & pserial.ToString & "d " & Microsoft.VisualBasic.Hex(pserial) & "h }"
                                    Case 6
                                        line = line & "  { CRC = " & Microsoft.VisualBasic.Right("00" & Microsoft.VisualBasic.Hex(B), 2) & "h }"
                                End Select
                        End Select
                    Else
                        ' A marker byte of 5 or less is printed as the end of the message; larger
                        ' ones are shown as a character.
                        If B > 5 Then
                            line = line & "  " & Microsoft.VisualBasic.Chr(B) & " bits"
                        Else
                            line = line & " End of Message . . . . . . . . . . ."
                        End If
                    End If
                End If
            End If
            line = line & vbCrLf
            RTB_Parser.AppendText(line)
        Next
        RTB_Parser.Refresh()
        ' The title shows the running byte total from AddText, including bytes of every protocol.
        Me.Text = "AUX RF    bytes:" & Me.CharCount.ToString
    End Sub

    Private Sub Button1_Click(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        RTB_Parser.Clear()
    End Sub

    Private Sub PauseButton_Click(sender As System.Object, e As System.EventArgs) Handles PauseButton.Click
        If paused = False Then
            Me.PauseButton.Text = "UN-PAUSE"
            paused = True
        Else
            Me.PauseButton.Text = "Pause"
            paused = False
        End If
    End Sub

    Private Sub RTB_Parser_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles RTB_Parser.KeyPress
        Dim C As Char = e.KeyChar
        ' Upper-casing makes p and c work as well; Handled stops the letter being typed into the
        ' text box.
        Select Case C.ToString.ToUpper
            Case "P"
                If paused = False Then
                    Me.PauseButton.Text = "UN-PAUSE"
                    paused = True
                Else
                    Me.PauseButton.Text = "Pause"
                    paused = False
                End If
                e.Handled = True
            Case "C"
                RTB_Parser.Clear()
                e.Handled = True
        End Select
    End Sub

    Private Sub RTB_Parser_TextChanged(sender As Object, e As System.EventArgs) Handles RTB_Parser.TextChanged
    End Sub


    ''' <summary>
    ''' Builds its window lazily, so the first byte creates it.
    ''' </summary>
    Private Sub ParseExternalBattery(ByVal B As Byte)
        ''This will write the challenge string to the device
        If Me.ExternalBatteryBuffer Is Nothing Then ExternalBatteryBuffer = New System.Text.StringBuilder
        ' The ASCII encoding turns bytes above 127 into '?', so such bytes can never be part of a
        ' match.
        Me.ExternalBatteryBuffer.Append(System.Text.Encoding.ASCII.GetString(New Byte() {B}))
        ' Trimming from the front keeps only the last prompt-length characters, so the prompt is
        ' found whatever came before it.
        While Me.ExternalBatteryBuffer.Length > BatteryTestEntryPrompt.Length
            Me.ExternalBatteryBuffer.Remove(0, 1)
        End While
        ' On a match the reply is sent and the window restarted, so the same prompt is answered
        ' once; otherwise only the newest character is echoed.
        If Me.ExternalBatteryBuffer.ToString = BatteryTestEntryPrompt Then
            My.Forms.Manager.MyCommPipe.Write(BatteryTestEntryString)
            Me.RTB_Parser.AppendText("Performed External Battery Handshake")
            Me.ExternalBatteryBuffer = New System.Text.StringBuilder
        Else
            ''This is part of it
            Me.RTB_Parser.AppendText(Me.ExternalBatteryBuffer(Me.ExternalBatteryBuffer.Length - 1))
        End If
    End Sub

    Private Sub parseSelectComboBox_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles parseSelectComboBox.SelectedIndexChanged
        ' Picking an entry switches decoders at once; the AUX-RF parse state is not reset on the
        ' switch.
        ParserProtocol = Me.parseSelectComboBox.SelectedItem
    End Sub

End Class
