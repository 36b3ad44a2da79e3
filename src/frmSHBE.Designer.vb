Partial Class frmSHBE
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSHBE))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txComName = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.btNewRef = New System.Windows.Forms.Button
        Me.Label29 = New System.Windows.Forms.Label
        Me.cbModTran = New System.Windows.Forms.ComboBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.txShipName = New System.Windows.Forms.TextBox
        Me.btSelect = New System.Windows.Forms.Button
        Me.cbProcess = New System.Windows.Forms.ComboBox
        Me.txUserId = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.txVessel = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.dtpArrival = New System.Windows.Forms.DateTimePicker
        Me.txVoy = New System.Windows.Forms.TextBox
        Me.txComBranch = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.txCallsign = New System.Windows.Forms.TextBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.txComTaxNo = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.txPOD = New System.Windows.Forms.TextBox
        Me.txShipId = New System.Windows.Forms.ComboBox
        Me.txRefNo = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txRCNNo = New System.Windows.Forms.TextBox
        Me.txShipBranch = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txRefNoDoc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbDoctype = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txAction = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.txStatus = New System.Windows.Forms.TextBox
        Me.txDseq = New System.Windows.Forms.TextBox
        Me.gbMMAN = New System.Windows.Forms.GroupBox
        Me.txBLNo = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.gbCLIS = New System.Windows.Forms.GroupBox
        Me.txContainerNo = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.gbSAOPER = New System.Windows.Forms.GroupBox
        Me.txNoHBL = New System.Windows.Forms.TextBox
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.txOptBranch = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txOptName = New System.Windows.Forms.TextBox
        Me.cbOperator = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.cbAction = New System.Windows.Forms.ComboBox
        Me.gbConList = New System.Windows.Forms.GroupBox
        Me.cbReaType = New System.Windows.Forms.ComboBox
        Me.cbReaCode = New System.Windows.Forms.ComboBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.lsSubDet = New System.Windows.Forms.ListView
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btnDelSub = New System.Windows.Forms.Button
        Me.btnAddSub = New System.Windows.Forms.Button
        Me.txSDSeq = New System.Windows.Forms.TextBox
        Me.lsDetail = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btSave = New System.Windows.Forms.Button
        Me.btClose = New System.Windows.Forms.Button
        Me.btExport = New System.Windows.Forms.Button
        Me.btSAll = New System.Windows.Forms.Button
        Me.btDSAll = New System.Windows.Forms.Button
        Me.btExResData = New System.Windows.Forms.Button
        Me.btEdit = New System.Windows.Forms.Button
        Me.btImXMLData = New System.Windows.Forms.Button
        Me.Label24 = New System.Windows.Forms.Label
        Me.txSummary = New System.Windows.Forms.TextBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.btImResData = New System.Windows.Forms.Button
        Me.btExXMLData = New System.Windows.Forms.Button
        Me.Label27 = New System.Windows.Forms.Label
        Me.cbOperSearch = New System.Windows.Forms.ComboBox
        Me.btSearch = New System.Windows.Forms.Button
        Me.btNew = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.gbMMAN.SuspendLayout()
        Me.gbCLIS.SuspendLayout()
        Me.gbSAOPER.SuspendLayout()
        Me.gbConList.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.txComName)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.btNewRef)
        Me.GroupBox1.Controls.Add(Me.Label29)
        Me.GroupBox1.Controls.Add(Me.cbModTran)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.txShipName)
        Me.GroupBox1.Controls.Add(Me.btSelect)
        Me.GroupBox1.Controls.Add(Me.cbProcess)
        Me.GroupBox1.Controls.Add(Me.txUserId)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.txVessel)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.dtpArrival)
        Me.GroupBox1.Controls.Add(Me.txVoy)
        Me.GroupBox1.Controls.Add(Me.txComBranch)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txCallsign)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.txComTaxNo)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.txPOD)
        Me.GroupBox1.Controls.Add(Me.txShipId)
        Me.GroupBox1.Controls.Add(Me.txRefNo)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txRCNNo)
        Me.GroupBox1.Controls.Add(Me.txShipBranch)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txRefNoDoc)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cbDoctype)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(836, 178)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Change Manifest Header"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(512, 62)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(63, 13)
        Me.Label31.TabIndex = 164
        Me.Label31.Text = "Actual Date"
        '
        'txComName
        '
        Me.txComName.Enabled = False
        Me.txComName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComName.Location = New System.Drawing.Point(396, 106)
        Me.txComName.Name = "txComName"
        Me.txComName.Size = New System.Drawing.Size(294, 20)
        Me.txComName.TabIndex = 166
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Red
        Me.Label30.Location = New System.Drawing.Point(331, 108)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(51, 13)
        Me.Label30.TabIndex = 167
        Me.Label30.Text = "Company"
        '
        'btNewRef
        '
        Me.btNewRef.Location = New System.Drawing.Point(680, 42)
        Me.btNewRef.Name = "btNewRef"
        Me.btNewRef.Size = New System.Drawing.Size(104, 23)
        Me.btNewRef.TabIndex = 165
        Me.btNewRef.Text = "New Ref."
        Me.btNewRef.UseVisualStyleBackColor = True
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(294, 155)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(96, 13)
        Me.Label29.TabIndex = 113
        Me.Label29.Text = "Mode Of Transport"
        '
        'cbModTran
        '
        Me.cbModTran.DropDownWidth = 250
        Me.cbModTran.Enabled = False
        Me.cbModTran.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbModTran.FormattingEnabled = True
        Me.cbModTran.Location = New System.Drawing.Point(396, 150)
        Me.cbModTran.Name = "cbModTran"
        Me.cbModTran.Size = New System.Drawing.Size(127, 21)
        Me.cbModTran.TabIndex = 112
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(470, 85)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(103, 13)
        Me.Label23.TabIndex = 111
        Me.Label23.Text = "Processing Indicator"
        '
        'txShipName
        '
        Me.txShipName.Enabled = False
        Me.txShipName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipName.Location = New System.Drawing.Point(396, 128)
        Me.txShipName.Name = "txShipName"
        Me.txShipName.Size = New System.Drawing.Size(294, 20)
        Me.txShipName.TabIndex = 137
        '
        'btSelect
        '
        Me.btSelect.Location = New System.Drawing.Point(680, 10)
        Me.btSelect.Name = "btSelect"
        Me.btSelect.Size = New System.Drawing.Size(104, 31)
        Me.btSelect.TabIndex = 106
        Me.btSelect.Text = "Select Document"
        Me.btSelect.UseVisualStyleBackColor = True
        '
        'cbProcess
        '
        Me.cbProcess.DropDownWidth = 250
        Me.cbProcess.Enabled = False
        Me.cbProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbProcess.FormattingEnabled = True
        Me.cbProcess.Location = New System.Drawing.Point(581, 82)
        Me.cbProcess.Name = "cbProcess"
        Me.cbProcess.Size = New System.Drawing.Size(144, 21)
        Me.cbProcess.TabIndex = 110
        '
        'txUserId
        '
        Me.txUserId.Enabled = False
        Me.txUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txUserId.Location = New System.Drawing.Point(624, 153)
        Me.txUserId.Name = "txUserId"
        Me.txUserId.Size = New System.Drawing.Size(204, 20)
        Me.txUserId.TabIndex = 105
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(550, 156)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 104
        Me.Label13.Text = "XML User ID"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(99, 85)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(38, 13)
        Me.Label22.TabIndex = 156
        Me.Label22.Text = "Vessel"
        '
        'txVessel
        '
        Me.txVessel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVessel.Location = New System.Drawing.Point(141, 80)
        Me.txVessel.Name = "txVessel"
        Me.txVessel.Size = New System.Drawing.Size(321, 20)
        Me.txVessel.TabIndex = 157
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(698, 106)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 103
        Me.Label9.Text = "Branch"
        '
        'dtpArrival
        '
        Me.dtpArrival.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.CustomFormat = "dd/MM/yyyy"
        Me.dtpArrival.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpArrival.Location = New System.Drawing.Point(581, 59)
        Me.dtpArrival.Name = "dtpArrival"
        Me.dtpArrival.Size = New System.Drawing.Size(93, 20)
        Me.dtpArrival.TabIndex = 109
        '
        'txVoy
        '
        Me.txVoy.Enabled = False
        Me.txVoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVoy.Location = New System.Drawing.Point(396, 58)
        Me.txVoy.Name = "txVoy"
        Me.txVoy.Size = New System.Drawing.Size(110, 20)
        Me.txVoy.TabIndex = 108
        '
        'txComBranch
        '
        Me.txComBranch.Enabled = False
        Me.txComBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComBranch.Location = New System.Drawing.Point(745, 104)
        Me.txComBranch.Name = "txComBranch"
        Me.txComBranch.Size = New System.Drawing.Size(83, 20)
        Me.txComBranch.TabIndex = 102
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(347, 61)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 154
        Me.Label21.Text = "Voyage"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(46, 107)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 13)
        Me.Label10.TabIndex = 100
        Me.Label10.Text = "Company Tax No"
        '
        'txCallsign
        '
        Me.txCallsign.Enabled = False
        Me.txCallsign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txCallsign.Location = New System.Drawing.Point(141, 58)
        Me.txCallsign.Name = "txCallsign"
        Me.txCallsign.Size = New System.Drawing.Size(126, 20)
        Me.txCallsign.TabIndex = 107
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(95, 61)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(43, 13)
        Me.Label20.TabIndex = 152
        Me.Label20.Text = "Callsign"
        '
        'txComTaxNo
        '
        Me.txComTaxNo.Enabled = False
        Me.txComTaxNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComTaxNo.Location = New System.Drawing.Point(141, 104)
        Me.txComTaxNo.Name = "txComTaxNo"
        Me.txComTaxNo.Size = New System.Drawing.Size(189, 20)
        Me.txComTaxNo.TabIndex = 99
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(331, 130)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 149
        Me.Label16.Text = "Ship Agent"
        '
        'Button7
        '
        Me.Button7.Enabled = False
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Location = New System.Drawing.Point(263, 150)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(27, 23)
        Me.Button7.TabIndex = 96
        Me.Button7.Text = "F3"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(79, 154)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(56, 13)
        Me.Label26.TabIndex = 98
        Me.Label26.Text = "POD/POL"
        '
        'txPOD
        '
        Me.txPOD.Enabled = False
        Me.txPOD.Location = New System.Drawing.Point(141, 151)
        Me.txPOD.MaxLength = 5
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(116, 20)
        Me.txPOD.TabIndex = 97
        '
        'txShipId
        '
        Me.txShipId.DropDownWidth = 300
        Me.txShipId.Enabled = False
        Me.txShipId.FormattingEnabled = True
        Me.txShipId.Location = New System.Drawing.Point(141, 127)
        Me.txShipId.Name = "txShipId"
        Me.txShipId.Size = New System.Drawing.Size(189, 21)
        Me.txShipId.TabIndex = 140
        '
        'txRefNo
        '
        Me.txRefNo.Enabled = False
        Me.txRefNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefNo.Location = New System.Drawing.Point(396, 12)
        Me.txRefNo.Name = "txRefNo"
        Me.txRefNo.Size = New System.Drawing.Size(278, 20)
        Me.txRefNo.TabIndex = 48
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(38, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 13)
        Me.Label6.TabIndex = 136
        Me.Label6.Text = "Ship Agent Tax No."
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(307, 15)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 13)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Reference No."
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(698, 130)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 133
        Me.Label11.Text = "Branch"
        '
        'txRCNNo
        '
        Me.txRCNNo.Enabled = False
        Me.txRCNNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRCNNo.Location = New System.Drawing.Point(396, 36)
        Me.txRCNNo.Name = "txRCNNo"
        Me.txRCNNo.Size = New System.Drawing.Size(278, 20)
        Me.txRCNNo.TabIndex = 8
        '
        'txShipBranch
        '
        Me.txShipBranch.Enabled = False
        Me.txShipBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipBranch.Location = New System.Drawing.Point(745, 128)
        Me.txShipBranch.MaxLength = 6
        Me.txShipBranch.Name = "txShipBranch"
        Me.txShipBranch.Size = New System.Drawing.Size(83, 20)
        Me.txShipBranch.TabIndex = 45
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(294, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Receive Control No."
        '
        'txRefNoDoc
        '
        Me.txRefNoDoc.Enabled = False
        Me.txRefNoDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefNoDoc.Location = New System.Drawing.Point(141, 36)
        Me.txRefNoDoc.Name = "txRefNoDoc"
        Me.txRefNoDoc.Size = New System.Drawing.Size(149, 20)
        Me.txRefNoDoc.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(3, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Reference No.  Ducument"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(39, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Document Type"
        '
        'cbDoctype
        '
        Me.cbDoctype.FormattingEnabled = True
        Me.cbDoctype.Items.AddRange(New Object() {"VSED", "SAOPER", "CLIS", "MMAN"})
        Me.cbDoctype.Location = New System.Drawing.Point(141, 12)
        Me.cbDoctype.Name = "cbDoctype"
        Me.cbDoctype.Size = New System.Drawing.Size(149, 21)
        Me.cbDoctype.TabIndex = 0
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Red
        Me.Label19.Location = New System.Drawing.Point(82, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(37, 13)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = "Action"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txAction)
        Me.GroupBox2.Controls.Add(Me.Label28)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.txStatus)
        Me.GroupBox2.Controls.Add(Me.txDseq)
        Me.GroupBox2.Controls.Add(Me.gbMMAN)
        Me.GroupBox2.Controls.Add(Me.gbCLIS)
        Me.GroupBox2.Controls.Add(Me.gbSAOPER)
        Me.GroupBox2.Controls.Add(Me.cbAction)
        Me.GroupBox2.Controls.Add(Me.gbConList)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 341)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(836, 198)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Change Manifest Detail"
        '
        'txAction
        '
        Me.txAction.Enabled = False
        Me.txAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txAction.Location = New System.Drawing.Point(199, 14)
        Me.txAction.Name = "txAction"
        Me.txAction.Size = New System.Drawing.Size(113, 20)
        Me.txAction.TabIndex = 163
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(319, 17)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(37, 13)
        Me.Label28.TabIndex = 162
        Me.Label28.Text = "Status"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Red
        Me.Label25.Location = New System.Drawing.Point(4, 17)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(26, 13)
        Me.Label25.TabIndex = 94
        Me.Label25.Text = "Seq"
        '
        'txStatus
        '
        Me.txStatus.Enabled = False
        Me.txStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txStatus.Location = New System.Drawing.Point(359, 14)
        Me.txStatus.Name = "txStatus"
        Me.txStatus.Size = New System.Drawing.Size(113, 20)
        Me.txStatus.TabIndex = 161
        '
        'txDseq
        '
        Me.txDseq.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txDseq.Enabled = False
        Me.txDseq.Location = New System.Drawing.Point(32, 14)
        Me.txDseq.MaxLength = 17
        Me.txDseq.Name = "txDseq"
        Me.txDseq.Size = New System.Drawing.Size(45, 20)
        Me.txDseq.TabIndex = 93
        '
        'gbMMAN
        '
        Me.gbMMAN.Controls.Add(Me.txBLNo)
        Me.gbMMAN.Controls.Add(Me.Label8)
        Me.gbMMAN.Location = New System.Drawing.Point(6, 158)
        Me.gbMMAN.Name = "gbMMAN"
        Me.gbMMAN.Size = New System.Drawing.Size(464, 36)
        Me.gbMMAN.TabIndex = 160
        Me.gbMMAN.TabStop = False
        Me.gbMMAN.Text = "MMAN"
        '
        'txBLNo
        '
        Me.txBLNo.Location = New System.Drawing.Point(121, 11)
        Me.txBLNo.MaxLength = 35
        Me.txBLNo.Name = "txBLNo"
        Me.txBLNo.Size = New System.Drawing.Size(330, 20)
        Me.txBLNo.TabIndex = 131
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(78, 14)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 132
        Me.Label8.Text = "BL No."
        '
        'gbCLIS
        '
        Me.gbCLIS.Controls.Add(Me.txContainerNo)
        Me.gbCLIS.Controls.Add(Me.Label18)
        Me.gbCLIS.Location = New System.Drawing.Point(6, 121)
        Me.gbCLIS.Name = "gbCLIS"
        Me.gbCLIS.Size = New System.Drawing.Size(464, 35)
        Me.gbCLIS.TabIndex = 159
        Me.gbCLIS.TabStop = False
        Me.gbCLIS.Text = "CLIS"
        '
        'txContainerNo
        '
        Me.txContainerNo.Location = New System.Drawing.Point(121, 11)
        Me.txContainerNo.MaxLength = 17
        Me.txContainerNo.Name = "txContainerNo"
        Me.txContainerNo.Size = New System.Drawing.Size(330, 20)
        Me.txContainerNo.TabIndex = 129
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(49, 14)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 13)
        Me.Label18.TabIndex = 130
        Me.Label18.Text = "Container No."
        '
        'gbSAOPER
        '
        Me.gbSAOPER.Controls.Add(Me.txNoHBL)
        Me.gbSAOPER.Controls.Add(Me.Label32)
        Me.gbSAOPER.Controls.Add(Me.Label7)
        Me.gbSAOPER.Controls.Add(Me.txOptBranch)
        Me.gbSAOPER.Controls.Add(Me.Label5)
        Me.gbSAOPER.Controls.Add(Me.txOptName)
        Me.gbSAOPER.Controls.Add(Me.cbOperator)
        Me.gbSAOPER.Controls.Add(Me.Label17)
        Me.gbSAOPER.Location = New System.Drawing.Point(6, 36)
        Me.gbSAOPER.Name = "gbSAOPER"
        Me.gbSAOPER.Size = New System.Drawing.Size(464, 84)
        Me.gbSAOPER.TabIndex = 158
        Me.gbSAOPER.TabStop = False
        Me.gbSAOPER.Text = "SAOPER"
        '
        'txNoHBL
        '
        Me.txNoHBL.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txNoHBL.Location = New System.Drawing.Point(121, 60)
        Me.txNoHBL.MaxLength = 6
        Me.txNoHBL.Name = "txNoHBL"
        Me.txNoHBL.Size = New System.Drawing.Size(83, 20)
        Me.txNoHBL.TabIndex = 151
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(58, 63)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(57, 13)
        Me.Label32.TabIndex = 152
        Me.Label32.Text = "No of HBL"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(26, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 13)
        Me.Label7.TabIndex = 138
        Me.Label7.Text = "Operator Tax No."
        '
        'txOptBranch
        '
        Me.txOptBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOptBranch.Location = New System.Drawing.Point(368, 13)
        Me.txOptBranch.MaxLength = 6
        Me.txOptBranch.Name = "txOptBranch"
        Me.txOptBranch.Size = New System.Drawing.Size(83, 20)
        Me.txOptBranch.TabIndex = 127
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(325, 16)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "Branch"
        '
        'txOptName
        '
        Me.txOptName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOptName.Location = New System.Drawing.Point(121, 37)
        Me.txOptName.Name = "txOptName"
        Me.txOptName.Size = New System.Drawing.Size(330, 20)
        Me.txOptName.TabIndex = 139
        '
        'cbOperator
        '
        Me.cbOperator.DropDownWidth = 300
        Me.cbOperator.FormattingEnabled = True
        Me.cbOperator.Location = New System.Drawing.Point(121, 12)
        Me.cbOperator.Name = "cbOperator"
        Me.cbOperator.Size = New System.Drawing.Size(199, 21)
        Me.cbOperator.TabIndex = 135
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(67, 41)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 13)
        Me.Label17.TabIndex = 150
        Me.Label17.Text = "Operator"
        '
        'cbAction
        '
        Me.cbAction.DropDownWidth = 250
        Me.cbAction.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbAction.FormattingEnabled = True
        Me.cbAction.Location = New System.Drawing.Point(125, 14)
        Me.cbAction.Name = "cbAction"
        Me.cbAction.Size = New System.Drawing.Size(68, 21)
        Me.cbAction.TabIndex = 155
        '
        'gbConList
        '
        Me.gbConList.Controls.Add(Me.cbReaType)
        Me.gbConList.Controls.Add(Me.cbReaCode)
        Me.gbConList.Controls.Add(Me.Label12)
        Me.gbConList.Controls.Add(Me.Label14)
        Me.gbConList.Controls.Add(Me.Label15)
        Me.gbConList.Controls.Add(Me.lsSubDet)
        Me.gbConList.Controls.Add(Me.btnDelSub)
        Me.gbConList.Controls.Add(Me.btnAddSub)
        Me.gbConList.Controls.Add(Me.txSDSeq)
        Me.gbConList.Location = New System.Drawing.Point(479, 10)
        Me.gbConList.Name = "gbConList"
        Me.gbConList.Size = New System.Drawing.Size(346, 185)
        Me.gbConList.TabIndex = 148
        Me.gbConList.TabStop = False
        Me.gbConList.Text = "Reason Detail"
        '
        'cbReaType
        '
        Me.cbReaType.DropDownWidth = 250
        Me.cbReaType.FormattingEnabled = True
        Me.cbReaType.Location = New System.Drawing.Point(205, 15)
        Me.cbReaType.Name = "cbReaType"
        Me.cbReaType.Size = New System.Drawing.Size(129, 21)
        Me.cbReaType.TabIndex = 92
        '
        'cbReaCode
        '
        Me.cbReaCode.DropDownWidth = 250
        Me.cbReaCode.FormattingEnabled = True
        Me.cbReaCode.Location = New System.Drawing.Point(206, 38)
        Me.cbReaCode.Name = "cbReaCode"
        Me.cbReaCode.Size = New System.Drawing.Size(128, 21)
        Me.cbReaCode.TabIndex = 52
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(129, 42)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(72, 13)
        Me.Label12.TabIndex = 88
        Me.Label12.Text = "Reason Code"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(12, 20)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(26, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Text = "Seq"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(128, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(71, 13)
        Me.Label15.TabIndex = 85
        Me.Label15.Text = "Reason Type"
        '
        'lsSubDet
        '
        Me.lsSubDet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader9, Me.ColumnHeader12, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15})
        Me.lsSubDet.FullRowSelect = True
        Me.lsSubDet.GridLines = True
        Me.lsSubDet.Location = New System.Drawing.Point(12, 89)
        Me.lsSubDet.Name = "lsSubDet"
        Me.lsSubDet.Size = New System.Drawing.Size(323, 92)
        Me.lsSubDet.TabIndex = 82
        Me.lsSubDet.UseCompatibleStateImageBehavior = False
        Me.lsSubDet.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "select"
        Me.ColumnHeader9.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "seq"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader12.Width = 45
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Reference"
        Me.ColumnHeader10.Width = 0
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "DocType"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Keydata"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader13.Width = 0
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Reason Type"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader14.Width = 120
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Reason Code"
        Me.ColumnHeader15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader15.Width = 120
        '
        'btnDelSub
        '
        Me.btnDelSub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelSub.Location = New System.Drawing.Point(274, 62)
        Me.btnDelSub.Name = "btnDelSub"
        Me.btnDelSub.Size = New System.Drawing.Size(60, 24)
        Me.btnDelSub.TabIndex = 57
        Me.btnDelSub.Text = "&Delete"
        Me.btnDelSub.UseVisualStyleBackColor = True
        '
        'btnAddSub
        '
        Me.btnAddSub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddSub.Location = New System.Drawing.Point(204, 62)
        Me.btnAddSub.Name = "btnAddSub"
        Me.btnAddSub.Size = New System.Drawing.Size(60, 24)
        Me.btnAddSub.TabIndex = 56
        Me.btnAddSub.Text = "&Add"
        Me.btnAddSub.UseVisualStyleBackColor = True
        '
        'txSDSeq
        '
        Me.txSDSeq.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txSDSeq.Enabled = False
        Me.txSDSeq.Location = New System.Drawing.Point(44, 17)
        Me.txSDSeq.MaxLength = 17
        Me.txSDSeq.Name = "txSDSeq"
        Me.txSDSeq.Size = New System.Drawing.Size(74, 20)
        Me.txSDSeq.TabIndex = 50
        '
        'lsDetail
        '
        Me.lsDetail.CheckBoxes = True
        Me.lsDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader16, Me.ColumnHeader20, Me.ColumnHeader17, Me.ColumnHeader4, Me.ColumnHeader8, Me.ColumnHeader2, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lsDetail.FullRowSelect = True
        Me.lsDetail.GridLines = True
        Me.lsDetail.Location = New System.Drawing.Point(12, 205)
        Me.lsDetail.Name = "lsDetail"
        Me.lsDetail.Size = New System.Drawing.Size(836, 134)
        Me.lsDetail.TabIndex = 2
        Me.lsDetail.UseCompatibleStateImageBehavior = False
        Me.lsDetail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 30
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Seq"
        Me.ColumnHeader16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Status"
        Me.ColumnHeader20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader20.Width = 100
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Action"
        Me.ColumnHeader17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader17.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Oper. Tax No."
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Oper. Branch"
        Me.ColumnHeader8.Width = 80
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "No of HBL"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "BL No"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 150
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Container No."
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 150
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(732, 554)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(55, 23)
        Me.btSave.TabIndex = 3
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(793, 554)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(55, 23)
        Me.btClose.TabIndex = 4
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btExport
        '
        Me.btExport.Location = New System.Drawing.Point(501, 554)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(55, 23)
        Me.btExport.TabIndex = 5
        Me.btExport.Text = "Export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'btSAll
        '
        Me.btSAll.Location = New System.Drawing.Point(14, 180)
        Me.btSAll.Name = "btSAll"
        Me.btSAll.Size = New System.Drawing.Size(75, 23)
        Me.btSAll.TabIndex = 7
        Me.btSAll.Text = "Select All"
        Me.btSAll.UseVisualStyleBackColor = True
        '
        'btDSAll
        '
        Me.btDSAll.Location = New System.Drawing.Point(95, 180)
        Me.btDSAll.Name = "btDSAll"
        Me.btDSAll.Size = New System.Drawing.Size(75, 23)
        Me.btDSAll.TabIndex = 8
        Me.btDSAll.Text = "Deselect All"
        Me.btDSAll.UseVisualStyleBackColor = True
        '
        'btExResData
        '
        Me.btExResData.Location = New System.Drawing.Point(7, 14)
        Me.btExResData.Name = "btExResData"
        Me.btExResData.Size = New System.Drawing.Size(102, 23)
        Me.btExResData.TabIndex = 6
        Me.btExResData.Text = "Export XML Res"
        Me.btExResData.UseVisualStyleBackColor = True
        '
        'btEdit
        '
        Me.btEdit.Location = New System.Drawing.Point(671, 554)
        Me.btEdit.Name = "btEdit"
        Me.btEdit.Size = New System.Drawing.Size(55, 23)
        Me.btEdit.TabIndex = 63
        Me.btEdit.Text = "Edit"
        Me.btEdit.UseVisualStyleBackColor = True
        '
        'btImXMLData
        '
        Me.btImXMLData.Location = New System.Drawing.Point(126, 15)
        Me.btImXMLData.Name = "btImXMLData"
        Me.btImXMLData.Size = New System.Drawing.Size(107, 23)
        Me.btImXMLData.TabIndex = 64
        Me.btImXMLData.Text = "Import XML Data"
        Me.btImXMLData.UseVisualStyleBackColor = True
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(605, 183)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(97, 15)
        Me.Label24.TabIndex = 131
        Me.Label24.Text = "Sumary Detail"
        '
        'txSummary
        '
        Me.txSummary.Enabled = False
        Me.txSummary.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txSummary.Location = New System.Drawing.Point(709, 180)
        Me.txSummary.Name = "txSummary"
        Me.txSummary.Size = New System.Drawing.Size(139, 20)
        Me.txSummary.TabIndex = 112
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btImXMLData)
        Me.GroupBox6.Controls.Add(Me.btExResData)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 540)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(239, 41)
        Me.GroupBox6.TabIndex = 161
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Ship Agent"
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.btImResData)
        Me.GroupBox7.Controls.Add(Me.btExXMLData)
        Me.GroupBox7.Location = New System.Drawing.Point(256, 540)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(239, 41)
        Me.GroupBox7.TabIndex = 162
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "SOC"
        '
        'btImResData
        '
        Me.btImResData.Location = New System.Drawing.Point(126, 15)
        Me.btImResData.Name = "btImResData"
        Me.btImResData.Size = New System.Drawing.Size(107, 23)
        Me.btImResData.TabIndex = 64
        Me.btImResData.Text = "Import XML Res"
        Me.btImResData.UseVisualStyleBackColor = True
        '
        'btExXMLData
        '
        Me.btExXMLData.Location = New System.Drawing.Point(6, 14)
        Me.btExXMLData.Name = "btExXMLData"
        Me.btExXMLData.Size = New System.Drawing.Size(103, 23)
        Me.btExXMLData.TabIndex = 6
        Me.btExXMLData.Text = "Export XML Data"
        Me.btExXMLData.UseVisualStyleBackColor = True
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(190, 184)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(89, 13)
        Me.Label27.TabIndex = 152
        Me.Label27.Text = "Operator Tax No."
        '
        'cbOperSearch
        '
        Me.cbOperSearch.DropDownWidth = 300
        Me.cbOperSearch.FormattingEnabled = True
        Me.cbOperSearch.Location = New System.Drawing.Point(285, 180)
        Me.cbOperSearch.Name = "cbOperSearch"
        Me.cbOperSearch.Size = New System.Drawing.Size(199, 21)
        Me.cbOperSearch.TabIndex = 151
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(491, 179)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(75, 23)
        Me.btSearch.TabIndex = 163
        Me.btSearch.Text = "Search"
        Me.btSearch.UseVisualStyleBackColor = True
        '
        'btNew
        '
        Me.btNew.Location = New System.Drawing.Point(610, 554)
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(55, 23)
        Me.btNew.TabIndex = 164
        Me.btNew.Text = "New"
        Me.btNew.UseVisualStyleBackColor = True
        '
        'frmSHBE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(858, 585)
        Me.Controls.Add(Me.btNew)
        Me.Controls.Add(Me.btSearch)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.cbOperSearch)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.txSummary)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.btEdit)
        Me.Controls.Add(Me.btDSAll)
        Me.Controls.Add(Me.btSAll)
        Me.Controls.Add(Me.btExport)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.lsDetail)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSHBE"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Change Manifest"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.gbMMAN.ResumeLayout(False)
        Me.gbMMAN.PerformLayout()
        Me.gbCLIS.ResumeLayout(False)
        Me.gbCLIS.PerformLayout()
        Me.gbSAOPER.ResumeLayout(False)
        Me.gbSAOPER.PerformLayout()
        Me.gbConList.ResumeLayout(False)
        Me.gbConList.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
