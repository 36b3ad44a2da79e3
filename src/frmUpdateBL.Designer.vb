<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateBL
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdateBL))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkPOD = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.txPOD = New System.Windows.Forms.TextBox
        Me.cbMovement = New System.Windows.Forms.ComboBox
        Me.chkMovement = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ss = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbBLLast = New System.Windows.Forms.ComboBox
        Me.cbBLFirst = New System.Windows.Forms.ComboBox
        Me.cbCargoType = New System.Windows.Forms.ComboBox
        Me.chkCargo = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkGUnit = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbUnit = New System.Windows.Forms.ComboBox
        Me.chkUnit = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkPOL = New System.Windows.Forms.CheckBox
        Me.chkShed = New System.Windows.Forms.CheckBox
        Me.chkDel = New System.Windows.Forms.CheckBox
        Me.txRefNo = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.btUpdate = New System.Windows.Forms.Button
        Me.cbShed = New System.Windows.Forms.ComboBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Label29 = New System.Windows.Forms.Label
        Me.txDel = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.txPOL = New System.Windows.Forms.TextBox
        Me.lsUpdate = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.btAll = New System.Windows.Forms.Button
        Me.btDeall = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkPOD)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txPOD)
        Me.GroupBox1.Controls.Add(Me.cbMovement)
        Me.GroupBox1.Controls.Add(Me.chkMovement)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.ss)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cbBLLast)
        Me.GroupBox1.Controls.Add(Me.cbBLFirst)
        Me.GroupBox1.Controls.Add(Me.cbCargoType)
        Me.GroupBox1.Controls.Add(Me.chkCargo)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkGUnit)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbUnit)
        Me.GroupBox1.Controls.Add(Me.chkUnit)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.chkPOL)
        Me.GroupBox1.Controls.Add(Me.chkShed)
        Me.GroupBox1.Controls.Add(Me.chkDel)
        Me.GroupBox1.Controls.Add(Me.txRefNo)
        Me.GroupBox1.Controls.Add(Me.Button2)
        Me.GroupBox1.Controls.Add(Me.btUpdate)
        Me.GroupBox1.Controls.Add(Me.cbShed)
        Me.GroupBox1.Controls.Add(Me.Button9)
        Me.GroupBox1.Controls.Add(Me.Button8)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.txDel)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.txPOL)
        Me.GroupBox1.Location = New System.Drawing.Point(7, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(514, 221)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Set Data"
        '
        'chkPOD
        '
        Me.chkPOD.AutoSize = True
        Me.chkPOD.Location = New System.Drawing.Point(308, 55)
        Me.chkPOD.Name = "chkPOD"
        Me.chkPOD.Size = New System.Drawing.Size(15, 14)
        Me.chkPOD.TabIndex = 151
        Me.chkPOD.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(477, 51)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 23)
        Me.Button1.TabIndex = 150
        Me.Button1.Text = "F3"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(329, 55)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 149
        Me.Label7.Text = "POD"
        '
        'txPOD
        '
        Me.txPOD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOD.Location = New System.Drawing.Point(365, 52)
        Me.txPOD.MaxLength = 5
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(106, 20)
        Me.txPOD.TabIndex = 148
        '
        'cbMovement
        '
        Me.cbMovement.FormattingEnabled = True
        Me.cbMovement.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM", "MTQ"})
        Me.cbMovement.Location = New System.Drawing.Point(129, 192)
        Me.cbMovement.MaxLength = 3
        Me.cbMovement.Name = "cbMovement"
        Me.cbMovement.Size = New System.Drawing.Size(164, 21)
        Me.cbMovement.TabIndex = 147
        '
        'chkMovement
        '
        Me.chkMovement.AutoSize = True
        Me.chkMovement.Location = New System.Drawing.Point(16, 195)
        Me.chkMovement.Name = "chkMovement"
        Me.chkMovement.Size = New System.Drawing.Size(15, 14)
        Me.chkMovement.TabIndex = 146
        Me.chkMovement.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(37, 195)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 13)
        Me.Label6.TabIndex = 145
        Me.Label6.Text = "Cargo Movement"
        '
        'ss
        '
        Me.ss.FormattingEnabled = True
        Me.ss.Items.AddRange(New Object() {"", "KGM", "TNE", "GRM", "CTM"})
        Me.ss.Location = New System.Drawing.Point(130, 142)
        Me.ss.Name = "ss"
        Me.ss.Size = New System.Drawing.Size(164, 21)
        Me.ss.TabIndex = 144
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(254, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(36, 13)
        Me.Label5.TabIndex = 143
        Me.Label5.Text = "To BL"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(31, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 13)
        Me.Label4.TabIndex = 142
        Me.Label4.Text = "From BL"
        '
        'cbBLLast
        '
        Me.cbBLLast.FormattingEnabled = True
        Me.cbBLLast.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM", "MTQ"})
        Me.cbBLLast.Location = New System.Drawing.Point(313, 19)
        Me.cbBLLast.MaxLength = 35
        Me.cbBLLast.Name = "cbBLLast"
        Me.cbBLLast.Size = New System.Drawing.Size(164, 21)
        Me.cbBLLast.TabIndex = 141
        '
        'cbBLFirst
        '
        Me.cbBLFirst.FormattingEnabled = True
        Me.cbBLFirst.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM", "MTQ"})
        Me.cbBLFirst.Location = New System.Drawing.Point(83, 19)
        Me.cbBLFirst.MaxLength = 35
        Me.cbBLFirst.Name = "cbBLFirst"
        Me.cbBLFirst.Size = New System.Drawing.Size(164, 21)
        Me.cbBLFirst.TabIndex = 140
        '
        'cbCargoType
        '
        Me.cbCargoType.FormattingEnabled = True
        Me.cbCargoType.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM", "MTQ"})
        Me.cbCargoType.Location = New System.Drawing.Point(130, 167)
        Me.cbCargoType.MaxLength = 3
        Me.cbCargoType.Name = "cbCargoType"
        Me.cbCargoType.Size = New System.Drawing.Size(164, 21)
        Me.cbCargoType.TabIndex = 139
        '
        'chkCargo
        '
        Me.chkCargo.AutoSize = True
        Me.chkCargo.Location = New System.Drawing.Point(17, 170)
        Me.chkCargo.Name = "chkCargo"
        Me.chkCargo.Size = New System.Drawing.Size(15, 14)
        Me.chkCargo.TabIndex = 138
        Me.chkCargo.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(57, 170)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(62, 13)
        Me.Label3.TabIndex = 137
        Me.Label3.Text = "Cargo Type"
        '
        'chkGUnit
        '
        Me.chkGUnit.AutoSize = True
        Me.chkGUnit.Location = New System.Drawing.Point(17, 147)
        Me.chkGUnit.Name = "chkGUnit"
        Me.chkGUnit.Size = New System.Drawing.Size(15, 14)
        Me.chkGUnit.TabIndex = 135
        Me.chkGUnit.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(59, 147)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 134
        Me.Label2.Text = "Gross Unit"
        '
        'cbUnit
        '
        Me.cbUnit.FormattingEnabled = True
        Me.cbUnit.Location = New System.Drawing.Point(130, 119)
        Me.cbUnit.Name = "cbUnit"
        Me.cbUnit.Size = New System.Drawing.Size(164, 21)
        Me.cbUnit.TabIndex = 133
        '
        'chkUnit
        '
        Me.chkUnit.AutoSize = True
        Me.chkUnit.Location = New System.Drawing.Point(17, 122)
        Me.chkUnit.Name = "chkUnit"
        Me.chkUnit.Size = New System.Drawing.Size(15, 14)
        Me.chkUnit.TabIndex = 132
        Me.chkUnit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(34, 123)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(84, 13)
        Me.Label1.TabIndex = 131
        Me.Label1.Text = "Unit of Package"
        '
        'chkPOL
        '
        Me.chkPOL.AutoSize = True
        Me.chkPOL.Location = New System.Drawing.Point(17, 50)
        Me.chkPOL.Name = "chkPOL"
        Me.chkPOL.Size = New System.Drawing.Size(15, 14)
        Me.chkPOL.TabIndex = 129
        Me.chkPOL.UseVisualStyleBackColor = True
        '
        'chkShed
        '
        Me.chkShed.AutoSize = True
        Me.chkShed.Location = New System.Drawing.Point(17, 73)
        Me.chkShed.Name = "chkShed"
        Me.chkShed.Size = New System.Drawing.Size(15, 14)
        Me.chkShed.TabIndex = 128
        Me.chkShed.UseVisualStyleBackColor = True
        '
        'chkDel
        '
        Me.chkDel.AutoSize = True
        Me.chkDel.Location = New System.Drawing.Point(17, 98)
        Me.chkDel.Name = "chkDel"
        Me.chkDel.Size = New System.Drawing.Size(15, 14)
        Me.chkDel.TabIndex = 127
        Me.chkDel.UseVisualStyleBackColor = True
        '
        'txRefNo
        '
        Me.txRefNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txRefNo.Location = New System.Drawing.Point(313, 192)
        Me.txRefNo.MaxLength = 5
        Me.txRefNo.Name = "txRefNo"
        Me.txRefNo.Size = New System.Drawing.Size(99, 20)
        Me.txRefNo.TabIndex = 126
        Me.txRefNo.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(423, 190)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 125
        Me.Button2.Text = "Exit"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btUpdate
        '
        Me.btUpdate.Location = New System.Drawing.Point(423, 160)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btUpdate.TabIndex = 124
        Me.btUpdate.Text = "Set Data"
        Me.btUpdate.UseVisualStyleBackColor = True
        '
        'cbShed
        '
        Me.cbShed.FormattingEnabled = True
        Me.cbShed.Location = New System.Drawing.Point(130, 72)
        Me.cbShed.Name = "cbShed"
        Me.cbShed.Size = New System.Drawing.Size(164, 21)
        Me.cbShed.TabIndex = 117
        '
        'Button9
        '
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.Location = New System.Drawing.Point(266, 95)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(27, 23)
        Me.Button9.TabIndex = 123
        Me.Button9.Text = "F3"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Location = New System.Drawing.Point(265, 48)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(27, 23)
        Me.Button8.TabIndex = 122
        Me.Button8.Text = "F3"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(34, 99)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(78, 13)
        Me.Label29.TabIndex = 121
        Me.Label29.Text = "Delivery Place "
        '
        'txDel
        '
        Me.txDel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txDel.Location = New System.Drawing.Point(130, 96)
        Me.txDel.MaxLength = 5
        Me.txDel.Name = "txDel"
        Me.txDel.Size = New System.Drawing.Size(135, 20)
        Me.txDel.TabIndex = 118
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(60, 74)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(52, 13)
        Me.Label28.TabIndex = 120
        Me.Label28.Text = "Shed No."
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(81, 52)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(28, 13)
        Me.Label27.TabIndex = 119
        Me.Label27.Text = "POL"
        '
        'txPOL
        '
        Me.txPOL.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOL.Location = New System.Drawing.Point(130, 49)
        Me.txPOL.MaxLength = 5
        Me.txPOL.Name = "txPOL"
        Me.txPOL.Size = New System.Drawing.Size(135, 20)
        Me.txPOL.TabIndex = 116
        '
        'lsUpdate
        '
        Me.lsUpdate.CheckBoxes = True
        Me.lsUpdate.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lsUpdate.FullRowSelect = True
        Me.lsUpdate.GridLines = True
        Me.lsUpdate.Location = New System.Drawing.Point(8, 259)
        Me.lsUpdate.Name = "lsUpdate"
        Me.lsUpdate.Size = New System.Drawing.Size(512, 268)
        Me.lsUpdate.TabIndex = 1
        Me.lsUpdate.UseCompatibleStateImageBehavior = False
        Me.lsUpdate.View = System.Windows.Forms.View.Details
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
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "POL"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 80
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Shed No."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 80
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Delivery Place"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 80
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Cargo Type"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 150
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Cargo Movement"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 150
        '
        'btAll
        '
        Me.btAll.Location = New System.Drawing.Point(3, 230)
        Me.btAll.Name = "btAll"
        Me.btAll.Size = New System.Drawing.Size(75, 23)
        Me.btAll.TabIndex = 134
        Me.btAll.Text = "Select All"
        Me.btAll.UseVisualStyleBackColor = True
        '
        'btDeall
        '
        Me.btDeall.Location = New System.Drawing.Point(93, 230)
        Me.btDeall.Name = "btDeall"
        Me.btDeall.Size = New System.Drawing.Size(75, 23)
        Me.btDeall.TabIndex = 135
        Me.btDeall.Text = "Deselect All"
        Me.btDeall.UseVisualStyleBackColor = True
        '
        'frmUpdateBL
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(527, 530)
        Me.Controls.Add(Me.btDeall)
        Me.Controls.Add(Me.btAll)
        Me.Controls.Add(Me.lsUpdate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUpdateBL"
        Me.Text = "Update Auto BL"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbShed As System.Windows.Forms.ComboBox
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Private WithEvents Label29 As System.Windows.Forms.Label
    Private WithEvents txDel As System.Windows.Forms.TextBox
    Private WithEvents Label28 As System.Windows.Forms.Label
    Private WithEvents Label27 As System.Windows.Forms.Label
    Private WithEvents txPOL As System.Windows.Forms.TextBox
    Private WithEvents txRefNo As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents btUpdate As System.Windows.Forms.Button
    Friend WithEvents lsUpdate As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkDel As System.Windows.Forms.CheckBox
    Friend WithEvents chkShed As System.Windows.Forms.CheckBox
    Friend WithEvents chkPOL As System.Windows.Forms.CheckBox
    Friend WithEvents cbUnit As System.Windows.Forms.ComboBox
    Friend WithEvents chkUnit As System.Windows.Forms.CheckBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btAll As System.Windows.Forms.Button
    Friend WithEvents btDeall As System.Windows.Forms.Button
    Friend WithEvents chkGUnit As System.Windows.Forms.CheckBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbCargoType As System.Windows.Forms.ComboBox
    Friend WithEvents chkCargo As System.Windows.Forms.CheckBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbBLLast As System.Windows.Forms.ComboBox
    Friend WithEvents cbBLFirst As System.Windows.Forms.ComboBox
    Friend WithEvents ss As System.Windows.Forms.ComboBox
    Friend WithEvents cbMovement As System.Windows.Forms.ComboBox
    Friend WithEvents chkMovement As System.Windows.Forms.CheckBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkPOD As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents txPOD As System.Windows.Forms.TextBox

End Class
