Public Class TerminalForm
    Inherits Form
    Public ShowCharEcho As Boolean
    Public AddLinefeed As Boolean
    Public Sub New(ByVal pipe As CommunicationPipe)
    End Sub
    Public Sub AddText(ByVal b As Byte())
    End Sub
    Public Sub AddText(ByVal c As Char())
    End Sub
    Public Sub ConnectedLook(ByVal connected As Boolean)
    End Sub
    Public Sub Clear()
    End Sub
End Class
