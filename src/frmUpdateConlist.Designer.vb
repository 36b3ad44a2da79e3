<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUpdateConlist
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUpdateConlist))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txCon_status = New System.Windows.Forms.TextBox
        Me.cbContStatus = New System.Windows.Forms.ComboBox
        Me.chkCStatus = New System.Windows.Forms.CheckBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkPOD = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.txPOD = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbContLast = New System.Windows.Forms.ComboBox
        Me.cbContFirst = New System.Windows.Forms.ComboBox
        Me.txISOType = New System.Windows.Forms.TextBox
        Me.cbGUnit = New System.Windows.Forms.ComboBox
        Me.chkGUnit = New System.Windows.Forms.CheckBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbISOType = New System.Windows.Forms.ComboBox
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
        Me.txW = New System.Windows.Forms.TextBox
        Me.cbLen = New System.Windows.Forms.ComboBox
        Me.cbHigh = New System.Windows.Forms.ComboBox
        Me.cbContSizeType = New System.Windows.Forms.TextBox
        Me.txStatus_seq = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txStatus_seq)
        Me.GroupBox1.Controls.Add(Me.txCon_status)
        Me.GroupBox1.Controls.Add(Me.cbContStatus)
        Me.GroupBox1.Controls.Add(Me.chkCStatus)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkPOD)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txPOD)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cbContLast)
        Me.GroupBox1.Controls.Add(Me.cbContFirst)
        Me.GroupBox1.Controls.Add(Me.txISOType)
        Me.GroupBox1.Controls.Add(Me.cbGUnit)
        Me.GroupBox1.Controls.Add(Me.chkGUnit)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbISOType)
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
        Me.GroupBox1.Location = New System.Drawing.Point(35, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(514, 194)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Set Data"
        '
        'txCon_status
        '
        Me.txCon_status.Enabled = False
        Me.txCon_status.Location = New System.Drawing.Point(262, 162)
        Me.txCon_status.MaxLength = 6
        Me.txCon_status.Name = "txCon_status"
        Me.txCon_status.Size = New System.Drawing.Size(38, 20)
        Me.txCon_status.TabIndex = 176
        Me.txCon_status.Visible = False
        '
        'cbContStatus
        '
        Me.cbContStatus.FormattingEnabled = True
        Me.cbContStatus.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM", "MTQ"})
        Me.cbContStatus.Location = New System.Drawing.Point(121, 161)
        Me.cbContStatus.MaxLength = 3
        Me.cbContStatus.Name = "cbContStatus"
        Me.cbContStatus.Size = New System.Drawing.Size(135, 21)
        Me.cbContStatus.TabIndex = 158
        '
        'chkCStatus
        '
        Me.chkCStatus.AutoSize = True
        Me.chkCStatus.Location = New System.Drawing.Point(17, 166)
        Me.chkCStatus.Name = "chkCStatus"
        Me.chkCStatus.Size = New System.Drawing.Size(15, 14)
        Me.chkCStatus.TabIndex = 157
        Me.chkCStatus.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(38, 166)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 156
        Me.Label3.Text = "Container Status"
        '
        'chkPOD
        '
        Me.chkPOD.AutoSize = True
        Me.chkPOD.Location = New System.Drawing.Point(291, 44)
        Me.chkPOD.Name = "chkPOD"
        Me.chkPOD.Size = New System.Drawing.Size(15, 14)
        Me.chkPOD.TabIndex = 155
        Me.chkPOD.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(475, 39)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 23)
        Me.Button1.TabIndex = 154
        Me.Button1.Text = "F3"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(312, 44)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(30, 13)
        Me.Label7.TabIndex = 153
        Me.Label7.Text = "POD"
        '
        'txPOD
        '
        Me.txPOD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOD.Location = New System.Drawing.Point(348, 41)
        Me.txPOD.MaxLength = 5
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(121, 20)
        Me.txPOD.TabIndex = 152
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(253, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 13)
        Me.Label5.TabIndex = 147
        Me.Label5.Text = "To Cont. No."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(6, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(78, 13)
        Me.Label4.TabIndex = 146
        Me.Label4.Text = "From Cont. No."
        '
        'cbContLast
        '
        Me.cbContLast.FormattingEnabled = True
        Me.cbContLast.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM", "MTQ"})
        Me.cbContLast.Location = New System.Drawing.Point(327, 15)
        Me.cbContLast.MaxLength = 35
        Me.cbContLast.Name = "cbContLast"
        Me.cbContLast.Size = New System.Drawing.Size(164, 21)
        Me.cbContLast.TabIndex = 145
        '
        'cbContFirst
        '
        Me.cbContFirst.FormattingEnabled = True
        Me.cbContFirst.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM", "MTQ"})
        Me.cbContFirst.Location = New System.Drawing.Point(84, 15)
        Me.cbContFirst.MaxLength = 35
        Me.cbContFirst.Name = "cbContFirst"
        Me.cbContFirst.Size = New System.Drawing.Size(164, 21)
        Me.cbContFirst.TabIndex = 144
        '
        'txISOType
        '
        Me.txISOType.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txISOType.Location = New System.Drawing.Point(193, 113)
        Me.txISOType.MaxLength = 5
        Me.txISOType.Name = "txISOType"
        Me.txISOType.Size = New System.Drawing.Size(309, 20)
        Me.txISOType.TabIndex = 137
        '
        'cbGUnit
        '
        Me.cbGUnit.FormattingEnabled = True
        Me.cbGUnit.Items.AddRange(New Object() {"", "KGM", "TNE", "GRM", "CTM"})
        Me.cbGUnit.Location = New System.Drawing.Point(121, 137)
        Me.cbGUnit.MaxLength = 3
        Me.cbGUnit.Name = "cbGUnit"
        Me.cbGUnit.Size = New System.Drawing.Size(164, 21)
        Me.cbGUnit.TabIndex = 136
        '
        'chkGUnit
        '
        Me.chkGUnit.AutoSize = True
        Me.chkGUnit.Location = New System.Drawing.Point(17, 140)
        Me.chkGUnit.Name = "chkGUnit"
        Me.chkGUnit.Size = New System.Drawing.Size(15, 14)
        Me.chkGUnit.TabIndex = 135
        Me.chkGUnit.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(59, 140)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 13)
        Me.Label2.TabIndex = 134
        Me.Label2.Text = "Gross Unit"
        '
        'cbISOType
        '
        Me.cbISOType.FormattingEnabled = True
        Me.cbISOType.Location = New System.Drawing.Point(121, 112)
        Me.cbISOType.Name = "cbISOType"
        Me.cbISOType.Size = New System.Drawing.Size(68, 21)
        Me.cbISOType.TabIndex = 133
        '
        'chkUnit
        '
        Me.chkUnit.AutoSize = True
        Me.chkUnit.Location = New System.Drawing.Point(17, 115)
        Me.chkUnit.Name = "chkUnit"
        Me.chkUnit.Size = New System.Drawing.Size(15, 14)
        Me.chkUnit.TabIndex = 132
        Me.chkUnit.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(63, 115)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(52, 13)
        Me.Label1.TabIndex = 131
        Me.Label1.Text = "ISO Type"
        '
        'chkPOL
        '
        Me.chkPOL.AutoSize = True
        Me.chkPOL.Location = New System.Drawing.Point(17, 43)
        Me.chkPOL.Name = "chkPOL"
        Me.chkPOL.Size = New System.Drawing.Size(15, 14)
        Me.chkPOL.TabIndex = 129
        Me.chkPOL.UseVisualStyleBackColor = True
        '
        'chkShed
        '
        Me.chkShed.AutoSize = True
        Me.chkShed.Location = New System.Drawing.Point(17, 66)
        Me.chkShed.Name = "chkShed"
        Me.chkShed.Size = New System.Drawing.Size(15, 14)
        Me.chkShed.TabIndex = 128
        Me.chkShed.UseVisualStyleBackColor = True
        '
        'chkDel
        '
        Me.chkDel.AutoSize = True
        Me.chkDel.Location = New System.Drawing.Point(17, 91)
        Me.chkDel.Name = "chkDel"
        Me.chkDel.Size = New System.Drawing.Size(15, 14)
        Me.chkDel.TabIndex = 127
        Me.chkDel.UseVisualStyleBackColor = True
        '
        'txRefNo
        '
        Me.txRefNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txRefNo.Location = New System.Drawing.Point(405, 94)
        Me.txRefNo.MaxLength = 5
        Me.txRefNo.Name = "txRefNo"
        Me.txRefNo.Size = New System.Drawing.Size(99, 20)
        Me.txRefNo.TabIndex = 126
        Me.txRefNo.Visible = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(429, 161)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(75, 23)
        Me.Button2.TabIndex = 125
        Me.Button2.Text = "Exit"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'btUpdate
        '
        Me.btUpdate.Location = New System.Drawing.Point(327, 161)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btUpdate.TabIndex = 124
        Me.btUpdate.Text = "Set Data"
        Me.btUpdate.UseVisualStyleBackColor = True
        '
        'cbShed
        '
        Me.cbShed.FormattingEnabled = True
        Me.cbShed.Location = New System.Drawing.Point(121, 65)
        Me.cbShed.Name = "cbShed"
        Me.cbShed.Size = New System.Drawing.Size(164, 21)
        Me.cbShed.TabIndex = 117
        '
        'Button9
        '
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.Location = New System.Drawing.Point(257, 88)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(27, 23)
        Me.Button9.TabIndex = 123
        Me.Button9.Text = "F3"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button8
        '
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Location = New System.Drawing.Point(256, 41)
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
        Me.Label29.Location = New System.Drawing.Point(34, 92)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(75, 13)
        Me.Label29.TabIndex = 121
        Me.Label29.Text = "Place Delivery"
        '
        'txDel
        '
        Me.txDel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txDel.Location = New System.Drawing.Point(121, 89)
        Me.txDel.MaxLength = 5
        Me.txDel.Name = "txDel"
        Me.txDel.Size = New System.Drawing.Size(135, 20)
        Me.txDel.TabIndex = 118
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Black
        Me.Label28.Location = New System.Drawing.Point(60, 67)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(49, 13)
        Me.Label28.TabIndex = 120
        Me.Label28.Text = "Shed No"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(81, 45)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(28, 13)
        Me.Label27.TabIndex = 119
        Me.Label27.Text = "POL"
        '
        'txPOL
        '
        Me.txPOL.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOL.Location = New System.Drawing.Point(121, 42)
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
        Me.lsUpdate.Location = New System.Drawing.Point(3, 233)
        Me.lsUpdate.Name = "lsUpdate"
        Me.lsUpdate.Size = New System.Drawing.Size(569, 266)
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
        Me.ColumnHeader2.Text = "Container No"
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
        Me.ColumnHeader4.Text = "Shed No"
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
        Me.ColumnHeader6.Text = "ISO Type"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "G.Unit"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'btAll
        '
        Me.btAll.Location = New System.Drawing.Point(7, 204)
        Me.btAll.Name = "btAll"
        Me.btAll.Size = New System.Drawing.Size(75, 23)
        Me.btAll.TabIndex = 134
        Me.btAll.Text = "Select All"
        Me.btAll.UseVisualStyleBackColor = True
        '
        'btDeall
        '
        Me.btDeall.Location = New System.Drawing.Point(97, 204)
        Me.btDeall.Name = "btDeall"
        Me.btDeall.Size = New System.Drawing.Size(75, 23)
        Me.btDeall.TabIndex = 135
        Me.btDeall.Text = "Deselect All"
        Me.btDeall.UseVisualStyleBackColor = True
        '
        'txW
        '
        Me.txW.Location = New System.Drawing.Point(777, 23)
        Me.txW.MaxLength = 14
        Me.txW.Name = "txW"
        Me.txW.Size = New System.Drawing.Size(46, 20)
        Me.txW.TabIndex = 137
        Me.txW.Text = "8"
        Me.txW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbLen
        '
        Me.cbLen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLen.FormattingEnabled = True
        Me.cbLen.Items.AddRange(New Object() {"", "20'", "40'", "45'"})
        Me.cbLen.Location = New System.Drawing.Point(696, 23)
        Me.cbLen.Name = "cbLen"
        Me.cbLen.Size = New System.Drawing.Size(57, 21)
        Me.cbLen.TabIndex = 136
        '
        'cbHigh
        '
        Me.cbHigh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHigh.FormattingEnabled = True
        Me.cbHigh.Items.AddRange(New Object() {"", "8'", "8'6''", "9'", "9'6''", ">9'6''", "4'3''", ">=4'"})
        Me.cbHigh.Location = New System.Drawing.Point(846, 23)
        Me.cbHigh.Name = "cbHigh"
        Me.cbHigh.Size = New System.Drawing.Size(57, 21)
        Me.cbHigh.TabIndex = 138
        '
        'cbContSizeType
        '
        Me.cbContSizeType.Location = New System.Drawing.Point(696, 49)
        Me.cbContSizeType.MaxLength = 14
        Me.cbContSizeType.Name = "cbContSizeType"
        Me.cbContSizeType.Size = New System.Drawing.Size(234, 20)
        Me.cbContSizeType.TabIndex = 139
        Me.cbContSizeType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txStatus_seq
        '
        Me.txStatus_seq.Enabled = False
        Me.txStatus_seq.Location = New System.Drawing.Point(291, 138)
        Me.txStatus_seq.MaxLength = 6
        Me.txStatus_seq.Name = "txStatus_seq"
        Me.txStatus_seq.Size = New System.Drawing.Size(38, 20)
        Me.txStatus_seq.TabIndex = 177
        Me.txStatus_seq.Visible = False
        '
        'frmUpdateConlist
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(577, 505)
        Me.Controls.Add(Me.cbContSizeType)
        Me.Controls.Add(Me.txW)
        Me.Controls.Add(Me.cbLen)
        Me.Controls.Add(Me.cbHigh)
        Me.Controls.Add(Me.btDeall)
        Me.Controls.Add(Me.btAll)
        Me.Controls.Add(Me.lsUpdate)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmUpdateConlist"
        Me.Text = "Update Auto Container List"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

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
    Friend WithEvents lsUpdate As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chkDel As System.Windows.Forms.CheckBox
    Friend WithEvents chkShed As System.Windows.Forms.CheckBox
    Friend WithEvents chkPOL As System.Windows.Forms.CheckBox
    Friend WithEvents cbISOType As System.Windows.Forms.ComboBox
    Friend WithEvents chkUnit As System.Windows.Forms.CheckBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btAll As System.Windows.Forms.Button
    Friend WithEvents btDeall As System.Windows.Forms.Button
    Friend WithEvents chkGUnit As System.Windows.Forms.CheckBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbGUnit As System.Windows.Forms.ComboBox
    Private WithEvents txW As System.Windows.Forms.TextBox
    Friend WithEvents cbLen As System.Windows.Forms.ComboBox
    Friend WithEvents cbHigh As System.Windows.Forms.ComboBox
    Private WithEvents cbContSizeType As System.Windows.Forms.TextBox
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Private WithEvents txISOType As System.Windows.Forms.TextBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbContLast As System.Windows.Forms.ComboBox
    Friend WithEvents cbContFirst As System.Windows.Forms.ComboBox
    Friend WithEvents btUpdate As System.Windows.Forms.Button
    Friend WithEvents chkPOD As System.Windows.Forms.CheckBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents txPOD As System.Windows.Forms.TextBox
    Friend WithEvents cbContStatus As System.Windows.Forms.ComboBox
    Friend WithEvents chkCStatus As System.Windows.Forms.CheckBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents txCon_status As System.Windows.Forms.TextBox
    Private WithEvents txStatus_seq As System.Windows.Forms.TextBox
End Class
