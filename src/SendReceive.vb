' A Windows Forms window whose controls include list views, a set of check boxes, a combo box and
' buttons, declared WithEvents so handlers can bind to them. Each instance also holds its own
' state: a database connection object, datasets and data tables with current-row slots, a
' generator and XML template object, and a shared list item. Kernel32 declarations let the form
' open a process by id, wait for it, and close the handle. The constructor builds the controls,
' and Dispose releases the component container before handing off to the base form.
Imports System
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class SendReceive
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods subscribe to these controls' events through Handles clauses; the
    ''' field is Nothing until a control is assigned to it.
    ''' </summary>
    Friend WithEvents btn_send As System.Windows.Forms.Button
    Friend WithEvents lst_header As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents lst_detail As System.Windows.Forms.ListView
    Friend WithEvents lst_response As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents lst_cancel As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkCMAN As System.Windows.Forms.CheckBox
    Friend WithEvents chkCLIS As System.Windows.Forms.CheckBox
    Friend WithEvents chkMMAN As System.Windows.Forms.CheckBox
    Friend WithEvents chkSAOMAN As System.Windows.Forms.CheckBox
    Friend WithEvents chkVSED As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents cbMD As System.Windows.Forms.CheckBox
    Friend WithEvents cbLCB As System.Windows.Forms.CheckBox
    Friend WithEvents cbPAT As System.Windows.Forms.CheckBox
    Friend WithEvents cbCustoms As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader24 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader25 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader26 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbOPS As System.Windows.Forms.CheckBox
    Friend WithEvents ColumnHeader27 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents cbPPORT As System.Windows.Forms.ComboBox
    Friend WithEvents chkPPort As System.Windows.Forms.CheckBox
    Friend WithEvents chkRMMAN As System.Windows.Forms.CheckBox
    Friend WithEvents chkTGDS As System.Windows.Forms.CheckBox
    Friend WithEvents chkTSHIP As System.Windows.Forms.CheckBox
    Friend WithEvents chkCMANTS As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Field initializers run for each new form before the constructor body. So every instance
    ''' creates its own connection object from modGParam.StrConn and starts with its own empty
    ''' datasets and tables.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim sSQLrec As New DataSet
    Dim ds As New DataSet
    Dim gen As New cls_generate
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim dt2 As New DataTable
    Dim dr2 As DataRow
    Dim strConAudi As String = ""

    Dim GenXML As New Cls_XMLTemplate

    Dim AnyData() As String

    Dim StrSqlControl As String = ""
    Dim wItem As ListViewItem

    ''' <summary>
    ''' Convert.ToChar(34) is the double-quote character, stored here as a one-character String
    ''' through implicit conversion. This is useful when wrapping values in quotes while building
    ''' text.
    ''' </summary>
    Dim charcd As String = Convert.ToChar(34)

    ''' <summary>
    ''' SYNCHRONIZE (&amp;H100000) is the Win32 process access right that allows a handle from
    ''' OpenProcess to be waited on. A timeout of -1 matches the Win32 INFINITE wait.
    ''' </summary>
    Private Const WAIT_INFINITE As Long = -1
    Private Const SYNCHRONIZE As Integer = &H100000

    Dim flag As Boolean = False
    Dim Dupflag As Boolean = False

    ''' <summary>
    ''' These form an open-wait-close sequence. OpenProcess returns IntPtr.Zero when it fails.
    ''' WaitForSingleObject blocks the calling thread until the process exits or the timeout passes,
    ''' and on the form's UI thread the window stops responding meanwhile. CloseHandle must then
    ''' release the handle so it is not leaked.
    ''' </summary>
    Private Declare Function OpenProcess Lib "kernel32" (ByVal dwDesiredAccess As Integer, ByVal bInheritHandle As Integer, ByVal dwProcessId As Integer) As IntPtr
    Private Declare Function WaitForSingleObject Lib "kernel32" (ByVal hHandle As IntPtr, ByVal dwMilliseconds As Integer) As Integer
    Private Declare Function CloseHandle Lib "kernel32" (ByVal hObject As IntPtr) As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed components are released only on an explicit Dispose (disposing True), not from a
        ' finalizer. The container can be Nothing, hence the check. MyBase.Dispose runs in both
        ' cases so the base form frees its own resources.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
