Imports System.Diagnostics

''' <summary>
''' Starts the stand-in radio on a free port of 127.0.0.1 and joins the program to it as the
''' Communications group does: "TCP Client", host and port, then the Discover states.
''' </summary>
Public Class RadioHarness
    Implements IDisposable

    Public ReadOnly Radio As Process
    Public ReadOnly Port As Integer
    Public ReadOnly Form As Manager
    ''' <summary>What the stand-in printed: each command line it took and its reply.</summary>
    Public ReadOnly Log As New List(Of String)

    Public Sub New(ParamArray options As String())
        Dim info As New ProcessStartInfo("mono", "RadioStandIn.exe --port 0 " & String.Join(" ", options))
        info.WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory
        info.UseShellExecute = False
        info.RedirectStandardOutput = True
        Radio = Process.Start(info)
        Port = CInt(Radio.StandardOutput.ReadLine().Split(":"c).Last())
        Dim reader As New Threading.Thread(Sub()
                                               Dim line As String = Radio.StandardOutput.ReadLine()
                                               While line IsNot Nothing
                                                   SyncLock Log
                                                       Log.Add(line)
                                                   End SyncLock
                                                   line = Radio.StandardOutput.ReadLine()
                                               End While
                                           End Sub)
        reader.IsBackground = True
        reader.Start()
        ComState = csSTATE.IDLE    ' as at a program start; a closed Manager leaves its last state
        Form = RadioManager.My.MyProject.Forms.Manager
        Form.Show()
        Form.ComPortList.SelectedItem = "TCP Client"
        HostIPaddress = "127.0.0.1"
        HostPortNumber = Port
        Pump(Function() ComState = csSTATE.IDLE)
    End Sub

    ''' <summary>Discover over TCP: what DiscoverButton_Click starts for a COM port.</summary>
    Public Function Discover() As Boolean
        CurrentOperation = COperation.qSearchRadio
        ComState = csSTATE.OPEN_CONNECTION
        Return Pump(Function() ComState = csSTATE.READY4COMMAND AndAlso CurrentOperation = 0, 20)
    End Function

    ''' <summary>Runs the message loop until the condition holds or the time is up.</summary>
    Public Shared Function Pump(ByVal condition As Func(Of Boolean), Optional ByVal seconds As Double = 10) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        While Not condition() AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        End While
        Return condition()
    End Function

    ''' <summary>
    ''' Answers the next modal window the program opens as a user would: types fileName, if given,
    ''' into a file dialog's name box, then presses the button with that caption.
    ''' </summary>
    Public Shared Sub AnswerDialog(ByVal button As String, Optional ByVal fileName As String = Nothing)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Dim dialog As Form = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(f) f.Modal)
                               If dialog Is Nothing Then Exit Sub
                               t.Stop()
                               If fileName IsNot Nothing Then dialog.Controls.OfType(Of ComboBox).Last(Function(c) c.GetType Is GetType(ComboBox)).Text = fileName
                               dialog.Controls.OfType(Of Button).First(Function(b) b.Text = button).PerformClick()
                           End Sub
        t.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Application.DoEvents()
        If Not Radio.HasExited Then Radio.Kill()
        Radio.Dispose()
    End Sub

End Class
