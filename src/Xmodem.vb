''' <summary>
''' XMODEM sender (skeleton; the transfer is written in its own change).
''' </summary>
Public Class Xmodem
    Public Delegate Function StrWriter(ByRef s As String) As Boolean
    Public Delegate Function ChWriter(ByRef c As Char) As Boolean
    Public Delegate Function ByteWriter(ByRef b As Byte) As Boolean
    Public Delegate Function ByteArrayWriter(ByRef bt() As Byte, ByRef sz As Integer) As Boolean

    Public StrWriteFunction As StrWriter
    Public ChWriteFunction As ChWriter
    Public ByteWriteFunction As ByteWriter
    Public ByteArrayWriteFunction As ByteArrayWriter

    Public OneK As Boolean
    Public CancelTransfer As Boolean
    Public TransferTimer As New System.Timers.Timer
    Public StateCounter As Integer
    Public TransferInProgress As Boolean
    Public TotalBytesOut As Integer
    Public TotalBlocksSent As Integer
    Public TotalBlockErrors As Integer
    Public PersentDone As Integer
    Public ProtocolText As String = ""
    Public StatusText As String = ""

    Public Sub SendBytes(ByVal data() As Byte, ByVal count As Integer, ByVal sw As StrWriter, ByVal cw As ChWriter)
    End Sub
    Public Sub NewCharIn(ByVal b As Byte)
    End Sub
    Public Sub StopThread()
    End Sub
End Class
