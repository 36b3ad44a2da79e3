Partial Class frmSOAMAN_ex
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSOAMAN_ex))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txBerthNo = New System.Windows.Forms.TextBox()
        Me.txComTaxNo = New System.Windows.Forms.ComboBox()
        Me.txShipId = New System.Windows.Forms.ComboBox()
        Me.dtpArrival = New System.Windows.Forms.DateTimePicker()
        Me.txShipCode = New System.Windows.Forms.TextBox()
        Me.btRCV = New System.Windows.Forms.Button()
        Me.btVessel = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txComBranch = New System.Windows.Forms.TextBox()
        Me.txComName = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txCallsign = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txShipBranch = New System.Windows.Forms.TextBox()
        Me.txUserId = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txPOD = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txShipName = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txProcess = New System.Windows.Forms.TextBox()
        Me.txVoy = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txRCVNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txRefNo = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btExport = New System.Windows.Forms.Button()
        Me.btResend = New System.Windows.Forms.Button()
        Me.btEdit = New System.Windows.Forms.Button()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btDel = New System.Windows.Forms.Button()
        Me.btSave = New System.Windows.Forms.Button()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button10 = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txStatus_b2b = New System.Windows.Forms.TextBox()
        Me.txResponse = New System.Windows.Forms.TextBox()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.cbOperator_old = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.txStatus_bkk = New System.Windows.Forms.TextBox()
        Me.txStatus_md = New System.Windows.Forms.TextBox()
        Me.txStatus_lcb = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txStatus = New System.Windows.Forms.TextBox()
        Me.txAgent = New System.Windows.Forms.TextBox()
        Me.cbPUnit = New System.Windows.Forms.ComboBox()
        Me.cbGUnit = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txNOHbl = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txNOCont = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txPackage = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txGross = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbOperator = New System.Windows.Forms.ComboBox()
        Me.txOpBranch = New System.Windows.Forms.TextBox()
        Me.txOpname = New System.Windows.Forms.TextBox()
        Me.lsSAOMAN = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.btXML = New System.Windows.Forms.Button()
        Me.btEDI = New System.Windows.Forms.Button()
        Me.btPAT = New System.Windows.Forms.Button()
        Me.btSEdit = New System.Windows.Forms.Button()
        Me.btCopyRef = New System.Windows.Forms.Button()
        Me.btEditH = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.txBerthNo)
        Me.GroupBox1.Controls.Add(Me.txComTaxNo)
        Me.GroupBox1.Controls.Add(Me.txShipId)
        Me.GroupBox1.Controls.Add(Me.dtpArrival)
        Me.GroupBox1.Controls.Add(Me.txShipCode)
        Me.GroupBox1.Controls.Add(Me.btRCV)
        Me.GroupBox1.Controls.Add(Me.btVessel)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txComBranch)
        Me.GroupBox1.Controls.Add(Me.txComName)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.txCallsign)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txShipBranch)
        Me.GroupBox1.Controls.Add(Me.txUserId)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txPOD)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.txShipName)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txProcess)
        Me.GroupBox1.Controls.Add(Me.txVoy)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txRCVNo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txRefNo)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(4, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(815, 146)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "SAOPER Information"
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(285, 122)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(49, 13)
        Me.Label21.TabIndex = 198
        Me.Label21.Text = "Berth No"
        '
        'txBerthNo
        '
        Me.txBerthNo.Enabled = False
        Me.txBerthNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBerthNo.Location = New System.Drawing.Point(335, 119)
        Me.txBerthNo.Name = "txBerthNo"
        Me.txBerthNo.Size = New System.Drawing.Size(76, 20)
        Me.txBerthNo.TabIndex = 197
        '
        'txComTaxNo
        '
        Me.txComTaxNo.DropDownHeight = 250
        Me.txComTaxNo.DropDownWidth = 250
        Me.txComTaxNo.Enabled = False
        Me.txComTaxNo.FormattingEnabled = True
        Me.txComTaxNo.IntegralHeight = False
        Me.txComTaxNo.Location = New System.Drawing.Point(130, 92)
        Me.txComTaxNo.Name = "txComTaxNo"
        Me.txComTaxNo.Size = New System.Drawing.Size(141, 21)
        Me.txComTaxNo.TabIndex = 194
        '
        'txShipId
        '
        Me.txShipId.DropDownHeight = 250
        Me.txShipId.DropDownWidth = 250
        Me.txShipId.Enabled = False
        Me.txShipId.FormattingEnabled = True
        Me.txShipId.IntegralHeight = False
        Me.txShipId.Location = New System.Drawing.Point(130, 67)
        Me.txShipId.Name = "txShipId"
        Me.txShipId.Size = New System.Drawing.Size(141, 21)
        Me.txShipId.TabIndex = 193
        '
        'dtpArrival
        '
        Me.dtpArrival.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.CustomFormat = "dd/MM/yyyy   HH:mm:ss"
        Me.dtpArrival.Enabled = False
        Me.dtpArrival.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpArrival.Location = New System.Drawing.Point(130, 116)
        Me.dtpArrival.Name = "dtpArrival"
        Me.dtpArrival.Size = New System.Drawing.Size(148, 20)
        Me.dtpArrival.TabIndex = 55
        '
        'txShipCode
        '
        Me.txShipCode.Enabled = False
        Me.txShipCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipCode.Location = New System.Drawing.Point(0, 40)
        Me.txShipCode.Name = "txShipCode"
        Me.txShipCode.Size = New System.Drawing.Size(82, 20)
        Me.txShipCode.TabIndex = 54
        Me.txShipCode.Visible = False
        '
        'btRCV
        '
        Me.btRCV.Location = New System.Drawing.Point(634, 12)
        Me.btRCV.Name = "btRCV"
        Me.btRCV.Size = New System.Drawing.Size(26, 23)
        Me.btRCV.TabIndex = 14
        Me.btRCV.Text = "..."
        Me.btRCV.UseVisualStyleBackColor = True
        '
        'btVessel
        '
        Me.btVessel.Location = New System.Drawing.Point(669, 12)
        Me.btVessel.Name = "btVessel"
        Me.btVessel.Size = New System.Drawing.Size(120, 23)
        Me.btVessel.TabIndex = 53
        Me.btVessel.Text = "Select Vessel"
        Me.btVessel.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(654, 96)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Branch"
        '
        'txComBranch
        '
        Me.txComBranch.Enabled = False
        Me.txComBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComBranch.Location = New System.Drawing.Point(701, 93)
        Me.txComBranch.Name = "txComBranch"
        Me.txComBranch.Size = New System.Drawing.Size(88, 20)
        Me.txComBranch.TabIndex = 51
        '
        'txComName
        '
        Me.txComName.Enabled = False
        Me.txComName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComName.Location = New System.Drawing.Point(275, 93)
        Me.txComName.Name = "txComName"
        Me.txComName.Size = New System.Drawing.Size(373, 20)
        Me.txComName.TabIndex = 50
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(41, 96)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(92, 13)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "Company Tax No."
        '
        'txCallsign
        '
        Me.txCallsign.Enabled = False
        Me.txCallsign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txCallsign.Location = New System.Drawing.Point(130, 40)
        Me.txCallsign.Name = "txCallsign"
        Me.txCallsign.Size = New System.Drawing.Size(136, 20)
        Me.txCallsign.TabIndex = 47
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(417, 123)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(28, 13)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "POL"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(511, 43)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Processing Indicator"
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
        'txUserId
        '
        Me.txUserId.Enabled = False
        Me.txUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txUserId.Location = New System.Drawing.Point(614, 119)
        Me.txUserId.Name = "txUserId"
        Me.txUserId.Size = New System.Drawing.Size(175, 20)
        Me.txUserId.TabIndex = 33
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(546, 122)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "XML User ID"
        '
        'txPOD
        '
        Me.txPOD.Enabled = False
        Me.txPOD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPOD.Location = New System.Drawing.Point(449, 119)
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(91, 20)
        Me.txPOD.TabIndex = 31
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(71, 119)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 26
        Me.Label16.Text = "Dept. Date"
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
        'txProcess
        '
        Me.txProcess.Enabled = False
        Me.txProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txProcess.Location = New System.Drawing.Point(621, 40)
        Me.txProcess.Name = "txProcess"
        Me.txProcess.Size = New System.Drawing.Size(168, 20)
        Me.txProcess.TabIndex = 8
        '
        'txVoy
        '
        Me.txVoy.Enabled = False
        Me.txVoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVoy.Location = New System.Drawing.Point(333, 40)
        Me.txVoy.Name = "txVoy"
        Me.txVoy.Size = New System.Drawing.Size(172, 20)
        Me.txVoy.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(272, 43)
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
        Me.Label3.Location = New System.Drawing.Point(84, 43)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Callsign"
        '
        'txRCVNo
        '
        Me.txRCVNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRCVNo.Location = New System.Drawing.Point(439, 14)
        Me.txRCVNo.MaxLength = 17
        Me.txRCVNo.Name = "txRCVNo"
        Me.txRCVNo.Size = New System.Drawing.Size(190, 20)
        Me.txRCVNo.TabIndex = 4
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
        'btExport
        '
        Me.btExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btExport.Location = New System.Drawing.Point(4, 489)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(75, 23)
        Me.btExport.TabIndex = 3
        Me.btExport.Text = "Export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'btResend
        '
        Me.btResend.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btResend.Location = New System.Drawing.Point(330, 489)
        Me.btResend.Name = "btResend"
        Me.btResend.Size = New System.Drawing.Size(75, 23)
        Me.btResend.TabIndex = 4
        Me.btResend.Text = "Resend"
        Me.btResend.UseVisualStyleBackColor = True
        Me.btResend.Visible = False
        '
        'btEdit
        '
        Me.btEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btEdit.Location = New System.Drawing.Point(411, 489)
        Me.btEdit.Name = "btEdit"
        Me.btEdit.Size = New System.Drawing.Size(75, 23)
        Me.btEdit.TabIndex = 5
        Me.btEdit.Text = "Edit"
        Me.btEdit.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btAdd.Location = New System.Drawing.Point(492, 489)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(75, 23)
        Me.btAdd.TabIndex = 6
        Me.btAdd.Text = "Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btDel
        '
        Me.btDel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btDel.Location = New System.Drawing.Point(573, 489)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(75, 23)
        Me.btDel.TabIndex = 7
        Me.btDel.Text = "Delete"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btSave
        '
        Me.btSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btSave.Location = New System.Drawing.Point(654, 489)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(75, 23)
        Me.btSave.TabIndex = 8
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btCancel.Location = New System.Drawing.Point(735, 489)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 9
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(85, 153)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(75, 23)
        Me.Button9.TabIndex = 11
        Me.Button9.Text = "Deselect All"
        Me.Button9.UseVisualStyleBackColor = True
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(4, 153)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(75, 23)
        Me.Button10.TabIndex = 10
        Me.Button10.Text = "Select All"
        Me.Button10.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.txStatus_b2b)
        Me.GroupBox2.Controls.Add(Me.txResponse)
        Me.GroupBox2.Controls.Add(Me.Label52)
        Me.GroupBox2.Controls.Add(Me.cbOperator_old)
        Me.GroupBox2.Controls.Add(Me.Label47)
        Me.GroupBox2.Controls.Add(Me.Label48)
        Me.GroupBox2.Controls.Add(Me.Label49)
        Me.GroupBox2.Controls.Add(Me.Label50)
        Me.GroupBox2.Controls.Add(Me.txStatus_bkk)
        Me.GroupBox2.Controls.Add(Me.txStatus_md)
        Me.GroupBox2.Controls.Add(Me.txStatus_lcb)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.txStatus)
        Me.GroupBox2.Controls.Add(Me.txAgent)
        Me.GroupBox2.Controls.Add(Me.cbPUnit)
        Me.GroupBox2.Controls.Add(Me.cbGUnit)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txNOHbl)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txNOCont)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.txPackage)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txGross)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.cbOperator)
        Me.GroupBox2.Controls.Add(Me.txOpBranch)
        Me.GroupBox2.Controls.Add(Me.txOpname)
        Me.GroupBox2.Location = New System.Drawing.Point(4, 325)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(815, 160)
        Me.GroupBox2.TabIndex = 12
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "SAOPER Detail"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.Location = New System.Drawing.Point(178, 113)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(27, 13)
        Me.Label18.TabIndex = 196
        Me.Label18.Text = "B2B"
        '
        'txStatus_b2b
        '
        Me.txStatus_b2b.Enabled = False
        Me.txStatus_b2b.Location = New System.Drawing.Point(208, 110)
        Me.txStatus_b2b.MaxLength = 12
        Me.txStatus_b2b.Name = "txStatus_b2b"
        Me.txStatus_b2b.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_b2b.TabIndex = 195
        '
        'txResponse
        '
        Me.txResponse.Enabled = False
        Me.txResponse.ForeColor = System.Drawing.Color.Red
        Me.txResponse.Location = New System.Drawing.Point(335, 134)
        Me.txResponse.MaxLength = 512
        Me.txResponse.Name = "txResponse"
        Me.txResponse.Size = New System.Drawing.Size(477, 20)
        Me.txResponse.TabIndex = 192
        '
        'Label52
        '
        Me.Label52.AutoSize = True
        Me.Label52.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label52.ForeColor = System.Drawing.Color.Red
        Me.Label52.Location = New System.Drawing.Point(261, 137)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(75, 13)
        Me.Label52.TabIndex = 191
        Me.Label52.Text = "Response : "
        '
        'cbOperator_old
        '
        Me.cbOperator_old.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbOperator_old.Location = New System.Drawing.Point(19, 94)
        Me.cbOperator_old.Name = "cbOperator_old"
        Me.cbOperator_old.Size = New System.Drawing.Size(88, 20)
        Me.cbOperator_old.TabIndex = 190
        Me.cbOperator_old.Visible = False
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label47.Location = New System.Drawing.Point(740, 94)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(24, 13)
        Me.Label47.TabIndex = 189
        Me.Label47.Text = "MD"
        '
        'Label48
        '
        Me.Label48.AutoSize = True
        Me.Label48.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label48.Location = New System.Drawing.Point(613, 94)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(27, 13)
        Me.Label48.TabIndex = 188
        Me.Label48.Text = "LCB"
        '
        'Label49
        '
        Me.Label49.AutoSize = True
        Me.Label49.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label49.Location = New System.Drawing.Point(493, 94)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(28, 13)
        Me.Label49.TabIndex = 187
        Me.Label49.Text = "BKK"
        '
        'Label50
        '
        Me.Label50.AutoSize = True
        Me.Label50.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label50.Location = New System.Drawing.Point(382, 94)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(29, 13)
        Me.Label50.TabIndex = 186
        Me.Label50.Text = "RTC"
        '
        'txStatus_bkk
        '
        Me.txStatus_bkk.Enabled = False
        Me.txStatus_bkk.Location = New System.Drawing.Point(449, 110)
        Me.txStatus_bkk.MaxLength = 12
        Me.txStatus_bkk.Name = "txStatus_bkk"
        Me.txStatus_bkk.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_bkk.TabIndex = 185
        '
        'txStatus_md
        '
        Me.txStatus_md.Enabled = False
        Me.txStatus_md.Location = New System.Drawing.Point(691, 110)
        Me.txStatus_md.MaxLength = 12
        Me.txStatus_md.Name = "txStatus_md"
        Me.txStatus_md.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_md.TabIndex = 184
        '
        'txStatus_lcb
        '
        Me.txStatus_lcb.Enabled = False
        Me.txStatus_lcb.Location = New System.Drawing.Point(570, 110)
        Me.txStatus_lcb.MaxLength = 12
        Me.txStatus_lcb.Name = "txStatus_lcb"
        Me.txStatus_lcb.Size = New System.Drawing.Size(121, 20)
        Me.txStatus_lcb.TabIndex = 183
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(299, 94)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(37, 13)
        Me.Label20.TabIndex = 182
        Me.Label20.Text = "Status"
        '
        'txStatus
        '
        Me.txStatus.Enabled = False
        Me.txStatus.Location = New System.Drawing.Point(335, 110)
        Me.txStatus.MaxLength = 10
        Me.txStatus.Name = "txStatus"
        Me.txStatus.Size = New System.Drawing.Size(114, 20)
        Me.txStatus.TabIndex = 181
        '
        'txAgent
        '
        Me.txAgent.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txAgent.Location = New System.Drawing.Point(258, 70)
        Me.txAgent.Name = "txAgent"
        Me.txAgent.Size = New System.Drawing.Size(88, 20)
        Me.txAgent.TabIndex = 65
        Me.txAgent.Visible = False
        '
        'cbPUnit
        '
        Me.cbPUnit.DropDownWidth = 350
        Me.cbPUnit.FormattingEnabled = True
        Me.cbPUnit.Location = New System.Drawing.Point(635, 44)
        Me.cbPUnit.Name = "cbPUnit"
        Me.cbPUnit.Size = New System.Drawing.Size(60, 21)
        Me.cbPUnit.TabIndex = 6
        '
        'cbGUnit
        '
        Me.cbGUnit.DropDownWidth = 250
        Me.cbGUnit.FormattingEnabled = True
        Me.cbGUnit.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbGUnit.Location = New System.Drawing.Point(258, 45)
        Me.cbGUnit.Name = "cbGUnit"
        Me.cbGUnit.Size = New System.Drawing.Size(63, 21)
        Me.cbGUnit.TabIndex = 4
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(12, 73)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(98, 13)
        Me.Label15.TabIndex = 62
        Me.Label15.Text = "No. of HAWB/HBL"
        '
        'txNOHbl
        '
        Me.txNOHbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txNOHbl.Location = New System.Drawing.Point(111, 71)
        Me.txNOHbl.Name = "txNOHbl"
        Me.txNOHbl.Size = New System.Drawing.Size(141, 20)
        Me.txNOHbl.TabIndex = 7
        Me.txNOHbl.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(399, 73)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(84, 13)
        Me.Label14.TabIndex = 60
        Me.Label14.Text = "No. of Container"
        '
        'txNOCont
        '
        Me.txNOCont.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txNOCont.Location = New System.Drawing.Point(488, 70)
        Me.txNOCont.Name = "txNOCont"
        Me.txNOCont.Size = New System.Drawing.Size(141, 20)
        Me.txNOCont.TabIndex = 8
        Me.txNOCont.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(401, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(82, 13)
        Me.Label12.TabIndex = 58
        Me.Label12.Text = "No. of Package"
        '
        'txPackage
        '
        Me.txPackage.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPackage.Location = New System.Drawing.Point(488, 44)
        Me.txPackage.Name = "txPackage"
        Me.txPackage.Size = New System.Drawing.Size(141, 20)
        Me.txPackage.TabIndex = 5
        Me.txPackage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(36, 47)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(71, 13)
        Me.Label11.TabIndex = 55
        Me.Label11.Text = "Gross Weight"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(11, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 13)
        Me.Label9.TabIndex = 54
        Me.Label9.Text = "Container Operator"
        '
        'txGross
        '
        Me.txGross.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txGross.Location = New System.Drawing.Point(111, 45)
        Me.txGross.Name = "txGross"
        Me.txGross.Size = New System.Drawing.Size(141, 20)
        Me.txGross.TabIndex = 3
        Me.txGross.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(650, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(41, 13)
        Me.Label8.TabIndex = 56
        Me.Label8.Text = "Branch"
        '
        'cbOperator
        '
        Me.cbOperator.DropDownHeight = 250
        Me.cbOperator.DropDownWidth = 250
        Me.cbOperator.FormattingEnabled = True
        Me.cbOperator.IntegralHeight = False
        Me.cbOperator.Location = New System.Drawing.Point(111, 18)
        Me.cbOperator.Name = "cbOperator"
        Me.cbOperator.Size = New System.Drawing.Size(154, 21)
        Me.cbOperator.TabIndex = 0
        '
        'txOpBranch
        '
        Me.txOpBranch.Enabled = False
        Me.txOpBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOpBranch.Location = New System.Drawing.Point(697, 19)
        Me.txOpBranch.Name = "txOpBranch"
        Me.txOpBranch.Size = New System.Drawing.Size(88, 20)
        Me.txOpBranch.TabIndex = 2
        '
        'txOpname
        '
        Me.txOpname.Enabled = False
        Me.txOpname.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOpname.Location = New System.Drawing.Point(271, 19)
        Me.txOpname.Name = "txOpname"
        Me.txOpname.Size = New System.Drawing.Size(373, 20)
        Me.txOpname.TabIndex = 1
        '
        'lsSAOMAN
        '
        Me.lsSAOMAN.CheckBoxes = True
        Me.lsSAOMAN.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader9, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader14, Me.ColumnHeader15, Me.ColumnHeader16, Me.ColumnHeader17, Me.ColumnHeader18})
        Me.lsSAOMAN.FullRowSelect = True
        Me.lsSAOMAN.GridLines = True
        Me.lsSAOMAN.Location = New System.Drawing.Point(4, 182)
        Me.lsSAOMAN.Name = "lsSAOMAN"
        Me.lsSAOMAN.Size = New System.Drawing.Size(815, 137)
        Me.lsSAOMAN.TabIndex = 13
        Me.lsSAOMAN.UseCompatibleStateImageBehavior = False
        Me.lsSAOMAN.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 35
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "ReferenceNo"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "seq"
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Container Operator"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 250
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Container Operator Tax ID"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Branch"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 100
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "No. of HAWB/HBL"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 150
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "No. of Container"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 150
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "Gross Weight"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader9.Width = 150
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "Gross Unit"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader10.Width = 100
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Package "
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader11.Width = 150
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Package Unit"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader12.Width = 100
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Agentcode"
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = "status"
        Me.ColumnHeader14.Width = 80
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = "status_bkk"
        Me.ColumnHeader15.Width = 80
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "status_lcb"
        Me.ColumnHeader16.Width = 80
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "status_md"
        Me.ColumnHeader17.Width = 80
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "status_b2b"
        Me.ColumnHeader18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader18.Width = 80
        '
        'btXML
        '
        Me.btXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btXML.Location = New System.Drawing.Point(80, 489)
        Me.btXML.Name = "btXML"
        Me.btXML.Size = New System.Drawing.Size(82, 23)
        Me.btXML.TabIndex = 14
        Me.btXML.Text = "Export XML"
        Me.btXML.UseVisualStyleBackColor = True
        '
        'btEDI
        '
        Me.btEDI.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btEDI.Location = New System.Drawing.Point(163, 489)
        Me.btEDI.Name = "btEDI"
        Me.btEDI.Size = New System.Drawing.Size(77, 23)
        Me.btEDI.TabIndex = 15
        Me.btEDI.Text = "Export EDI"
        Me.btEDI.UseVisualStyleBackColor = True
        '
        'btPAT
        '
        Me.btPAT.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btPAT.Location = New System.Drawing.Point(242, 489)
        Me.btPAT.Name = "btPAT"
        Me.btPAT.Size = New System.Drawing.Size(79, 23)
        Me.btPAT.TabIndex = 16
        Me.btPAT.Text = "Export PAT"
        Me.btPAT.UseVisualStyleBackColor = True
        '
        'btSEdit
        '
        Me.btSEdit.Enabled = False
        Me.btSEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btSEdit.Location = New System.Drawing.Point(744, 156)
        Me.btSEdit.Name = "btSEdit"
        Me.btSEdit.Size = New System.Drawing.Size(75, 23)
        Me.btSEdit.TabIndex = 17
        Me.btSEdit.Text = "Save"
        Me.btSEdit.UseVisualStyleBackColor = True
        '
        'btCopyRef
        '
        Me.btCopyRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btCopyRef.Location = New System.Drawing.Point(597, 156)
        Me.btCopyRef.Name = "btCopyRef"
        Me.btCopyRef.Size = New System.Drawing.Size(75, 23)
        Me.btCopyRef.TabIndex = 18
        Me.btCopyRef.Text = "Copy Ref."
        Me.btCopyRef.UseVisualStyleBackColor = True
        '
        'btEditH
        '
        Me.btEditH.Enabled = False
        Me.btEditH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btEditH.Location = New System.Drawing.Point(678, 156)
        Me.btEditH.Name = "btEditH"
        Me.btEditH.Size = New System.Drawing.Size(60, 23)
        Me.btEditH.TabIndex = 63
        Me.btEditH.Text = "Edit"
        Me.btEditH.UseVisualStyleBackColor = True
        '
        'frmSOAMAN_ex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Linen
        Me.ClientSize = New System.Drawing.Size(828, 517)
        Me.Controls.Add(Me.btEditH)
        Me.Controls.Add(Me.btCopyRef)
        Me.Controls.Add(Me.btSEdit)
        Me.Controls.Add(Me.btPAT)
        Me.Controls.Add(Me.btEDI)
        Me.Controls.Add(Me.btXML)
        Me.Controls.Add(Me.lsSAOMAN)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.btDel)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.btEdit)
        Me.Controls.Add(Me.btResend)
        Me.Controls.Add(Me.btExport)
        Me.Controls.Add(Me.GroupBox1)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmSOAMAN_ex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Ship Agent Operator Message (Manifest - Export)"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
