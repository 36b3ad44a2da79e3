Partial Class Companyconfig
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Companyconfig))
        Me.txNameE = New System.Windows.Forms.TextBox()
        Me.txNameT = New System.Windows.Forms.TextBox()
        Me.txAddress = New System.Windows.Forms.TextBox()
        Me.txBranch = New System.Windows.Forms.TextBox()
        Me.txTaxno = New System.Windows.Forms.TextBox()
        Me.gbApplicant = New System.Windows.Forms.GroupBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbCountry = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txPostCode = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txProvince = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txSubProvince = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txDistrict = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkApplicant = New System.Windows.Forms.CheckBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.DG_Detail = New Cls_EntryGrid()
        Me.btn_del = New System.Windows.Forms.Button()
        Me.btn_save = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.btn_pathErrschema = New System.Windows.Forms.Button()
        Me.btn_pathprogram = New System.Windows.Forms.Button()
        Me.btn_audilog = New System.Windows.Forms.Button()
        Me.btn_pathrecv = New System.Windows.Forms.Button()
        Me.btn_pathsend = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txt_pathErrschema = New System.Windows.Forms.TextBox()
        Me.txt_pathprogram = New System.Windows.Forms.TextBox()
        Me.txt_audilog = New System.Windows.Forms.TextBox()
        Me.txt_pathrecv = New System.Windows.Forms.TextBox()
        Me.txt_pathsend = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txt_userid_app = New System.Windows.Forms.TextBox()
        Me.btCAT = New System.Windows.Forms.Button()
        Me.chkCAT = New System.Windows.Forms.CheckBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox7 = New System.Windows.Forms.GroupBox()
        Me.btn_close_nb = New System.Windows.Forms.Button()
        Me.DG_Detail_nb = New Cls_EntryGrid()
        Me.btn_del_nb = New System.Windows.Forms.Button()
        Me.btn_save_nb = New System.Windows.Forms.Button()
        Me.GroupBox8 = New System.Windows.Forms.GroupBox()
        Me.btn_pathErrschema_nb = New System.Windows.Forms.Button()
        Me.btn_pathprogram_nb = New System.Windows.Forms.Button()
        Me.btn_audilog_nb = New System.Windows.Forms.Button()
        Me.btn_pathrecv_nb = New System.Windows.Forms.Button()
        Me.btn_pathsend_nb = New System.Windows.Forms.Button()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txt_pathErrschema_nb = New System.Windows.Forms.TextBox()
        Me.txt_pathprogram_nb = New System.Windows.Forms.TextBox()
        Me.txt_audilog_nb = New System.Windows.Forms.TextBox()
        Me.txt_pathrecv_nb = New System.Windows.Forms.TextBox()
        Me.txt_pathsend_nb = New System.Windows.Forms.TextBox()
        Me.GroupBox10 = New System.Windows.Forms.GroupBox()
        Me.btNB = New System.Windows.Forms.Button()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txt_userid_nb_app = New System.Windows.Forms.TextBox()
        Me.chkNB = New System.Windows.Forms.CheckBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox12 = New System.Windows.Forms.GroupBox()
        Me.btn_close_ts = New System.Windows.Forms.Button()
        Me.DG_Detail_ts = New Cls_EntryGrid()
        Me.btn_del_ts = New System.Windows.Forms.Button()
        Me.btn_save_ts = New System.Windows.Forms.Button()
        Me.GroupBox13 = New System.Windows.Forms.GroupBox()
        Me.btn_pathErrschema_ts = New System.Windows.Forms.Button()
        Me.btn_pathprogram_ts = New System.Windows.Forms.Button()
        Me.btn_audilog_ts = New System.Windows.Forms.Button()
        Me.btn_pathrecv_ts = New System.Windows.Forms.Button()
        Me.btn_pathsend_ts = New System.Windows.Forms.Button()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txt_pathErrschema_ts = New System.Windows.Forms.TextBox()
        Me.txt_pathprogram_ts = New System.Windows.Forms.TextBox()
        Me.txt_audilog_ts = New System.Windows.Forms.TextBox()
        Me.txt_pathrecv_ts = New System.Windows.Forms.TextBox()
        Me.txt_pathsend_ts = New System.Windows.Forms.TextBox()
        Me.GroupBox15 = New System.Windows.Forms.GroupBox()
        Me.btTS = New System.Windows.Forms.Button()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txt_userid_ts_app = New System.Windows.Forms.TextBox()
        Me.chkTS = New System.Windows.Forms.CheckBox()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.txTGDS = New System.Windows.Forms.TextBox()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.txTSHIP = New System.Windows.Forms.TextBox()
        Me.gbBroker = New System.Windows.Forms.GroupBox()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txBrokerName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txBrokerbranch = New System.Windows.Forms.TextBox()
        Me.txBrokerno = New System.Windows.Forms.TextBox()
        Me.chkBroker = New System.Windows.Forms.CheckBox()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txCancel = New System.Windows.Forms.TextBox()
        Me.gbApplicant.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DG_Detail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.DG_Detail_nb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.DG_Detail_ts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.gbBroker.SuspendLayout()
        Me.SuspendLayout()
        '
        'txNameE
        '
        Me.txNameE.Location = New System.Drawing.Point(550, 41)
        Me.txNameE.MaxLength = 70
        Me.txNameE.Name = "txNameE"
        Me.txNameE.Size = New System.Drawing.Size(283, 20)
        Me.txNameE.TabIndex = 2
        '
        'txNameT
        '
        Me.txNameT.Location = New System.Drawing.Point(135, 41)
        Me.txNameT.MaxLength = 120
        Me.txNameT.Name = "txNameT"
        Me.txNameT.Size = New System.Drawing.Size(283, 20)
        Me.txNameT.TabIndex = 3
        '
        'txAddress
        '
        Me.txAddress.Location = New System.Drawing.Point(135, 63)
        Me.txAddress.MaxLength = 70
        Me.txAddress.Name = "txAddress"
        Me.txAddress.Size = New System.Drawing.Size(698, 20)
        Me.txAddress.TabIndex = 4
        '
        'txBranch
        '
        Me.txBranch.Location = New System.Drawing.Point(550, 19)
        Me.txBranch.MaxLength = 6
        Me.txBranch.Name = "txBranch"
        Me.txBranch.Size = New System.Drawing.Size(283, 20)
        Me.txBranch.TabIndex = 1
        '
        'txTaxno
        '
        Me.txTaxno.Location = New System.Drawing.Point(135, 19)
        Me.txTaxno.MaxLength = 17
        Me.txTaxno.Name = "txTaxno"
        Me.txTaxno.Size = New System.Drawing.Size(283, 20)
        Me.txTaxno.TabIndex = 0
        '
        'gbApplicant
        '
        Me.gbApplicant.BackColor = System.Drawing.Color.Transparent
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
        Me.gbApplicant.Location = New System.Drawing.Point(12, 6)
        Me.gbApplicant.Name = "gbApplicant"
        Me.gbApplicant.Size = New System.Drawing.Size(846, 130)
        Me.gbApplicant.TabIndex = 9
        Me.gbApplicant.TabStop = False
        Me.gbApplicant.Text = "Transhipment Applicant ProFile"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(701, 110)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(50, 13)
        Me.Label13.TabIndex = 27
        Me.Label13.Text = "Country"
        '
        'cbCountry
        '
        Me.cbCountry.DropDownWidth = 300
        Me.cbCountry.FormattingEnabled = True
        Me.cbCountry.Location = New System.Drawing.Point(754, 106)
        Me.cbCountry.Name = "cbCountry"
        Me.cbCountry.Size = New System.Drawing.Size(79, 21)
        Me.cbCountry.TabIndex = 1222
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label11.Location = New System.Drawing.Point(483, 110)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 13)
        Me.Label11.TabIndex = 23
        Me.Label11.Text = "PostCode"
        '
        'txPostCode
        '
        Me.txPostCode.Location = New System.Drawing.Point(550, 107)
        Me.txPostCode.MaxLength = 9
        Me.txPostCode.Name = "txPostCode"
        Me.txPostCode.Size = New System.Drawing.Size(143, 20)
        Me.txPostCode.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Location = New System.Drawing.Point(19, 110)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(114, 13)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "Applicant Province"
        '
        'txProvince
        '
        Me.txProvince.Location = New System.Drawing.Point(135, 107)
        Me.txProvince.MaxLength = 35
        Me.txProvince.Name = "txProvince"
        Me.txProvince.Size = New System.Drawing.Size(283, 20)
        Me.txProvince.TabIndex = 20
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label9.Location = New System.Drawing.Point(461, 88)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(83, 13)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Sub Province"
        '
        'txSubProvince
        '
        Me.txSubProvince.Location = New System.Drawing.Point(550, 85)
        Me.txSubProvince.MaxLength = 35
        Me.txSubProvince.Name = "txSubProvince"
        Me.txSubProvince.Size = New System.Drawing.Size(283, 20)
        Me.txSubProvince.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label8.Location = New System.Drawing.Point(82, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 13)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "District"
        '
        'txDistrict
        '
        Me.txDistrict.Location = New System.Drawing.Point(135, 85)
        Me.txDistrict.MaxLength = 35
        Me.txDistrict.Name = "txDistrict"
        Me.txDistrict.Size = New System.Drawing.Size(283, 20)
        Me.txDistrict.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(25, 66)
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
        Me.Label4.Location = New System.Drawing.Point(8, 44)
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
        Me.Label3.Location = New System.Drawing.Point(423, 44)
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
        Me.Label2.Location = New System.Drawing.Point(497, 22)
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
        'chkApplicant
        '
        Me.chkApplicant.AutoSize = True
        Me.chkApplicant.BackColor = System.Drawing.SystemColors.Control
        Me.chkApplicant.Location = New System.Drawing.Point(20, 2)
        Me.chkApplicant.Name = "chkApplicant"
        Me.chkApplicant.Size = New System.Drawing.Size(172, 17)
        Me.chkApplicant.TabIndex = 1223
        Me.chkApplicant.Text = "Transhipment Applicant ProFile"
        Me.chkApplicant.UseVisualStyleBackColor = False
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 244)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(859, 371)
        Me.TabControl1.TabIndex = 12
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(851, 345)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "CAT"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Button1)
        Me.GroupBox5.Controls.Add(Me.DG_Detail)
        Me.GroupBox5.Controls.Add(Me.btn_del)
        Me.GroupBox5.Controls.Add(Me.btn_save)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 186)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(839, 155)
        Me.GroupBox5.TabIndex = 23
        Me.GroupBox5.TabStop = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(507, 125)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Close"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'DG_Detail
        '
        Me.DG_Detail.AllowDrop = True
        Me.DG_Detail.AllowUserToOrderColumns = True
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Detail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG_Detail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Detail.Location = New System.Drawing.Point(101, 13)
        Me.DG_Detail.Name = "DG_Detail"
        Me.DG_Detail.Size = New System.Drawing.Size(649, 104)
        Me.DG_Detail.TabIndex = 3
        '
        'btn_del
        '
        Me.btn_del.Location = New System.Drawing.Point(250, 121)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(75, 23)
        Me.btn_del.TabIndex = 2
        Me.btn_del.Text = "Delete"
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.Location = New System.Drawing.Point(379, 123)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(75, 23)
        Me.btn_save.TabIndex = 3
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btn_pathErrschema)
        Me.GroupBox4.Controls.Add(Me.btn_pathprogram)
        Me.GroupBox4.Controls.Add(Me.btn_audilog)
        Me.GroupBox4.Controls.Add(Me.btn_pathrecv)
        Me.GroupBox4.Controls.Add(Me.btn_pathsend)
        Me.GroupBox4.Controls.Add(Me.Label14)
        Me.GroupBox4.Controls.Add(Me.Label15)
        Me.GroupBox4.Controls.Add(Me.Label16)
        Me.GroupBox4.Controls.Add(Me.Label17)
        Me.GroupBox4.Controls.Add(Me.Label18)
        Me.GroupBox4.Controls.Add(Me.txt_pathErrschema)
        Me.GroupBox4.Controls.Add(Me.txt_pathprogram)
        Me.GroupBox4.Controls.Add(Me.txt_audilog)
        Me.GroupBox4.Controls.Add(Me.txt_pathrecv)
        Me.GroupBox4.Controls.Add(Me.txt_pathsend)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 47)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(839, 136)
        Me.GroupBox4.TabIndex = 22
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Program And Path For Send Receive XML"
        '
        'btn_pathErrschema
        '
        Me.btn_pathErrschema.Location = New System.Drawing.Point(621, 83)
        Me.btn_pathErrschema.Name = "btn_pathErrschema"
        Me.btn_pathErrschema.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathErrschema.TabIndex = 18
        Me.btn_pathErrschema.Text = "..."
        Me.btn_pathErrschema.UseVisualStyleBackColor = True
        '
        'btn_pathprogram
        '
        Me.btn_pathprogram.Location = New System.Drawing.Point(621, 61)
        Me.btn_pathprogram.Name = "btn_pathprogram"
        Me.btn_pathprogram.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathprogram.TabIndex = 17
        Me.btn_pathprogram.Text = "..."
        Me.btn_pathprogram.UseVisualStyleBackColor = True
        '
        'btn_audilog
        '
        Me.btn_audilog.Location = New System.Drawing.Point(621, 105)
        Me.btn_audilog.Name = "btn_audilog"
        Me.btn_audilog.Size = New System.Drawing.Size(28, 23)
        Me.btn_audilog.TabIndex = 16
        Me.btn_audilog.Text = "..."
        Me.btn_audilog.UseVisualStyleBackColor = True
        '
        'btn_pathrecv
        '
        Me.btn_pathrecv.Location = New System.Drawing.Point(621, 39)
        Me.btn_pathrecv.Name = "btn_pathrecv"
        Me.btn_pathrecv.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathrecv.TabIndex = 15
        Me.btn_pathrecv.Text = "..."
        Me.btn_pathrecv.UseVisualStyleBackColor = True
        '
        'btn_pathsend
        '
        Me.btn_pathsend.Location = New System.Drawing.Point(621, 17)
        Me.btn_pathsend.Name = "btn_pathsend"
        Me.btn_pathsend.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathsend.TabIndex = 14
        Me.btn_pathsend.Text = "..."
        Me.btn_pathsend.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(10, 88)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(151, 13)
        Me.Label14.TabIndex = 13
        Me.Label14.Text = "Path of Receive Error Schema"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(10, 66)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(182, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Path Program for Send Receive XML"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(10, 110)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(98, 13)
        Me.Label16.TabIndex = 11
        Me.Label16.Text = "Path of Audilog File"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(10, 44)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(128, 13)
        Me.Label17.TabIndex = 10
        Me.Label17.Text = "Path of Receive XML File"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(10, 22)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(113, 13)
        Me.Label18.TabIndex = 9
        Me.Label18.Text = "Path of Send XML File"
        '
        'txt_pathErrschema
        '
        Me.txt_pathErrschema.Location = New System.Drawing.Point(196, 85)
        Me.txt_pathErrschema.Name = "txt_pathErrschema"
        Me.txt_pathErrschema.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathErrschema.TabIndex = 4
        '
        'txt_pathprogram
        '
        Me.txt_pathprogram.Location = New System.Drawing.Point(196, 63)
        Me.txt_pathprogram.Name = "txt_pathprogram"
        Me.txt_pathprogram.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathprogram.TabIndex = 3
        '
        'txt_audilog
        '
        Me.txt_audilog.Location = New System.Drawing.Point(196, 107)
        Me.txt_audilog.Name = "txt_audilog"
        Me.txt_audilog.Size = New System.Drawing.Size(419, 20)
        Me.txt_audilog.TabIndex = 2
        '
        'txt_pathrecv
        '
        Me.txt_pathrecv.Location = New System.Drawing.Point(196, 41)
        Me.txt_pathrecv.Name = "txt_pathrecv"
        Me.txt_pathrecv.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathrecv.TabIndex = 1
        '
        'txt_pathsend
        '
        Me.txt_pathsend.Location = New System.Drawing.Point(196, 19)
        Me.txt_pathsend.Name = "txt_pathsend"
        Me.txt_pathsend.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathsend.TabIndex = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label57)
        Me.GroupBox3.Controls.Add(Me.txt_userid_app)
        Me.GroupBox3.Controls.Add(Me.btCAT)
        Me.GroupBox3.Controls.Add(Me.chkCAT)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(839, 39)
        Me.GroupBox3.TabIndex = 20
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "XML USER ID"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(92, 16)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(98, 13)
        Me.Label57.TabIndex = 22
        Me.Label57.Text = "Applicant USER ID"
        '
        'txt_userid_app
        '
        Me.txt_userid_app.Location = New System.Drawing.Point(196, 13)
        Me.txt_userid_app.MaxLength = 35
        Me.txt_userid_app.Name = "txt_userid_app"
        Me.txt_userid_app.Size = New System.Drawing.Size(271, 20)
        Me.txt_userid_app.TabIndex = 23
        '
        'btCAT
        '
        Me.btCAT.Location = New System.Drawing.Point(621, 10)
        Me.btCAT.Name = "btCAT"
        Me.btCAT.Size = New System.Drawing.Size(101, 23)
        Me.btCAT.TabIndex = 21
        Me.btCAT.Text = "Set Default"
        Me.btCAT.UseVisualStyleBackColor = True
        '
        'chkCAT
        '
        Me.chkCAT.AutoSize = True
        Me.chkCAT.Enabled = False
        Me.chkCAT.Location = New System.Drawing.Point(732, 12)
        Me.chkCAT.Name = "chkCAT"
        Me.chkCAT.Size = New System.Drawing.Size(105, 17)
        Me.chkCAT.TabIndex = 20
        Me.chkCAT.Tag = ""
        Me.chkCAT.Text = "Default Gateway"
        Me.chkCAT.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox7)
        Me.TabPage2.Controls.Add(Me.GroupBox8)
        Me.TabPage2.Controls.Add(Me.GroupBox10)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(851, 345)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "NETBAY"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btn_close_nb)
        Me.GroupBox7.Controls.Add(Me.DG_Detail_nb)
        Me.GroupBox7.Controls.Add(Me.btn_del_nb)
        Me.GroupBox7.Controls.Add(Me.btn_save_nb)
        Me.GroupBox7.Location = New System.Drawing.Point(6, 185)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(842, 152)
        Me.GroupBox7.TabIndex = 23
        Me.GroupBox7.TabStop = False
        '
        'btn_close_nb
        '
        Me.btn_close_nb.Location = New System.Drawing.Point(526, 119)
        Me.btn_close_nb.Name = "btn_close_nb"
        Me.btn_close_nb.Size = New System.Drawing.Size(75, 23)
        Me.btn_close_nb.TabIndex = 4
        Me.btn_close_nb.Text = "Close"
        Me.btn_close_nb.UseVisualStyleBackColor = True
        '
        'DG_Detail_nb
        '
        Me.DG_Detail_nb.AllowDrop = True
        Me.DG_Detail_nb.AllowUserToOrderColumns = True
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Detail_nb.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.DG_Detail_nb.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Detail_nb.Location = New System.Drawing.Point(101, 19)
        Me.DG_Detail_nb.Name = "DG_Detail_nb"
        Me.DG_Detail_nb.Size = New System.Drawing.Size(649, 94)
        Me.DG_Detail_nb.TabIndex = 3
        '
        'btn_del_nb
        '
        Me.btn_del_nb.Location = New System.Drawing.Point(269, 119)
        Me.btn_del_nb.Name = "btn_del_nb"
        Me.btn_del_nb.Size = New System.Drawing.Size(75, 23)
        Me.btn_del_nb.TabIndex = 2
        Me.btn_del_nb.Text = "Delete"
        Me.btn_del_nb.UseVisualStyleBackColor = True
        '
        'btn_save_nb
        '
        Me.btn_save_nb.Location = New System.Drawing.Point(398, 119)
        Me.btn_save_nb.Name = "btn_save_nb"
        Me.btn_save_nb.Size = New System.Drawing.Size(75, 23)
        Me.btn_save_nb.TabIndex = 3
        Me.btn_save_nb.Text = "Save"
        Me.btn_save_nb.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.btn_pathErrschema_nb)
        Me.GroupBox8.Controls.Add(Me.btn_pathprogram_nb)
        Me.GroupBox8.Controls.Add(Me.btn_audilog_nb)
        Me.GroupBox8.Controls.Add(Me.btn_pathrecv_nb)
        Me.GroupBox8.Controls.Add(Me.btn_pathsend_nb)
        Me.GroupBox8.Controls.Add(Me.Label24)
        Me.GroupBox8.Controls.Add(Me.Label25)
        Me.GroupBox8.Controls.Add(Me.Label26)
        Me.GroupBox8.Controls.Add(Me.Label27)
        Me.GroupBox8.Controls.Add(Me.Label28)
        Me.GroupBox8.Controls.Add(Me.txt_pathErrschema_nb)
        Me.GroupBox8.Controls.Add(Me.txt_pathprogram_nb)
        Me.GroupBox8.Controls.Add(Me.txt_audilog_nb)
        Me.GroupBox8.Controls.Add(Me.txt_pathrecv_nb)
        Me.GroupBox8.Controls.Add(Me.txt_pathsend_nb)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 47)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(842, 135)
        Me.GroupBox8.TabIndex = 22
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Program And Path For Send Receive XML"
        '
        'btn_pathErrschema_nb
        '
        Me.btn_pathErrschema_nb.Location = New System.Drawing.Point(622, 83)
        Me.btn_pathErrschema_nb.Name = "btn_pathErrschema_nb"
        Me.btn_pathErrschema_nb.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathErrschema_nb.TabIndex = 18
        Me.btn_pathErrschema_nb.Text = "..."
        Me.btn_pathErrschema_nb.UseVisualStyleBackColor = True
        '
        'btn_pathprogram_nb
        '
        Me.btn_pathprogram_nb.Location = New System.Drawing.Point(622, 61)
        Me.btn_pathprogram_nb.Name = "btn_pathprogram_nb"
        Me.btn_pathprogram_nb.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathprogram_nb.TabIndex = 17
        Me.btn_pathprogram_nb.Text = "..."
        Me.btn_pathprogram_nb.UseVisualStyleBackColor = True
        '
        'btn_audilog_nb
        '
        Me.btn_audilog_nb.Location = New System.Drawing.Point(623, 105)
        Me.btn_audilog_nb.Name = "btn_audilog_nb"
        Me.btn_audilog_nb.Size = New System.Drawing.Size(28, 23)
        Me.btn_audilog_nb.TabIndex = 16
        Me.btn_audilog_nb.Text = "..."
        Me.btn_audilog_nb.UseVisualStyleBackColor = True
        '
        'btn_pathrecv_nb
        '
        Me.btn_pathrecv_nb.Location = New System.Drawing.Point(621, 39)
        Me.btn_pathrecv_nb.Name = "btn_pathrecv_nb"
        Me.btn_pathrecv_nb.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathrecv_nb.TabIndex = 15
        Me.btn_pathrecv_nb.Text = "..."
        Me.btn_pathrecv_nb.UseVisualStyleBackColor = True
        '
        'btn_pathsend_nb
        '
        Me.btn_pathsend_nb.Location = New System.Drawing.Point(621, 17)
        Me.btn_pathsend_nb.Name = "btn_pathsend_nb"
        Me.btn_pathsend_nb.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathsend_nb.TabIndex = 14
        Me.btn_pathsend_nb.Text = "..."
        Me.btn_pathsend_nb.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(11, 88)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(151, 13)
        Me.Label24.TabIndex = 13
        Me.Label24.Text = "Path of Receive Error Schema"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(11, 66)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(182, 13)
        Me.Label25.TabIndex = 12
        Me.Label25.Text = "Path Program for Send Receive XML"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(10, 110)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(98, 13)
        Me.Label26.TabIndex = 11
        Me.Label26.Text = "Path of Audilog File"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(10, 44)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(128, 13)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "Path of Receive XML File"
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(10, 22)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(113, 13)
        Me.Label28.TabIndex = 9
        Me.Label28.Text = "Path of Send XML File"
        '
        'txt_pathErrschema_nb
        '
        Me.txt_pathErrschema_nb.Location = New System.Drawing.Point(198, 85)
        Me.txt_pathErrschema_nb.Name = "txt_pathErrschema_nb"
        Me.txt_pathErrschema_nb.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathErrschema_nb.TabIndex = 4
        '
        'txt_pathprogram_nb
        '
        Me.txt_pathprogram_nb.Location = New System.Drawing.Point(198, 63)
        Me.txt_pathprogram_nb.Name = "txt_pathprogram_nb"
        Me.txt_pathprogram_nb.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathprogram_nb.TabIndex = 3
        '
        'txt_audilog_nb
        '
        Me.txt_audilog_nb.Location = New System.Drawing.Point(198, 107)
        Me.txt_audilog_nb.Name = "txt_audilog_nb"
        Me.txt_audilog_nb.Size = New System.Drawing.Size(419, 20)
        Me.txt_audilog_nb.TabIndex = 2
        '
        'txt_pathrecv_nb
        '
        Me.txt_pathrecv_nb.Location = New System.Drawing.Point(198, 41)
        Me.txt_pathrecv_nb.Name = "txt_pathrecv_nb"
        Me.txt_pathrecv_nb.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathrecv_nb.TabIndex = 1
        '
        'txt_pathsend_nb
        '
        Me.txt_pathsend_nb.Location = New System.Drawing.Point(198, 19)
        Me.txt_pathsend_nb.Name = "txt_pathsend_nb"
        Me.txt_pathsend_nb.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathsend_nb.TabIndex = 0
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.btNB)
        Me.GroupBox10.Controls.Add(Me.Label60)
        Me.GroupBox10.Controls.Add(Me.txt_userid_nb_app)
        Me.GroupBox10.Controls.Add(Me.chkNB)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(842, 39)
        Me.GroupBox10.TabIndex = 20
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "XML USER ID"
        '
        'btNB
        '
        Me.btNB.Location = New System.Drawing.Point(621, 10)
        Me.btNB.Name = "btNB"
        Me.btNB.Size = New System.Drawing.Size(101, 23)
        Me.btNB.TabIndex = 19
        Me.btNB.Text = "Set Default"
        Me.btNB.UseVisualStyleBackColor = True
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(95, 16)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(98, 13)
        Me.Label60.TabIndex = 24
        Me.Label60.Text = "Applicant USER ID"
        '
        'txt_userid_nb_app
        '
        Me.txt_userid_nb_app.Location = New System.Drawing.Point(198, 13)
        Me.txt_userid_nb_app.MaxLength = 35
        Me.txt_userid_nb_app.Name = "txt_userid_nb_app"
        Me.txt_userid_nb_app.Size = New System.Drawing.Size(253, 20)
        Me.txt_userid_nb_app.TabIndex = 25
        '
        'chkNB
        '
        Me.chkNB.AutoSize = True
        Me.chkNB.Enabled = False
        Me.chkNB.Location = New System.Drawing.Point(728, 13)
        Me.chkNB.Name = "chkNB"
        Me.chkNB.Size = New System.Drawing.Size(105, 17)
        Me.chkNB.TabIndex = 13
        Me.chkNB.Tag = ""
        Me.chkNB.Text = "Default Gateway"
        Me.chkNB.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox12)
        Me.TabPage3.Controls.Add(Me.GroupBox13)
        Me.TabPage3.Controls.Add(Me.GroupBox15)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(851, 345)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "TRADESIAM"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.btn_close_ts)
        Me.GroupBox12.Controls.Add(Me.DG_Detail_ts)
        Me.GroupBox12.Controls.Add(Me.btn_del_ts)
        Me.GroupBox12.Controls.Add(Me.btn_save_ts)
        Me.GroupBox12.Location = New System.Drawing.Point(6, 186)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(841, 153)
        Me.GroupBox12.TabIndex = 23
        Me.GroupBox12.TabStop = False
        '
        'btn_close_ts
        '
        Me.btn_close_ts.Location = New System.Drawing.Point(554, 118)
        Me.btn_close_ts.Name = "btn_close_ts"
        Me.btn_close_ts.Size = New System.Drawing.Size(75, 23)
        Me.btn_close_ts.TabIndex = 4
        Me.btn_close_ts.Text = "Close"
        Me.btn_close_ts.UseVisualStyleBackColor = True
        '
        'DG_Detail_ts
        '
        Me.DG_Detail_ts.AllowDrop = True
        Me.DG_Detail_ts.AllowUserToOrderColumns = True
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Detail_ts.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.DG_Detail_ts.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Detail_ts.Location = New System.Drawing.Point(92, 15)
        Me.DG_Detail_ts.Name = "DG_Detail_ts"
        Me.DG_Detail_ts.Size = New System.Drawing.Size(649, 97)
        Me.DG_Detail_ts.TabIndex = 3
        '
        'btn_del_ts
        '
        Me.btn_del_ts.Location = New System.Drawing.Point(228, 119)
        Me.btn_del_ts.Name = "btn_del_ts"
        Me.btn_del_ts.Size = New System.Drawing.Size(75, 23)
        Me.btn_del_ts.TabIndex = 2
        Me.btn_del_ts.Text = "Delete"
        Me.btn_del_ts.UseVisualStyleBackColor = True
        '
        'btn_save_ts
        '
        Me.btn_save_ts.Location = New System.Drawing.Point(392, 118)
        Me.btn_save_ts.Name = "btn_save_ts"
        Me.btn_save_ts.Size = New System.Drawing.Size(75, 23)
        Me.btn_save_ts.TabIndex = 3
        Me.btn_save_ts.Text = "Save"
        Me.btn_save_ts.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.btn_pathErrschema_ts)
        Me.GroupBox13.Controls.Add(Me.btn_pathprogram_ts)
        Me.GroupBox13.Controls.Add(Me.btn_audilog_ts)
        Me.GroupBox13.Controls.Add(Me.btn_pathrecv_ts)
        Me.GroupBox13.Controls.Add(Me.btn_pathsend_ts)
        Me.GroupBox13.Controls.Add(Me.Label44)
        Me.GroupBox13.Controls.Add(Me.Label45)
        Me.GroupBox13.Controls.Add(Me.Label54)
        Me.GroupBox13.Controls.Add(Me.Label55)
        Me.GroupBox13.Controls.Add(Me.Label56)
        Me.GroupBox13.Controls.Add(Me.txt_pathErrschema_ts)
        Me.GroupBox13.Controls.Add(Me.txt_pathprogram_ts)
        Me.GroupBox13.Controls.Add(Me.txt_audilog_ts)
        Me.GroupBox13.Controls.Add(Me.txt_pathrecv_ts)
        Me.GroupBox13.Controls.Add(Me.txt_pathsend_ts)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 47)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(842, 137)
        Me.GroupBox13.TabIndex = 22
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Program And Path For Send Receive XML"
        '
        'btn_pathErrschema_ts
        '
        Me.btn_pathErrschema_ts.Location = New System.Drawing.Point(624, 83)
        Me.btn_pathErrschema_ts.Name = "btn_pathErrschema_ts"
        Me.btn_pathErrschema_ts.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathErrschema_ts.TabIndex = 18
        Me.btn_pathErrschema_ts.Text = "..."
        Me.btn_pathErrschema_ts.UseVisualStyleBackColor = True
        '
        'btn_pathprogram_ts
        '
        Me.btn_pathprogram_ts.Location = New System.Drawing.Point(624, 61)
        Me.btn_pathprogram_ts.Name = "btn_pathprogram_ts"
        Me.btn_pathprogram_ts.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathprogram_ts.TabIndex = 17
        Me.btn_pathprogram_ts.Text = "..."
        Me.btn_pathprogram_ts.UseVisualStyleBackColor = True
        '
        'btn_audilog_ts
        '
        Me.btn_audilog_ts.Location = New System.Drawing.Point(624, 105)
        Me.btn_audilog_ts.Name = "btn_audilog_ts"
        Me.btn_audilog_ts.Size = New System.Drawing.Size(28, 23)
        Me.btn_audilog_ts.TabIndex = 16
        Me.btn_audilog_ts.Text = "..."
        Me.btn_audilog_ts.UseVisualStyleBackColor = True
        '
        'btn_pathrecv_ts
        '
        Me.btn_pathrecv_ts.Location = New System.Drawing.Point(624, 39)
        Me.btn_pathrecv_ts.Name = "btn_pathrecv_ts"
        Me.btn_pathrecv_ts.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathrecv_ts.TabIndex = 15
        Me.btn_pathrecv_ts.Text = "..."
        Me.btn_pathrecv_ts.UseVisualStyleBackColor = True
        '
        'btn_pathsend_ts
        '
        Me.btn_pathsend_ts.Location = New System.Drawing.Point(624, 17)
        Me.btn_pathsend_ts.Name = "btn_pathsend_ts"
        Me.btn_pathsend_ts.Size = New System.Drawing.Size(28, 23)
        Me.btn_pathsend_ts.TabIndex = 14
        Me.btn_pathsend_ts.Text = "..."
        Me.btn_pathsend_ts.UseVisualStyleBackColor = True
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(11, 88)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(151, 13)
        Me.Label44.TabIndex = 13
        Me.Label44.Text = "Path of Receive Error Schema"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(11, 66)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(182, 13)
        Me.Label45.TabIndex = 12
        Me.Label45.Text = "Path Program for Send Receive XML"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(11, 110)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(98, 13)
        Me.Label54.TabIndex = 11
        Me.Label54.Text = "Path of Audilog File"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(10, 44)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(128, 13)
        Me.Label55.TabIndex = 10
        Me.Label55.Text = "Path of Receive XML File"
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(10, 22)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(113, 13)
        Me.Label56.TabIndex = 9
        Me.Label56.Text = "Path of Send XML File"
        '
        'txt_pathErrschema_ts
        '
        Me.txt_pathErrschema_ts.Location = New System.Drawing.Point(199, 85)
        Me.txt_pathErrschema_ts.Name = "txt_pathErrschema_ts"
        Me.txt_pathErrschema_ts.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathErrschema_ts.TabIndex = 4
        '
        'txt_pathprogram_ts
        '
        Me.txt_pathprogram_ts.Location = New System.Drawing.Point(199, 63)
        Me.txt_pathprogram_ts.Name = "txt_pathprogram_ts"
        Me.txt_pathprogram_ts.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathprogram_ts.TabIndex = 3
        '
        'txt_audilog_ts
        '
        Me.txt_audilog_ts.Location = New System.Drawing.Point(199, 107)
        Me.txt_audilog_ts.Name = "txt_audilog_ts"
        Me.txt_audilog_ts.Size = New System.Drawing.Size(419, 20)
        Me.txt_audilog_ts.TabIndex = 2
        '
        'txt_pathrecv_ts
        '
        Me.txt_pathrecv_ts.Location = New System.Drawing.Point(199, 41)
        Me.txt_pathrecv_ts.Name = "txt_pathrecv_ts"
        Me.txt_pathrecv_ts.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathrecv_ts.TabIndex = 1
        '
        'txt_pathsend_ts
        '
        Me.txt_pathsend_ts.Location = New System.Drawing.Point(199, 19)
        Me.txt_pathsend_ts.Name = "txt_pathsend_ts"
        Me.txt_pathsend_ts.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathsend_ts.TabIndex = 0
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.btTS)
        Me.GroupBox15.Controls.Add(Me.Label63)
        Me.GroupBox15.Controls.Add(Me.txt_userid_ts_app)
        Me.GroupBox15.Controls.Add(Me.chkTS)
        Me.GroupBox15.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(842, 39)
        Me.GroupBox15.TabIndex = 20
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "XML USER ID"
        '
        'btTS
        '
        Me.btTS.Location = New System.Drawing.Point(624, 10)
        Me.btTS.Name = "btTS"
        Me.btTS.Size = New System.Drawing.Size(101, 23)
        Me.btTS.TabIndex = 23
        Me.btTS.Text = "Set Default"
        Me.btTS.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(95, 18)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(98, 13)
        Me.Label63.TabIndex = 26
        Me.Label63.Text = "Applicant USER ID"
        '
        'txt_userid_ts_app
        '
        Me.txt_userid_ts_app.Location = New System.Drawing.Point(199, 13)
        Me.txt_userid_ts_app.MaxLength = 35
        Me.txt_userid_ts_app.Name = "txt_userid_ts_app"
        Me.txt_userid_ts_app.Size = New System.Drawing.Size(253, 20)
        Me.txt_userid_ts_app.TabIndex = 27
        '
        'chkTS
        '
        Me.chkTS.AutoSize = True
        Me.chkTS.Enabled = False
        Me.chkTS.Location = New System.Drawing.Point(731, 14)
        Me.chkTS.Name = "chkTS"
        Me.chkTS.Size = New System.Drawing.Size(105, 17)
        Me.chkTS.TabIndex = 22
        Me.chkTS.Tag = ""
        Me.chkTS.Text = "Default Gateway"
        Me.chkTS.UseVisualStyleBackColor = True
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(825, 196)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(28, 23)
        Me.Button3.TabIndex = 1233
        Me.Button3.Text = "..."
        Me.Button3.UseVisualStyleBackColor = True
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(432, 201)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(81, 13)
        Me.Label59.TabIndex = 1232
        Me.Label59.Text = "XML TGDS File"
        '
        'txTGDS
        '
        Me.txTGDS.Location = New System.Drawing.Point(517, 197)
        Me.txTGDS.Name = "txTGDS"
        Me.txTGDS.Size = New System.Drawing.Size(302, 20)
        Me.txTGDS.TabIndex = 1231
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(391, 197)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(28, 23)
        Me.Button2.TabIndex = 1230
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(17, 202)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(83, 13)
        Me.Label58.TabIndex = 1229
        Me.Label58.Text = "XML TSHIP File"
        '
        'txTSHIP
        '
        Me.txTSHIP.Location = New System.Drawing.Point(100, 198)
        Me.txTSHIP.Name = "txTSHIP"
        Me.txTSHIP.Size = New System.Drawing.Size(289, 20)
        Me.txTSHIP.TabIndex = 1228
        '
        'gbBroker
        '
        Me.gbBroker.Controls.Add(Me.Button4)
        Me.gbBroker.Controls.Add(Me.Label12)
        Me.gbBroker.Controls.Add(Me.txBrokerName)
        Me.gbBroker.Controls.Add(Me.Label7)
        Me.gbBroker.Controls.Add(Me.Label6)
        Me.gbBroker.Controls.Add(Me.txBrokerbranch)
        Me.gbBroker.Controls.Add(Me.txBrokerno)
        Me.gbBroker.Location = New System.Drawing.Point(12, 137)
        Me.gbBroker.Name = "gbBroker"
        Me.gbBroker.Size = New System.Drawing.Size(846, 59)
        Me.gbBroker.TabIndex = 1234
        Me.gbBroker.TabStop = False
        Me.gbBroker.Text = "Broker Profile"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(766, 14)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(74, 43)
        Me.Button4.TabIndex = 1235
        Me.Button4.Text = "Applicant List"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(48, 39)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 1230
        Me.Label12.Text = "Broker Name "
        '
        'txBrokerName
        '
        Me.txBrokerName.Location = New System.Drawing.Point(135, 36)
        Me.txBrokerName.MaxLength = 70
        Me.txBrokerName.Name = "txBrokerName"
        Me.txBrokerName.Size = New System.Drawing.Size(625, 20)
        Me.txBrokerName.TabIndex = 1229
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label7.Location = New System.Drawing.Point(459, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(88, 13)
        Me.Label7.TabIndex = 1228
        Me.Label7.Text = "Broker Branch"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(44, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 13)
        Me.Label6.TabIndex = 1227
        Me.Label6.Text = "Broker Tax No"
        '
        'txBrokerbranch
        '
        Me.txBrokerbranch.Location = New System.Drawing.Point(550, 14)
        Me.txBrokerbranch.MaxLength = 6
        Me.txBrokerbranch.Name = "txBrokerbranch"
        Me.txBrokerbranch.Size = New System.Drawing.Size(210, 20)
        Me.txBrokerbranch.TabIndex = 1226
        '
        'txBrokerno
        '
        Me.txBrokerno.Location = New System.Drawing.Point(135, 14)
        Me.txBrokerno.MaxLength = 17
        Me.txBrokerno.Name = "txBrokerno"
        Me.txBrokerno.Size = New System.Drawing.Size(283, 20)
        Me.txBrokerno.TabIndex = 1225
        '
        'chkBroker
        '
        Me.chkBroker.AutoSize = True
        Me.chkBroker.BackColor = System.Drawing.SystemColors.Control
        Me.chkBroker.Location = New System.Drawing.Point(20, 136)
        Me.chkBroker.Name = "chkBroker"
        Me.chkBroker.Size = New System.Drawing.Size(89, 17)
        Me.chkBroker.TabIndex = 1224
        Me.chkBroker.Text = "Broker Profile"
        Me.chkBroker.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(391, 223)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(28, 23)
        Me.Button5.TabIndex = 1237
        Me.Button5.Text = "..."
        Me.Button5.UseVisualStyleBackColor = True
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(12, 227)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(84, 13)
        Me.Label19.TabIndex = 1236
        Me.Label19.Text = "XML Cancel File"
        '
        'txCancel
        '
        Me.txCancel.Location = New System.Drawing.Point(100, 224)
        Me.txCancel.Name = "txCancel"
        Me.txCancel.Size = New System.Drawing.Size(289, 20)
        Me.txCancel.TabIndex = 1235
        '
        'Companyconfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(883, 618)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txCancel)
        Me.Controls.Add(Me.chkApplicant)
        Me.Controls.Add(Me.chkBroker)
        Me.Controls.Add(Me.gbApplicant)
        Me.Controls.Add(Me.gbBroker)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Label59)
        Me.Controls.Add(Me.txTGDS)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Label58)
        Me.Controls.Add(Me.txTSHIP)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Companyconfig"
        Me.ShowIcon = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transhipment  Applicant ProFile"
        Me.TopMost = True
        Me.gbApplicant.ResumeLayout(False)
        Me.gbApplicant.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.DG_Detail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.DG_Detail_nb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.DG_Detail_ts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.gbBroker.ResumeLayout(False)
        Me.gbBroker.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
