<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_TSHIPReport
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_TSHIPReport))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboZoom = New System.Windows.Forms.ComboBox()
        Me.cmdRefresh = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblPage = New System.Windows.Forms.Label()
        Me.txtPage = New System.Windows.Forms.TextBox()
        Me.cmdGoTo = New System.Windows.Forms.Button()
        Me.cmdMoveLast = New System.Windows.Forms.Button()
        Me.cmdMoveNext = New System.Windows.Forms.Button()
        Me.cmdMovePrevious = New System.Windows.Forms.Button()
        Me.cmdMoveFirst = New System.Windows.Forms.Button()
        Me.crvDisplay = New CrystalDecisions.Windows.Forms.CrystalReportViewer()
        Me.btPreview = New System.Windows.Forms.Button()
        Me.btExcel = New System.Windows.Forms.Button()
        Me.txSP1 = New System.Windows.Forms.TextBox()
        Me.txSP2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txAEO = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txSP = New System.Windows.Forms.TextBox()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cboZoom)
        Me.GroupBox2.Controls.Add(Me.cmdRefresh)
        Me.GroupBox2.Controls.Add(Me.cmdPrint)
        Me.GroupBox2.Location = New System.Drawing.Point(605, 13)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(324, 60)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Report Manage"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(170, 28)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Zoom : "
        '
        'cboZoom
        '
        Me.cboZoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboZoom.FormattingEnabled = True
        Me.cboZoom.Location = New System.Drawing.Point(216, 25)
        Me.cboZoom.Name = "cboZoom"
        Me.cboZoom.Size = New System.Drawing.Size(103, 21)
        Me.cboZoom.TabIndex = 3
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRefresh.Location = New System.Drawing.Point(89, 25)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(75, 23)
        Me.cmdRefresh.TabIndex = 2
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPrint.Location = New System.Drawing.Point(8, 25)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 23)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.Text = "Print..."
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.lblPage)
        Me.GroupBox1.Controls.Add(Me.txtPage)
        Me.GroupBox1.Controls.Add(Me.cmdGoTo)
        Me.GroupBox1.Controls.Add(Me.cmdMoveLast)
        Me.GroupBox1.Controls.Add(Me.cmdMoveNext)
        Me.GroupBox1.Controls.Add(Me.cmdMovePrevious)
        Me.GroupBox1.Controls.Add(Me.cmdMoveFirst)
        Me.GroupBox1.Location = New System.Drawing.Point(283, 13)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(316, 60)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Report Control"
        '
        'lblPage
        '
        Me.lblPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPage.Location = New System.Drawing.Point(55, 25)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(90, 22)
        Me.lblPage.TabIndex = 6
        '
        'txtPage
        '
        Me.txtPage.Location = New System.Drawing.Point(199, 25)
        Me.txtPage.MaxLength = 3
        Me.txtPage.Name = "txtPage"
        Me.txtPage.Size = New System.Drawing.Size(55, 20)
        Me.txtPage.TabIndex = 4
        Me.txtPage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdGoTo
        '
        Me.cmdGoTo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdGoTo.Location = New System.Drawing.Point(260, 23)
        Me.cmdGoTo.Name = "cmdGoTo"
        Me.cmdGoTo.Size = New System.Drawing.Size(47, 23)
        Me.cmdGoTo.TabIndex = 5
        Me.cmdGoTo.Text = "Go To"
        Me.cmdGoTo.UseVisualStyleBackColor = True
        '
        'cmdMoveLast
        '
        Me.cmdMoveLast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveLast.Location = New System.Drawing.Point(170, 24)
        Me.cmdMoveLast.Name = "cmdMoveLast"
        Me.cmdMoveLast.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveLast.TabIndex = 3
        Me.cmdMoveLast.Text = ">|"
        Me.cmdMoveLast.UseVisualStyleBackColor = True
        '
        'cmdMoveNext
        '
        Me.cmdMoveNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveNext.Location = New System.Drawing.Point(145, 24)
        Me.cmdMoveNext.Name = "cmdMoveNext"
        Me.cmdMoveNext.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveNext.TabIndex = 2
        Me.cmdMoveNext.Text = ">"
        Me.cmdMoveNext.UseVisualStyleBackColor = True
        '
        'cmdMovePrevious
        '
        Me.cmdMovePrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMovePrevious.Location = New System.Drawing.Point(30, 24)
        Me.cmdMovePrevious.Name = "cmdMovePrevious"
        Me.cmdMovePrevious.Size = New System.Drawing.Size(25, 23)
        Me.cmdMovePrevious.TabIndex = 1
        Me.cmdMovePrevious.Text = "<"
        Me.cmdMovePrevious.UseVisualStyleBackColor = True
        '
        'cmdMoveFirst
        '
        Me.cmdMoveFirst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveFirst.Location = New System.Drawing.Point(6, 24)
        Me.cmdMoveFirst.Name = "cmdMoveFirst"
        Me.cmdMoveFirst.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveFirst.TabIndex = 0
        Me.cmdMoveFirst.Text = "|<"
        Me.cmdMoveFirst.UseVisualStyleBackColor = True
        '
        'crvDisplay
        '
        Me.crvDisplay.ActiveViewIndex = -1
        Me.crvDisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.crvDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.crvDisplay.DisplayBackgroundEdge = False
        Me.crvDisplay.DisplayGroupTree = False
        Me.crvDisplay.DisplayToolbar = False
        Me.crvDisplay.Location = New System.Drawing.Point(12, 107)
        Me.crvDisplay.Name = "crvDisplay"
        Me.crvDisplay.SelectionFormula = ""
        Me.crvDisplay.ShowGroupTreeButton = False
        Me.crvDisplay.Size = New System.Drawing.Size(1039, 467)
        Me.crvDisplay.TabIndex = 5
        Me.crvDisplay.ViewTimeSelectionFormula = ""
        '
        'btPreview
        '
        Me.btPreview.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btPreview.Location = New System.Drawing.Point(935, 21)
        Me.btPreview.Name = "btPreview"
        Me.btPreview.Size = New System.Drawing.Size(116, 23)
        Me.btPreview.TabIndex = 5
        Me.btPreview.Text = "Preview"
        Me.btPreview.UseVisualStyleBackColor = True
        '
        'btExcel
        '
        Me.btExcel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btExcel.Location = New System.Drawing.Point(935, 50)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(116, 23)
        Me.btExcel.TabIndex = 15
        Me.btExcel.Text = "Export Excel"
        Me.btExcel.UseVisualStyleBackColor = True
        '
        'txSP1
        '
        Me.txSP1.Location = New System.Drawing.Point(118, 55)
        Me.txSP1.MaxLength = 20
        Me.txSP1.Name = "txSP1"
        Me.txSP1.Size = New System.Drawing.Size(163, 20)
        Me.txSP1.TabIndex = 7
        Me.txSP1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txSP2
        '
        Me.txSP2.Location = New System.Drawing.Point(118, 81)
        Me.txSP2.MaxLength = 20
        Me.txSP2.Name = "txSP2"
        Me.txSP2.Size = New System.Drawing.Size(163, 20)
        Me.txSP2.TabIndex = 16
        Me.txSP2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(50, 57)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(62, 13)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "ทัณฑ์บนที่ : "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(64, 85)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 13)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "มัดจำที่ : "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(39, 31)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "ใช้สิทธิ์ AEO : "
        '
        'txAEO
        '
        Me.txAEO.Location = New System.Drawing.Point(118, 29)
        Me.txAEO.MaxLength = 20
        Me.txAEO.Name = "txAEO"
        Me.txAEO.Size = New System.Drawing.Size(163, 20)
        Me.txAEO.TabIndex = 19
        Me.txAEO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(9, 6)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 13)
        Me.Label5.TabIndex = 21
        Me.Label5.Text = "หลักวางประกันเลขที่ : "
        '
        'txSP
        '
        Me.txSP.Location = New System.Drawing.Point(118, 3)
        Me.txSP.MaxLength = 20
        Me.txSP.Name = "txSP"
        Me.txSP.Size = New System.Drawing.Size(163, 20)
        Me.txSP.TabIndex = 20
        Me.txSP.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Frm_TSHIPReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1066, 581)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txSP)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txAEO)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txSP2)
        Me.Controls.Add(Me.txSP1)
        Me.Controls.Add(Me.btExcel)
        Me.Controls.Add(Me.btPreview)
        Me.Controls.Add(Me.crvDisplay)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_TSHIPReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Report"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboZoom As System.Windows.Forms.ComboBox
    Friend WithEvents cmdRefresh As System.Windows.Forms.Button
    Friend WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblPage As System.Windows.Forms.Label
    Friend WithEvents txtPage As System.Windows.Forms.TextBox
    Friend WithEvents cmdGoTo As System.Windows.Forms.Button
    Friend WithEvents cmdMoveLast As System.Windows.Forms.Button
    Friend WithEvents cmdMoveNext As System.Windows.Forms.Button
    Friend WithEvents cmdMovePrevious As System.Windows.Forms.Button
    Friend WithEvents cmdMoveFirst As System.Windows.Forms.Button
    Friend WithEvents crvDisplay As CrystalDecisions.Windows.Forms.CrystalReportViewer
    Friend WithEvents btPreview As System.Windows.Forms.Button
    Friend WithEvents btExcel As System.Windows.Forms.Button
    Friend WithEvents txSP1 As System.Windows.Forms.TextBox
    Friend WithEvents txSP2 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txAEO As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txSP As System.Windows.Forms.TextBox
End Class
