Partial Class Profileconfig
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Profileconfig))
        Me.FBDFile = New System.Windows.Forms.FolderBrowserDialog
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.btn_close = New System.Windows.Forms.Button
        Me.DG_Detail = New Cls_EntryGrid
        Me.btn_del = New System.Windows.Forms.Button
        Me.btn_save = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.rbAudiFile = New System.Windows.Forms.RadioButton
        Me.txPort = New System.Windows.Forms.TextBox
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.txPass = New System.Windows.Forms.TextBox
        Me.txUser = New System.Windows.Forms.TextBox
        Me.txDB = New System.Windows.Forms.TextBox
        Me.txServer = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label53 = New System.Windows.Forms.Label
        Me.rbAudiDB = New System.Windows.Forms.RadioButton
        Me.btn_pathErrschema = New System.Windows.Forms.Button
        Me.btn_pathprogram = New System.Windows.Forms.Button
        Me.btn_audilog = New System.Windows.Forms.Button
        Me.btn_pathrecv = New System.Windows.Forms.Button
        Me.btn_pathsend = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_pathErrschema = New System.Windows.Forms.TextBox
        Me.txt_pathprogram = New System.Windows.Forms.TextBox
        Me.txt_audilog = New System.Windows.Forms.TextBox
        Me.txt_pathrecv = New System.Windows.Forms.TextBox
        Me.txt_pathsend = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txShipCode = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.btCAT = New System.Windows.Forms.Button
        Me.txCAROOM = New System.Windows.Forms.TextBox
        Me.txt_address = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txt_tax = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbCompany = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label57 = New System.Windows.Forms.Label
        Me.txt_userid_app = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_userid = New System.Windows.Forms.TextBox
        Me.chkCAT = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.btn_close_nb = New System.Windows.Forms.Button
        Me.DG_Detail_nb = New Cls_EntryGrid
        Me.btn_del_nb = New System.Windows.Forms.Button
        Me.btn_save_nb = New System.Windows.Forms.Button
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.rbAudiFile_nb = New System.Windows.Forms.RadioButton
        Me.txPort_nb = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.txPass_nb = New System.Windows.Forms.TextBox
        Me.txUser_nb = New System.Windows.Forms.TextBox
        Me.txDB_nb = New System.Windows.Forms.TextBox
        Me.txServer_nb = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label47 = New System.Windows.Forms.Label
        Me.rbAudiDB_nb = New System.Windows.Forms.RadioButton
        Me.btn_pathErrschema_nb = New System.Windows.Forms.Button
        Me.btn_pathprogram_nb = New System.Windows.Forms.Button
        Me.btn_audilog_nb = New System.Windows.Forms.Button
        Me.btn_pathrecv_nb = New System.Windows.Forms.Button
        Me.btn_pathsend_nb = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.txt_pathErrschema_nb = New System.Windows.Forms.TextBox
        Me.txt_pathprogram_nb = New System.Windows.Forms.TextBox
        Me.txt_audilog_nb = New System.Windows.Forms.TextBox
        Me.txt_pathrecv_nb = New System.Windows.Forms.TextBox
        Me.txt_pathsend_nb = New System.Windows.Forms.TextBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.btNB = New System.Windows.Forms.Button
        Me.txShipCode_nb = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.TextBox13 = New System.Windows.Forms.TextBox
        Me.txt_address_nb = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txt_tax_nb = New System.Windows.Forms.TextBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.cbCompany_nb = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.txt_userid_nb_app = New System.Windows.Forms.TextBox
        Me.chkNB = New System.Windows.Forms.CheckBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txt_userid_nb = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.btn_close_ts = New System.Windows.Forms.Button
        Me.DG_Detail_ts = New Cls_EntryGrid
        Me.btn_del_ts = New System.Windows.Forms.Button
        Me.btn_save_ts = New System.Windows.Forms.Button
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.txPort_ts = New System.Windows.Forms.TextBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txPass_ts = New System.Windows.Forms.TextBox
        Me.txUser_ts = New System.Windows.Forms.TextBox
        Me.txDB_ts = New System.Windows.Forms.TextBox
        Me.txServer_ts = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.rbAudiDB_ts = New System.Windows.Forms.RadioButton
        Me.rbAudiFile_ts = New System.Windows.Forms.RadioButton
        Me.btn_pathErrschema_ts = New System.Windows.Forms.Button
        Me.btn_pathprogram_ts = New System.Windows.Forms.Button
        Me.btn_audilog_ts = New System.Windows.Forms.Button
        Me.btn_pathrecv_ts = New System.Windows.Forms.Button
        Me.btn_pathsend_ts = New System.Windows.Forms.Button
        Me.Label36 = New System.Windows.Forms.Label
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label38 = New System.Windows.Forms.Label
        Me.Label39 = New System.Windows.Forms.Label
        Me.Label40 = New System.Windows.Forms.Label
        Me.txt_pathErrschema_ts = New System.Windows.Forms.TextBox
        Me.txt_pathprogram_ts = New System.Windows.Forms.TextBox
        Me.txt_audilog_ts = New System.Windows.Forms.TextBox
        Me.txt_pathrecv_ts = New System.Windows.Forms.TextBox
        Me.txt_pathsend_ts = New System.Windows.Forms.TextBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.btTS = New System.Windows.Forms.Button
        Me.txShipCode_ts = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.TextBox27 = New System.Windows.Forms.TextBox
        Me.txt_address_ts = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.txt_tax_ts = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.cbCompany_ts = New System.Windows.Forms.ComboBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.Label61 = New System.Windows.Forms.Label
        Me.txt_userid_ts_app = New System.Windows.Forms.TextBox
        Me.chkTS = New System.Windows.Forms.CheckBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.txt_userid_ts = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label59 = New System.Windows.Forms.Label
        Me.txTGDS = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label58 = New System.Windows.Forms.Label
        Me.txTSHIP = New System.Windows.Forms.TextBox
        Me.btRMman = New System.Windows.Forms.Button
        Me.Label56 = New System.Windows.Forms.Label
        Me.txRMMAN = New System.Windows.Forms.TextBox
        Me.btXML = New System.Windows.Forms.Button
        Me.btEDI = New System.Windows.Forms.Button
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label55 = New System.Windows.Forms.Label
        Me.txXML = New System.Windows.Forms.TextBox
        Me.txEDI = New System.Windows.Forms.TextBox
        Me.btCanman = New System.Windows.Forms.Button
        Me.btClis = New System.Windows.Forms.Button
        Me.btMman = New System.Windows.Forms.Button
        Me.btSaoman = New System.Windows.Forms.Button
        Me.btCusrep = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.txCANMAN = New System.Windows.Forms.TextBox
        Me.txCLIS = New System.Windows.Forms.TextBox
        Me.txMMAN = New System.Windows.Forms.TextBox
        Me.txSAOMAN = New System.Windows.Forms.TextBox
        Me.txCUSREP = New System.Windows.Forms.TextBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.DG_Detail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        CType(Me.DG_Detail_nb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        CType(Me.DG_Detail_ts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(27, 128)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(859, 507)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox5)
        Me.TabPage1.Controls.Add(Me.GroupBox4)
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(851, 481)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "CAT"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btn_close)
        Me.GroupBox5.Controls.Add(Me.DG_Detail)
        Me.GroupBox5.Controls.Add(Me.btn_del)
        Me.GroupBox5.Controls.Add(Me.btn_save)
        Me.GroupBox5.Location = New System.Drawing.Point(6, 293)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(839, 185)
        Me.GroupBox5.TabIndex = 23
        Me.GroupBox5.TabStop = False
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(509, 159)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 23)
        Me.btn_close.TabIndex = 4
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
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
        Me.DG_Detail.Location = New System.Drawing.Point(97, 9)
        Me.DG_Detail.Name = "DG_Detail"
        Me.DG_Detail.Size = New System.Drawing.Size(649, 144)
        Me.DG_Detail.TabIndex = 3
        '
        'btn_del
        '
        Me.btn_del.Location = New System.Drawing.Point(252, 159)
        Me.btn_del.Name = "btn_del"
        Me.btn_del.Size = New System.Drawing.Size(75, 23)
        Me.btn_del.TabIndex = 2
        Me.btn_del.Text = "Delete"
        Me.btn_del.UseVisualStyleBackColor = True
        '
        'btn_save
        '
        Me.btn_save.Location = New System.Drawing.Point(381, 159)
        Me.btn_save.Name = "btn_save"
        Me.btn_save.Size = New System.Drawing.Size(75, 23)
        Me.btn_save.TabIndex = 3
        Me.btn_save.Text = "Save"
        Me.btn_save.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.rbAudiFile)
        Me.GroupBox4.Controls.Add(Me.txPort)
        Me.GroupBox4.Controls.Add(Me.Label48)
        Me.GroupBox4.Controls.Add(Me.Label49)
        Me.GroupBox4.Controls.Add(Me.Label50)
        Me.GroupBox4.Controls.Add(Me.txPass)
        Me.GroupBox4.Controls.Add(Me.txUser)
        Me.GroupBox4.Controls.Add(Me.txDB)
        Me.GroupBox4.Controls.Add(Me.txServer)
        Me.GroupBox4.Controls.Add(Me.Label51)
        Me.GroupBox4.Controls.Add(Me.Label52)
        Me.GroupBox4.Controls.Add(Me.Label53)
        Me.GroupBox4.Controls.Add(Me.rbAudiDB)
        Me.GroupBox4.Controls.Add(Me.btn_pathErrschema)
        Me.GroupBox4.Controls.Add(Me.btn_pathprogram)
        Me.GroupBox4.Controls.Add(Me.btn_audilog)
        Me.GroupBox4.Controls.Add(Me.btn_pathrecv)
        Me.GroupBox4.Controls.Add(Me.btn_pathsend)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.Label5)
        Me.GroupBox4.Controls.Add(Me.Label4)
        Me.GroupBox4.Controls.Add(Me.txt_pathErrschema)
        Me.GroupBox4.Controls.Add(Me.txt_pathprogram)
        Me.GroupBox4.Controls.Add(Me.txt_audilog)
        Me.GroupBox4.Controls.Add(Me.txt_pathrecv)
        Me.GroupBox4.Controls.Add(Me.txt_pathsend)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 111)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(839, 182)
        Me.GroupBox4.TabIndex = 22
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Program And Path For Send Receive XML"
        '
        'rbAudiFile
        '
        Me.rbAudiFile.AutoSize = True
        Me.rbAudiFile.Checked = True
        Me.rbAudiFile.Location = New System.Drawing.Point(4, 115)
        Me.rbAudiFile.Name = "rbAudiFile"
        Me.rbAudiFile.Size = New System.Drawing.Size(14, 13)
        Me.rbAudiFile.TabIndex = 43
        Me.rbAudiFile.TabStop = True
        Me.rbAudiFile.UseVisualStyleBackColor = True
        '
        'txPort
        '
        Me.txPort.Location = New System.Drawing.Point(713, 131)
        Me.txPort.Name = "txPort"
        Me.txPort.Size = New System.Drawing.Size(79, 20)
        Me.txPort.TabIndex = 42
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Location = New System.Drawing.Point(681, 134)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(26, 13)
        Me.Label48.TabIndex = 41
        Me.Label48.Text = "Port"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Location = New System.Drawing.Point(451, 156)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(53, 13)
        Me.Label49.TabIndex = 40
        Me.Label49.Text = "Password"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Location = New System.Drawing.Point(161, 156)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(29, 13)
        Me.Label50.TabIndex = 39
        Me.Label50.Text = "User"
        '
        'txPass
        '
        Me.txPass.Location = New System.Drawing.Point(509, 153)
        Me.txPass.Name = "txPass"
        Me.txPass.Size = New System.Drawing.Size(282, 20)
        Me.txPass.TabIndex = 38
        '
        'txUser
        '
        Me.txUser.Location = New System.Drawing.Point(196, 153)
        Me.txUser.Name = "txUser"
        Me.txUser.Size = New System.Drawing.Size(249, 20)
        Me.txUser.TabIndex = 37
        '
        'txDB
        '
        Me.txDB.Location = New System.Drawing.Point(510, 131)
        Me.txDB.Name = "txDB"
        Me.txDB.Size = New System.Drawing.Size(165, 20)
        Me.txDB.TabIndex = 36
        '
        'txServer
        '
        Me.txServer.Location = New System.Drawing.Point(196, 131)
        Me.txServer.Name = "txServer"
        Me.txServer.Size = New System.Drawing.Size(249, 20)
        Me.txServer.TabIndex = 35
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.Location = New System.Drawing.Point(451, 134)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(53, 13)
        Me.Label51.TabIndex = 34
        Me.Label51.Text = "DB Name"
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Location = New System.Drawing.Point(153, 134)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(38, 13)
        Me.Label52.TabIndex = 31
        Me.Label52.Text = "Server"
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Location = New System.Drawing.Point(17, 134)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(103, 13)
        Me.Label53.TabIndex = 33
        Me.Label53.Text = "Database of Audilog"
        '
        'rbAudiDB
        '
        Me.rbAudiDB.AutoSize = True
        Me.rbAudiDB.Location = New System.Drawing.Point(4, 134)
        Me.rbAudiDB.Name = "rbAudiDB"
        Me.rbAudiDB.Size = New System.Drawing.Size(14, 13)
        Me.rbAudiDB.TabIndex = 32
        Me.rbAudiDB.UseVisualStyleBackColor = True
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
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 88)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(151, 13)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "Path of Receive Error Schema"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 66)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(182, 13)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "Path Program for Send Receive XML"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(17, 114)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(98, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Path of Audilog File"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(10, 44)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(128, 13)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "Path of Receive XML File"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 13)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "Path of Send XML File"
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
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txShipCode)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.btCAT)
        Me.GroupBox2.Controls.Add(Me.txCAROOM)
        Me.GroupBox2.Controls.Add(Me.txt_address)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txt_tax)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.cbCompany)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 46)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(839, 63)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "PROFILE"
        '
        'txShipCode
        '
        Me.txShipCode.Location = New System.Drawing.Point(322, 31)
        Me.txShipCode.Name = "txShipCode"
        Me.txShipCode.Size = New System.Drawing.Size(16, 20)
        Me.txShipCode.TabIndex = 13
        Me.txShipCode.Visible = False
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(388, 40)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(95, 13)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "Crypto Mate Room"
        Me.Label9.Visible = False
        '
        'btCAT
        '
        Me.btCAT.Location = New System.Drawing.Point(732, 12)
        Me.btCAT.Name = "btCAT"
        Me.btCAT.Size = New System.Drawing.Size(101, 23)
        Me.btCAT.TabIndex = 21
        Me.btCAT.Text = "Set Default"
        Me.btCAT.UseVisualStyleBackColor = True
        '
        'txCAROOM
        '
        Me.txCAROOM.Location = New System.Drawing.Point(485, 37)
        Me.txCAROOM.Name = "txCAROOM"
        Me.txCAROOM.Size = New System.Drawing.Size(16, 20)
        Me.txCAROOM.TabIndex = 8
        Me.txCAROOM.Visible = False
        '
        'txt_address
        '
        Me.txt_address.Location = New System.Drawing.Point(334, 37)
        Me.txt_address.Name = "txt_address"
        Me.txt_address.Size = New System.Drawing.Size(499, 20)
        Me.txt_address.TabIndex = 10
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(283, 40)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(45, 13)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "Address"
        '
        'txt_tax
        '
        Me.txt_tax.Location = New System.Drawing.Point(97, 37)
        Me.txt_tax.Name = "txt_tax"
        Me.txt_tax.ReadOnly = True
        Me.txt_tax.Size = New System.Drawing.Size(185, 20)
        Me.txt_tax.TabIndex = 11
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(3, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(89, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Company Tax No"
        '
        'cbCompany
        '
        Me.cbCompany.FormattingEnabled = True
        Me.cbCompany.Location = New System.Drawing.Point(97, 12)
        Me.cbCompany.Name = "cbCompany"
        Me.cbCompany.Size = New System.Drawing.Size(552, 21)
        Me.cbCompany.TabIndex = 9
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(35, 15)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Company"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label57)
        Me.GroupBox1.Controls.Add(Me.txt_userid_app)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txt_userid)
        Me.GroupBox1.Controls.Add(Me.chkCAT)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(839, 39)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "XML USER ID"
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Location = New System.Drawing.Point(332, 12)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(98, 13)
        Me.Label57.TabIndex = 22
        Me.Label57.Text = "Applicant USER ID"
        Me.Label57.Visible = False
        '
        'txt_userid_app
        '
        Me.txt_userid_app.Location = New System.Drawing.Point(436, 12)
        Me.txt_userid_app.MaxLength = 35
        Me.txt_userid_app.Name = "txt_userid_app"
        Me.txt_userid_app.Size = New System.Drawing.Size(271, 20)
        Me.txt_userid_app.TabIndex = 23
        Me.txt_userid_app.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "XML USER ID"
        '
        'txt_userid
        '
        Me.txt_userid.Location = New System.Drawing.Point(97, 12)
        Me.txt_userid.MaxLength = 35
        Me.txt_userid.Name = "txt_userid"
        Me.txt_userid.Size = New System.Drawing.Size(333, 20)
        Me.txt_userid.TabIndex = 7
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
        Me.TabPage2.Controls.Add(Me.GroupBox9)
        Me.TabPage2.Controls.Add(Me.GroupBox10)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(851, 481)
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
        Me.GroupBox7.Location = New System.Drawing.Point(6, 296)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(842, 183)
        Me.GroupBox7.TabIndex = 23
        Me.GroupBox7.TabStop = False
        '
        'btn_close_nb
        '
        Me.btn_close_nb.Location = New System.Drawing.Point(525, 156)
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
        Me.DG_Detail_nb.Location = New System.Drawing.Point(97, 9)
        Me.DG_Detail_nb.Name = "DG_Detail_nb"
        Me.DG_Detail_nb.Size = New System.Drawing.Size(649, 140)
        Me.DG_Detail_nb.TabIndex = 3
        '
        'btn_del_nb
        '
        Me.btn_del_nb.Location = New System.Drawing.Point(268, 156)
        Me.btn_del_nb.Name = "btn_del_nb"
        Me.btn_del_nb.Size = New System.Drawing.Size(75, 23)
        Me.btn_del_nb.TabIndex = 2
        Me.btn_del_nb.Text = "Delete"
        Me.btn_del_nb.UseVisualStyleBackColor = True
        '
        'btn_save_nb
        '
        Me.btn_save_nb.Location = New System.Drawing.Point(397, 156)
        Me.btn_save_nb.Name = "btn_save_nb"
        Me.btn_save_nb.Size = New System.Drawing.Size(75, 23)
        Me.btn_save_nb.TabIndex = 3
        Me.btn_save_nb.Text = "Save"
        Me.btn_save_nb.UseVisualStyleBackColor = True
        '
        'GroupBox8
        '
        Me.GroupBox8.Controls.Add(Me.rbAudiFile_nb)
        Me.GroupBox8.Controls.Add(Me.txPort_nb)
        Me.GroupBox8.Controls.Add(Me.Label32)
        Me.GroupBox8.Controls.Add(Me.Label33)
        Me.GroupBox8.Controls.Add(Me.Label34)
        Me.GroupBox8.Controls.Add(Me.txPass_nb)
        Me.GroupBox8.Controls.Add(Me.txUser_nb)
        Me.GroupBox8.Controls.Add(Me.txDB_nb)
        Me.GroupBox8.Controls.Add(Me.txServer_nb)
        Me.GroupBox8.Controls.Add(Me.Label35)
        Me.GroupBox8.Controls.Add(Me.Label46)
        Me.GroupBox8.Controls.Add(Me.Label47)
        Me.GroupBox8.Controls.Add(Me.rbAudiDB_nb)
        Me.GroupBox8.Controls.Add(Me.btn_pathErrschema_nb)
        Me.GroupBox8.Controls.Add(Me.btn_pathprogram_nb)
        Me.GroupBox8.Controls.Add(Me.btn_audilog_nb)
        Me.GroupBox8.Controls.Add(Me.btn_pathrecv_nb)
        Me.GroupBox8.Controls.Add(Me.btn_pathsend_nb)
        Me.GroupBox8.Controls.Add(Me.Label21)
        Me.GroupBox8.Controls.Add(Me.Label22)
        Me.GroupBox8.Controls.Add(Me.Label23)
        Me.GroupBox8.Controls.Add(Me.Label24)
        Me.GroupBox8.Controls.Add(Me.Label25)
        Me.GroupBox8.Controls.Add(Me.txt_pathErrschema_nb)
        Me.GroupBox8.Controls.Add(Me.txt_pathprogram_nb)
        Me.GroupBox8.Controls.Add(Me.txt_audilog_nb)
        Me.GroupBox8.Controls.Add(Me.txt_pathrecv_nb)
        Me.GroupBox8.Controls.Add(Me.txt_pathsend_nb)
        Me.GroupBox8.Location = New System.Drawing.Point(6, 112)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(842, 182)
        Me.GroupBox8.TabIndex = 22
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Program And Path For Send Receive XML"
        '
        'rbAudiFile_nb
        '
        Me.rbAudiFile_nb.AutoSize = True
        Me.rbAudiFile_nb.Checked = True
        Me.rbAudiFile_nb.Location = New System.Drawing.Point(6, 110)
        Me.rbAudiFile_nb.Name = "rbAudiFile_nb"
        Me.rbAudiFile_nb.Size = New System.Drawing.Size(14, 13)
        Me.rbAudiFile_nb.TabIndex = 43
        Me.rbAudiFile_nb.TabStop = True
        Me.rbAudiFile_nb.UseVisualStyleBackColor = True
        '
        'txPort_nb
        '
        Me.txPort_nb.Location = New System.Drawing.Point(715, 130)
        Me.txPort_nb.Name = "txPort_nb"
        Me.txPort_nb.Size = New System.Drawing.Size(79, 20)
        Me.txPort_nb.TabIndex = 42
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Location = New System.Drawing.Point(683, 133)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(26, 13)
        Me.Label32.TabIndex = 41
        Me.Label32.Text = "Port"
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(453, 155)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(53, 13)
        Me.Label33.TabIndex = 40
        Me.Label33.Text = "Password"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Location = New System.Drawing.Point(163, 155)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(29, 13)
        Me.Label34.TabIndex = 39
        Me.Label34.Text = "User"
        '
        'txPass_nb
        '
        Me.txPass_nb.Location = New System.Drawing.Point(511, 152)
        Me.txPass_nb.Name = "txPass_nb"
        Me.txPass_nb.Size = New System.Drawing.Size(282, 20)
        Me.txPass_nb.TabIndex = 38
        '
        'txUser_nb
        '
        Me.txUser_nb.Location = New System.Drawing.Point(198, 152)
        Me.txUser_nb.Name = "txUser_nb"
        Me.txUser_nb.Size = New System.Drawing.Size(249, 20)
        Me.txUser_nb.TabIndex = 37
        '
        'txDB_nb
        '
        Me.txDB_nb.Location = New System.Drawing.Point(512, 130)
        Me.txDB_nb.Name = "txDB_nb"
        Me.txDB_nb.Size = New System.Drawing.Size(165, 20)
        Me.txDB_nb.TabIndex = 36
        '
        'txServer_nb
        '
        Me.txServer_nb.Location = New System.Drawing.Point(198, 130)
        Me.txServer_nb.Name = "txServer_nb"
        Me.txServer_nb.Size = New System.Drawing.Size(249, 20)
        Me.txServer_nb.TabIndex = 35
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Location = New System.Drawing.Point(453, 133)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(53, 13)
        Me.Label35.TabIndex = 34
        Me.Label35.Text = "DB Name"
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.Location = New System.Drawing.Point(155, 133)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(38, 13)
        Me.Label46.TabIndex = 31
        Me.Label46.Text = "Server"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(19, 133)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(103, 13)
        Me.Label47.TabIndex = 33
        Me.Label47.Text = "Database of Audilog"
        '
        'rbAudiDB_nb
        '
        Me.rbAudiDB_nb.AutoSize = True
        Me.rbAudiDB_nb.Location = New System.Drawing.Point(6, 133)
        Me.rbAudiDB_nb.Name = "rbAudiDB_nb"
        Me.rbAudiDB_nb.Size = New System.Drawing.Size(14, 13)
        Me.rbAudiDB_nb.TabIndex = 32
        Me.rbAudiDB_nb.UseVisualStyleBackColor = True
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
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(11, 88)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(151, 13)
        Me.Label21.TabIndex = 13
        Me.Label21.Text = "Path of Receive Error Schema"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(11, 66)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(182, 13)
        Me.Label22.TabIndex = 12
        Me.Label22.Text = "Path Program for Send Receive XML"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Location = New System.Drawing.Point(19, 110)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(98, 13)
        Me.Label23.TabIndex = 11
        Me.Label23.Text = "Path of Audilog File"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(10, 44)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(128, 13)
        Me.Label24.TabIndex = 10
        Me.Label24.Text = "Path of Receive XML File"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Location = New System.Drawing.Point(10, 22)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(113, 13)
        Me.Label25.TabIndex = 9
        Me.Label25.Text = "Path of Send XML File"
        '
        'txt_pathErrschema_nb
        '
        Me.txt_pathErrschema_nb.Location = New System.Drawing.Point(197, 85)
        Me.txt_pathErrschema_nb.Name = "txt_pathErrschema_nb"
        Me.txt_pathErrschema_nb.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathErrschema_nb.TabIndex = 4
        '
        'txt_pathprogram_nb
        '
        Me.txt_pathprogram_nb.Location = New System.Drawing.Point(197, 63)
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
        Me.txt_pathrecv_nb.Location = New System.Drawing.Point(196, 41)
        Me.txt_pathrecv_nb.Name = "txt_pathrecv_nb"
        Me.txt_pathrecv_nb.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathrecv_nb.TabIndex = 1
        '
        'txt_pathsend_nb
        '
        Me.txt_pathsend_nb.Location = New System.Drawing.Point(196, 19)
        Me.txt_pathsend_nb.Name = "txt_pathsend_nb"
        Me.txt_pathsend_nb.Size = New System.Drawing.Size(419, 20)
        Me.txt_pathsend_nb.TabIndex = 0
        '
        'GroupBox9
        '
        Me.GroupBox9.Controls.Add(Me.btNB)
        Me.GroupBox9.Controls.Add(Me.txShipCode_nb)
        Me.GroupBox9.Controls.Add(Me.Label29)
        Me.GroupBox9.Controls.Add(Me.TextBox13)
        Me.GroupBox9.Controls.Add(Me.txt_address_nb)
        Me.GroupBox9.Controls.Add(Me.Label26)
        Me.GroupBox9.Controls.Add(Me.txt_tax_nb)
        Me.GroupBox9.Controls.Add(Me.Label27)
        Me.GroupBox9.Controls.Add(Me.cbCompany_nb)
        Me.GroupBox9.Controls.Add(Me.Label28)
        Me.GroupBox9.Location = New System.Drawing.Point(6, 46)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(842, 63)
        Me.GroupBox9.TabIndex = 21
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "PROFILE"
        '
        'btNB
        '
        Me.btNB.Location = New System.Drawing.Point(741, 12)
        Me.btNB.Name = "btNB"
        Me.btNB.Size = New System.Drawing.Size(101, 23)
        Me.btNB.TabIndex = 19
        Me.btNB.Text = "Set Default"
        Me.btNB.UseVisualStyleBackColor = True
        '
        'txShipCode_nb
        '
        Me.txShipCode_nb.Location = New System.Drawing.Point(322, 32)
        Me.txShipCode_nb.Name = "txShipCode_nb"
        Me.txShipCode_nb.Size = New System.Drawing.Size(16, 20)
        Me.txShipCode_nb.TabIndex = 14
        Me.txShipCode_nb.Visible = False
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Location = New System.Drawing.Point(404, 37)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(95, 13)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "Crypto Mate Room"
        Me.Label29.Visible = False
        '
        'TextBox13
        '
        Me.TextBox13.Location = New System.Drawing.Point(501, 34)
        Me.TextBox13.Name = "TextBox13"
        Me.TextBox13.Size = New System.Drawing.Size(10, 20)
        Me.TextBox13.TabIndex = 8
        Me.TextBox13.Visible = False
        '
        'txt_address_nb
        '
        Me.txt_address_nb.Location = New System.Drawing.Point(344, 38)
        Me.txt_address_nb.Name = "txt_address_nb"
        Me.txt_address_nb.Size = New System.Drawing.Size(492, 20)
        Me.txt_address_nb.TabIndex = 10
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Location = New System.Drawing.Point(288, 41)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(45, 13)
        Me.Label26.TabIndex = 12
        Me.Label26.Text = "Address"
        '
        'txt_tax_nb
        '
        Me.txt_tax_nb.Location = New System.Drawing.Point(97, 38)
        Me.txt_tax_nb.Name = "txt_tax_nb"
        Me.txt_tax_nb.ReadOnly = True
        Me.txt_tax_nb.Size = New System.Drawing.Size(185, 20)
        Me.txt_tax_nb.TabIndex = 11
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Location = New System.Drawing.Point(3, 41)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(89, 13)
        Me.Label27.TabIndex = 10
        Me.Label27.Text = "Company Tax No"
        '
        'cbCompany_nb
        '
        Me.cbCompany_nb.FormattingEnabled = True
        Me.cbCompany_nb.Location = New System.Drawing.Point(97, 13)
        Me.cbCompany_nb.Name = "cbCompany_nb"
        Me.cbCompany_nb.Size = New System.Drawing.Size(552, 21)
        Me.cbCompany_nb.TabIndex = 9
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Location = New System.Drawing.Point(35, 16)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(51, 13)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "Company"
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label60)
        Me.GroupBox10.Controls.Add(Me.txt_userid_nb_app)
        Me.GroupBox10.Controls.Add(Me.chkNB)
        Me.GroupBox10.Controls.Add(Me.Label30)
        Me.GroupBox10.Controls.Add(Me.txt_userid_nb)
        Me.GroupBox10.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(842, 39)
        Me.GroupBox10.TabIndex = 20
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = "XML USER ID"
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Location = New System.Drawing.Point(368, 15)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(98, 13)
        Me.Label60.TabIndex = 24
        Me.Label60.Text = "Applicant USER ID"
        Me.Label60.Visible = False
        '
        'txt_userid_nb_app
        '
        Me.txt_userid_nb_app.Location = New System.Drawing.Point(472, 12)
        Me.txt_userid_nb_app.MaxLength = 35
        Me.txt_userid_nb_app.Name = "txt_userid_nb_app"
        Me.txt_userid_nb_app.Size = New System.Drawing.Size(253, 20)
        Me.txt_userid_nb_app.TabIndex = 25
        Me.txt_userid_nb_app.Visible = False
        '
        'chkNB
        '
        Me.chkNB.AutoSize = True
        Me.chkNB.Enabled = False
        Me.chkNB.Location = New System.Drawing.Point(731, 11)
        Me.chkNB.Name = "chkNB"
        Me.chkNB.Size = New System.Drawing.Size(105, 17)
        Me.chkNB.TabIndex = 13
        Me.chkNB.Tag = ""
        Me.chkNB.Text = "Default Gateway"
        Me.chkNB.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Location = New System.Drawing.Point(10, 15)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(76, 13)
        Me.Label30.TabIndex = 5
        Me.Label30.Text = "XML USER ID"
        '
        'txt_userid_nb
        '
        Me.txt_userid_nb.Location = New System.Drawing.Point(97, 12)
        Me.txt_userid_nb.MaxLength = 35
        Me.txt_userid_nb.Name = "txt_userid_nb"
        Me.txt_userid_nb.Size = New System.Drawing.Size(375, 20)
        Me.txt_userid_nb.TabIndex = 7
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox12)
        Me.TabPage3.Controls.Add(Me.GroupBox13)
        Me.TabPage3.Controls.Add(Me.GroupBox14)
        Me.TabPage3.Controls.Add(Me.GroupBox15)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(851, 481)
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
        Me.GroupBox12.Location = New System.Drawing.Point(6, 292)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(842, 194)
        Me.GroupBox12.TabIndex = 23
        Me.GroupBox12.TabStop = False
        '
        'btn_close_ts
        '
        Me.btn_close_ts.Location = New System.Drawing.Point(548, 162)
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
        Me.DG_Detail_ts.Location = New System.Drawing.Point(107, 9)
        Me.DG_Detail_ts.Name = "DG_Detail_ts"
        Me.DG_Detail_ts.Size = New System.Drawing.Size(649, 148)
        Me.DG_Detail_ts.TabIndex = 3
        '
        'btn_del_ts
        '
        Me.btn_del_ts.Location = New System.Drawing.Point(291, 162)
        Me.btn_del_ts.Name = "btn_del_ts"
        Me.btn_del_ts.Size = New System.Drawing.Size(75, 23)
        Me.btn_del_ts.TabIndex = 2
        Me.btn_del_ts.Text = "Delete"
        Me.btn_del_ts.UseVisualStyleBackColor = True
        '
        'btn_save_ts
        '
        Me.btn_save_ts.Location = New System.Drawing.Point(420, 162)
        Me.btn_save_ts.Name = "btn_save_ts"
        Me.btn_save_ts.Size = New System.Drawing.Size(75, 23)
        Me.btn_save_ts.TabIndex = 3
        Me.btn_save_ts.Text = "Save"
        Me.btn_save_ts.UseVisualStyleBackColor = True
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.txPort_ts)
        Me.GroupBox13.Controls.Add(Me.Label31)
        Me.GroupBox13.Controls.Add(Me.Label20)
        Me.GroupBox13.Controls.Add(Me.Label19)
        Me.GroupBox13.Controls.Add(Me.txPass_ts)
        Me.GroupBox13.Controls.Add(Me.txUser_ts)
        Me.GroupBox13.Controls.Add(Me.txDB_ts)
        Me.GroupBox13.Controls.Add(Me.txServer_ts)
        Me.GroupBox13.Controls.Add(Me.Label18)
        Me.GroupBox13.Controls.Add(Me.Label17)
        Me.GroupBox13.Controls.Add(Me.Label16)
        Me.GroupBox13.Controls.Add(Me.rbAudiDB_ts)
        Me.GroupBox13.Controls.Add(Me.rbAudiFile_ts)
        Me.GroupBox13.Controls.Add(Me.btn_pathErrschema_ts)
        Me.GroupBox13.Controls.Add(Me.btn_pathprogram_ts)
        Me.GroupBox13.Controls.Add(Me.btn_audilog_ts)
        Me.GroupBox13.Controls.Add(Me.btn_pathrecv_ts)
        Me.GroupBox13.Controls.Add(Me.btn_pathsend_ts)
        Me.GroupBox13.Controls.Add(Me.Label36)
        Me.GroupBox13.Controls.Add(Me.Label37)
        Me.GroupBox13.Controls.Add(Me.Label38)
        Me.GroupBox13.Controls.Add(Me.Label39)
        Me.GroupBox13.Controls.Add(Me.Label40)
        Me.GroupBox13.Controls.Add(Me.txt_pathErrschema_ts)
        Me.GroupBox13.Controls.Add(Me.txt_pathprogram_ts)
        Me.GroupBox13.Controls.Add(Me.txt_audilog_ts)
        Me.GroupBox13.Controls.Add(Me.txt_pathrecv_ts)
        Me.GroupBox13.Controls.Add(Me.txt_pathsend_ts)
        Me.GroupBox13.Location = New System.Drawing.Point(6, 109)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(842, 182)
        Me.GroupBox13.TabIndex = 22
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Program And Path For Send Receive XML"
        '
        'txPort_ts
        '
        Me.txPort_ts.Location = New System.Drawing.Point(716, 133)
        Me.txPort_ts.Name = "txPort_ts"
        Me.txPort_ts.Size = New System.Drawing.Size(79, 20)
        Me.txPort_ts.TabIndex = 30
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Location = New System.Drawing.Point(684, 136)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(26, 13)
        Me.Label31.TabIndex = 29
        Me.Label31.Text = "Port"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(454, 158)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(53, 13)
        Me.Label20.TabIndex = 28
        Me.Label20.Text = "Password"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(164, 158)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(29, 13)
        Me.Label19.TabIndex = 27
        Me.Label19.Text = "User"
        '
        'txPass_ts
        '
        Me.txPass_ts.Location = New System.Drawing.Point(512, 155)
        Me.txPass_ts.Name = "txPass_ts"
        Me.txPass_ts.Size = New System.Drawing.Size(282, 20)
        Me.txPass_ts.TabIndex = 26
        '
        'txUser_ts
        '
        Me.txUser_ts.Location = New System.Drawing.Point(199, 155)
        Me.txUser_ts.Name = "txUser_ts"
        Me.txUser_ts.Size = New System.Drawing.Size(249, 20)
        Me.txUser_ts.TabIndex = 25
        '
        'txDB_ts
        '
        Me.txDB_ts.Location = New System.Drawing.Point(513, 133)
        Me.txDB_ts.Name = "txDB_ts"
        Me.txDB_ts.Size = New System.Drawing.Size(165, 20)
        Me.txDB_ts.TabIndex = 24
        '
        'txServer_ts
        '
        Me.txServer_ts.Location = New System.Drawing.Point(199, 133)
        Me.txServer_ts.Name = "txServer_ts"
        Me.txServer_ts.Size = New System.Drawing.Size(249, 20)
        Me.txServer_ts.TabIndex = 23
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(454, 136)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(53, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "DB Name"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(156, 136)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(38, 13)
        Me.Label17.TabIndex = 16
        Me.Label17.Text = "Server"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(20, 136)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(103, 13)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "Database of Audilog"
        '
        'rbAudiDB_ts
        '
        Me.rbAudiDB_ts.AutoSize = True
        Me.rbAudiDB_ts.Location = New System.Drawing.Point(7, 136)
        Me.rbAudiDB_ts.Name = "rbAudiDB_ts"
        Me.rbAudiDB_ts.Size = New System.Drawing.Size(14, 13)
        Me.rbAudiDB_ts.TabIndex = 20
        Me.rbAudiDB_ts.UseVisualStyleBackColor = True
        '
        'rbAudiFile_ts
        '
        Me.rbAudiFile_ts.AutoSize = True
        Me.rbAudiFile_ts.Checked = True
        Me.rbAudiFile_ts.Location = New System.Drawing.Point(6, 110)
        Me.rbAudiFile_ts.Name = "rbAudiFile_ts"
        Me.rbAudiFile_ts.Size = New System.Drawing.Size(14, 13)
        Me.rbAudiFile_ts.TabIndex = 19
        Me.rbAudiFile_ts.TabStop = True
        Me.rbAudiFile_ts.UseVisualStyleBackColor = True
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
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Location = New System.Drawing.Point(4, 90)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(151, 13)
        Me.Label36.TabIndex = 13
        Me.Label36.Text = "Path of Receive Error Schema"
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Location = New System.Drawing.Point(6, 66)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(182, 13)
        Me.Label37.TabIndex = 12
        Me.Label37.Text = "Path Program for Send Receive XML"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Location = New System.Drawing.Point(19, 111)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(98, 13)
        Me.Label38.TabIndex = 11
        Me.Label38.Text = "Path of Audilog File"
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Location = New System.Drawing.Point(10, 44)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(128, 13)
        Me.Label39.TabIndex = 10
        Me.Label39.Text = "Path of Receive XML File"
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Location = New System.Drawing.Point(10, 22)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(113, 13)
        Me.Label40.TabIndex = 9
        Me.Label40.Text = "Path of Send XML File"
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
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.btTS)
        Me.GroupBox14.Controls.Add(Me.txShipCode_ts)
        Me.GroupBox14.Controls.Add(Me.Label44)
        Me.GroupBox14.Controls.Add(Me.TextBox27)
        Me.GroupBox14.Controls.Add(Me.txt_address_ts)
        Me.GroupBox14.Controls.Add(Me.Label41)
        Me.GroupBox14.Controls.Add(Me.txt_tax_ts)
        Me.GroupBox14.Controls.Add(Me.Label42)
        Me.GroupBox14.Controls.Add(Me.cbCompany_ts)
        Me.GroupBox14.Controls.Add(Me.Label43)
        Me.GroupBox14.Location = New System.Drawing.Point(6, 46)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(842, 62)
        Me.GroupBox14.TabIndex = 21
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "PROFILE"
        '
        'btTS
        '
        Me.btTS.Location = New System.Drawing.Point(738, 12)
        Me.btTS.Name = "btTS"
        Me.btTS.Size = New System.Drawing.Size(101, 23)
        Me.btTS.TabIndex = 23
        Me.btTS.Text = "Set Default"
        Me.btTS.UseVisualStyleBackColor = True
        '
        'txShipCode_ts
        '
        Me.txShipCode_ts.Location = New System.Drawing.Point(322, 30)
        Me.txShipCode_ts.Name = "txShipCode_ts"
        Me.txShipCode_ts.Size = New System.Drawing.Size(16, 20)
        Me.txShipCode_ts.TabIndex = 15
        Me.txShipCode_ts.Visible = False
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Location = New System.Drawing.Point(373, 39)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(95, 13)
        Me.Label44.TabIndex = 9
        Me.Label44.Text = "Crypto Mate Room"
        Me.Label44.Visible = False
        '
        'TextBox27
        '
        Me.TextBox27.Location = New System.Drawing.Point(470, 36)
        Me.TextBox27.Name = "TextBox27"
        Me.TextBox27.Size = New System.Drawing.Size(20, 20)
        Me.TextBox27.TabIndex = 8
        Me.TextBox27.Visible = False
        '
        'txt_address_ts
        '
        Me.txt_address_ts.Location = New System.Drawing.Point(344, 36)
        Me.txt_address_ts.Name = "txt_address_ts"
        Me.txt_address_ts.Size = New System.Drawing.Size(495, 20)
        Me.txt_address_ts.TabIndex = 10
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.Location = New System.Drawing.Point(294, 39)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(45, 13)
        Me.Label41.TabIndex = 12
        Me.Label41.Text = "Address"
        '
        'txt_tax_ts
        '
        Me.txt_tax_ts.Location = New System.Drawing.Point(97, 36)
        Me.txt_tax_ts.Name = "txt_tax_ts"
        Me.txt_tax_ts.ReadOnly = True
        Me.txt_tax_ts.Size = New System.Drawing.Size(185, 20)
        Me.txt_tax_ts.TabIndex = 11
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.Location = New System.Drawing.Point(3, 39)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(89, 13)
        Me.Label42.TabIndex = 10
        Me.Label42.Text = "Company Tax No"
        '
        'cbCompany_ts
        '
        Me.cbCompany_ts.FormattingEnabled = True
        Me.cbCompany_ts.Location = New System.Drawing.Point(97, 11)
        Me.cbCompany_ts.Name = "cbCompany_ts"
        Me.cbCompany_ts.Size = New System.Drawing.Size(552, 21)
        Me.cbCompany_ts.TabIndex = 9
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Location = New System.Drawing.Point(35, 14)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(51, 13)
        Me.Label43.TabIndex = 8
        Me.Label43.Text = "Company"
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.Label61)
        Me.GroupBox15.Controls.Add(Me.txt_userid_ts_app)
        Me.GroupBox15.Controls.Add(Me.chkTS)
        Me.GroupBox15.Controls.Add(Me.Label45)
        Me.GroupBox15.Controls.Add(Me.txt_userid_ts)
        Me.GroupBox15.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(842, 39)
        Me.GroupBox15.TabIndex = 20
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "XML USER ID"
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Location = New System.Drawing.Point(368, 15)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(98, 13)
        Me.Label61.TabIndex = 26
        Me.Label61.Text = "Applicant USER ID"
        Me.Label61.Visible = False
        '
        'txt_userid_ts_app
        '
        Me.txt_userid_ts_app.Location = New System.Drawing.Point(472, 12)
        Me.txt_userid_ts_app.MaxLength = 35
        Me.txt_userid_ts_app.Name = "txt_userid_ts_app"
        Me.txt_userid_ts_app.Size = New System.Drawing.Size(253, 20)
        Me.txt_userid_ts_app.TabIndex = 27
        Me.txt_userid_ts_app.Visible = False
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
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Location = New System.Drawing.Point(10, 15)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(76, 13)
        Me.Label45.TabIndex = 5
        Me.Label45.Text = "XML USER ID"
        '
        'txt_userid_ts
        '
        Me.txt_userid_ts.Location = New System.Drawing.Point(97, 12)
        Me.txt_userid_ts.MaxLength = 35
        Me.txt_userid_ts.Name = "txt_userid_ts"
        Me.txt_userid_ts.Size = New System.Drawing.Size(382, 20)
        Me.txt_userid_ts.TabIndex = 7
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Label59)
        Me.GroupBox3.Controls.Add(Me.txTGDS)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.Label58)
        Me.GroupBox3.Controls.Add(Me.txTSHIP)
        Me.GroupBox3.Controls.Add(Me.btRMman)
        Me.GroupBox3.Controls.Add(Me.Label56)
        Me.GroupBox3.Controls.Add(Me.txRMMAN)
        Me.GroupBox3.Controls.Add(Me.btXML)
        Me.GroupBox3.Controls.Add(Me.btEDI)
        Me.GroupBox3.Controls.Add(Me.Label54)
        Me.GroupBox3.Controls.Add(Me.Label55)
        Me.GroupBox3.Controls.Add(Me.txXML)
        Me.GroupBox3.Controls.Add(Me.txEDI)
        Me.GroupBox3.Controls.Add(Me.btCanman)
        Me.GroupBox3.Controls.Add(Me.btClis)
        Me.GroupBox3.Controls.Add(Me.btMman)
        Me.GroupBox3.Controls.Add(Me.btSaoman)
        Me.GroupBox3.Controls.Add(Me.btCusrep)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.Label13)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.txCANMAN)
        Me.GroupBox3.Controls.Add(Me.txCLIS)
        Me.GroupBox3.Controls.Add(Me.txMMAN)
        Me.GroupBox3.Controls.Add(Me.txSAOMAN)
        Me.GroupBox3.Controls.Add(Me.txCUSREP)
        Me.GroupBox3.Location = New System.Drawing.Point(7, 1)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(893, 126)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "XML Text File"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(864, 99)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(28, 23)
        Me.Button2.TabIndex = 33
        Me.Button2.Text = "..."
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Location = New System.Drawing.Point(459, 104)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(81, 13)
        Me.Label59.TabIndex = 32
        Me.Label59.Text = "XML TGDS File"
        Me.Label59.Visible = False
        '
        'txTGDS
        '
        Me.txTGDS.Location = New System.Drawing.Point(540, 100)
        Me.txTGDS.Name = "txTGDS"
        Me.txTGDS.Size = New System.Drawing.Size(323, 20)
        Me.txTGDS.TabIndex = 31
        Me.txTGDS.Visible = False
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(864, 77)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(28, 23)
        Me.Button1.TabIndex = 30
        Me.Button1.Text = "..."
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Location = New System.Drawing.Point(457, 82)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(83, 13)
        Me.Label58.TabIndex = 29
        Me.Label58.Text = "XML TSHIP File"
        Me.Label58.Visible = False
        '
        'txTSHIP
        '
        Me.txTSHIP.Location = New System.Drawing.Point(540, 78)
        Me.txTSHIP.Name = "txTSHIP"
        Me.txTSHIP.Size = New System.Drawing.Size(323, 20)
        Me.txTSHIP.TabIndex = 28
        Me.txTSHIP.Visible = False
        '
        'btRMman
        '
        Me.btRMman.Location = New System.Drawing.Point(864, 55)
        Me.btRMman.Name = "btRMman"
        Me.btRMman.Size = New System.Drawing.Size(28, 23)
        Me.btRMman.TabIndex = 27
        Me.btRMman.Text = "..."
        Me.btRMman.UseVisualStyleBackColor = True
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Location = New System.Drawing.Point(448, 59)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(92, 13)
        Me.Label56.TabIndex = 26
        Me.Label56.Text = "XML RMMAN File"
        '
        'txRMMAN
        '
        Me.txRMMAN.Location = New System.Drawing.Point(540, 56)
        Me.txRMMAN.Name = "txRMMAN"
        Me.txRMMAN.Size = New System.Drawing.Size(323, 20)
        Me.txRMMAN.TabIndex = 25
        '
        'btXML
        '
        Me.btXML.Location = New System.Drawing.Point(864, 32)
        Me.btXML.Name = "btXML"
        Me.btXML.Size = New System.Drawing.Size(28, 23)
        Me.btXML.TabIndex = 24
        Me.btXML.Text = "..."
        Me.btXML.UseVisualStyleBackColor = True
        '
        'btEDI
        '
        Me.btEDI.Location = New System.Drawing.Point(864, 10)
        Me.btEDI.Name = "btEDI"
        Me.btEDI.Size = New System.Drawing.Size(28, 23)
        Me.btEDI.TabIndex = 23
        Me.btEDI.Text = "..."
        Me.btEDI.UseVisualStyleBackColor = True
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Location = New System.Drawing.Point(475, 37)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(62, 13)
        Me.Label54.TabIndex = 22
        Me.Label54.Text = "Export XML"
        '
        'Label55
        '
        Me.Label55.AutoSize = True
        Me.Label55.Location = New System.Drawing.Point(482, 15)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(58, 13)
        Me.Label55.TabIndex = 21
        Me.Label55.Text = "Export EDI"
        '
        'txXML
        '
        Me.txXML.Location = New System.Drawing.Point(540, 34)
        Me.txXML.Name = "txXML"
        Me.txXML.Size = New System.Drawing.Size(323, 20)
        Me.txXML.TabIndex = 20
        '
        'txEDI
        '
        Me.txEDI.Location = New System.Drawing.Point(540, 12)
        Me.txEDI.Name = "txEDI"
        Me.txEDI.Size = New System.Drawing.Size(323, 20)
        Me.txEDI.TabIndex = 19
        '
        'btCanman
        '
        Me.btCanman.Location = New System.Drawing.Point(415, 97)
        Me.btCanman.Name = "btCanman"
        Me.btCanman.Size = New System.Drawing.Size(28, 23)
        Me.btCanman.TabIndex = 18
        Me.btCanman.Text = "..."
        Me.btCanman.UseVisualStyleBackColor = True
        '
        'btClis
        '
        Me.btClis.Location = New System.Drawing.Point(415, 75)
        Me.btClis.Name = "btClis"
        Me.btClis.Size = New System.Drawing.Size(28, 23)
        Me.btClis.TabIndex = 17
        Me.btClis.Text = "..."
        Me.btClis.UseVisualStyleBackColor = True
        '
        'btMman
        '
        Me.btMman.Location = New System.Drawing.Point(415, 53)
        Me.btMman.Name = "btMman"
        Me.btMman.Size = New System.Drawing.Size(28, 23)
        Me.btMman.TabIndex = 16
        Me.btMman.Text = "..."
        Me.btMman.UseVisualStyleBackColor = True
        '
        'btSaoman
        '
        Me.btSaoman.Location = New System.Drawing.Point(415, 31)
        Me.btSaoman.Name = "btSaoman"
        Me.btSaoman.Size = New System.Drawing.Size(28, 23)
        Me.btSaoman.TabIndex = 15
        Me.btSaoman.Text = "..."
        Me.btSaoman.UseVisualStyleBackColor = True
        '
        'btCusrep
        '
        Me.btCusrep.Location = New System.Drawing.Point(415, 9)
        Me.btCusrep.Name = "btCusrep"
        Me.btCusrep.Size = New System.Drawing.Size(28, 23)
        Me.btCusrep.TabIndex = 14
        Me.btCusrep.Text = "..."
        Me.btCusrep.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(5, 105)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(93, 13)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "XML CANCEL File"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(5, 83)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(74, 13)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "XML CLIS File"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(5, 61)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(84, 13)
        Me.Label12.TabIndex = 11
        Me.Label12.Text = "XML MMAN File"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(5, 39)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 13)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "XML SAOPER File"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(5, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 13)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "XML CUSREP File"
        '
        'txCANMAN
        '
        Me.txCANMAN.Location = New System.Drawing.Point(105, 99)
        Me.txCANMAN.Name = "txCANMAN"
        Me.txCANMAN.Size = New System.Drawing.Size(307, 20)
        Me.txCANMAN.TabIndex = 4
        '
        'txCLIS
        '
        Me.txCLIS.Location = New System.Drawing.Point(105, 77)
        Me.txCLIS.Name = "txCLIS"
        Me.txCLIS.Size = New System.Drawing.Size(307, 20)
        Me.txCLIS.TabIndex = 3
        '
        'txMMAN
        '
        Me.txMMAN.Location = New System.Drawing.Point(105, 55)
        Me.txMMAN.Name = "txMMAN"
        Me.txMMAN.Size = New System.Drawing.Size(307, 20)
        Me.txMMAN.TabIndex = 2
        '
        'txSAOMAN
        '
        Me.txSAOMAN.Location = New System.Drawing.Point(105, 33)
        Me.txSAOMAN.Name = "txSAOMAN"
        Me.txSAOMAN.Size = New System.Drawing.Size(307, 20)
        Me.txSAOMAN.TabIndex = 1
        '
        'txCUSREP
        '
        Me.txCUSREP.Location = New System.Drawing.Point(105, 11)
        Me.txCUSREP.Name = "txCUSREP"
        Me.txCUSREP.Size = New System.Drawing.Size(307, 20)
        Me.txCUSREP.TabIndex = 0
        '
        'Profileconfig
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(904, 638)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TabControl1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Profileconfig"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Profileconfig"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        CType(Me.DG_Detail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        CType(Me.DG_Detail_nb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox8.PerformLayout()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox9.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.DG_Detail_ts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
