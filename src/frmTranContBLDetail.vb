' Declares the controls of a Windows Forms window along with a database connection object, a
' generator object and form-level data and list-view working fields. The constructor builds the
' controls through InitializeComponent. Dispose releases the designer component container before
' letting the base form clean up.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTranContBLDetail
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring the controls WithEvents lets methods attach to their events through Handles
    ''' clauses; the controls are created and laid out by InitializeComponent.
    ''' </summary>
    Friend WithEvents cbNUnit_ex As System.Windows.Forms.ComboBox
    Friend WithEvents cbGUnit_ex As System.Windows.Forms.ComboBox
    Friend WithEvents cbQUnit_ex As System.Windows.Forms.ComboBox
    Friend WithEvents cbPUnit_ex As System.Windows.Forms.ComboBox
    Friend WithEvents btShipper_ex As System.Windows.Forms.Button
    Friend WithEvents cbShipCn_ex As System.Windows.Forms.ComboBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents dtpDeparture_ex As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents cbVessel_ex As System.Windows.Forms.ComboBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents cbModTran_ex As System.Windows.Forms.ComboBox
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btDel As System.Windows.Forms.Button
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txPOD As System.Windows.Forms.ComboBox
    Friend WithEvents txPOL_ex As System.Windows.Forms.ComboBox
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents txBaht As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txFOBForeign_Inv As System.Windows.Forms.TextBox
    Friend WithEvents txbase_Inv As System.Windows.Forms.TextBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txRate_Inv As System.Windows.Forms.TextBox
    Friend WithEvents cbCurr_Inv As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents txVoy_ex As System.Windows.Forms.TextBox
    Friend WithEvents txPOD_im As System.Windows.Forms.ComboBox
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btGoods As System.Windows.Forms.Button

    ''' <summary>
    ''' Field initializers run when New is called, before InitializeComponent, so modGParam.StrConn
    ''' must already hold its value when the form is constructed.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim gen As New cls_generate

    ''' <summary>
    ''' These data fields live at form level, so their contents persist between method calls for the
    ''' life of the form instance.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow

    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim sCaseSelect As String = ""
    Dim sStr As String = ""

    ''' <summary>
    ''' Controls exist only after InitializeComponent returns, so any control access belongs after
    ''' this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even if disposing the container
        ' throws.
        Try
            ' The container is disposed only on explicit disposal and only when it was created, so
            ' a finalizer call with disposing False leaves managed objects alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
