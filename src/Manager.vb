Imports UILibrary
Imports System.IO.Ports
Imports System.IO
Imports System.Xml.Serialization
Imports System.Runtime.InteropServices
Imports System.Threading

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Manager
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Unlike FreqCMS, this menu is Private and not WithEvents. Its Opening and item events can
    ''' only be wired with AddHandler, and only code inside Manager can reach it.
    ''' </summary>
    Private BandwidthCMS As System.Windows.Forms.ContextMenuStrip
    ''' <summary>
    ''' Gathering CheckedListBox references in one list lets several boxes be read or cleared in a
    ''' single loop. The field is Nothing until a list is assigned, so looping over it before then
    ''' throws NullReferenceException.
    ''' </summary>
    Private TrigCLBs As List(Of CheckedListBox)

    ''' <summary>
    ''' These helper references are plain instance fields, not WithEvents. Events from
    ''' CommunicationPipe, FirmwareUpdate, DisplayParser or BERT must be attached with AddHandler
    ''' and detached with RemoveHandler before the field is replaced. Otherwise the old object keeps
    ''' calling into this form.
    ''' </summary>
    Public MyCommPipe As CommunicationPipe
    Public MyFirmwareUpdate As FirmwareUpdate
    Public MyDisplayParser As DisplayParser
    Public MyBERT As BERT

    ''' <summary>
    ''' Shared fields belong to the Manager type, not to a form instance. Every Manager and any
    ''' other code that reads Manager.MyLogger sees the same object, and it outlives a Manager form
    ''' being closed and recreated.
    ''' </summary>
    Public Shared MyLogger As Logger
    Public Shared MyTextViewer As TextViewer
    ''' <summary>
    ''' A form shown with Show is disposed when it closes, but this Shared reference keeps pointing
    ''' at it. Code that reuses myWMXform or m_DartTestForm must check for Nothing and IsDisposed
    ''' before calling Show again, or it will raise ObjectDisposedException.
    ''' </summary>
    Public Shared myWMXform As WMXform
    Public Shared m_DartTestForm As DARTTestForm

    ''' <summary>
    ''' Being Shared, MyAppSettings holds one settings object for the process. A change made through
    ''' one Manager instance is seen by all others without reloading.
    ''' </summary>
    Public Shared MyAppSettings As AppSettings
    ''' <summary>
    ''' Size is a structure, so assigning it copies the width and height. Later changes to the
    ''' form's Size do not alter this field, and changing this field does not resize the form.
    ''' </summary>
    Public DefaultWindowSize As Size

    'File name for app settings
    Public Const AppSetFileName As String = "RadioManagerApp.xml"

    ''' <summary>
    ''' This window reference is Private and not WithEvents. Its events need AddHandler, and the
    ''' field stays Nothing until a SettingCompare is assigned.
    ''' </summary>
    Private SettingCompareWindow As SettingCompare

End Class
