' UI-level tests of the Manager's tool windows, plus two decoders exercised on their own. Most
' tests open a RadioHarness link, discover or read the radio, drive a tool window through its
' controls, and then check what the harness logged, using Taken. Taken filters the log for lines
' of the form "  > CMD value" and returns the values in the order they were sent, so sweeps and
' writes can be asserted as sequences. Waits go through RadioHarness.Pump with a condition,
' usually CurrentOperation returning to 0 with command queue 1 empty, which marks the end of
' queued radio traffic. The DSC parser test and the POCSAG test build their own objects and feed
' data in directly, without a link.
Imports System.Reflection

''' <summary>Band scope, tech table, display parser, DART test, setting compare, paging, POCSAG.</summary>
Public Class ToolsTests

    ''' <summary>Discover and read all settings, as a user does before the band scope or a write.</summary>
    Private Shared Sub ReadRadio(ByVal link As RadioHarness)
        ' Discover must succeed before Read. The read counts as done once CurrentOperation is back
        ' at 0 and queue 1 holds no entry, within a limit of 30.
        Assert.True(link.Discover())
        link.Form.ReadButton.PerformClick()
        Assert.True(RadioHarness.Pump(Function() CurrentOperation = 0 AndAlso Not CommandQueue(1).EntryInQueue, 30))
    End Sub

    ''' <summary>What the stand-in took after the program wrote "CMD ...", in order.</summary>
    Private Shared Function Taken(ByVal link As RadioHarness, ByVal command As String) As List(Of String)
        SyncLock link.Log
            ' The prefix is "  > " (4 characters), then the command, then a space, so it is 5 plus
            ' the command's length long. For example, "  > ATFR 151.575" becomes "151.575". The
            ' log is read under its lock so it is not read while it is being appended to.
            Return link.Log.Where(Function(l) l.StartsWith("  > " & command & " ")).Select(Function(l) l.Substring(5 + command.Length).Trim).ToList
        End SyncLock
    End Function

    ''' <summary>A click on a grid cell's content, as the grid raises it.</summary>
    Private Shared Sub ClickCell(ByVal grid As DataGridView, ByVal column As Integer, ByVal row As Integer)
        ' OnCellContentClick is protected, so it is invoked through reflection. This raises
        ' CellContentClick for the given column and row, as a click on the cell's content would.
        GetType(DataGridView).GetMethod("OnCellContentClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(column, row)})
    End Sub

    Private Shared Sub Connect(ByVal link As RadioHarness)
        ' Going online without Discover is enough for the tools that only need an open link.
        link.Form.OnLineButton.PerformClick()
        Assert.True(RadioHarness.Pump(Function() link.Form.MyCommPipe.Connected))
    End Sub

    <Fact>
    Public Sub BandScopeSweepsAroundTheChannelDrawsTheRssiAndExitRestoresTheFrequency()
        Using link As New RadioHarness("--carrier 151.575")
            ReadRadio(link)
            ' The answer is primed before the click, so the dialog the band scope button raises
            ' gets OK.
            RadioHarness.AnswerDialog("OK")
            link.Form.BandScopeButton.PerformClick()
            Dim scope As Spectrum = RadioManager.My.MyProject.Forms.Spectrum
            ' The centre field shows channel 1's frequency, 151.625, rather than the carrier's.
            Assert.Equal("151.625", scope.CenterFreq.Text)
            scope.Button1.PerformClick()
            ' 7 steps over a 100 kHz span around channel 1; the stand-in's carrier sits on the first.
            Dim sweep As String() = {"151.575", "151.592", "151.608", "151.625", "151.642", "151.658", "151.675"}
            ' More than 7 ATFR values means the first sweep is complete. The 7 points are 100/6
            ' kHz apart: 151.575 plus 0.016667 gives 151.591667, shown as 151.592, and the fourth
            ' point is the centre, 151.625.
            Assert.True(RadioHarness.Pump(Function() Taken(link, "ATFR").Count > 7, 20))
            Assert.Equal(sweep, Taken(link, "ATFR").Take(7))
            ' The marker label shows the carrier's step, 151.575, with the level to one decimal
            ' place.
            Assert.Equal("151.575MHz (-50.0dBm)", scope.MarkerLabel.Text)
            scope.ExitButton.PerformClick()
            Assert.False(scope.Visible)
            ' After Exit, the last ATFR sent must be the centre frequency, so the radio ends up
            ' back on channel 1 once the queue drains.
            Assert.True(RadioHarness.Pump(Function() Taken(link, "ATFR").Last = "151.625" AndAlso Not CommandQueue(1).EntryInQueue))
        End Using
    End Sub

    <Fact>
    Public Sub BandScopeInChannelModeShowsEachChannelsFrequency()
        Using link As New RadioHarness()
            ReadRadio(link)
            RadioHarness.AnswerDialog("OK")
            link.Form.BandScopeButton.PerformClick()
            Dim scope As Spectrum = RadioManager.My.MyProject.Forms.Spectrum
            scope.Channelized.Checked = True
            ' A scope left sweeping when it was last closed still shows Stop: stopped first.
            If scope.Button1.Text = "Stop" Then scope.Button1.PerformClick()
            scope.Button1.PerformClick()
            ' Slot 0 is channel 1; its frequency comes from the radio's ATFR reply.
            Assert.True(RadioHarness.Pump(Function() scope.MarkerLabel.Text.StartsWith("151.625MHz"), 20))
            scope.ExitButton.PerformClick()
        End Using
    End Sub

    <Fact>
    Public Sub TechTableSendsParameterAndValueAndSavesTheTableThatLoadReadsBack()
        ' The file is removed before and after the test, so the reload below can only see the
        ' table this test saved.
        File.Delete("DataGridSettings.xml")
        Using link As New RadioHarness()
            Assert.True(link.Discover())
            link.Form.TechTableToolStripMenuItem.PerformClick()
            Dim table As TechTable = RadioManager.My.MyProject.Forms.TechTable
            table.ValuesGrid.Rows.Add("ATMY", "1234")
            ' A click on column 2 of row 0 sends that row's parameter and value, which are logged
            ' as "  > ATMY 1234".
            ClickCell(table.ValuesGrid, 2, 0)
            Assert.True(RadioHarness.Pump(Function() Taken(link, "ATMY").Contains("1234")))
            table.BUT_Save.PerformClick()
            table.Close()
            ' Close disposed the old window, so this is a new default instance. Row 0 holding ATMY
            ' and 1234 shows that its load read the saved file.
            link.Form.TechTableToolStripMenuItem.PerformClick()
            table = RadioManager.My.MyProject.Forms.TechTable
            Assert.Equal({"ATMY", "1234"}, {table.ValuesGrid.Rows(0).Cells(0).Value, table.ValuesGrid.Rows(0).Cells(1).Value})
            table.Close()
        End Using
        File.Delete("DataGridSettings.xml")
    End Sub

    <Fact>
    Public Sub TechTableExpandsTheEscapesOfAnAsciiRow()
        Using link As New RadioHarness()
            Assert.True(link.Discover())
            Dim table As TechTable = RadioManager.My.MyProject.Forms.TechTable
            table.Show()
            ' Rows.Add returns the new row's index, which is used directly as the clicked row.
            ' 0x41 must become the character A and the B stays as typed, so the value logged after
            ' ATMY contains "AB". Taken trims the value, so any trailing whitespace from the \r
            ' escape is not compared.
            ClickCell(table.ValuesGrid, 2, table.ValuesGrid.Rows.Add("ASCII", "ATMY 0x41B\r"))
            Assert.True(RadioHarness.Pump(Function() Taken(link, "ATMY").Contains("AB")))
            table.Close()
        End Using
    End Sub

    <Fact>
    Public Sub DisplayParserDecodesTheRadiosAuxRfPacket()
        Using link As New RadioHarness("--aux-rf 0.5")
            Connect(link)
            link.Form.DisplayParserTSMI.PerformClick()
            Dim parser As DisplayParser = link.Form.MyDisplayParser
            ' MessageCount reaching "1" marks the first decoded packet.
            Assert.True(RadioHarness.Pump(Function() parser.MessageCount.Text = "1"))
            ' Channel 1 hears the carrier 15 kHz off at -64 dBm; the serial is ATSL 1804517 mod 2^19.
            Assert.Contains("RSSI=-64", parser.RTB_Parser.Text)
            Assert.Contains("{ device = 6 }", parser.RTB_Parser.Text)
            ' Worked value: 2^19 is 524288, and 1804517 minus 3 times 524288 is 231653, which is
            ' printed both in decimal and as 388E5 in hex.
            Assert.Contains("{ Serial Number = 231653d 388E5h }", parser.RTB_Parser.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DisplayParserDecodesADscPacketOnceItsTerminatorIsFollowed()
        ' AddText takes one byte at a time, as the bytes would arrive from a link.
        Dim parser As New DisplayParser
        parser.Show()
        ' SOH, OTA data, type, DSC, RSSI, module, quality, then marker/data pairs: length, device 6
        ' with the serial's top nibble 1, serial bytes 22 33 44, CRC; then EOT.
        Dim packet As Byte() = {1, AscW("1"), AscW("R"), AscW("D"), &HC5, AscW("P"), AscW("7"), AscW("8"), &H16, AscW("8"), &H61,
                                AscW("8"), &H22, AscW("8"), &H33, AscW("8"), &H44, AscW("8"), &H55, 4}
        For Each b As Byte In packet
            parser.AddText(b)
        Next
        ' The packet is shown when the byte after its terminator arrives.
        Assert.Equal("", parser.RTB_Parser.Text)
        parser.AddText(13)
        Assert.Contains("RSSI=-69", parser.RTB_Parser.Text)
        Assert.Contains("{ device = 6 }", parser.RTB_Parser.Text)
        ' The 0x61 byte holds device 6 in its high nibble and serial nibble 1 in its low nibble.
        ' Together with the bytes 22 33 44 this gives 0x1223344, which is 19018564.
        Assert.Contains("{ Serial Number = 19018564d 1223344h }", parser.RTB_Parser.Text)
        ' Back to back, the second packet's SOH shows the first and starts the second.
        parser.AddText(10)
        For Each b As Byte In packet.Concat(packet)
            parser.AddText(b)
        Next
        parser.AddText(13)
        ' One packet was shown earlier, the pair's second SOH shows the next one, and the closing
        ' 13 shows the last one, giving 3.
        Assert.Equal("3", parser.MessageCount.Text)
        parser.Dispose()
    End Sub

    <Fact>
    Public Sub DartTestConnectsToTheTowerAndShowsItsBeacon()
        Using link As New RadioHarness()
            Connect(link)
            link.Form.DARTTestToolStripMenuItem.PerformClick()
            ' The window is reached through the shared Manager.m_DartTestForm field, not through a
            ' default instance.
            Dim dart As DARTTestForm = Manager.m_DartTestForm
            dart.UplinkTextBox.Text = "12"
            dart.DownlinkTextBox.Text = "47"
            dart.ConnectButton.PerformClick()
            ' The status must read Connected and the base station ID 1 at the same time before the
            ' RSSI label is read.
            Assert.True(RadioHarness.Pump(Function() dart.TestStatusLabel.Text = "Connected" AndAlso dart.BSIDStatusLabel.Text = "1"))
            Assert.Equal("-67dBm", dart.DownlinkRSSIStatusLabel.Text)
            ' Exactly one atfc command is sent, and its value carries the uplink 12 and downlink
            ' 47 typed above.
            Assert.Equal({"1 12 47 0 0 0"}, Taken(link, "atfc"))
            dart.Close()
            ' Reopening after Close must give a visible window again.
            link.Form.DARTTestToolStripMenuItem.PerformClick()
            Assert.True(Manager.m_DartTestForm.Visible)
            Manager.m_DartTestForm.Close()
        End Using
    End Sub

    <Fact>
    Public Sub SettingCompareListsTheSettingsOfASavedSetup()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath, "ToolsTests.rdax")
        File.Delete(path)
        Using link As New RadioHarness()
            ReadRadio(link)
            ' The Save answer is primed before ToolStripMenuItem3 is clicked, so the settings just
            ' read are saved to the temp path.
            RadioHarness.AnswerDialog("Save", path)
            link.Form.ToolStripMenuItem3.PerformClick()
            link.Form.SettingComparisonMenuItem.PerformClick()
            Dim window As SettingCompare = Application.OpenForms.OfType(Of SettingCompare).Single
            ' The same file is loaded twice, each time with its own primed Open answer. The grid
            ' must still hold one SerialNumber row, which Single enforces.
            RadioHarness.AnswerDialog("Open", path)
            window.loadFileSettingsButton.PerformClick()
            RadioHarness.AnswerDialog("Open", path)
            window.loadFileSettingsButton.PerformClick()
            Dim rows = window.settingCompareGridView.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow)
            Dim serial As DataGridViewRow = rows.Single(Function(r) r.Cells("settingName").Value = "SerialNumber")
            ' The file column holds the serial number read from the radio, 1804517.
            Assert.Equal("1804517", serial.Cells("fileSetting").Value)
            window.Close()
            link.Form.SettingComparisonMenuItem.PerformClick()
            Assert.True(Application.OpenForms.OfType(Of SettingCompare).Single.Visible)
            Application.OpenForms.OfType(Of SettingCompare).Single.Close()
        End Using
        File.Delete(path)
    End Sub

    <Fact>
    Public Sub PagingControlsTickUpdatePagingAndWriteSendsThePagingSettings()
        Using link As New RadioHarness("--model RV-M8T")
            ReadRadio(link)
            Dim f As Manager = link.Form
            ' Selecting the Others tab and running DoEvents shows the paging controls before they
            ' are changed.
            f.TC_Interaction.SelectedTab = f.TP_Others
            Application.DoEvents()
            Dim touches As New List(Of Action) From {
                Sub() f.MTB_PgCC1.Text = "279002",
                Sub() f.MTB_PgCC2.Text = "12345",
                Sub() f.CB_PgRate.SelectedIndex = (f.CB_PgRate.SelectedIndex + 1) Mod f.CB_PgRate.Items.Count,
                Sub() f.CB_PgDataFormat.SelectedIndex = (f.CB_PgDataFormat.SelectedIndex + 1) Mod f.CB_PgDataFormat.Items.Count,
                Sub() f.RB_PgPMoff.Checked = Not f.RB_PgPMoff.Checked}
            For Each touch As Action In touches
                ' Each touch starts from unchecked, so every single control must set UpdatePaging
                ' by itself. The rate and format touches step to the next index and wrap to 0
                ' after the last item.
                f.UpdatePaging.Checked = False
                touch()
                Assert.True(f.UpdatePaging.Checked)
            Next
            Assert.True(RadioHarness.Pump(Function() f.WriteButton.Enabled))
            f.WriteButton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() CurrentOperation = 0 AndAlso Not CommandQueue(1).EntryInQueue))
            ' With UpdatePaging set, the write sends each paging setting once: the two typed codes
            ' as given, and one DF, one PR and one PM.
            Assert.Equal({"279002"}, Taken(link, "CC1"))
            Assert.Equal({"12345"}, Taken(link, "CC2"))
            Assert.Single(Taken(link, "DF"))
            Assert.Single(Taken(link, "PR"))
            Assert.Single(Taken(link, "PM"))
        End Using
    End Sub

    <Fact>
    Public Sub PocsagBatchHoldsSyncIdleAndBchCodewordsWithTheAddressInItsFrame()
        Dim pager As New POCSAG
        ' Address 1234565 with the alphanumeric message "HI". BuildBeep fills BitStream with the
        ' batch.
        pager.TransmitPage = New POCSAG.Pocsag With {.Code = "1234565", .Message = "HI", .Type = POCSAG.TypeAlpha}
        pager.BuildBeep()
        ' 17 codewords: the sync word, then 8 frames of 2 words each.
        Dim words(16) As UInteger
        For n As Integer = 0 To 16
            For b As Integer = 1 To 32
                ' BitStream is read from index 1 here, so word n takes bits 32n+1 to 32n+32, most
                ' significant bit first.
                words(n) = (words(n) << 1) Or CUInt(pager.BitStream(32 * n + b))
            Next
            ' Even parity over the word, and its top 31 bits divisible by x^10+x^9+x^8+x^6+x^5+x^3+1.
            Assert.Equal(0, Convert.ToString(CLng(words(n)), 2).Count(Function(c) c = "1"c) Mod 2)
            ' The parity bit is dropped, and the top 31 bits are long-divided by 0x769. A zero
            ' remainder means the 10 BCH check bits match.
            Dim r As UInteger = words(n) >> 1
            For bit As Integer = 30 To 10 Step -1
                If ((r >> bit) And 1UI) = 1UI Then r = r Xor (&H769UI << (bit - 10))
            Next
            Assert.Equal(0UI, r)
        Next
        ' Word 0 must be the POCSAG frame sync codeword.
        Assert.Equal(&H7CD215D8UI, words(0))
        ' 1234565 And 7 = 5: frame 5, whose first codeword is word 11. Flag 0, address bits 20-3, function 3.
        Assert.Equal(((1234565UI >> 3) << 13) Or (3UI << 11), words(11) And &HFFFFF800UI)
        ' The message follows in word 12: flag 1, then 7-bit characters, least significant bit first.
        Assert.Equal(1UI, words(12) >> 31)
        Dim text As String = ""
        For c As Integer = 0 To 1
            Dim code As Integer = 0
            For b As Integer = 0 To 6
                ' Character c's bit b sits at position 30-7c-b, so 'H' fills bits 30 to 24 and 'I'
                ' fills bits 23 to 17, each starting from its least significant bit.
                code = code Or CInt((words(12) >> (30 - 7 * c - b)) And 1UI) << b
            Next
            text &= ChrW(code)
        Next
        Assert.Equal("HI", text)
        For Each n As Integer In {1, 2, 3, 4, 5, 6, 7, 8, 9, 10, 13, 14, 15, 16}
            ' Every other codeword is the POCSAG idle word, so the message fits in one word and
            ' every frame except frame 5 is empty.
            Assert.Equal(&H7A89C197UI, words(n))
        Next
    End Sub

End Class
