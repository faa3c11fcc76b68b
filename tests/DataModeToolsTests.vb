Imports System.Reflection
Imports OfficeOpenXml

''' <summary>
''' The terminal and data-mode tools, each opened from the main window, over a TCP client link to
''' the stand-in radio, which loops data back outside command mode.
''' </summary>
Public Class DataModeToolsTests

    ''' <summary>Joins the stand-in as OnLineButton does and waits for data mode.</summary>
    Private Shared Function Online() As RadioHarness
        Dim link As New RadioHarness()
        link.Form.OnLineButton.PerformClick()
        RadioHarness.Pump(Function() ComState = csSTATE.COMOPEN_BUT_OFFLINE)
        Return link
    End Function

    ''' <summary>Raises a control's event as the key press, drop or click on it would.</summary>
    Private Shared Sub Raise(ByVal ctl As Control, ByVal name As String, ByVal e As EventArgs)
        ctl.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(ctl, {e})
    End Sub

    ''' <summary>How many dialogs Answer has closed.</summary>
    Private Shared Answered As Integer

    ''' <summary>Answers each modal dialog that opens (colour, file, message) as its button would.</summary>
    Private Shared Function Answer(ByVal result As DialogResult) As Timer
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each d In Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal).ToList
                                   Answered += 1
                                   d.DialogResult = result
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    <Fact>
    Public Sub TerminalSendsKeysButtonsAndPasteAndBothWindowsShowTheEcho()
        MyTerminal = Nothing    ' as at a program start, Manager_Load makes it on this run's pipe
        Using link = Online(), dialogs = Answer(DialogResult.OK)
            Dim f = link.Form
            For Each c In "hi" & vbCr
                Raise(f.TerminalWindow, "OnKeyPress", New KeyPressEventArgs(c))
            Next
            f.BUT_RR.PerformClick()
            Clipboard.SetText("pasted")
            f.BUT_TM_Paste.PerformClick()
            f.CommTerminalWindowToolStripMenuItem.PerformClick()
            Raise(MyTerminal.Terminal, "OnKeyPress", New KeyPressEventArgs("Z"c))
            f.BackgroundToolStripMenuItem.PerformClick()
            Assert.True(RadioHarness.Pump(Function() f.TerminalWindow.Text.EndsWith("pastedZ") And
                                              MyTerminal.Terminal.ShellTextBackColor.ToArgb = Color.Black.ToArgb))
            Assert.Equal("hi" & vbCrLf & "RR" & vbCrLf & "pastedZ", f.TerminalWindow.Text)
            Assert.EndsWith(f.TerminalWindow.Text, MyTerminal.Terminal.Text)
            Assert.True(MyTerminal.Visible)
            Assert.Equal(Color.Black.ToArgb, f.TerminalWindow.ShellTextBackColor.ToArgb)
            f.Button5.PerformClick()
            Assert.Equal("", f.TerminalWindow.Text)
        End Using
    End Sub

    ''' <summary>Each line goes out with CR LF, so the radio runs the commands in the file.</summary>
    <Fact>
    Public Sub FileDroppedOnTheTerminalIsSentToTheRadio()
        Dim path As String = IO.Path.GetTempFileName
        IO.File.WriteAllText(path, "line one" & vbCrLf & "line two" & vbCrLf & "+++" & vbCrLf & "ATSL" & vbCrLf & "EXIT" & vbCrLf)
        Using link = Online()
            Dim drop As New DataObject(DataFormats.FileDrop, New String() {path})
            Raise(link.Form.TerminalWindow, "OnDragDrop", New DragEventArgs(drop, 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy))
            Dim sender As FileTransmit = Application.OpenForms.OfType(Of FileTransmit).Single
            sender.sendButton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() link.Log.ToArray().Contains("  > EXIT")))
            Assert.Contains("  > ATSL", link.Log.ToArray())
            Assert.StartsWith("line one" & vbCrLf & "line two" & vbCrLf & "RV-M7", link.Form.TerminalWindow.Text)
            sender.Close()
        End Using
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub WmxFrameComesBackToTheGridIdListBinaryViewerAndErrors()
        Using link = Online()
            link.Form.WMXMenuItem.PerformClick()
            Dim w As WMXform = Manager.myWMXform
            w.TextBox1.Text = "hello"
            w.SourceIDBox.Text = "12"
            w.BinaryDebugCheck.Checked = True
            RadioHarness.Pump(Function() w.SendButton.Enabled)
            w.SendButton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() "12".Equals(w.RxMessageView.Rows(0).Cells("Source").Value)))
            Assert.Equal("hello", w.RxMessageView.Rows(0).Cells("Data").Value)
            Assert.Equal(5, w.RxMessageView.Rows(0).Cells("Count").Value)
            Raise(w.GroupBox1, "OnMouseDoubleClick", New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0))
            Dim ids As DataGridView = Application.OpenForms.OfType(Of IDlist).Single.DataGridView1
            Assert.Contains(ids.Rows.Cast(Of DataGridViewRow), Function(r) "0012".Equals(r.Cells("ID").Value))
            Assert.Contains(MySerialViewer.DataGridViewRX.Rows(1).Cells.Cast(Of DataGridViewCell), Function(c) "0x4".Equals(c.Value))
            Dim errors As String = w.ErrCount.Text
            link.Form.MyCommPipe.Write(Chr(1) & "@1234567890123")
            RadioHarness.Pump(Function() w.ErrCount.Text <> errors)
            w.Button3.PerformClick()
            Assert.Contains("Dest ID too long", Manager.MyTextViewer.RichTextBox1.Text)
            ' With AES on, the text goes out as one encrypted block of 16, as the TCP link carries
            ' it (Latin-1); with it off, or on SCR (done by the radio), as typed.
            Dim crypto As FeatureSetting = CurrentRadio.Crypto
            Dim latin As Text.Encoding = Text.Encoding.GetEncoding(28591)
            Dim block() As Char = ("hello" & New String(Chr(0), 11)).ToCharArray
            CryptoSubs.Encryptme(block)
            For Each value As String In {"1", "0", "2"}
                CurrentRadio.Crypto = New FeatureSetting("", value, True)
                w.RxMessageView.Rows.Clear()
                w.SendButton.PerformClick()
                Assert.True(RadioHarness.Pump(Function() w.RxMessageView.Rows.Count > 0 AndAlso w.RxMessageView.Rows(0).Cells("Data").Value IsNot Nothing), value)
                Assert.Equal(If(value = "1", latin.GetString(latin.GetBytes(block)), "hello"), w.RxMessageView.Rows(0).Cells("Data").Value)
            Next
            CurrentRadio.Crypto = crypto
            ' A frame too long to build is reported, not dropped without a word.
            w.TextBox1.Text = New String("x"c, 1200)
            Answered = 0
            Using dialogs = Answer(DialogResult.OK)
                w.SendButton.PerformClick()
            End Using
            Assert.Equal(1, Answered)
        End Using
    End Sub

    ''' <summary>
    ''' Send and Auto Send write the frame up to and including its EOT, and no more; the Binary Test
    ''' text (F2 in the data box), bytes from 0x80 up among them, goes out over TCP byte for byte and
    ''' comes back from the radio's loopback as it was.
    ''' </summary>
    <Fact>
    Public Sub WmxSendAndAutoSendWriteTheFrameByteForByteUpToItsEot()
        Using link = Online()
            link.Form.WMXMenuItem.PerformClick()
            Dim w As WMXform = Manager.myWMXform
            Dim client As TelnetClient = link.Form.MyCommPipe.MyTelnetClient
            Raise(w.TextBox1, "OnKeyDown", New KeyEventArgs(Keys.F2))
            Dim sent As String = w.TextBox1.Text
            w.RxMessageView.Rows.Clear()
            RadioHarness.Pump(Function() w.SendButton.Enabled)
            w.SendButton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() w.RxMessageView.Rows(0).Cells("Data").Value IsNot Nothing))
            Assert.Equal(sent, w.RxMessageView.Rows(0).Cells("Data").Value)
            Assert.EndsWith(Chr(16) & Chr(3) & Chr(4), client.DataOut, StringComparison.Ordinal)
            client.DataOut = Nothing
            w.AutoInterval.Value = 100
            w.StartAuto.PerformClick()
            Assert.True(RadioHarness.Pump(Function() client.DataOut IsNot Nothing))
            w.StartAuto.PerformClick()
            Assert.EndsWith(Chr(16) & Chr(3) & Chr(4), client.DataOut, StringComparison.Ordinal)
        End Using
    End Sub

    ''' <summary>
    ''' A log as the Logger writes it: the frame is listed with the time of the stamp before it, and
    ''' each load saves the list to test.xlsx; the second load reopens that file.
    ''' </summary>
    <Fact>
    Public Sub WmxLoadFromLogTwiceExportsBothToExcel()
        Dim log As String = IO.Path.GetTempFileName
        IO.File.WriteAllText(log, vbCrLf & ">>TIME 1/2/2026 10:20:30.5<<" & vbCrLf & Chr(1) & "@0!56" & Chr(2) & "logged" & Chr(16) & Chr(3) & Chr(4))
        Dim desktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Dim xlsx As String = desktop + "\test.xlsx"    ' the name the program saves to
        IO.Directory.CreateDirectory(desktop)
        IO.File.Delete(xlsx)
        Using link As New RadioHarness(), dialogs = Answer(DialogResult.Cancel)
            link.Form.WMXMenuItem.PerformClick()
            Dim w As WMXform = Manager.myWMXform
            GetType(WMXform).GetField("dialog", BindingFlags.NonPublic Or BindingFlags.Instance).SetValue(w, New OpenFileDialog With {.FileName = log})
            w.wmxLoadLog.PerformClick()
            w.wmxLoadLog.PerformClick()
            Assert.Equal("1/2/2026 10:20:30.5", w.RxMessageView.Rows(0).Cells("Time").Value)
        End Using
        Using book As New ExcelPackage(New IO.FileInfo(xlsx))
            Dim sheet As ExcelWorksheet = book.Workbook.Worksheets("Log")
            Dim rows = Enumerable.Range(2, sheet.Dimension.End.Row - 1).Where(Function(r) "56".Equals(sheet.Cells(r, 3).Value))
            Assert.Equal({"logged", "logged"}, rows.Select(Function(r) sheet.Cells(r, 5).Value))
        End Using
        IO.File.Delete(xlsx)
        IO.File.Delete(log)
    End Sub

    <Fact>
    Public Sub BertPacketsReturnAndAreCountedWithoutErrors()
        Using link = Online()
            link.Form.BERTToolStripMenuItem.PerformClick()
            Dim b As BERT = link.Form.MyBERT
            b.UD_Interval.Value = 100
            b.B_StartStop.PerformClick()
            Assert.True(RadioHarness.Pump(Function() b.Count_RXOKpackets >= 5))
            b.B_StartStop.PerformClick()
            RadioHarness.Pump(Function() b.Count_RXOKpackets = b.Count_TXpackets, 2)
            Assert.Equal(b.Count_TXpackets, b.Count_RXOKpackets)
            Assert.Equal("0", b.TB_ErrPacketCount.Text)
        End Using
    End Sub

    <Fact>
    Public Sub LoggerWritesReceivedBytesWithTimeStampsIntoTheDocumentsFolder()
        Using link = Online()
            link.Form.LogFileManagerToolStripMenuItem.PerformClick()
            Dim logger As Logger = Manager.MyLogger
            Dim file As String = logger.TB_LogFileName.Text
            Assert.StartsWith(My.Computer.FileSystem.SpecialDirectories.MyDocuments, file)
            Dim before As Integer = If(IO.File.Exists(file), IO.File.ReadAllText(file).Length, 0)
            logger.CB_InsertTimestamp.Checked = True
            logger.BUT_StartLog.PerformClick()
            link.Form.BUT_RR.PerformClick()
            Assert.True(RadioHarness.Pump(Function() logger.BytesLogged >= 3))
            logger.BUT_StartLog.PerformClick()
            Assert.Matches("^\r\n}}STARTLOGGING{{\r\n\r\n>>TIME .+<<\r\nRR\r$", IO.File.ReadAllText(file).Substring(before))
        End Using
    End Sub

    ''' <summary>The log file and time-stamp options chosen and started with are there at the next start.</summary>
    <Fact>
    Public Sub LoggerKeepsTheChosenFileAndTimeStampsForTheNextStart()
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        form.LogFileManagerToolStripMenuItem.PerformClick()
        Dim file As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments & "\chosen.log"
        Manager.MyLogger.TB_LogFileName.Text = file
        Manager.MyLogger.CB_InsertTimestamp.Checked = True
        Manager.MyLogger.UD_StampInterval.Value = 42
        Manager.MyLogger.BUT_StartLog.PerformClick()
        Manager.MyLogger.BUT_StartLog.PerformClick()
        Manager.MyLogger.Dispose()
        Manager.MyLogger = Nothing    ' as at the next start
        form.LogFileManagerToolStripMenuItem.PerformClick()
        Assert.Equal(file, Manager.MyLogger.TB_LogFileName.Text)
        Assert.True(Manager.MyLogger.CB_InsertTimestamp.Checked)
        Assert.Equal(42, Manager.MyLogger.UD_StampInterval.Value)
        ' A file in a folder not made yet: Start makes the folder and the file.
        Dim fresh As String = IO.Path.Combine(IO.Path.GetTempPath, Guid.NewGuid.ToString, "x.log")
        Manager.MyLogger.TB_LogFileName.Text = fresh
        Manager.MyLogger.BUT_StartLog.PerformClick()
        Manager.MyLogger.BUT_StartLog.PerformClick()
        Assert.True(IO.File.Exists(fresh))
        IO.Directory.Delete(IO.Path.GetDirectoryName(fresh), True)
        IO.File.Delete(Manager.MyLogger.MySettingsFileName)
        IO.File.Delete(file)
        Manager.MyLogger.Dispose()
        Manager.MyLogger = Nothing
        form.Close()
    End Sub

    Private Received As New List(Of WMXform.WMSpacket)
    Private Sub Got(ByRef packet As WMXform.WMSpacket, ByRef data As String)
        Received.Add(packet)
    End Sub

    ''' <summary>
    ''' After a frame whose destination is too long, the next frame is read field by field: the
    ''' source after "!", the sequence after "#", the RSSI after "$", and the data with its escapes
    ''' (FF n for FF-n, DLE followed by anything but ETX kept as data).
    ''' </summary>
    <Fact>
    Public Sub WmxFramesAreReadFieldByFieldWithTheirEscapes()
        Dim w As New WMXform
        AddHandler w.WMXReceived, AddressOf Got
        w.WMXdataStream(Chr(1) & "@1234567890123")
        w.WMXdataStream(Chr(1) & "@34!12#7$85" & Chr(2) & "A" & Chr(255) & Chr(252) & "B" & Chr(16) & "C" & Chr(16) & Chr(3) & Chr(4))
        Dim p As WMXform.WMSpacket = Received.Single
        Assert.Equal("12", p.Source)
        Assert.Equal({7, -85, &H40}, {p.Sequence, p.RSSI, CInt(p.ControlByte)})
        Assert.Equal("A" & Chr(3) & "B" & Chr(16) & "C", New String(CType(p.DataBytes, Char())))
        ' The filter's IDs are hexadecimal, as the sources are.
        w.CB_Filter.Checked = True
        w.FirstID.Text = "0010"
        w.LastID.Text = "001F"
        For Each source As String In {"1A", "20"}
            w.WMXdataStream(Chr(1) & "@34!" & source & Chr(2) & "A" & Chr(16) & Chr(3) & Chr(4))
        Next
        Assert.Equal({"1A", "12"}, w.RxMessageView.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) r.Cells("Source").Value))
        ' ProcessWMX reads a frame given without its SOH the same way.
        Dim q As New WMXform.WMSpacket
        w.ProcessWMX(q, "@34!12" & Chr(2) & "A" & Chr(255) & Chr(252) & "B" & Chr(16) & Chr(3) & Chr(4))
        Assert.Equal({"34", "3"}, {q.Destination, q.ByteCount})
        Assert.Equal(New Byte() {65, 3, 66}, CType(q.DataBytes, Byte()).Take(3))
        w.Dispose()
    End Sub

    ''' <summary>
    ''' An echo with up to two wrong characters still counts as received; one with three counts as
    ''' an errored packet.
    ''' </summary>
    <Fact>
    Public Sub BertCountsNearEchoesAsGoodAndWorseAsErrors()
        Using link As New RadioHarness()
            link.Form.BERTToolStripMenuItem.PerformClick()
            Dim b As BERT = link.Form.MyBERT
            b.SendOneMessage()
            b.AddNewBytes(Text.Encoding.ASCII.GetBytes(b.RTB_TXLastMessage.Text.Substring(0, 4) & "X" & b.RTB_TXLastMessage.Text.Substring(5)))
            b.SendOneMessage()
            b.AddNewBytes(Text.Encoding.ASCII.GetBytes(b.RTB_TXLastMessage.Text.Substring(0, 3) & "XYZ"))
            Assert.Equal({1, 1}, {b.Count_RXOKpackets, b.Count_RXpackets})
        End Using
    End Sub

    ''' <summary>Each received byte shows in both terminals as the character of the same code.</summary>
    <Fact>
    Public Sub ReceivedBytesShowOneCharacterEachInBothTerminals()
        Using link As New RadioHarness()
            ProcessNewData({&H41, &HE9, &HB0, 13})
            Assert.Equal("A" & ChrW(&HE9) & ChrW(&HB0) & vbCrLf, link.Form.TerminalWindow.Text)
            Assert.EndsWith(link.Form.TerminalWindow.Text, MyTerminal.Terminal.Text)
        End Using
    End Sub

End Class
