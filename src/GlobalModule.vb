''' <summary>
''' Operation codes and shared values that the forms read through CurrentOperation and the
''' Timer_Comm state machine (Manager.CommStateMachine.vb).
''' </summary>
Module GlobalModule

    ''' <summary>
    ''' Operations started from the Communications group: 4 sends "+++" to enter command mode,
    ''' 5 ends pass-through mode.
    ''' </summary>
    Enum COperation
        qSearchRadio = 4
        qRadiotoTextMode = 5
    End Enum

    ''' <summary>
    ''' Bulk operations finished by the Select Case CurrentOperation in Manager.CommStateMachine.vb,
    ''' in the order of Declarations.OperatorActions.
    ''' </summary>
    Enum OPERATIONS
        NONE = 0
        RADIO_WRITE = 1
        RADIO_READ = 3
        DISCONNECTING = 5
    End Enum

    ''' <summary>
    ''' After OFF the radio restarts, so the program drops the link without talking to it.
    ''' </summary>
    Enum APPOPTYPE
        OP_RESTART_RADIO = 5
    End Enum

    Friend LastDirUsed As String = ""

    Friend Const vbSOH As Char = Chr(1)

End Module
