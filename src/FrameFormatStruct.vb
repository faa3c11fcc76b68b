#Region "WMX frame format value and text"

''' <summary>
''' Pairs an integer value with its text; the constructor only copies both arguments and never
''' writes back through ByRef.
''' </summary>
Friend Class FrameFormatStruct
    Public value As Integer
    Public Text As String

    'Constructor for the class
    Sub New(ByRef v As Integer, ByRef T As String)
        Try
            value = v
            Text = T
        Catch
        End Try
    End Sub
End Class

#End Region
