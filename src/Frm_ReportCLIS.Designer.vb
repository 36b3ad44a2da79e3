<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_ReportCLIS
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_ReportCLIS))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cboZoom = New System.Windows.Forms.ComboBox
        Me.cmdRefresh = New System.Windows.Forms.Button
        Me.cmdPrint = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblPage = New System.Windows.Forms.Label
        Me.txtPage = New System.Windows.Forms.TextBox
        Me.cmdGoTo = New System.Windows.Forms.Button
        Me.cmdMoveLast = New System.Windows.Forms.Button
        Me.cmdMoveNext = New System.Windows.Forms.Button
        Me.cmdMovePrevious = New System.Windows.Forms.Button
        Me.cmdMoveFirst = New System.Windows.Forms.Button
        Me.crvDisplay = New CrystalDecisions.Windows.Forms.CrystalReportViewer
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ckStatus = New System.Windows.Forms.RadioButton
        Me.cbContStatus = New System.Windows.Forms.ComboBox
        Me.ckShed = New System.Windows.Forms.RadioButton
        Me.cbShed = New System.Windows.Forms.ComboBox
        Me.ckAll = New System.Windows.Forms.RadioButton
        Me.ckPOL = New System.Windows.Forms.RadioButton
        Me.cbPOL = New System.Windows.Forms.ComboBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.btPrev = New System.Windows.Forms.Button
        Me.rbCut = New System.Windows.Forms.RadioButton
        Me.rbFull = New System.Windows.Forms.RadioButton
        Me.btExcel = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cboZoom)
        Me.GroupBox2.Controls.Add(Me.cmdRefresh)
        Me.GroupBox2.Controls.Add(Me.cmdPrint)
        Me.GroupBox2.Location = New System.Drawing.Point(822, 3)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(324, 48)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Report Manage"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(170, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Zoom : "
        '
        'cboZoom
        '
        Me.cboZoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboZoom.FormattingEnabled = True
        Me.cboZoom.Location = New System.Drawing.Point(216, 15)
        Me.cboZoom.Name = "cboZoom"
        Me.cboZoom.Size = New System.Drawing.Size(103, 21)
        Me.cboZoom.TabIndex = 3
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRefresh.Location = New System.Drawing.Point(89, 15)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(75, 23)
        Me.cmdRefresh.TabIndex = 2
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPrint.Location = New System.Drawing.Point(8, 15)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Size = New System.Drawing.Size(75, 23)
        Me.cmdPrint.TabIndex = 0
        Me.cmdPrint.Text = "Print..."
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.lblPage)
        Me.GroupBox1.Controls.Add(Me.txtPage)
        Me.GroupBox1.Controls.Add(Me.cmdGoTo)
        Me.GroupBox1.Controls.Add(Me.cmdMoveLast)
        Me.GroupBox1.Controls.Add(Me.cmdMoveNext)
        Me.GroupBox1.Controls.Add(Me.cmdMovePrevious)
        Me.GroupBox1.Controls.Add(Me.cmdMoveFirst)
        Me.GroupBox1.Location = New System.Drawing.Point(500, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(316, 48)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Report Control"
        '
        'lblPage
        '
        Me.lblPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPage.Location = New System.Drawing.Point(55, 18)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(90, 22)
        Me.lblPage.TabIndex = 6
        '
        'txtPage
        '
        Me.txtPage.Location = New System.Drawing.Point(199, 18)
        Me.txtPage.MaxLength = 3
        Me.txtPage.Name = "txtPage"
        Me.txtPage.Size = New System.Drawing.Size(55, 20)
        Me.txtPage.TabIndex = 4
        Me.txtPage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdGoTo
        '
        Me.cmdGoTo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdGoTo.Location = New System.Drawing.Point(260, 16)
        Me.cmdGoTo.Name = "cmdGoTo"
        Me.cmdGoTo.Size = New System.Drawing.Size(47, 23)
        Me.cmdGoTo.TabIndex = 5
        Me.cmdGoTo.Text = "Go To"
        Me.cmdGoTo.UseVisualStyleBackColor = True
        '
        'cmdMoveLast
        '
        Me.cmdMoveLast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveLast.Location = New System.Drawing.Point(170, 17)
        Me.cmdMoveLast.Name = "cmdMoveLast"
        Me.cmdMoveLast.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveLast.TabIndex = 3
        Me.cmdMoveLast.Text = ">|"
        Me.cmdMoveLast.UseVisualStyleBackColor = True
        '
        'cmdMoveNext
        '
        Me.cmdMoveNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveNext.Location = New System.Drawing.Point(145, 17)
        Me.cmdMoveNext.Name = "cmdMoveNext"
        Me.cmdMoveNext.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveNext.TabIndex = 2
        Me.cmdMoveNext.Text = ">"
        Me.cmdMoveNext.UseVisualStyleBackColor = True
        '
        'cmdMovePrevious
        '
        Me.cmdMovePrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMovePrevious.Location = New System.Drawing.Point(30, 17)
        Me.cmdMovePrevious.Name = "cmdMovePrevious"
        Me.cmdMovePrevious.Size = New System.Drawing.Size(25, 23)
        Me.cmdMovePrevious.TabIndex = 1
        Me.cmdMovePrevious.Text = "<"
        Me.cmdMovePrevious.UseVisualStyleBackColor = True
        '
        'cmdMoveFirst
        '
        Me.cmdMoveFirst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveFirst.Location = New System.Drawing.Point(6, 17)
        Me.cmdMoveFirst.Name = "cmdMoveFirst"
        Me.cmdMoveFirst.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveFirst.TabIndex = 0
        Me.cmdMoveFirst.Text = "|<"
        Me.cmdMoveFirst.UseVisualStyleBackColor = True
        '
        'crvDisplay
        '
        Me.crvDisplay.ActiveViewIndex = -1
        Me.crvDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.crvDisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.crvDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.crvDisplay.DisplayBackgroundEdge = False
        Me.crvDisplay.DisplayGroupTree = False
        Me.crvDisplay.DisplayToolbar = False
        Me.crvDisplay.Location = New System.Drawing.Point(12, 97)
        Me.crvDisplay.Name = "crvDisplay"
        Me.crvDisplay.SelectionFormula = ""
        Me.crvDisplay.Size = New System.Drawing.Size(1220, 506)
        Me.crvDisplay.TabIndex = 5
        Me.crvDisplay.ViewTimeSelectionFormula = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ckStatus)
        Me.GroupBox3.Controls.Add(Me.cbContStatus)
        Me.GroupBox3.Controls.Add(Me.ckShed)
        Me.GroupBox3.Controls.Add(Me.cbShed)
        Me.GroupBox3.Controls.Add(Me.ckAll)
        Me.GroupBox3.Controls.Add(Me.ckPOL)
        Me.GroupBox3.Controls.Add(Me.cbPOL)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(482, 88)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'ckStatus
        '
        Me.ckStatus.AutoSize = True
        Me.ckStatus.Location = New System.Drawing.Point(6, 54)
        Me.ckStatus.Name = "ckStatus"
        Me.ckStatus.Size = New System.Drawing.Size(55, 17)
        Me.ckStatus.TabIndex = 8
        Me.ckStatus.Text = "Status"
        Me.ckStatus.UseVisualStyleBackColor = True
        '
        'cbContStatus
        '
        Me.cbContStatus.FormattingEnabled = True
        Me.cbContStatus.Location = New System.Drawing.Point(67, 53)
        Me.cbContStatus.Name = "cbContStatus"
        Me.cbContStatus.Size = New System.Drawing.Size(120, 21)
        Me.cbContStatus.TabIndex = 7
        '
        'ckShed
        '
        Me.ckShed.AutoSize = True
        Me.ckShed.Location = New System.Drawing.Point(309, 24)
        Me.ckShed.Name = "ckShed"
        Me.ckShed.Size = New System.Drawing.Size(70, 17)
        Me.ckShed.TabIndex = 6
        Me.ckShed.Text = "Shed No."
        Me.ckShed.UseVisualStyleBackColor = True
        '
        'cbShed
        '
        Me.cbShed.FormattingEnabled = True
        Me.cbShed.Location = New System.Drawing.Point(385, 23)
        Me.cbShed.Name = "cbShed"
        Me.cbShed.Size = New System.Drawing.Size(91, 21)
        Me.cbShed.TabIndex = 5
        '
        'ckAll
        '
        Me.ckAll.AutoSize = True
        Me.ckAll.Location = New System.Drawing.Point(6, 24)
        Me.ckAll.Name = "ckAll"
        Me.ckAll.Size = New System.Drawing.Size(69, 17)
        Me.ckAll.TabIndex = 4
        Me.ckAll.Text = "Select All"
        Me.ckAll.UseVisualStyleBackColor = True
        '
        'ckPOL
        '
        Me.ckPOL.AutoSize = True
        Me.ckPOL.Checked = True
        Me.ckPOL.Location = New System.Drawing.Point(76, 25)
        Me.ckPOL.Name = "ckPOL"
        Me.ckPOL.Size = New System.Drawing.Size(105, 17)
        Me.ckPOL.TabIndex = 3
        Me.ckPOL.TabStop = True
        Me.ckPOL.Text = "Place of Delivery"
        Me.ckPOL.UseVisualStyleBackColor = True
        '
        'cbPOL
        '
        Me.cbPOL.FormattingEnabled = True
        Me.cbPOL.Location = New System.Drawing.Point(183, 23)
        Me.cbPOL.Name = "cbPOL"
        Me.cbPOL.Size = New System.Drawing.Size(120, 21)
        Me.cbPOL.TabIndex = 2
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btPrev)
        Me.GroupBox4.Controls.Add(Me.rbCut)
        Me.GroupBox4.Controls.Add(Me.rbFull)
        Me.GroupBox4.Location = New System.Drawing.Point(500, 51)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(342, 39)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Preview Consignee Name"
        '
        'btPrev
        '
        Me.btPrev.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btPrev.Location = New System.Drawing.Point(232, 10)
        Me.btPrev.Name = "btPrev"
        Me.btPrev.Size = New System.Drawing.Size(104, 23)
        Me.btPrev.TabIndex = 7
        Me.btPrev.Text = "Preview"
        Me.btPrev.UseVisualStyleBackColor = True
        '
        'rbCut
        '
        Me.rbCut.AutoSize = True
        Me.rbCut.Location = New System.Drawing.Point(121, 16)
        Me.rbCut.Name = "rbCut"
        Me.rbCut.Size = New System.Drawing.Size(79, 17)
        Me.rbCut.TabIndex = 10
        Me.rbCut.Text = "Single Row"
        Me.rbCut.UseVisualStyleBackColor = True
        '
        'rbFull
        '
        Me.rbFull.AutoSize = True
        Me.rbFull.Checked = True
        Me.rbFull.Location = New System.Drawing.Point(55, 16)
        Me.rbFull.Name = "rbFull"
        Me.rbFull.Size = New System.Drawing.Size(41, 17)
        Me.rbFull.TabIndex = 9
        Me.rbFull.TabStop = True
        Me.rbFull.Text = "Full"
        Me.rbFull.UseVisualStyleBackColor = True
        '
        'btExcel
        '
        Me.btExcel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btExcel.Enabled = False
        Me.btExcel.Location = New System.Drawing.Point(848, 61)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(104, 23)
        Me.btExcel.TabIndex = 11
        Me.btExcel.Text = "Export Excel"
        Me.btExcel.UseVisualStyleBackColor = True
        '
        'Frm_ReportCLIS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1244, 608)
        Me.Controls.Add(Me.btExcel)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.crvDisplay)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_ReportCLIS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Report Container List"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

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
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbPOL As System.Windows.Forms.ComboBox
    Friend WithEvents ckAll As System.Windows.Forms.RadioButton
    Friend WithEvents ckPOL As System.Windows.Forms.RadioButton
    Friend WithEvents ckShed As System.Windows.Forms.RadioButton
    Friend WithEvents cbShed As System.Windows.Forms.ComboBox
    Friend WithEvents ckStatus As System.Windows.Forms.RadioButton
    Friend WithEvents cbContStatus As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents rbCut As System.Windows.Forms.RadioButton
    Friend WithEvents rbFull As System.Windows.Forms.RadioButton
    Friend WithEvents btPrev As System.Windows.Forms.Button
    Friend WithEvents btExcel As System.Windows.Forms.Button

End Class
