Option Explicit On
Imports System.Environment
''' <summary>
''' Holds one entry for a list or menu, with a key in tag, the shown text, and spare text, integer,
''' double, object and date slots that each constructor fills in part; any slot a constructor does
''' not take keeps its field default.
''' </summary>
Public Class Menu_Item
    Public text As String = ""
    Public tag As String = ""
    Public Parm1 As String = ""
    Public Parm2 As String = ""
    Public Parm3 As String = ""
    Public IntParm1 As Integer = 0
    Public IntParm2 As Integer = 0
    Public IntParm3 As Integer = 0
    Public IntParm4 As Integer = 0
    Public DblParm1 As Double = 0.0
    Public Obj As Object = Nothing
    ''' <summary>
    ''' Both dates start as DATE_MIN, and only the two constructors that take dates change them.
    ''' </summary>
    Public Dat1 As DateTime = DATE_MIN
    Public Dat2 As DateTime = DATE_MIN
    Public CanEditTag As Boolean = False

    Public Sub New(ByVal tg As String, ByVal txt As String)
        tag = tg : text = txt
    End Sub
    Public Sub New(ByVal tg As String, ByVal txt As String,
                   Date1 As DateTime, Date2 As DateTime)
        tag = tg : text = txt : Dat1 = Date1 : Dat2 = Date2
    End Sub
    Public Sub New(ByVal tg As String, ByVal txt As String, Parm1txt As String)
        tag = tg : text = txt : Parm1 = Parm1txt
    End Sub
    Public Sub New(ByVal tg As String, ByVal txt As String, Parm1int As Integer)
        tag = tg : text = txt : IntParm1 = Parm1int
    End Sub
    ''' <summary>
    ''' Parm3int defaults to 0, so a call with two integers leaves IntParm3 at its field default.
    ''' </summary>
    Public Sub New(ByVal tg As String, ByVal txt As String, Parm1int As Integer, Parm2int As Integer,
                   Optional Parm3int As Integer = 0)
        tag = tg : text = txt : IntParm1 = Parm1int : IntParm2 = Parm2int : IntParm3 = Parm3int
    End Sub
    ''' <summary>
    ''' This differs from the two-date constructor only by the type of the third argument, so an
    ''' Integer picks this one and a DateTime picks that one.
    ''' </summary>
    Public Sub New(ByVal tg As String, ByVal txt As String, Parm1int As Integer, Date1 As DateTime)
        tag = tg : text = txt : Dat1 = Date1 : IntParm1 = Parm1int
    End Sub

    'Useful for Item lists, with Keys and Values
    Public Sub New(ByVal tg As String, ByVal txt As String, Parm1txt As String, Parm2txt As String)
        tag = tg : text = txt : Parm1 = Parm1txt : Parm2 = Parm2txt
    End Sub

    Public Sub New(ByVal tg As String, ByVal txt As String, Parm1txt As String, Parm2txt As String, Parm3txt As String)
        tag = tg : text = txt : Parm1 = Parm1txt : Parm2 = Parm2txt : Parm3 = Parm3txt
    End Sub

    'Data Table Constructors
    Public Sub New(dr As DataRow, fld_Tag As String)
        ' Only tag comes from the row, read from the column named by fld_Tag, so text stays empty
        ' and ToString and DisplayText return an empty string.
        tag = GetThisString(dr(fld_Tag))
    End Sub

    Public Overrides Function ToString() As String
        ' List controls that hold these objects with no display member set show this value, so
        ' each entry appears by its text.
        Return (text.ToString)
    End Function

    'for lists
    ReadOnly Property DisplayText As String
        Get
            Return (text)
        End Get
    End Property
    ''' <summary>
    ''' The getter returns the literal field name "tag", not the key's value. The setter changes tag
    ''' only when CanEditTag is True, which is False by default, and otherwise drops the value.
    ''' </summary>
    Property ValueMember As String
        Get
            Return "tag"
        End Get
        Set(value As String)
            If CanEditTag Then tag = value
        End Set
    End Property
End Class
' Subs in common to All PRojects
' *************************************************************

Module Manager_Subs

    'Tech_IO
    Public Const TAB_TerminalTab As String = "TerminalTab"
    ''' <summary>
    ''' Each value is the constant's name without TAB_, except TAB_PLtab, whose value starts with
    ''' TP_.
    ''' </summary>
    Public Const TAB_TP_Advanced As String = "TP_Advanced"
    Public Const TAB_TP_Basic As String = "TP_Basic"
    Public Const TAB_TP_GXtab As String = "TP_GXtab"
    Public Const TAB_PLtab As String = "TP_PLtab"
    Public Const TAB_TP_SCADA As String = "TP_SCADA"
    Public Const TAB_TP_DART As String = "TP_DART"
    Public Const TAB_InteractionTab As String = "InteractionTab"
    Public Const TAB_SecurityTab As String = "SecurityTab"

    'Tech_SerzIO constants
    Public Const Tech_SerzIO_RS232 As String = "S"
    ''' <summary>
    ''' Each interface kind is a one-character code, except Tech_SerzIO_NO, which has two.
    ''' </summary>
    Public Const Tech_SerzIO_USB As String = "U"
    Public Const Tech_SerzIO_485 As String = "T"
    Public Const Tech_SerzIO_422 As String = "F"
    Public Const Tech_SerzIO_GPIO As String = "G"
    Public Const Tech_SerzIO_Analog As String = "A"
    Public Const Tech_SerzIO_FIO As String = "D"
    Public Const Tech_SerzIO_TCP As String = "E"
    Public Const Tech_SerzIO_UNKNOWN As String = "?"
    Public Const Tech_SerzIO_NO As String = "NO"
End Module


''' <summary>
''' NOTUSED is 0, so a BITFUNCTION that has not been set reads as NOTUSED.
''' </summary>
Public Enum BITFUNCTION As Integer
    'map to BIT_MODE
    NOTUSED = 0
    ACTIVEHIGH = 1
    ACTIVELOW = 2
    EXCEPTION = 3
End Enum
Public Enum BOOTLOADERS As Integer
    ''' <summary>
    ''' BOOT_NONE is 0, so it is the value of any BOOTLOADERS variable that has not been set.
    ''' </summary>
    BOOT_NONE = 0
    BOOT_2012 = 1
End Enum
