#Region "Imports"

Imports System
Imports System.IO
Imports System.IO.Ports
Imports System.Threading
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic
Imports System.ComponentModel


#End Region ' Imports

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the main window's menu, control and tree events. It turns user actions into changes
    ''' on the shared CurrentRadio model, the MyCommPipe link settings and the MyAppSettings view
    ''' mode. Channel edits are made as text in FreqTree and reach the model only through
    ''' ReadFreqTree. SaveSetup therefore calls UpdateRadioValues, which runs ReadFreqTree, before
    ''' it writes the file. Selection indexes stored by the tree handlers are shared with the
    ''' bandwidth menu handler. Setting changes tick the Update4, Update5, Update7 and Update9
    ''' checkboxes, and expert-only menu items are shown or hidden each time a menu opens.
    ''' </summary>
    Private WithEvents FileTransferWindow As FileTransmit

#Region " Custom Subs - Private Subs for processing user interface"


    ''' <summary>
    ''' Paints a label as an indicator lamp: lime green with black text when on, red with white text
    ''' when off.
    ''' </summary>
    Private Sub SetLabelLEDStatus(ByRef Label As System.Windows.Forms.Label, ByVal TurnOn As Boolean)
        Try

            If TurnOn Then
                Label.BackColor = System.Drawing.Color.LimeGreen
                Label.ForeColor = System.Drawing.Color.Black
            Else
                Label.BackColor = System.Drawing.Color.Red
                Label.ForeColor = System.Drawing.Color.White
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Only the disable case changes anything: it paints the label gray with white text. Passing
    ''' True leaves the colours as they are, so a caller re-enabling a lamp must follow with
    ''' SetLabelLEDStatus to restore green or red.
    ''' </summary>
    Private Sub SetLabelLedEnable(ByRef Label As System.Windows.Forms.Label, ByVal Enable As Boolean)


        If Enable Then
        Else
            Label.BackColor = System.Drawing.Color.Gray
            Label.ForeColor = System.Drawing.Color.White
        End If
    End Sub

    Private Sub MaxPacketLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' SelectedValue is read as a Setting, and the fresh instance made on the line before is
    ''' discarded. When no item is selected the model's LED mode is left alone, but Update4 is still
    ''' ticked.
    ''' </summary>
    Private Sub LEDcombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LEDcombo.SelectedIndexChanged
        Try
            Dim Setting As New Setting
            Setting = LEDcombo.SelectedValue
            If Setting IsNot Nothing Then
                CurrentRadio.LEDmodes.Value = Setting.Value
            End If
            Update4.Checked = True
        Catch ex As Exception

        End Try
    End Sub


    Private Sub Label20_Click(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Any sleep-mode change only ticks Update4, the same checkbox used by the LED and
    ''' carrier-detect handlers.
    ''' </summary>
    Private Sub SleepModeListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_SleepModeListBox.SelectedIndexChanged
        Try
            Update4.Checked = True
        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' Records which channel child was picked, for Bandwidth_ItemClicked. The node index is its
    ''' position within its parent, and the branch is the parent's position among the top-level
    ''' channel nodes. If a top-level node is selected, its index is stored as the node but the
    ''' branch keeps whatever value it had before.
    ''' </summary>
    Private Sub FreqTree_AfterSelect_1(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles FreqTree.AfterSelect
        Try
            Dim SendTree As TreeView = sender
            If SendTree IsNot Nothing Then
                Dim mynode As Integer = SendTree.SelectedNode.Index
                If mynode >= 0 Then
                    CurrentChannelNodeClicked = mynode

                    If SendTree.SelectedNode.Parent IsNot Nothing Then

                        CurrentChannelBranchClicked = SendTree.SelectedNode.Parent.Index

                    End If
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clearing both indexes to -1 when the tree loses focus makes Bandwidth_ItemClicked ignore
    ''' clicks until a node is selected again.
    ''' </summary>
    Private Sub FreqTree_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreqTree.Leave

        CurrentChannelNodeClicked = -1
        CurrentChannelBranchClicked = -1
    End Sub

    ''' <summary>
    ''' Pops up the tree's context menu when the mouse rests over the tree while a node is selected.
    ''' </summary>
    Private Sub FreqTree_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles FreqTree.MouseHover
        Try
            Dim SendTree As TreeView = sender
            If SendTree IsNot Nothing Then
                If SendTree.SelectedNode IsNot Nothing Then
                    If SendTree.ContextMenuStrip IsNot Nothing Then
                        SendTree.ContextMenuStrip.Visible = True
                        SendTree.ContextMenuStrip.Enabled = True
                        SendTree.ContextMenuStrip.Show()
                    End If
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Selecting the node under any click, including a right click, means context menu actions
    ''' apply to the node the user clicked on rather than to the one selected earlier.
    ''' </summary>
    Private Sub FreqTree_NodeMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles FreqTree.NodeMouseClick
        FreqTree.SelectedNode = e.Node


    End Sub

    ''' <summary>
    ''' Any item in the frequency context menu puts the selected node into label edit mode, but only
    ''' when the tree allows label editing and the node is not already being edited.
    ''' </summary>
    Private Sub FreqCMS_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles FreqCMS.ItemClicked

        If FreqTree.LabelEdit Then
            If FreqTree.SelectedNode IsNot Nothing Then
                If Not FreqTree.SelectedNode.IsEditing Then
                    FreqTree.SelectedNode.BeginEdit()
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Writes the upper-cased first letter of the clicked menu item into the channel child node
    ''' chosen in FreqTree_AfterSelect_1. For example, an item "Wide" sets the node text to "W",
    ''' which ReadFreqTree later maps to BANDWIDTHTYPES.WIDE. A stored node index of -1 blocks the
    ''' write, and bad indexes are caught and ignored.
    ''' </summary>
    Private Sub Bandwidth_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs)
        Try
            Dim t As String
            Dim char1 As Char
            Dim ContMenuStrip As ContextMenuStrip
            Dim SendTree As TreeView = FreqTree
            ContMenuStrip = e.ClickedItem.GetCurrentParent
            t = e.ClickedItem.Text
            If CurrentChannelNodeClicked >= 0 And t.Count > 0 And CurrentChannelBranchClicked < SendTree.Nodes.Count Then
                If CurrentChannelNodeClicked < SendTree.Nodes.Item(CurrentChannelBranchClicked).Nodes.Count Then
                    char1 = Strings.Left(t, 1).ToUpper
                    SendTree.Nodes.Item(CurrentChannelBranchClicked).Nodes.Item(CurrentChannelNodeClicked).Text = char1

                End If
            End If
        Catch ex As Exception

        End Try


    End Sub

    Private Sub FreqTree_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles FreqTree.PreviewKeyDown
        Try
            Dim mynode As Integer
            Dim BranchNode As Integer
            Dim SendTree As TreeView = FreqTree
            If SendTree IsNot Nothing Then
                mynode = SendTree.SelectedNode.Index
                If mynode >= 0 Then
                    If SendTree.SelectedNode.Parent IsNot Nothing Then
                        BranchNode = SendTree.SelectedNode.Parent.Index
                    End If
                End If
                If mynode = 2 Then
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub

    Private Sub MenuStrip2_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles MenuStrip2.ItemClicked

    End Sub

