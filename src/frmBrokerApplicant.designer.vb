<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBrokerApplicant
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBrokerApplicant))
        Me.gbApplicant = New System.Windows.Forms.GroupBox
        Me.txTaxno_old = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.cbCountry = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txPostCode = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txProvince = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txSubProvince = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txDistrict = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txTaxno = New System.Windows.Forms.TextBox
        Me.txBranch = New System.Windows.Forms.TextBox
        Me.txAddress = New System.Windows.Forms.TextBox
        Me.txNameE = New System.Windows.Forms.TextBox
        Me.txNameT = New System.Windows.Forms.TextBox
        Me.lsBroker = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btClose = New System.Windows.Forms.Button
        Me.btDel = New System.Windows.Forms.Button
        Me.btSave = New System.Windows.Forms.Button
        Me.btAdd = New System.Windows.Forms.Button
        Me.gbApplicant.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbApplicant
        '
        Me.gbApplicant.BackColor = System.Drawing.Color.Transparent
        Me.gbApplicant.Controls.Add(Me.txTaxno_old)
        Me.gbApplicant.Controls.Add(Me.Label13)
        Me.gbApplicant.Controls.Add(Me.cbCountry)
        Me.gbApplicant.Controls.Add(Me.Label11)
        Me.gbApplicant.Controls.Add(Me.txPostCode)
        Me.gbApplicant.Controls.Add(Me.Label10)
        Me.gbApplicant.Controls.Add(Me.txProvince)
        Me.gbApplicant.Controls.Add(Me.Label9)
        Me.gbApplicant.Controls.Add(Me.txSubProvince)
        Me.gbApplicant.Controls.Add(Me.Label8)
        Me.gbApplicant.Controls.Add(Me.txDistrict)
        Me.gbApplicant.Controls.Add(Me.Label5)
        Me.gbApplicant.Controls.Add(Me.Label4)
        Me.gbApplicant.Controls.Add(Me.Label3)
        Me.gbApplicant.Controls.Add(Me.Label2)
        Me.gbApplicant.Controls.Add(Me.Label1)
        Me.gbApplicant.Controls.Add(Me.txTaxno)
        Me.gbApplicant.Controls.Add(Me.txBranch)
        Me.gbApplicant.Controls.Add(Me.txAddress)
        Me.gbApplicant.Controls.Add(Me.txNameE)
        Me.gbApplicant.Controls.Add(Me.txNameT)
        Me.gbApplicant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.gbApplicant.Location = New System.Drawing.Point(12, 203)
        Me.gbApplicant.Name = "gbApplicant"
        Me.gbApplicant.Size = New System.Drawing.Size(725, 175)
        Me.gbApplicant.TabIndex = 10
        Me.gbApplicant.TabStop = False
        Me.gbApplicant.Text = "Transhipment Applicant ProFile"
        '
        'txTaxno_old
        '
        Me.txTaxno_old.Location = New System.Drawing.Point(385, 19)
        Me.txTaxno_old.MaxLength = 17
        Me.txTaxno_old.Name = "txTaxno_old"
        Me.txTaxno_old.Size = New System.Drawing.Size(30, 20)
        Me.txTaxno_old.TabIndex = 16
        Me.txTaxno_old.Visible = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(579, 148)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Country"
        '
        'cbCountry
        '
        Me.cbCountry.DropDownWidth = 300
        Me.cbCountry.FormattingEnabled = True
        Me.cbCountry.Location = New System.Drawing.Point(632, 144)
        Me.cbCountry.Name = "cbCountry"
        Me.cbCountry.Size = New System.Drawing.Size(79, 21)
        Me.cbCountry.TabIndex = 1222
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label11.Location = New System.Drawing.Point(407, 148)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "PostCode"
        '
        'txPostCode
        '
        Me.txPostCode.Location = New System.Drawing.Point(474, 145)
        Me.txPostCode.MaxLength = 9
        Me.txPostCode.Name = "txPostCode"
        Me.txPostCode.Size = New System.Drawing.Size(97, 20)
        Me.txPostCode.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Location = New System.Drawing.Point(19, 148)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Applicant Province"
        '
        'txProvince
        '
        Me.txProvince.Location = New System.Drawing.Point(135, 145)
        Me.txProvince.MaxLength = 35
        Me.txProvince.Name = "txProvince"
        Me.txProvince.Size = New System.Drawing.Size(244, 20)
        Me.txProvince.TabIndex = 20
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Location = New System.Drawing.Point(385, 125)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Sub Province"
        '
        'txSubProvince
        '
        Me.txSubProvince.Location = New System.Drawing.Point(474, 122)
        Me.txSubProvince.MaxLength = 35
        Me.txSubProvince.Name = "txSubProvince"
        Me.txSubProvince.Size = New System.Drawing.Size(237, 20)
        Me.txSubProvince.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Location = New System.Drawing.Point(82, 125)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "District"
        '
        'txDistrict
        '
        Me.txDistrict.Location = New System.Drawing.Point(135, 122)
        Me.txDistrict.MaxLength = 35
        Me.txDistrict.Name = "txDistrict"
        Me.txDistrict.Size = New System.Drawing.Size(244, 20)
        Me.txDistrict.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(25, 99)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(109, 13)
        Me.Label5.TabIndex = 13
        Me.Label5.Text = "Applicant Address"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(8, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(125, 13)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "Applicant Name (TH)"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(8, 74)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 13)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "Applicant Name (EN)"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(421, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Branch"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(24, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(109, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Applicant Tax No."
        '
        'txTaxno
        '
        Me.txTaxno.Location = New System.Drawing.Point(135, 19)
        Me.txTaxno.MaxLength = 17
        Me.txTaxno.Name = "txTaxno"
        Me.txTaxno.Size = New System.Drawing.Size(244, 20)
        Me.txTaxno.TabIndex = 0
        '
        'txBranch
        '
        Me.txBranch.Location = New System.Drawing.Point(474, 22)
        Me.txBranch.MaxLength = 6
        Me.txBranch.Name = "txBranch"
        Me.txBranch.Size = New System.Drawing.Size(237, 20)
        Me.txBranch.TabIndex = 1
        '
        'txAddress
        '
        Me.txAddress.Location = New System.Drawing.Point(135, 96)
        Me.txAddress.MaxLength = 70
        Me.txAddress.Name = "txAddress"
        Me.txAddress.Size = New System.Drawing.Size(576, 20)
        Me.txAddress.TabIndex = 4
        '
        'txNameE
        '
        Me.txNameE.Location = New System.Drawing.Point(135, 71)
        Me.txNameE.MaxLength = 70
        Me.txNameE.Name = "txNameE"
        Me.txNameE.Size = New System.Drawing.Size(576, 20)
        Me.txNameE.TabIndex = 2
        '
        'txNameT
        '
        Me.txNameT.Location = New System.Drawing.Point(135, 45)
        Me.txNameT.MaxLength = 120
        Me.txNameT.Name = "txNameT"
        Me.txNameT.Size = New System.Drawing.Size(576, 20)
        Me.txNameT.TabIndex = 3
        '
        'lsBroker
        '
        Me.lsBroker.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader4, Me.ColumnHeader3, Me.ColumnHeader5})
        Me.lsBroker.FullRowSelect = True
        Me.lsBroker.GridLines = True
        Me.lsBroker.Location = New System.Drawing.Point(12, 12)
        Me.lsBroker.Name = "lsBroker"
        Me.lsBroker.Size = New System.Drawing.Size(725, 185)
        Me.lsBroker.TabIndex = 11
        Me.lsBroker.UseCompatibleStateImageBehavior = False
        Me.lsBroker.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Applicant Tax No"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Branch"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Thai Name"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 250
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Eng Name"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 250
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(550, 386)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(75, 23)
        Me.btClose.TabIndex = 14
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btDel
        '
        Me.btDel.Location = New System.Drawing.Point(293, 382)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(75, 23)
        Me.btDel.TabIndex = 12
        Me.btDel.Text = "Delete"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(422, 384)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(75, 23)
        Me.btSave.TabIndex = 13
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.Location = New System.Drawing.Point(156, 382)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(75, 23)
        Me.btAdd.TabIndex = 15
        Me.btAdd.Text = "Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'FrmBrokerApplicant
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(749, 412)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btDel)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.lsBroker)
        Me.Controls.Add(Me.gbApplicant)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmBrokerApplicant"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Add Applicant List"
        Me.gbApplicant.ResumeLayout(False)
        Me.gbApplicant.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbApplicant As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Private WithEvents cbCountry As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txPostCode As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txProvince As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txSubProvince As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txDistrict As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txTaxno As System.Windows.Forms.TextBox
    Friend WithEvents txBranch As System.Windows.Forms.TextBox
    Friend WithEvents txAddress As System.Windows.Forms.TextBox
    Friend WithEvents txNameE As System.Windows.Forms.TextBox
    Friend WithEvents txNameT As System.Windows.Forms.TextBox
    Friend WithEvents lsBroker As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btDel As System.Windows.Forms.Button
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents txTaxno_old As System.Windows.Forms.TextBox
End Class
