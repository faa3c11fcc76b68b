<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests

    <Fact>
    Public Sub ManagerLoadFillsTheModelAndPortLists()
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        Application.DoEvents()
        Assert.Equal(12, form.ModelNumBox.Items.Count)
        Assert.Equal("None", form.ModelNumBox.Items(0).Trim())
        Assert.Contains("TCP Client", form.ComPortList.Items.Cast(Of Object).Select(Function(i) i.ToString))
        Assert.Contains("TCP Server", form.ComPortList.Items.Cast(Of Object).Select(Function(i) i.ToString))
        form.Close()
        Assert.True(File.Exists(ManagerConfigFile))
        Assert.True(File.Exists(Manager.AppSetFileName))
    End Sub

    <Fact>
    Public Sub ViewMenuSwitchesBetweenBasicAndExpert()
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        form.ToolStripMenuItem8.PerformClick()
        form.ViewMenuItem.ShowDropDown()
        Assert.Equal(Manager.viewMODES.BASIC, Manager.MyAppSettings.ViewMode)
        Assert.False(form.BERTToolStripMenuItem.Available)
        form.ViewMenuItem.HideDropDown()
        form.ToolStripMenuItem9.PerformClick()
        form.ViewMenuItem.ShowDropDown()
        Assert.Equal(Manager.viewMODES.EXPERT, Manager.MyAppSettings.ViewMode)
        Assert.True(form.BERTToolStripMenuItem.Available)
        form.Close()
    End Sub

    <Fact>
    Public Sub AboutShowsTheProgramsInformation()
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        form.ToolStripMenuItem14.PerformClick()
        Dim about As AboutBox1 = Application.OpenForms.OfType(Of AboutBox1).Single()
        Assert.Equal("Radio Manager", about.LabelProductName.Text)
        Assert.StartsWith("Version 1.0.0", about.LabelVersion.Text)
        about.OKButton.PerformClick()
        Assert.Empty(Application.OpenForms.OfType(Of AboutBox1))
        form.Close()
    End Sub

    <Fact>
    Public Sub MyIPAddressesListsThisMachinesIPv4Addresses()
        Dim addresses As ArrayList = TelnetServer.FindMyIPv4List()
        Assert.NotEmpty(addresses)
        For Each address As String In addresses
            Assert.Equal(Net.Sockets.AddressFamily.InterNetwork, Net.IPAddress.Parse(address).AddressFamily)
        Next
    End Sub

End Class