#Region " Setup Form Component Event handlers"
    ''' <summary>
    ''' Switches the view to expert; the expert-only menu items appear the next time a menu opens.
    ''' </summary>
    Private Sub ToolStripMenuItem9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem9.Click
        MyAppSettings.ViewMode = viewMODES.EXPERT
        MyAppSettings.ViewMode = MyAppSettings.ViewMode
    End Sub

    ''' <summary>
    ''' Returns to the basic view; the menu opening handlers then hide the expert-only items.
    ''' </summary>
    Private Sub ToolStripMenuItem8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem8.Click
        MyAppSettings.ViewMode = viewMODES.BASIC

    End Sub

    ''' <summary>
    ''' Shows a message box with the number of local IPv4 interfaces reported by
    ''' TelnetServer.FindMyIPv4List, followed by one address per line.
    ''' </summary>
    Private Sub ToolStripMenuItem10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem10.Click

        Try
            Dim Addr As String
            Dim msg As String = ""
            Dim Interfaces As New ArrayList
            Interfaces = TelnetServer.FindMyIPv4List
            msg = "Interface count:" & Interfaces.Count.ToString & vbCrLf
            For Each Addr In Interfaces
                msg = msg & Addr & vbCrLf
            Next
            MsgBox(msg)
        Catch ex As Exception

        End Try

    End Sub

