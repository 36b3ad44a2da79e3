<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_Report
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_Report))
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
        Me.rbShed = New System.Windows.Forms.RadioButton
        Me.cbShed = New System.Windows.Forms.ComboBox
        Me.ckBL = New System.Windows.Forms.RadioButton
        Me.cbBl = New System.Windows.Forms.ComboBox
        Me.ckPOD = New System.Windows.Forms.RadioButton
        Me.cbPOD = New System.Windows.Forms.ComboBox
        Me.ckAll = New System.Windows.Forms.RadioButton
        Me.ckPOL = New System.Windows.Forms.RadioButton
        Me.cbPOL = New System.Windows.Forms.ComboBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.ckcargo = New System.Windows.Forms.CheckBox
        Me.cbCargo = New System.Windows.Forms.ComboBox
        Me.cbMove = New System.Windows.Forms.ComboBox
        Me.ckMove = New System.Windows.Forms.CheckBox
        Me.btExcel = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cboZoom)
        Me.GroupBox2.Controls.Add(Me.cmdRefresh)
        Me.GroupBox2.Controls.Add(Me.cmdPrint)
        Me.GroupBox2.Location = New System.Drawing.Point(845, 12)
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
        Me.GroupBox1.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.GroupBox1.Controls.Add(Me.lblPage)
        Me.GroupBox1.Controls.Add(Me.txtPage)
        Me.GroupBox1.Controls.Add(Me.cmdGoTo)
        Me.GroupBox1.Controls.Add(Me.cmdMoveLast)
        Me.GroupBox1.Controls.Add(Me.cmdMoveNext)
        Me.GroupBox1.Controls.Add(Me.cmdMovePrevious)
        Me.GroupBox1.Controls.Add(Me.cmdMoveFirst)
        Me.GroupBox1.Location = New System.Drawing.Point(523, 12)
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
        Me.crvDisplay.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.crvDisplay.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.crvDisplay.Cursor = System.Windows.Forms.Cursors.Default
        Me.crvDisplay.DisplayBackgroundEdge = False
        Me.crvDisplay.DisplayGroupTree = False
        Me.crvDisplay.DisplayToolbar = False
        Me.crvDisplay.Location = New System.Drawing.Point(12, 110)
        Me.crvDisplay.Name = "crvDisplay"
        Me.crvDisplay.SelectionFormula = ""
        Me.crvDisplay.ShowGroupTreeButton = False
        Me.crvDisplay.Size = New System.Drawing.Size(1220, 493)
        Me.crvDisplay.TabIndex = 5
        Me.crvDisplay.ViewTimeSelectionFormula = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbShed)
        Me.GroupBox3.Controls.Add(Me.cbShed)
        Me.GroupBox3.Controls.Add(Me.ckBL)
        Me.GroupBox3.Controls.Add(Me.cbBl)
        Me.GroupBox3.Controls.Add(Me.ckPOD)
        Me.GroupBox3.Controls.Add(Me.cbPOD)
        Me.GroupBox3.Controls.Add(Me.ckAll)
        Me.GroupBox3.Controls.Add(Me.ckPOL)
        Me.GroupBox3.Controls.Add(Me.cbPOL)
        Me.GroupBox3.Location = New System.Drawing.Point(69, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(448, 82)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'rbShed
        '
        Me.rbShed.AutoSize = True
        Me.rbShed.Location = New System.Drawing.Point(12, 56)
        Me.rbShed.Name = "rbShed"
        Me.rbShed.Size = New System.Drawing.Size(50, 17)
        Me.rbShed.TabIndex = 10
        Me.rbShed.Text = "Shed"
        Me.rbShed.UseVisualStyleBackColor = True
        '
        'cbShed
        '
        Me.cbShed.Enabled = False
        Me.cbShed.FormattingEnabled = True
        Me.cbShed.Location = New System.Drawing.Point(65, 54)
        Me.cbShed.Name = "cbShed"
        Me.cbShed.Size = New System.Drawing.Size(83, 21)
        Me.cbShed.TabIndex = 9
        '
        'ckBL
        '
        Me.ckBL.AutoSize = True
        Me.ckBL.Location = New System.Drawing.Point(154, 55)
        Me.ckBL.Name = "ckBL"
        Me.ckBL.Size = New System.Drawing.Size(58, 17)
        Me.ckBL.TabIndex = 8
        Me.ckBL.Text = "BL No."
        Me.ckBL.UseVisualStyleBackColor = True
        '
        'cbBl
        '
        Me.cbBl.Enabled = False
        Me.cbBl.FormattingEnabled = True
        Me.cbBl.Location = New System.Drawing.Point(224, 55)
        Me.cbBl.Name = "cbBl"
        Me.cbBl.Size = New System.Drawing.Size(215, 21)
        Me.cbBl.TabIndex = 7
        '
        'ckPOD
        '
        Me.ckPOD.AutoSize = True
        Me.ckPOD.Location = New System.Drawing.Point(270, 21)
        Me.ckPOD.Name = "ckPOD"
        Me.ckPOD.Size = New System.Drawing.Size(46, 17)
        Me.ckPOD.TabIndex = 6
        Me.ckPOD.Text = "DEL"
        Me.ckPOD.UseVisualStyleBackColor = True
        '
        'cbPOD
        '
        Me.cbPOD.Enabled = False
        Me.cbPOD.FormattingEnabled = True
        Me.cbPOD.Location = New System.Drawing.Point(322, 20)
        Me.cbPOD.Name = "cbPOD"
        Me.cbPOD.Size = New System.Drawing.Size(117, 21)
        Me.cbPOD.TabIndex = 5
        '
        'ckAll
        '
        Me.ckAll.AutoSize = True
        Me.ckAll.Location = New System.Drawing.Point(12, 22)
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
        Me.ckPOL.Location = New System.Drawing.Point(91, 22)
        Me.ckPOL.Name = "ckPOL"
        Me.ckPOL.Size = New System.Drawing.Size(46, 17)
        Me.ckPOL.TabIndex = 3
        Me.ckPOL.TabStop = True
        Me.ckPOL.Text = "POL"
        Me.ckPOL.UseVisualStyleBackColor = True
        '
        'cbPOL
        '
        Me.cbPOL.FormattingEnabled = True
        Me.cbPOL.Location = New System.Drawing.Point(143, 21)
        Me.cbPOL.Name = "cbPOL"
        Me.cbPOL.Size = New System.Drawing.Size(117, 21)
        Me.cbPOL.TabIndex = 2
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Location = New System.Drawing.Point(1007, 75)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Preview"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'ckcargo
        '
        Me.ckcargo.AutoSize = True
        Me.ckcargo.Location = New System.Drawing.Point(529, 79)
        Me.ckcargo.Name = "ckcargo"
        Me.ckcargo.Size = New System.Drawing.Size(81, 17)
        Me.ckcargo.TabIndex = 7
        Me.ckcargo.Text = "Cargo Type"
        Me.ckcargo.UseVisualStyleBackColor = True
        '
        'cbCargo
        '
        Me.cbCargo.Enabled = False
        Me.cbCargo.FormattingEnabled = True
        Me.cbCargo.Location = New System.Drawing.Point(611, 77)
        Me.cbCargo.Name = "cbCargo"
        Me.cbCargo.Size = New System.Drawing.Size(126, 21)
        Me.cbCargo.TabIndex = 11
        '
        'cbMove
        '
        Me.cbMove.Enabled = False
        Me.cbMove.FormattingEnabled = True
        Me.cbMove.Location = New System.Drawing.Point(845, 77)
        Me.cbMove.Name = "cbMove"
        Me.cbMove.Size = New System.Drawing.Size(156, 21)
        Me.cbMove.TabIndex = 14
        '
        'ckMove
        '
        Me.ckMove.AutoSize = True
        Me.ckMove.Location = New System.Drawing.Point(743, 79)
        Me.ckMove.Name = "ckMove"
        Me.ckMove.Size = New System.Drawing.Size(107, 17)
        Me.ckMove.TabIndex = 13
        Me.ckMove.Text = "Cargo Movement"
        Me.ckMove.UseVisualStyleBackColor = True
        '
        'btExcel
        '
        Me.btExcel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.btExcel.Location = New System.Drawing.Point(1088, 75)
        Me.btExcel.Name = "btExcel"
        Me.btExcel.Size = New System.Drawing.Size(116, 23)
        Me.btExcel.TabIndex = 15
        Me.btExcel.Text = "Export Excel"
        Me.btExcel.UseVisualStyleBackColor = True
        '
        'Frm_Report
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1244, 608)
        Me.Controls.Add(Me.btExcel)
        Me.Controls.Add(Me.cbMove)
        Me.Controls.Add(Me.ckMove)
        Me.Controls.Add(Me.cbCargo)
        Me.Controls.Add(Me.ckcargo)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.crvDisplay)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_Report"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Report"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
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
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents cbPOL As System.Windows.Forms.ComboBox
    Friend WithEvents ckAll As System.Windows.Forms.RadioButton
    Friend WithEvents ckPOL As System.Windows.Forms.RadioButton
    Friend WithEvents ckPOD As System.Windows.Forms.RadioButton
    Friend WithEvents cbPOD As System.Windows.Forms.ComboBox
    Friend WithEvents ckBL As System.Windows.Forms.RadioButton
    Friend WithEvents cbBl As System.Windows.Forms.ComboBox
    Friend WithEvents rbShed As System.Windows.Forms.RadioButton
    Friend WithEvents cbShed As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ckcargo As System.Windows.Forms.CheckBox
    Friend WithEvents cbCargo As System.Windows.Forms.ComboBox
    Friend WithEvents cbMove As System.Windows.Forms.ComboBox
    Friend WithEvents ckMove As System.Windows.Forms.CheckBox
    Friend WithEvents btExcel As System.Windows.Forms.Button
End Class
