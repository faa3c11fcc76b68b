''' <summary>
''' Shows a chosen file's icon, name and path, and on Send raises SendString with the file's text
''' from a worker thread. The worker reads the file twice: first to count its characters for
''' progress, then to send each line either whole or one character at a time, with the configured
''' delays. The UI thread and the worker share the ShouldRun flag, and the UI clears it to cancel.
''' The worker routes its UI changes through Invoke.
''' </summary>
Public Class FileTransmit
    Private _file As String
    Public Property File() As String
        Get
            Return _file
        End Get
        Set(ByVal value As String)
            _file = value

            ' A path that doesn't exist is still stored, but the icon and labels keep their old
            ' values.
            If My.Computer.FileSystem.FileExists(_file) Then
                Dim fileicon As Icon = Icon.ExtractAssociatedIcon(_file)

                If fileicon Is Nothing Then
                    fileicon = System.Drawing.SystemIcons.Question
                End If

                fileIconPictureBox.Image = fileicon.ToBitmap()
                fileNameLabel.Text = System.IO.Path.GetFileName(_file)
                filePathLabel.Text = System.IO.Path.GetFullPath(_file)
            End If
        End Set
    End Property

    Public Delegate Sub SendStringDelegate(ByRef s As String)
    Public Event SendString As SendStringDelegate
    Public Property CharacterDelay As Integer
    Public Property LineDelay As Integer

    Private SendThread As Threading.Thread
    Private ShouldRun As Boolean = False

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        CharacterDelay = 20
        LineDelay = 100

        ' The formatting-enabled bindings let edits in the text boxes change the delays that the
        ' worker reads while it runs.
        characterDelayTextBox.DataBindings.Add("text", Me, "CharacterDelay", True)
        lineDelayTextBox.DataBindings.Add("text", Me, "LineDelay", True)

        ' Add any initialization after the InitializeComponent() call.
    End Sub

    Private Sub UIShowProgress()
        If InvokeRequired Then
            ' The worker thread calls this, so the call is re-run on the UI thread.
            Invoke(Sub() UIShowProgress())
        Else
            Me.sendButton.Visible = False
            progressBar.Visible = True
            cnclbutton.Visible = True
        End If
    End Sub

    Private Sub UIShowSend()
        If InvokeRequired Then
            Invoke(Sub() UIShowSend())
        Else
            Me.sendButton.Visible = True
            progressBar.Visible = False
            cnclbutton.Visible = False
        End If
    End Sub

    Private Sub SetProgress(ByVal Percent As Double)
        If InvokeRequired Then
            Invoke(Sub() SetProgress(Percent))
        Else
            ' Percent is a fraction, so with Maximum 10000 a value of 0.25 gives 2500; a value of
            ' 0.005 gives 50, which Max raises to 100; Min caps overshoot at Maximum.
            progressBar.Value = Math.Min(Math.Max(Percent * progressBar.Maximum, 100), progressBar.Maximum)
        End If
    End Sub

    Private Sub sendButton_Click(sender As Object, e As System.EventArgs) Handles sendButton.Click
        If My.Computer.FileSystem.FileExists(File) Then

            UIShowProgress()

            progressBar.Value = 0
            progressBar.Maximum = 10000

            SendThread = New Threading.Thread(AddressOf SendFile)
            ' The flag must be set before Start, or the worker's loop could exit at once.
            ShouldRun = True
            SendThread.Start()
        End If
    End Sub

    Private Sub cnclbutton_Click(sender As Object, e As System.EventArgs) Handles cnclbutton.Click
        StopSend()
        UIShowSend()
    End Sub

    Private Sub StopSend()
        ShouldRun = False

        If (SendThread IsNot Nothing AndAlso SendThread.IsAlive()) Then
            Try
                ' Join waits at most one second; the worker checks ShouldRun only between
                ' characters and before each line delay.
                SendThread.Join(1000)
            Catch
            End Try
        End If
    End Sub

    Private Sub SendFile()
        Dim reader As IO.StreamReader = Nothing
        Try
            reader = New IO.StreamReader(File)
            Dim line As String = ""
            ' A VB array bound of 1 << 13 gives 8193 elements.
            Dim buffer() As Char = New Char(1 << 13) {}

            Dim total As Long = 0
            Dim quant As Integer = 0

            Do
                quant = reader.Read(buffer, 0, buffer.Length)
                total += quant
            Loop While quant > 0

            ' An empty file counts as 1 so that sent / total never divides by zero.
            If total = 0 Then total = 1

            reader.Close()
            reader = New IO.StreamReader(File)

            Dim sent As Long = 0

            While (ShouldRun = True And reader.Peek <> -1)
                ' ReadLine drops the line ending and CRLF is appended, so sent can exceed total:
                ' "ab" plus LF counts 3 but sends 4.
                line = reader.ReadLine & vbCrLf

                ' With no character delay, the whole line goes out in a single event.
                If CharacterDelay = 0 Then
                    RaiseEvent SendString(line)
                    sent += line.Length

                    SetProgress(sent / total)
                Else
                    Dim i As Integer = 0

                    While (ShouldRun = True And i < line.Length)
                        RaiseEvent SendString(line.Substring(i, 1))

                        i += 1
                        sent += 1

                        SetProgress(sent / total)
                        Threading.Thread.Sleep(CharacterDelay)
                    End While
                End If

                If (ShouldRun = True) Then
                    Threading.Thread.Sleep(LineDelay)
                End If
            End While

            reader.Close()
        Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
            MessageBox.Show(ex.Message)
        Catch
        Finally
            If reader IsNot Nothing Then reader.Dispose()
            UIShowSend()
        End Try

        ShouldRun = False
    End Sub
End Class
