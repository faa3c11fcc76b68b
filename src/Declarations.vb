Imports System.Runtime.Remoting.Messaging
Imports Microsoft.VisualBasic
Imports System.IO.Ports


Module Declarations

#Region "Constants"

    Public MyCompanyName As String = ""

#End Region

#Region "Declarations used Throughout"

    Friend Const maxCHANNELS As Integer = 99
    Friend Const maxPARAMETERS As Integer = 200

    ''' <summary>
    ''' Product codes run from 0 to 5, and maxProducts equals the highest code, so the range 0 To
    ''' maxProducts covers every code.
    ''' </summary>
    Friend Const productNONE = 0
    Friend Const productM7 = 1
    Friend Const productM7GX = 2
    Friend Const productM5 = 3
    Friend Const productM3 = 4
    Friend Const productPL = 5
    Friend Const maxProducts As Integer = 5


    Friend Const maxSERIALRATES As Integer = 20
    Friend Const maxOTARATES As Integer = 20
    Friend Const maxTRIGBITS As Integer = 16

    ''' <summary>
    ''' Both extensions are stored without the leading dot.
    ''' </summary>
    Friend Const FileExtenstion As String = "rdax"
    Friend Const FileExtenstion_Old As String = "rdat"

    Friend Const MaxComPortTries As Integer = 3
    Friend Const MAX_TERMINAL_CHARS As Integer = 10000
    Friend Const maxCOMPORTS As Integer = 32
    Friend Const maxCOMMANDLINES As Integer = 200
    Friend Const PPP_WAIT As Double = 1.5
    Friend Const PPPTCP_WAIT As Integer = 5
    Friend Const PASS_WAIT As Double = 0.5
    Friend Const MAX_PASS_WAIT As Integer = 30
    Friend Const ENTERED_PASS_WAIT As Double = 1.5
    Friend Const COMAND_WAIT As Double = 1.5
    Friend Const COMAND_WAIT_PING As Integer = 5
    Friend Const maxQUEUE As Integer = 200
    Friend Const TX_TIME_MAX As Integer = 20
    ''' <summary>
    ''' LoadComPortBox adds these same texts after the serial ports.
    ''' </summary>
    Friend Const TCPCLIENT_TXT As String = "TCP Client"
    Friend Const TCPSERVER_TXT As String = "TCP Server"
    Friend Const STOP_SERVER As String = "Stop Server"
    Friend Const IMG_CH As String = "IMG_CH"
    Friend Const IMG_TX As String = "IMG_TX"
    Friend Const IMG_RX As String = "IMG_RX"
    Friend Const IMG_WIDE As String = "IMG_WIDE"
    Friend Const IMG_NARROW As String = "IMG_NARROW"
    Friend Const IMG_BANDWIDTH As String = "IMG_BANDWIDTH"


    ''' <summary>
    ''' ComState holds one of these values. IDLE is the first member, so it has value 0 and is
    ''' ComState's value before any assignment.
    ''' </summary>
    Enum csSTATE
        IDLE
        SEND_PLUSPLUSPLUS
        WAIT4COMMAND_MODE
        WAIT4PASSWORDPROMPT
        GET_PASS_FROM_USER
        SENDPASSWORD_STATE
        OK_PASSWORD_STATE
        SENSE_IO
        FAILED_ENTERING
        WAITING_TO_CONNECT
        OPEN_CONNECTION
        COMOPEN_BUT_OFFLINE
        READY4COMMAND
        WAIT4RESPONSE
        WAIT4PINGANSWER
        VALID_RESPONSE
        INVALID_RESPONSE
        NO_RESPONSE
        FIRMWARE_UPDATE
        GOING_TO_IDLE
        GET_RADIO_INFO
        WAIT_FOR_IO_INFO
    End Enum

    Enum TrigBitsOperation
        Unused
        ActiveHigh
        ActiveLow
        Exception
        UnknownOperation    '4
    End Enum




    Enum OperatorActions
        Idle
        StoringSettings
        StoringSettingsandExiting
        ReadingAllSettings
        FindingRadio
        ExitandClose
        PortClosed
    End Enum


    Friend MySerialViewer As SerialViewer

#End Region

