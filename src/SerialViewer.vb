Public Class SerialViewer


    ''' <summary>
    ''' Number of columns that scroll; Load builds columns 0 to MAX_COLS inclusive, but the update
    ''' methods only write columns 0 to MAX_COLS - 1.
    ''' </summary>
    Private Const MAX_COLS = 100
    ''' <summary>
    ''' Column that the next received byte is written to; it rises by one per byte until the grid
    ''' starts scrolling.
    ''' </summary>
    Dim CurrentCol As Integer = 0
    ''' <summary>
    ''' Column that the next transmitted byte is written to, kept apart from the receive column so
    ''' each grid scrolls on its own.
    ''' </summary>
    Dim CurrentTxCol As Integer = 0
    ''' <summary>
    ''' When True, both update methods return before touching their grid, so bytes passed in while
    ''' paused are dropped, not held back.
    ''' </summary>
    Dim Pause As Boolean = False

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        For i = 0 To MAX_COLS
            DataGridViewTX.Columns.Add(i.ToString, i.ToString)
        Next i

        DataGridViewTX.Rows.Add()
        DataGridViewTX.Rows.Add()
        DataGridViewTX.ColumnHeadersVisible = False
        DataGridViewTX.RowHeadersVisible = False

        For i = 0 To MAX_COLS

            ' Each column starts with zero in both rows until the first byte reaches it.
            DataGridViewTX.Rows(0).Cells(i).Value = 0
            DataGridViewTX.Rows(1).Cells(i).Value = 0
            DataGridViewTX.Columns(i).Width = 40

        Next i


        For i = 0 To MAX_COLS
            DataGridViewRX.Columns.Add(i.ToString, i.ToString)
        Next i

        DataGridViewRX.Rows.Add()
        DataGridViewRX.Rows.Add()

        DataGridViewRX.ColumnHeadersVisible = False
        DataGridViewRX.RowHeadersVisible = False

        For i = 0 To MAX_COLS

            DataGridViewRX.Rows(0).Cells(i).Value = 0
            DataGridViewRX.Rows(1).Cells(i).Value = 0
            DataGridViewRX.Columns(i).Width = 40

        Next i

        PausedLabel.Visible = Pause

    End Sub

    Public Sub ClearViewer()


    End Sub

    Public Sub UpdateRXviewer(ByVal Ch As Char, ByVal CharCode As Integer)
        Dim i As Integer

        ' The label is refreshed on every byte, so it follows Pause even though it is set from
        ' another handler.
        PausedLabel.Visible = Pause
        If Pause Then
            Exit Sub
        End If

        If DataGridViewRX.Rows.Count > 1 Then

            ' Once every column has been filled, shift everything left one place and reuse the
            ' last column; for example, after 100 bytes CurrentCol is 100, so the 101st byte moves
            ' columns 1 to 99 into 0 to 98 and is written at column 99.
            If CurrentCol > MAX_COLS - 1 Then

                For i = 0 To MAX_COLS - 2

                    DataGridViewRX.Rows(0).Cells(i).Value = DataGridViewRX.Rows(0).Cells(i + 1).Value
                    ' The style is cloned, not shared, so recolouring the new last cell does not
                    ' also recolour the cell it was copied into.
                    DataGridViewRX.Rows(1).Cells(i).Style = DataGridViewRX.Rows(1).Cells(i + 1).Style.Clone()
                    DataGridViewRX.Rows(1).Cells(i).Value = DataGridViewRX.Rows(1).Cells(i + 1).Value
                    DataGridViewRX.Rows(2).Cells(i).Value = DataGridViewRX.Rows(2).Cells(i + 1).Value

                Next
                CurrentCol = MAX_COLS - 1

            End If

            ' Codes below 10 are shown pink and all others white; codes 1 to 4 are then turned
            ' yellow, so yellow wins over pink.
            If CharCode < 10 Then
                DataGridViewRX.Item(CurrentCol, 1).Style.BackColor = Color.Pink
            Else
                DataGridViewRX.Item(CurrentCol, 1).Style.BackColor = Color.White
            End If

            If CharCode = &H1 Or CharCode = &H2 Or CharCode = &H4 Or CharCode = &H3 Then
                DataGridViewRX.Item(CurrentCol, 1).Style.BackColor = Color.Yellow
            End If

            ' Codes below 32 have no printable glyph, so an asterisk stands in for them; for
            ' example, code 13 shows "*", "0xD" and "13" on a white cell.
            If CharCode >= 32 Then
                DataGridViewRX.Rows(0).Cells(CurrentCol).Value = Ch
            Else
                DataGridViewRX.Rows(0).Cells(CurrentCol).Value = "*"
            End If

            ' Hex does not pad, so values below 16 show one digit, such as "0x7".
            DataGridViewRX.Rows(1).Cells(CurrentCol).Value = "0x" + Hex(CharCode)
            DataGridViewRX.Rows(2).Cells(CurrentCol).Value = CharCode.ToString

            CurrentCol = CurrentCol + 1
        End If
    End Sub

    Public Sub UpdateTXviewer(ByVal Ch As Char, ByVal CharCode As Integer)
        Dim i As Integer
        PausedLabel.Visible = Pause
        If Pause Then
            Exit Sub
        End If

        If DataGridViewTX.Rows.Count > 1 Then

            ' Works like the receive grid's scrolling but copies only values, since transmit cells
            ' are never coloured.
            If CurrentTxCol > MAX_COLS - 1 Then

                For i = 0 To MAX_COLS - 2
                    DataGridViewTX.Rows(0).Cells(i).Value = DataGridViewTX.Rows(0).Cells(i + 1).Value
                    DataGridViewTX.Rows(1).Cells(i).Value = DataGridViewTX.Rows(1).Cells(i + 1).Value
                    DataGridViewTX.Rows(2).Cells(i).Value = DataGridViewTX.Rows(2).Cells(i + 1).Value
                Next
                CurrentTxCol = MAX_COLS - 1
            End If

            DataGridViewTX.Rows(2).Cells(CurrentTxCol).Value = CharCode.ToString
            DataGridViewTX.Rows(1).Cells(CurrentTxCol).Value = "0x" + Hex(CharCode)
            DataGridViewTX.Rows(0).Cells(CurrentTxCol).Value = Ch

            CurrentTxCol = CurrentTxCol + 1
        End If

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim i As Integer

        For i = 0 To MAX_COLS

            DataGridViewTX.Rows(0).Cells(i).Value = ""
            DataGridViewTX.Rows(1).Cells(i).Value = ""
            DataGridViewTX.Rows(2).Cells(i).Value = ""
            DataGridViewRX.Rows(0).Cells(i).Value = ""
            DataGridViewRX.Rows(1).Cells(i).Value = ""
            DataGridViewRX.Rows(2).Cells(i).Value = ""
            DataGridViewRX.Rows(1).Cells(i).Style.BackColor = Color.White

        Next i
        PausedLabel.Visible = Pause

        ' Resetting both positions makes the next byte in each direction land at column 0 again.
        CurrentCol = 0
        CurrentTxCol = 0

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        If Pause Then
            Pause = False
        Else
            Pause = True
        End If
        PausedLabel.Visible = Pause
    End Sub

    Private Sub SerialViewer_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Cancelling the close and hiding keeps this form and its grids alive, so it can be shown
        ' again with its data and counters intact.
        e.Cancel = (e.CloseReason = CloseReason.UserClosing)
        Me.Hide()

    End Sub
End Class