#Region " Open and Save radio file "
    Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
        'Load config file in any format. 
        OpenFileDialog1.AddExtension = True
        ' Offers either setup file type, and starts in the last folder used or, when none is
        ' stored, in ManagerDataDir.
        OpenFileDialog1.DefaultExt = FileExtenstion


        OpenFileDialog1.Title = "Load Radio Setup Information"
        OpenFileDialog1.FileName = ""
        OpenFileDialog1.Filter = "Radio Congif (RDAT,RDAX)|*.RDAT;*.RDAX| All Files (*.*)|*.*"
        If LastDirUsed.Length > 0 Then
            OpenFileDialog1.InitialDirectory = LastDirUsed
        Else
            OpenFileDialog1.InitialDirectory = ManagerDataDir
        End If

        Dim Result As DialogResult = OpenFileDialog1.ShowDialog()
        If Result = DialogResult.OK And OpenFileDialog1.CheckFileExists Then
            Dim Slashlocation As Integer
            ' InStrRev gives the 1-based position of the last backslash, and the text after it
            ' becomes the displayed name. For example, "C:\a\b.rdax" has 11 characters with the
            ' last slash at 5, so Right takes 6 characters: "b.rdax".
            Slashlocation = InStrRev(OpenFileDialog1.FileName, "\")
            If Slashlocation > 0 Then
                ConfigFileText.Text = Strings.Right(OpenFileDialog1.FileName, OpenFileDialog1.FileName.Length - Slashlocation)
            Else
                ConfigFileText.Text = OpenFileDialog1.FileName

            End If
            ' Stores the dialog's starting folder in LastDirUsed for the next open.
            LastDirUsed = OpenFileDialog1.InitialDirectory

            ' The load result decides whether the settings group boxes are shown. After that, the
            ' tabs are rebuilt for CurrentRadio and the technical grid is reset, whether or not
            ' the load succeeded.
            Dim Loaded As Boolean = LoadRadioModelxml(OpenFileDialog1.FileName)
            ShowSettingsGroupBoxs(Loaded)
            MyAppSettings.AdvView = viewMODES.RadioRead
            ShowTabs_ForUser(CurrentRadio)
            TechTable.InitDefaultGrid()
            LBL_FileName.Visible = True

            LBL_FileName.Text = GetFileNameOnly(OpenFileDialog1.FileName)

        End If
    End Sub

    ''' <summary>
    ''' Saves CurrentRadio through SaveSetup, where SaveRadioData reports a failed write; any other
    ''' error is swallowed.
    ''' </summary>
    Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click  'Save Radio Config
        Try

            SaveSetup(CurrentRadio)

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Copies pending tree edits into the model, asks the user for a file name and writes the radio
    ''' data. The default name is the model box text, then " SN=", then the trimmed serial number,
    ''' for example "X100 SN=123". On cancel or an empty name nothing is written, but the tree
    ''' values have already been copied into CurrentRadio.
    ''' </summary>
    Friend Sub SaveSetup(ByRef rd As TornetoModel)
        Try
            UpdateRadioValues(rd)
            SaveFileDialog1.FileName = ModelNumBox.Text & " SN=" & Trim(SerialBox.Text)
            SaveFileDialog1.AddExtension = True
            SaveFileDialog1.DefaultExt = FileExtenstion
            SaveFileDialog1.OverwritePrompt = True

            SaveFileDialog1.Title = "Save Radio Setup Information"
            SaveFileDialog1.Filter = "Radio config files (*.rdax)| *.rdax"
            ' A stored folder of one character or less is treated as unset, so the dialog starts
            ' in ManagerDataDir.
            If LastStoreDirectory.Length > 1 Then
                SaveFileDialog1.InitialDirectory = LastStoreDirectory
            Else
                SaveFileDialog1.InitialDirectory = ManagerDataDir
            End If
            Dim Result As DialogResult = SaveFileDialog1.ShowDialog()
            If Result = DialogResult.OK And Len(SaveFileDialog1.FileName) > 0 Then

                rd.DateSaved = Now
                ' Update date time box, and force an update of any updatable controls containing a volatile value (like model, S/N, Firmware ID)

                If MyIDBox.DataBindings.Count > 0 Then
                    ' Pushes MyIDBox's current text into its first bound source. Without this, an
                    ' edit the user has not yet committed would be missing from the saved file.
                    MyIDBox.DataBindings.Item(0).WriteValue()
                End If
                SaveRadioData(SaveFileDialog1.FileName, rd)
                ' The full saved path is stored here first; the loop below trims it back to its
                ' folder.
                LastStoreDirectory = SaveFileDialog1.FileName
                LBL_FileName.Visible = True

                LBL_FileName.Text = GetFileNameOnly(SaveFileDialog1.FileName)


                Dim StopNow As Boolean = False
                ' Drops characters from the end until the path ends in a backslash, updating
                ' LastDirUsed at each step. For example, "C:\Data\X SN=1.rdax" becomes "C:\Data\"
                ' in both fields, so later opens and saves start there. A path with no backslash
                ' is trimmed to empty, and the next save falls back to ManagerDataDir.
                While LastStoreDirectory.Length > 0 And Not StopNow
                    If Strings.Right(LastStoreDirectory, 1) <> "\" Then
                        LastStoreDirectory = Strings.Left(LastStoreDirectory, LastStoreDirectory.Length - 1)
                        LastDirUsed = LastStoreDirectory
                    Else
                        StopNow = True
                    End If

                End While

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' rd only guards the call: ReadFreqTree always reads the tree into CurrentRadio, so this has
    ''' effect only when rd is CurrentRadio, as in SaveSetup's callers here. A radio without
    ''' channels is left untouched.
    ''' </summary>
    Public Sub UpdateRadioValues(ByRef rd As TornetoModel)
        Try
            If rd Is Nothing Then Exit Sub
            If rd.Channels Is Nothing Then Exit Sub

            ReadFreqTree()

        Catch ex As Exception

        End Try

        Try

        Catch ex As Exception

        End Try
    End Sub


    ''' <summary>
    ''' The tree holds one top-level node per channel, in channel order. Child 0 is the RX frequency
    ''' text, child 1 the TX frequency and the optional child 2 the bandwidth letter. GetFrequency
    ''' uses 1-based channel numbers, so tree node i is channel i + 1. Each channel is wrapped in
    ''' its own Try, so a channel whose text does not convert keeps whatever was set before the
    ''' failure, and the loop moves on.
    ''' </summary>
    Public Sub ReadFreqTree()

        If CurrentRadio Is Nothing Then Exit Sub
        If CurrentRadio.Channel Is Nothing Then Exit Sub

        Dim t As String
        For i = 0 To CurrentRadio.Channels.Count - 1
            Try
                t = Trim(Str(FreqTree.Nodes(i).Nodes(0).Text))
                Dim MyFreq As Frequency = Nothing
                CurrentRadio.GetFrequency(i + 1, MyFreq)
                If MyFreq IsNot Nothing Then
                    CurrentRadio.Channels(i).RXfreq = Convert.ToDouble(t)

                    t = Trim(FreqTree.Nodes(i).Nodes(1).Text)
                    MyFreq.TXfreq = Convert.ToDouble(t)

                    t = Trim(Str(FreqTree.Nodes(i).Nodes(0).Text))
                    MyFreq.RXfreq = Convert.ToDouble(t)

                    ' Only the first non-blank character of the bandwidth node counts: "W" or "w"
                    ' gives WIDE and "N" gives NARROW. Any other character, or a missing third
                    ' node, gives UNKNOWN. Blank bandwidth text throws before any assignment, so
                    ' the old bandwidth stays.
                    If FreqTree.Nodes(i).Nodes.Count > 2 Then
                        t = FreqTree.Nodes(i).Nodes(2).Text.Trim.First
                        t = t.ToUpper
                        Select Case t
                            Case "W"
                                MyFreq.Bandwidth = Frequency.BANDWIDTHTYPES.WIDE
                            Case "N"
                                MyFreq.Bandwidth = Frequency.BANDWIDTHTYPES.NARROW
                            Case Else
                                MyFreq.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                        End Select
                    Else
                        MyFreq.Bandwidth = Frequency.BANDWIDTHTYPES.UNKNOWN
                    End If

                End If

            Catch ex As Exception

            End Try

        Next

    End Sub

    ''' <summary>
    ''' Checks that every RX and TX frequency in the tree falls within the radio's band, allowing a
    ''' 1% margin each side. It returns True without checking when there is no radio or any band
    ''' value is missing. Zero or negative entries are skipped for the lower limit, and a channel
    ''' whose text does not convert is skipped. Its RX value still counts if only the TX text fails.
    ''' </summary>
    Public Function ValidateReadFreqTree() As Boolean
        Dim t As String
        ValidateReadFreqTree = True
        Dim LowestActualFreq As Double = 0
        ' Starts above any real frequency so the first positive entry becomes the lowest.
        Dim LowestSetFreq As Double = 9999999999.0
        Dim Highestactualfreq As Double = 0
        Dim HighSpecBand As Double
        Dim LowSpecBand As Double

        If CurrentRadio Is Nothing Then Return True
        If CurrentRadio.BANDRange Is Nothing Then
            Return True
        ElseIf CurrentRadio.LowerBandFreq Is Nothing Then
            Return True
        ElseIf CurrentRadio.UpperBandFreq Is Nothing Then
            Return True
        End If

        LowSpecBand = CurrentRadio.LowerBandFreq.Value
        HighSpecBand = CurrentRadio.UpperBandFreq.Value
        For i = 0 To CurrentRadio.Channels.Count - 1
            Dim NewFreq As Double
            Try
                t = Trim(Str(FreqTree.Nodes(i).Nodes(0).Text))
                Dim MyFreq As Frequency = Nothing
                CurrentRadio.GetFrequency(i + 1, MyFreq)
                If MyFreq IsNot Nothing Then
                    NewFreq = Convert.ToDouble(t)

                    If NewFreq < LowestSetFreq And NewFreq > 0 Then
                        LowestSetFreq = NewFreq
                    End If
                    If NewFreq > Highestactualfreq Then
                        Highestactualfreq = NewFreq
                    End If

                    t = Trim(FreqTree.Nodes(i).Nodes(1).Text)
                    NewFreq = Convert.ToDouble(t)
                    If NewFreq < LowestSetFreq And NewFreq > 0 Then
                        LowestSetFreq = NewFreq
                    End If
                    If NewFreq > Highestactualfreq Then
                        Highestactualfreq = NewFreq
                    End If
                End If

            Catch ex As Exception

            End Try

        Next

        ' For example, with a band of 400 to 470, any entry below 396 or any entry above 474.7
        ' fails. If no positive entry was found, the lowest stays at its start value and only the
        ' upper test can fail.
        If LowestSetFreq < LowSpecBand * 0.99 Then
            ValidateReadFreqTree = False
        ElseIf Highestactualfreq > HighSpecBand * 1.01 Then
            ValidateReadFreqTree = False
        Else
            ValidateReadFreqTree = True
        End If

    End Function

#End Region ' Save and Open radio data files


    ''' <summary>
    ''' Makes the WMX window once and shows the same instance on every later click; any error is
    ''' shown with its full text.
    ''' </summary>
    Private Sub WMXMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WMXMenuItem.Click
        Try

            If myWMXform Is Nothing Then myWMXform = New WMXform
            myWMXform.Show()

        Catch ex As Exception
            MsgBox("Error thrown 344: " & ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' Makes the DART test window once and reuses it afterwards.
    ''' </summary>
    Private Sub DARTTestToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DARTTestToolStripMenuItem.Click
        If m_DartTestForm Is Nothing OrElse m_DartTestForm.IsDisposed Then m_DartTestForm = New DARTTestForm
        m_DartTestForm.Show()
    End Sub

    ''' <summary>
    ''' Opens the firmware update window, or asks first when the update cannot go ahead. Nothing
    ''' happens without a connection. When the model has no boot loader, the firmware is older than
    ''' MinBootRev, or no version has been read yet, a Retry/Cancel box appears. Retry sets isBusy
    ''' and still opens the window, while Cancel stops. Only a non-blank version at or above
    ''' MinBootRev opens the window without asking.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click

        Dim okToShow As Boolean = False
        Dim isBusy As Boolean = False
        Try
            If Not MyCommPipe.Connected Then Exit Try
            If CurrentRadio.BootLoader = BOOTLOADERS.BOOT_NONE Then
                If MsgBox("Sorry. This model does not support firmware updating " & vbCrLf & " via RadioManager.  Click Cancel to cancel/stop.", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
                    isBusy = True
                End If
            ElseIf VersionIsAtLeast(CurrentRadio.FirmwareVersion.Value, CurrentRadio.MinBootRev) And CurrentRadio.FirmwareVersion.Value.Trim.Count > 0 Then
                okToShow = True
            ElseIf CurrentRadio.FirmwareVersion.Value <> "" Then
                If MsgBox("Error.  Cannot update firmware. " & vbCrLf & "Devices must have firmware version " & CurrentRadio.MinBootRev & " or later to upload. " & vbCrLf & " Your product has firmare version " & CurrentRadio.FirmwareVersion.Value, MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
                    isBusy = True
                End If
            Else
                If MsgBox("Error. You must discover radio and read firmware version first.", MsgBoxStyle.RetryCancel) = MsgBoxResult.Retry Then
                    isBusy = True
                End If
            End If
            If okToShow Or isBusy Then
                MyFirmwareUpdate.Show()
                ' Serial link settings are copied only for a COM port connection. For any other
                ' method the baud rate is set to 0 and the other serial fields keep their previous
                ' values.
                If MyCommPipe.MyCommMethod = CommunicationPipe.CommunicationMethod.COMport Then
                    MyFirmwareUpdate.OperationalBaud = MyCommPipe.COMbaud
                    MyFirmwareUpdate.Operationalbits = MyCommPipe.COMbits
                    MyFirmwareUpdate.Operationalstop = MyCommPipe.COMstop
                    MyFirmwareUpdate.OperationalParity = MyCommPipe.COMparity
                Else
                    MyFirmwareUpdate.OperationalBaud = 0
                End If
                ' The boot method and firmware version are given to the updater before it picks
                ' and reads the binary file.
                MyFirmwareUpdate.TargetBootMethod = CurrentRadio.BootLoader
                MyFirmwareUpdate.TargetFirmwareVer = CurrentRadio.FirmwareVersion.Value
                MyFirmwareUpdate.GetFileName()
                MyFirmwareUpdate.ReadBinFromFile()
            End If


        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Closes the main form, which ends the normal lifetime of the application's main window.
    ''' </summary>
    Private Sub ToolStripMenuItem6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem6.Click
        Try
            Me.Close()
        Catch ex As Exception

        End Try


    End Sub

    Private Sub ToolStripMenuItem14_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem14.Click

        AboutBox1.Show()

    End Sub

    ''' <summary>
    ''' Word-size changes go straight to MyCommPipe, without ticking any update checkbox.
    ''' </summary>
    Private Sub COMbits_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles COMbits.ValueChanged
        Try
            MyCommPipe.COMbits = COMbits.Value
        Catch ex As Exception

        End Try
    End Sub



#End Region
#Region " MISC CODE - May be removed"

    ''' <summary>
    ''' Only acts while connected: it queues the "OFF" command with an empty argument and records
    ''' OP_RESTART_RADIO as the current operation.
    ''' </summary>
    Private Sub OFFbutton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OFFbutton.Click
        Try
            If MyCommPipe.Connected Then

                PutInCommandQueue("OFF", "")

                CurrentOperation = APPOPTYPE.OP_RESTART_RADIO
            End If

        Catch ex As Exception

        End Try
    End Sub


#End Region

    Private Sub NMEAListBox_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles NMEAListBox.HandleCreated

    End Sub

    ''' <summary>
    ''' Any click on the list ticks Update5, even one that changes no check.
    ''' </summary>
    Private Sub NMEAListBox_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NMEAListBox.MouseClick
        Try
            Update5.Checked = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Recomputes the mask whenever the selection moves, so the text box follows the checked items.
    ''' </summary>
    Private Sub NMEAListBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NMEAListBox.SelectedIndexChanged
        Call calculateNMEAMASK()


    End Sub

    ''' <summary>
    ''' Builds the position-report mask by adding 2 raised to BitNum for every checked item whose
    ''' exact type is BinaryFeature; derived types and other items are skipped. For example, checked
    ''' items with bits 0 and 3 give 1 + 8 = 9, and nothing checked gives "0". The result is shown
    ''' as decimal text in TXBX_NmeaMASK.
    ''' </summary>
    Public Sub calculateNMEAMASK()

        Dim CurrentIndex As Integer
        Dim WordSizeinBits As Integer = 0
        Dim NMEAMASK As Integer = 0

        Try
            CurrentIndex = 0
            While CurrentIndex < NMEAListBox.Items.Count
                If NMEAListBox.Items.Item(CurrentIndex) IsNot Nothing Then
                    If NMEAListBox.Items.Item(CurrentIndex).GetType = GetType(BinaryFeature) Then
                        Dim MyMask As BinaryFeature = NMEAListBox.Items.Item(CurrentIndex)
                        If NMEAListBox.CheckedItems.Contains(MyMask) Then
                            NMEAMASK = NMEAMASK + 2 ^ MyMask.BitNum

                        End If
                    End If
                End If
                CurrentIndex += 1
            End While

            TXBX_NmeaMASK.Text = NMEAMASK.ToString

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Stop bits go straight to MyCommPipe; unlike the other serial handlers this has no Try, so an
    ''' error here reaches the caller.
    ''' </summary>
    Private Sub StopUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopUD.ValueChanged
        MyCommPipe.COMstop = StopUD.Value
    End Sub

    ''' <summary>
    ''' Parity is copied as the combo's display text, and only when an item is selected and that
    ''' text is not empty.
    ''' </summary>
    Private Sub ParityCombo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ParityCombo.SelectedIndexChanged
        Try
            If ParityCombo.SelectedIndex >= 0 Then
                If ParityCombo.Text.Count > 0 Then MyCommPipe.COMparity = ParityCombo.Text
            End If


        Catch ex As Exception

        End Try
    End Sub

    Private Sub In0List_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles In0List.SelectedIndexChanged

    End Sub

    Private Sub In0List_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles In0List.Validating

    End Sub

    Private Sub CheckedListBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Trig1CLB.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Cipher choice and key phrase changes both tick Update7.
    ''' </summary>
    Private Sub EncryptionDD_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncryptionDD.SelectedIndexChanged
        Try
            Update7.Checked = True
        Catch ex As Exception

        End Try
    End Sub

    Private Sub KeyPhrase_TextChanged_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyPhrase.TextChanged
        Try
            Update7.Checked = True
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Passes the chosen address to MyCommPipe as a hint only; with nothing selected the previous
    ''' hint stays.
    ''' </summary>
    Public Sub ServerIP_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If TCPServerIP.SelectedIndex >= 0 Then

                MyCommPipe.ServerAddrHint = TCPServerIP.SelectedItem

            End If

        Catch ex As Exception

        End Try
    End Sub


    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click

    End Sub

#Region "Communication - Private Subs for handling Com Port"




    ''' <summary>
    ''' Each time the menu opens, the WMX, firmware, parser and BERT items are shown only in expert
    ''' view. The firmware item is enabled only while connected. The early exit avoids working on a
    ''' menu that lacks the firmware item.
    ''' </summary>
    Private Sub ToolStripMenuItem1_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.DropDownOpened
        Try
            If ToolStripMenuItem1.DropDownItems.Item("ToolStripMenuItem5") Is Nothing Then Exit Sub

            WMXMenuItem.Visible = (MyAppSettings.ViewMode = viewMODES.EXPERT)
            ToolStripMenuItem1.DropDownItems.Item("ToolStripMenuItem5").Visible = (MyAppSettings.ViewMode = viewMODES.EXPERT)
            ViewMenuItem.DropDownItems.Item("DisplayParserTSMI").Visible = (MyAppSettings.ViewMode = viewMODES.EXPERT)
            ViewMenuItem.DropDownItems.Item("BERTToolStripMenuItem").Visible = (MyAppSettings.ViewMode = viewMODES.EXPERT)

            If MyCommPipe.Connected Then
                ToolStripMenuItem1.DropDownItems.Item("ToolStripMenuItem5").Enabled = True
            Else
                ToolStripMenuItem1.DropDownItems.Item("ToolStripMenuItem5").Enabled = False
            End If

        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Carrier-detect level changes are grouped with the LED and sleep settings under Update4.
    ''' </summary>
    Private Sub CarrDetectLevel_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CarrDetectLevel.ValueChanged
        Update4.Checked = True

    End Sub

    Private Sub COMBaudBox_SelectedIndexChanged_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles COMBaudBox.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Single-hop and repeater delay changes both tick Update9.
    ''' </summary>
    Private Sub SingleHopCB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SingleHopCB.CheckedChanged

        Update9.Checked = True
    End Sub

    Private Sub RepeaterDelayUD_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RepeaterDelayUD.ValueChanged

        Update9.Checked = True
    End Sub

    ''' <summary>
    ''' Makes the display parser window once and shows the same instance on later clicks.
    ''' </summary>
    Private Sub DisplayParserToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DisplayParserTSMI.Click

        Try
            If MyDisplayParser Is Nothing Then
                MyDisplayParser = New DisplayParser
            End If
            MyDisplayParser.Show()
        Catch ex As Exception

        End Try

    End Sub

    Private Sub ViewMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ViewMenuItem.Click

    End Sub

    ''' <summary>
    ''' Repeats the expert-only visibility rules from ToolStripMenuItem1_DropDownOpened, so the
    ''' items are correct whichever menu is opened first after a view change.
    ''' </summary>
    Private Sub ViewMenuItem_DropDownOpening(ByVal sender As Object, ByVal e As System.EventArgs) Handles ViewMenuItem.DropDownOpening

        Try
            If MyAppSettings.ViewMode = viewMODES.EXPERT Then
                ToolStripMenuItem1.DropDownItems.Item("ToolStripMenuItem5").Visible = True
                ViewMenuItem.DropDownItems.Item("DisplayParserTSMI").Visible = True
                ViewMenuItem.DropDownItems.Item("BERTToolStripMenuItem").Visible = True
            Else
                ToolStripMenuItem1.DropDownItems.Item("ToolStripMenuItem5").Visible = False
                ViewMenuItem.DropDownItems.Item("DisplayParserTSMI").Visible = False
                ViewMenuItem.DropDownItems.Item("BERTToolStripMenuItem").Visible = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Applies the RTS line state at once through MyCommPipe, rather than storing it for later.
    ''' </summary>
    Private Sub CB_RTSOn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_RTSOn.CheckedChanged
        Try
            MyCommPipe.SetRTS(CB_RTSOn.Checked)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Applies the DTR line state at once, in the same way as RTS.
    ''' </summary>
    Private Sub CB_DTROn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DTROn.CheckedChanged
        Try
            MyCommPipe.SetDTR(CB_DTROn.Checked)

        Catch ex As Exception

        End Try


    End Sub


#End Region ' Custom Subs - Private Subs for processing user interface


End Class
