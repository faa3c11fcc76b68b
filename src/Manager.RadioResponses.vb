Imports System.IO.Ports
Imports System.Xml.XPath
Imports System.Security.Permissions

Partial Public Class Manager
    Inherits System.Windows.Forms.Form

#Region "Command Response Callbacks"

    ''' <summary>
    ''' Handles the reply to the last command sent, using the tracked command in CurrentCommand and the
    ''' reply lines in Lines, then passes the command and its last reply line on to ProcessACommand.
    ''' </summary>
    Sub ProcessRadioReponses()
        Dim intL As Integer = 0
        Dim strCMD As String = UCase(CurrentCommand.CommandSent)
        Dim intlines As Integer = CurrentCommand.TotalLines
        Dim strParamResponse As String
        Dim boolHasParam As Boolean
        Dim strMODEL As String
        ' A parameter reply exists only when the reply has more than one line, and it is taken
        ' from the last one: with 3 lines it is Lines(2).
        If intlines > 1 Then
            boolHasParam = True
            strParamResponse = Lines(intlines - 1)
        Else
            boolHasParam = False
            strParamResponse = ""
        End If
        Select Case strCMD
            ' ATCN, ATSV and EXIT all leave command mode and show the product box.
            Case "ATCN"
                ConnectedInCommandMode = False
                boolHasParam = False
                Product_InfoBox.Visible = True
            Case "ATSV"
                ConnectedInCommandMode = False
                boolHasParam = False
                Product_InfoBox.Visible = True
            Case "EXIT"
                ConnectedInCommandMode = False
                boolHasParam = False
                Product_InfoBox.Visible = True
            Case "MODEL"
                MyAppSettings.AdvView = viewMODES.RadioRead
                'Lines has across the comm port the responses
                BuildFeatureTabs(CurrentRadio)
                Product_InfoBox.Visible = True
                LBL_TechSeries.Visible = False
                TXBX_TechSeries.Visible = False
                TXBX_TechSeries.Text = ""
                strMODEL = ""
                ' Scans the reply lines in order and stops at the first one from which FindAmodel
                ' returns a non-empty model string.
                Do While intL < CurrentCommand.TotalLines And strMODEL.Count = 0
                    strMODEL = FindAmodel(Lines(intL))
                    intL += 1
                Loop
                CurrentRadio = GetRadioModel(strMODEL)

                ' FindStringExact gives -1 when the model is not in the list, which leaves no
                ' entry selected.
                ModelNumBox.SelectedIndex = ModelNumBox.FindStringExact(strMODEL)
            Case "+++"
                strMODEL = ""
                Do While intL < CurrentCommand.TotalLines And strMODEL.Count = 0
                    strMODEL = FindAmodel(Lines(intL))
                    intL += 1
                Loop
                ' Any exception in the lookup or the resend is ignored, so the display updates
                ' below still run.
                Try
                    CurrentRadio = GetRadioModel(strMODEL)

                    ' For an unknown model, the first list entry is selected and MODEL is sent.
                    ' The tracked command is then reset to MODEL with no reply yet, so the next
                    ' reply goes through the MODEL case.
                    If CurrentRadio Is Nothing Then
                        ModelNumBox.SelectedIndex = 0
                        MyCommPipe.Write("MODEL" & vbCr)

                        CurrentCommand = Nothing
                        CurrentCommand.CommandSent = "MODEL"
                        CurrentCommand.Response = RadioResponses.NothingYet

                    Else
                        MyAppSettings.AdvView = viewMODES.RadioRead
                        'Lines has across the comm port the responses
                        BuildFeatureTabs(CurrentRadio)

                    End If
                Catch ex As Exception
                    ' Do nothing
                End Try

                Product_InfoBox.Visible = True
                LBL_TechSeries.Visible = False
                TXBX_TechSeries.Visible = False
                TXBX_TechSeries.Text = ""
                If CurrentRadio IsNot Nothing Then
                    ModelNumBox.SelectedIndex = ModelNumBox.FindStringExact(strMODEL)
                End If

        End Select
        ' A reply is held back only when a parameter was sent and no RPR has been received;
        ' otherwise it goes to ProcessACommand and any errors are ignored.
        If (Len(CurrentCommand.ParameterSent) > 0) And (Not CurrentCommand.GotRPR) Then
            boolHasParam = False
        Else
            Try
                ProcessACommand(strCMD, strParamResponse)
            Catch ex As Exception
                ' Do nothing
            End Try

        End If
    End Sub

#End Region

End Class