#Region "Communications Log Decdarations"
    'These declarations are for the command set logging functions.

    Friend MyTerminal As TerminalForm


    Friend LogFileName As String
    Friend LogFilePath As String

    ''' <summary>
    ''' CurrentCommand is a structure, so ProcessNewData updates this shared field in place. Copying it
    ''' to a local variable gives a snapshot that later bytes do not change.
    ''' </summary>
    Friend CurrentCommand As CommandRadio

    ''' <summary>
    ''' State for the line builder in ProcessNewData. TotalLines is the index in Lines now being
    ''' filled (0 before any text). GotEOL stays True from a CR until the next printable byte.
    ''' InputBytes collects every character stored in Lines, with no CR or LF.
    ''' </summary>
    Structure CommandRadio
        Dim Response As RadioResponses
        Dim GotEOL As Boolean
        Dim GotRPR As Boolean
        Dim GotPASSprompt As Boolean
        Dim CommandSent As String
        Dim ParameterSent As String
        Dim InputBytes As String      'this is a LOT of stuff coming back from every command!
        Dim TotalLines As Integer    'total lines currently being used
        Dim TotalBytes As Integer    'total bytes put into buffers 

        Dim AbortOnErr As Boolean


    End Structure

    ''' <summary>
    ''' NothingYet has value 0 and is the default. ProcessNewData sets GotOK, GotError, GotEndRPR,
    ''' GotTIMEOUT and GotBootloadPrompt, and marks a password prompt with the GotPASSprompt flag
    ''' instead.
    ''' </summary>
    Enum RadioResponses
        NothingYet
        GotOK
        GotError
        GotEndRPR
        GotTIMEOUT
        TimedOut
        GotJunk
        PasswordPrompt
        GotBootloadPrompt
    End Enum



    Structure IObits
        Dim TrigBits As Object
        Dim TrigPol As Object
        Dim TrigEX As Object
    End Structure


    Friend ComState As csSTATE


    Friend ErrorLog As String

    Friend FirmwareVersion As String
    Friend RadioSerialNum As String


#End Region

#Region "Command Queue Declarations"

    ''' <summary>
    ''' VB array bounds are inclusive, so the CommandQueue declared below with bound maxQUEUE has
    ''' 201 slots, numbered 0 to 200.
    ''' </summary>
    Structure QueueItems
        Dim EntryInQueue As Boolean
        Dim CommandToSend As String
        Dim ParameterToSend As String
        Dim Status As RadioResponses
    End Structure

    'this is the QUEUE of commands to be executed
    Public CommandQueue(maxQUEUE) As QueueItems

#End Region
#Region "General Program Command line settings"


    Friend ManagerCommMode As String
    Friend ManagerIOport As String
    Friend ManagerDataDir As String
    Friend ManagerConfigFile As String
    Friend LastStoreDirectory As String
    Friend mytip As ToolTip


    Friend FactoryFunctions As Boolean


#End Region

#Region "Check IP Address"


    Public TotalRepeaterEntries As Integer


#End Region
#Region "Parameters for Parsing Replay files"

    Friend LastRXfreq As Double

#End Region

#Region "Definitions for a Connection to a Manager "

    Public HostIPaddress As String = "10.10.10.10"
    ''' <summary>
    ''' 23 is the well-known Telnet port.
    ''' </summary>
    Public HostPortNumber As Integer = 23


    Public MAXRADIOMODELS As Integer = 20
    ''' <summary>
    ''' The 20 passed here is only the list's starting capacity; the list can grow past
    ''' MAXRADIOMODELS.
    ''' </summary>
    Public MyRadios As New List(Of TornetoModel)(MAXRADIOMODELS)
    ''' <summary>
    ''' Both start at -1, which is not a valid index into any list.
    ''' </summary>
    Public CurrentChannelNodeClicked As Integer = -1
    Public CurrentChannelBranchClicked As Integer = -1

    Friend CurrentRadio As TornetoModel = Nothing

    Public Successful As Boolean
    Public ChangesSaved As Boolean = True

#End Region


#Region "Dim Things Up"


    ''' <summary>
    ''' Bounds are inclusive, so Lines has 201 slots; ProcessNewData fills them from slot 1 upward,
    ''' stopping at 200.
    ''' </summary>
    Public Lines(maxCOMMANDLINES) As String

    Public ThePassWord As String = ""

    Public PingTimeOut As Boolean = False
    Public CommandCount As Integer = 0
    Public CommandErrorCount As Integer = 0



#End Region

#Region "Timers"

    Public CommandModeTimeout As Integer = 60    '60 seconds

    Public GotOK As Boolean
    Public ConnectedInCommandMode As Boolean

    Friend RadioIsTransmitting As Boolean
    Friend TXtimer As Single

    Friend FactoryReadIn As Boolean

    Friend ComTimer As Single

#End Region

    Friend CommandModeTries As Integer
    Friend BaudTries As Integer

    Friend CurrentOperation As Integer

    Public Structure FlashData
        Dim Command As String
        Dim Parameter As String
        Dim UserSet As Boolean
        Dim Factory As Boolean
        Dim ReadIn As Boolean
        Dim Changed As Boolean
        Dim CannotWrite As Boolean
    End Structure

End Module
