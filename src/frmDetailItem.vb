' Designer half of a Windows Forms form: it builds the form, releases its designer components on
' disposal, and declares its controls as WithEvents fields so handlers can bind to them.
' Per-instance fields hold a connection, datasets, a row, a list view item and two strings for the
' form's other code to share.
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDetailItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Built by a field initializer when the form is constructed, so modGParam.StrConn must already
    ''' hold its value by then.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim gen As New cls_generate
    Dim sSQLrec As New DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' dt and dr start as Nothing and must be assigned before use.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' These start as empty strings rather than Nothing, so they can be compared or concatenated
    ''' before any assignment.
    ''' </summary>
    Dim sCaseSelect As String = ""
    Dim sStr As String = ""

    ''' <summary>
    ''' Field initializers run before this body, and InitializeComponent must run before any control
    ''' field is touched.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, only base cleanup runs and the managed components are left
            ' alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Being in Finally, base disposal still runs if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach to these controls, and assigning a new control
    ''' rebinds those handlers.
    ''' </summary>
    Friend WithEvents cbNUnit_ex As System.Windows.Forms.ComboBox
    Friend WithEvents cbGUnit_ex As System.Windows.Forms.ComboBox
    Friend WithEvents cbQUnit_ex As System.Windows.Forms.ComboBox
    Friend WithEvents cbPUnit_ex As System.Windows.Forms.ComboBox
    Friend WithEvents btShipper_ex As System.Windows.Forms.Button
    Friend WithEvents cbShipCn_ex As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents dtpDeparture_ex As System.Windows.Forms.DateTimePicker
    Friend WithEvents btF3_ex As System.Windows.Forms.Button
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents txPOL_ex As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cbVessel_ex As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cbModTran_ex As System.Windows.Forms.ComboBox
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btDel As System.Windows.Forms.Button
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents txVoy_ex As System.Windows.Forms.TextBox
    Friend WithEvents btCopy As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btMark As System.Windows.Forms.Button
End Class
