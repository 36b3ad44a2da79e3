' Declares a form's controls and the data-access objects it keeps for its lifetime, builds the
' form in its constructor, and releases its component container on disposal. The connection, file
' writer, generator, datasets, adapter and sorter are created with the form instance, so each form
' gets its own set.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Security.Cryptography
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSOAMAN
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dtpArrival As System.Windows.Forms.DateTimePicker
    Friend WithEvents ColumnHeader13 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader14 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader15 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents cbOperator_old As System.Windows.Forms.TextBox
    Friend WithEvents btXML As System.Windows.Forms.Button
    Friend WithEvents btEDI As System.Windows.Forms.Button
    Friend WithEvents btPAT As System.Windows.Forms.Button
    Friend WithEvents btSEdit As System.Windows.Forms.Button
    Friend WithEvents btCopyRef As System.Windows.Forms.Button
    Friend WithEvents btEditH As System.Windows.Forms.Button
    Friend WithEvents txShipId As System.Windows.Forms.ComboBox
    Friend WithEvents txComTaxNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader18 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txBerthNo As System.Windows.Forms.TextBox

    ''' <summary>
    ''' Field initializers run before the constructor body, so these objects already exist when
    ''' InitializeComponent runs, and StrConn is read once, at the moment the form is created.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    Private Wlog As New Cls_WriteFile()
    Private gen As New cls_generate
    Private sSQLrec As New DataSet
    Private sSQLda As New SqlDataAdapter
    Private changes As New DataSet
    Private ds As New DataSet
    Private dt As New DataTable
    ''' <summary>
    ''' Unlike the fields above, dr and wItem start as Nothing and hold no row or item until
    ''' assigned.
    ''' </summary>
    Private dr As DataRow
    Private AnyData As String()
    Private wItem As ListViewItem
    Private indexUpdate As String = ""
    Private lvwColumnSorter As New ListViewColumnSorter()

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally makes MyBase.Dispose run even if disposing the component container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone and only the base cleanup runs.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
