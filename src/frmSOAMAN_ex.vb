' Declares the controls and shared data-access state of a Windows Forms form class that is split
' across partial files. The constructor builds the controls through InitializeComponent, and
' Dispose releases the designer's component container. The connection, file-writer, generator,
' datasets, adapter and column sorter are instance fields, created with each form and shared by
' every method of the class.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSOAMAN_ex
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these controls WithEvents lets the form's handlers attach to them with Handles
    ''' clauses. InitializeComponent creates and places them.
    ''' </summary>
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
    ''' This initializer runs when the form is constructed, so StrConn must already hold its value
    ''' before any instance of this form is created.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Private Wlog As New Cls_WriteFile
    Private gen As New cls_generate

    ''' <summary>
    ''' These datasets and this adapter start empty, and nothing here fills them.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter

    Dim changes As New DataSet
    Dim ds As New DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim AnyData As String()
    Dim wItem As ListViewItem

    Dim indexUpdate As String = ""
    Private lvwColumnSorter As ListViewColumnSorter = New ListViewColumnSorter

    ''' <summary>
    ''' The control fields stay Nothing until InitializeComponent runs, so no control may be touched
    ''' before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes the base Dispose run even if disposing the components throws.
        Try
            ' The container is released only on explicit disposal, and only when the designer
            ' created it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
