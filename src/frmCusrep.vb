' Declares the controls of a Windows form (several status text boxes, two combo boxes, a date
' picker and action buttons) and holds form-level helper objects and data containers for the
' form's other methods. The constructor builds the controls through InitializeComponent, and
' Dispose releases the designer's component container before the base form cleans up.
Option Explicit On
Imports System.Data.SqlClient
Imports eman.CLS_XmlDoc
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCusrep
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handler methods attach to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents txStatus As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents btnF31 As System.Windows.Forms.Button
    Friend WithEvents btnF32 As System.Windows.Forms.Button
    Friend WithEvents dtpBerth As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btResend As System.Windows.Forms.Button
    Friend WithEvents txBerthNo As System.Windows.Forms.ComboBox
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents txStatus_md As System.Windows.Forms.TextBox
    Friend WithEvents txStatus_lcb As System.Windows.Forms.TextBox
    Friend WithEvents txStatus_bkk As System.Windows.Forms.TextBox
    Friend WithEvents btXML As System.Windows.Forms.Button
    Friend WithEvents btEDI As System.Windows.Forms.Button
    Friend WithEvents btPAT As System.Windows.Forms.Button
    Friend WithEvents btCopyRef As System.Windows.Forms.Button
    Friend WithEvents btSEdit As System.Windows.Forms.Button
    Friend WithEvents btEditH As System.Windows.Forms.Button
    Friend WithEvents txShipId As System.Windows.Forms.ComboBox
    Friend WithEvents txStatus_b2b As System.Windows.Forms.TextBox
    Friend WithEvents Label34 As System.Windows.Forms.Label

    ''' <summary>
    ''' Field initializers run when the form is constructed, before InitializeComponent, so these
    ''' helpers exist for the form's whole lifetime.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim gen As New cls_generate
    Dim Wlog As New Cls_WriteFile
    ''' <summary>
    ''' Being form-level, these keep their contents between method calls until something replaces
    ''' them.
    ''' </summary>
    Dim sSQLrec As New DataSet, ds As New DataSet
    Dim dt As New DataTable, dr As DataRow
    Dim s As String = ""

    ''' <summary>
    ''' InitializeComponent creates the controls, so no code may touch them before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' components stays Nothing when no container-held components were created, so the
            ' check avoids disposing a null reference.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its resources even if disposing
            ' the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
