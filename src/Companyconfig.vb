' A partial Windows Forms class holds the fields behind a company configuration window, paired
' with a second part that contains InitializeComponent. Its controls include a tab page with a
' grid, save, delete and close buttons, path text boxes with browse buttons, and a broker group.
' Its data fields are a connection object built from StrConn, datasets and SQL data adapters. The
' constructor builds the controls. Dispose releases the components container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Companyconfig
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The "_ts" controls pair each of five path text boxes with its own button, beside a grid with
    ''' save, delete and close buttons.
    ''' </summary>
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_close_ts As System.Windows.Forms.Button
    Friend WithEvents DG_Detail_ts As System.Windows.Forms.DataGridView
    Friend WithEvents btn_del_ts As System.Windows.Forms.Button
    Friend WithEvents btn_save_ts As System.Windows.Forms.Button
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_pathErrschema_ts As System.Windows.Forms.Button
    Friend WithEvents btn_pathprogram_ts As System.Windows.Forms.Button
    Friend WithEvents btn_audilog_ts As System.Windows.Forms.Button
    Friend WithEvents btn_pathrecv_ts As System.Windows.Forms.Button
    Friend WithEvents btn_pathsend_ts As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txt_pathErrschema_ts As System.Windows.Forms.TextBox
    Friend WithEvents txt_pathprogram_ts As System.Windows.Forms.TextBox
    Friend WithEvents txt_audilog_ts As System.Windows.Forms.TextBox
    Friend WithEvents txt_pathrecv_ts As System.Windows.Forms.TextBox
    Friend WithEvents txt_pathsend_ts As System.Windows.Forms.TextBox
    Friend WithEvents btTS As System.Windows.Forms.Button
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents txt_userid_ts_app As System.Windows.Forms.TextBox
    Friend WithEvents chkTS As System.Windows.Forms.CheckBox
    Friend WithEvents chkApplicant As System.Windows.Forms.CheckBox
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents txTGDS As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents txTSHIP As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The broker group holds a checkbox and text boxes for broker name, branch and number.
    ''' </summary>
    Friend WithEvents gbBroker As System.Windows.Forms.GroupBox
    Friend WithEvents chkBroker As System.Windows.Forms.CheckBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txBrokerName As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txBrokerbranch As System.Windows.Forms.TextBox
    Friend WithEvents txBrokerno As System.Windows.Forms.TextBox
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txCancel As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Conn is created from StrConn during field initialization, so it exists before
    ''' InitializeComponent runs in New.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' A single declaration with As New gives each of the three names its own separate DataSet
    ''' instance, not a shared one.
    ''' </summary>
    Private sSQLrec, sSQLrec_nb, sSQLrec_ts As New DataSet
    Private cSQLrec As New DataSet
    ''' <summary>
    ''' The adapters are created with no commands set here, and their suffixes match the datasets
    ''' declared above.
    ''' </summary>
    Private sSQLda As New SqlClient.SqlDataAdapter

    Private sSQLda_nb As New SqlClient.SqlDataAdapter
    Private sSQLda_ts As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' changes, dt and dr stay Nothing until code assigns them.
    ''' </summary>
    Private changes As DataSet

    Private dt As DataTable
    Private dr As DataRow

    ''' <summary>
    ''' Field initializers have already run by the time InitializeComponent is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The components container is released only on an explicit dispose. MyBase.Dispose runs in
        ' every case.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
