' Holds the designer half of a Windows Forms profile-configuration form, together with the form's
' data-access state. The constructor builds the controls through InitializeComponent, and Dispose
' tears down the designer component container before handing off to the base Form. The controls
' come in parallel groups told apart by name suffix: no suffix, _nb, _ts and _app. Each group
' repeats the same kinds of fields, such as server, database, user, password, port and file or
' database radio choices. The connection, datasets and adapters at the end follow the same suffix
' pattern and are shared by every method of the class.
Imports Microsoft.Office.Interop
Imports CrystalDecisions.Shared
Imports System.Random
Imports System.Data.SqlClient
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Profileconfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent assigns them, so no
    ''' control may be touched before this call. Field initializers such as Conn run before this
    ''' body, right after the base Form constructor.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form √ê√± Dispose thay th√™ th√´ dang sau d√ª√ç clean up.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The disposing flag is True only when Dispose is called in code rather than from the
        ' finalizer, and managed objects may be released only in that case. The Nothing check
        ' stops a form with no components container from throwing here.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' This base call runs on both paths so that Form can release its window handle and child
        ' controls; skipping it would leak them.
        MyBase.Dispose(disposing)
    End Sub

    'Windows cßo thidt s√´ dang cho trŸnh thßu thp Form
    'bn cÉ thÔ s‚ dng cßu lünh nðy cæ thay dŒi. 
    'Ý dang dang cß th hay dch chuyÔn bng trŸnh sa ch™a Code.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these fields WithEvents lets methods attach handlers with Handles clauses. If one
    ''' of these fields is assigned a new control, the handlers move to that control, and the old
    ''' control stops raising them.
    ''' </summary>
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txt_userid_nb As System.Windows.Forms.TextBox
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
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txt_pathErrschema_ts As System.Windows.Forms.TextBox
    Friend WithEvents txt_pathprogram_ts As System.Windows.Forms.TextBox
    Friend WithEvents txt_audilog_ts As System.Windows.Forms.TextBox
    Friend WithEvents txt_pathrecv_ts As System.Windows.Forms.TextBox
    Friend WithEvents txt_pathsend_ts As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents TextBox27 As System.Windows.Forms.TextBox
    Friend WithEvents txt_address_ts As System.Windows.Forms.TextBox
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents txt_tax_ts As System.Windows.Forms.TextBox
    Friend WithEvents Label42 As System.Windows.Forms.Label
    ''' <summary>
    ''' This is the only combo box on the form. It sits with the _ts address and tax text boxes.
    ''' </summary>
    Friend WithEvents cbCompany_ts As System.Windows.Forms.ComboBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txt_userid_ts As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btCanman As System.Windows.Forms.Button
    Friend WithEvents btClis As System.Windows.Forms.Button
    Friend WithEvents btMman As System.Windows.Forms.Button
    Friend WithEvents btSaoman As System.Windows.Forms.Button
    Friend WithEvents btCusrep As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txCANMAN As System.Windows.Forms.TextBox
    Friend WithEvents txCLIS As System.Windows.Forms.TextBox
    Friend WithEvents txMMAN As System.Windows.Forms.TextBox
    Friend WithEvents txSAOMAN As System.Windows.Forms.TextBox
    Friend WithEvents txCUSREP As System.Windows.Forms.TextBox
    Friend WithEvents btNB As System.Windows.Forms.Button
    ''' <summary>
    ''' The check boxes are paired with buttons by suffix: chkNB with btNB, chkCAT with btCAT, and
    ''' chkTS with btTS.
    ''' </summary>
    Friend WithEvents chkNB As System.Windows.Forms.CheckBox
    Friend WithEvents btCAT As System.Windows.Forms.Button
    Friend WithEvents chkCAT As System.Windows.Forms.CheckBox
    Friend WithEvents btTS As System.Windows.Forms.Button
    Friend WithEvents chkTS As System.Windows.Forms.CheckBox
    Friend WithEvents txShipCode As System.Windows.Forms.TextBox
    Friend WithEvents txShipCode_nb As System.Windows.Forms.TextBox
    Friend WithEvents txShipCode_ts As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Each suffix group has one file and one database radio button: rbAudiFile with rbAudiDB, and
    ''' the _nb and _ts pairs. The server, database, user, password and port text boxes of the same
    ''' suffix go with each pair.
    ''' </summary>
    Friend WithEvents rbAudiFile As System.Windows.Forms.RadioButton
    Friend WithEvents txPort As System.Windows.Forms.TextBox
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents txPass As System.Windows.Forms.TextBox
    Friend WithEvents txUser As System.Windows.Forms.TextBox
    Friend WithEvents txDB As System.Windows.Forms.TextBox
    Friend WithEvents txServer As System.Windows.Forms.TextBox
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents rbAudiDB As System.Windows.Forms.RadioButton
    Friend WithEvents rbAudiFile_nb As System.Windows.Forms.RadioButton
    Friend WithEvents txPort_nb As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txPass_nb As System.Windows.Forms.TextBox
    Friend WithEvents txUser_nb As System.Windows.Forms.TextBox
    Friend WithEvents txDB_nb As System.Windows.Forms.TextBox
    Friend WithEvents txServer_nb As System.Windows.Forms.TextBox
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label46 As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents rbAudiDB_nb As System.Windows.Forms.RadioButton
    Friend WithEvents txPort_ts As System.Windows.Forms.TextBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txPass_ts As System.Windows.Forms.TextBox
    Friend WithEvents txUser_ts As System.Windows.Forms.TextBox
    Friend WithEvents txDB_ts As System.Windows.Forms.TextBox
    Friend WithEvents txServer_ts As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents rbAudiDB_ts As System.Windows.Forms.RadioButton
    Friend WithEvents rbAudiFile_ts As System.Windows.Forms.RadioButton
    ''' <summary>
    ''' The XML and EDI buttons follow the button, label and text box pattern used by the btCanman
    ''' to btRMman group.
    ''' </summary>
    Friend WithEvents btXML As System.Windows.Forms.Button
    Friend WithEvents btEDI As System.Windows.Forms.Button
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Label55 As System.Windows.Forms.Label
    Friend WithEvents txXML As System.Windows.Forms.TextBox
    Friend WithEvents txEDI As System.Windows.Forms.TextBox
    Friend WithEvents btRMman As System.Windows.Forms.Button
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txRMMAN As System.Windows.Forms.TextBox
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents txt_userid_app As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Button1 and Button2 are the only buttons with default names. Their labels and text boxes,
    ''' Label58 with txTSHIP and Label59 with txTGDS, are declared next to them.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents txTGDS As System.Windows.Forms.TextBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents txTSHIP As System.Windows.Forms.TextBox
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents txt_userid_nb_app As System.Windows.Forms.TextBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents txt_userid_ts_app As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Conn is built as a field initializer, so modGParam.StrConn is read once, before the
    ''' constructor body runs. It must already hold the connection string when the form is created,
    ''' because later changes to it are not seen by this form.
    ''' </summary>
    Private Conn As New Cls_connection(modGParam.StrConn)
    ''' <summary>
    ''' The datasets are created empty, one for each suffix group (none, _nb, _ts), plus cSQLrec.
    ''' They hold no tables until something fills them.
    ''' </summary>
    Private sSQLrec As New DataSet
    Private sSQLrec_nb As New DataSet
    Private sSQLrec_ts As New DataSet
    Private cSQLrec As New DataSet
    ''' <summary>
    ''' The adapters start with no commands. Fill throws unless SelectCommand has been set, and
    ''' Update needs the matching insert, update or delete commands for the row states it finds.
    ''' Each adapter shares its suffix with one dataset.
    ''' </summary>
    Private sSQLda As New SqlClient.SqlDataAdapter
    Private sSQLda_nb As New SqlClient.SqlDataAdapter
    Private sSQLda_ts As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' changes has no initializer and stays Nothing until it is assigned, so code that reads it
    ''' must check for Nothing first.
    ''' </summary>
    Private changes As DataSet
    ''' <summary>
    ''' At class level, Dim declares a Private field. dt and dr are single scratch slots shared by
    ''' every method in the class, so one method's value can be overwritten by another.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow
End Class
