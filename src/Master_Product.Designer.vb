<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_Product
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_Product))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txt_carName = New System.Windows.Forms.TextBox()
        Me.txt_carCode = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btn_list = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txt_code_old = New System.Windows.Forms.TextBox()
        Me.bttariff = New System.Windows.Forms.Button()
        Me.txTariff_Inv = New System.Windows.Forms.TextBox()
        Me.txStatCode_Inv = New System.Windows.Forms.TextBox()
        Me.label84 = New System.Windows.Forms.Label()
        Me.label99 = New System.Windows.Forms.Label()
        Me.txtGoodsDescriptionEnglish_Inv = New System.Windows.Forms.TextBox()
        Me.txtGoodsDescriptionThai_Inv = New System.Windows.Forms.TextBox()
        Me.label65 = New System.Windows.Forms.Label()
        Me.label66 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txt_code = New System.Windows.Forms.TextBox()
        Me.lst_Customer = New System.Windows.Forms.ListView()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.btn_close = New System.Windows.Forms.Button()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.btn_del = New System.Windows.Forms.Button()
        Me.btn_add = New System.Windows.Forms.Button()
        Me.btn_cancel = New System.Windows.Forms.Button()
        Me.btn_select = New System.Windows.Forms.Button()
        Me.btSeq = New System.Windows.Forms.Button()
        Me.txTariffSeq = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.txt_carName)
        Me.GroupBox1.Controls.Add(Me.txt_carCode)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.btn_list)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.MenuText
        Me.GroupBox1.Location = New System.Drawing.Point(4, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(731, 55)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Criteria"
        '
        'txt_carName
        '
        Me.txt_carName.Location = New System.Drawing.Point(370, 19)
        Me.txt_carName.Name = "txt_carName"
        Me.txt_carName.Size = New System.Drawing.Size(296, 20)
        Me.txt_carName.TabIndex = 41
        '
        'txt_carCode
        '
        Me.txt_carCode.Location = New System.Drawing.Point(100, 19)
        Me.txt_carCode.Name = "txt_carCode"
        Me.txt_carCode.Size = New System.Drawing.Size(199, 20)
        Me.txt_carCode.TabIndex = 40
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(301, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Goods Desc"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(4, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Product Code"
        '
        'btn_list
        '
        Me.btn_list.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_list.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_list.Location = New System.Drawing.Point(669, 10)
        Me.btn_list.Name = "btn_list"
        Me.btn_list.Size = New System.Drawing.Size(55, 37)
        Me.btn_list.TabIndex = 43
        Me.btn_list.Text = "List"
        Me.btn_list.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.btSeq)
        Me.GroupBox2.Controls.Add(Me.txt_code_old)
        Me.GroupBox2.Controls.Add(Me.txTariffSeq)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.bttariff)
        Me.GroupBox2.Controls.Add(Me.txTariff_Inv)
        Me.GroupBox2.Controls.Add(Me.txStatCode_Inv)
        Me.GroupBox2.Controls.Add(Me.label84)
        Me.GroupBox2.Controls.Add(Me.label99)
        Me.GroupBox2.Controls.Add(Me.txtGoodsDescriptionEnglish_Inv)
        Me.GroupBox2.Controls.Add(Me.txtGoodsDescriptionThai_Inv)
        Me.GroupBox2.Controls.Add(Me.label65)
        Me.GroupBox2.Controls.Add(Me.label66)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txt_code)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.MenuText
        Me.GroupBox2.Location = New System.Drawing.Point(4, 214)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(731, 153)
        Me.GroupBox2.TabIndex = 13
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Product Detail"
        '
        'txt_code_old
        '
        Me.txt_code_old.Location = New System.Drawing.Point(363, 19)
        Me.txt_code_old.MaxLength = 50
        Me.txt_code_old.Name = "txt_code_old"
        Me.txt_code_old.Size = New System.Drawing.Size(34, 20)
        Me.txt_code_old.TabIndex = 1288
        Me.txt_code_old.Visible = False
        '
        'bttariff
        '
        Me.bttariff.Location = New System.Drawing.Point(363, 44)
        Me.bttariff.Name = "bttariff"
        Me.bttariff.Size = New System.Drawing.Size(28, 23)
        Me.bttariff.TabIndex = 5
        Me.bttariff.Text = "..."
        Me.bttariff.UseVisualStyleBackColor = True
        '
        'txTariff_Inv
        '
        Me.txTariff_Inv.Location = New System.Drawing.Point(89, 45)
        Me.txTariff_Inv.MaxLength = 12
        Me.txTariff_Inv.Name = "txTariff_Inv"
        Me.txTariff_Inv.Size = New System.Drawing.Size(260, 20)
        Me.txTariff_Inv.TabIndex = 4
        '
        'txStatCode_Inv
        '
        Me.txStatCode_Inv.Location = New System.Drawing.Point(449, 42)
        Me.txStatCode_Inv.MaxLength = 3
        Me.txStatCode_Inv.Name = "txStatCode_Inv"
        Me.txStatCode_Inv.Size = New System.Drawing.Size(68, 20)
        Me.txStatCode_Inv.TabIndex = 6
        '
        'label84
        '
        Me.label84.AutoSize = True
        Me.label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label84.ForeColor = System.Drawing.Color.Red
        Me.label84.Location = New System.Drawing.Point(1, 49)
        Me.label84.Name = "label84"
        Me.label84.Size = New System.Drawing.Size(87, 13)
        Me.label84.TabIndex = 228
        Me.label84.Text = "รหัสพิกัดศุลกากร"
        '
        'label99
        '
        Me.label99.AutoSize = True
        Me.label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label99.ForeColor = System.Drawing.Color.Red
        Me.label99.Location = New System.Drawing.Point(397, 45)
        Me.label99.Name = "label99"
        Me.label99.Size = New System.Drawing.Size(46, 13)
        Me.label99.TabIndex = 229
        Me.label99.Text = "รหัสสถิติ"
        '
        'txtGoodsDescriptionEnglish_Inv
        '
        Me.txtGoodsDescriptionEnglish_Inv.Location = New System.Drawing.Point(449, 68)
        Me.txtGoodsDescriptionEnglish_Inv.MaxLength = 512
        Me.txtGoodsDescriptionEnglish_Inv.Multiline = True
        Me.txtGoodsDescriptionEnglish_Inv.Name = "txtGoodsDescriptionEnglish_Inv"
        Me.txtGoodsDescriptionEnglish_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGoodsDescriptionEnglish_Inv.Size = New System.Drawing.Size(260, 64)
        Me.txtGoodsDescriptionEnglish_Inv.TabIndex = 8
        '
        'txtGoodsDescriptionThai_Inv
        '
        Me.txtGoodsDescriptionThai_Inv.Location = New System.Drawing.Point(89, 72)
        Me.txtGoodsDescriptionThai_Inv.MaxLength = 512
        Me.txtGoodsDescriptionThai_Inv.Multiline = True
        Me.txtGoodsDescriptionThai_Inv.Name = "txtGoodsDescriptionThai_Inv"
        Me.txtGoodsDescriptionThai_Inv.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGoodsDescriptionThai_Inv.Size = New System.Drawing.Size(260, 60)
        Me.txtGoodsDescriptionThai_Inv.TabIndex = 7
        '
        'label65
        '
        Me.label65.AutoSize = True
        Me.label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label65.ForeColor = System.Drawing.Color.Red
        Me.label65.Location = New System.Drawing.Point(6, 75)
        Me.label65.Name = "label65"
        Me.label65.Size = New System.Drawing.Size(82, 13)
        Me.label65.TabIndex = 211
        Me.label65.Text = "Goods Desc.(T)"
        '
        'label66
        '
        Me.label66.AutoSize = True
        Me.label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label66.ForeColor = System.Drawing.Color.Red
        Me.label66.Location = New System.Drawing.Point(366, 74)
        Me.label66.Name = "label66"
        Me.label66.Size = New System.Drawing.Size(82, 13)
        Me.label66.TabIndex = 210
        Me.label66.Text = "Goods Desc.(E)"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(16, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 13)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Product Code"
        '
        'txt_code
        '
        Me.txt_code.Location = New System.Drawing.Point(89, 19)
        Me.txt_code.MaxLength = 35
        Me.txt_code.Name = "txt_code"
        Me.txt_code.Size = New System.Drawing.Size(260, 20)
        Me.txt_code.TabIndex = 1
        '
        'lst_Customer
        '
        Me.lst_Customer.FullRowSelect = True
        Me.lst_Customer.Location = New System.Drawing.Point(4, 64)
        Me.lst_Customer.MultiSelect = False
        Me.lst_Customer.Name = "lst_Customer"
        Me.lst_Customer.Size = New System.Drawing.Size(725, 144)
        Me.lst_Customer.TabIndex = 2
        Me.lst_Customer.UseCompatibleStateImageBehavior = False
        Me.lst_Customer.View = System.Windows.Forms.View.Details
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox3.Controls.Add(Me.btn_close)
        Me.GroupBox3.Controls.Add(Me.btn_save)
        Me.GroupBox3.Controls.Add(Me.btn_del)
        Me.GroupBox3.Controls.Add(Me.btn_add)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 372)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(731, 50)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        '
        'btn_close
        '
        Me.btn_close.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_close.Location = New System.Drawing.Point(493, 13)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 31)
        Me.btn_close.TabIndex = 34
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_save.Location = New System.Drawing.Point(384, 13)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(75, 31)
        Me.btn_save.TabIndex = 33
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'btn_del
        '
        Me.btn_del.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_del.Location = New System.Drawing.Point(276, 13)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(75, 31)
        Me.btn_del.TabIndex = 32
        Me.btn_del.Text = "Delete"
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'btn_add
        '
        Me.btn_add.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn_add.Location = New System.Drawing.Point(167, 13)
        Me.btn_add.Name = "btn_add"
        Me.btn_add.Size = New System.Drawing.Size(75, 31)
        Me.btn_add.TabIndex = 31
        Me.btn_add.Text = "Add"
        Me.btn_add.UseVisualStyleBackColor = True
        '
        'btn_cancel
        '
        Me.btn_cancel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_cancel.Location = New System.Drawing.Point(404, 428)
        Me.btn_cancel.Name = "btn_cancel"
        Me.btn_cancel.Size = New System.Drawing.Size(79, 24)
        Me.btn_cancel.TabIndex = 25
        Me.btn_cancel.Text = "Cancel"
        Me.btn_cancel.UseVisualStyleBackColor = True
        '
        'btn_select
        '
        Me.btn_select.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btn_select.Location = New System.Drawing.Point(264, 428)
        Me.btn_select.Name = "btn_select"
        Me.btn_select.Size = New System.Drawing.Size(79, 24)
        Me.btn_select.TabIndex = 24
        Me.btn_select.Text = "Select"
        Me.btn_select.UseVisualStyleBackColor = True
        '
        'btSeq
        '
        Me.btSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btSeq.Location = New System.Drawing.Point(681, 38)
        Me.btSeq.Name = "btSeq"
        Me.btSeq.Size = New System.Drawing.Size(28, 23)
        Me.btSeq.TabIndex = 2252
        Me.btSeq.Text = "..."
        Me.btSeq.UseVisualStyleBackColor = True
        '
        'txTariffSeq
        '
        Me.txTariffSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txTariffSeq.Location = New System.Drawing.Point(605, 40)
        Me.txTariffSeq.MaxLength = 5
        Me.txTariffSeq.Name = "txTariffSeq"
        Me.txTariffSeq.Size = New System.Drawing.Size(74, 20)
        Me.txTariffSeq.TabIndex = 2250
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(523, 43)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 13)
        Me.Label16.TabIndex = 2251
        Me.Label16.Text = "ลำดับอัตราอากร"
        '
        'Master_Product
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(740, 465)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btn_cancel)
        Me.Controls.Add(Me.btn_select)
        Me.Controls.Add(Me.lst_Customer)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_Product"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Product"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_list As System.Windows.Forms.Button
    Friend WithEvents txt_carName As System.Windows.Forms.TextBox
    Friend WithEvents txt_carCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents lst_Customer As System.Windows.Forms.ListView
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_save As System.Windows.Forms.Button
    Friend WithEvents btn_del As System.Windows.Forms.Button
    Friend WithEvents btn_add As System.Windows.Forms.Button
    Friend WithEvents txt_code As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btn_select As System.Windows.Forms.Button
    Friend WithEvents btn_cancel As System.Windows.Forms.Button
    Private WithEvents txtGoodsDescriptionEnglish_Inv As System.Windows.Forms.TextBox
    Private WithEvents txtGoodsDescriptionThai_Inv As System.Windows.Forms.TextBox
    Private WithEvents label65 As System.Windows.Forms.Label
    Private WithEvents label66 As System.Windows.Forms.Label
    Friend WithEvents bttariff As System.Windows.Forms.Button
    Private WithEvents txTariff_Inv As System.Windows.Forms.TextBox
    Private WithEvents txStatCode_Inv As System.Windows.Forms.TextBox
    Private WithEvents label84 As System.Windows.Forms.Label
    Private WithEvents label99 As System.Windows.Forms.Label
    Friend WithEvents txt_code_old As System.Windows.Forms.TextBox
    Friend WithEvents btSeq As System.Windows.Forms.Button
    Private WithEvents txTariffSeq As System.Windows.Forms.TextBox
    Private WithEvents Label16 As System.Windows.Forms.Label
End Class
