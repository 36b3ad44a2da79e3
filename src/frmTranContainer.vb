' Declares a designer-generated Windows Forms window: combo boxes, buttons, text boxes, labels and
' two list views with column headers, plus form-level data fields (DataSets, a SqlDataAdapter,
' table and row references, a string array and a ListViewItem) that stay alive as long as the form
' does. The constructor runs InitializeComponent. Dispose releases the designer's component
' container before the base form is disposed.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmTranContainer
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are Friend WithEvents, Handles clauses anywhere in the partial class
    ''' can attach to the controls' events, and assigning a new control to a field moves those
    ''' handlers onto it.
    ''' </summary>
    Friend WithEvents txPOL_ex As System.Windows.Forms.ComboBox
    Friend WithEvents cbShed_ex As System.Windows.Forms.ComboBox
    Friend WithEvents txPOD_im As System.Windows.Forms.ComboBox
    Friend WithEvents cbShed_im As System.Windows.Forms.ComboBox
    Friend WithEvents cbContStatus As System.Windows.Forms.ComboBox
    Friend WithEvents btDesel As System.Windows.Forms.Button
    Friend WithEvents btSelect As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btXML As System.Windows.Forms.Button
    Friend WithEvents lsDetail As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txNoBl As System.Windows.Forms.TextBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents lsSubdet As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btFDA As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txContSizeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txJobno As System.Windows.Forms.TextBox

    ''' <summary>
    ''' VB runs these field initializers during construction, right after the base constructor and
    ''' before InitializeComponent, so they cannot depend on any control yet.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    Private Wlog As New Cls_WriteFile
    Private gen As New cls_generate
    Private sSQLrec As New DataSet
    Private sSQLda As New SqlDataAdapter
    Private changes As DataSet
    Private ds As New DataSet
    Private dt As DataTable
    Private dr As DataRow
    Private AnyData() As String
    Private wItem As ListViewItem
    Private indexUpdate As String = ""
    Private GenXML As New Cls_XMLTemplate

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures the base Form dispose still runs if disposing the container
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True) and
            ' only when a container was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
