Partial Class frmCusrep_ex
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCusrep_ex))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txShipId = New System.Windows.Forms.ComboBox
        Me.btSEdit = New System.Windows.Forms.Button
        Me.btEditH = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.cbModTran = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cbProcess = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.txShipBranch = New System.Windows.Forms.TextBox
        Me.txUserid = New System.Windows.Forms.TextBox
        Me.btnVessel = New System.Windows.Forms.Button
        Me.Label13 = New System.Windows.Forms.Label
        Me.txShipIMO = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txTypeTran = New System.Windows.Forms.TextBox
        Me.txMaster = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.cbTypeTran = New System.Windows.Forms.ComboBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txDead = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.txGross = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.txNet = New System.Windows.Forms.TextBox
        Me.txShipName = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txNational = New System.Windows.Forms.TextBox
        Me.txVessel = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txRCVNO = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txRefno = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbCallsign = New System.Windows.Forms.ComboBox
        Me.btnExport = New System.Windows.Forms.Button
        Me.btnEdit = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnDel = New System.Windows.Forms.Button
        Me.txVoy = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txPOD = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txLastport = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.dtpArrival = New System.Windows.Forms.DateTimePicker
        Me.Label20 = New System.Windows.Forms.Label
        Me.txGWeight = New System.Windows.Forms.TextBox
        Me.cbUnit = New System.Windows.Forms.ComboBox
        Me.txNextport = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txMBLNo = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txHBLNo = New System.Windows.Forms.TextBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.txContNo = New System.Windows.Forms.TextBox
        Me.cbMessage = New System.Windows.Forms.ComboBox
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txStatus = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.btnF31 = New System.Windows.Forms.Button
        Me.btnF32 = New System.Windows.Forms.Button
        Me.dtpBerth = New System.Windows.Forms.DateTimePicker
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txStatus_b2b = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.txResponse = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.btResend = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.txStatus_md = New System.Windows.Forms.TextBox
        Me.txStatus_lcb = New System.Windows.Forms.TextBox
        Me.txStatus_bkk = New System.Windows.Forms.TextBox
        Me.txBerthNo = New System.Windows.Forms.ComboBox
        Me.btAdd = New System.Windows.Forms.Button
        Me.btXML = New System.Windows.Forms.Button
        Me.btEDI = New System.Windows.Forms.Button
        Me.btPAT = New System.Windows.Forms.Button
        Me.btCopyRef = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txShipId)
        Me.GroupBox1.Controls.Add(Me.btSEdit)
        Me.GroupBox1.Controls.Add(Me.btEditH)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cbModTran)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.cbProcess)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txShipBranch)
        Me.GroupBox1.Controls.Add(Me.txUserid)
        Me.GroupBox1.Controls.Add(Me.btnVessel)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txShipIMO)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txTypeTran)
        Me.GroupBox1.Controls.Add(Me.txMaster)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.cbTypeTran)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txDead)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.txGross)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txNet)
        Me.GroupBox1.Controls.Add(Me.txShipName)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txNational)
        Me.GroupBox1.Controls.Add(Me.txVessel)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txRCVNO)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txRefno)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cbCallsign)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(3, 1)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(815, 228)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Vessel Information"
        '
        'txShipId
        '
        Me.txShipId.DropDownWidth = 250
        Me.txShipId.Enabled = False
        Me.txShipId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipId.FormattingEnabled = True
        Me.txShipId.Location = New System.Drawing.Point(130, 66)
        Me.txShipId.MaxDropDownItems = 5
        Me.txShipId.Name = "txShipId"
        Me.txShipId.Size = New System.Drawing.Size(142, 21)
        Me.txShipId.TabIndex = 142
        '
        'btSEdit
        '
        Me.btSEdit.Enabled = False
        Me.btSEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btSEdit.Location = New System.Drawing.Point(245, 198)
        Me.btSEdit.Name = "btSEdit"
        Me.btSEdit.Size = New System.Drawing.Size(75, 23)
        Me.btSEdit.TabIndex = 15
        Me.btSEdit.Text = "Save"
        Me.btSEdit.UseVisualStyleBackColor = True
        '
        'btEditH
        '
        Me.btEditH.Enabled = False
        Me.btEditH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btEditH.Location = New System.Drawing.Point(131, 198)
        Me.btEditH.Name = "btEditH"
        Me.btEditH.Size = New System.Drawing.Size(107, 23)
        Me.btEditH.TabIndex = 14
        Me.btEditH.Text = "Edit"
        Me.btEditH.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(38, 175)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 13)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "Ship IMO number"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(544, 148)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(94, 13)
        Me.Label14.TabIndex = 45
        Me.Label14.Text = "Mode of Transport"
        '
        'cbModTran
        '
        Me.cbModTran.DropDownWidth = 250
        Me.cbModTran.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbModTran.FormattingEnabled = True
        Me.cbModTran.Location = New System.Drawing.Point(643, 145)
        Me.cbModTran.Name = "cbModTran"
        Me.cbModTran.Size = New System.Drawing.Size(144, 21)
        Me.cbModTran.TabIndex = 4
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(537, 124)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Processing Indicator"
        '
        'cbProcess
        '
        Me.cbProcess.DropDownWidth = 250
        Me.cbProcess.Enabled = False
        Me.cbProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbProcess.FormattingEnabled = True
        Me.cbProcess.Location = New System.Drawing.Point(643, 120)
        Me.cbProcess.Name = "cbProcess"
        Me.cbProcess.Size = New System.Drawing.Size(144, 21)
        Me.cbProcess.TabIndex = 2
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.Location = New System.Drawing.Point(654, 70)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "Branch"
        '
        'txShipBranch
        '
        Me.txShipBranch.Enabled = False
        Me.txShipBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipBranch.Location = New System.Drawing.Point(701, 67)
        Me.txShipBranch.Name = "txShipBranch"
        Me.txShipBranch.Size = New System.Drawing.Size(88, 20)
        Me.txShipBranch.TabIndex = 40
        '
        'txUserid
        '
        Me.txUserid.Enabled = False
        Me.txUserid.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txUserid.Location = New System.Drawing.Point(517, 172)
        Me.txUserid.Name = "txUserid"
        Me.txUserid.Size = New System.Drawing.Size(272, 20)
        Me.txUserid.TabIndex = 33
        '
        'btnVessel
        '
        Me.btnVessel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnVessel.Location = New System.Drawing.Point(683, 11)
        Me.btnVessel.Name = "btnVessel"
        Me.btnVessel.Size = New System.Drawing.Size(119, 23)
        Me.btnVessel.TabIndex = 3
        Me.btnVessel.Text = "Select Vessel"
        Me.btnVessel.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(443, 175)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "XML User ID"
        '
        'txShipIMO
        '
        Me.txShipIMO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipIMO.Location = New System.Drawing.Point(130, 172)
        Me.txShipIMO.Name = "txShipIMO"
        Me.txShipIMO.Size = New System.Drawing.Size(263, 20)
        Me.txShipIMO.TabIndex = 5
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(57, 148)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(70, 13)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "Master Name"
        '
        'txTypeTran
        '
        Me.txTypeTran.Enabled = False
        Me.txTypeTran.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txTypeTran.Location = New System.Drawing.Point(225, 120)
        Me.txTypeTran.Name = "txTypeTran"
        Me.txTypeTran.Size = New System.Drawing.Size(307, 20)
        Me.txTypeTran.TabIndex = 25
        '
        'txMaster
        '
        Me.txMaster.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txMaster.Location = New System.Drawing.Point(130, 146)
        Me.txMaster.Name = "txMaster"
        Me.txMaster.Size = New System.Drawing.Size(402, 20)
        Me.txMaster.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Red
        Me.Label18.Location = New System.Drawing.Point(32, 119)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(91, 13)
        Me.Label18.TabIndex = 22
        Me.Label18.Text = "Type of Transport"
        '
        'cbTypeTran
        '
        Me.cbTypeTran.DropDownWidth = 250
        Me.cbTypeTran.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbTypeTran.FormattingEnabled = True
        Me.cbTypeTran.Location = New System.Drawing.Point(130, 119)
        Me.cbTypeTran.Name = "cbTypeTran"
        Me.cbTypeTran.Size = New System.Drawing.Size(89, 21)
        Me.cbTypeTran.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(544, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(116, 13)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "Dead Weight Tonnage"
        '
        'txDead
        '
        Me.txDead.Enabled = False
        Me.txDead.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txDead.Location = New System.Drawing.Point(668, 93)
        Me.txDead.Name = "txDead"
        Me.txDead.Size = New System.Drawing.Size(121, 20)
        Me.txDead.TabIndex = 19
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(272, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(122, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "Gross Register Tonnage"
        '
        'txGross
        '
        Me.txGross.Enabled = False
        Me.txGross.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txGross.Location = New System.Drawing.Point(402, 93)
        Me.txGross.Name = "txGross"
        Me.txGross.Size = New System.Drawing.Size(121, 20)
        Me.txGross.TabIndex = 17
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(13, 96)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 13)
        Me.Label9.TabIndex = 16
        Me.Label9.Text = "Net Register Tonnage"
        '
        'txNet
        '
        Me.txNet.Enabled = False
        Me.txNet.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txNet.Location = New System.Drawing.Point(130, 93)
        Me.txNet.Name = "txNet"
        Me.txNet.Size = New System.Drawing.Size(121, 20)
        Me.txNet.TabIndex = 15
        '
        'txShipName
        '
        Me.txShipName.Enabled = False
        Me.txShipName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipName.Location = New System.Drawing.Point(275, 67)
        Me.txShipName.Name = "txShipName"
        Me.txShipName.Size = New System.Drawing.Size(373, 20)
        Me.txShipName.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(33, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Ship Agent Tax ID"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(686, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "Nationality"
        '
        'txNational
        '
        Me.txNational.Enabled = False
        Me.txNational.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txNational.Location = New System.Drawing.Point(748, 40)
        Me.txNational.Name = "txNational"
        Me.txNational.Size = New System.Drawing.Size(41, 20)
        Me.txNational.TabIndex = 8
        '
        'txVessel
        '
        Me.txVessel.Enabled = False
        Me.txVessel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVessel.Location = New System.Drawing.Point(325, 40)
        Me.txVessel.Name = "txVessel"
        Me.txVessel.Size = New System.Drawing.Size(347, 20)
        Me.txVessel.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(281, 43)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(38, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Vessel"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(84, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Callsign"
        '
        'txRCVNO
        '
        Me.txRCVNO.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRCVNO.Location = New System.Drawing.Point(439, 14)
        Me.txRCVNO.Name = "txRCVNO"
        Me.txRCVNO.ReadOnly = True
        Me.txRCVNO.Size = New System.Drawing.Size(238, 20)
        Me.txRCVNO.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(330, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Receive Control No."
        '
        'txRefno
        '
        Me.txRefno.Enabled = False
        Me.txRefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefno.Location = New System.Drawing.Point(130, 14)
        Me.txRefno.Name = "txRefno"
        Me.txRefno.Size = New System.Drawing.Size(189, 20)
        Me.txRefno.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(50, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Reference No."
        '
        'cbCallsign
        '
        Me.cbCallsign.DropDownWidth = 250
        Me.cbCallsign.Enabled = False
        Me.cbCallsign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbCallsign.FormattingEnabled = True
        Me.cbCallsign.Location = New System.Drawing.Point(130, 40)
        Me.cbCallsign.Name = "cbCallsign"
        Me.cbCallsign.Size = New System.Drawing.Size(121, 21)
        Me.cbCallsign.TabIndex = 0
        '
        'btnExport
        '
        Me.btnExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnExport.Location = New System.Drawing.Point(4, 437)
        Me.btnExport.Name = "btnExport"
        Me.btnExport.Size = New System.Drawing.Size(72, 23)
        Me.btnExport.TabIndex = 2
        Me.btnExport.Text = "Export"
        Me.btnExport.UseVisualStyleBackColor = True
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnEdit.Location = New System.Drawing.Point(580, 437)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(75, 23)
        Me.btnEdit.TabIndex = 4
        Me.btnEdit.Text = "Edit"
        Me.btnEdit.UseVisualStyleBackColor = True
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnSave.Location = New System.Drawing.Point(661, 437)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 23)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnClose.Location = New System.Drawing.Point(744, 437)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 6
        Me.btnClose.Text = "Close"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnDel
        '
        Me.btnDel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnDel.Location = New System.Drawing.Point(418, 437)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(75, 23)
        Me.btnDel.TabIndex = 7
        Me.btnDel.Text = "Delete"
        Me.btnDel.UseVisualStyleBackColor = True
        Me.btnDel.Visible = False
        '
        'txVoy
        '
        Me.txVoy.Enabled = False
        Me.txVoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVoy.Location = New System.Drawing.Point(127, 12)
        Me.txVoy.Name = "txVoy"
        Me.txVoy.Size = New System.Drawing.Size(121, 20)
        Me.txVoy.TabIndex = 47
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(82, 15)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 48
        Me.Label11.Text = "Voyage"
        '
        'txPOD
        '
        Me.txPOD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOD.Enabled = False
        Me.txPOD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPOD.Location = New System.Drawing.Point(377, 12)
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(121, 20)
        Me.txPOD.TabIndex = 49
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(348, 15)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(28, 13)
        Me.Label12.TabIndex = 50
        Me.Label12.Text = "POL"
        '
        'txLastport
        '
        Me.txLastport.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txLastport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txLastport.Location = New System.Drawing.Point(612, 12)
        Me.txLastport.Name = "txLastport"
        Me.txLastport.Size = New System.Drawing.Size(121, 20)
        Me.txLastport.TabIndex = 6
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(562, 15)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(49, 13)
        Me.Label15.TabIndex = 52
        Me.Label15.Text = "Last Port"
        '
        'dtpArrival
        '
        Me.dtpArrival.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.CustomFormat = "dd/MM/yyyy   HH:mm:ss"
        Me.dtpArrival.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpArrival.Location = New System.Drawing.Point(127, 38)
        Me.dtpArrival.Name = "dtpArrival"
        Me.dtpArrival.Size = New System.Drawing.Size(148, 20)
        Me.dtpArrival.TabIndex = 8
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(41, 42)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(84, 13)
        Me.Label20.TabIndex = 54
        Me.Label20.Text = "Dep. Date/Time"
        '
        'txGWeight
        '
        Me.txGWeight.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txGWeight.Location = New System.Drawing.Point(377, 64)
        Me.txGWeight.MaxLength = 12
        Me.txGWeight.Name = "txGWeight"
        Me.txGWeight.Size = New System.Drawing.Size(182, 20)
        Me.txGWeight.TabIndex = 11
        Me.txGWeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbUnit
        '
        Me.cbUnit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbUnit.FormattingEnabled = True
        Me.cbUnit.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbUnit.Location = New System.Drawing.Point(565, 63)
        Me.cbUnit.MaxLength = 3
        Me.cbUnit.Name = "cbUnit"
        Me.cbUnit.Size = New System.Drawing.Size(60, 21)
        Me.cbUnit.TabIndex = 12
        '
        'txNextport
        '
        Me.txNextport.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txNextport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txNextport.Location = New System.Drawing.Point(612, 38)
        Me.txNextport.Name = "txNextport"
        Me.txNextport.Size = New System.Drawing.Size(121, 20)
        Me.txNextport.TabIndex = 7
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(305, 67)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(71, 13)
        Me.Label21.TabIndex = 59
        Me.Label21.Text = "Gross Weight"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(560, 41)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(51, 13)
        Me.Label22.TabIndex = 60
        Me.Label22.Text = "Next Port"
        '
        'txMBLNo
        '
        Me.txMBLNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txMBLNo.Location = New System.Drawing.Point(127, 91)
        Me.txMBLNo.Name = "txMBLNo"
        Me.txMBLNo.Size = New System.Drawing.Size(121, 20)
        Me.txMBLNo.TabIndex = 13
        Me.txMBLNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label23.Location = New System.Drawing.Point(26, 94)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(100, 13)
        Me.Label23.TabIndex = 62
        Me.Label23.Text = "No. of MAWB/MBL"
        '
        'txHBLNo
        '
        Me.txHBLNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txHBLNo.Location = New System.Drawing.Point(380, 91)
        Me.txHBLNo.Name = "txHBLNo"
        Me.txHBLNo.Size = New System.Drawing.Size(121, 20)
        Me.txHBLNo.TabIndex = 14
        Me.txHBLNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label24.Location = New System.Drawing.Point(281, 94)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(98, 13)
        Me.Label24.TabIndex = 64
        Me.Label24.Text = "No. of HAWB/HBL"
        '
        'txContNo
        '
        Me.txContNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txContNo.Location = New System.Drawing.Point(618, 91)
        Me.txContNo.Name = "txContNo"
        Me.txContNo.Size = New System.Drawing.Size(121, 20)
        Me.txContNo.TabIndex = 15
        Me.txContNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbMessage
        '
        Me.cbMessage.DropDownWidth = 250
        Me.cbMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbMessage.FormattingEnabled = True
        Me.cbMessage.Location = New System.Drawing.Point(127, 117)
        Me.cbMessage.Name = "cbMessage"
        Me.cbMessage.Size = New System.Drawing.Size(121, 21)
        Me.cbMessage.TabIndex = 16
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label25.Location = New System.Drawing.Point(533, 94)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(84, 13)
        Me.Label25.TabIndex = 66
        Me.Label25.Text = "No. of Container"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(31, 120)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(94, 13)
        Me.Label26.TabIndex = 48
        Me.Label26.Text = "Message Function"
        '
        'txStatus
        '
        Me.txStatus.Enabled = False
        Me.txStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txStatus.Location = New System.Drawing.Point(305, 146)
        Me.txStatus.Name = "txStatus"
        Me.txStatus.Size = New System.Drawing.Size(126, 20)
        Me.txStatus.TabIndex = 47
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label28.Location = New System.Drawing.Point(263, 124)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(37, 13)
        Me.Label28.TabIndex = 48
        Me.Label28.Text = "Status"
        '
        'btnF31
        '
        Me.btnF31.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnF31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnF31.Location = New System.Drawing.Point(735, 10)
        Me.btnF31.Name = "btnF31"
        Me.btnF31.Size = New System.Drawing.Size(32, 23)
        Me.btnF31.TabIndex = 69
        Me.btnF31.Text = "F3"
        Me.btnF31.UseVisualStyleBackColor = True
        '
        'btnF32
        '
        Me.btnF32.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnF32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btnF32.Location = New System.Drawing.Point(735, 37)
        Me.btnF32.Name = "btnF32"
        Me.btnF32.Size = New System.Drawing.Size(32, 23)
        Me.btnF32.TabIndex = 70
        Me.btnF32.Text = "F3"
        Me.btnF32.UseVisualStyleBackColor = True
        '
        'dtpBerth
        '
        Me.dtpBerth.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpBerth.CustomFormat = "dd/MM/yyyy   HH:mm:ss"
        Me.dtpBerth.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpBerth.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpBerth.Location = New System.Drawing.Point(127, 64)
        Me.dtpBerth.Name = "dtpBerth"
        Me.dtpBerth.Size = New System.Drawing.Size(148, 20)
        Me.dtpBerth.TabIndex = 9
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(39, 67)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(86, 13)
        Me.Label29.TabIndex = 72
        Me.Label29.Text = "Berth Date/Time"
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Red
        Me.Label30.Location = New System.Drawing.Point(327, 41)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(52, 13)
        Me.Label30.TabIndex = 74
        Me.Label30.Text = "Berth No."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txStatus_b2b)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.txResponse)
        Me.GroupBox2.Controls.Add(Me.Label43)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.btResend)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.txStatus_md)
        Me.GroupBox2.Controls.Add(Me.txStatus_lcb)
        Me.GroupBox2.Controls.Add(Me.txStatus_bkk)
        Me.GroupBox2.Controls.Add(Me.txBerthNo)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.dtpBerth)
        Me.GroupBox2.Controls.Add(Me.btnF32)
        Me.GroupBox2.Controls.Add(Me.btnF31)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.txStatus)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.cbMessage)
        Me.GroupBox2.Controls.Add(Me.txContNo)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.txHBLNo)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.txMBLNo)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.txNextport)
        Me.GroupBox2.Controls.Add(Me.cbUnit)
        Me.GroupBox2.Controls.Add(Me.txGWeight)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.dtpArrival)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txLastport)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txPOD)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txVoy)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(3, 235)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(815, 196)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Detail Information"
        '
        'txStatus_b2b
        '
        Me.txStatus_b2b.Enabled = False
        Me.txStatus_b2b.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txStatus_b2b.Location = New System.Drawing.Point(173, 146)
        Me.txStatus_b2b.Name = "txStatus_b2b"
        Me.txStatus_b2b.Size = New System.Drawing.Size(126, 20)
        Me.txStatus_b2b.TabIndex = 145
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label34.Location = New System.Drawing.Point(137, 149)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(27, 13)
        Me.Label34.TabIndex = 144
        Me.Label34.Text = "B2B"
        '
        'txResponse
        '
        Me.txResponse.Enabled = False
        Me.txResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txResponse.ForeColor = System.Drawing.Color.Red
        Me.txResponse.Location = New System.Drawing.Point(131, 170)
        Me.txResponse.MaxLength = 512
        Me.txResponse.Name = "txResponse"
        Me.txResponse.Size = New System.Drawing.Size(678, 20)
        Me.txResponse.TabIndex = 141
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Red
        Me.Label43.Location = New System.Drawing.Point(50, 173)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(75, 13)
        Me.Label43.TabIndex = 140
        Me.Label43.Text = "Response : "
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label33.Location = New System.Drawing.Point(730, 133)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(24, 13)
        Me.Label33.TabIndex = 81
        Me.Label33.Text = "MD"
        '
        'btResend
        '
        Me.btResend.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btResend.Location = New System.Drawing.Point(788, 16)
        Me.btResend.Name = "btResend"
        Me.btResend.Size = New System.Drawing.Size(21, 23)
        Me.btResend.TabIndex = 9
        Me.btResend.Text = "Resend"
        Me.btResend.UseVisualStyleBackColor = True
        Me.btResend.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label32.Location = New System.Drawing.Point(603, 133)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(27, 13)
        Me.Label32.TabIndex = 80
        Me.Label32.Text = "LCB"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label31.Location = New System.Drawing.Point(474, 133)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(28, 13)
        Me.Label31.TabIndex = 79
        Me.Label31.Text = "BKK"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label27.Location = New System.Drawing.Point(356, 133)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(29, 13)
        Me.Label27.TabIndex = 78
        Me.Label27.Text = "RTC"
        '
        'txStatus_md
        '
        Me.txStatus_md.Enabled = False
        Me.txStatus_md.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txStatus_md.Location = New System.Drawing.Point(683, 146)
        Me.txStatus_md.Name = "txStatus_md"
        Me.txStatus_md.Size = New System.Drawing.Size(126, 20)
        Me.txStatus_md.TabIndex = 77
        '
        'txStatus_lcb
        '
        Me.txStatus_lcb.Enabled = False
        Me.txStatus_lcb.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txStatus_lcb.Location = New System.Drawing.Point(557, 146)
        Me.txStatus_lcb.Name = "txStatus_lcb"
        Me.txStatus_lcb.Size = New System.Drawing.Size(126, 20)
        Me.txStatus_lcb.TabIndex = 76
        '
        'txStatus_bkk
        '
        Me.txStatus_bkk.Enabled = False
        Me.txStatus_bkk.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txStatus_bkk.Location = New System.Drawing.Point(431, 146)
        Me.txStatus_bkk.Name = "txStatus_bkk"
        Me.txStatus_bkk.Size = New System.Drawing.Size(126, 20)
        Me.txStatus_bkk.TabIndex = 75
        '
        'txBerthNo
        '
        Me.txBerthNo.DropDownWidth = 250
        Me.txBerthNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBerthNo.FormattingEnabled = True
        Me.txBerthNo.Location = New System.Drawing.Point(377, 37)
        Me.txBerthNo.MaxDropDownItems = 5
        Me.txBerthNo.Name = "txBerthNo"
        Me.txBerthNo.Size = New System.Drawing.Size(121, 21)
        Me.txBerthNo.TabIndex = 10
        '
        'btAdd
        '
        Me.btAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btAdd.Location = New System.Drawing.Point(499, 437)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(75, 23)
        Me.btAdd.TabIndex = 8
        Me.btAdd.Text = "Add New"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btXML
        '
        Me.btXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btXML.Location = New System.Drawing.Point(77, 437)
        Me.btXML.Name = "btXML"
        Me.btXML.Size = New System.Drawing.Size(87, 23)
        Me.btXML.TabIndex = 10
        Me.btXML.Text = "Export XML"
        Me.btXML.UseVisualStyleBackColor = True
        '
        'btEDI
        '
        Me.btEDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btEDI.Location = New System.Drawing.Point(165, 437)
        Me.btEDI.Name = "btEDI"
        Me.btEDI.Size = New System.Drawing.Size(76, 23)
        Me.btEDI.TabIndex = 11
        Me.btEDI.Text = "Export EDI"
        Me.btEDI.UseVisualStyleBackColor = True
        '
        'btPAT
        '
        Me.btPAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btPAT.Location = New System.Drawing.Point(244, 437)
        Me.btPAT.Name = "btPAT"
        Me.btPAT.Size = New System.Drawing.Size(79, 23)
        Me.btPAT.TabIndex = 12
        Me.btPAT.Text = "Export PAT"
        Me.btPAT.UseVisualStyleBackColor = True
        '
        'btCopyRef
        '
        Me.btCopyRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btCopyRef.Location = New System.Drawing.Point(330, 437)
        Me.btCopyRef.Name = "btCopyRef"
        Me.btCopyRef.Size = New System.Drawing.Size(79, 23)
        Me.btCopyRef.TabIndex = 13
        Me.btCopyRef.Text = "Copy Ref."
        Me.btCopyRef.UseVisualStyleBackColor = True
        Me.btCopyRef.Visible = False
        '
        'frmCusrep_ex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Linen
        Me.ClientSize = New System.Drawing.Size(824, 467)
        Me.Controls.Add(Me.btCopyRef)
        Me.Controls.Add(Me.btPAT)
        Me.Controls.Add(Me.btEDI)
        Me.Controls.Add(Me.btXML)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnEdit)
        Me.Controls.Add(Me.btnExport)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCusrep_ex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Entry Vessel/Flight Schedule (Manifest - Export)"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
