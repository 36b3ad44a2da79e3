<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Frm_TranshipReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frm_TranshipReport))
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
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.rbBl = New System.Windows.Forms.RadioButton()
        Me.cbDel = New System.Windows.Forms.ComboBox()
        Me.rbDel = New System.Windows.Forms.RadioButton()
        Me.rbAll = New System.Windows.Forms.RadioButton()
        Me.btEdit = New System.Windows.Forms.Button()
        Me.txRefno = New System.Windows.Forms.TextBox()
        Me.cbBL = New System.Windows.Forms.ComboBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.rbForm = New System.Windows.Forms.RadioButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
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
        Me.GroupBox2.Location = New System.Drawing.Point(908, 57)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(324, 47)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Report Manage"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(170, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Zoom : "
        '
        'cboZoom
        '
        Me.cboZoom.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cboZoom.FormattingEnabled = True
        Me.cboZoom.Location = New System.Drawing.Point(216, 18)
        Me.cboZoom.Name = "cboZoom"
        Me.cboZoom.Size = New System.Drawing.Size(103, 21)
        Me.cboZoom.TabIndex = 3
        '
        'cmdRefresh
        '
        Me.cmdRefresh.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdRefresh.Location = New System.Drawing.Point(89, 18)
        Me.cmdRefresh.Name = "cmdRefresh"
        Me.cmdRefresh.Size = New System.Drawing.Size(75, 23)
        Me.cmdRefresh.TabIndex = 2
        Me.cmdRefresh.Text = "Refresh"
        Me.cmdRefresh.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdPrint.Location = New System.Drawing.Point(8, 18)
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
        Me.GroupBox1.Location = New System.Drawing.Point(908, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(324, 47)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Report Control"
        '
        'lblPage
        '
        Me.lblPage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblPage.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPage.Location = New System.Drawing.Point(55, 19)
        Me.lblPage.Name = "lblPage"
        Me.lblPage.Size = New System.Drawing.Size(90, 22)
        Me.lblPage.TabIndex = 6
        '
        'txtPage
        '
        Me.txtPage.Location = New System.Drawing.Point(199, 19)
        Me.txtPage.MaxLength = 3
        Me.txtPage.Name = "txtPage"
        Me.txtPage.Size = New System.Drawing.Size(55, 20)
        Me.txtPage.TabIndex = 4
        Me.txtPage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdGoTo
        '
        Me.cmdGoTo.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdGoTo.Location = New System.Drawing.Point(260, 17)
        Me.cmdGoTo.Name = "cmdGoTo"
        Me.cmdGoTo.Size = New System.Drawing.Size(47, 23)
        Me.cmdGoTo.TabIndex = 5
        Me.cmdGoTo.Text = "Go To"
        Me.cmdGoTo.UseVisualStyleBackColor = True
        '
        'cmdMoveLast
        '
        Me.cmdMoveLast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveLast.Location = New System.Drawing.Point(170, 18)
        Me.cmdMoveLast.Name = "cmdMoveLast"
        Me.cmdMoveLast.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveLast.TabIndex = 3
        Me.cmdMoveLast.Text = ">|"
        Me.cmdMoveLast.UseVisualStyleBackColor = True
        '
        'cmdMoveNext
        '
        Me.cmdMoveNext.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveNext.Location = New System.Drawing.Point(145, 18)
        Me.cmdMoveNext.Name = "cmdMoveNext"
        Me.cmdMoveNext.Size = New System.Drawing.Size(25, 23)
        Me.cmdMoveNext.TabIndex = 2
        Me.cmdMoveNext.Text = ">"
        Me.cmdMoveNext.UseVisualStyleBackColor = True
        '
        'cmdMovePrevious
        '
        Me.cmdMovePrevious.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMovePrevious.Location = New System.Drawing.Point(30, 18)
        Me.cmdMovePrevious.Name = "cmdMovePrevious"
        Me.cmdMovePrevious.Size = New System.Drawing.Size(25, 23)
        Me.cmdMovePrevious.TabIndex = 1
        Me.cmdMovePrevious.Text = "<"
        Me.cmdMovePrevious.UseVisualStyleBackColor = True
        '
        'cmdMoveFirst
        '
        Me.cmdMoveFirst.Cursor = System.Windows.Forms.Cursors.Hand
        Me.cmdMoveFirst.Location = New System.Drawing.Point(6, 18)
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
        Me.crvDisplay.Location = New System.Drawing.Point(12, 112)
        Me.crvDisplay.Name = "crvDisplay"
        Me.crvDisplay.SelectionFormula = ""
        Me.crvDisplay.Size = New System.Drawing.Size(1220, 491)
        Me.crvDisplay.TabIndex = 5
        Me.crvDisplay.ViewTimeSelectionFormula = ""
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.rbBl)
        Me.GroupBox3.Controls.Add(Me.cbDel)
        Me.GroupBox3.Controls.Add(Me.rbDel)
        Me.GroupBox3.Controls.Add(Me.rbAll)
        Me.GroupBox3.Controls.Add(Me.btEdit)
        Me.GroupBox3.Controls.Add(Me.txRefno)
        Me.GroupBox3.Controls.Add(Me.cbBL)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 25)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(573, 71)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        '
        'rbBl
        '
        Me.rbBl.AutoSize = True
        Me.rbBl.Checked = True
        Me.rbBl.Location = New System.Drawing.Point(272, 15)
        Me.rbBl.Name = "rbBl"
        Me.rbBl.Size = New System.Drawing.Size(58, 17)
        Me.rbBl.TabIndex = 162
        Me.rbBl.TabStop = True
        Me.rbBl.Text = "BL No."
        Me.rbBl.UseVisualStyleBackColor = True
        '
        'cbDel
        '
        Me.cbDel.Enabled = False
        Me.cbDel.FormattingEnabled = True
        Me.cbDel.Location = New System.Drawing.Point(336, 37)
        Me.cbDel.Name = "cbDel"
        Me.cbDel.Size = New System.Drawing.Size(135, 21)
        Me.cbDel.TabIndex = 161
        Me.cbDel.Visible = False
        '
        'rbDel
        '
        Me.rbDel.AutoSize = True
        Me.rbDel.Location = New System.Drawing.Point(201, 41)
        Me.rbDel.Name = "rbDel"
        Me.rbDel.Size = New System.Drawing.Size(109, 17)
        Me.rbDel.TabIndex = 160
        Me.rbDel.Text = "Place of Delevery"
        Me.rbDel.UseVisualStyleBackColor = True
        Me.rbDel.Visible = False
        '
        'rbAll
        '
        Me.rbAll.AutoSize = True
        Me.rbAll.Location = New System.Drawing.Point(201, 15)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(36, 17)
        Me.rbAll.TabIndex = 159
        Me.rbAll.Text = "All"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'btEdit
        '
        Me.btEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEdit.Location = New System.Drawing.Point(6, 34)
        Me.btEdit.Name = "btEdit"
        Me.btEdit.Size = New System.Drawing.Size(189, 21)
        Me.btEdit.TabIndex = 158
        Me.btEdit.Text = "Select Reference"
        Me.btEdit.UseVisualStyleBackColor = True
        '
        'txRefno
        '
        Me.txRefno.Enabled = False
        Me.txRefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefno.Location = New System.Drawing.Point(6, 13)
        Me.txRefno.Name = "txRefno"
        Me.txRefno.Size = New System.Drawing.Size(189, 20)
        Me.txRefno.TabIndex = 8
        '
        'cbBL
        '
        Me.cbBL.FormattingEnabled = True
        Me.cbBL.Location = New System.Drawing.Point(336, 12)
        Me.cbBL.Name = "cbBL"
        Me.cbBL.Size = New System.Drawing.Size(231, 21)
        Me.cbBL.TabIndex = 5
        '
        'Button1
        '
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button1.Location = New System.Drawing.Point(194, 28)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(93, 23)
        Me.Button1.TabIndex = 5
        Me.Button1.Text = "Preview.."
        Me.Button1.UseVisualStyleBackColor = True
        '
        'rbForm
        '
        Me.rbForm.AutoSize = True
        Me.rbForm.Checked = True
        Me.rbForm.Location = New System.Drawing.Point(80, 32)
        Me.rbForm.Name = "rbForm"
        Me.rbForm.Size = New System.Drawing.Size(48, 17)
        Me.rbForm.TabIndex = 6
        Me.rbForm.TabStop = True
        Me.rbForm.Text = "Form"
        Me.rbForm.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Button1)
        Me.GroupBox4.Controls.Add(Me.rbForm)
        Me.GroupBox4.Location = New System.Drawing.Point(592, 25)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(310, 71)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Preview"
        '
        'Frm_TranshipReport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1244, 608)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.crvDisplay)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Frm_TranshipReport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Print Report"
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
    Friend WithEvents rbForm As System.Windows.Forms.RadioButton
    Friend WithEvents cbBL As System.Windows.Forms.ComboBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents txRefno As System.Windows.Forms.TextBox
    Private WithEvents btEdit As System.Windows.Forms.Button
    Friend WithEvents rbBl As System.Windows.Forms.RadioButton
    Friend WithEvents cbDel As System.Windows.Forms.ComboBox
    Friend WithEvents rbDel As System.Windows.Forms.RadioButton
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
End Class
