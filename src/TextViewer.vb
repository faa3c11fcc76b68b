''' <summary>
''' Hides the viewer instead of closing it, and can reshape itself into a narrow fixed-size window
''' holding a multi-column list box. ASCIIWindowShaping builds that layout and then fills content
''' according to extASCII. The ExtendASCII button toggles extASCII, so the flag only matters if it
''' is set before ASCIIWindowShaping runs.
''' </summary>
Public Class TextViewer
    ''' <summary>
    ''' Picks BasicASCII when False and ExtnddASCII when True inside ASCIIWindowShaping.
    ''' </summary>
    Public extASCII As Boolean

    Private Sub TextViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancelling keeps this instance and its text alive, so it can be shown again.
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        Me.Hide()
    End Sub

    Private Sub TextViewer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    Public Sub BasicASCII()
        RichTextBox1.Clear()
        For i As Integer = 1 To 127
            RichTextBox1.Text &= i & " = " & Chr(i) & vbCrLf
        Next
    End Sub
    Public Sub ExtnddASCII()

    End Sub
    Public Sub ASCIIWindowShaping()
        Me.MinimumSize = New System.Drawing.Size(305, 500)
        ' Matching Size to MinimumSize gives exactly 305 by 500, and FixedSingle then stops user
        ' resizing.
        Me.Size = Me.MinimumSize
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        RichTextBox1.Visible = False
        ExtendASCII.Visible = True
        Dim ASCIIsizeOBJCT As New System.Drawing.Size(280, 425)
        Dim ASCIIboxOBJCT As New ListBox
        ASCIIboxOBJCT.Name = "ASCIIBox"
        ASCIIboxOBJCT.Visible = True
        ASCIIboxOBJCT.Size = ASCIIsizeOBJCT
        ASCIIboxOBJCT.Enabled = True
        ASCIIboxOBJCT.TabIndex = 2
        ' Centres horizontally: 305 / 2 - 280 / 2 = 12.5, which CInt rounds to 12.
        ASCIIboxOBJCT.Location = New Point(CInt(Me.Size.Width / 2 - ASCIIboxOBJCT.Width / 2), 0)
        ASCIIboxOBJCT.MultiColumn = True
        ASCIIboxOBJCT.SelectionMode = SelectionMode.One
        Me.Controls.Add(ASCIIboxOBJCT)
        If (extASCII = False) Then
            BasicASCII()
            ASCIIboxOBJCT.Items.AddRange(RichTextBox1.Lines)
        Else
            ExtnddASCII()
        End If
    End Sub

    Private Sub ExitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitButton.Click
        Me.Hide()
    End Sub

    Private Sub ExtendASCII_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExtendASCII.Click
        ' ActiveCaption highlights the button while extASCII is False.
        If (extASCII = True) Then
            extASCII = False
            ExtendASCII.BackColor = System.Drawing.SystemColors.ActiveCaption
        Else
            extASCII = True
            ExtendASCII.BackColor = System.Drawing.SystemColors.Control
        End If

    End Sub

    Private Sub NLonRX_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NLonRX.Click

    End Sub
End Class
