<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPermitDetail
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
        Me.lsPermit = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.txItem = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txRefno = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txPermit = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dtpIssue = New System.Windows.Forms.DateTimePicker()
        Me.cbIssue = New System.Windows.Forms.ComboBox()
        Me.btDel = New System.Windows.Forms.Button()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btSave = New System.Windows.Forms.Button()
        Me.btClose = New System.Windows.Forms.Button()
        Me.txPermit_old = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'lsPermit
        '
        Me.lsPermit.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lsPermit.FullRowSelect = True
        Me.lsPermit.Location = New System.Drawing.Point(12, 12)
        Me.lsPermit.Name = "lsPermit"
        Me.lsPermit.Size = New System.Drawing.Size(459, 119)
        Me.lsPermit.TabIndex = 0
        Me.lsPermit.UseCompatibleStateImageBehavior = False
        Me.lsPermit.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 30
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Permit No."
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Issue Date"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Issue Authority"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 150
        '
        'txItem
        '
        Me.txItem.Enabled = False
        Me.txItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txItem.Location = New System.Drawing.Point(342, 137)
        Me.txItem.Name = "txItem"
        Me.txItem.Size = New System.Drawing.Size(85, 20)
        Me.txItem.TabIndex = 2
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(289, 140)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 222
        Me.Label4.Text = "Item No."
        '
        'txRefno
        '
        Me.txRefno.Enabled = False
        Me.txRefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefno.Location = New System.Drawing.Point(92, 137)
        Me.txRefno.Name = "txRefno"
        Me.txRefno.Size = New System.Drawing.Size(189, 20)
        Me.txRefno.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(12, 140)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 224
        Me.Label1.Text = "Reference No."
        '
        'txPermit
        '
        Me.txPermit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPermit.Location = New System.Drawing.Point(92, 163)
        Me.txPermit.Name = "txPermit"
        Me.txPermit.Size = New System.Drawing.Size(189, 20)
        Me.txPermit.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(33, 166)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 226
        Me.Label2.Text = "Permit No."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(28, 192)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(58, 13)
        Me.Label3.TabIndex = 228
        Me.Label3.Text = "Issue Date"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(9, 217)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 13)
        Me.Label5.TabIndex = 229
        Me.Label5.Text = "Issue Authority"
        '
        'dtpIssue
        '
        Me.dtpIssue.CustomFormat = "dd/MM/yyyy"
        Me.dtpIssue.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpIssue.Location = New System.Drawing.Point(92, 189)
        Me.dtpIssue.Name = "dtpIssue"
        Me.dtpIssue.Size = New System.Drawing.Size(110, 20)
        Me.dtpIssue.TabIndex = 5
        '
        'cbIssue
        '
        Me.cbIssue.DropDownWidth = 400
        Me.cbIssue.FormattingEnabled = True
        Me.cbIssue.Location = New System.Drawing.Point(92, 217)
        Me.cbIssue.MaxLength = 17
        Me.cbIssue.Name = "cbIssue"
        Me.cbIssue.Size = New System.Drawing.Size(335, 21)
        Me.cbIssue.TabIndex = 6
        '
        'btDel
        '
        Me.btDel.Location = New System.Drawing.Point(246, 254)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(90, 23)
        Me.btDel.TabIndex = 12
        Me.btDel.Text = "Delete"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.Location = New System.Drawing.Point(52, 255)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(92, 23)
        Me.btAdd.TabIndex = 10
        Me.btAdd.Text = "Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(150, 255)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(90, 23)
        Me.btSave.TabIndex = 11
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(342, 255)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(90, 23)
        Me.btClose.TabIndex = 13
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'txPermit_old
        '
        Me.txPermit_old.Enabled = False
        Me.txPermit_old.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPermit_old.Location = New System.Drawing.Point(292, 163)
        Me.txPermit_old.Name = "txPermit_old"
        Me.txPermit_old.Size = New System.Drawing.Size(172, 20)
        Me.txPermit_old.TabIndex = 437
        Me.txPermit_old.Visible = False
        '
        'frmPermitDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(476, 291)
        Me.ControlBox = False
        Me.Controls.Add(Me.txPermit_old)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btDel)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.cbIssue)
        Me.Controls.Add(Me.dtpIssue)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txPermit)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txRefno)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txItem)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.lsPermit)
        Me.Name = "frmPermitDetail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Permit Detail Information"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lsPermit As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txItem As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txRefno As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txPermit As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpIssue As System.Windows.Forms.DateTimePicker
    Friend WithEvents cbIssue As System.Windows.Forms.ComboBox
    Friend WithEvents btDel As System.Windows.Forms.Button
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents txPermit_old As System.Windows.Forms.TextBox
End Class
