Partial Class frmCLIS
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCLIS))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label54 = New System.Windows.Forms.Label
        Me.txBerthNo = New System.Windows.Forms.TextBox
        Me.txShipagentId = New System.Windows.Forms.ComboBox
        Me.btInward = New System.Windows.Forms.Button
        Me.txShipCode = New System.Windows.Forms.TextBox
        Me.dtpArrival = New System.Windows.Forms.DateTimePicker
        Me.Label23 = New System.Windows.Forms.Label
        Me.btSRcn = New System.Windows.Forms.Button
        Me.btPrint = New System.Windows.Forms.Button
        Me.btVessel = New System.Windows.Forms.Button
        Me.txCallsign = New System.Windows.Forms.TextBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txShipBranch = New System.Windows.Forms.TextBox
        Me.txUserId = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txShipagentName = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txProcessing = New System.Windows.Forms.TextBox
        Me.txVoy = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txRCNNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txRefNo = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.gbRack = New System.Windows.Forms.GroupBox
        Me.txSDSeq = New System.Windows.Forms.TextBox
        Me.btCloseSub = New System.Windows.Forms.Button
        Me.Label39 = New System.Windows.Forms.Label
        Me.txRackDesc = New System.Windows.Forms.TextBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Label41 = New System.Windows.Forms.Label
        Me.lsSubDet = New System.Windows.Forms.ListView
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btnSaveSub = New System.Windows.Forms.Button
        Me.btnDelSub = New System.Windows.Forms.Button
        Me.btnAddSub = New System.Windows.Forms.Button
        Me.txRackNo = New System.Windows.Forms.TextBox
        Me.txtContWt = New System.Windows.Forms.TextBox
        Me.txCommodity = New System.Windows.Forms.TextBox
        Me.txCon_status = New System.Windows.Forms.TextBox
        Me.txStatus_seq = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.txW = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.Label44 = New System.Windows.Forms.Label
        Me.cbLen = New System.Windows.Forms.ComboBox
        Me.cbHigh = New System.Windows.Forms.ComboBox
        Me.cbISOType = New System.Windows.Forms.ComboBox
        Me.Label43 = New System.Windows.Forms.Label
        Me.cbContSizeType = New System.Windows.Forms.TextBox
        Me.cbIMOClass = New System.Windows.Forms.ComboBox
        Me.cbUNNo = New System.Windows.Forms.ComboBox
        Me.btRackDetail = New System.Windows.Forms.Button
        Me.btRemark = New System.Windows.Forms.Button
        Me.Label38 = New System.Windows.Forms.Label
        Me.txRemark = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.txEseal = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label36 = New System.Windows.Forms.Label
        Me.tx2Voy = New System.Windows.Forms.TextBox
        Me.Label37 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.txStowage = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.txOverLeft = New System.Windows.Forms.TextBox
        Me.cbContMeter = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txOverAfter = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.txOverFore = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.txOverHeight = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.txTemperature = New System.Windows.Forms.TextBox
        Me.cbShed = New System.Windows.Forms.ComboBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.Label9 = New System.Windows.Forms.Label
        Me.txFinal = New System.Windows.Forms.TextBox
        Me.Button4 = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.txTransit = New System.Windows.Forms.TextBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label8 = New System.Windows.Forms.Label
        Me.txOrigin = New System.Windows.Forms.TextBox
        Me.cbOperator = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txOptBranch = New System.Windows.Forms.TextBox
        Me.txOptName = New System.Windows.Forms.TextBox
        Me.Button9 = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label20 = New System.Windows.Forms.Label
        Me.txOverRight = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txContainerNo = New System.Windows.Forms.TextBox
        Me.Label29 = New System.Windows.Forms.Label
        Me.txDel = New System.Windows.Forms.TextBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.txPOL = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.txPOD = New System.Windows.Forms.TextBox
        Me.cbContStatus = New System.Windows.Forms.ComboBox
        Me.cbContAction = New System.Windows.Forms.ComboBox
        Me.cbContType = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.la = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.cbGUnit = New System.Windows.Forms.ComboBox
        Me.txGross = New System.Windows.Forms.TextBox
        Me.cbTemper = New System.Windows.Forms.ComboBox
        Me.txISOType = New System.Windows.Forms.TextBox
        Me.txCnee = New System.Windows.Forms.TextBox
        Me.Label51 = New System.Windows.Forms.Label
        Me.tx2Vessel = New System.Windows.Forms.ComboBox
        Me.txSContainer = New System.Windows.Forms.TextBox
        Me.btSearch = New System.Windows.Forms.Button
        Me.btDesel = New System.Windows.Forms.Button
        Me.btSelect = New System.Windows.Forms.Button
        Me.lsCLIS = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btExport = New System.Windows.Forms.Button
        Me.btEdit = New System.Windows.Forms.Button
        Me.btClose = New System.Windows.Forms.Button
        Me.btCopy = New System.Windows.Forms.Button
        Me.btSave = New System.Windows.Forms.Button
        Me.btDel = New System.Windows.Forms.Button
        Me.btAdd = New System.Windows.Forms.Button
        Me.Label42 = New System.Windows.Forms.Label
        Me.txStatus = New System.Windows.Forms.TextBox
        Me.btHSave = New System.Windows.Forms.Button
        Me.txStatus_lcb = New System.Windows.Forms.TextBox
        Me.txStatus_md = New System.Windows.Forms.TextBox
        Me.txStatus_bkk = New System.Windows.Forms.TextBox
        Me.Label47 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.Label50 = New System.Windows.Forms.Label
        Me.btXML = New System.Windows.Forms.Button
        Me.btSetAuto = New System.Windows.Forms.Button
        Me.txContainerNo_old = New System.Windows.Forms.TextBox
        Me.txSeq = New System.Windows.Forms.TextBox
        Me.btReSeq = New System.Windows.Forms.Button
        Me.btExpEDI = New System.Windows.Forms.Button
        Me.txResponse = New System.Windows.Forms.TextBox
        Me.Label52 = New System.Windows.Forms.Label
        Me.btExpPAT = New System.Windows.Forms.Button
        Me.btCopyRef = New System.Windows.Forms.Button
        Me.btSaveH = New System.Windows.Forms.Button
        Me.btEditH = New System.Windows.Forms.Button
        Me.txStatus_b2b = New System.Windows.Forms.TextBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.gbRack.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label54)
        Me.GroupBox1.Controls.Add(Me.txBerthNo)
        Me.GroupBox1.Controls.Add(Me.txShipagentId)
        Me.GroupBox1.Controls.Add(Me.btInward)
        Me.GroupBox1.Controls.Add(Me.txShipCode)
        Me.GroupBox1.Controls.Add(Me.dtpArrival)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.btSRcn)
        Me.GroupBox1.Controls.Add(Me.btPrint)
        Me.GroupBox1.Controls.Add(Me.btVessel)
        Me.GroupBox1.Controls.Add(Me.txCallsign)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txShipBranch)
        Me.GroupBox1.Controls.Add(Me.txUserId)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txShipagentName)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txProcessing)
        Me.GroupBox1.Controls.Add(Me.txVoy)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txRCNNo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txRefNo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(980, 84)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Container List Information"
        '
        'Label54
        '
        Me.Label54.AutoSize = True
        Me.Label54.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label54.ForeColor = System.Drawing.Color.Black
        Me.Label54.Location = New System.Drawing.Point(358, 40)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(49, 13)
        Me.Label54.TabIndex = 198
        Me.Label54.Text = "Berth No"
        '
        'txBerthNo
        '
        Me.txBerthNo.Enabled = False
        Me.txBerthNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBerthNo.Location = New System.Drawing.Point(408, 37)
        Me.txBerthNo.Name = "txBerthNo"
        Me.txBerthNo.Size = New System.Drawing.Size(76, 20)
        Me.txBerthNo.TabIndex = 197
        '
        'txShipagentId
        '
        Me.txShipagentId.DropDownWidth = 250
        Me.txShipagentId.Enabled = False
        Me.txShipagentId.FormattingEnabled = True
        Me.txShipagentId.Location = New System.Drawing.Point(130, 60)
        Me.txShipagentId.Name = "txShipagentId"
        Me.txShipagentId.Size = New System.Drawing.Size(139, 21)
        Me.txShipagentId.TabIndex = 179
        '
        'btInward
        '
        Me.btInward.Location = New System.Drawing.Point(886, 11)
        Me.btInward.Name = "btInward"
        Me.btInward.Size = New System.Drawing.Size(86, 23)
        Me.btInward.TabIndex = 60
        Me.btInward.Text = "Print Inward"
        Me.btInward.UseVisualStyleBackColor = True
        '
        'txShipCode
        '
        Me.txShipCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipCode.Location = New System.Drawing.Point(10, 43)
        Me.txShipCode.Name = "txShipCode"
        Me.txShipCode.Size = New System.Drawing.Size(68, 20)
        Me.txShipCode.TabIndex = 59
        Me.txShipCode.Visible = False
        '
        'dtpArrival
        '
        Me.dtpArrival.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.CustomFormat = "dd/MM/yyyy   HH:mm:ss"
        Me.dtpArrival.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpArrival.Location = New System.Drawing.Point(828, 61)
        Me.dtpArrival.Name = "dtpArrival"
        Me.dtpArrival.Size = New System.Drawing.Size(146, 20)
        Me.dtpArrival.TabIndex = 58
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label23.Location = New System.Drawing.Point(775, 63)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 13)
        Me.Label23.TabIndex = 57
        Me.Label23.Text = "Arr. Date"
        '
        'btSRcn
        '
        Me.btSRcn.Location = New System.Drawing.Point(669, 12)
        Me.btSRcn.Name = "btSRcn"
        Me.btSRcn.Size = New System.Drawing.Size(27, 23)
        Me.btSRcn.TabIndex = 55
        Me.btSRcn.Text = "...."
        Me.btSRcn.UseVisualStyleBackColor = True
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(824, 11)
        Me.btPrint.Name = "btPrint"
        Me.btPrint.Size = New System.Drawing.Size(55, 23)
        Me.btPrint.TabIndex = 54
        Me.btPrint.Text = "Print"
        Me.btPrint.UseVisualStyleBackColor = True
        '
        'btVessel
        '
        Me.btVessel.Location = New System.Drawing.Point(698, 12)
        Me.btVessel.Name = "btVessel"
        Me.btVessel.Size = New System.Drawing.Size(120, 23)
        Me.btVessel.TabIndex = 53
        Me.btVessel.Text = "Select Vessel"
        Me.btVessel.UseVisualStyleBackColor = True
        '
        'txCallsign
        '
        Me.txCallsign.Enabled = False
        Me.txCallsign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txCallsign.Location = New System.Drawing.Point(130, 37)
        Me.txCallsign.Name = "txCallsign"
        Me.txCallsign.Size = New System.Drawing.Size(90, 20)
        Me.txCallsign.TabIndex = 47
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(499, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Processing Indicator"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.Location = New System.Drawing.Point(605, 64)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "Branch"
        '
        'txShipBranch
        '
        Me.txShipBranch.Enabled = False
        Me.txShipBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipBranch.Location = New System.Drawing.Point(652, 61)
        Me.txShipBranch.Name = "txShipBranch"
        Me.txShipBranch.Size = New System.Drawing.Size(88, 20)
        Me.txShipBranch.TabIndex = 40
        '
        'txUserId
        '
        Me.txUserId.Enabled = False
        Me.txUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txUserId.Location = New System.Drawing.Point(784, 37)
        Me.txUserId.Name = "txUserId"
        Me.txUserId.Size = New System.Drawing.Size(190, 20)
        Me.txUserId.TabIndex = 33
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.Location = New System.Drawing.Point(710, 40)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "XML User ID"
        '
        'txShipagentName
        '
        Me.txShipagentName.Enabled = False
        Me.txShipagentName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipagentName.Location = New System.Drawing.Point(272, 61)
        Me.txShipagentName.Name = "txShipagentName"
        Me.txShipagentName.Size = New System.Drawing.Size(330, 20)
        Me.txShipagentName.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(33, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Ship Agent Tax ID"
        '
        'txProcessing
        '
        Me.txProcessing.Enabled = False
        Me.txProcessing.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txProcessing.Location = New System.Drawing.Point(608, 37)
        Me.txProcessing.Name = "txProcessing"
        Me.txProcessing.Size = New System.Drawing.Size(98, 20)
        Me.txProcessing.TabIndex = 8
        '
        'txVoy
        '
        Me.txVoy.Enabled = False
        Me.txVoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVoy.Location = New System.Drawing.Point(271, 37)
        Me.txVoy.Name = "txVoy"
        Me.txVoy.Size = New System.Drawing.Size(85, 20)
        Me.txVoy.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(222, 39)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(43, 13)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Voyage"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(84, 40)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Callsign"
        '
        'txRCNNo
        '
        Me.txRCNNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRCNNo.Location = New System.Drawing.Point(439, 14)
        Me.txRCNNo.MaxLength = 17
        Me.txRCNNo.Name = "txRCNNo"
        Me.txRCNNo.Size = New System.Drawing.Size(224, 20)
        Me.txRCNNo.TabIndex = 4
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(330, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Receive Control No."
        '
        'txRefNo
        '
        Me.txRefNo.Enabled = False
        Me.txRefNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefNo.Location = New System.Drawing.Point(130, 14)
        Me.txRefNo.Name = "txRefNo"
        Me.txRefNo.Size = New System.Drawing.Size(189, 20)
        Me.txRefNo.TabIndex = 2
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
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.gbRack)
        Me.GroupBox3.Controls.Add(Me.txCommodity)
        Me.GroupBox3.Controls.Add(Me.txCon_status)
        Me.GroupBox3.Controls.Add(Me.txStatus_seq)
        Me.GroupBox3.Controls.Add(Me.Label46)
        Me.GroupBox3.Controls.Add(Me.txW)
        Me.GroupBox3.Controls.Add(Me.Label45)
        Me.GroupBox3.Controls.Add(Me.Label44)
        Me.GroupBox3.Controls.Add(Me.cbLen)
        Me.GroupBox3.Controls.Add(Me.cbHigh)
        Me.GroupBox3.Controls.Add(Me.cbISOType)
        Me.GroupBox3.Controls.Add(Me.Label43)
        Me.GroupBox3.Controls.Add(Me.cbContSizeType)
        Me.GroupBox3.Controls.Add(Me.cbIMOClass)
        Me.GroupBox3.Controls.Add(Me.cbUNNo)
        Me.GroupBox3.Controls.Add(Me.btRackDetail)
        Me.GroupBox3.Controls.Add(Me.btRemark)
        Me.GroupBox3.Controls.Add(Me.Label38)
        Me.GroupBox3.Controls.Add(Me.txRemark)
        Me.GroupBox3.Controls.Add(Me.Label34)
        Me.GroupBox3.Controls.Add(Me.txEseal)
        Me.GroupBox3.Controls.Add(Me.Label35)
        Me.GroupBox3.Controls.Add(Me.Label36)
        Me.GroupBox3.Controls.Add(Me.tx2Voy)
        Me.GroupBox3.Controls.Add(Me.Label37)
        Me.GroupBox3.Controls.Add(Me.Label32)
        Me.GroupBox3.Controls.Add(Me.Label33)
        Me.GroupBox3.Controls.Add(Me.Label31)
        Me.GroupBox3.Controls.Add(Me.txStowage)
        Me.GroupBox3.Controls.Add(Me.Label30)
        Me.GroupBox3.Controls.Add(Me.txOverLeft)
        Me.GroupBox3.Controls.Add(Me.cbContMeter)
        Me.GroupBox3.Controls.Add(Me.Label21)
        Me.GroupBox3.Controls.Add(Me.Label11)
        Me.GroupBox3.Controls.Add(Me.txOverAfter)
        Me.GroupBox3.Controls.Add(Me.Label12)
        Me.GroupBox3.Controls.Add(Me.txOverFore)
        Me.GroupBox3.Controls.Add(Me.Label15)
        Me.GroupBox3.Controls.Add(Me.txOverHeight)
        Me.GroupBox3.Controls.Add(Me.Label16)
        Me.GroupBox3.Controls.Add(Me.txTemperature)
        Me.GroupBox3.Controls.Add(Me.cbShed)
        Me.GroupBox3.Controls.Add(Me.Button2)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.txFinal)
        Me.GroupBox3.Controls.Add(Me.Button4)
        Me.GroupBox3.Controls.Add(Me.Label10)
        Me.GroupBox3.Controls.Add(Me.txTransit)
        Me.GroupBox3.Controls.Add(Me.Button1)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.txOrigin)
        Me.GroupBox3.Controls.Add(Me.cbOperator)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.txOptBranch)
        Me.GroupBox3.Controls.Add(Me.txOptName)
        Me.GroupBox3.Controls.Add(Me.Button9)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Button8)
        Me.GroupBox3.Controls.Add(Me.Button7)
        Me.GroupBox3.Controls.Add(Me.Label20)
        Me.GroupBox3.Controls.Add(Me.txOverRight)
        Me.GroupBox3.Controls.Add(Me.Label18)
        Me.GroupBox3.Controls.Add(Me.txContainerNo)
        Me.GroupBox3.Controls.Add(Me.Label29)
        Me.GroupBox3.Controls.Add(Me.txDel)
        Me.GroupBox3.Controls.Add(Me.Label28)
        Me.GroupBox3.Controls.Add(Me.Label27)
        Me.GroupBox3.Controls.Add(Me.txPOL)
        Me.GroupBox3.Controls.Add(Me.Label26)
        Me.GroupBox3.Controls.Add(Me.txPOD)
        Me.GroupBox3.Controls.Add(Me.cbContStatus)
        Me.GroupBox3.Controls.Add(Me.cbContAction)
        Me.GroupBox3.Controls.Add(Me.cbContType)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.la)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Controls.Add(Me.Label22)
        Me.GroupBox3.Controls.Add(Me.Label14)
        Me.GroupBox3.Controls.Add(Me.cbGUnit)
        Me.GroupBox3.Controls.Add(Me.txGross)
        Me.GroupBox3.Controls.Add(Me.cbTemper)
        Me.GroupBox3.Controls.Add(Me.txISOType)
        Me.GroupBox3.Controls.Add(Me.txCnee)
        Me.GroupBox3.Controls.Add(Me.Label51)
        Me.GroupBox3.Controls.Add(Me.tx2Vessel)
        Me.GroupBox3.Location = New System.Drawing.Point(4, 294)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(980, 266)
        Me.GroupBox3.TabIndex = 149
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Detail Information"
        '
        'gbRack
        '
        Me.gbRack.Controls.Add(Me.txSDSeq)
        Me.gbRack.Controls.Add(Me.btCloseSub)
        Me.gbRack.Controls.Add(Me.Label39)
        Me.gbRack.Controls.Add(Me.txRackDesc)
        Me.gbRack.Controls.Add(Me.Label40)
        Me.gbRack.Controls.Add(Me.Label41)
        Me.gbRack.Controls.Add(Me.lsSubDet)
        Me.gbRack.Controls.Add(Me.btnSaveSub)
        Me.gbRack.Controls.Add(Me.btnDelSub)
        Me.gbRack.Controls.Add(Me.btnAddSub)
        Me.gbRack.Controls.Add(Me.txRackNo)
        Me.gbRack.Controls.Add(Me.txtContWt)
        Me.gbRack.Location = New System.Drawing.Point(531, 33)
        Me.gbRack.Name = "gbRack"
        Me.gbRack.Size = New System.Drawing.Size(426, 228)
        Me.gbRack.TabIndex = 167
        Me.gbRack.TabStop = False
        Me.gbRack.Text = "Rack Detail"
        Me.gbRack.Visible = False
        '
        'txSDSeq
        '
        Me.txSDSeq.Enabled = False
        Me.txSDSeq.Location = New System.Drawing.Point(9, 105)
        Me.txSDSeq.MaxLength = 6
        Me.txSDSeq.Name = "txSDSeq"
        Me.txSDSeq.Size = New System.Drawing.Size(63, 20)
        Me.txSDSeq.TabIndex = 90
        Me.txSDSeq.Visible = False
        '
        'btCloseSub
        '
        Me.btCloseSub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCloseSub.Location = New System.Drawing.Point(349, 105)
        Me.btCloseSub.Name = "btCloseSub"
        Me.btCloseSub.Size = New System.Drawing.Size(60, 24)
        Me.btCloseSub.TabIndex = 75
        Me.btCloseSub.Text = "&Close"
        Me.btCloseSub.UseVisualStyleBackColor = True
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.ForeColor = System.Drawing.Color.Red
        Me.Label39.Location = New System.Drawing.Point(6, 45)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(88, 13)
        Me.Label39.TabIndex = 88
        Me.Label39.Text = "Rack Type Desc"
        '
        'txRackDesc
        '
        Me.txRackDesc.Location = New System.Drawing.Point(99, 42)
        Me.txRackDesc.MaxLength = 256
        Me.txRackDesc.Multiline = True
        Me.txRackDesc.Name = "txRackDesc"
        Me.txRackDesc.Size = New System.Drawing.Size(321, 59)
        Me.txRackDesc.TabIndex = 72
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.ForeColor = System.Drawing.Color.Red
        Me.Label40.Location = New System.Drawing.Point(14, 22)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(50, 13)
        Me.Label40.TabIndex = 86
        Me.Label40.Text = "Rack No"
        '
        'Label41
        '
        Me.Label41.AutoSize = True
        Me.Label41.ForeColor = System.Drawing.Color.Red
        Me.Label41.Location = New System.Drawing.Point(208, 22)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(89, 13)
        Me.Label41.TabIndex = 85
        Me.Label41.Text = "Container Weight"
        '
        'lsSubDet
        '
        Me.lsSubDet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader6, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15})
        Me.lsSubDet.FullRowSelect = True
        Me.lsSubDet.GridLines = True
        Me.lsSubDet.Location = New System.Drawing.Point(6, 131)
        Me.lsSubDet.Name = "lsSubDet"
        Me.lsSubDet.Size = New System.Drawing.Size(415, 85)
        Me.lsSubDet.TabIndex = 82
        Me.lsSubDet.UseCompatibleStateImageBehavior = False
        Me.lsSubDet.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Select"
        Me.ColumnHeader6.Width = 0
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Reference"
        Me.ColumnHeader10.Width = 0
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Continer No"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Rack No"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader12.Width = 120
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Container Weight"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader13.Width = 100
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "Rack Type Desc"
        Me.ColumnHeader14.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader14.Width = 260
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "seq"
        Me.ColumnHeader15.Width = 0
        '
        'btnSaveSub
        '
        Me.btnSaveSub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnSaveSub.Location = New System.Drawing.Point(99, 105)
        Me.btnSaveSub.Name = "btnSaveSub"
        Me.btnSaveSub.Size = New System.Drawing.Size(60, 24)
        Me.btnSaveSub.TabIndex = 75
        Me.btnSaveSub.Text = "&Save"
        Me.btnSaveSub.UseVisualStyleBackColor = True
        Me.btnSaveSub.Visible = False
        '
        'btnDelSub
        '
        Me.btnDelSub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnDelSub.Location = New System.Drawing.Point(283, 105)
        Me.btnDelSub.Name = "btnDelSub"
        Me.btnDelSub.Size = New System.Drawing.Size(60, 24)
        Me.btnDelSub.TabIndex = 74
        Me.btnDelSub.Text = "&Delete"
        Me.btnDelSub.UseVisualStyleBackColor = True
        '
        'btnAddSub
        '
        Me.btnAddSub.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnAddSub.Location = New System.Drawing.Point(218, 105)
        Me.btnAddSub.Name = "btnAddSub"
        Me.btnAddSub.Size = New System.Drawing.Size(60, 24)
        Me.btnAddSub.TabIndex = 73
        Me.btnAddSub.Text = "&Add"
        Me.btnAddSub.UseVisualStyleBackColor = True
        '
        'txRackNo
        '
        Me.txRackNo.Location = New System.Drawing.Point(83, 19)
        Me.txRackNo.MaxLength = 6
        Me.txRackNo.Name = "txRackNo"
        Me.txRackNo.Size = New System.Drawing.Size(121, 20)
        Me.txRackNo.TabIndex = 70
        '
        'txtContWt
        '
        Me.txtContWt.Location = New System.Drawing.Point(299, 19)
        Me.txtContWt.MaxLength = 12
        Me.txtContWt.Name = "txtContWt"
        Me.txtContWt.Size = New System.Drawing.Size(121, 20)
        Me.txtContWt.TabIndex = 71
        '
        'txCommodity
        '
        Me.txCommodity.Location = New System.Drawing.Point(724, 241)
        Me.txCommodity.MaxLength = 35
        Me.txCommodity.Name = "txCommodity"
        Me.txCommodity.Size = New System.Drawing.Size(148, 20)
        Me.txCommodity.TabIndex = 178
        '
        'txCon_status
        '
        Me.txCon_status.Enabled = False
        Me.txCon_status.Location = New System.Drawing.Point(263, 55)
        Me.txCon_status.MaxLength = 6
        Me.txCon_status.Name = "txCon_status"
        Me.txCon_status.Size = New System.Drawing.Size(38, 20)
        Me.txCon_status.TabIndex = 175
        Me.txCon_status.Visible = False
        '
        'txStatus_seq
        '
        Me.txStatus_seq.Enabled = False
        Me.txStatus_seq.Location = New System.Drawing.Point(256, 129)
        Me.txStatus_seq.MaxLength = 6
        Me.txStatus_seq.Name = "txStatus_seq"
        Me.txStatus_seq.Size = New System.Drawing.Size(38, 20)
        Me.txStatus_seq.TabIndex = 174
        Me.txStatus_seq.Visible = False
        '
        'Label46
        '
        Me.Label46.AutoSize = True
        Me.Label46.ForeColor = System.Drawing.Color.Black
        Me.Label46.Location = New System.Drawing.Point(441, 62)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(18, 13)
        Me.Label46.TabIndex = 171
        Me.Label46.Text = "W"
        '
        'txW
        '
        Me.txW.Location = New System.Drawing.Point(462, 57)
        Me.txW.MaxLength = 14
        Me.txW.Name = "txW"
        Me.txW.Size = New System.Drawing.Size(46, 20)
        Me.txW.TabIndex = 25
        Me.txW.Text = "8"
        Me.txW.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label45
        '
        Me.Label45.AutoSize = True
        Me.Label45.ForeColor = System.Drawing.Color.Black
        Me.Label45.Location = New System.Drawing.Point(362, 60)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(13, 13)
        Me.Label45.TabIndex = 169
        Me.Label45.Text = "L"
        '
        'Label44
        '
        Me.Label44.AutoSize = True
        Me.Label44.ForeColor = System.Drawing.Color.Black
        Me.Label44.Location = New System.Drawing.Point(513, 63)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(15, 13)
        Me.Label44.TabIndex = 168
        Me.Label44.Text = "H"
        '
        'cbLen
        '
        Me.cbLen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbLen.FormattingEnabled = True
        Me.cbLen.Items.AddRange(New Object() {"", "20'", "40'", "45'"})
        Me.cbLen.Location = New System.Drawing.Point(381, 57)
        Me.cbLen.Name = "cbLen"
        Me.cbLen.Size = New System.Drawing.Size(57, 21)
        Me.cbLen.TabIndex = 24
        '
        'cbHigh
        '
        Me.cbHigh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbHigh.FormattingEnabled = True
        Me.cbHigh.Items.AddRange(New Object() {"", "8'", "8'6''", "9'", "9'6''", ">9'6''", "4'3''", ">=4'"})
        Me.cbHigh.Location = New System.Drawing.Point(531, 57)
        Me.cbHigh.Name = "cbHigh"
        Me.cbHigh.Size = New System.Drawing.Size(57, 21)
        Me.cbHigh.TabIndex = 26
        '
        'cbISOType
        '
        Me.cbISOType.DropDownWidth = 250
        Me.cbISOType.FormattingEnabled = True
        Me.cbISOType.Location = New System.Drawing.Point(316, 79)
        Me.cbISOType.Name = "cbISOType"
        Me.cbISOType.Size = New System.Drawing.Size(59, 21)
        Me.cbISOType.TabIndex = 27
        '
        'Label43
        '
        Me.Label43.AutoSize = True
        Me.Label43.ForeColor = System.Drawing.Color.Black
        Me.Label43.Location = New System.Drawing.Point(263, 86)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(52, 13)
        Me.Label43.TabIndex = 165
        Me.Label43.Text = "ISO Type"
        '
        'cbContSizeType
        '
        Me.cbContSizeType.Location = New System.Drawing.Point(379, 103)
        Me.cbContSizeType.MaxLength = 14
        Me.cbContSizeType.Name = "cbContSizeType"
        Me.cbContSizeType.Size = New System.Drawing.Size(234, 20)
        Me.cbContSizeType.TabIndex = 28
        Me.cbContSizeType.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbIMOClass
        '
        Me.cbIMOClass.DropDownWidth = 250
        Me.cbIMOClass.FormattingEnabled = True
        Me.cbIMOClass.Location = New System.Drawing.Point(724, 219)
        Me.cbIMOClass.Name = "cbIMOClass"
        Me.cbIMOClass.Size = New System.Drawing.Size(148, 21)
        Me.cbIMOClass.TabIndex = 43
        '
        'cbUNNo
        '
        Me.cbUNNo.DropDownWidth = 250
        Me.cbUNNo.FormattingEnabled = True
        Me.cbUNNo.Location = New System.Drawing.Point(724, 197)
        Me.cbUNNo.Name = "cbUNNo"
        Me.cbUNNo.Size = New System.Drawing.Size(148, 21)
        Me.cbUNNo.TabIndex = 42
        '
        'btRackDetail
        '
        Me.btRackDetail.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btRackDetail.Location = New System.Drawing.Point(877, 239)
        Me.btRackDetail.Name = "btRackDetail"
        Me.btRackDetail.Size = New System.Drawing.Size(95, 24)
        Me.btRackDetail.TabIndex = 42
        Me.btRackDetail.Text = "Rack Detail"
        Me.btRackDetail.UseVisualStyleBackColor = True
        '
        'btRemark
        '
        Me.btRemark.Location = New System.Drawing.Point(256, 193)
        Me.btRemark.Name = "btRemark"
        Me.btRemark.Size = New System.Drawing.Size(27, 23)
        Me.btRemark.TabIndex = 56
        Me.btRemark.Text = "...."
        Me.btRemark.UseVisualStyleBackColor = True
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.ForeColor = System.Drawing.Color.Black
        Me.Label38.Location = New System.Drawing.Point(36, 192)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(44, 13)
        Me.Label38.TabIndex = 162
        Me.Label38.Text = "Remark"
        '
        'txRemark
        '
        Me.txRemark.Location = New System.Drawing.Point(83, 192)
        Me.txRemark.MaxLength = 512
        Me.txRemark.Multiline = True
        Me.txRemark.Name = "txRemark"
        Me.txRemark.Size = New System.Drawing.Size(171, 46)
        Me.txRemark.TabIndex = 18
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.ForeColor = System.Drawing.Color.Black
        Me.Label34.Location = New System.Drawing.Point(633, 42)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(89, 13)
        Me.Label34.TabIndex = 160
        Me.Label34.Text = "Stowage Position"
        '
        'txEseal
        '
        Me.txEseal.Location = New System.Drawing.Point(83, 242)
        Me.txEseal.MaxLength = 19
        Me.txEseal.Name = "txEseal"
        Me.txEseal.Size = New System.Drawing.Size(178, 20)
        Me.txEseal.TabIndex = 19
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.ForeColor = System.Drawing.Color.Black
        Me.Label35.Location = New System.Drawing.Point(632, 245)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(89, 13)
        Me.Label35.TabIndex = 158
        Me.Label35.Text = "Commodity Name"
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(22, 247)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(57, 13)
        Me.Label36.TabIndex = 156
        Me.Label36.Text = "e-Seal No."
        '
        'tx2Voy
        '
        Me.tx2Voy.Location = New System.Drawing.Point(379, 238)
        Me.tx2Voy.MaxLength = 17
        Me.tx2Voy.Name = "tx2Voy"
        Me.tx2Voy.Size = New System.Drawing.Size(234, 20)
        Me.tx2Voy.TabIndex = 34
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(666, 223)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(55, 13)
        Me.Label37.TabIndex = 154
        Me.Label37.Text = "IMO Class"
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(274, 243)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(103, 13)
        Me.Label32.TabIndex = 152
        Me.Label32.Text = "Second Voyage No."
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.ForeColor = System.Drawing.Color.Black
        Me.Label33.Location = New System.Drawing.Point(678, 201)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(43, 13)
        Me.Label33.TabIndex = 150
        Me.Label33.Text = "UN No."
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.ForeColor = System.Drawing.Color.Black
        Me.Label31.Location = New System.Drawing.Point(260, 221)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(117, 13)
        Me.Label31.TabIndex = 148
        Me.Label31.Text = "Second Vessel Callsign"
        '
        'txStowage
        '
        Me.txStowage.Location = New System.Drawing.Point(724, 39)
        Me.txStowage.MaxLength = 7
        Me.txStowage.Name = "txStowage"
        Me.txStowage.Size = New System.Drawing.Size(148, 20)
        Me.txStowage.TabIndex = 35
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(645, 179)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(76, 13)
        Me.Label30.TabIndex = 146
        Me.Label30.Text = "Overwidth-Left"
        '
        'txOverLeft
        '
        Me.txOverLeft.Location = New System.Drawing.Point(724, 176)
        Me.txOverLeft.MaxLength = 3
        Me.txOverLeft.Name = "txOverLeft"
        Me.txOverLeft.Size = New System.Drawing.Size(148, 20)
        Me.txOverLeft.TabIndex = 41
        '
        'cbContMeter
        '
        Me.cbContMeter.DropDownWidth = 250
        Me.cbContMeter.FormattingEnabled = True
        Me.cbContMeter.Location = New System.Drawing.Point(379, 193)
        Me.cbContMeter.Name = "cbContMeter"
        Me.cbContMeter.Size = New System.Drawing.Size(234, 21)
        Me.cbContMeter.TabIndex = 32
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(286, 197)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(92, 13)
        Me.Label21.TabIndex = 143
        Me.Label21.Text = "Container Material"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(637, 135)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(84, 13)
        Me.Label11.TabIndex = 142
        Me.Label11.Text = "Overlength-After"
        '
        'txOverAfter
        '
        Me.txOverAfter.Location = New System.Drawing.Point(724, 132)
        Me.txOverAfter.MaxLength = 3
        Me.txOverAfter.Name = "txOverAfter"
        Me.txOverAfter.Size = New System.Drawing.Size(148, 20)
        Me.txOverAfter.TabIndex = 39
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(638, 112)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(83, 13)
        Me.Label12.TabIndex = 140
        Me.Label12.Text = "Overlength-Fore"
        '
        'txOverFore
        '
        Me.txOverFore.Location = New System.Drawing.Point(724, 109)
        Me.txOverFore.MaxLength = 3
        Me.txOverFore.Name = "txOverFore"
        Me.txOverFore.Size = New System.Drawing.Size(148, 20)
        Me.txOverFore.TabIndex = 38
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(662, 88)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(59, 13)
        Me.Label15.TabIndex = 138
        Me.Label15.Text = "Overheight"
        '
        'txOverHeight
        '
        Me.txOverHeight.Location = New System.Drawing.Point(724, 85)
        Me.txOverHeight.MaxLength = 3
        Me.txOverHeight.Name = "txOverHeight"
        Me.txOverHeight.Size = New System.Drawing.Size(148, 20)
        Me.txOverHeight.TabIndex = 37
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(619, 65)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(102, 13)
        Me.Label16.TabIndex = 136
        Me.Label16.Text = "Reefer Temperature"
        '
        'txTemperature
        '
        Me.txTemperature.Location = New System.Drawing.Point(724, 62)
        Me.txTemperature.MaxLength = 5
        Me.txTemperature.Name = "txTemperature"
        Me.txTemperature.Size = New System.Drawing.Size(98, 20)
        Me.txTemperature.TabIndex = 36
        '
        'cbShed
        '
        Me.cbShed.DropDownWidth = 250
        Me.cbShed.FormattingEnabled = True
        Me.cbShed.Location = New System.Drawing.Point(83, 80)
        Me.cbShed.MaxLength = 4
        Me.cbShed.Name = "cbShed"
        Me.cbShed.Size = New System.Drawing.Size(168, 21)
        Me.cbShed.TabIndex = 13
        '
        'Button2
        '
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button2.Location = New System.Drawing.Point(224, 168)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(27, 23)
        Me.Button2.TabIndex = 133
        Me.Button2.Text = "F3"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(29, 173)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(51, 13)
        Me.Label9.TabIndex = 132
        Me.Label9.Text = "Final Port"
        '
        'txFinal
        '
        Me.txFinal.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txFinal.Location = New System.Drawing.Point(83, 170)
        Me.txFinal.MaxLength = 5
        Me.txFinal.Name = "txFinal"
        Me.txFinal.Size = New System.Drawing.Size(137, 20)
        Me.txFinal.TabIndex = 17
        '
        'Button4
        '
        Me.Button4.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button4.Location = New System.Drawing.Point(224, 146)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(27, 23)
        Me.Button4.TabIndex = 130
        Me.Button4.Text = "F3"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(7, 151)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(76, 13)
        Me.Label10.TabIndex = 129
        Me.Label10.Text = "Transited Port "
        '
        'txTransit
        '
        Me.txTransit.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txTransit.Location = New System.Drawing.Point(83, 148)
        Me.txTransit.MaxLength = 5
        Me.txTransit.Name = "txTransit"
        Me.txTransit.Size = New System.Drawing.Size(137, 20)
        Me.txTransit.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button1.Location = New System.Drawing.Point(224, 124)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(27, 23)
        Me.Button1.TabIndex = 127
        Me.Button1.Text = "F3"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(16, 129)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(67, 13)
        Me.Label8.TabIndex = 126
        Me.Label8.Text = "Origin Place "
        '
        'txOrigin
        '
        Me.txOrigin.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txOrigin.Location = New System.Drawing.Point(83, 126)
        Me.txOrigin.MaxLength = 5
        Me.txOrigin.Name = "txOrigin"
        Me.txOrigin.Size = New System.Drawing.Size(137, 20)
        Me.txOrigin.TabIndex = 15
        '
        'cbOperator
        '
        Me.cbOperator.DropDownWidth = 250
        Me.cbOperator.FormattingEnabled = True
        Me.cbOperator.Location = New System.Drawing.Point(375, 13)
        Me.cbOperator.Name = "cbOperator"
        Me.cbOperator.Size = New System.Drawing.Size(154, 21)
        Me.cbOperator.TabIndex = 20
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(842, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 123
        Me.Label5.Text = "Branch"
        '
        'txOptBranch
        '
        Me.txOptBranch.Enabled = False
        Me.txOptBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOptBranch.Location = New System.Drawing.Point(886, 13)
        Me.txOptBranch.MaxLength = 6
        Me.txOptBranch.Name = "txOptBranch"
        Me.txOptBranch.Size = New System.Drawing.Size(88, 20)
        Me.txOptBranch.TabIndex = 21
        '
        'txOptName
        '
        Me.txOptName.Enabled = False
        Me.txOptName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOptName.Location = New System.Drawing.Point(531, 13)
        Me.txOptName.Name = "txOptName"
        Me.txOptName.Size = New System.Drawing.Size(307, 20)
        Me.txOptName.TabIndex = 20
        '
        'Button9
        '
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button9.Location = New System.Drawing.Point(224, 102)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(27, 23)
        Me.Button9.TabIndex = 115
        Me.Button9.Text = "F3"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(260, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 13)
        Me.Label7.TabIndex = 120
        Me.Label7.Text = "Container Operator"
        '
        'Button8
        '
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button8.Location = New System.Drawing.Point(223, 56)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(27, 23)
        Me.Button8.TabIndex = 114
        Me.Button8.Text = "F3"
        Me.Button8.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Location = New System.Drawing.Point(223, 34)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(27, 23)
        Me.Button7.TabIndex = 120
        Me.Button7.Text = "F3"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(638, 157)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(83, 13)
        Me.Label20.TabIndex = 105
        Me.Label20.Text = "Overwidth-Right"
        '
        'txOverRight
        '
        Me.txOverRight.Location = New System.Drawing.Point(724, 154)
        Me.txOverRight.MaxLength = 3
        Me.txOverRight.Name = "txOverRight"
        Me.txOverRight.Size = New System.Drawing.Size(148, 20)
        Me.txOverRight.TabIndex = 40
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Red
        Me.Label18.Location = New System.Drawing.Point(8, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 13)
        Me.Label18.TabIndex = 103
        Me.Label18.Text = "Container No."
        '
        'txContainerNo
        '
        Me.txContainerNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txContainerNo.Location = New System.Drawing.Point(83, 13)
        Me.txContainerNo.MaxLength = 17
        Me.txContainerNo.Name = "txContainerNo"
        Me.txContainerNo.Size = New System.Drawing.Size(168, 20)
        Me.txContainerNo.TabIndex = 10
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(5, 107)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(78, 13)
        Me.Label29.TabIndex = 101
        Me.Label29.Text = "Delivery Place "
        '
        'txDel
        '
        Me.txDel.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txDel.Location = New System.Drawing.Point(83, 104)
        Me.txDel.MaxLength = 5
        Me.txDel.Name = "txDel"
        Me.txDel.Size = New System.Drawing.Size(137, 20)
        Me.txDel.TabIndex = 14
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(31, 83)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(49, 13)
        Me.Label28.TabIndex = 99
        Me.Label28.Text = "Shed No"
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.ForeColor = System.Drawing.Color.Red
        Me.Label27.Location = New System.Drawing.Point(52, 60)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(28, 13)
        Me.Label27.TabIndex = 97
        Me.Label27.Text = "POL"
        '
        'txPOL
        '
        Me.txPOL.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOL.Location = New System.Drawing.Point(83, 57)
        Me.txPOL.MaxLength = 5
        Me.txPOL.Name = "txPOL"
        Me.txPOL.Size = New System.Drawing.Size(137, 20)
        Me.txPOL.TabIndex = 12
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Red
        Me.Label26.Location = New System.Drawing.Point(50, 38)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(30, 13)
        Me.Label26.TabIndex = 95
        Me.Label26.Text = "POD"
        '
        'txPOD
        '
        Me.txPOD.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOD.Location = New System.Drawing.Point(83, 35)
        Me.txPOD.MaxLength = 5
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(137, 20)
        Me.txPOD.TabIndex = 11
        '
        'cbContStatus
        '
        Me.cbContStatus.DropDownWidth = 250
        Me.cbContStatus.FormattingEnabled = True
        Me.cbContStatus.Location = New System.Drawing.Point(379, 149)
        Me.cbContStatus.Name = "cbContStatus"
        Me.cbContStatus.Size = New System.Drawing.Size(234, 21)
        Me.cbContStatus.TabIndex = 30
        '
        'cbContAction
        '
        Me.cbContAction.DropDownWidth = 250
        Me.cbContAction.FormattingEnabled = True
        Me.cbContAction.Location = New System.Drawing.Point(379, 126)
        Me.cbContAction.Name = "cbContAction"
        Me.cbContAction.Size = New System.Drawing.Size(234, 21)
        Me.cbContAction.TabIndex = 29
        '
        'cbContType
        '
        Me.cbContType.DropDownWidth = 250
        Me.cbContType.FormattingEnabled = True
        Me.cbContType.Location = New System.Drawing.Point(379, 171)
        Me.cbContType.Name = "cbContType"
        Me.cbContType.Size = New System.Drawing.Size(234, 21)
        Me.cbContType.TabIndex = 31
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(268, 156)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(110, 13)
        Me.Label24.TabIndex = 91
        Me.Label24.Text = "Container StatusCode"
        '
        'la
        '
        Me.la.AutoSize = True
        Me.la.ForeColor = System.Drawing.Color.Black
        Me.la.Location = New System.Drawing.Point(299, 176)
        Me.la.Name = "la"
        Me.la.Size = New System.Drawing.Size(79, 13)
        Me.la.TabIndex = 92
        Me.la.Text = "Container Type"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.ForeColor = System.Drawing.Color.Black
        Me.Label25.Location = New System.Drawing.Point(293, 131)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(85, 13)
        Me.Label25.TabIndex = 92
        Me.Label25.Text = "Container Action"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(264, 107)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(114, 13)
        Me.Label22.TabIndex = 90
        Me.Label22.Text = "Container Size && Type "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(302, 39)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(71, 13)
        Me.Label14.TabIndex = 86
        Me.Label14.Text = "Gross Weight"
        '
        'cbGUnit
        '
        Me.cbGUnit.FormattingEnabled = True
        Me.cbGUnit.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CRM"})
        Me.cbGUnit.Location = New System.Drawing.Point(500, 35)
        Me.cbGUnit.Name = "cbGUnit"
        Me.cbGUnit.Size = New System.Drawing.Size(57, 21)
        Me.cbGUnit.TabIndex = 23
        '
        'txGross
        '
        Me.txGross.Location = New System.Drawing.Point(379, 35)
        Me.txGross.MaxLength = 14
        Me.txGross.Name = "txGross"
        Me.txGross.Size = New System.Drawing.Size(121, 20)
        Me.txGross.TabIndex = 22
        Me.txGross.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cbTemper
        '
        Me.cbTemper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTemper.FormattingEnabled = True
        Me.cbTemper.Items.AddRange(New Object() {"", "C", "F"})
        Me.cbTemper.Location = New System.Drawing.Point(825, 62)
        Me.cbTemper.Name = "cbTemper"
        Me.cbTemper.Size = New System.Drawing.Size(47, 21)
        Me.cbTemper.TabIndex = 172
        '
        'txISOType
        '
        Me.txISOType.Location = New System.Drawing.Point(379, 79)
        Me.txISOType.MaxLength = 14
        Me.txISOType.Name = "txISOType"
        Me.txISOType.ReadOnly = True
        Me.txISOType.Size = New System.Drawing.Size(234, 20)
        Me.txISOType.TabIndex = 173
        '
        'txCnee
        '
        Me.txCnee.Location = New System.Drawing.Point(875, 85)
        Me.txCnee.MaxLength = 35
        Me.txCnee.Multiline = True
        Me.txCnee.Name = "txCnee"
        Me.txCnee.Size = New System.Drawing.Size(102, 78)
        Me.txCnee.TabIndex = 176
        '
        'Label51
        '
        Me.Label51.AutoSize = True
        Me.Label51.ForeColor = System.Drawing.Color.Black
        Me.Label51.Location = New System.Drawing.Point(874, 66)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(97, 13)
        Me.Label51.TabIndex = 177
        Me.Label51.Text = "Consignee Name : "
        '
        'tx2Vessel
        '
        Me.tx2Vessel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.tx2Vessel.FormattingEnabled = True
        Me.tx2Vessel.Location = New System.Drawing.Point(379, 215)
        Me.tx2Vessel.Name = "tx2Vessel"
        Me.tx2Vessel.Size = New System.Drawing.Size(234, 21)
        Me.tx2Vessel.TabIndex = 33
        '
        'txSContainer
        '
        Me.txSContainer.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txSContainer.Location = New System.Drawing.Point(312, 92)
        Me.txSContainer.Name = "txSContainer"
        Me.txSContainer.Size = New System.Drawing.Size(176, 20)
        Me.txSContainer.TabIndex = 151
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(207, 89)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(99, 23)
        Me.btSearch.TabIndex = 153
        Me.btSearch.Text = "Search Container"
        Me.btSearch.UseVisualStyleBackColor = True
        '
        'btDesel
        '
        Me.btDesel.Location = New System.Drawing.Point(98, 119)
        Me.btDesel.Name = "btDesel"
        Me.btDesel.Size = New System.Drawing.Size(88, 23)
        Me.btDesel.TabIndex = 152
        Me.btDesel.Text = "Deselect All"
        Me.btDesel.UseVisualStyleBackColor = True
        '
        'btSelect
        '
        Me.btSelect.Location = New System.Drawing.Point(8, 119)
        Me.btSelect.Name = "btSelect"
        Me.btSelect.Size = New System.Drawing.Size(87, 23)
        Me.btSelect.TabIndex = 150
        Me.btSelect.Text = "Select All"
        Me.btSelect.UseVisualStyleBackColor = True
        '
        'lsCLIS
        '
        Me.lsCLIS.CheckBoxes = True
        Me.lsCLIS.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18, Me.ColumnHeader21})
        Me.lsCLIS.FullRowSelect = True
        Me.lsCLIS.GridLines = True
        Me.lsCLIS.Location = New System.Drawing.Point(4, 146)
        Me.lsCLIS.Name = "lsCLIS"
        Me.lsCLIS.Size = New System.Drawing.Size(980, 127)
        Me.lsCLIS.TabIndex = 154
        Me.lsCLIS.UseCompatibleStateImageBehavior = False
        Me.lsCLIS.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Seq"
        Me.ColumnHeader1.Width = 50
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Container No"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Container Operator"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 250
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "POD"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 100
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "POL"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 100
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Shed No"
        Me.ColumnHeader19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader19.Width = 100
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "DEL"
        Me.ColumnHeader20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader20.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Cont. Staus"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 100
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Size & Type"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 100
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Status"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader9.Width = 100
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Status BKK"
        Me.ColumnHeader16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader16.Width = 100
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Status LCB"
        Me.ColumnHeader17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader17.Width = 100
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "Status MD"
        Me.ColumnHeader18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader18.Width = 100
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "Status B2B"
        Me.ColumnHeader21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader21.Width = 100
        '
        'btExport
        '
        Me.btExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btExport.Location = New System.Drawing.Point(4, 563)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(89, 24)
        Me.btExport.TabIndex = 165
        Me.btExport.Text = "Export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'btEdit
        '
        Me.btEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEdit.Location = New System.Drawing.Point(716, 564)
        Me.btEdit.Name = "btEdit"
        Me.btEdit.Size = New System.Drawing.Size(60, 24)
        Me.btEdit.TabIndex = 164
        Me.btEdit.Text = "&Edit"
        Me.btEdit.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btClose.Location = New System.Drawing.Point(924, 563)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(60, 24)
        Me.btClose.TabIndex = 163
        Me.btClose.Text = "&Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btCopy
        '
        Me.btCopy.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCopy.Location = New System.Drawing.Point(505, 563)
        Me.btCopy.Name = "btCopy"
        Me.btCopy.Size = New System.Drawing.Size(132, 24)
        Me.btCopy.TabIndex = 162
        Me.btCopy.Text = "Copy Previous Record"
        Me.btCopy.UseVisualStyleBackColor = True
        '
        'btSave
        '
        Me.btSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btSave.Location = New System.Drawing.Point(853, 564)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(60, 24)
        Me.btSave.TabIndex = 161
        Me.btSave.Text = "&Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btDel
        '
        Me.btDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDel.Location = New System.Drawing.Point(782, 564)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(60, 24)
        Me.btDel.TabIndex = 160
        Me.btDel.Text = "&Delete"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btAdd.Location = New System.Drawing.Point(644, 563)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(60, 24)
        Me.btAdd.TabIndex = 159
        Me.btAdd.Text = "&Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'Label42
        '
        Me.Label42.AutoSize = True
        Me.Label42.ForeColor = System.Drawing.Color.Black
        Me.Label42.Location = New System.Drawing.Point(460, 126)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(37, 13)
        Me.Label42.TabIndex = 92
        Me.Label42.Text = "Status"
        '
        'txStatus
        '
        Me.txStatus.Enabled = False
        Me.txStatus.Location = New System.Drawing.Point(501, 123)
        Me.txStatus.MaxLength = 12
        Me.txStatus.Name = "txStatus"
        Me.txStatus.Size = New System.Drawing.Size(121, 20)
        Me.txStatus.TabIndex = 91
        '
        'btHSave
        '
        Me.btHSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btHSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btHSave.Location = New System.Drawing.Point(11, 90)
        Me.btHSave.Name = "btHSave"
        Me.btHSave.Size = New System.Drawing.Size(94, 24)
        Me.btHSave.TabIndex = 166
        Me.btHSave.Text = "&Save Header"
        Me.btHSave.UseVisualStyleBackColor = True
        '
        'txStatus_lcb
        '
        Me.txStatus_lcb.Enabled = False
        Me.txStatus_lcb.Location = New System.Drawing.Point(743, 123)
        Me.txStatus_lcb.MaxLength = 12
        Me.txStatus_lcb.Name = "txStatus_lcb"
        Me.txStatus_lcb.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_lcb.TabIndex = 167
        '
        'txStatus_md
        '
        Me.txStatus_md.Enabled = False
        Me.txStatus_md.Location = New System.Drawing.Point(864, 123)
        Me.txStatus_md.MaxLength = 12
        Me.txStatus_md.Name = "txStatus_md"
        Me.txStatus_md.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_md.TabIndex = 168
        '
        'txStatus_bkk
        '
        Me.txStatus_bkk.Enabled = False
        Me.txStatus_bkk.Location = New System.Drawing.Point(622, 123)
        Me.txStatus_bkk.MaxLength = 12
        Me.txStatus_bkk.Name = "txStatus_bkk"
        Me.txStatus_bkk.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_bkk.TabIndex = 169
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label47.Location = New System.Drawing.Point(913, 110)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(24, 13)
        Me.Label47.TabIndex = 173
        Me.Label47.Text = "MD"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label48.Location = New System.Drawing.Point(786, 110)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(27, 13)
        Me.Label48.TabIndex = 172
        Me.Label48.Text = "LCB"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label49.Location = New System.Drawing.Point(666, 110)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(28, 13)
        Me.Label49.TabIndex = 171
        Me.Label49.Text = "BKK"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label50.Location = New System.Drawing.Point(547, 110)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(29, 13)
        Me.Label50.TabIndex = 170
        Me.Label50.Text = "RTC"
        '
        'btXML
        '
        Me.btXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btXML.Location = New System.Drawing.Point(94, 564)
        Me.btXML.Name = "btXML"
        Me.btXML.Size = New System.Drawing.Size(94, 23)
        Me.btXML.TabIndex = 174
        Me.btXML.Text = "Export XML"
        Me.btXML.UseVisualStyleBackColor = True
        '
        'btSetAuto
        '
        Me.btSetAuto.Location = New System.Drawing.Point(191, 119)
        Me.btSetAuto.Name = "btSetAuto"
        Me.btSetAuto.Size = New System.Drawing.Size(120, 23)
        Me.btSetAuto.TabIndex = 175
        Me.btSetAuto.Text = "Set Auto Data Cont."
        Me.btSetAuto.UseVisualStyleBackColor = True
        '
        'txContainerNo_old
        '
        Me.txContainerNo_old.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txContainerNo_old.Enabled = False
        Me.txContainerNo_old.Location = New System.Drawing.Point(211, 568)
        Me.txContainerNo_old.MaxLength = 17
        Me.txContainerNo_old.Name = "txContainerNo_old"
        Me.txContainerNo_old.Size = New System.Drawing.Size(176, 20)
        Me.txContainerNo_old.TabIndex = 179
        Me.txContainerNo_old.Visible = False
        '
        'txSeq
        '
        Me.txSeq.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txSeq.Location = New System.Drawing.Point(409, 568)
        Me.txSeq.MaxLength = 17
        Me.txSeq.Name = "txSeq"
        Me.txSeq.Size = New System.Drawing.Size(67, 20)
        Me.txSeq.TabIndex = 180
        Me.txSeq.Visible = False
        '
        'btReSeq
        '
        Me.btReSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btReSeq.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btReSeq.Location = New System.Drawing.Point(368, 564)
        Me.btReSeq.Name = "btReSeq"
        Me.btReSeq.Size = New System.Drawing.Size(132, 24)
        Me.btReSeq.TabIndex = 183
        Me.btReSeq.Text = "Re-SeqNo Container"
        Me.btReSeq.UseVisualStyleBackColor = True
        '
        'btExpEDI
        '
        Me.btExpEDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btExpEDI.Location = New System.Drawing.Point(189, 564)
        Me.btExpEDI.Name = "btExpEDI"
        Me.btExpEDI.Size = New System.Drawing.Size(81, 23)
        Me.btExpEDI.TabIndex = 184
        Me.btExpEDI.Text = "Export EDI"
        Me.btExpEDI.UseVisualStyleBackColor = True
        '
        'txResponse
        '
        Me.txResponse.Enabled = False
        Me.txResponse.ForeColor = System.Drawing.Color.Red
        Me.txResponse.Location = New System.Drawing.Point(379, 277)
        Me.txResponse.MaxLength = 512
        Me.txResponse.Name = "txResponse"
        Me.txResponse.Size = New System.Drawing.Size(602, 20)
        Me.txResponse.TabIndex = 188
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Red
        Me.Label52.Location = New System.Drawing.Point(309, 280)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(75, 13)
        Me.Label52.TabIndex = 187
        Me.Label52.Text = "Response : "
        '
        'btExpPAT
        '
        Me.btExpPAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btExpPAT.Location = New System.Drawing.Point(271, 564)
        Me.btExpPAT.Name = "btExpPAT"
        Me.btExpPAT.Size = New System.Drawing.Size(82, 23)
        Me.btExpPAT.TabIndex = 189
        Me.btExpPAT.Text = "Export PAT"
        Me.btExpPAT.UseVisualStyleBackColor = True
        '
        'btCopyRef
        '
        Me.btCopyRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btCopyRef.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCopyRef.Location = New System.Drawing.Point(111, 90)
        Me.btCopyRef.Name = "btCopyRef"
        Me.btCopyRef.Size = New System.Drawing.Size(94, 24)
        Me.btCopyRef.TabIndex = 190
        Me.btCopyRef.Text = "&Copy Ref."
        Me.btCopyRef.UseVisualStyleBackColor = True
        '
        'btSaveH
        '
        Me.btSaveH.Enabled = False
        Me.btSaveH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btSaveH.Location = New System.Drawing.Point(910, 89)
        Me.btSaveH.Name = "btSaveH"
        Me.btSaveH.Size = New System.Drawing.Size(74, 23)
        Me.btSaveH.TabIndex = 192
        Me.btSaveH.Text = "Save Edit"
        Me.btSaveH.UseVisualStyleBackColor = True
        '
        'btEditH
        '
        Me.btEditH.Enabled = False
        Me.btEditH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btEditH.Location = New System.Drawing.Point(847, 89)
        Me.btEditH.Name = "btEditH"
        Me.btEditH.Size = New System.Drawing.Size(60, 23)
        Me.btEditH.TabIndex = 191
        Me.btEditH.Text = "Edit H"
        Me.btEditH.UseVisualStyleBackColor = True
        '
        'txStatus_b2b
        '
        Me.txStatus_b2b.Enabled = False
        Me.txStatus_b2b.Location = New System.Drawing.Point(720, 90)
        Me.txStatus_b2b.MaxLength = 12
        Me.txStatus_b2b.Name = "txStatus_b2b"
        Me.txStatus_b2b.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_b2b.TabIndex = 197
        '
        'Label53
        '
        Me.Label53.AutoSize = True
        Me.Label53.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label53.Location = New System.Drawing.Point(687, 94)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(27, 13)
        Me.Label53.TabIndex = 196
        Me.Label53.Text = "B2B"
        '
        'frmCLIS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(988, 592)
        Me.Controls.Add(Me.txStatus_b2b)
        Me.Controls.Add(Me.Label53)
        Me.Controls.Add(Me.btSaveH)
        Me.Controls.Add(Me.btEditH)
        Me.Controls.Add(Me.btCopyRef)
        Me.Controls.Add(Me.btExpPAT)
        Me.Controls.Add(Me.txResponse)
        Me.Controls.Add(Me.Label52)
        Me.Controls.Add(Me.btExpEDI)
        Me.Controls.Add(Me.btReSeq)
        Me.Controls.Add(Me.txSeq)
        Me.Controls.Add(Me.txContainerNo_old)
        Me.Controls.Add(Me.btSetAuto)
        Me.Controls.Add(Me.btXML)
        Me.Controls.Add(Me.Label47)
        Me.Controls.Add(Me.Label48)
        Me.Controls.Add(Me.Label49)
        Me.Controls.Add(Me.Label50)
        Me.Controls.Add(Me.txStatus_bkk)
        Me.Controls.Add(Me.txStatus_md)
        Me.Controls.Add(Me.txStatus_lcb)
        Me.Controls.Add(Me.btHSave)
        Me.Controls.Add(Me.Label42)
        Me.Controls.Add(Me.btExport)
        Me.Controls.Add(Me.txStatus)
        Me.Controls.Add(Me.btEdit)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btCopy)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.btDel)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.lsCLIS)
        Me.Controls.Add(Me.txSContainer)
        Me.Controls.Add(Me.btSearch)
        Me.Controls.Add(Me.btDesel)
        Me.Controls.Add(Me.btSelect)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCLIS"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Container List Manifest (Manifest - Import)"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.gbRack.ResumeLayout(False)
        Me.gbRack.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
