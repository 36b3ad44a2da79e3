' Windows form holding a set of designer-declared controls, connection and helper objects, and
' form-level data buffers. Construction first runs the field initializers, then
' InitializeComponent. Dispose releases the component container before handing off to the base
' form.
Imports System.Data
Imports Microsoft.Office.Interop
Imports System.Data.SqlClient
Imports System.Globalization.CultureInfo
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCusrep_ex
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base form is disposed even if disposing the component
        ' container throws.
        Try
            ' Only an explicit Dispose call (disposing True) releases the container. With a
            ' Nothing container there is nothing to release.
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
    ''' WithEvents lets methods that use Handles on these fields receive their events, and
    ''' reassigning a field rewires those handlers.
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
    ''' These initializers run when the form is constructed, before InitializeComponent in New.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim gen As New cls_generate
    Dim Wlog As New Cls_WriteFile

    ''' <summary>
    ''' Form-level working data shared by this class's methods rather than local to one call.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim ds As New DataSet
    Dim dt As New DataTable
    ''' <summary>
    ''' No initializer, so dr is Nothing until assigned.
    ''' </summary>
    Dim dr As DataRow
    Dim s As String = ""

    ''' <summary>
    ''' The control fields have no initializer and stay Nothing until assigned, so this call comes
    ''' before any use of them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
