''' <summary>
''' Runs the firmware update form against the radio process that RadioHarness starts. MakeImage
''' writes a random image to a temp file, and the update is started either after Discover or,
''' through StartOnLine, after going on line; in both cases Button3 starts the transfer. One test
''' compares the bytes the radio wrote out with the image and checks the block count, errors,
''' progress and status text. The other stops a long transfer partway, then points the program at a
''' listener that never answers and follows the bootloader states back to IDLE. Each test deletes
''' its temp files when done.
''' </summary>
Public Class FirmwareUpdateTests

    ''' <summary>Writes a firmware file of random bytes (not ending in the 1A pad byte).</summary>
    Private Shared Function MakeImage(ByVal size As Integer) As String
        Dim data(size - 1) As Byte
        Dim rnd As New Random(size)
        rnd.NextBytes(data)
        ' The last byte is set to 0x55 so the image never ends in the 1A pad byte; seeding Random
        ' with the size gives the same bytes for the same size.
        data(size - 1) = &H55
        Dim path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllBytes(path, data)
        Return path
    End Function

    <Fact>
    Public Sub UpdateSendsTheFileWholeToTheBootloader()
        Dim image As String = MakeImage(30000)
        Dim received As String = image & ".out"
        ' The option makes the radio process write the image it receives to the .out file.
        Using link As New RadioHarness("--firmware-out", received)
            Assert.True(link.Discover())
            Dim fw As FirmwareUpdate = link.Form.MyFirmwareUpdate
            fw.Show()
            fw.GetBinaryFile(image)
            fw.Button3.PerformClick()
            ' Waits up to 40 seconds for both the written file and the IDLE state.
            Assert.True(RadioHarness.Pump(Function() IO.File.Exists(received) AndAlso fw.BootloaderState = FirmwareUpdate.BootStates.IDLE, 40))
            Assert.Equal(IO.File.ReadAllBytes(image), IO.File.ReadAllBytes(received))
            ' 30000 bytes come to 30 blocks, the last one partly filled.
            Assert.Equal("30", fw.BlockCountBox.Text)
            Assert.Equal("0", fw.BlockErrBox.Text)
            Assert.Equal(100, fw.ProgressBar1.Value)
            Assert.Equal("Transfer complete", fw.TransferStatusText.Text)
            fw.Close()
        End Using
        IO.File.Delete(image)
        IO.File.Delete(received)
    End Sub

    ''' <summary>Goes on line as OnLineButton does, then starts the update with the file.</summary>
    Private Shared Function StartOnLine(ByVal link As RadioHarness, ByVal image As String) As FirmwareUpdate
        link.Form.OnLineButton.PerformClick()
        Assert.True(RadioHarness.Pump(Function() ComState = csSTATE.COMOPEN_BUT_OFFLINE))
        Dim fw As FirmwareUpdate = link.Form.MyFirmwareUpdate
        fw.Show()
        fw.GetBinaryFile(image)
        fw.Button3.PerformClick()
        Return fw
    End Function

    <Fact>
    Public Sub StopDuringTransferCancelsAndReturnsToIdle()
        ' 300000 bytes keep the transfer going long enough to stop it after two blocks.
        Dim image As String = MakeImage(300000)
        Using link As New RadioHarness()
            Dim fw As FirmwareUpdate = StartOnLine(link, image)
            Assert.True(RadioHarness.Pump(Function() fw.MyXmodem.TotalBlocksSent >= 2, 30))
            fw.StopButton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() Not fw.StopButton.Enabled AndAlso Not fw.MyXmodem.TransferInProgress))
            Assert.Equal(FirmwareUpdate.BootStates.IDLE, fw.BootloaderState)
            Assert.Equal("Cancelled", fw.TransferStatusText.Text)
            ' The radio's own log must show the cancel it received.
            Assert.True(RadioHarness.Pump(Function() link.Log.ToArray().Any(Function(l) l.Contains("sender cancelled")), 3))
            fw.Close()
        End Using
        ' A radio that never answers: after one wake burst the update goes back to command mode.
        Dim silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        silent.Start()
        Using link As New RadioHarness()
            ' Set after the harness, which points HostPortNumber at its own radio, so this run
            ' joins the silent listener instead.
            HostPortNumber = CType(silent.LocalEndpoint, Net.IPEndPoint).Port
            Dim fw As FirmwareUpdate = StartOnLine(link, image)
            Assert.True(RadioHarness.Pump(Function() fw.BootloaderState = FirmwareUpdate.BootStates.WAKEBOOTLOADER))
            ' Allows 6 seconds for the one wake burst to go unanswered and the update to fall back
            ' to command mode.
            Assert.True(RadioHarness.Pump(Function() fw.BootloaderState = FirmwareUpdate.BootStates.PUTINCOMMANDMODE, 6))
            fw.StopButton.PerformClick()
            Assert.True(RadioHarness.Pump(Function() fw.BootloaderState = FirmwareUpdate.BootStates.IDLE))
            fw.Close()
        End Using
        silent.Stop()
        IO.File.Delete(image)
    End Sub

End Class
