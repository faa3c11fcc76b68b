Imports System.IO
Imports ShellControl

''' <summary>
''' Appends each byte passed to LogByte to a text file as one character and marks the file with date
''' and time lines. The constructor restores a LogSettings value from an XML file through XMLsaver,
''' falling back to the given folder and file name. UpdateForm copies that state and the logging
''' flag onto the window. The start button toggles BinaryLogging, opening or closing the shared
''' StreamWriter and Timer1; both LogByte and TimeStampInLog need that writer open before they
''' write.
''' </summary>
Public Class Logger
    Structure LogSettings
        Public FileName As String
        Public DirName As String
        Public TimeStamp As Boolean
        Public StampInterval As Integer
    End Structure
    Friend MySettingsFileName As String = "LoggerSettings.xml"
    Friend MyLogSettings As LogSettings
    Friend BinaryLogging As Boolean = False
    ''' <summary>
    ''' Counts bytes written since the form was created and is never reset when logging restarts.
    ''' </summary>
    Friend BytesLogged As Integer = 0
    Dim objStreamWriter As StreamWriter
    Sub New(ByVal Dir As String, ByVal fname As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        MyLogSettings = New LogSettings
        Try
            ' A missing or unreadable settings file leaves the empty structure, so DirName stays
            ' Nothing and the constructor arguments are used.
            LoadSettings(MySettingsFileName, MyLogSettings)
        Catch ex As Exception

        End Try
        If MyLogSettings.DirName Is Nothing Then
            MyLogSettings.DirName = Dir
            MyLogSettings.FileName = fname
        End If
        Try
            ' A stored interval of 0, as in a fresh structure, falls back to 60 seconds; a value
            ' outside the control's 1 to 999999 range throws and is ignored.
            If MyLogSettings.StampInterval > 0 Then
                UD_StampInterval.Value = MyLogSettings.StampInterval
            Else
                UD_StampInterval.Value = 60
            End If
            CB_InsertTimestamp.Checked = MyLogSettings.TimeStamp
        Catch ex As Exception

        End Try
        UpdateForm()

    End Sub
    Private Sub Logger_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling the close keeps this instance and its settings so the window can be shown
        ' again.
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        BinaryLogging = False
        Timer1.Enabled = False
        If objStreamWriter IsNot Nothing Then
            objStreamWriter.Close()
            objStreamWriter = Nothing
        End If
        UpdateForm()
        Hide()

    End Sub
    Private Sub Logger_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        UpdateForm()
    End Sub
    Sub UpdateForm()
        ' The static local is set once, on the first call, so it holds the button's colour before
        ' any green is applied.
        Static origcolor As Color = BUT_StartLog.BackColor
        TB_LogFileName.Text = MyLogSettings.DirName & MyLogSettings.FileName
        If BinaryLogging Then
            Text = "Log File Manager.  Logging Now"
            BUT_StartLog.Text = "STOP Logging"
            BUT_StartLog.BackColor = Color.LightGreen
        Else
            Text = "Log File Manager.  Not Logging..."
            BUT_StartLog.Text = "Start Logging"
            BUT_StartLog.BackColor = origcolor
        End If
        LBL_BytesLogged.Text = BytesLogged.ToString
    End Sub
    Friend Sub LogByte(ByVal bt As Byte)
        Static lasttime As Date = Now
        ' With per-message stamps on, a gap of more than 2 seconds inserts a time mark before the
        ' byte; bytes at 10:00:00 and 10:00:03 get a stamp before the second one.
        If CB_StampAll.Checked And Now.Subtract(lasttime).TotalSeconds > 2 Then
            TimeStampInLog()
        End If
        lasttime = Now
        If Not BinaryLogging Then Exit Sub
        Dim c As Char
        LBL_BytesLogged.Text = BytesLogged.ToString
        If objStreamWriter Is Nothing Then
            BinaryLogging = False
            UpdateForm()
            Exit Sub
        End If
        If objStreamWriter.BaseStream Is Nothing Then
            BinaryLogging = False
            UpdateForm()
            Exit Sub
        End If
        If BinaryLogging Then
            Try
                ' Bytes 0 to 255 map to the same code points, and the writer encodes them as
                ' UTF-8, so bytes above 127 take two bytes in the file.
                c = Convert.ToChar(bt)
                BytesLogged += 1
                If Not objStreamWriter.BaseStream.CanWrite Then
                End If
                objStreamWriter.Write(c)
                objStreamWriter.Flush()
            Catch ex As Exception

            End Try
        End If
    End Sub
    Private Sub BUT_StartLog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUT_StartLog.Click


        BinaryLogging = Not BinaryLogging
        Dim FNAME As String = TB_LogFileName.Text.Trim
        If BinaryLogging Then
            OpenLogStream(FNAME)
            If objStreamWriter Is Nothing Then
                BinaryLogging = False
                UpdateForm()
                Exit Sub
            End If
            Timer1.Enabled = True
            If CB_InsertTimestamp.Checked Then
                objStreamWriter.Write(vbCrLf & "}}STARTLOGGING{{" & vbCrLf)
                TimeStampInLog()
            End If

            MyLogSettings.TimeStamp = CB_InsertTimestamp.Checked
            MyLogSettings.StampInterval = UD_StampInterval.Value
            SaveSettings(MySettingsFileName, MyLogSettings)

        Else
            objStreamWriter.Close()
            objStreamWriter = Nothing
            Timer1.Enabled = False
        End If
        UpdateForm()
    End Sub
    Public Sub OpenLogStream(ByVal Fname As String)
        Try
            Dim Folder As String = Path.GetDirectoryName(Fname)
            If Folder <> "" Then Directory.CreateDirectory(Folder)
            If objStreamWriter Is Nothing Then
                ' Append mode adds to an existing file instead of replacing it.
                objStreamWriter = New StreamWriter(Fname, True)
            End If
            Dim ofd As New OpenFileDialog
            ofd.FileName = Fname
            ' For C:\Logs\radio.txt, p is 8, so DirName becomes C:\Logs\ and SafeFileName gives
            ' radio.txt; with no backslash, p is 0 and DirName is empty.
            Dim p As Integer = InStrRev(Fname, "\")
            MyLogSettings.DirName = Strings.Left(Fname, p)
            MyLogSettings.FileName = ofd.SafeFileName
        Catch ex As Exception

        End Try

    End Sub
    Public Sub SaveSettings(ByVal Fname As String, ByRef rd As Object)
        Dim x As New XMLsaver
        Try
            x.SaveToXML(Fname, rd, rd.GetType)

        Catch ex As Exception
        End Try
        x = Nothing
    End Sub
    Public Sub LoadSettings(ByVal Fname As String, ByRef rd As Object)
        Dim x As New XMLsaver
        Try
            x.RestoreXMLobject(Fname, rd)
        Catch ex As Exception
        End Try
        x = Nothing
    End Sub
    Private Sub BUT_ChangeLogFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUT_ChangeLogFile.Click
        Dim ofd As New OpenFileDialog
        ofd.InitialDirectory = GetDirName(TB_LogFileName.Text)
        ofd.FileName = MyLogSettings.FileName
        ofd.Filter = "All Files (*.*)|*.*"
        ofd.ValidateNames = False
        ofd.CheckFileExists = False
        If ofd.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' CheckFileExists was set False above, so the Else branch always runs and stores the bare
        ' name and its folder.
        If ofd.CheckFileExists And ofd.CheckPathExists Then
            MyLogSettings.FileName = ofd.FileName
            MyLogSettings.DirName = ofd.FileName
            ChangeLogFile()
        Else
            MyLogSettings.FileName = ofd.SafeFileName
            MyLogSettings.DirName = GetDirName(ofd.FileName)
            ChangeLogFile()
        End If
        UpdateForm()
    End Sub
    Public Sub ChangeLogFile()
        SaveSettings(MySettingsFileName, MyLogSettings)
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Process.Start("explorer.exe", "/e," & MyLogSettings.DirName)
    End Sub

    Private Sub CB_LogWMX_CheckedChanged(ByVal sender As System.Object, _
                                                 ByVal e As System.EventArgs) Handles CB_InsertTimestamp.CheckedChanged
        If CB_InsertTimestamp.Checked Then
            UD_StampInterval.Visible = True
            LB_InsertDT.Visible = True
        Else
            UD_StampInterval.Visible = False
            LB_InsertDT.Visible = False
        End If
    End Sub

    Private LastTimeStamp As Date = Now
    
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        LBL_BytesLogged.Text = BytesLogged.ToString
        If BinaryLogging And CB_InsertTimestamp.Checked Then
            ' With an interval of 60 and a last stamp at 10:00:00, the first tick at or after
            ' 10:01:00 writes the next stamp.
            If Now.Subtract(LastTimeStamp).TotalSeconds >= UD_StampInterval.Value Then
                LastTimeStamp = Now
                TimeStampInLog()
            End If
        End If

    End Sub
    Sub TimeStampInLog()
        Dim StampText As String
        Dim StampTime As DateTime = DateAndTime.Now
        ' Keeps the byte count from the last stamp, so no new stamp is written until another byte
        ' is logged; -1 lets the first call write.
        Static LastStampedCount As Integer = -1

        If LastStampedCount <> BytesLogged Then
            LastStampedCount = BytesLogged
            StampText = vbCrLf & ">>TIME " & StampTime.Date.ToShortDateString & " " & StampTime.TimeOfDay.ToString & "<<" & vbCrLf
            Try
                ' Errors are swallowed, including when no writer is open; the text reaches the
                ' file with the next flushed byte or on close.
                objStreamWriter.Write(StampText)
            Catch ex As Exception
            End Try
        End If

    End Sub

End Class
