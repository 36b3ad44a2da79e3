<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateSDetail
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdateSDetail))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkCargo = New System.Windows.Forms.CheckBox
        Me.cbSCargoType = New System.Windows.Forms.ComboBox
        Me.label78 = New System.Windows.Forms.Label
        Me.cbCStatus = New System.Windows.Forms.ComboBox
        Me.chkCStatus = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Button2 = New System.Windows.Forms.Button
        Me.btUpdate = New System.Windows.Forms.Button
        Me.txBlNo = New System.Windows.Forms.TextBox
        Me.txRefNo = New System.Windows.Forms.TextBox
        Me.lsUpdate = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btAll = New System.Windows.Forms.Button
        Me.btDeall = New System.Windows.Forms.Button
        Me.chkRack = New System.Windows.Forms.CheckBox
        Me.txRackInd = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txRackInd)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.chkRack)
        Me.GroupBox1.Controls.Add(Me.chkCargo)
        Me.GroupBox1.Controls.Add(Me.cbSCargoType)
        Me.GroupBox1.Controls.Add(Me.label78)
        Me.GroupBox1.Controls.Add(Me.cbCStatus)
        Me.GroupBox1.Controls.Add(Me.chkCStatus)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.btUpdate)
        Me.GroupBox1.Location = New System.Drawing.Point(30, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(397, 101)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Set Data"
        '
        'chkCargo
        '
        Me.chkCargo.AutoSize = True
        Me.chkCargo.Location = New System.Drawing.Point(8, 50)
        Me.chkCargo.Name = "chkCargo"
        Me.chkCargo.Size = New System.Drawing.Size(15, 14)
        Me.chkCargo.TabIndex = 139
        Me.chkCargo.UseVisualStyleBackColor = True
        '
        'cbSCargoType
        '
        Me.cbSCargoType.FormattingEnabled = True
        Me.cbSCargoType.Location = New System.Drawing.Point(141, 46)
        Me.cbSCargoType.Name = "cbSCargoType"
        Me.cbSCargoType.Size = New System.Drawing.Size(135, 21)
        Me.cbSCargoType.TabIndex = 137
        '
        'label78
        '
        Me.label78.AutoSize = True
        Me.label78.ForeColor = System.Drawing.Color.Black
        Me.label78.Location = New System.Drawing.Point(73, 50)
        Me.label78.Name = "label78"
        Me.label78.Size = New System.Drawing.Size(62, 13)
        Me.label78.TabIndex = 138
        Me.label78.Text = "Cargo Type"
        '
        'cbCStatus
        '
        Me.cbCStatus.FormattingEnabled = True
        Me.cbCStatus.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM", "MTQ"})
        Me.cbCStatus.Location = New System.Drawing.Point(141, 19)
        Me.cbCStatus.MaxLength = 3
        Me.cbCStatus.Name = "cbCStatus"
        Me.cbCStatus.Size = New System.Drawing.Size(135, 21)
        Me.cbCStatus.TabIndex = 136
        '
        'chkCStatus
        '
        Me.chkCStatus.AutoSize = True
        Me.chkCStatus.Location = New System.Drawing.Point(8, 22)
        Me.chkCStatus.Name = "chkCStatus"
        Me.chkCStatus.Size = New System.Drawing.Size(15, 14)
        Me.chkCStatus.TabIndex = 135
        Me.chkCStatus.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(50, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 134
        Me.Label2.Text = "Container Status"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(303, 47)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 125
        Me.Button2.Text = "Exit"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btUpdate
        '
        Me.btUpdate.Location = New System.Drawing.Point(303, 17)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btUpdate.TabIndex = 124
        Me.btUpdate.Text = "Set Data"
        Me.btUpdate.UseVisualStyleBackColor = True
        '
        'txBlNo
        '
        Me.txBlNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txBlNo.Location = New System.Drawing.Point(360, 79)
        Me.txBlNo.MaxLength = 5
        Me.txBlNo.Name = "txBlNo"
        Me.txBlNo.Size = New System.Drawing.Size(29, 20)
        Me.txBlNo.TabIndex = 137
        Me.txBlNo.Visible = False
        '
        'txRefNo
        '
        Me.txRefNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txRefNo.Location = New System.Drawing.Point(395, 79)
        Me.txRefNo.MaxLength = 5
        Me.txRefNo.Name = "txRefNo"
        Me.txRefNo.Size = New System.Drawing.Size(17, 20)
        Me.txRefNo.TabIndex = 126
        Me.txRefNo.Visible = False
        '
        'lsUpdate
        '
        Me.lsUpdate.CheckBoxes = True
        Me.lsUpdate.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4})
        Me.lsUpdate.FullRowSelect = True
        Me.lsUpdate.GridLines = True
        Me.lsUpdate.Location = New System.Drawing.Point(4, 139)
        Me.lsUpdate.Name = "lsUpdate"
        Me.lsUpdate.Size = New System.Drawing.Size(449, 266)
        Me.lsUpdate.TabIndex = 1
        Me.lsUpdate.UseCompatibleStateImageBehavior = False
        Me.lsUpdate.View = System.Windows.Forms.View.Details
        lvwColumnSorter = New ListViewColumnSorter()
        Me.lsUpdate.ListViewItemSorter = lvwColumnSorter
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 30
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "BL No"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 120
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Container No."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Cont. Status"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 80
        '
        'btAll
        '
        Me.btAll.Location = New System.Drawing.Point(6, 110)
        Me.btAll.Name = "btAll"
        Me.btAll.Size = New System.Drawing.Size(75, 23)
        Me.btAll.TabIndex = 134
        Me.btAll.Text = "Select All"
        Me.btAll.UseVisualStyleBackColor = True
        '
        'btDeall
        '
        Me.btDeall.Location = New System.Drawing.Point(96, 110)
        Me.btDeall.Name = "btDeall"
        Me.btDeall.Size = New System.Drawing.Size(75, 23)
        Me.btDeall.TabIndex = 135
        Me.btDeall.Text = "Deselect All"
        Me.btDeall.UseVisualStyleBackColor = True
        '
        'chkRack
        '
        Me.chkRack.AutoSize = True
        Me.chkRack.Location = New System.Drawing.Point(8, 76)
        Me.chkRack.Name = "chkRack"
        Me.chkRack.Size = New System.Drawing.Size(15, 14)
        Me.chkRack.TabIndex = 140
        Me.chkRack.UseVisualStyleBackColor = True
        '
        'txRackInd
        '
        Me.txRackInd.FormattingEnabled = True
        Me.txRackInd.Items.AddRange(New Object() {"Y", "N"})
        Me.txRackInd.Location = New System.Drawing.Point(141, 74)
        Me.txRackInd.Name = "txRackInd"
        Me.txRackInd.Size = New System.Drawing.Size(135, 21)
        Me.txRackInd.TabIndex = 141
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(58, 79)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 142
        Me.Label11.Text = "Rack Indicator"
        '
        'frmUpdateSDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(456, 411)
        Me.Controls.Add(Me.txBlNo)
        Me.Controls.Add(Me.btDeall)
        Me.Controls.Add(Me.btAll)
        Me.Controls.Add(Me.txRefNo)
        Me.Controls.Add(Me.lsUpdate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUpdateSDetail"
        Me.Text = "Update All Container List"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents txRefNo As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btUpdate As System.Windows.Forms.Button
    Friend WithEvents lsUpdate As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btAll As System.Windows.Forms.Button
    Friend WithEvents btDeall As System.Windows.Forms.Button
    Friend WithEvents chkCStatus As System.Windows.Forms.CheckBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbCStatus As System.Windows.Forms.ComboBox
    Private WithEvents txBlNo As System.Windows.Forms.TextBox
    Friend WithEvents chkCargo As System.Windows.Forms.CheckBox
    Friend WithEvents cbSCargoType As System.Windows.Forms.ComboBox
    Private WithEvents label78 As System.Windows.Forms.Label
    Friend WithEvents chkRack As System.Windows.Forms.CheckBox
    Friend WithEvents txRackInd As System.Windows.Forms.ComboBox
    Private WithEvents Label11 As System.Windows.Forms.Label
End Class
