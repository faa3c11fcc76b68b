Public Class IDlist

    ''' <summary>
    ''' Number of Timer1 ticks since the form was built; nothing here resets it, and hiding the form
    ''' leaves the timer running, so counting goes on while it is hidden.
    ''' </summary>
    Public NumOfIntervals As Integer = 0
    ''' <summary>
    ''' Interval length in seconds; it is multiplied by 1000 for the timer's millisecond interval,
    ''' so 10.0 gives 10000 ms.
    ''' </summary>
    Public IntervalSize As Single = 10.0


    Private Sub IDlist_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' A user's close is cancelled and the form only hidden, so the same instance and its running
            ' timer are kept for the next show.
            Me.Hide()
            e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub IDlist_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Try
            NumOfIntervals = NumOfIntervals + 1
            LBL_IntervalCount.Text = NumOfIntervals.ToString
        Catch ex As Exception
        End Try
    End Sub

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Timer1.Interval = IntervalSize * 1000
        Timer1.Start()
        TB_IntervalTime.Text = IntervalSize.ToString
    End Sub

    Private Sub TB_IntervalTime_TextChanged(sender As Object, e As EventArgs) Handles TB_IntervalTime.TextChanged
        Dim temp As Single
        Try
            temp = Convert.ToSingle(TB_IntervalTime.Text)
        Catch ex As Exception
            temp = 0.0
        End Try
        ' Text that fails to convert becomes 0, and any value at or below 0.1 leaves the current
        ' interval unchanged; for example "2.5" sets 2500 ms, while "abc" or "0.05" is ignored.
        If temp > 0.1 Then
            IntervalSize = temp
            Timer1.Interval = IntervalSize * 1000
        End If

    End Sub

    Private Sub IDlist_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Keeps the grid 100 pixels shorter than the form so the interval controls anchored at the
        ' bottom stay visible.
        DataGridView1.Height = Me.Height - 100
    End Sub


End Class
