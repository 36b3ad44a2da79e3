' Declares the designer-managed half of the frmSHBE form: its WinForms controls with event hookup,
' plus form-level fields for a connection object, a file writer, a generator, ADO.NET dataset,
' adapter, table and row holders, and a list view column sorter. The constructor builds the
' controls before anything else uses them, and Dispose releases the designer's component container
' before the base form tears down. These fields are shared by all code in the partial class, so
' their state lasts across handlers for the form's lifetime.
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic
Imports eman.CProcess
Imports eman.ActiveConvert
Imports Shell32

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSHBE
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds non-visual components added by the designer; it can be Nothing, which Dispose checks
    ''' before use.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbAction As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents txVessel As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents cbReaType As System.Windows.Forms.ComboBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cbProcess As System.Windows.Forms.ComboBox
    Friend WithEvents ColumnHeader16 As System.Windows.Forms.ColumnHeader
    Friend WithEvents gbMMAN As System.Windows.Forms.GroupBox
    Friend WithEvents gbCLIS As System.Windows.Forms.GroupBox
    Friend WithEvents gbSAOPER As System.Windows.Forms.GroupBox
    Friend WithEvents txSummary As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox7 As System.Windows.Forms.GroupBox
    Friend WithEvents btImResData As System.Windows.Forms.Button
    Friend WithEvents btExXMLData As System.Windows.Forms.Button
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents cbOperSearch As System.Windows.Forms.ComboBox
    Friend WithEvents btSearch As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader17 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txStatus As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader20 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents cbModTran As System.Windows.Forms.ComboBox
    Friend WithEvents btNew As System.Windows.Forms.Button
    Friend WithEvents btNewRef As System.Windows.Forms.Button
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents txComName As System.Windows.Forms.TextBox
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txAction As System.Windows.Forms.TextBox
    Friend WithEvents txNoHBL As System.Windows.Forms.TextBox
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader

    ''' <summary>
    ''' Built once per form from modGParam.StrConn as a field initializer, which runs before the
    ''' constructor body.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string comparisons against it need no null
    ''' check.
    ''' </summary>
    Dim indexUpdate As String = ""
    Dim lvwColumnSorter As New ListViewColumnSorter

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, since the controls only exist once it has run.
        FocusOnDropDown(Me)
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes MyBase.Dispose run even if disposing the components throws.
        Try
            ' Managed components are released only on explicit disposal, not when disposing is
            ' False during finalization.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
