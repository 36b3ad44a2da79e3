' Declares the controls and form-level state of a Windows Form that works with SQL Server data and
' also imports the Crystal Reports engine. The controls are combo boxes, text boxes, list view
' column headers, labels and buttons for saving, deleting, closing and exporting. Every method of
' the form shares one connection wrapper, a data adapter, datasets, a row and table slot, a string
' array and a list view item. The constructor builds the controls, and Dispose releases them.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses elsewhere in the class bind event handlers to these
    ''' controls.
    ''' </summary>
    Friend WithEvents cbOperator As System.Windows.Forms.ComboBox
    Friend WithEvents cbShed As System.Windows.Forms.ComboBox
    Friend WithEvents txShipCode As System.Windows.Forms.TextBox
    Friend WithEvents cbConStatus As System.Windows.Forms.ComboBox
    Friend WithEvents ColumnHeader12 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader19 As System.Windows.Forms.ColumnHeader
    Friend WithEvents gbFreight As System.Windows.Forms.GroupBox
    Friend WithEvents btFDel As System.Windows.Forms.Button
    Friend WithEvents btFSave As System.Windows.Forms.Button
    Friend WithEvents cbCurrCFS As System.Windows.Forms.ComboBox
    Friend WithEvents cbCurrCY As System.Windows.Forms.ComboBox
    Friend WithEvents cbCurrTHC As System.Windows.Forms.ComboBox
    Friend WithEvents cbCurrCAF As System.Windows.Forms.ComboBox
    Friend WithEvents cbCurrBAF As System.Windows.Forms.ComboBox
    Friend WithEvents cbCurrBasic As System.Windows.Forms.ComboBox
    Friend WithEvents cbCurrFrieght As System.Windows.Forms.ComboBox
    Friend WithEvents btFClose As System.Windows.Forms.Button
    ''' <summary>
    ''' Despite its tx prefix, this is a ComboBox, as txShipId also is, so code using it needs combo
    ''' box members.
    ''' </summary>
    Friend WithEvents txRackInd As System.Windows.Forms.ComboBox
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader22 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btApplidel As System.Windows.Forms.Button
    Friend WithEvents btNotidel As System.Windows.Forms.Button
    Friend WithEvents btConsidel As System.Windows.Forms.Button
    Friend WithEvents btShipdel As System.Windows.Forms.Button
    Friend WithEvents btXML As System.Windows.Forms.Button
    Friend WithEvents cbAppCn As System.Windows.Forms.ComboBox
    Friend WithEvents cbNotiCn As System.Windows.Forms.ComboBox
    Friend WithEvents cbCneeCn As System.Windows.Forms.ComboBox
    Friend WithEvents cbShpCn As System.Windows.Forms.ComboBox
    Friend WithEvents btExpEDI As System.Windows.Forms.Button
    Friend WithEvents btExpPAT As System.Windows.Forms.Button
    Friend WithEvents txShipId As System.Windows.Forms.ComboBox
    Friend WithEvents btSaveH As System.Windows.Forms.Button
    Friend WithEvents btEditH As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txBerthNo As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Field initializers run before the constructor body, so StrConn must already hold its value
    ''' when a frmMMAN instance is created.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate
    ''' <summary>
    ''' One adapter and these datasets are reused by every method of the form instance, so each fill
    ''' or update works on the same shared objects.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    ''' <summary>
    ''' Unlike the fields around it, changes is only declared and stays Nothing until some code
    ''' assigns it.
    ''' </summary>
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    Dim lvwColumnSorter As New ListViewColumnSorter()

    ''' <summary>
    ''' InitializeComponent creates the controls, so code that touches them must run after this
    ''' call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base form is disposed even when disposing the
        ' components throws.
        Try
            ' When disposing is False, the call comes from finalization, so the managed components
            ' are left alone.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
