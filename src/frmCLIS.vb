' Designer half of a Windows Forms form. The constructor builds the controls, and Dispose releases
' the designer's component container. The fields hold the controls and the data state (a
' connection object, datasets, an adapter, rows, a list view item and a sorter) that all of the
' form's instance code shares. Field initializers run before the constructor body, so those
' objects exist before any control is created.
Imports System.Data.SqlClient

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base Dispose run even if disposing the container throws.
        Try
            ' The components container is only released on an explicit Dispose (disposing True),
            ' and only if one was created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events through Handles clauses. Friend lets
    ''' other code in the same assembly reach them.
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
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader21 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tx2Vessel As System.Windows.Forms.ComboBox
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents txBerthNo As System.Windows.Forms.TextBox

    ''' <summary>
    ''' The connection string is read from modGParam.StrConn when the form is constructed, so a
    ''' later change to it does not affect an open form.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate


    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    ''' <summary>
    ''' Unlike the other datasets, changes starts as Nothing and must be assigned before use.
    ''' </summary>
    Dim changes As DataSet

    Dim ds As New DataSet
    ''' <summary>
    ''' dt, dr and AnyData start as Nothing until code assigns them.
    ''' </summary>
    Dim dt As DataTable

    Dim dr As DataRow
    Dim AnyData() As String

    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    ''' <summary>
    ''' A single sorter instance lives for the whole life of the form.
    ''' </summary>
    Private lvwColumnSorter As New ListViewColumnSorter

End Class
