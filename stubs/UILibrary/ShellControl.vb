' Stand-in for UILibrary.ShellControl, the outside terminal control that can't be had here.
' It holds only what RadioManager calls: a terminal text area that shows received text
' (CR, LF, backspace; bounded length), passes typed keys to the program through KeyPress,
' KeyDown and KeyUp, and accepts dropped files.
Namespace UILibrary

    Public Class ShellControl
        Inherits UserControl

        ''' <summary>Characters kept; older text is dropped from the front.</summary>
        Public Property MaxTextLength As Integer = 20000

        Private ReadOnly Shell As New TextBox

        Public Sub New()
            Shell.Multiline = True
            Shell.ReadOnly = True
            Shell.ScrollBars = ScrollBars.Vertical
            Shell.Dock = DockStyle.Fill
            Shell.Font = New Font(FontFamily.GenericMonospace, 9.0F)
            Shell.BackColor = Color.White
            Shell.AllowDrop = True
            Controls.Add(Shell)
            AddHandler Shell.KeyPress, Sub(s, e) OnKeyPress(e)
            AddHandler Shell.KeyDown, Sub(s, e) OnKeyDown(e)
            AddHandler Shell.KeyUp, Sub(s, e) OnKeyUp(e)
            AddHandler Shell.MouseDoubleClick, Sub(s, e) OnMouseDoubleClick(e)
            AddHandler Shell.DragEnter, Sub(s, e) OnDragEnter(e)
            AddHandler Shell.DragOver, Sub(s, e) OnDragOver(e)
            AddHandler Shell.DragLeave, Sub(s, e) OnDragLeave(e)
            AddHandler Shell.DragDrop, Sub(s, e) OnDragDrop(e)
        End Sub

        Public Overrides Property AllowDrop As Boolean
            Get
                Return MyBase.AllowDrop
            End Get
            Set(value As Boolean)
                MyBase.AllowDrop = value
                Shell.AllowDrop = value
            End Set
        End Property

        Public Property ShellTextBackColor As Color
            Get
                Return Shell.BackColor
            End Get
            Set(value As Color)
                Shell.BackColor = value
            End Set
        End Property

        Public Property ShellTextForeColor As Color
            Get
                Return Shell.ForeColor
            End Get
            Set(value As Color)
                Shell.ForeColor = value
            End Set
        End Property

        Public Overrides Property Text As String
            Get
                Return Shell.Text
            End Get
            Set(value As String)
                Shell.Text = If(value, "")
            End Set
        End Property

        Public Sub Clear()
            Shell.Clear()
        End Sub

        ''' <summary>
        ''' Shows text as a terminal does: CR, LF or CR LF start a new line, backspace removes the
        ''' last character of the line, other control characters are dropped.
        ''' </summary>
        Public Sub WriteText(ByVal text As String)
            If String.IsNullOrEmpty(text) Then Return
            Dim sb As New System.Text.StringBuilder(Shell.Text)
            For Each c As Char In text
                Select Case c
                    Case ControlChars.Cr
                        sb.Append(ControlChars.CrLf)
                    Case ControlChars.Lf
                        If Not LastWasCr Then sb.Append(ControlChars.CrLf)
                    Case ControlChars.Back
                        If sb.Length > 0 AndAlso sb(sb.Length - 1) <> ControlChars.Lf Then sb.Length -= 1
                    Case Else
                        If AscW(c) >= 32 OrElse c = ControlChars.Tab Then sb.Append(c)
                End Select
                LastWasCr = (c = ControlChars.Cr)
            Next
            If sb.Length > MaxTextLength Then sb.Remove(0, sb.Length - MaxTextLength)
            Shell.Text = sb.ToString
            Shell.SelectionStart = Shell.TextLength
            Shell.ScrollToCaret()
        End Sub

        Private LastWasCr As Boolean

    End Class

End Namespace
