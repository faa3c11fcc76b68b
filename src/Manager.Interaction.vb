Imports System.Windows
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Drawing
Imports System.IO
Imports Microsoft.Win32
Imports OfficeOpenXml
Imports System.Security.Cryptography
Imports System.Xml.Serialization


Partial Public Class Manager
    Inherits System.Windows.Forms.Form

#Region "Appsetting handler"

    ''' <summary>
    ''' Groups the view mode, advanced view mode and assistance level into one object, held in the
    ''' shared MyAppSettings.
    ''' </summary>
    Public Class AppSettings
        Public ViewMode As viewMODES
        Public AdvView As viewMODES
        Public Assistance As helpNeeded
    End Class

    ''' <summary>
    ''' The explicit values keep each member tied to a fixed integer, so a stored number maps to the
    ''' same member.
    ''' </summary>
    Public Enum helpNeeded As Integer
        Firsttimer = 0
        NoHelp = 1
        NeedsHelp = 2
    End Enum

    Public Enum viewMODES As Integer
        BASIC = 0
        EXPERT = 1
        RadioRead = 2
        UnreadRadio = 3
    End Enum

#End Region


#Region "Interaction-Dragdrop"

    ''' <summary>
    ''' Gathers both dragged text and dropped file paths into one list, so plain text that happens
    ''' to be a path is treated like a dropped file by the drag handlers.
    ''' </summary>
    Private Function GetDragFiles(ByRef e As DragEventArgs) As List(Of String)
        Dim L As New List(Of String)
        If e.Data.GetDataPresent(DataFormats.Text) Then
            L.Add(e.Data.GetData(DataFormats.Text))
        End If
        If e.Data.GetDataPresent(DataFormats.FileDrop) Then
            L.AddRange(e.Data.GetData(DataFormats.FileDrop))
        End If
        Return L
    End Function

    ''' <summary>
    ''' Shows the copy cursor only if at least one dragged item names an existing file; otherwise
    ''' the drop is refused.
    ''' </summary>
    Private Sub TerminalWindow_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TerminalWindow.DragEnter
        e.Effect = DragDropEffects.None
        For Each s As String In GetDragFiles(e)
            If My.Computer.FileSystem.FileExists(s) Then
                e.Effect = DragDropEffects.Copy
                Exit For
            End If
        Next
    End Sub

    Private Sub TerminalWindow_DragLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TerminalWindow.DragLeave
    End Sub

    ''' <summary>
    ''' The transfer window is rebuilt when it was never made or has been closed (disposed), and
    ''' every existing file is assigned in turn to that same window's File property.
    ''' </summary>
    Private Sub TerminalWindow_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles TerminalWindow.DragDrop
        For Each s As String In GetDragFiles(e)
            If My.Computer.FileSystem.FileExists(s) Then
                If FileTransferWindow Is Nothing Then
                    FileTransferWindow = New FileTransmit
                End If
                If FileTransferWindow.IsDisposed Then
                    FileTransferWindow = New FileTransmit
                End If
                If Not FileTransferWindow.Visible Then
                    FileTransferWindow.Show()
                End If
                FileTransferWindow.File = s
            End If
        Next
    End Sub

    ''' <summary>
    ''' Relays text from the file transfer window to this form's SendString.
    ''' </summary>
    Private Sub FileTransferWindow_SendString(ByRef s As String) Handles FileTransferWindow.SendString
        SendString(s)
    End Sub

#End Region

    ''' <summary>
    ''' A COM port link passes its own baud rate to the test; TCP client, TCP server and any other
    ''' method all use 4800. Any exception is swallowed, so a failure shows nothing.
    ''' </summary>
    Private Sub BERTToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BERTToolStripMenuItem.Click
        Try
            If MyBERT Is Nothing Then
                MyBERT = New BERT
            End If
            Select Case MyCommPipe.MyCommMethod
                Case Is = CommunicationPipe.CommunicationMethod.COMport
                    MyBERT.SHowBert(MyCommPipe.COMbaud)
                Case Is = CommunicationPipe.CommunicationMethod.TCPclient
                    MyBERT.SHowBert(4800)
                Case Is = CommunicationPipe.CommunicationMethod.TCPserver
                    MyBERT.SHowBert(4800)
                Case Else
                    MyBERT.SHowBert(4800)
            End Select
        Catch ex As Exception

        End Try
    End Sub

    Private Sub LogFileManagerToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogFileManagerToolStripMenuItem.Click
        If MyLogger Is Nothing Then
            MyLogger = New Logger(LogFilePath, LogFileName)
        End If
        MyLogger.Show()
    End Sub

    ''' <summary>
    ''' Ticks the matching update box only while the combo is visible, so changes made while it is
    ''' hidden leave the box as it is.
    ''' </summary>
    Private Sub CDoperationCombo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CDoperationCombo.SelectedIndexChanged
        If Me.CDoperationCombo.Visible = True Then Me.Update4.Checked = True
    End Sub

    Private Sub CB_PrimaryProtocol_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PrimaryProtocol.SelectedIndexChanged
        If Me.CB_PrimaryProtocol.Visible = True Then Me.UpdateOTA.Checked = True
    End Sub

    Private Sub CB_AlternateProtocol_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_AlternateProtocol.SelectedIndexChanged
        If Me.CB_AlternateProtocol.Visible = True Then Me.UpdateOTA.Checked = True
    End Sub

    Private Sub TB_ListenAddr_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs) Handles TB_ListenAddr.MaskInputRejected
    End Sub

    Private Sub MaskedTextBox3_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs)

    End Sub

    Private Sub RadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.UpdatePaging.Checked = True  'Set pageupdate if the radiobutton is touched
    End Sub

    Private Sub UpdatePaging_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub MTB_PgCC1_MaskInputRejected(ByVal sender As Object, ByVal e As System.Windows.Forms.MaskInputRejectedEventArgs)

    End Sub

    Private Sub MTB_PgCC1_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MTB_PgCC1.TextChanged
        Me.UpdatePaging.Checked = True 'Set pageupdate if the text is touched
    End Sub

    Private Sub MTB_PgCC2_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MTB_PgCC2.TextChanged
        Me.UpdatePaging.Checked = True 'Set pageupdate if the text is touched
    End Sub




    Private Sub RB_PgPMon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CB_PgDataFormat_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PgDataFormat.SelectedIndexChanged
        Me.UpdatePaging.Checked = True 'Set pageupdate when touching the dataformat combobox
    End Sub

    Private Sub CB_PgRate_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_PgRate.SelectedIndexChanged
        Me.UpdatePaging.Checked = True 'set pageupdate when touching Datarate combobox
    End Sub

    ''' <summary>
    ''' Besides marking paging for update, checking power-off disables both masked code boxes and
    ''' unchecking enables them again.
    ''' </summary>
    Private Sub RB_PgPMoff_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_PgPMoff.CheckedChanged
        Me.UpdatePaging.Checked = True 'set pageupdate when Poweroff  RB is touched
        If RB_PgPMoff.Checked = True Then
            MTB_PgCC1.Enabled = False
            MTB_PgCC2.Enabled = False
        Else
            MTB_PgCC1.Enabled = True
            MTB_PgCC2.Enabled = True
        End If
    End Sub


    Private Sub TerminalWindow_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TerminalWindow.KeyDown
        ' Only key presses with Ctrl held are left unhandled; every other key is flagged Handled
        ' so the terminal is told not to process it further.
        If Not e.Control Then e.Handled = True
    End Sub

    Private Sub TerminalWindow_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles TerminalWindow.Load
    End Sub

    Private Sub TerminalWindow_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TerminalWindow.KeyUp
    End Sub

    Private Sub settingComparisonMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingComparisonMenuItem.Click
        If SettingCompareWindow Is Nothing OrElse SettingCompareWindow.IsDisposed Then SettingCompareWindow = New SettingCompare()
        SettingCompareWindow.Show()
    End Sub

    Private Sub TechTableToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TechTableToolStripMenuItem.Click
        TechTable.Show()
    End Sub

    ''' <summary>
    ''' The field must hold an integer number of milliseconds; otherwise a message asks for one and
    ''' nothing is sent. The sleep runs on the UI thread, so the form is frozen for that time.
    ''' </summary>
    Private Sub resetATCTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles resetATCTButton.Click
        Dim FixTime As Integer
        If Not Integer.TryParse(atctFixTime.Text, FixTime) Then
            MsgBox("Enter the fix time in milliseconds.")
            Exit Sub
        End If
        ' The pause between the "+++" escape and the ATCT command leaves the Hayes guard time, so
        ' the modem can see the escape on its own before the command arrives.
        MyCommPipe.Write("+++")
        System.Threading.Thread.Sleep(FixTime)
        MyCommPipe.Write("ATCT 60000" + vbCrLf)
    End Sub

    Private Sub TextBoxCommchars_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxCommchars.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.TextBoxCommchars.Clear()
        End If
    End Sub

    Private Sub TextBoxCommchars_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxCommchars.TextChanged

    End Sub

    ''' <summary>
    ''' Clicking the label restores the key phrase to the current radio's crypto default.
    ''' </summary>
    Private Sub Label33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label33.Click
        Me.KeyPhrase.Text = CurrentRadio.Crypto.DefaultValue
    End Sub

    Private Sub Manager_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            If MyAppSettings Is Nothing Then Exit Sub
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Interaction_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TC_Interaction.SelectedIndexChanged

    End Sub

    ''' <summary>
    ''' Centres the status label in GroupBox4. Text with both "COM" and "closed" lets the label size
    ''' itself; any other text is measured and the width is set by hand.
    ''' </summary>
    Private Sub StatusTextTop_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusTextTop.TextChanged
        Dim LO, CTRX As Integer

        If StatusTextTop.Text.Contains("COM") And StatusTextTop.Text.Contains("closed") Then
            StatusTextTop.AutoSize = True
        Else
            StatusTextTop.AutoSize = False
            Dim T = StatusTextTop.CreateGraphics()
            StatusTextTop.Width = T.MeasureString(StatusTextTop.Text, StatusTextTop.Font).Width
            T.Dispose()
        End If

        ' "/" gives a Double that is rounded back to an Integer. A 201-pixel label gives 100.5,
        ' which rounds to even (100). With a 500-wide group the label's X is then 250 - 100 = 150.
        LO = StatusTextTop.Width / 2
        CTRX = GroupBox4.Width / 2

        StatusTextTop.Location = New Point(CTRX - LO, StatusTextTop.Location.Y)

    End Sub

    ''' <summary>
    ''' Rebuilds the port list from the serial port names, keeping only the digits of each. For
    ''' example, "COM12" becomes "COM12" again.
    ''' </summary>
    Private Sub RefComListBut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RefComListBut.Click
        'Clear the list
        'Read available ports
        'Add tcp

        Dim L As New List(Of String)
        Dim K As Integer
        Dim N As String
        For Each S As String In My.Computer.Ports.SerialPortNames
            N = S
            Dim D As String = ""
            For Each CA As Char In N.ToCharArray
                If Char.IsDigit(CA) Then D = D + CA.ToString
            Next
            If D <> "" Then K = D
            L.Add("COM" + K.ToString)
        Next

        L.Add(TCPCLIENT_TXT)
        L.Add(TCPSERVER_TXT)
        ' A string sort, so "COM10" comes before "COM2", and both TCP entries follow the COM
        ' entries. With no serial ports, index 0 is "TCP Client".
        L.Sort()
        ComPortList.Items.Clear()
        For AS1 = 0 To L.Count - 1
            ComPortList.Items.Add(L(AS1))
        Next
        ComPortList.SelectedIndex = 0
        ComPortList.Refresh()

    End Sub

    ''' <summary>
    ''' A keyed VB Collection cannot overwrite an entry, and adding an existing key throws, so an
    ''' existing colour is removed before the new one is added. The tab control is refreshed even
    ''' when the dialog is cancelled.
    ''' </summary>
    Private Sub BackgroundToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BackgroundToolStripMenuItem.Click

        Dim CD As New ColorDialog
        If CD.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Not ColorCollector.Contains("BGColor") Then
                ColorCollector.Add(CD.Color, "BGColor")
            Else
                ColorCollector.Remove("BGColor")
                ColorCollector.Add(CD.Color, "BGColor")
            End If
        End If
        TC_Interaction.Refresh()

    End Sub

    ''' <summary>
    ''' Same replace-by-remove-then-add pattern as the background colour, under the "TxtColor" key.
    ''' </summary>
    Private Sub TextToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextToolStripMenuItem.Click

        Dim CD As New ColorDialog
        If CD.ShowDialog = Windows.Forms.DialogResult.OK Then
            If Not ColorCollector.Contains("TxtColor") Then
                ColorCollector.Add(CD.Color, "TxtColor")
            Else
                ColorCollector.Remove("TxtColor")
                ColorCollector.Add(CD.Color, "TxtColor")
            End If
        End If
        TC_Interaction.Refresh()

    End Sub

    Private Sub BUT_Expert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        MyAppSettings.ViewMode = viewMODES.EXPERT
        MyAppSettings.ViewMode = MyAppSettings.ViewMode
    End Sub

    Private Sub ModbusCommunicatorToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

    End Sub

    ''' <summary>
    ''' One handler serves all six terminal command buttons, sending each button's trimmed caption
    ''' as the command.
    ''' </summary>
    Private Sub BUT_TM_PPP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUT_TM_Exit.Click, BUT_TM_PPP.Click, BUT_TM_ATVR.Click, BUT_RR.Click, BUT_RT.Click, BUT_RX.Click
        Dim BU As Button = sender
        If BU Is Nothing Then
            Exit Sub
        End If
        Dim S As String = BU.Text.Trim
        ' Captions containing "+++" and single-character captions are sent bare; all others get a
        ' carriage return. For example, "ATVR" is sent as "ATVR" plus CR, while "+++" goes out
        ' unchanged.
        If Not S.Contains("+++") And S.Trim.Length > 1 Then S = S + vbCr
        ' When the pipe is not connected, the click is dropped without any message.
        If MyCommPipe.Connected Then
            MyCommPipe.Write(S)
        End If
    End Sub


    ''' <summary>
    ''' Clears both the terminal and the typed-characters box; any exception is swallowed.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Try
            TerminalWindow.Clear()
            TextBoxCommchars.Clear()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clipboard text is written exactly as copied, with no line ending added.
    ''' </summary>
    Private Sub BUT_TM_Paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUT_TM_Paste.Click
        If Clipboard.GetDataObject().GetDataPresent(DataFormats.Text) Then
            Dim S As String = Clipboard.GetData(DataFormats.Text)
            MyCommPipe.Write(S)
        End If
    End Sub

    Private Sub CommTerminalWindowToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommTerminalWindowToolStripMenuItem.Click
        ShowCommterminal(True)
    End Sub

End Class
