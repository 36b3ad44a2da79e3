' Partial Windows Forms main menu form whose field initializers build a connection object from
' StrConn, a generator, a file writer and an empty DataSet before the constructor runs
' InitializeComponent; its Dispose override releases designer components and then the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class MainMenu
    Inherits System.Windows.Forms.Form

#Region "Variable"
    Private Conn As New Cls_connection(StrConn)
    Private gen As New cls_generate
    Private Wlog As New Cls_WriteFile
    Private ds As DataSet = New DataSet
    ''' <summary>
    ''' dt and dr stay Nothing until assigned.
    ''' </summary>
    Private dt As DataTable
    Private dr As DataRow

    Private m_ChildFormNumber As Integer
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Only the explicit dispose path touches components, which stays Nothing when the
            ' designer added none.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Inside Finally, so the base form is disposed even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these menu items' events.
    ''' </summary>
    Friend WithEvents CarLicenseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProvinceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PackUnitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContainerSizeTypeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CancelTranshipmentToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ProductToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
End Class
