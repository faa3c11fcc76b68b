''' <summary>
''' Rules the command-mode jobs rest on: the model lookup, the parsing of ATF / ATX / BAND
''' replies, ParseCSVspace and the command queue.
''' </summary>
Public Class CommandRulesTests

    ''' <summary>Feeds a reply ("|" ends a line) through the line builder and handles it as the answer to cmd.</summary>
    Private Shared Sub Reply(form As Manager, cmd As String, received As String)
        ClearMyComData()
        ' Each bar becomes CR LF, so the line builder sees every part as a whole line, as the
        ' radio would send it.
        Communications.ProcessNewData(System.Text.Encoding.ASCII.GetBytes(received.Replace("|", vbCrLf)))
        ' ProcessRadioReponses takes the lines as the answer to the command recorded here, so
        ' CommandSent is set after the data is in and before it runs; the parameter is left empty.
        CurrentCommand.CommandSent = cmd
        CurrentCommand.ParameterSent = ""
        form.ProcessRadioReponses()
    End Sub

    Private Shared Function ShownManager() As Manager
        ' Uses the project's default Manager instance and selects RV-M7, the model the replies
        ' below are read for.
        Dim form As Manager = RadioManager.My.MyProject.Forms.Manager
        form.Show()
        form.ChangeRadioModel("RV-M7")
        Return form
    End Function

    <Fact>
    Public Sub FindAmodelMatchesWholeTextThenTheTextAfterAHeadWord()
        ' FindAmodel matches against the radio list, so the list is built first. Case and a
        ' leading space are ignored, the text after a head word such as Model or Radio is tried,
        ' M7-GX after Radio gives RV-M7-GX, and M8 or OK give an empty string.
        RadioManager.My.MyProject.Forms.Manager.InitializeRadioList()
        Assert.Equal("RV-M8S", FindAmodel(" rv-m8s"))
        Assert.Equal("RV-TK8", FindAmodel("Model rv-tk8"))
        Assert.Equal("RV-M7-GX", FindAmodel("Radio M7-GX"))
        Assert.Equal("", FindAmodel("Radio M8"))
        Assert.Equal("", FindAmodel("OK"))
    End Sub

    <Fact>
    Public Sub FrequencyReplySetsChannelsInMegahertz()
        Dim form As Manager = ShownManager()
        ' Frequencies come in three forms: whole hertz (450125000 becomes 450.125) and megahertz
        ' with one or four decimals. CH06 lands in Channels(5), as channel numbers start at 1.
        Reply(form, "ATF", "CH01 TX=450125000|CH01 RX=451.5|CH06 RX=452.0250|CH09 RX=453.0|OK|")
        Assert.Equal(450.125, CurrentRadio.Channels(0).TXfreq, 6)
        Assert.Equal(451.5, CurrentRadio.Channels(0).RXfreq, 6)
        Assert.Equal(452.025, CurrentRadio.Channels(5).RXfreq, 6)
        ' The reply carries no bandwidth, so it stays UNKNOWN.
        Assert.Equal(Frequency.BANDWIDTHTYPES.UNKNOWN, CurrentRadio.Channels(0).Bandwidth)
        form.Close()
    End Sub

    <Fact>
    Public Sub RepeaterReplyFillsTheNumberedEntries()
        Dim form As Manager = ShownManager()
        ' Entries go by their number, not their order: ENTRY 3 fills TableEntries(2). Short or
        ' lower-case hex fields come out as four upper-case digits, so 12 becomes 0012 and ff
        ' becomes 00FF.
        Reply(form, "ATX", "ENTRY 3 12 ff 5678 FFFF|ENTRY 1 1200 FF00 0042 FFFF|ENTRY 9 1 1 1 1|OK|")
        Dim table = CurrentRadio.Repeater.TableEntries
        Assert.Equal({"1200", "FF00", "0042", "FFFF"}, {table(0).FromID, table(0).FromMask, table(0).ToID, table(0).ToMask})
        Assert.Equal({"0012", "00FF", "5678", "FFFF"}, {table(2).FromID, table(2).FromMask, table(2).ToID, table(2).ToMask})
        form.Close()
    End Sub

    <Fact>
    Public Sub BandReplyShowsNameAndLimits()
        Dim form As Manager = ShownManager()
        ' Trailing zeros are dropped from the limits, 450.000 to 450 and 470.500 to 470.5, and the
        ' label joins them with a dash.
        Reply(form, "BAND", "UHF 450.000 470.500|OK|")
        Assert.Equal("UHF", form.BandBox.Text)
        Assert.Equal("450", CurrentRadio.LowerBandFreq.Value)
        Assert.Equal("470.5", CurrentRadio.UpperBandFreq.Value)
        Assert.Equal("450-470.5", form.BandFreqLabel.Text)
        form.Close()
    End Sub

    <Fact>
    Public Sub ParseCSVspaceSplitsOnSpacesSemicolonsAndLineEnds()
        ' Runs of spaces give no empty fields; blank text and Nothing give none at all, and 60
        ' numbers give only 50.
        Assert.Equal({"ENTRY", "1", "FF00", "x"}, ParseCSVspace("ENTRY  1;FF00" & vbCrLf & "x").Cast(Of String))
        Assert.Empty(ParseCSVspace("   "))
        Assert.Empty(ParseCSVspace(Nothing))
        Assert.Equal(50, ParseCSVspace(String.Join(" ", Enumerable.Range(1, 60))).Count)
    End Sub

    <Fact>
    Public Sub CommandQueueKeepsOrderAndSkipsWhatItShouldNotSend()
        Dim form As Manager = ShownManager()
        Dim expertOnly As New IntegerFeature("ATJF", 3800, True, "CTS threshold")
        ' The queue is emptied first so the count below starts from zero.
        FlushQueue()
        PutInCommandQueue("ATMY", "ABCD")
        ' An empty command is not queued, and the feature made with True is skipped in BASIC mode
        ' but queued with its value in EXPERT mode, so two entries remain.
        PutInCommandQueue("", "lost")
        Manager.MyAppSettings.ViewMode = Manager.viewMODES.BASIC
        PutInCommandQueue(expertOnly)
        Manager.MyAppSettings.ViewMode = Manager.viewMODES.EXPERT
        PutInCommandQueue(expertOnly)
        Assert.Equal("2", form.QueueSize.Text.Trim)
        ' Taking the front entry off moves ATJF up to slot 1 and leaves slot 2 empty; slots count
        ' from 1.
        RemovedFromQueue()
        Assert.Equal({"ATJF", "3800"}, {CommandQueue(1).CommandToSend, CommandQueue(1).ParameterToSend})
        Assert.False(CommandQueue(2).EntryInQueue)
        ' After 205 more puts, slot 200 holds the last parameter, 205.
        For i As Integer = 1 To 205
            PutInCommandQueue("ATVR", i.ToString)
        Next
        Assert.Equal("205", CommandQueue(200).ParameterToSend)
        FlushQueue()
        Assert.False(CommandQueue(1).EntryInQueue)
        form.Close()
    End Sub

End Class
