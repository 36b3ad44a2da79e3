Partial Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMMAN_ex))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.txBerthNo = New System.Windows.Forms.TextBox
        Me.Label44 = New System.Windows.Forms.Label
        Me.txStatus_b2b = New System.Windows.Forms.TextBox
        Me.btSaveH = New System.Windows.Forms.Button
        Me.btEditH = New System.Windows.Forms.Button
        Me.txShipId = New System.Windows.Forms.ComboBox
        Me.txShipCode = New System.Windows.Forms.TextBox
        Me.cbOperator = New System.Windows.Forms.ComboBox
        Me.dtpArrival = New System.Windows.Forms.DateTimePicker
        Me.btRcv = New System.Windows.Forms.Button
        Me.btPrint = New System.Windows.Forms.Button
        Me.btVessel = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txOptBranch = New System.Windows.Forms.TextBox
        Me.txOptName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.txCallsign = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txShipBranch = New System.Windows.Forms.TextBox
        Me.txUserId = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.txShipName = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txProcess = New System.Windows.Forms.TextBox
        Me.txVoy = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txRCVNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txRefno = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btMark = New System.Windows.Forms.Button
        Me.btGoods = New System.Windows.Forms.Button
        Me.Label34 = New System.Windows.Forms.Label
        Me.txMarkNo = New System.Windows.Forms.TextBox
        Me.Label33 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txResponse = New System.Windows.Forms.TextBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.gbFreight = New System.Windows.Forms.GroupBox
        Me.txFSeq = New System.Windows.Forms.TextBox
        Me.btFClose = New System.Windows.Forms.Button
        Me.btFDel = New System.Windows.Forms.Button
        Me.btFSave = New System.Windows.Forms.Button
        Me.Label36 = New System.Windows.Forms.Label
        Me.cbCurrCFS = New System.Windows.Forms.ComboBox
        Me.txCFS = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.cbCurrCY = New System.Windows.Forms.ComboBox
        Me.txCY = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.cbCurrTHC = New System.Windows.Forms.ComboBox
        Me.txTHC = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.cbCurrCAF = New System.Windows.Forms.ComboBox
        Me.txCAF = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.cbCurrBAF = New System.Windows.Forms.ComboBox
        Me.txBAF = New System.Windows.Forms.TextBox
        Me.Label41 = New System.Windows.Forms.Label
        Me.cbCurrBasic = New System.Windows.Forms.ComboBox
        Me.txBasic = New System.Windows.Forms.TextBox
        Me.Label42 = New System.Windows.Forms.Label
        Me.cbCurrFrieght = New System.Windows.Forms.ComboBox
        Me.txFrieght = New System.Windows.Forms.TextBox
        Me.cbAppCn = New System.Windows.Forms.ComboBox
        Me.cbNotiCn = New System.Windows.Forms.ComboBox
        Me.cbCneeCn = New System.Windows.Forms.ComboBox
        Me.cbShpCn = New System.Windows.Forms.ComboBox
        Me.txBLNo_old = New System.Windows.Forms.TextBox
        Me.btApplidel = New System.Windows.Forms.Button
        Me.btNotidel = New System.Windows.Forms.Button
        Me.btConsidel = New System.Windows.Forms.Button
        Me.btFreight = New System.Windows.Forms.Button
        Me.btShipdel = New System.Windows.Forms.Button
        Me.Label35 = New System.Windows.Forms.Label
        Me.txUCR = New System.Windows.Forms.TextBox
        Me.btApplicant = New System.Windows.Forms.Button
        Me.cbShed = New System.Windows.Forms.ComboBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.btNotify = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.btConsignee = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.txApplicant = New System.Windows.Forms.TextBox
        Me.btShipper = New System.Windows.Forms.Button
        Me.Label31 = New System.Windows.Forms.Label
        Me.txNotify = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txConsignee = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.txShipper = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txBLNo = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txDel = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.txPOL = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txPOD = New System.Windows.Forms.TextBox
        Me.cbIMOClass = New System.Windows.Forms.ComboBox
        Me.cbUNNo = New System.Windows.Forms.ComboBox
        Me.cbMovement = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.cbCargoType = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.txMeasure = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.cbGUnit = New System.Windows.Forms.ComboBox
        Me.cbMUnit = New System.Windows.Forms.ComboBox
        Me.cbPUnit = New System.Windows.Forms.ComboBox
        Me.txGross = New System.Windows.Forms.TextBox
        Me.txPackage = New System.Windows.Forms.TextBox
        Me.txGoods = New System.Windows.Forms.TextBox
        Me.gbConList = New System.Windows.Forms.GroupBox
        Me.txApplicant_all = New System.Windows.Forms.TextBox
        Me.cbSCargoType = New System.Windows.Forms.ComboBox
        Me.txNotify_all = New System.Windows.Forms.TextBox
        Me.label78 = New System.Windows.Forms.Label
        Me.txCnee_all = New System.Windows.Forms.TextBox
        Me.txRackInd = New System.Windows.Forms.ComboBox
        Me.txShipper_all = New System.Windows.Forms.TextBox
        Me.txSDSeq = New System.Windows.Forms.TextBox
        Me.cbConStatus = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbSIMOClass = New System.Windows.Forms.ComboBox
        Me.txApplicantCode = New System.Windows.Forms.TextBox
        Me.cbSUNNo = New System.Windows.Forms.ComboBox
        Me.txNotifyCode = New System.Windows.Forms.TextBox
        Me.lsSubDet = New System.Windows.Forms.ListView
        Me.columnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader12 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader8 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader9 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.columnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.txConsigneeCode = New System.Windows.Forms.TextBox
        Me.txShipperCode = New System.Windows.Forms.TextBox
        Me.btnSaveSub = New System.Windows.Forms.Button
        Me.btnDelSub = New System.Windows.Forms.Button
        Me.btnAddSub = New System.Windows.Forms.Button
        Me.txContainerNo = New System.Windows.Forms.TextBox
        Me.label9 = New System.Windows.Forms.Label
        Me.label57 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.txStatus = New System.Windows.Forms.TextBox
        Me.btSelect = New System.Windows.Forms.Button
        Me.btDesel = New System.Windows.Forms.Button
        Me.btSetAuto = New System.Windows.Forms.Button
        Me.btSearch = New System.Windows.Forms.Button
        Me.txBlSearch = New System.Windows.Forms.TextBox
        Me.btCopy = New System.Windows.Forms.Button
        Me.btSave = New System.Windows.Forms.Button
        Me.btDel = New System.Windows.Forms.Button
        Me.btAdd = New System.Windows.Forms.Button
        Me.lsMMAN = New System.Windows.Forms.ListView
        Me.ColumnHeader10 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader11 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader13 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader14 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader15 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader16 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader19 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader18 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader17 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader20 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader21 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader22 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader23 = New System.Windows.Forms.ColumnHeader
        Me.btClose = New System.Windows.Forms.Button
        Me.btEdit = New System.Windows.Forms.Button
        Me.btExport = New System.Windows.Forms.Button
        Me.btHSave = New System.Windows.Forms.Button
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.txStatus_bkk = New System.Windows.Forms.TextBox
        Me.txStatus_md = New System.Windows.Forms.TextBox
        Me.txStatus_lcb = New System.Windows.Forms.TextBox
        Me.btXML = New System.Windows.Forms.Button
        Me.btReSeq = New System.Windows.Forms.Button
        Me.btExpEDI = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.btExpPAT = New System.Windows.Forms.Button
        Me.btCopyRef = New System.Windows.Forms.Button
        Me.btAuto = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.gbFreight.SuspendLayout()
        Me.gbConList.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label45)
        Me.GroupBox1.Controls.Add(Me.txBerthNo)
        Me.GroupBox1.Controls.Add(Me.Label44)
        Me.GroupBox1.Controls.Add(Me.txStatus_b2b)
        Me.GroupBox1.Controls.Add(Me.btSaveH)
        Me.GroupBox1.Controls.Add(Me.btEditH)
        Me.GroupBox1.Controls.Add(Me.txShipId)
        Me.GroupBox1.Controls.Add(Me.txShipCode)
        Me.GroupBox1.Controls.Add(Me.cbOperator)
        Me.GroupBox1.Controls.Add(Me.dtpArrival)
        Me.GroupBox1.Controls.Add(Me.btRcv)
        Me.GroupBox1.Controls.Add(Me.btPrint)
        Me.GroupBox1.Controls.Add(Me.btVessel)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txOptBranch)
        Me.GroupBox1.Controls.Add(Me.txOptName)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txCallsign)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txShipBranch)
        Me.GroupBox1.Controls.Add(Me.txUserId)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txShipName)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txProcess)
        Me.GroupBox1.Controls.Add(Me.txVoy)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txRCVNo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txRefno)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(8, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(988, 107)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "MMAN Information"
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label45.ForeColor = System.Drawing.Color.Red
        Me.Label45.Location = New System.Drawing.Point(349, 38)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(49, 13)
        Me.Label45.TabIndex = 198
        Me.Label45.Text = "Berth No"
        '
        'txBerthNo
        '
        Me.txBerthNo.Enabled = False
        Me.txBerthNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBerthNo.Location = New System.Drawing.Point(399, 35)
        Me.txBerthNo.Name = "txBerthNo"
        Me.txBerthNo.Size = New System.Drawing.Size(76, 20)
        Me.txBerthNo.TabIndex = 197
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label44.Location = New System.Drawing.Point(828, 86)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(27, 13)
        Me.Label44.TabIndex = 189
        Me.Label44.Text = "B2B"
        '
        'txStatus_b2b
        '
        Me.txStatus_b2b.Enabled = False
        Me.txStatus_b2b.Location = New System.Drawing.Point(861, 83)
        Me.txStatus_b2b.MaxLength = 12
        Me.txStatus_b2b.Name = "txStatus_b2b"
        Me.txStatus_b2b.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_b2b.TabIndex = 188
        '
        'btSaveH
        '
        Me.btSaveH.Enabled = False
        Me.btSaveH.Location = New System.Drawing.Point(907, 12)
        Me.btSaveH.Name = "btSaveH"
        Me.btSaveH.Size = New System.Drawing.Size(74, 23)
        Me.btSaveH.TabIndex = 62
        Me.btSaveH.Text = "Save"
        Me.btSaveH.UseVisualStyleBackColor = True
        '
        'btEditH
        '
        Me.btEditH.Enabled = False
        Me.btEditH.Location = New System.Drawing.Point(844, 12)
        Me.btEditH.Name = "btEditH"
        Me.btEditH.Size = New System.Drawing.Size(60, 23)
        Me.btEditH.TabIndex = 61
        Me.btEditH.Text = "Edit"
        Me.btEditH.UseVisualStyleBackColor = True
        '
        'txShipId
        '
        Me.txShipId.DropDownWidth = 250
        Me.txShipId.Enabled = False
        Me.txShipId.FormattingEnabled = True
        Me.txShipId.Location = New System.Drawing.Point(112, 59)
        Me.txShipId.Name = "txShipId"
        Me.txShipId.Size = New System.Drawing.Size(199, 21)
        Me.txShipId.TabIndex = 60
        '
        'txShipCode
        '
        Me.txShipCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipCode.Location = New System.Drawing.Point(4, 58)
        Me.txShipCode.Name = "txShipCode"
        Me.txShipCode.Size = New System.Drawing.Size(11, 20)
        Me.txShipCode.TabIndex = 58
        Me.txShipCode.Visible = False
        '
        'cbOperator
        '
        Me.cbOperator.DropDownWidth = 250
        Me.cbOperator.FormattingEnabled = True
        Me.cbOperator.Location = New System.Drawing.Point(112, 82)
        Me.cbOperator.Name = "cbOperator"
        Me.cbOperator.Size = New System.Drawing.Size(199, 21)
        Me.cbOperator.TabIndex = 2
        '
        'dtpArrival
        '
        Me.dtpArrival.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.CustomFormat = "dd/MM/yyyy   HH:mm:ss"
        Me.dtpArrival.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpArrival.Location = New System.Drawing.Point(835, 58)
        Me.dtpArrival.Name = "dtpArrival"
        Me.dtpArrival.Size = New System.Drawing.Size(146, 20)
        Me.dtpArrival.TabIndex = 56
        '
        'btRcv
        '
        Me.btRcv.Location = New System.Drawing.Point(641, 12)
        Me.btRcv.Name = "btRcv"
        Me.btRcv.Size = New System.Drawing.Size(27, 23)
        Me.btRcv.TabIndex = 55
        Me.btRcv.Text = "...."
        Me.btRcv.UseVisualStyleBackColor = True
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(769, 13)
        Me.btPrint.Name = "btPrint"
        Me.btPrint.Size = New System.Drawing.Size(74, 23)
        Me.btPrint.TabIndex = 54
        Me.btPrint.Text = "Print"
        Me.btPrint.UseVisualStyleBackColor = True
        '
        'btVessel
        '
        Me.btVessel.Location = New System.Drawing.Point(673, 13)
        Me.btVessel.Name = "btVessel"
        Me.btVessel.Size = New System.Drawing.Size(93, 23)
        Me.btVessel.TabIndex = 53
        Me.btVessel.Text = "Select Vessel"
        Me.btVessel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(645, 85)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Branch"
        '
        'txOptBranch
        '
        Me.txOptBranch.Enabled = False
        Me.txOptBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOptBranch.Location = New System.Drawing.Point(686, 82)
        Me.txOptBranch.Name = "txOptBranch"
        Me.txOptBranch.Size = New System.Drawing.Size(88, 20)
        Me.txOptBranch.TabIndex = 51
        '
        'txOptName
        '
        Me.txOptName.Enabled = False
        Me.txOptName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOptName.Location = New System.Drawing.Point(315, 82)
        Me.txOptName.Name = "txOptName"
        Me.txOptName.Size = New System.Drawing.Size(330, 20)
        Me.txOptName.TabIndex = 50
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(10, 85)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 13)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "Container Operator"
        '
        'txCallsign
        '
        Me.txCallsign.Enabled = False
        Me.txCallsign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txCallsign.Location = New System.Drawing.Point(112, 36)
        Me.txCallsign.Name = "txCallsign"
        Me.txCallsign.Size = New System.Drawing.Size(83, 20)
        Me.txCallsign.TabIndex = 47
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(481, 39)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Processing Indicator"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.Location = New System.Drawing.Point(645, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "Branch"
        '
        'txShipBranch
        '
        Me.txShipBranch.Enabled = False
        Me.txShipBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipBranch.Location = New System.Drawing.Point(686, 59)
        Me.txShipBranch.Name = "txShipBranch"
        Me.txShipBranch.Size = New System.Drawing.Size(88, 20)
        Me.txShipBranch.TabIndex = 40
        '
        'txUserId
        '
        Me.txUserId.Enabled = False
        Me.txUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txUserId.Location = New System.Drawing.Point(766, 36)
        Me.txUserId.Name = "txUserId"
        Me.txUserId.Size = New System.Drawing.Size(190, 20)
        Me.txUserId.TabIndex = 33
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(692, 39)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "XML User ID"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(775, 62)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "Dept. Date"
        '
        'txShipName
        '
        Me.txShipName.Enabled = False
        Me.txShipName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipName.Location = New System.Drawing.Point(315, 59)
        Me.txShipName.Name = "txShipName"
        Me.txShipName.Size = New System.Drawing.Size(330, 20)
        Me.txShipName.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(15, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Ship Agent Tax ID"
        '
        'txProcess
        '
        Me.txProcess.Enabled = False
        Me.txProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txProcess.Location = New System.Drawing.Point(590, 36)
        Me.txProcess.Name = "txProcess"
        Me.txProcess.Size = New System.Drawing.Size(98, 20)
        Me.txProcess.TabIndex = 8
        '
        'txVoy
        '
        Me.txVoy.Enabled = False
        Me.txVoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVoy.Location = New System.Drawing.Point(249, 36)
        Me.txVoy.Name = "txVoy"
        Me.txVoy.Size = New System.Drawing.Size(92, 20)
        Me.txVoy.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(200, 38)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Voyage"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(66, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Callsign"
        '
        'txRCVNo
        '
        Me.txRCVNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRCVNo.Location = New System.Drawing.Point(414, 14)
        Me.txRCVNo.MaxLength = 17
        Me.txRCVNo.Name = "txRCVNo"
        Me.txRCVNo.Size = New System.Drawing.Size(224, 20)
        Me.txRCVNo.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(305, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Receive Control No."
        '
        'txRefno
        '
        Me.txRefno.Enabled = False
        Me.txRefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefno.Location = New System.Drawing.Point(112, 14)
        Me.txRefno.Name = "txRefno"
        Me.txRefno.Size = New System.Drawing.Size(189, 20)
        Me.txRefno.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(32, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Reference No."
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btMark)
        Me.GroupBox2.Controls.Add(Me.btGoods)
        Me.GroupBox2.Controls.Add(Me.Label34)
        Me.GroupBox2.Controls.Add(Me.txMarkNo)
        Me.GroupBox2.Controls.Add(Me.Label33)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.txGoods)
        Me.GroupBox2.Controls.Add(Me.gbConList)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 287)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(980, 304)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        '
        'btMark
        '
        Me.btMark.Location = New System.Drawing.Point(405, 278)
        Me.btMark.Name = "btMark"
        Me.btMark.Size = New System.Drawing.Size(27, 23)
        Me.btMark.TabIndex = 28
        Me.btMark.Text = "...."
        Me.btMark.UseVisualStyleBackColor = True
        '
        'btGoods
        '
        Me.btGoods.Location = New System.Drawing.Point(406, 256)
        Me.btGoods.Name = "btGoods"
        Me.btGoods.Size = New System.Drawing.Size(27, 23)
        Me.btGoods.TabIndex = 26
        Me.btGoods.Text = "...."
        Me.btGoods.UseVisualStyleBackColor = True
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.ForeColor = System.Drawing.Color.Red
        Me.Label34.Location = New System.Drawing.Point(46, 283)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(51, 13)
        Me.Label34.TabIndex = 150
        Me.Label34.Text = "Mark No."
        '
        'txMarkNo
        '
        Me.txMarkNo.Location = New System.Drawing.Point(103, 280)
        Me.txMarkNo.MaxLength = 512
        Me.txMarkNo.Name = "txMarkNo"
        Me.txMarkNo.Size = New System.Drawing.Size(296, 20)
        Me.txMarkNo.TabIndex = 27
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.Red
        Me.Label33.Location = New System.Drawing.Point(3, 261)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(94, 13)
        Me.Label33.TabIndex = 115
        Me.Label33.Text = "Goods Description"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txResponse)
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.GroupBox3.Controls.Add(Me.gbFreight)
        Me.GroupBox3.Controls.Add(Me.cbAppCn)
        Me.GroupBox3.Controls.Add(Me.cbNotiCn)
        Me.GroupBox3.Controls.Add(Me.cbCneeCn)
        Me.GroupBox3.Controls.Add(Me.cbShpCn)
        Me.GroupBox3.Controls.Add(Me.txBLNo_old)
        Me.GroupBox3.Controls.Add(Me.btApplidel)
        Me.GroupBox3.Controls.Add(Me.btNotidel)
        Me.GroupBox3.Controls.Add(Me.btConsidel)
        Me.GroupBox3.Controls.Add(Me.btFreight)
        Me.GroupBox3.Controls.Add(Me.btShipdel)
        Me.GroupBox3.Controls.Add(Me.Label35)
        Me.GroupBox3.Controls.Add(Me.txUCR)
        Me.GroupBox3.Controls.Add(Me.btApplicant)
        Me.GroupBox3.Controls.Add(Me.cbShed)
        Me.GroupBox3.Controls.Add(Me.Button9)
        Me.GroupBox3.Controls.Add(Me.btNotify)
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.Controls.Add(Me.Button7)
        Me.GroupBox3.Controls.Add(Me.btConsignee)
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.txApplicant)
        Me.GroupBox3.Controls.Add(Me.btShipper)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.txNotify)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.txConsignee)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.txShipper)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.txBLNo)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.txDel)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.txPOL)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.txPOD)
        Me.GroupBox3.Controls.Add(Me.cbIMOClass)
        Me.GroupBox3.Controls.Add(Me.cbUNNo)
        Me.GroupBox3.Controls.Add(Me.cbMovement)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.cbCargoType)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txMeasure)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.cbGUnit)
        Me.GroupBox3.Controls.Add(Me.cbMUnit)
        Me.GroupBox3.Controls.Add(Me.cbPUnit)
        Me.GroupBox3.Controls.Add(Me.txGross)
        Me.GroupBox3.Controls.Add(Me.txPackage)
        Me.GroupBox3.Location = New System.Drawing.Point(439, 11)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(534, 289)
        Me.GroupBox3.TabIndex = 148
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Detail Information"
        '
        'txResponse
        '
        Me.txResponse.Enabled = False
        Me.txResponse.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txResponse.ForeColor = System.Drawing.Color.Black
        Me.txResponse.Location = New System.Drawing.Point(161, 264)
        Me.txResponse.MaxLength = 512
        Me.txResponse.Name = "txResponse"
        Me.txResponse.Size = New System.Drawing.Size(371, 20)
        Me.txResponse.TabIndex = 139
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label43.ForeColor = System.Drawing.Color.Red
        Me.Label43.Location = New System.Drawing.Point(90, 267)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(75, 13)
        Me.Label43.TabIndex = 138
        Me.Label43.Text = "Response : "
        '
        'gbFreight
        '
        Me.gbFreight.Controls.Add(Me.txFSeq)
        Me.gbFreight.Controls.Add(Me.btFClose)
        Me.gbFreight.Controls.Add(Me.btFDel)
        Me.gbFreight.Controls.Add(Me.btFSave)
        Me.gbFreight.Controls.Add(Me.Label36)
        Me.gbFreight.Controls.Add(Me.cbCurrCFS)
        Me.gbFreight.Controls.Add(Me.txCFS)
        Me.gbFreight.Controls.Add(Me.Label37)
        Me.gbFreight.Controls.Add(Me.cbCurrCY)
        Me.gbFreight.Controls.Add(Me.txCY)
        Me.gbFreight.Controls.Add(Me.Label38)
        Me.gbFreight.Controls.Add(Me.cbCurrTHC)
        Me.gbFreight.Controls.Add(Me.txTHC)
        Me.gbFreight.Controls.Add(Me.Label39)
        Me.gbFreight.Controls.Add(Me.cbCurrCAF)
        Me.gbFreight.Controls.Add(Me.txCAF)
        Me.gbFreight.Controls.Add(Me.Label40)
        Me.gbFreight.Controls.Add(Me.cbCurrBAF)
        Me.gbFreight.Controls.Add(Me.txBAF)
        Me.gbFreight.Controls.Add(Me.Label41)
        Me.gbFreight.Controls.Add(Me.cbCurrBasic)
        Me.gbFreight.Controls.Add(Me.txBasic)
        Me.gbFreight.Controls.Add(Me.Label42)
        Me.gbFreight.Controls.Add(Me.cbCurrFrieght)
        Me.gbFreight.Controls.Add(Me.txFrieght)
        Me.gbFreight.Location = New System.Drawing.Point(76, 28)
        Me.gbFreight.Name = "gbFreight"
        Me.gbFreight.Size = New System.Drawing.Size(451, 227)
        Me.gbFreight.TabIndex = 128
        Me.gbFreight.TabStop = False
        Me.gbFreight.Text = "Charge List"
        Me.gbFreight.Visible = False
        '
        'txFSeq
        '
        Me.txFSeq.Location = New System.Drawing.Point(11, 22)
        Me.txFSeq.MaxLength = 17
        Me.txFSeq.Name = "txFSeq"
        Me.txFSeq.Size = New System.Drawing.Size(52, 20)
        Me.txFSeq.TabIndex = 111
        Me.txFSeq.Visible = False
        '
        'btFClose
        '
        Me.btFClose.Location = New System.Drawing.Point(367, 200)
        Me.btFClose.Name = "btFClose"
        Me.btFClose.Size = New System.Drawing.Size(75, 23)
        Me.btFClose.TabIndex = 110
        Me.btFClose.Text = "Close"
        Me.btFClose.UseVisualStyleBackColor = True
        '
        'btFDel
        '
        Me.btFDel.Location = New System.Drawing.Point(205, 200)
        Me.btFDel.Name = "btFDel"
        Me.btFDel.Size = New System.Drawing.Size(75, 23)
        Me.btFDel.TabIndex = 109
        Me.btFDel.Text = "Delete"
        Me.btFDel.UseVisualStyleBackColor = True
        '
        'btFSave
        '
        Me.btFSave.Location = New System.Drawing.Point(286, 200)
        Me.btFSave.Name = "btFSave"
        Me.btFSave.Size = New System.Drawing.Size(75, 23)
        Me.btFSave.TabIndex = 108
        Me.btFSave.Text = "Save"
        Me.btFSave.UseVisualStyleBackColor = True
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(25, 179)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(232, 13)
        Me.Label36.TabIndex = 107
        Me.Label36.Text = "Container Freight Station Charge(CFS Charge) : "
        '
        'cbCurrCFS
        '
        Me.cbCurrCFS.FormattingEnabled = True
        Me.cbCurrCFS.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbCurrCFS.Location = New System.Drawing.Point(388, 176)
        Me.cbCurrCFS.Name = "cbCurrCFS"
        Me.cbCurrCFS.Size = New System.Drawing.Size(54, 21)
        Me.cbCurrCFS.TabIndex = 106
        '
        'txCFS
        '
        Me.txCFS.Location = New System.Drawing.Point(263, 176)
        Me.txCFS.MaxLength = 17
        Me.txCFS.Name = "txCFS"
        Me.txCFS.Size = New System.Drawing.Size(121, 20)
        Me.txCFS.TabIndex = 105
        Me.txCFS.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(77, 152)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(180, 13)
        Me.Label37.TabIndex = 104
        Me.Label37.Text = "Container Yard Charge(CY Charge) : "
        '
        'cbCurrCY
        '
        Me.cbCurrCY.FormattingEnabled = True
        Me.cbCurrCY.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbCurrCY.Location = New System.Drawing.Point(388, 149)
        Me.cbCurrCY.Name = "cbCurrCY"
        Me.cbCurrCY.Size = New System.Drawing.Size(54, 21)
        Me.cbCurrCY.TabIndex = 103
        '
        'txCY
        '
        Me.txCY.Location = New System.Drawing.Point(263, 149)
        Me.txCY.MaxLength = 17
        Me.txCY.Name = "txCY"
        Me.txCY.Size = New System.Drawing.Size(121, 20)
        Me.txCY.TabIndex = 102
        Me.txCY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(91, 126)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(166, 13)
        Me.Label38.TabIndex = 101
        Me.Label38.Text = "Terminal Handling Charge(THC) : "
        '
        'cbCurrTHC
        '
        Me.cbCurrTHC.FormattingEnabled = True
        Me.cbCurrTHC.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbCurrTHC.Location = New System.Drawing.Point(388, 123)
        Me.cbCurrTHC.Name = "cbCurrTHC"
        Me.cbCurrTHC.Size = New System.Drawing.Size(54, 21)
        Me.cbCurrTHC.TabIndex = 100
        '
        'txTHC
        '
        Me.txTHC.Location = New System.Drawing.Point(263, 123)
        Me.txTHC.MaxLength = 17
        Me.txTHC.Name = "txTHC"
        Me.txTHC.Size = New System.Drawing.Size(121, 20)
        Me.txTHC.TabIndex = 99
        Me.txTHC.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.Black
        Me.Label39.Location = New System.Drawing.Point(85, 100)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(172, 13)
        Me.Label39.TabIndex = 98
        Me.Label39.Text = "Currency Adjustment Factor(CAF) : "
        '
        'cbCurrCAF
        '
        Me.cbCurrCAF.FormattingEnabled = True
        Me.cbCurrCAF.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbCurrCAF.Location = New System.Drawing.Point(388, 97)
        Me.cbCurrCAF.Name = "cbCurrCAF"
        Me.cbCurrCAF.Size = New System.Drawing.Size(54, 21)
        Me.cbCurrCAF.TabIndex = 97
        '
        'txCAF
        '
        Me.txCAF.Location = New System.Drawing.Point(263, 97)
        Me.txCAF.MaxLength = 17
        Me.txCAF.Name = "txCAF"
        Me.txCAF.Size = New System.Drawing.Size(121, 20)
        Me.txCAF.TabIndex = 96
        Me.txCAF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.Color.Black
        Me.Label40.Location = New System.Drawing.Point(93, 74)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(164, 13)
        Me.Label40.TabIndex = 95
        Me.Label40.Text = "Bunker Adjustment Factor(BAF) : "
        '
        'cbCurrBAF
        '
        Me.cbCurrBAF.FormattingEnabled = True
        Me.cbCurrBAF.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbCurrBAF.Location = New System.Drawing.Point(388, 71)
        Me.cbCurrBAF.Name = "cbCurrBAF"
        Me.cbCurrBAF.Size = New System.Drawing.Size(54, 21)
        Me.cbCurrBAF.TabIndex = 94
        '
        'txBAF
        '
        Me.txBAF.Location = New System.Drawing.Point(263, 71)
        Me.txBAF.MaxLength = 17
        Me.txBAF.Name = "txBAF"
        Me.txBAF.Size = New System.Drawing.Size(121, 20)
        Me.txBAF.TabIndex = 93
        Me.txBAF.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.ForeColor = System.Drawing.Color.Black
        Me.Label41.Location = New System.Drawing.Point(150, 48)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(107, 13)
        Me.Label41.TabIndex = 92
        Me.Label41.Text = "Basic Freight Value : "
        '
        'cbCurrBasic
        '
        Me.cbCurrBasic.FormattingEnabled = True
        Me.cbCurrBasic.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbCurrBasic.Location = New System.Drawing.Point(388, 45)
        Me.cbCurrBasic.Name = "cbCurrBasic"
        Me.cbCurrBasic.Size = New System.Drawing.Size(54, 21)
        Me.cbCurrBasic.TabIndex = 91
        '
        'txBasic
        '
        Me.txBasic.Location = New System.Drawing.Point(263, 45)
        Me.txBasic.MaxLength = 17
        Me.txBasic.Name = "txBasic"
        Me.txBasic.Size = New System.Drawing.Size(121, 20)
        Me.txBasic.TabIndex = 90
        Me.txBasic.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(152, 22)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(105, 13)
        Me.Label42.TabIndex = 89
        Me.Label42.Text = "Total Frieght Value : "
        '
        'cbCurrFrieght
        '
        Me.cbCurrFrieght.FormattingEnabled = True
        Me.cbCurrFrieght.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbCurrFrieght.Location = New System.Drawing.Point(388, 19)
        Me.cbCurrFrieght.Name = "cbCurrFrieght"
        Me.cbCurrFrieght.Size = New System.Drawing.Size(54, 21)
        Me.cbCurrFrieght.TabIndex = 88
        '
        'txFrieght
        '
        Me.txFrieght.Location = New System.Drawing.Point(263, 19)
        Me.txFrieght.MaxLength = 17
        Me.txFrieght.Name = "txFrieght"
        Me.txFrieght.Size = New System.Drawing.Size(121, 20)
        Me.txFrieght.TabIndex = 87
        Me.txFrieght.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbAppCn
        '
        Me.cbAppCn.DropDownWidth = 100
        Me.cbAppCn.FormattingEnabled = True
        Me.cbAppCn.Location = New System.Drawing.Point(423, 240)
        Me.cbAppCn.MaxLength = 2
        Me.cbAppCn.Name = "cbAppCn"
        Me.cbAppCn.Size = New System.Drawing.Size(51, 21)
        Me.cbAppCn.TabIndex = 137
        '
        'cbNotiCn
        '
        Me.cbNotiCn.DropDownWidth = 100
        Me.cbNotiCn.FormattingEnabled = True
        Me.cbNotiCn.Location = New System.Drawing.Point(423, 218)
        Me.cbNotiCn.MaxLength = 2
        Me.cbNotiCn.Name = "cbNotiCn"
        Me.cbNotiCn.Size = New System.Drawing.Size(51, 21)
        Me.cbNotiCn.TabIndex = 136
        '
        'cbCneeCn
        '
        Me.cbCneeCn.DropDownWidth = 100
        Me.cbCneeCn.FormattingEnabled = True
        Me.cbCneeCn.Location = New System.Drawing.Point(423, 196)
        Me.cbCneeCn.MaxLength = 2
        Me.cbCneeCn.Name = "cbCneeCn"
        Me.cbCneeCn.Size = New System.Drawing.Size(51, 21)
        Me.cbCneeCn.TabIndex = 135
        '
        'cbShpCn
        '
        Me.cbShpCn.DropDownWidth = 100
        Me.cbShpCn.FormattingEnabled = True
        Me.cbShpCn.Location = New System.Drawing.Point(423, 173)
        Me.cbShpCn.MaxLength = 2
        Me.cbShpCn.Name = "cbShpCn"
        Me.cbShpCn.Size = New System.Drawing.Size(51, 21)
        Me.cbShpCn.TabIndex = 134
        '
        'txBLNo_old
        '
        Me.txBLNo_old.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txBLNo_old.Enabled = False
        Me.txBLNo_old.Location = New System.Drawing.Point(381, 13)
        Me.txBLNo_old.MaxLength = 35
        Me.txBLNo_old.Name = "txBLNo_old"
        Me.txBLNo_old.Size = New System.Drawing.Size(147, 20)
        Me.txBLNo_old.TabIndex = 133
        '
        'btApplidel
        '
        Me.btApplidel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btApplidel.ForeColor = System.Drawing.Color.Red
        Me.btApplidel.Location = New System.Drawing.Point(474, 238)
        Me.btApplidel.Name = "btApplidel"
        Me.btApplidel.Size = New System.Drawing.Size(27, 23)
        Me.btApplidel.TabIndex = 132
        Me.btApplidel.Text = "C"
        Me.btApplidel.UseVisualStyleBackColor = True
        '
        'btNotidel
        '
        Me.btNotidel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btNotidel.ForeColor = System.Drawing.Color.Red
        Me.btNotidel.Location = New System.Drawing.Point(474, 216)
        Me.btNotidel.Name = "btNotidel"
        Me.btNotidel.Size = New System.Drawing.Size(27, 23)
        Me.btNotidel.TabIndex = 131
        Me.btNotidel.Text = "C"
        Me.btNotidel.UseVisualStyleBackColor = True
        '
        'btConsidel
        '
        Me.btConsidel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btConsidel.ForeColor = System.Drawing.Color.Red
        Me.btConsidel.Location = New System.Drawing.Point(474, 194)
        Me.btConsidel.Name = "btConsidel"
        Me.btConsidel.Size = New System.Drawing.Size(27, 23)
        Me.btConsidel.TabIndex = 130
        Me.btConsidel.Text = "C"
        Me.btConsidel.UseVisualStyleBackColor = True
        '
        'btFreight
        '
        Me.btFreight.Enabled = False
        Me.btFreight.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btFreight.Location = New System.Drawing.Point(4, 261)
        Me.btFreight.Name = "btFreight"
        Me.btFreight.Size = New System.Drawing.Size(84, 24)
        Me.btFreight.TabIndex = 89
        Me.btFreight.Text = "Freight Charge"
        Me.btFreight.UseVisualStyleBackColor = True
        '
        'btShipdel
        '
        Me.btShipdel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btShipdel.ForeColor = System.Drawing.Color.Red
        Me.btShipdel.Location = New System.Drawing.Point(474, 172)
        Me.btShipdel.Name = "btShipdel"
        Me.btShipdel.Size = New System.Drawing.Size(27, 23)
        Me.btShipdel.TabIndex = 129
        Me.btShipdel.Text = "C"
        Me.btShipdel.UseVisualStyleBackColor = True
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(278, 156)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(30, 13)
        Me.Label35.TabIndex = 127
        Me.Label35.Text = "UCR"
        '
        'txUCR
        '
        Me.txUCR.Location = New System.Drawing.Point(311, 152)
        Me.txUCR.MaxLength = 35
        Me.txUCR.Name = "txUCR"
        Me.txUCR.Size = New System.Drawing.Size(217, 20)
        Me.txUCR.TabIndex = 16
        '
        'btApplicant
        '
        Me.btApplicant.Location = New System.Drawing.Point(17, 218)
        Me.btApplicant.Name = "btApplicant"
        Me.btApplicant.Size = New System.Drawing.Size(27, 23)
        Me.btApplicant.TabIndex = 24
        Me.btApplicant.Text = "...."
        Me.btApplicant.UseVisualStyleBackColor = True
        Me.btApplicant.Visible = False
        '
        'cbShed
        '
        Me.cbShed.DropDownWidth = 250
        Me.cbShed.FormattingEnabled = True
        Me.cbShed.Location = New System.Drawing.Point(367, 81)
        Me.cbShed.MaxLength = 4
        Me.cbShed.Name = "cbShed"
        Me.cbShed.Size = New System.Drawing.Size(164, 21)
        Me.cbShed.TabIndex = 13
        '
        'Button9
        '
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.Location = New System.Drawing.Point(503, 104)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(27, 23)
        Me.Button9.TabIndex = 115
        Me.Button9.Text = "F3"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'btNotify
        '
        Me.btNotify.Location = New System.Drawing.Point(17, 196)
        Me.btNotify.Name = "btNotify"
        Me.btNotify.Size = New System.Drawing.Size(27, 23)
        Me.btNotify.TabIndex = 22
        Me.btNotify.Text = "...."
        Me.btNotify.UseVisualStyleBackColor = True
        Me.btNotify.Visible = False
        '
        'Button8
        '
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Location = New System.Drawing.Point(502, 57)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(27, 23)
        Me.Button8.TabIndex = 114
        Me.Button8.Text = "F3"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Location = New System.Drawing.Point(502, 35)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(27, 23)
        Me.Button7.TabIndex = 57
        Me.Button7.Text = "F3"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'btConsignee
        '
        Me.btConsignee.Location = New System.Drawing.Point(17, 174)
        Me.btConsignee.Name = "btConsignee"
        Me.btConsignee.Size = New System.Drawing.Size(27, 23)
        Me.btConsignee.TabIndex = 20
        Me.btConsignee.Text = "...."
        Me.btConsignee.UseVisualStyleBackColor = True
        Me.btConsignee.Visible = False
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(6, 243)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(96, 13)
        Me.Label32.TabIndex = 113
        Me.Label32.Text = "Transhipment App."
        '
        'txApplicant
        '
        Me.txApplicant.Enabled = False
        Me.txApplicant.Location = New System.Drawing.Point(103, 240)
        Me.txApplicant.MaxLength = 512
        Me.txApplicant.Name = "txApplicant"
        Me.txApplicant.Size = New System.Drawing.Size(318, 20)
        Me.txApplicant.TabIndex = 23
        '
        'btShipper
        '
        Me.btShipper.Location = New System.Drawing.Point(502, 173)
        Me.btShipper.Name = "btShipper"
        Me.btShipper.Size = New System.Drawing.Size(27, 87)
        Me.btShipper.TabIndex = 18
        Me.btShipper.Text = "...."
        Me.btShipper.UseVisualStyleBackColor = True
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(41, 221)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(61, 13)
        Me.Label31.TabIndex = 111
        Me.Label31.Text = "Notify Party"
        '
        'txNotify
        '
        Me.txNotify.Enabled = False
        Me.txNotify.Location = New System.Drawing.Point(103, 218)
        Me.txNotify.MaxLength = 512
        Me.txNotify.Name = "txNotify"
        Me.txNotify.Size = New System.Drawing.Size(318, 20)
        Me.txNotify.TabIndex = 21
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.Red
        Me.Label30.Location = New System.Drawing.Point(45, 199)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 13)
        Me.Label30.TabIndex = 109
        Me.Label30.Text = "Consignee"
        '
        'txConsignee
        '
        Me.txConsignee.Enabled = False
        Me.txConsignee.Location = New System.Drawing.Point(103, 196)
        Me.txConsignee.MaxLength = 512
        Me.txConsignee.Name = "txConsignee"
        Me.txConsignee.Size = New System.Drawing.Size(318, 20)
        Me.txConsignee.TabIndex = 19
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(59, 177)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 107
        Me.Label21.Text = "Shipper"
        '
        'txShipper
        '
        Me.txShipper.Enabled = False
        Me.txShipper.Location = New System.Drawing.Point(103, 174)
        Me.txShipper.MaxLength = 512
        Me.txShipper.Name = "txShipper"
        Me.txShipper.Size = New System.Drawing.Size(318, 20)
        Me.txShipper.TabIndex = 17
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Red
        Me.Label18.Location = New System.Drawing.Point(45, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 103
        Me.Label18.Text = "BL No."
        '
        'txBLNo
        '
        Me.txBLNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txBLNo.Location = New System.Drawing.Point(90, 13)
        Me.txBLNo.MaxLength = 35
        Me.txBLNo.Name = "txBLNo"
        Me.txBLNo.Size = New System.Drawing.Size(280, 20)
        Me.txBLNo.TabIndex = 1
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(286, 108)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(78, 13)
        Me.Label29.TabIndex = 101
        Me.Label29.Text = "Delivery Place "
        '
        'txDel
        '
        Me.txDel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txDel.Location = New System.Drawing.Point(367, 105)
        Me.txDel.MaxLength = 5
        Me.txDel.Name = "txDel"
        Me.txDel.Size = New System.Drawing.Size(135, 20)
        Me.txDel.TabIndex = 14
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(312, 83)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(52, 13)
        Me.Label28.TabIndex = 99
        Me.Label28.Text = "Shed No."
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Location = New System.Drawing.Point(333, 61)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(30, 13)
        Me.Label27.TabIndex = 97
        Me.Label27.Text = "POD"
        '
        'txPOL
        '
        Me.txPOL.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOL.Location = New System.Drawing.Point(367, 37)
        Me.txPOL.MaxLength = 5
        Me.txPOL.Name = "txPOL"
        Me.txPOL.Size = New System.Drawing.Size(135, 20)
        Me.txPOL.TabIndex = 11
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(331, 39)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(28, 13)
        Me.Label26.TabIndex = 95
        Me.Label26.Text = "POL"
        '
        'txPOD
        '
        Me.txPOD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOD.Location = New System.Drawing.Point(367, 60)
        Me.txPOD.MaxLength = 5
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(135, 20)
        Me.txPOD.TabIndex = 12
        '
        'cbIMOClass
        '
        Me.cbIMOClass.DropDownWidth = 250
        Me.cbIMOClass.Enabled = False
        Me.cbIMOClass.FormattingEnabled = True
        Me.cbIMOClass.Location = New System.Drawing.Point(90, 151)
        Me.cbIMOClass.Name = "cbIMOClass"
        Me.cbIMOClass.Size = New System.Drawing.Size(180, 21)
        Me.cbIMOClass.TabIndex = 10
        '
        'cbUNNo
        '
        Me.cbUNNo.DropDownWidth = 250
        Me.cbUNNo.Enabled = False
        Me.cbUNNo.FormattingEnabled = True
        Me.cbUNNo.Location = New System.Drawing.Point(90, 128)
        Me.cbUNNo.Name = "cbUNNo"
        Me.cbUNNo.Size = New System.Drawing.Size(180, 21)
        Me.cbUNNo.TabIndex = 9
        '
        'cbMovement
        '
        Me.cbMovement.DropDownWidth = 250
        Me.cbMovement.FormattingEnabled = True
        Me.cbMovement.Location = New System.Drawing.Point(367, 129)
        Me.cbMovement.Name = "cbMovement"
        Me.cbMovement.Size = New System.Drawing.Size(160, 21)
        Me.cbMovement.TabIndex = 15
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(30, 156)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(55, 13)
        Me.Label24.TabIndex = 91
        Me.Label24.Text = "IMO Class"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(273, 135)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(88, 13)
        Me.Label23.TabIndex = 92
        Me.Label23.Text = "Cargo Movement"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(45, 131)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(43, 13)
        Me.Label25.TabIndex = 92
        Me.Label25.Text = "UN No."
        '
        'cbCargoType
        '
        Me.cbCargoType.DropDownWidth = 250
        Me.cbCargoType.FormattingEnabled = True
        Me.cbCargoType.Location = New System.Drawing.Point(90, 104)
        Me.cbCargoType.Name = "cbCargoType"
        Me.cbCargoType.Size = New System.Drawing.Size(180, 21)
        Me.cbCargoType.TabIndex = 8
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(23, 107)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(62, 13)
        Me.Label22.TabIndex = 90
        Me.Label22.Text = "Cargo Type"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(14, 60)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 13)
        Me.Label12.TabIndex = 88
        Me.Label12.Text = "Measurement"
        '
        'txMeasure
        '
        Me.txMeasure.Location = New System.Drawing.Point(90, 58)
        Me.txMeasure.MaxLength = 17
        Me.txMeasure.Name = "txMeasure"
        Me.txMeasure.Size = New System.Drawing.Size(121, 20)
        Me.txMeasure.TabIndex = 4
        Me.txMeasure.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(14, 39)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Text = "Gross Weight"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(3, 84)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(82, 13)
        Me.Label15.TabIndex = 85
        Me.Label15.Text = "No. of Package"
        '
        'cbGUnit
        '
        Me.cbGUnit.FormattingEnabled = True
        Me.cbGUnit.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbGUnit.Location = New System.Drawing.Point(215, 36)
        Me.cbGUnit.MaxLength = 3
        Me.cbGUnit.Name = "cbGUnit"
        Me.cbGUnit.Size = New System.Drawing.Size(54, 21)
        Me.cbGUnit.TabIndex = 3
        '
        'cbMUnit
        '
        Me.cbMUnit.FormattingEnabled = True
        Me.cbMUnit.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM", "MTQ"})
        Me.cbMUnit.Location = New System.Drawing.Point(215, 57)
        Me.cbMUnit.MaxLength = 3
        Me.cbMUnit.Name = "cbMUnit"
        Me.cbMUnit.Size = New System.Drawing.Size(54, 21)
        Me.cbMUnit.TabIndex = 5
        '
        'cbPUnit
        '
        Me.cbPUnit.DropDownWidth = 350
        Me.cbPUnit.FormattingEnabled = True
        Me.cbPUnit.Location = New System.Drawing.Point(215, 79)
        Me.cbPUnit.MaxLength = 2
        Me.cbPUnit.Name = "cbPUnit"
        Me.cbPUnit.Size = New System.Drawing.Size(54, 21)
        Me.cbPUnit.TabIndex = 7
        '
        'txGross
        '
        Me.txGross.Location = New System.Drawing.Point(90, 36)
        Me.txGross.MaxLength = 17
        Me.txGross.Name = "txGross"
        Me.txGross.Size = New System.Drawing.Size(121, 20)
        Me.txGross.TabIndex = 2
        Me.txGross.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txPackage
        '
        Me.txPackage.Location = New System.Drawing.Point(90, 81)
        Me.txPackage.MaxLength = 18
        Me.txPackage.Name = "txPackage"
        Me.txPackage.Size = New System.Drawing.Size(121, 20)
        Me.txPackage.TabIndex = 6
        Me.txPackage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txGoods
        '
        Me.txGoods.Location = New System.Drawing.Point(103, 258)
        Me.txGoods.MaxLength = 512
        Me.txGoods.Name = "txGoods"
        Me.txGoods.Size = New System.Drawing.Size(296, 20)
        Me.txGoods.TabIndex = 25
        '
        'gbConList
        '
        Me.gbConList.Controls.Add(Me.txApplicant_all)
        Me.gbConList.Controls.Add(Me.cbSCargoType)
        Me.gbConList.Controls.Add(Me.txNotify_all)
        Me.gbConList.Controls.Add(Me.label78)
        Me.gbConList.Controls.Add(Me.txCnee_all)
        Me.gbConList.Controls.Add(Me.txRackInd)
        Me.gbConList.Controls.Add(Me.txShipper_all)
        Me.gbConList.Controls.Add(Me.txSDSeq)
        Me.gbConList.Controls.Add(Me.cbConStatus)
        Me.gbConList.Controls.Add(Me.Label11)
        Me.gbConList.Controls.Add(Me.Label10)
        Me.gbConList.Controls.Add(Me.Label8)
        Me.gbConList.Controls.Add(Me.cbSIMOClass)
        Me.gbConList.Controls.Add(Me.txApplicantCode)
        Me.gbConList.Controls.Add(Me.cbSUNNo)
        Me.gbConList.Controls.Add(Me.txNotifyCode)
        Me.gbConList.Controls.Add(Me.lsSubDet)
        Me.gbConList.Controls.Add(Me.txConsigneeCode)
        Me.gbConList.Controls.Add(Me.txShipperCode)
        Me.gbConList.Controls.Add(Me.btnSaveSub)
        Me.gbConList.Controls.Add(Me.btnDelSub)
        Me.gbConList.Controls.Add(Me.btnAddSub)
        Me.gbConList.Controls.Add(Me.txContainerNo)
        Me.gbConList.Controls.Add(Me.label9)
        Me.gbConList.Controls.Add(Me.label57)
        Me.gbConList.Location = New System.Drawing.Point(6, 9)
        Me.gbConList.Name = "gbConList"
        Me.gbConList.Size = New System.Drawing.Size(427, 245)
        Me.gbConList.TabIndex = 147
        Me.gbConList.TabStop = False
        Me.gbConList.Text = "Container List"
        '
        'txApplicant_all
        '
        Me.txApplicant_all.Enabled = False
        Me.txApplicant_all.Location = New System.Drawing.Point(242, 9)
        Me.txApplicant_all.MaxLength = 512
        Me.txApplicant_all.Name = "txApplicant_all"
        Me.txApplicant_all.Size = New System.Drawing.Size(43, 20)
        Me.txApplicant_all.TabIndex = 141
        Me.txApplicant_all.Visible = False
        '
        'cbSCargoType
        '
        Me.cbSCargoType.FormattingEnabled = True
        Me.cbSCargoType.Location = New System.Drawing.Point(299, 52)
        Me.cbSCargoType.Name = "cbSCargoType"
        Me.cbSCargoType.Size = New System.Drawing.Size(121, 21)
        Me.cbSCargoType.TabIndex = 53
        '
        'txNotify_all
        '
        Me.txNotify_all.Enabled = False
        Me.txNotify_all.Location = New System.Drawing.Point(189, 8)
        Me.txNotify_all.MaxLength = 512
        Me.txNotify_all.Name = "txNotify_all"
        Me.txNotify_all.Size = New System.Drawing.Size(43, 20)
        Me.txNotify_all.TabIndex = 140
        Me.txNotify_all.Visible = False
        '
        'label78
        '
        Me.label78.AutoSize = True
        Me.label78.ForeColor = System.Drawing.Color.Red
        Me.label78.Location = New System.Drawing.Point(231, 56)
        Me.label78.Name = "label78"
        Me.label78.Size = New System.Drawing.Size(62, 13)
        Me.label78.TabIndex = 81
        Me.label78.Text = "Cargo Type"
        '
        'txCnee_all
        '
        Me.txCnee_all.Enabled = False
        Me.txCnee_all.Location = New System.Drawing.Point(133, 8)
        Me.txCnee_all.MaxLength = 512
        Me.txCnee_all.Name = "txCnee_all"
        Me.txCnee_all.Size = New System.Drawing.Size(43, 20)
        Me.txCnee_all.TabIndex = 139
        Me.txCnee_all.Visible = False
        '
        'txRackInd
        '
        Me.txRackInd.FormattingEnabled = True
        Me.txRackInd.Items.AddRange(New Object() {"Y", "N"})
        Me.txRackInd.Location = New System.Drawing.Point(83, 52)
        Me.txRackInd.Name = "txRackInd"
        Me.txRackInd.Size = New System.Drawing.Size(56, 21)
        Me.txRackInd.TabIndex = 52
        '
        'txShipper_all
        '
        Me.txShipper_all.Enabled = False
        Me.txShipper_all.Location = New System.Drawing.Point(83, 9)
        Me.txShipper_all.MaxLength = 512
        Me.txShipper_all.Name = "txShipper_all"
        Me.txShipper_all.Size = New System.Drawing.Size(43, 20)
        Me.txShipper_all.TabIndex = 138
        Me.txShipper_all.Visible = False
        '
        'txSDSeq
        '
        Me.txSDSeq.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txSDSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txSDSeq.Location = New System.Drawing.Point(4, 16)
        Me.txSDSeq.MaxLength = 17
        Me.txSDSeq.Name = "txSDSeq"
        Me.txSDSeq.Size = New System.Drawing.Size(24, 13)
        Me.txSDSeq.TabIndex = 91
        Me.txSDSeq.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'cbConStatus
        '
        Me.cbConStatus.FormattingEnabled = True
        Me.cbConStatus.Location = New System.Drawing.Point(300, 30)
        Me.cbConStatus.Name = "cbConStatus"
        Me.cbConStatus.Size = New System.Drawing.Size(121, 21)
        Me.cbConStatus.TabIndex = 51
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(6, 56)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(77, 13)
        Me.Label11.TabIndex = 88
        Me.Label11.Text = "Rack Indicator"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(9, 33)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(72, 13)
        Me.Label10.TabIndex = 86
        Me.Label10.Text = "Container No."
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(208, 33)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(85, 13)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "Container Status"
        '
        'cbSIMOClass
        '
        Me.cbSIMOClass.Enabled = False
        Me.cbSIMOClass.FormattingEnabled = True
        Me.cbSIMOClass.Location = New System.Drawing.Point(299, 75)
        Me.cbSIMOClass.Name = "cbSIMOClass"
        Me.cbSIMOClass.Size = New System.Drawing.Size(121, 21)
        Me.cbSIMOClass.TabIndex = 55
        '
        'txApplicantCode
        '
        Me.txApplicantCode.Location = New System.Drawing.Point(353, 10)
        Me.txApplicantCode.MaxLength = 10
        Me.txApplicantCode.Name = "txApplicantCode"
        Me.txApplicantCode.Size = New System.Drawing.Size(68, 20)
        Me.txApplicantCode.TabIndex = 123
        Me.txApplicantCode.Visible = False
        '
        'cbSUNNo
        '
        Me.cbSUNNo.Enabled = False
        Me.cbSUNNo.FormattingEnabled = True
        Me.cbSUNNo.Location = New System.Drawing.Point(83, 75)
        Me.cbSUNNo.Name = "cbSUNNo"
        Me.cbSUNNo.Size = New System.Drawing.Size(117, 21)
        Me.cbSUNNo.TabIndex = 54
        '
        'txNotifyCode
        '
        Me.txNotifyCode.Location = New System.Drawing.Point(252, 10)
        Me.txNotifyCode.MaxLength = 10
        Me.txNotifyCode.Name = "txNotifyCode"
        Me.txNotifyCode.Size = New System.Drawing.Size(68, 20)
        Me.txNotifyCode.TabIndex = 122
        Me.txNotifyCode.Visible = False
        '
        'lsSubDet
        '
        Me.lsSubDet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.columnHeader1, Me.ColumnHeader12, Me.columnHeader2, Me.columnHeader3, Me.columnHeader4, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader7, Me.columnHeader5, Me.columnHeader6})
        Me.lsSubDet.FullRowSelect = True
        Me.lsSubDet.GridLines = True
        Me.lsSubDet.Location = New System.Drawing.Point(6, 125)
        Me.lsSubDet.Name = "lsSubDet"
        Me.lsSubDet.Size = New System.Drawing.Size(415, 113)
        Me.lsSubDet.TabIndex = 82
        Me.lsSubDet.UseCompatibleStateImageBehavior = False
        Me.lsSubDet.View = System.Windows.Forms.View.Details
        '
        'columnHeader1
        '
        Me.columnHeader1.Text = "select"
        Me.columnHeader1.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "seq"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader12.Width = 45
        '
        'columnHeader2
        '
        Me.columnHeader2.Text = "Reference"
        Me.columnHeader2.Width = 0
        '
        'columnHeader3
        '
        Me.columnHeader3.Text = "BLNo"
        Me.columnHeader3.Width = 0
        '
        'columnHeader4
        '
        Me.columnHeader4.Text = "Container No"
        Me.columnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.columnHeader4.Width = 183
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Container Status"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 100
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Rack Indicator"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader9.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Cargo Type"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 100
        '
        'columnHeader5
        '
        Me.columnHeader5.Text = "IMO Class"
        Me.columnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.columnHeader5.Width = 100
        '
        'columnHeader6
        '
        Me.columnHeader6.Text = "UN No."
        Me.columnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.columnHeader6.Width = 100
        '
        'txConsigneeCode
        '
        Me.txConsigneeCode.Location = New System.Drawing.Point(153, 10)
        Me.txConsigneeCode.MaxLength = 10
        Me.txConsigneeCode.Name = "txConsigneeCode"
        Me.txConsigneeCode.Size = New System.Drawing.Size(68, 20)
        Me.txConsigneeCode.TabIndex = 121
        Me.txConsigneeCode.Visible = False
        '
        'txShipperCode
        '
        Me.txShipperCode.Location = New System.Drawing.Point(52, 10)
        Me.txShipperCode.MaxLength = 10
        Me.txShipperCode.Name = "txShipperCode"
        Me.txShipperCode.Size = New System.Drawing.Size(68, 20)
        Me.txShipperCode.TabIndex = 120
        Me.txShipperCode.Visible = False
        '
        'btnSaveSub
        '
        Me.btnSaveSub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveSub.Location = New System.Drawing.Point(8, 98)
        Me.btnSaveSub.Name = "btnSaveSub"
        Me.btnSaveSub.Size = New System.Drawing.Size(80, 24)
        Me.btnSaveSub.TabIndex = 75
        Me.btnSaveSub.Text = "Update Auto"
        Me.btnSaveSub.UseVisualStyleBackColor = True
        '
        'btnDelSub
        '
        Me.btnDelSub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelSub.Location = New System.Drawing.Point(361, 98)
        Me.btnDelSub.Name = "btnDelSub"
        Me.btnDelSub.Size = New System.Drawing.Size(60, 24)
        Me.btnDelSub.TabIndex = 57
        Me.btnDelSub.Text = "&Delete"
        Me.btnDelSub.UseVisualStyleBackColor = True
        '
        'btnAddSub
        '
        Me.btnAddSub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddSub.Location = New System.Drawing.Point(288, 98)
        Me.btnAddSub.Name = "btnAddSub"
        Me.btnAddSub.Size = New System.Drawing.Size(60, 24)
        Me.btnAddSub.TabIndex = 56
        Me.btnAddSub.Text = "&Add"
        Me.btnAddSub.UseVisualStyleBackColor = True
        '
        'txContainerNo
        '
        Me.txContainerNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txContainerNo.Location = New System.Drawing.Point(83, 30)
        Me.txContainerNo.MaxLength = 17
        Me.txContainerNo.Name = "txContainerNo"
        Me.txContainerNo.Size = New System.Drawing.Size(121, 20)
        Me.txContainerNo.TabIndex = 50
        '
        'label9
        '
        Me.label9.AutoSize = True
        Me.label9.ForeColor = System.Drawing.Color.Black
        Me.label9.Location = New System.Drawing.Point(238, 78)
        Me.label9.Name = "label9"
        Me.label9.Size = New System.Drawing.Size(55, 13)
        Me.label9.TabIndex = 77
        Me.label9.Text = "IMO Class"
        '
        'label57
        '
        Me.label57.AutoSize = True
        Me.label57.ForeColor = System.Drawing.Color.Black
        Me.label57.Location = New System.Drawing.Point(40, 78)
        Me.label57.Name = "label57"
        Me.label57.Size = New System.Drawing.Size(43, 13)
        Me.label57.TabIndex = 79
        Me.label57.Text = "UN No."
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(475, 137)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(37, 13)
        Me.Label20.TabIndex = 125
        Me.Label20.Text = "Status"
        '
        'txStatus
        '
        Me.txStatus.Enabled = False
        Me.txStatus.Location = New System.Drawing.Point(516, 134)
        Me.txStatus.MaxLength = 10
        Me.txStatus.Name = "txStatus"
        Me.txStatus.Size = New System.Drawing.Size(114, 20)
        Me.txStatus.TabIndex = 124
        '
        'btSelect
        '
        Me.btSelect.Location = New System.Drawing.Point(9, 134)
        Me.btSelect.Name = "btSelect"
        Me.btSelect.Size = New System.Drawing.Size(73, 23)
        Me.btSelect.TabIndex = 57
        Me.btSelect.Text = "Select All"
        Me.btSelect.UseVisualStyleBackColor = True
        '
        'btDesel
        '
        Me.btDesel.Location = New System.Drawing.Point(83, 134)
        Me.btDesel.Name = "btDesel"
        Me.btDesel.Size = New System.Drawing.Size(88, 23)
        Me.btDesel.TabIndex = 58
        Me.btDesel.Text = "Deselect All"
        Me.btDesel.UseVisualStyleBackColor = True
        '
        'btSetAuto
        '
        Me.btSetAuto.Location = New System.Drawing.Point(172, 134)
        Me.btSetAuto.Name = "btSetAuto"
        Me.btSetAuto.Size = New System.Drawing.Size(99, 23)
        Me.btSetAuto.TabIndex = 59
        Me.btSetAuto.Text = "Set Auto Data BL"
        Me.btSetAuto.UseVisualStyleBackColor = True
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(285, 111)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(86, 23)
        Me.btSearch.TabIndex = 60
        Me.btSearch.Text = "Search BL"
        Me.btSearch.UseVisualStyleBackColor = True
        '
        'txBlSearch
        '
        Me.txBlSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBlSearch.Location = New System.Drawing.Point(377, 113)
        Me.txBlSearch.Name = "txBlSearch"
        Me.txBlSearch.Size = New System.Drawing.Size(176, 20)
        Me.txBlSearch.TabIndex = 3
        '
        'btCopy
        '
        Me.btCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCopy.Location = New System.Drawing.Point(566, 592)
        Me.btCopy.Name = "btCopy"
        Me.btCopy.Size = New System.Drawing.Size(121, 24)
        Me.btCopy.TabIndex = 89
        Me.btCopy.Text = "Copy Previous Record"
        Me.btCopy.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btCopy.UseVisualStyleBackColor = True
        '
        'btSave
        '
        Me.btSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btSave.Location = New System.Drawing.Point(870, 592)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(60, 24)
        Me.btSave.TabIndex = 75
        Me.btSave.Text = "&Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btDel
        '
        Me.btDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDel.Location = New System.Drawing.Point(809, 592)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(60, 24)
        Me.btDel.TabIndex = 74
        Me.btDel.Text = "&Delete"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btAdd.Location = New System.Drawing.Point(687, 592)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(60, 24)
        Me.btAdd.TabIndex = 73
        Me.btAdd.Text = "&Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'lsMMAN
        '
        Me.lsMMAN.CheckBoxes = True
        Me.lsMMAN.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader19, Me.ColumnHeader18, Me.ColumnHeader17, Me.ColumnHeader20, Me.ColumnHeader21, Me.ColumnHeader22, Me.ColumnHeader23})
        Me.lsMMAN.FullRowSelect = True
        Me.lsMMAN.GridLines = True
        Me.lsMMAN.Location = New System.Drawing.Point(8, 158)
        Me.lsMMAN.Name = "lsMMAN"
        Me.lsMMAN.Size = New System.Drawing.Size(988, 132)
        Me.lsMMAN.TabIndex = 155
        Me.lsMMAN.UseCompatibleStateImageBehavior = False
        Me.lsMMAN.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Seq."
        Me.ColumnHeader10.Width = 80
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "BL No."
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader11.Width = 170
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "POD"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader13.Width = 100
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "POL"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader14.Width = 100
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "Shed No."
        Me.ColumnHeader15.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader15.Width = 100
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Delivery Place "
        Me.ColumnHeader16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader16.Width = 100
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Cargo Type"
        Me.ColumnHeader19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader19.Width = 100
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Cargo Movement"
        Me.ColumnHeader18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader18.Width = 100
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Status"
        Me.ColumnHeader17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader17.Width = 100
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Status BKK"
        Me.ColumnHeader20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader20.Width = 100
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Status LCB"
        Me.ColumnHeader21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader21.Width = 100
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Status MD"
        Me.ColumnHeader22.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader22.Width = 100
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Status B2B"
        Me.ColumnHeader23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader23.Width = 100
        '
        'btClose
        '
        Me.btClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btClose.Location = New System.Drawing.Point(932, 591)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(60, 24)
        Me.btClose.TabIndex = 156
        Me.btClose.Text = "&Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btEdit
        '
        Me.btEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEdit.Location = New System.Drawing.Point(748, 592)
        Me.btEdit.Name = "btEdit"
        Me.btEdit.Size = New System.Drawing.Size(60, 24)
        Me.btEdit.TabIndex = 157
        Me.btEdit.Text = "&Edit"
        Me.btEdit.UseVisualStyleBackColor = True
        '
        'btExport
        '
        Me.btExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btExport.Location = New System.Drawing.Point(10, 592)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(65, 24)
        Me.btExport.TabIndex = 158
        Me.btExport.Text = "Export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'btHSave
        '
        Me.btHSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btHSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btHSave.Location = New System.Drawing.Point(16, 110)
        Me.btHSave.Name = "btHSave"
        Me.btHSave.Size = New System.Drawing.Size(120, 24)
        Me.btHSave.TabIndex = 159
        Me.btHSave.Text = "&Save Header"
        Me.btHSave.UseVisualStyleBackColor = True
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label47.Location = New System.Drawing.Point(921, 118)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(24, 13)
        Me.Label47.TabIndex = 180
        Me.Label47.Text = "MD"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label48.Location = New System.Drawing.Point(794, 118)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(27, 13)
        Me.Label48.TabIndex = 179
        Me.Label48.Text = "LCB"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label49.Location = New System.Drawing.Point(674, 118)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(28, 13)
        Me.Label49.TabIndex = 178
        Me.Label49.Text = "BKK"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label50.Location = New System.Drawing.Point(563, 118)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(29, 13)
        Me.Label50.TabIndex = 177
        Me.Label50.Text = "RTC"
        '
        'txStatus_bkk
        '
        Me.txStatus_bkk.Enabled = False
        Me.txStatus_bkk.Location = New System.Drawing.Point(630, 134)
        Me.txStatus_bkk.MaxLength = 12
        Me.txStatus_bkk.Name = "txStatus_bkk"
        Me.txStatus_bkk.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_bkk.TabIndex = 176
        '
        'txStatus_md
        '
        Me.txStatus_md.Enabled = False
        Me.txStatus_md.Location = New System.Drawing.Point(872, 134)
        Me.txStatus_md.MaxLength = 12
        Me.txStatus_md.Name = "txStatus_md"
        Me.txStatus_md.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_md.TabIndex = 175
        '
        'txStatus_lcb
        '
        Me.txStatus_lcb.Enabled = False
        Me.txStatus_lcb.Location = New System.Drawing.Point(751, 134)
        Me.txStatus_lcb.MaxLength = 12
        Me.txStatus_lcb.Name = "txStatus_lcb"
        Me.txStatus_lcb.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_lcb.TabIndex = 174
        '
        'btXML
        '
        Me.btXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btXML.Location = New System.Drawing.Point(76, 593)
        Me.btXML.Name = "btXML"
        Me.btXML.Size = New System.Drawing.Size(80, 23)
        Me.btXML.TabIndex = 181
        Me.btXML.Text = "Export XML"
        Me.btXML.UseVisualStyleBackColor = True
        '
        'btReSeq
        '
        Me.btReSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btReSeq.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btReSeq.Location = New System.Drawing.Point(325, 592)
        Me.btReSeq.Name = "btReSeq"
        Me.btReSeq.Size = New System.Drawing.Size(92, 24)
        Me.btReSeq.TabIndex = 182
        Me.btReSeq.Text = "Re-SeqNo BL"
        Me.btReSeq.UseVisualStyleBackColor = True
        '
        'btExpEDI
        '
        Me.btExpEDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btExpEDI.Location = New System.Drawing.Point(157, 592)
        Me.btExpEDI.Name = "btExpEDI"
        Me.btExpEDI.Size = New System.Drawing.Size(76, 23)
        Me.btExpEDI.TabIndex = 183
        Me.btExpEDI.Text = "Export EDI"
        Me.btExpEDI.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Button1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Button1.Location = New System.Drawing.Point(418, 592)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(147, 24)
        Me.Button1.TabIndex = 184
        Me.Button1.Text = "Re-Seq By Sort Column"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'btExpPAT
        '
        Me.btExpPAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btExpPAT.Location = New System.Drawing.Point(235, 593)
        Me.btExpPAT.Name = "btExpPAT"
        Me.btExpPAT.Size = New System.Drawing.Size(79, 23)
        Me.btExpPAT.TabIndex = 185
        Me.btExpPAT.Text = "Export PAT"
        Me.btExpPAT.UseVisualStyleBackColor = True
        '
        'btCopyRef
        '
        Me.btCopyRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btCopyRef.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCopyRef.Location = New System.Drawing.Point(143, 109)
        Me.btCopyRef.Name = "btCopyRef"
        Me.btCopyRef.Size = New System.Drawing.Size(119, 24)
        Me.btCopyRef.TabIndex = 186
        Me.btCopyRef.Text = "&Copy Ref."
        Me.btCopyRef.UseVisualStyleBackColor = True
        '
        'btAuto
        '
        Me.btAuto.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btAuto.Location = New System.Drawing.Point(273, 134)
        Me.btAuto.Name = "btAuto"
        Me.btAuto.Size = New System.Drawing.Size(172, 23)
        Me.btAuto.TabIndex = 187
        Me.btAuto.Text = "Choose Manifest - Import"
        Me.btAuto.UseVisualStyleBackColor = True
        '
        'frmMMAN_ex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Linen
        Me.ClientSize = New System.Drawing.Size(1004, 618)
        Me.Controls.Add(Me.btAuto)
        Me.Controls.Add(Me.btCopyRef)
        Me.Controls.Add(Me.btExpPAT)
        Me.Controls.Add(Me.lsMMAN)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.btExpEDI)
        Me.Controls.Add(Me.btReSeq)
        Me.Controls.Add(Me.btXML)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.txStatus_bkk)
        Me.Controls.Add(Me.txStatus_md)
        Me.Controls.Add(Me.txStatus_lcb)
        Me.Controls.Add(Me.btHSave)
        Me.Controls.Add(Me.btExport)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.btEdit)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.txStatus)
        Me.Controls.Add(Me.btCopy)
        Me.Controls.Add(Me.txBlSearch)
        Me.Controls.Add(Me.btSearch)
        Me.Controls.Add(Me.btSetAuto)
        Me.Controls.Add(Me.btDesel)
        Me.Controls.Add(Me.btSelect)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.btDel)
        Me.Controls.Add(Me.btAdd)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMMAN_ex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Sea Cargo Manifest (Manifest - Export)"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gbFreight.ResumeLayout(False)
        Me.gbFreight.PerformLayout()
        Me.gbConList.ResumeLayout(False)
        Me.gbConList.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
