<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmMMAN_S_C_N_A_Pre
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMMAN_S_C_N_A_Pre))
        Me.lsCustomer = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txShipperCode = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbShpCn = New System.Windows.Forms.TextBox
        Me.txShipper_all = New System.Windows.Forms.TextBox
        Me.txShipper = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txConsigneeCode = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txConsignee = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txCnee_all = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.cbCneeCn = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txNotifyCode = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.cbNotiCn = New System.Windows.Forms.TextBox
        Me.txNotify_all = New System.Windows.Forms.TextBox
        Me.txNotify = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txApplicantCode = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txApplicant = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txApplicant_all = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.cbAppCn = New System.Windows.Forms.TextBox
        Me.btOk = New System.Windows.Forms.Button
        Me.cb_carType = New System.Windows.Forms.ComboBox
        Me.txt_carName = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.btn_list = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'lsCustomer
        '
        Me.lsCustomer.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11})
        Me.lsCustomer.FullRowSelect = True
        Me.lsCustomer.GridLines = True
        Me.lsCustomer.Location = New System.Drawing.Point(2, 65)
        Me.lsCustomer.Name = "lsCustomer"
        Me.lsCustomer.Size = New System.Drawing.Size(398, 437)
        Me.lsCustomer.TabIndex = 0
        Me.lsCustomer.UseCompatibleStateImageBehavior = False
        Me.lsCustomer.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Compay Name"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 280
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Company Type"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 90
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Country"
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Code"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "All"
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "address"
        Me.ColumnHeader7.Width = 0
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "distirct"
        Me.ColumnHeader8.Width = 0
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "subprovince"
        Me.ColumnHeader9.Width = 0
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "province"
        Me.ColumnHeader10.Width = 0
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "postcode"
        Me.ColumnHeader11.Width = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txShipperCode)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cbShpCn)
        Me.GroupBox1.Controls.Add(Me.txShipper_all)
        Me.GroupBox1.Controls.Add(Me.txShipper)
        Me.GroupBox1.Location = New System.Drawing.Point(436, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(495, 133)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Shipper"
        '
        'txShipperCode
        '
        Me.txShipperCode.Location = New System.Drawing.Point(432, 36)
        Me.txShipperCode.Name = "txShipperCode"
        Me.txShipperCode.Size = New System.Drawing.Size(55, 20)
        Me.txShipperCode.TabIndex = 6
        Me.txShipperCode.Visible = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(386, 18)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Country"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(85, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Name && Address"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(50, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 13)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Name"
        '
        'cbShpCn
        '
        Me.cbShpCn.Location = New System.Drawing.Point(435, 15)
        Me.cbShpCn.Name = "cbShpCn"
        Me.cbShpCn.Size = New System.Drawing.Size(55, 20)
        Me.cbShpCn.TabIndex = 2
        '
        'txShipper_all
        '
        Me.txShipper_all.Location = New System.Drawing.Point(92, 60)
        Me.txShipper_all.Multiline = True
        Me.txShipper_all.Name = "txShipper_all"
        Me.txShipper_all.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txShipper_all.Size = New System.Drawing.Size(395, 67)
        Me.txShipper_all.TabIndex = 1
        '
        'txShipper
        '
        Me.txShipper.Location = New System.Drawing.Point(92, 12)
        Me.txShipper.Multiline = True
        Me.txShipper.Name = "txShipper"
        Me.txShipper.Size = New System.Drawing.Size(294, 45)
        Me.txShipper.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txConsigneeCode)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.txConsignee)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txCnee_all)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.cbCneeCn)
        Me.GroupBox2.Location = New System.Drawing.Point(436, 141)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(495, 130)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Consignee"
        '
        'txConsigneeCode
        '
        Me.txConsigneeCode.Location = New System.Drawing.Point(431, 35)
        Me.txConsigneeCode.Name = "txConsigneeCode"
        Me.txConsigneeCode.Size = New System.Drawing.Size(55, 20)
        Me.txConsigneeCode.TabIndex = 7
        Me.txConsigneeCode.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(386, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Country"
        '
        'txConsignee
        '
        Me.txConsignee.Location = New System.Drawing.Point(92, 10)
        Me.txConsignee.Multiline = True
        Me.txConsignee.Name = "txConsignee"
        Me.txConsignee.Size = New System.Drawing.Size(294, 45)
        Me.txConsignee.TabIndex = 6
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(6, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Name && Address"
        '
        'txCnee_all
        '
        Me.txCnee_all.Location = New System.Drawing.Point(92, 58)
        Me.txCnee_all.Multiline = True
        Me.txCnee_all.Name = "txCnee_all"
        Me.txCnee_all.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txCnee_all.Size = New System.Drawing.Size(395, 67)
        Me.txCnee_all.TabIndex = 7
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(50, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(35, 13)
        Me.Label6.TabIndex = 9
        Me.Label6.Text = "Name"
        '
        'cbCneeCn
        '
        Me.cbCneeCn.Location = New System.Drawing.Point(435, 13)
        Me.cbCneeCn.Name = "cbCneeCn"
        Me.cbCneeCn.Size = New System.Drawing.Size(55, 20)
        Me.cbCneeCn.TabIndex = 8
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txNotifyCode)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.cbNotiCn)
        Me.GroupBox3.Controls.Add(Me.txNotify_all)
        Me.GroupBox3.Controls.Add(Me.txNotify)
        Me.GroupBox3.Location = New System.Drawing.Point(436, 277)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(495, 100)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Notify Party"
        '
        'txNotifyCode
        '
        Me.txNotifyCode.Location = New System.Drawing.Point(431, 42)
        Me.txNotifyCode.Name = "txNotifyCode"
        Me.txNotifyCode.Size = New System.Drawing.Size(55, 20)
        Me.txNotifyCode.TabIndex = 12
        Me.txNotifyCode.Visible = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(385, 19)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(43, 13)
        Me.Label7.TabIndex = 11
        Me.Label7.Text = "Country"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 70)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 13)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "Name && Address"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(49, 19)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(35, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Name"
        '
        'cbNotiCn
        '
        Me.cbNotiCn.Location = New System.Drawing.Point(434, 16)
        Me.cbNotiCn.Name = "cbNotiCn"
        Me.cbNotiCn.Size = New System.Drawing.Size(55, 20)
        Me.cbNotiCn.TabIndex = 8
        '
        'txNotify_all
        '
        Me.txNotify_all.Location = New System.Drawing.Point(92, 52)
        Me.txNotify_all.Multiline = True
        Me.txNotify_all.Name = "txNotify_all"
        Me.txNotify_all.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txNotify_all.Size = New System.Drawing.Size(395, 43)
        Me.txNotify_all.TabIndex = 7
        '
        'txNotify
        '
        Me.txNotify.Location = New System.Drawing.Point(92, 10)
        Me.txNotify.Multiline = True
        Me.txNotify.Name = "txNotify"
        Me.txNotify.Size = New System.Drawing.Size(290, 39)
        Me.txNotify.TabIndex = 6
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txApplicantCode)
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.txApplicant)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.txApplicant_all)
        Me.GroupBox4.Controls.Add(Me.Label12)
        Me.GroupBox4.Controls.Add(Me.cbAppCn)
        Me.GroupBox4.Location = New System.Drawing.Point(436, 383)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(495, 105)
        Me.GroupBox4.TabIndex = 4
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Transhipment Applicant"
        '
        'txApplicantCode
        '
        Me.txApplicantCode.Location = New System.Drawing.Point(431, 47)
        Me.txApplicantCode.Name = "txApplicantCode"
        Me.txApplicantCode.Size = New System.Drawing.Size(55, 20)
        Me.txApplicantCode.TabIndex = 13
        Me.txApplicantCode.Visible = False
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(385, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(43, 13)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "Country"
        '
        'txApplicant
        '
        Me.txApplicant.Location = New System.Drawing.Point(92, 15)
        Me.txApplicant.Multiline = True
        Me.txApplicant.Name = "txApplicant"
        Me.txApplicant.Size = New System.Drawing.Size(290, 39)
        Me.txApplicant.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(6, 75)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 13)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Name && Address"
        '
        'txApplicant_all
        '
        Me.txApplicant_all.Location = New System.Drawing.Point(92, 57)
        Me.txApplicant_all.Multiline = True
        Me.txApplicant_all.Name = "txApplicant_all"
        Me.txApplicant_all.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txApplicant_all.Size = New System.Drawing.Size(395, 43)
        Me.txApplicant_all.TabIndex = 13
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(49, 24)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 13)
        Me.Label12.TabIndex = 15
        Me.Label12.Text = "Name"
        '
        'cbAppCn
        '
        Me.cbAppCn.Location = New System.Drawing.Point(434, 21)
        Me.cbAppCn.Name = "cbAppCn"
        Me.cbAppCn.Size = New System.Drawing.Size(55, 20)
        Me.cbAppCn.TabIndex = 14
        '
        'btOk
        '
        Me.btOk.Location = New System.Drawing.Point(597, 489)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(75, 23)
        Me.btOk.TabIndex = 6
        Me.btOk.Text = "Ok"
        Me.btOk.UseVisualStyleBackColor = True
        '
        'cb_carType
        '
        Me.cb_carType.FormattingEnabled = True
        Me.cb_carType.Items.AddRange(New Object() {"Shipper", "Consignee", "Notify Party", "Applicant"})
        Me.cb_carType.Location = New System.Drawing.Point(88, 38)
        Me.cb_carType.Name = "cb_carType"
        Me.cb_carType.Size = New System.Drawing.Size(108, 21)
        Me.cb_carType.TabIndex = 9
        '
        'txt_carName
        '
        Me.txt_carName.Location = New System.Drawing.Point(88, 13)
        Me.txt_carName.Name = "txt_carName"
        Me.txt_carName.Size = New System.Drawing.Size(281, 20)
        Me.txt_carName.TabIndex = 8
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(8, 16)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(82, 13)
        Me.Label13.TabIndex = 7
        Me.Label13.Text = "Customer Name"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(8, 41)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(78, 13)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "Customer Type"
        '
        'btn_list
        '
        Me.btn_list.Location = New System.Drawing.Point(375, 12)
        Me.btn_list.Name = "btn_list"
        Me.btn_list.Size = New System.Drawing.Size(55, 43)
        Me.btn_list.TabIndex = 11
        Me.btn_list.Text = "List"
        Me.btn_list.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Location = New System.Drawing.Point(747, 489)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 12
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(402, 65)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(31, 26)
        Me.Button1.TabIndex = 13
        Me.Button1.Text = "S >"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(405, 195)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(31, 26)
        Me.Button2.TabIndex = 14
        Me.Button2.Text = "C >"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(402, 313)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(32, 26)
        Me.Button3.TabIndex = 15
        Me.Button3.Text = "N >"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(402, 424)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(31, 26)
        Me.Button4.TabIndex = 16
        Me.Button4.Text = "T >"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(218, 36)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(151, 23)
        Me.Button5.TabIndex = 17
        Me.Button5.Text = "Master Customer"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'FrmMMAN_S_C_N_A_Pre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(934, 514)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btn_list)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cb_carType)
        Me.Controls.Add(Me.txt_carName)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lsCustomer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmMMAN_S_C_N_A_Pre"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Preview Shipper ,Consignee ,Notify and Transhipment "
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lsCustomer As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbShpCn As System.Windows.Forms.TextBox
    Friend WithEvents txShipper_all As System.Windows.Forms.TextBox
    Friend WithEvents txShipper As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txConsignee As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txCnee_all As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cbCneeCn As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cbNotiCn As System.Windows.Forms.TextBox
    Friend WithEvents txNotify_all As System.Windows.Forms.TextBox
    Friend WithEvents txNotify As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txApplicant As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txApplicant_all As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbAppCn As System.Windows.Forms.TextBox
    Friend WithEvents cb_carType As System.Windows.Forms.ComboBox
    Friend WithEvents txt_carName As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents btn_list As System.Windows.Forms.Button
    Friend WithEvents txShipperCode As System.Windows.Forms.TextBox
    Friend WithEvents txConsigneeCode As System.Windows.Forms.TextBox
    Friend WithEvents txNotifyCode As System.Windows.Forms.TextBox
    Friend WithEvents txApplicantCode As System.Windows.Forms.TextBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader9 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader10 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader11 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button5 As System.Windows.Forms.Button
End Class
