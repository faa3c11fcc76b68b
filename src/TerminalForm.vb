''' <summary>
''' The separate terminal window. Received bytes arrive through AddText from
''' Communications.ProcessNewData; typed keys go to the comm pipe given to the constructor.
''' Closing only hides the window, so ShowCommterminal can show the same instance again.
''' </summary>
Public Class TerminalForm

    Private MyPipe As CommunicationPipe

    ''' <summary>
    ''' Read by WMXform: when set, sent WMX frames are also shown here.
    ''' </summary>
    Public ShowCharEcho As Boolean
    Public AddLinefeed As Boolean

    Public Sub New(ByVal pipe As CommunicationPipe)
        InitializeComponent()
        MyPipe = pipe
    End Sub

    ''' <summary>
    ''' Shows received bytes, each byte as the character of the same value (code page 28591).
    ''' </summary>
    Public Sub AddText(ByVal SomeBytes As Byte())
        Try
            Terminal.WriteText(System.Text.Encoding.GetEncoding(28591).GetString(SomeBytes))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub AddText(ByVal SomeChars As Char())
        Try
            Terminal.WriteText(New String(SomeChars))
        Catch ex As Exception
        End Try
    End Sub

    Public Sub Clear()
        Terminal.Clear()
    End Sub

    ''' <summary>
    ''' Called right after the state machine colours the main TerminalWindow, so this window takes
    ''' the same colours; off-line it is grey.
    ''' </summary>
    Public Sub ConnectedLook(ByVal Connected As Boolean)
        Terminal.ShellTextBackColor = If(Connected, Manager.TerminalWindow.ShellTextBackColor, Color.Gainsboro)
        Terminal.ShellTextForeColor = Manager.TerminalWindow.ShellTextForeColor
    End Sub

    Private Sub Terminal_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Terminal.KeyPress
        If MyPipe IsNot Nothing AndAlso MyPipe.Connected Then
            MyPipe.Write(e.KeyChar)
            e.Handled = True
        End If
    End Sub

    Private Sub TerminalForm_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Hide()
        End If
    End Sub

End Class
