''' <summary>
''' Command-mode jobs (connect, discover, read, write, ping, password, test functions, setup
''' files) run through the Manager window against the stand-in radio.
''' </summary>
Public Class CommandModeTests

    ''' <summary>Nothing queued, no bulk operation running, radio in command mode.</summary>
    Private Shared Function Done() As Boolean
        ' Counts as finished only when all three hold together: no bulk operation running, the
        ' link back in command mode, and slot 1 of the command queue empty. A radio that is ready
        ' while a queued command still waits does not pass.
        Return CurrentOperation = 0 AndAlso ComState = csSTATE.READY4COMMAND AndAlso Not CommandQueue(1).EntryInQueue
    End Function

    ''' <summary>
    ''' Scans the harness log while holding the lock on the log list, so the scan never overlaps
    ''' other code that locks the same list. It is true when any one line satisfies the test.
    ''' </summary>
    Private Shared Function Logged(link As RadioHarness, test As Func(Of String, Boolean)) As Boolean
        SyncLock link.Log
            Return link.Log.Any(test)
        End SyncLock
    End Function

    ''' <summary>True when the stand-in took this command line.</summary>
    Private Shared Function Took(link As RadioHarness, line As String) As Boolean
        ' Needs the whole log line to match, prefix included, so arguments count. For example,
        ' Took(link, "ATPO 10") does not match a logged "  > ATPO 100".
        Return Logged(link, Function(l) l = "  > " & line)
    End Function

    ''' <summary>
    ''' Order matters: discovery must succeed first so that Read can run, and the pump then waits
    ''' for Done with a larger limit of 30.
    ''' </summary>
    Private Shared Sub Read(link As RadioHarness)
        Assert.True(link.Discover())
        link.Form.ReadButton.PerformClick()
        Assert.True(RadioHarness.Pump(AddressOf Done, 30))
    End Sub

    ''' <summary>Answers the password form as a user would, once it shows.</summary>
    Private Shared Sub Answer(password As String)
        ' Waits for the form to show, because it appears only once the search reaches the password
        ' prompt; setting text earlier would find no form.
        Assert.True(RadioHarness.Pump(Function() Application.OpenForms.OfType(Of PassWordForm).Any(Function(f) f.Visible)))
        ' Takes the first visible password form, the same one the wait above found.
        Dim form As PassWordForm = Application.OpenForms.OfType(Of PassWordForm).First(Function(f) f.Visible)
        form.PasswordText.Text = password
        ' Button1 submits the form, and the search goes on with whatever password was typed.
        form.Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Uses the harness defaults with no arguments; the three boxes are filled by discovery alone.
    ''' </summary>
    <Fact>
    Public Sub DiscoverShowsModelSerialAndVersion()
        Using link As New RadioHarness()
            Assert.True(link.Discover())
            Assert.Equal("RV-M7", link.Form.ModelNumBox.Text)
            Assert.Equal("1804517", link.Form.SerialBox.Text)
            Assert.Equal("D40", link.Form.VersionBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectAsTcpClientAndDisconnect()
        Using link As New RadioHarness()
            ComState = csSTATE.IDLE     ' as at a start; an earlier test may have left another state
            ' In TCP client mode the button reads "Connect" while offline and "Disconnect" once
            ' the link is open. These texts are the only signal the test waits on.
            Assert.True(RadioHarness.Pump(Function() link.Form.OnLineButton.Text = "Connect"))
            link.Form.OnLineButton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() link.Form.OnLineButton.Text = "Disconnect"))
            Assert.True(Logged(link, Function(l) l.StartsWith("Link open")))
            link.Form.OnLineButton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() link.Form.OnLineButton.Text = "Connect" AndAlso Logged(link, Function(l) l = "Link closed")))
        End Using
    End Sub

    <Fact>
    Public Sub ListenAsTcpServerThenDiscover()
        ' The server listens on the address the "My IP Address" list offers; the stand-in calls it.
        Dim probe As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        ' Port 0 lets the operating system pick a free port. The probe is stopped again right away
        ' so that the harness can use the same port number.
        probe.Start()
        Dim port As Integer = CType(probe.LocalEndpoint, Net.IPEndPoint).Port
        probe.Stop()
        ' The first local IPv4 address and the chosen port go to the harness, which dials the
        ' server the program is about to open.
        Using link As New RadioHarness("--connect", TelnetServer.FindMyIPv4List()(0) & ":" & port)
            ' Choosing "TCP Server" changes the online button's text to "Listen", which the next
            ' wait relies on.
            link.Form.ComPortList.SelectedItem = "TCP Server"
            ComState = csSTATE.IDLE
            Assert.True(RadioHarness.Pump(Function() link.Form.OnLineButton.Text = "Listen"))
            link.Form.OnLineButton.PerformClick()
            ' The first click opens the listener but leaves the program offline; the second click
            ' brings the state to IDLE, and only then can Discover run.
            Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.COMOPEN_BUT_OFFLINE))
            link.Form.OnLineButton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.IDLE))
            Assert.True(link.Discover())
            Assert.Equal("1804517", link.Form.SerialBox.Text)
            ' When the radio leaves, the listener is rebuilt, not added to, and the next caller is served.
            Dim server As TelnetServer = link.Form.MyCommPipe.MyTelnetServer
            link.Radio.Kill()
            ' An empty remote address shows that the server has noticed the peer is gone.
            Assert.True(RadioHarness.Pump(Function() server.RemoteIPaddress = ""))
            ' A predicate that is never true just lets events run for the full limit of 1, giving
            ' the listener time to be rebuilt.
            RadioHarness.Pump(Function() False, 1)
            ' Each row of the Linux TCP table is split on spaces. Field 1 is the local address as
            ' hex "address:port", and field 3 is the socket state.
            Dim sockets = IO.File.ReadAllLines("/proc/net/tcp").Select(Function(l) l.Split({" "c}, StringSplitOptions.RemoveEmptyEntries))
            ' The port is written as four hex digits to match the table, so 5000 becomes ":1388".
            ' Exactly one listening row means the old listener was replaced rather than joined by
            ' a second one.
            Assert.Equal(1, sockets.Count(Function(f) f(1).EndsWith(":" & port.ToString("X4")) AndAlso f(3) = "0A"))    ' 0A: listening
            Using caller As New Net.Sockets.TcpClient(TelnetServer.FindMyIPv4List()(0), port)
                ' A new caller is recorded by the rebuilt server, which shows that it still
                ' accepts connections.
                Assert.True(RadioHarness.Pump(Function() server.RemoteIPaddress <> ""))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DiscoverAsksModelWhenPlusPlusPlusNamesNone()
        Using link As New RadioHarness("--ok-only", "--model", "RV-M8S")
            Assert.True(link.Discover())
            ' With these options the MODEL command must go out, since the model has to come from
            ' the answer to it.
            Assert.True(Took(link, "MODEL"))
            Assert.Equal("RV-M8S", link.Form.ModelNumBox.Text)
        End Using
        ' RV-M8S stands before RV-M8 in the model list; the whole name wins over the partial one.
        Using link As New RadioHarness("--ok-only", "--model", "RV-M8")
            Assert.True(link.Discover())
            ' Checks the model stored on the radio object, not only the box, so a partial match
            ' cannot pass through the display alone.
            Assert.Equal("RV-M8", CurrentRadio.ModelNumber.Value)
            Assert.Equal("RV-M8", link.Form.ModelNumBox.Text)
        End Using
        ' A model the program doesn't know ends the search instead of holding it.
        Using link As New RadioHarness("--ok-only", "--model", "RV-X9")
            ' Starts a search by setting the operation and state directly, then allows up to 15
            ' for the state to fall back to IDLE.
            CurrentOperation = COperation.qSearchRadio
            ComState = csSTATE.OPEN_CONNECTION
            Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.IDLE, 15))
            ' The status line is how the user learns that the unknown model ended the search.
            Assert.Equal("Could not find a radio.", link.Form.StatusTextTop.Text)
        End Using
    End Sub

    <Fact>
    Public Sub PasswordFormLetsDiscoverGoOn()
        Using link As New RadioHarness("--password", "s3cret")
            CurrentOperation = COperation.qSearchRadio
            ComState = csSTATE.OPEN_CONNECTION
            Answer("s3cret")
            ' Finishing in command mode with no operation left means the correct password let
            ' discovery carry on to reading the serial.
            Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.READY4COMMAND AndAlso CurrentOperation = 0))
            Assert.Equal("1804517", link.Form.SerialBox.Text)
        End Using
    End Sub

    <Fact>
    Public Sub WrongPasswordEndsTheSearch()
        Using link As New RadioHarness("--password", "s3cret")
            CurrentOperation = COperation.qSearchRadio
            ComState = csSTATE.OPEN_CONNECTION
            Answer("guess")
            Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.IDLE))
            ' The wrong password is answered with ERROR.
            Assert.True(Logged(link, Function(l) l = "  < ERROR"))
            ' Neither ATIO nor ATSL was sent, so the search stopped before reading any settings.
            Assert.False(Took(link, "ATIO") OrElse Took(link, "ATSL"))
        End Using
    End Sub

    <Fact>
    Public Sub ReadAllFillsBoxesAndFrequencyTree()
        ' Each --set pair presets one radio setting, which the full read must then show on the
        ' form.
        Using link As New RadioHarness("--set", "ATMY=BEEF", "--set", "ATGP=3", "--set", "ATPO=50", "--set", "ATR3=35", "--set", "ATJF=3000")
            Read(link)
            Dim f As Manager = link.Form
            Assert.Equal("BEEF", f.MyIDBox.Text)
            ' The D suffixes are needed because the numeric up-down boxes hold Decimal values.
            Assert.Equal(3D, f.GroupNum.Value)
            Assert.Equal(35D, f.SerTimeout.Value)
            Assert.Equal(3000D, f.CTSthresholdUD.Value)
            ' RF power is checked on the radio object instead of a form box.
            Assert.Equal(50, CurrentRadio.RFpowerSetting.Value)
            Assert.Equal("VHF", f.BandBox.Text)
            ' Group 4 of the frequency tree holds the two frequencies, in the order 154.6 then
            ' 159.48.
            Assert.Equal("154.6", f.FreqTree.Nodes(4).Nodes(0).Text)
            Assert.Equal("159.48", f.FreqTree.Nodes(4).Nodes(1).Text)
            ' The tree is drawn: its window lies inside its group's, not parked outside it.
            Assert.True(f.GB_FreqGroup.RectangleToScreen(f.GB_FreqGroup.ClientRectangle).Contains(f.FreqTree.RectangleToScreen(f.FreqTree.ClientRectangle)))
            ' Grid cells are addressed as column, row; asterisks are kept as typed.
            Assert.Equal("12**", f.RepeaterGrid.Item(0, 0).Value)
            Assert.Equal("0042", f.RepeaterGrid.Item(1, 0).Value)
        End Using
    End Sub

    <Fact>
    Public Sub WriteSendsTheTickedChangesAndReadShowsThem()
        Using link As New RadioHarness()
            Read(link)
            Dim f As Manager = link.Form
            f.MyIDBox.Text = "ABCD"
            f.Update2.Checked = True
            ' The RX frequency is edited as a user does: selecting it allows label editing.
            Dim rx As TreeNode = f.FreqTree.Nodes(4).Nodes(0)
            f.FreqTree.SelectedNode = rx
            ' Label editing is allowed only once a node is selected, so the selection above has to
            ' come first.
            Assert.True(f.FreqTree.LabelEdit)
            rx.BeginEdit()
            ' While a label is being edited the tree hosts exactly one TextBox; Single fails if
            ' there is none.
            f.FreqTree.Controls.OfType(Of TextBox).Single().Text = "155.125"
            ' Passing False ends the edit without cancelling it, so the new text is kept.
            rx.EndEdit(False)
            f.RepeaterGrid.Item(0, 1).Value = "3456"
            f.RepeaterGrid.Item(1, 1).Value = "78**"
            ' Editing the grid ticks Update9 by itself; the test never ticks it.
            Assert.True(f.Update9.Checked)
            Assert.True(RadioHarness.Pump(Function() f.WriteButton.Enabled))
            f.WriteButton.PerformClick()
            Assert.True(RadioHarness.Pump(AddressOf Done, 20))
            Assert.Equal("Radio write was successful.", f.StatusTextTop.Text)
            Assert.True(Took(link, "ATMY ABCD"))
            ' The entered 155.125 is sent with four decimals, as 155.1250.
            Assert.True(Took(link, "ATFR 155.1250"))
            ' The expected line pairs each grid code with a second field: 3456 with FFFF, and 78**
            ' as 7800 with FF00.
            Assert.True(Took(link, "ATX 2 3456 FFFF 7800 FF00"))
            ' The ID box is emptied so that the next read must refill it from the radio.
            f.MyIDBox.Text = ""
            f.ReadButton.PerformClick()
            Assert.True(RadioHarness.Pump(AddressOf Done, 30))
            Assert.Equal("ABCD", f.MyIDBox.Text)
            Assert.Equal("155.125", f.FreqTree.Nodes(4).Nodes(0).Text)
            Assert.Equal("78**", f.RepeaterGrid.Item(1, 1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub StoreAllClearDefaultsAndWriteAllChannels()
        Using link As New RadioHarness()
            Read(link)
            Dim f As Manager = link.Form
            f.StoreAllBut.PerformClick()
            ' Store All ticks both update boxes and the frequency nodes, including group 5.
            Assert.True(f.Update2.Checked AndAlso f.Update9.Checked AndAlso f.FreqTree.Nodes(5).Nodes(0).Checked)
            Assert.True(RadioHarness.Pump(Function() f.ClearUpdates.Enabled))
            f.ClearUpdates.PerformClick()
            Assert.False(f.Update2.Checked OrElse f.Update9.Checked)
            ' The node is changed by hand so that Defaults has something to put back; 151.625 is
            ' the value it restores.
            f.FreqTree.Nodes(0).Nodes(0).Text = "150"
            f.Butt_Defaults.PerformClick()
            Assert.Equal("151.625", f.FreqTree.Nodes(0).Nodes(0).Text)
            ' Button14 writes every channel; the expected lines include ATHP 6 together with a
            ' receive and a transmit frequency.
            f.Button14.PerformClick()
            Assert.True(RadioHarness.Pump(AddressOf Done))
            Assert.True(Took(link, "ATHP 6") AndAlso Took(link, "ATFR 158.4000") AndAlso Took(link, "ATFT 153.4000"))
        End Using
    End Sub

    <Fact>
    Public Sub OutOfBandFrequencyIsNotWritten()
        Using link As New RadioHarness()
            Read(link)
            Dim f As Manager = link.Form
            f.FreqTree.Nodes(0).Nodes(0).Text = "450.000"
            f.Update1.Checked = True
            ' The warning (Continue?) and then "Nothing was selected" come up; both are closed.
            Dim dialogs As Integer = 0
            ' Update_Radio_Changes blocks on modal dialogs. A Forms timer still ticks inside a
            ' modal message loop, so it can count and close them.
            Dim closer As New Timer With {.Interval = 100}
            AddHandler closer.Tick, Sub()
                                        For Each d As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList
                                            dialogs += 1
                                            d.Close()
                                        Next
                                    End Sub
            closer.Start()
            f.Update_Radio_Changes()
            closer.Stop()
            Assert.Equal(2, dialogs)
            ' The tick on Update1 stays, and nothing is queued or running, so the rejected
            ' frequency was never sent.
            Assert.True(f.Update1.Checked)
            Assert.Equal(0, CurrentOperation)
            Assert.False(CommandQueue(1).EntryInQueue)
        End Using
    End Sub

    <Fact>
    Public Sub PingShowsTheReplyOrTheTimeOut()
        Using link As New RadioHarness()
            Assert.True(link.Discover())
            Dim f As Manager = link.Form
            f.TC_Interaction.SelectedTab = f.InteractionTab
            f.PingIDbox.Text = "77"
            f.PingButton.PerformClick()
            ' The wait is on the "OK" prefix only; the full text, with the sender ID and signal
            ' level, is checked afterwards.
            Assert.True(RadioHarness.Pump(Function() f.PingResult.Text.StartsWith("OK")))
            Assert.Equal("OK. From 77 (-64dBm)", f.PingResult.Text)
            f.PingIDbox.Text = "42"
            f.PingButton.PerformClick()
            ' ID 42 gets no reply, so the result shows the time-out text.
            Assert.True(RadioHarness.Pump(Function() f.PingResult.Text = "Timed Out. No Response."))
        End Using
    End Sub

    <Fact>
    Public Sub StatusTestAndFactoryFunctions()
        Using link As New RadioHarness()
            Assert.True(link.Discover())
            Dim f As Manager = link.Form
            f.TC_Interaction.SelectedTab = f.InteractionTab
            f.FactoryBox.Visible = True
            ' Each button waits for Done before the next is clicked, so their commands never
            ' overlap in the queue.
            For Each b As Button In {f.Button1, f.Button4, f.Button2, f.Button6, f.Button8, f.Button9, f.Button3, f.CWbutton, f.TXsquarebutton, f.Button13, f.UnkeyButton}
                b.PerformClick()
                Assert.True(RadioHarness.Pump(AddressOf Done))
            Next
            Assert.Contains("SERIAL ATBD 3", f.TextBoxCommchars.Text)
            ' The unkey button ran last, so transmitting must be off by now.
            Assert.False(RadioIsTransmitting)
            For Each line As String In {"Stat", "Stat 1", "Stat 2", "ATRT", "AT$P", "ATRQ", "ATPO 10", "ATPO 100", "ATTD 1", "ATTD 7", "ATTD 3", "ATTD 8"}
                ' The line is passed as the message, so a failure names the command that was
                ' missing.
                Assert.True(Took(link, line), line)
            Next
            ' Changing the channel by itself sends both ATHP 3 and ATFX 3.
            f.TestChannel.Value = 3
            Assert.True(RadioHarness.Pump(AddressOf Done))
            Assert.True(Took(link, "ATHP 3") AndAlso Took(link, "ATFX 3"))
            f.Balance.Focus()
            f.Balance.Value = 12
            Assert.True(RadioHarness.Pump(Function() Took(link, "ATR9 12")))
            Assert.True(RadioHarness.Pump(AddressOf Done))
            f.LowBalance.Focus()
            f.LowBalance.Value = 7
            Assert.True(RadioHarness.Pump(Function() Took(link, "ATRL 7")))
            ' A fix time that is no number is asked for again, and nothing is sent.
            f.atctFixTime.Text = ""
            ' The answer to the coming dialog is arranged before the click, because the dialog
            ' blocks once it shows.
            RadioHarness.AnswerDialog("OK")
            f.resetATCTButton.PerformClick()
            Assert.False(Took(link, "ATCT 60000"))
            f.atctFixTime.Text = "50"
            f.resetATCTButton.PerformClick()
            ' A fix time of 50 produces ATCT 60000.
            Assert.True(RadioHarness.Pump(Function() Took(link, "ATCT 60000")))
            f.Button7.PerformClick()
            ' Button7 ends with ATSV and leaves the link IDLE.
            Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.IDLE AndAlso Took(link, "ATSV")))
        End Using
        ' OFF sits in the personal-locator group, on the Security tab of the models that have one.
        Using link As New RadioHarness("--model", "RV-M7-PL")
            Read(link)
            link.Form.TC_Interaction.SelectedTab = link.Form.SecurityTab
            ' The OFF button must be visible on this model's Security tab before clicking it means
            ' anything.
            Assert.True(link.Form.OFFbutton.Visible)
            link.Form.OFFbutton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.IDLE AndAlso Took(link, "OFF")))
        End Using
    End Sub

    <Fact>
    Public Sub SaveSetupThenLoadItBack()
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "cmdmode-test.rdax")
        Using link As New RadioHarness("--set", "ATMY=BEEF", "--set", "ATGP=3")
            Read(link)
            link.Form.FreqTree.Nodes(1).Nodes(0).Text = "152.125"
            ' What SaveSetup does once its dialog has the file name.
            link.Form.UpdateRadioValues(CurrentRadio)
            SaveRadioData(path, CurrentRadio)
            ' The radio answered 0 for its IO mode and parity.
            Assert.Matches("ATIO</Command>\s*<Value>0<", IO.File.ReadAllText(path))
            Assert.Matches("ATNB</Command>\s*<Value>0<", IO.File.ReadAllText(path))
        End Using
        ' A file without hardware flow control still brings the port settings after it.
        Dim xml As String = IO.File.ReadAllText(path)
        ' The lazy pattern removes the flow-control element up to its first closing tag only.
        xml = Text.RegularExpressions.Regex.Replace(xml, "<HardwareFlowControl>[\s\S]*?</HardwareFlowControl>", "")
        ' Changes the saved parity from 0 to 2, so the load below can show that settings after the
        ' removed element still arrive.
        xml = Text.RegularExpressions.Regex.Replace(xml, "(ATNB</Command>\s*<Value>)0<", "${1}2<")
        IO.File.WriteAllText(path, xml)
        Using link As New RadioHarness()
            Assert.NotEqual("BEEF", link.Form.MyIDBox.Text)
            ' What ToolStripMenuItem2 calls with the file the dialog returns.
            Assert.True(link.Form.LoadRadioModelxml(path))
            Assert.Equal("BEEF", link.Form.MyIDBox.Text)
            Assert.Equal(3D, link.Form.GroupNum.Value)
            Assert.Equal("152.125", link.Form.FreqTree.Nodes(1).Nodes(0).Text)
            ' Parity 2 came through even though the element before it was gone.
            Assert.Equal("2", CurrentRadio.ComPorts(0).Parity.Value)
        End Using
        IO.File.Delete(path)
    End Sub

    <Fact>
    Public Sub HostAddressAndPortComeBackFromManagerIni()
        Dim port As Integer
        Using link As New RadioHarness()
            port = link.Port
            ' Set inside the block so that it is saved to the config file when the harness ends.
            FirmwareUpdate.DirectoryName = "C:\fw"
        End Using
        ' The saved connection mode must be in the config file once the harness is gone.
        Assert.Contains("CommMode, TCPclient", File.ReadAllLines(ManagerConfigFile))
        ' The globals are cleared so that every value asserted below can only come from loading
        ' the config file.
        HostIPaddress = ""
        HostPortNumber = 2
        FirmwareUpdate.DirectoryName = ""
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        ' Showing the default form instance loads the config file back into the globals and the
        ' controls.
        form.Show()
        Assert.Equal("127.0.0.1", HostIPaddress)
        Assert.Equal(port, HostPortNumber)
        Assert.Equal("TCP Client", form.ComPortList.SelectedItem)
        Assert.Equal(CommunicationPipe.CommunicationMethod.TCPclient, form.MyCommPipe.MyCommMethod)
        ' The folder's drive colon doesn't split the line.
        Assert.Equal("C:\fw", FirmwareUpdate.DirectoryName)
        form.Close()
    End Sub

End Class
