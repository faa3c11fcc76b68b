Public Class PassWordForm

    ''' <summary>
    ''' Stores the trimmed entry in the shared Declarations.ThePassWord before closing, so the
    ''' caller reads it after the form closes.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Declarations.ThePassWord = PasswordText.Text.Trim
        Me.Close()
    End Sub

    ''' <summary>
    ''' KeyPreview lets the form see keys before the text box does. Enter accepts like OK, and
    ''' Escape closes with an empty password.
    ''' </summary>
    Private Sub PassWordForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            ThePassWord = PasswordText.Text.Trim
            Me.Close()
        End If
        If e.KeyCode = Keys.Escape Then
            ThePassWord = ""
            Me.Close()
        End If

    End Sub

    Private Sub PassWordForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

End Class
