''' <summary>
''' Keeps a grid of preset commands in step with an XML file through XMLsaver and sends rows over
''' Manager.MyCommPipe. Load restores GridRowValue records into MyCommands and copies each one into
''' the grid row its RowNumber names. A click on the Send column builds the outgoing text from that
''' row and marks the row's first cell blue; the White button clears those marks. Save rebuilds
''' MyCommands from every grid row, then writes the list back to the same file. MyCommands is only
''' created in Load, so Save does nothing until Load has run.
''' </summary>
Public Class TechTable
    Public MyCommands As List(Of GridRowValue)

    ''' <summary>
    ''' A relative name, so it resolves against the process's current working directory rather than
    ''' the program's folder.
    ''' </summary>
    Public GricValFname As String = "DataGridSettings.xml"
    Private Sub DefaultValues_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RowCount As Integer = 0
        Dim MyGridRowValue As RadioManager.GridRowValue
        MyCommands = New List(Of RadioManager.GridRowValue)


        Try
            Dim MyXML As RadioManager.XMLsaver = Nothing
            If My.Computer.FileSystem.FileExists(GricValFname) Then
                MyXML = New RadioManager.XMLsaver
                Try
                    MyXML.RestoreXMLobject(GricValFname, MyCommands)

                    If MyCommands.Count > 0 Then

                        'восстановили настройки. теперь форматируем грид по ним
                        For Each MyGridRowValue In MyCommands
                            ' RowCount ends up as the highest stored RowNumber, so the grid needs
                            ' that row index to exist.
                            If MyGridRowValue.RowNumber > RowCount Then
                                RowCount = MyGridRowValue.RowNumber
                            End If
                        Next

                        ValuesGrid.Rows.Clear()

                        ' Adds rows until index RowCount exists, capped at 100 rows. For example,
                        ' if the highest RowNumber is 5, rows are added until Rows.Count reaches
                        ' 6.
                        While ValuesGrid.Rows.Count - 1 < RowCount And ValuesGrid.Rows.Count < 100
                            ValuesGrid.Rows.Add()
                        End While


                        For Each MyGridRowValue In MyCommands
                            ' Empty cells are saved as Nothing, so they are turned back into ""
                            ' here, in place on the MyCommands objects.
                            If MyGridRowValue.CommandText Is Nothing Then
                                MyGridRowValue.CommandText = ""
                            End If

                            If MyGridRowValue.ParamText Is Nothing Then
                                MyGridRowValue.ParamText = ""
                            End If

                            ' A RowNumber that is negative or past the 100-row cap has no grid
                            ' row, so that record is skipped and the rest are still loaded.
                            If MyGridRowValue.RowNumber >= 0 And MyGridRowValue.RowNumber < ValuesGrid.Rows.Count Then
                                ValuesGrid.Rows(MyGridRowValue.RowNumber).Cells(0).Value = MyGridRowValue.CommandText
                                ValuesGrid.Rows(MyGridRowValue.RowNumber).Cells(1).Value = MyGridRowValue.ParamText
                            End If

                        Next


                    End If
                Catch ex As Exception


                End Try

            End If
        Catch ex As Exception

        End Try
    End Sub

    Sub InitDefaultGrid()
        ValuesGrid.Rows.Clear()

    End Sub

    ''' <summary>
    ''' Lines of three characters or fewer are ignored, and one leading comma is stripped. The new
    ''' row is found at Count - 2 because the grid's trailing new-row entry stays last.
    ''' </summary>
    Sub AddDefaultValueRow(ByVal R As String)
        R = R.Trim
        If R.Length > 3 Then
            If Strings.Left(R, 1) = "," Then R = Strings.Right(R, R.Length - 1)
            Try

                ValuesGrid.Rows.Add()
                With ValuesGrid.Rows(ValuesGrid.Rows.Count - 2)
                    .Cells("Parameter").Value = GetWordInString(R, 1)
                    .Cells("Value").Value = GetWordInString(R, 2)
                    .Cells("Send").Value = "Send"
                End With

            Catch ex As Exception

            End Try

        End If

    End Sub

    ''' <summary>
    ''' RowIndex is -1 for header clicks, which the RowNum checks exclude. A row is highlighted even
    ''' when nothing was sent, for example when the link is down or a non-Send column is clicked.
    ''' </summary>
    Private Sub ValuesGrid_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles ValuesGrid.CellContentClick
        Dim RowNum As Integer = e.RowIndex
        Dim ColNum As Integer = e.ColumnIndex
        If ValuesGrid.Rows.Count > RowNum Then
            If Manager.MyCommPipe.Connected Then Manager.TerminalWindow.Text() = ""
            If ColNum = 2 And RowNum >= 0 Then SendGridValue(ValuesGrid.Rows(RowNum))
            If RowNum >= 0 Then ValuesGrid.Rows(RowNum).Cells(0).Style.BackColor = Color.LightSkyBlue
        End If
    End Sub


    ''' <summary>
    ''' Sends nothing unless the link is connected and the form is visible. An empty, ASCII or RAW
    ''' Parameter sends Value alone after expanding its escapes; any other Parameter sends
    ''' "Parameter Value" followed by CR.
    ''' </summary>
    Private Sub SendGridValue(ByVal dgr As DataGridViewRow)
        Dim V As String
        Dim P As String
        Dim V2 As String
        Dim Temp As Integer
        Dim BCount As Integer = 0
        Dim I As Integer

        If Manager.MyCommPipe.Connected And Me.Visible Then
            If dgr.Cells("Parameter").Value IsNot Nothing Then
                P = dgr.Cells("Parameter").Value
            Else
                P = ""
            End If

            V = dgr.Cells("Value").Value
            If dgr.Cells("Value").Value Is Nothing Then V = ""

            If P.Length = 0 Or P.ToUpper.Trim = "ASCII" Or P.ToUpper.Trim = "RAW" Then
                ReplaceControl(V, "\n", 10)
                ReplaceControl(V, "\r", 13)
                ReplaceControl(V, "\t", 4)
                ReplaceControl(V, "\e", 3)
                ReplaceControl(V, "\x", 2)
                ReplaceControl(V, "\s", 1)
                ' Each "0x" plus the next two characters becomes one character. For V = "A0x41B",
                ' Temp = 2 and V2 = "41"; if HexAsciiToInt gives 65, V becomes "A" & Chr(65) &
                ' "B".
                Temp = InStr(V, "0x")
                ' BCount limits the work to 50 replacements per send.
                While Temp > 0 And (P.Length = 0 Or P.ToUpper.Trim = "ASCII" Or P.ToUpper.Trim = "RAW") And BCount < 50
                    BCount += 1
                    Try
                        ' The "0000" padding keeps Mid from returning fewer than two characters. A
                        ' "0x" at the very end still makes Strings.Right take a negative length,
                        ' which throws, and the Catch stops the loop.
                        V2 = Mid(V & "0000", Temp + 2, 2)
                        I = HexAsciiToInt(V2)
                        V = Strings.Left(V, Temp - 1) & Chr(I) & Strings.Right(V, V.Length - (Temp + 3))
                        Temp = InStr(V, "0x")
                    Catch ex As Exception
                        Temp = 0
                    End Try
                End While
            End If

            If P.Length = 0 Or P.ToUpper.Trim = "ASCII" Or P.ToUpper.Trim = "RAW" Then
                Manager.MyCommPipe.Write(V)
            Else
                ' For example, P = "FREQ" and V = "145" send "FREQ 145" followed by a carriage
                ' return.
                Manager.MyCommPipe.Write(P & " " & V & vbCr)
            End If
        End If

    End Sub


    Private Sub WhiteButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WhiteButton.Click
        For I As Integer = 0 To ValuesGrid.Rows.Count - 1
            Try
                ValuesGrid.Rows(I).Cells(0).Style.BackColor = Color.White
            Catch ex As Exception

            End Try
        Next
    End Sub

    Private Sub BUT_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BUT_Save.Click

        If MyCommands Is Nothing Then Exit Sub
        Dim MyGridRowValue As RadioManager.GridRowValue
        Dim I As Integer
        Try
            ' Every grid row is stored, including empty ones, with RowNumber set to its grid index
            ' so that Load puts it back in the same place.
            MyCommands.Clear()
            For I = 0 To ValuesGrid.Rows.Count - 1
                Try
                    MyGridRowValue = New RadioManager.GridRowValue

                    MyGridRowValue.CommandText = ValuesGrid.Rows(I).Cells(0).Value
                    MyGridRowValue.ParamText = ValuesGrid.Rows(I).Cells(1).Value
                    MyGridRowValue.RowNumber = I

                    MyCommands.Add(MyGridRowValue)
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception

        End Try

        ' An empty list is not written, so an existing file is never replaced by an empty table.
        If MyCommands.Count <= 0 Then Exit Sub


        Dim MyXML As RadioManager.XMLsaver

        MyXML = New RadioManager.XMLsaver()

        Try
            ' If the write fails, the Catch shows the error and leaves.
            MyXML.SaveToXML(GricValFname, MyCommands, MyCommands.GetType)
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        MyXML = Nothing
        Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub Label3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label3.Click

    End Sub
End Class

''' <summary>
''' One saved grid row: CommandText holds the Parameter cell, ParamText holds the Value cell, and
''' RowNumber holds the grid index.
''' </summary>
Public Class GridRowValue
    Public CommandText As String = ""
    Public ParamText As String = ""
    Public RowNumber As Integer = 0

    Public Sub New()

    End Sub

    Public Sub New(ByVal c As String, ByVal p As String, ByVal r As Integer)
        CommandText = c
        ParamText = p
        RowNumber = r
    End Sub

End Class
