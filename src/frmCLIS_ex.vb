' Partial Windows Forms class that declares a form's controls and the data-access objects it
' shares, and handles its disposal and construction. When the form is constructed, the field
' initializers create the connection, helper and data objects first. The constructor then runs
' InitializeComponent. On disposal, the designer component container is released before the base
' form.
Imports System.Data.SqlClient
Imports eman
Imports System.Data.OleDb

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base Dispose still runs if disposing the container throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True). The null check
            ' covers the case where no container was ever created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs last so the base form releases its own resources after the components.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers declared with Handles attach to these controls; assigning a new
    ''' instance moves the handlers to it.
    ''' </summary>
    Friend WithEvents txShipCode As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbLen As System.Windows.Forms.ComboBox
    Friend WithEvents cbHigh As System.Windows.Forms.ComboBox
    Friend WithEvents cbISOType As System.Windows.Forms.ComboBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbTemper As System.Windows.Forms.ComboBox
    Friend WithEvents btInward As System.Windows.Forms.Button
    Friend WithEvents btXML As System.Windows.Forms.Button
    Friend WithEvents btSetAuto As System.Windows.Forms.Button
    Friend WithEvents btExpEDI As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btExpPAT As System.Windows.Forms.Button
    Friend WithEvents btSaveH As System.Windows.Forms.Button
    Friend WithEvents btEditH As System.Windows.Forms.Button
    Friend WithEvents txShipagentId As System.Windows.Forms.ComboBox
    Friend WithEvents btAuto As System.Windows.Forms.Button
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tx2Vessel As System.Windows.Forms.ComboBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents txBerthNo As System.Windows.Forms.TextBox

#Region "Declare"
    ''' <summary>
    ''' Each form instance gets its own connection object, built from StrConn when the fields are
    ''' initialized.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    Private Wlog As New Cls_WriteFile
    Private gen As New cls_generate
    Private sSQLrec As New DataSet
    Private sSQLda As New SqlDataAdapter
    ''' <summary>
    ''' changes, dt and dr stay Nothing until code assigns them, unlike the data objects created
    ''' above.
    ''' </summary>
    Private changes As DataSet
    Dim ds As New DataSet
    Private dt As DataTable
    Private dr As DataRow
    Private AnyData As String()
    Dim wItem As ListViewItem
    Private indexUpdate As String = ""
    Private lvwColumnSorter As ListViewColumnSorter = New ListViewColumnSorter()
#End Region

    ''' <summary>
    ''' InitializeComponent runs after the field initializers, so those objects already exist while
    ''' the controls are being set up.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
