' Declares part of a Windows Forms form: its WithEvents controls, data-access and helper objects,
' form-wide data fields, a list view column sorter, the constructor and disposal. WithEvents
' control fields stay Nothing until assigned, so the constructor must call InitializeComponent
' before any control is used.
Imports System.Windows.Forms
Imports TarCode.WinForms
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents cbNotiCn As System.Windows.Forms.ComboBox
    Friend WithEvents cbCneeCn As System.Windows.Forms.ComboBox
    Friend WithEvents cbShpCn As System.Windows.Forms.ComboBox
    Friend WithEvents btExpEDI As System.Windows.Forms.Button
    Friend WithEvents btExpPAT As System.Windows.Forms.Button
    Friend WithEvents txShipId As System.Windows.Forms.ComboBox
    Friend WithEvents btSaveH As System.Windows.Forms.Button
    Friend WithEvents btEditH As System.Windows.Forms.Button
    Friend WithEvents btAuto As System.Windows.Forms.Button
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader23 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents txBerthNo As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The initializer reads modGParam.StrConn when the form instance is constructed, so a later
    ''' change to that value is not passed to this call.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Private Wlog As New Cls_WriteFile
    Dim gen As New cls_generate

#Region "global"
    ''' <summary>
    ''' These fields belong to the form instance rather than to any one call, so values left by one
    ''' method stay visible to the next.
    ''' </summary>
    Dim sSQLrec As DataSet = New DataSet
    Dim sSQLda As SqlDataAdapter = New SqlDataAdapter
    Dim changes As DataSet
    Dim ds As DataSet = New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Starts as an empty string rather than Nothing, so string comparisons work before anything
    ''' assigns it.
    ''' </summary>
    Dim indexUpdate As String = ""
#End Region

    Dim lvwColumnSorter As ListViewColumnSorter = New ListViewColumnSorter()

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base Form disposal still runs even if disposing the components
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose call, and only when the
            ' container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
