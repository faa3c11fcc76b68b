Public Class UC_IOpanel

    Public Const UI_IO_MODE_ONOFF = 0
    Public Const UI_IO_MODE_BININ = 1
    Public Const UI_IO_BIT_UNKNOWN = -1

    ''' <summary>
    ''' Stays -1 until the host sets it, and it is the only value passed to IOpanelChanged_DGsub, so
    ''' the host must set it to tell tiles apart.
    ''' </summary>
    Public Port_IDX As Integer = -1
    Public UI_Mode As Integer = UI_IO_MODE_ONOFF
    ''' <summary>
    ''' SetupGraphics draws 0 and 1 in Color0 and Color1; any other value, such as
    ''' UI_IO_BIT_UNKNOWN, shows "?" in ColorUNKNWN.
    ''' </summary>
    Public BinVal As Integer = 0
    Public Updated As Boolean = False
    Public Description As String = ""
    Public Color1 As Color = Color.Red
    Public Color0 As Color = Color.Black
    Public ColorUNKNWN As Color = Color.Gray
    Public Delegate Sub IOchangeDegSub(idx As Integer) ' Delegate sub
    ''' <summary>
    ''' Left as Nothing, clicks still redraw the tile but notify no one.
    ''' </summary>
    Public IOpanelChanged_DGsub As IOchangeDegSub
    Public PannelColorIN As Color = Color.LightGray
    Public PannelColorOUT As Color = Color.LightCoral

    ''' <summary>
    ''' The display reflects BitVal at once, but the mode layout and background colour keep designer
    ''' defaults until Configure_IOpannel is called.
    ''' </summary>
    Public Sub New(ByRef uimode As Integer, ByRef BitVal As Integer, ByVal Descr As String)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        UI_Mode = uimode
        BinVal = BitVal
        SetupGraphics()
        IOpanelChanged_DGsub = Nothing
        Description = Descr
        LBL_Descr.Text = Descr
    End Sub
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Output mode shows the wide bar on PannelColorOUT; input mode shows the small square on
    ''' PannelColorIN; any other mode changes nothing, so call this again after changing UI_Mode.
    ''' </summary>
    Public Sub Configure_IOpannel()
        Try
            Select Case UI_Mode
                Case UI_IO_MODE_ONOFF
                    PNL_BitVal.Visible = False
                    PNL_OnOff.Visible = True
                    Me.BackColor = PannelColorOUT
                Case UI_IO_MODE_BININ
                    PNL_BitVal.Visible = True
                    PNL_OnOff.Visible = False
                    Me.BackColor = PannelColorIN
            End Select
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Clicks on the labels or PNL_BitVal are not handled here. In input mode the value is not
    ''' flipped, yet the tile still redraws and the host is still notified.
    ''' </summary>
    Private Sub PNL_UC_MouseClick(sender As Object, e As MouseEventArgs) Handles PNL_UC.MouseClick, PNL_OnOff.MouseClick
        Try
            Select Case UI_Mode
                Case UI_IO_MODE_ONOFF
                    If (BinVal = 0) Then BinVal = 1 Else BinVal = 0
                Case UI_IO_MODE_BININ

                Case UI_IO_BIT_UNKNOWN
                    If (BinVal = 0) Then BinVal = 1 Else BinVal = 0
            End Select
            SetupGraphics()
            If IOpanelChanged_DGsub IsNot Nothing Then
                IOpanelChanged_DGsub(Port_IDX)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Both indicator panels are coloured whichever one is visible, so switching modes needs no
    ''' redraw.
    ''' </summary>
    Public Sub SetupGraphics()

        Select Case BinVal
            Case 0
                Me.PNL_OnOff.BackColor = Color0
                Me.PNL_BitVal.BackColor = Color0
                If UI_Mode = UI_IO_MODE_ONOFF Then Me.LBL_Status.Text = "OFF" Else Me.LBL_Status.Text = "0"
            Case 1
                Me.PNL_OnOff.BackColor = Color1
                Me.PNL_BitVal.BackColor = Color1
                If UI_Mode = UI_IO_MODE_ONOFF Then Me.LBL_Status.Text = "ON" Else Me.LBL_Status.Text = "1"
            Case Else
                Me.PNL_OnOff.BackColor = ColorUNKNWN
                Me.PNL_BitVal.BackColor = ColorUNKNWN
                Me.LBL_Status.Text = "?"
        End Select
    End Sub

End Class
