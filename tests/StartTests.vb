' Smoke tests that drive the Manager form through startup, the view menu, the About box, the help
' viewer, the IPv4 lookup and the COM port settings. Each test takes the default Manager instance,
' shows it so its load code runs, acts through controls and menu items, and closes it. Test
' parallelization is turned off for the whole assembly because the tests share that default form,
' module-level state such as ComState, Application.OpenForms and the MONO_HELP_VIEWER environment
' variable.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub ManagerLoadFillsTheModelAndPortLists()
        ' My.Forms hands back the default instance and makes a new one once the previous one has
        ' been closed and disposed, so each test starts from a fresh load.
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        ' DoEvents runs the messages queued by Show, so the form has finished setting up before
        ' its lists are read.
        Application.DoEvents()
        ' Twelve model entries are expected, and the first one reads "None" once its padding is
        ' trimmed.
        Assert.Equal(12, form.ModelNumBox.Items.Count)
        Assert.Equal("None", form.ModelNumBox.Items(0).Trim())
        Assert.Contains("TCP Client", form.ComPortList.Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Contains("TCP Server", form.ComPortList.Items.Cast(Of Object).Select(Function(i) i.ToString))
        form.Close()
        ' Both files are checked only after Close, when the form has been through its whole load
        ' and close cycle.
        Assert.True(File.Exists(ManagerConfigFile))
        Assert.True(File.Exists(Manager.AppSetFileName))
    End Sub

    <Fact>
    Public Sub ViewMenuSwitchesBetweenBasicAndExpert()
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        ' ToolStripMenuItem8 selects the basic view. The View drop-down is opened before each
        ' check and hidden after it, so each check sees the menu as a user who opens View would.
        form.ToolStripMenuItem8.PerformClick()
        form.ViewMenuItem.ShowDropDown()
        Assert.Equal(Manager.viewMODES.BASIC, Manager.MyAppSettings.ViewMode)
        Assert.False(form.BERTToolStripMenuItem.Available)
        form.ViewMenuItem.HideDropDown()
        form.ToolStripMenuItem9.PerformClick()
        form.ViewMenuItem.ShowDropDown()
        Assert.Equal(Manager.viewMODES.EXPERT, Manager.MyAppSettings.ViewMode)
        Assert.True(form.BERTToolStripMenuItem.Available)
        form.ViewMenuItem.HideDropDown()
        ' Only the end state is checked here: Basic followed by Expert leaves EXPERT in the shared
        ' settings.
        form.BasicToolStripMenuItem.PerformClick()
        form.ExpertToolStripMenuItem.PerformClick()
        Assert.Equal(Manager.viewMODES.EXPERT, Manager.MyAppSettings.ViewMode)
        form.Close()
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramsInformation()
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        form.ToolStripMenuItem14.PerformClick()
        ' Single fails if no About box or more than one is open, so exactly one must have been
        ' opened by ToolStripMenuItem14.
        Dim about As AboutBox1 = Application.OpenForms.OfType(Of AboutBox1).Single()
        Assert.Equal("Radio Manager", about.LabelProductName.Text)
        Assert.StartsWith("Version 1.0.0", about.LabelVersion.Text)
        ' OK must close the box, leaving no AboutBox1 among the open forms.
        about.OKButton.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of AboutBox1))
        form.Close()
    End Sub

    ''' <summary>
    ''' Help > Contents and Help > More > Contents hand the help file beside the program to the viewer
    ''' Mono runs (MONO_HELP_VIEWER), here a script that writes down what it was given.
    ''' </summary>
    <Fact>
    Public Sub HelpContentsOpenTheHelpFileBesideTheProgram()
        ' GetTempFileName creates an empty file. The script next to it, with a .sh suffix, appends
        ' its first argument to that file, one line per launch.
        Dim opened As String = Path.GetTempFileName
        File.WriteAllText(opened & ".sh", "#!/bin/sh" & vbLf & "echo ""$1"" >> " & opened & vbLf)
        ' The script must be executable for the viewer launch to run it, and WaitForExit makes
        ' sure chmod has finished before the clicks below.
        Diagnostics.Process.Start("chmod", "+x " & opened & ".sh").WaitForExit()
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", opened & ".sh")
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        form.HelpContentsMenuItem.PerformClick()
        form.ContentsToolStripMenuItem.PerformClick()
        ' Two lines mean that both menu items launched the viewer once each. Pump waits for up to
        ' the given limit while the launches finish.
        Assert.True(RadioHarness.Pump(Function() File.ReadAllLines(opened).Length = 2, 5))
        ' Every recorded argument must equal HelpNamespace, the relative name that the next assert
        ' resolves against the program's base directory.
        Assert.All(File.ReadAllLines(opened), Sub(l) Assert.Equal(form.HelpProvider1.HelpNamespace, l))
        Assert.True(File.Exists(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, form.HelpProvider1.HelpNamespace)))
        ' Clearing the variable keeps later tests in this process from launching the script.
        Environment.SetEnvironmentVariable("MONO_HELP_VIEWER", Nothing)
        form.Close()
        File.Delete(opened & ".sh")
        File.Delete(opened)
    End Sub

    <Fact>
    Public Sub MyIPAddressesListsThisMachinesIPv4Addresses()
        Dim addresses As ArrayList = TelnetServer.FindMyIPv4List()
        Assert.NotEmpty(addresses)
        For Each address As String In addresses
            ' Each entry must parse as an address of the InterNetwork family, which is IPv4.
            ' NotEmpty above means the machine needs at least one such address.
            Assert.Equal(Net.Sockets.AddressFamily.InterNetwork, Net.IPAddress.Parse(address).AddressFamily)
        Next
    End Sub

    ''' <summary>
    ''' No serial device is here (Mono's SerialPort refuses a pseudo-terminal), so a COM name that
    ''' LoadComPortBox would have listed is put in the list: its line settings reach the pipe, and
    ''' the open fails back to IDLE.
    ''' </summary>
    <Fact>
    Public Sub ComPortSettingsReachThePipeAndAMissingPortFallsBackToIdle()
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        ' Selecting the added name runs the port list's selection handling just as a listed port
        ' would.
        form.ComPortList.Items.Add("COM77")
        form.ComPortList.SelectedItem = "COM77"
        form.COMBaudBox.SelectedItem = "19200"
        form.ParityCombo.SelectedItem = "E"
        form.StopUD.Value = 2
        ' Once a COM port is chosen, Discover is shown and the pipe uses the COMport method. Baud,
        ' parity and stop bits reach the pipe as picked, with the baud as a number.
        Assert.True(form.DiscoverButton.Visible)
        Assert.Equal(CommunicationPipe.CommunicationMethod.COMport, form.MyCommPipe.MyCommMethod)
        Assert.Equal("COM77", form.MyCommPipe.COMport)
        Assert.Equal(19200, form.MyCommPipe.COMbaud)
        Assert.Equal("E", form.MyCommPipe.COMparity)
        Assert.Equal(2, form.MyCommPipe.COMstop)
        ' Another port keeps the chosen parity.
        form.ComPortList.Items.Add("COM78")
        form.ComPortList.SelectedItem = "COM78"
        Assert.Equal("E", form.MyCommPipe.COMparity)
        form.OnLineButton.PerformClick()
        ' The two waits are ordered: WAITING_TO_CONNECT must be seen first, so a state that never
        ' left IDLE fails here rather than passing the next check.
        Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.WAITING_TO_CONNECT, 2))
        Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.IDLE, 10))
        Assert.False(form.MyCommPipe.Connected())
        form.Close()
    End Sub

End Class
