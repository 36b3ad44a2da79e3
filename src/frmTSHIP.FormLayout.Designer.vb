Partial Class frmTSHIP
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTSHIP))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.txJobno = New System.Windows.Forms.TextBox
        Me.txBankCode = New System.Windows.Forms.TextBox
        Me.txAccount = New System.Windows.Forms.ComboBox
        Me.cbTranshipType = New System.Windows.Forms.ComboBox
        Me.cbIndicator = New System.Windows.Forms.ComboBox
        Me.cbBonded = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtaxincentive = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.txDeposit = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txGBankBranch = New System.Windows.Forms.TextBox
        Me.txBank = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txGType = New System.Windows.Forms.ComboBox
        Me.txGMethod = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.cbApplicantTaxno = New System.Windows.Forms.ComboBox
        Me.cbBrokerTaxno = New System.Windows.Forms.ComboBox
        Me.btPrint = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txBrokerBranch = New System.Windows.Forms.TextBox
        Me.txBrokerName = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txApplicantBranch = New System.Windows.Forms.TextBox
        Me.txUserId = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txApplicantName = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txDECNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txRefno = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btPD = New System.Windows.Forms.Button
        Me.txProduct = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.btSeq = New System.Windows.Forms.Button
        Me.btImXML = New System.Windows.Forms.Button
        Me.btImMMAN = New System.Windows.Forms.Button
        Me.btEdit = New System.Windows.Forms.Button
        Me.btClose = New System.Windows.Forms.Button
        Me.Label21 = New System.Windows.Forms.Label
        Me.btSave = New System.Windows.Forms.Button
        Me.txStatus = New System.Windows.Forms.TextBox
        Me.btDel = New System.Windows.Forms.Button
        Me.btAdd = New System.Windows.Forms.Button
        Me.btXML = New System.Windows.Forms.Button
        Me.btExport = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label63 = New System.Windows.Forms.Label
        Me.txSD_cnt = New System.Windows.Forms.TextBox
        Me.txPD_cnt = New System.Windows.Forms.TextBox
        Me.Label62 = New System.Windows.Forms.Label
        Me.btSource = New System.Windows.Forms.Button
        Me.btFDA = New System.Windows.Forms.Button
        Me.txRemark = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.txFOBForeign_Inv = New System.Windows.Forms.TextBox
        Me.txbase_Inv = New System.Windows.Forms.TextBox
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.txRate_Inv = New System.Windows.Forms.TextBox
        Me.cbCurr_Inv = New System.Windows.Forms.ComboBox
        Me.txGoodsDescEN = New System.Windows.Forms.TextBox
        Me.txtGoodsDescTH = New System.Windows.Forms.TextBox
        Me.label65 = New System.Windows.Forms.Label
        Me.label66 = New System.Windows.Forms.Label
        Me.txTariffSeq = New System.Windows.Forms.TextBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.bttariff = New System.Windows.Forms.Button
        Me.txTariff = New System.Windows.Forms.TextBox
        Me.txStatCode = New System.Windows.Forms.TextBox
        Me.label84 = New System.Windows.Forms.Label
        Me.label99 = New System.Windows.Forms.Label
        Me.lsDetail = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.txItem = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.btCopyRef = New System.Windows.Forms.Button
        Me.btHSave = New System.Windows.Forms.Button
        Me.btDesel = New System.Windows.Forms.Button
        Me.btSelect = New System.Windows.Forms.Button
        Me.btNew = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.txJobno)
        Me.GroupBox2.Controls.Add(Me.txBankCode)
        Me.GroupBox2.Controls.Add(Me.txAccount)
        Me.GroupBox2.Controls.Add(Me.cbTranshipType)
        Me.GroupBox2.Controls.Add(Me.cbIndicator)
        Me.GroupBox2.Controls.Add(Me.cbBonded)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtaxincentive)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.txDeposit)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txGBankBranch)
        Me.GroupBox2.Controls.Add(Me.txBank)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txGType)
        Me.GroupBox2.Controls.Add(Me.txGMethod)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.cbApplicantTaxno)
        Me.GroupBox2.Controls.Add(Me.cbBrokerTaxno)
        Me.GroupBox2.Controls.Add(Me.btPrint)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txBrokerBranch)
        Me.GroupBox2.Controls.Add(Me.txBrokerName)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.txApplicantBranch)
        Me.GroupBox2.Controls.Add(Me.txUserId)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.txApplicantName)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txDECNo)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.txRefno)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(12, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(988, 154)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Control Information"
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label22.Location = New System.Drawing.Point(823, 108)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(44, 13)
        Me.Label22.TabIndex = 221
        Me.Label22.Text = "Job No."
        '
        'txJobno
        '
        Me.txJobno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txJobno.Location = New System.Drawing.Point(867, 104)
        Me.txJobno.Name = "txJobno"
        Me.txJobno.Size = New System.Drawing.Size(116, 20)
        Me.txJobno.TabIndex = 220
        '
        'txBankCode
        '
        Me.txBankCode.Enabled = False
        Me.txBankCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBankCode.Location = New System.Drawing.Point(112, 127)
        Me.txBankCode.Name = "txBankCode"
        Me.txBankCode.Size = New System.Drawing.Size(107, 20)
        Me.txBankCode.TabIndex = 219
        '
        'txAccount
        '
        Me.txAccount.DropDownWidth = 250
        Me.txAccount.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txAccount.FormattingEnabled = True
        Me.txAccount.Location = New System.Drawing.Point(571, 103)
        Me.txAccount.Name = "txAccount"
        Me.txAccount.Size = New System.Drawing.Size(242, 21)
        Me.txAccount.TabIndex = 218
        '
        'cbTranshipType
        '
        Me.cbTranshipType.DropDownWidth = 400
        Me.cbTranshipType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbTranshipType.FormattingEnabled = True
        Me.cbTranshipType.Items.AddRange(New Object() {"1 | การถ่ายลำในด่านศุลกากรเดียวกัน (Mode of Transport เดียวกันหรือต่างกัน)", "2 | การผ่านแดนต่างด่านศุลกากร  (Mode of Transport เดียวกันหรือต่างกัน)", "3 | การผ่านแดนต่างด่านศุลกากร (มีข้อตกลง MOU)", "4 | การผ่านแดนโดยการขนส่งต่อเนื่องเปลี่ยนถ่ายยานพาหนะ "})
        Me.cbTranshipType.Location = New System.Drawing.Point(112, 36)
        Me.cbTranshipType.Name = "cbTranshipType"
        Me.cbTranshipType.Size = New System.Drawing.Size(96, 21)
        Me.cbTranshipType.TabIndex = 4
        '
        'cbIndicator
        '
        Me.cbIndicator.DropDownWidth = 250
        Me.cbIndicator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbIndicator.FormattingEnabled = True
        Me.cbIndicator.Items.AddRange(New Object() {"24 | Transit (ผ่านแดน)", "28 | Transhipment (ถ่ายลำ)"})
        Me.cbIndicator.Location = New System.Drawing.Point(332, 36)
        Me.cbIndicator.Name = "cbIndicator"
        Me.cbIndicator.Size = New System.Drawing.Size(96, 21)
        Me.cbIndicator.TabIndex = 5
        '
        'cbBonded
        '
        Me.cbBonded.DropDownWidth = 250
        Me.cbBonded.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbBonded.FormattingEnabled = True
        Me.cbBonded.Location = New System.Drawing.Point(515, 36)
        Me.cbBonded.Name = "cbBonded"
        Me.cbBonded.Size = New System.Drawing.Size(110, 21)
        Me.cbBonded.TabIndex = 6
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(443, 39)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(66, 13)
        Me.Label20.TabIndex = 217
        Me.Label20.Text = "Bonded Port"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(629, 39)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(91, 13)
        Me.Label15.TabIndex = 214
        Me.Label15.Text = "Tax Incentives ID"
        '
        'txtaxincentive
        '
        Me.txtaxincentive.Enabled = False
        Me.txtaxincentive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtaxincentive.Location = New System.Drawing.Point(724, 37)
        Me.txtaxincentive.Name = "txtaxincentive"
        Me.txtaxincentive.Size = New System.Drawing.Size(127, 20)
        Me.txtaxincentive.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label14.Location = New System.Drawing.Point(669, 131)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(109, 13)
        Me.Label14.TabIndex = 212
        Me.Label14.Text = "Total Deposit Amount"
        '
        'txDeposit
        '
        Me.txDeposit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txDeposit.Location = New System.Drawing.Point(780, 128)
        Me.txDeposit.MaxLength = 19
        Me.txDeposit.Name = "txDeposit"
        Me.txDeposit.Size = New System.Drawing.Size(139, 20)
        Me.txDeposit.TabIndex = 20
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.Location = New System.Drawing.Point(428, 108)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(145, 13)
        Me.Label12.TabIndex = 210
        Me.Label12.Text = "Guarantee Bank Account No"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.Location = New System.Drawing.Point(527, 132)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(41, 13)
        Me.Label11.TabIndex = 208
        Me.Label11.Text = "Branch"
        '
        'txGBankBranch
        '
        Me.txGBankBranch.Enabled = False
        Me.txGBankBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txGBankBranch.Location = New System.Drawing.Point(571, 128)
        Me.txGBankBranch.Name = "txGBankBranch"
        Me.txGBankBranch.Size = New System.Drawing.Size(88, 20)
        Me.txGBankBranch.TabIndex = 18
        '
        'txBank
        '
        Me.txBank.Enabled = False
        Me.txBank.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBank.Location = New System.Drawing.Point(225, 127)
        Me.txBank.Name = "txBank"
        Me.txBank.Size = New System.Drawing.Size(296, 20)
        Me.txBank.TabIndex = 17
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.Location = New System.Drawing.Point(25, 131)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 13)
        Me.Label10.TabIndex = 204
        Me.Label10.Text = "Guarantee Bank"
        '
        'txGType
        '
        Me.txGType.DropDownWidth = 250
        Me.txGType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txGType.FormattingEnabled = True
        Me.txGType.Items.AddRange(New Object() {"C | เงินสด", "B | หนังสือธนาคารค้ำประกัน", "E | e-Guarantee Deposit", "O | RGS", "M | หนังสือราชการ"})
        Me.txGType.Location = New System.Drawing.Point(332, 102)
        Me.txGType.Name = "txGType"
        Me.txGType.Size = New System.Drawing.Size(96, 21)
        Me.txGType.TabIndex = 15
        '
        'txGMethod
        '
        Me.txGMethod.DropDownWidth = 250
        Me.txGMethod.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txGMethod.FormattingEnabled = True
        Me.txGMethod.Items.AddRange(New Object() {"A | วางประกันที่กรมศุลกากร", "H | วางประกันผ่านธนาคาร", "L | ไม่มีการวางประกัน"})
        Me.txGMethod.Location = New System.Drawing.Point(112, 103)
        Me.txGMethod.Name = "txGMethod"
        Me.txGMethod.Size = New System.Drawing.Size(107, 21)
        Me.txGMethod.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.Location = New System.Drawing.Point(246, 105)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(84, 13)
        Me.Label9.TabIndex = 201
        Me.Label9.Text = "Guarantee Type"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.Location = New System.Drawing.Point(11, 106)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 199
        Me.Label8.Text = "Guarantee Method"
        '
        'cbApplicantTaxno
        '
        Me.cbApplicantTaxno.DropDownWidth = 250
        Me.cbApplicantTaxno.Enabled = False
        Me.cbApplicantTaxno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbApplicantTaxno.FormattingEnabled = True
        Me.cbApplicantTaxno.Location = New System.Drawing.Point(112, 59)
        Me.cbApplicantTaxno.Name = "cbApplicantTaxno"
        Me.cbApplicantTaxno.Size = New System.Drawing.Size(214, 21)
        Me.cbApplicantTaxno.TabIndex = 8
        '
        'cbBrokerTaxno
        '
        Me.cbBrokerTaxno.DropDownWidth = 250
        Me.cbBrokerTaxno.Enabled = False
        Me.cbBrokerTaxno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbBrokerTaxno.FormattingEnabled = True
        Me.cbBrokerTaxno.Location = New System.Drawing.Point(112, 81)
        Me.cbBrokerTaxno.Name = "cbBrokerTaxno"
        Me.cbBrokerTaxno.Size = New System.Drawing.Size(214, 21)
        Me.cbBrokerTaxno.TabIndex = 11
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(867, 11)
        Me.btPrint.Name = "btPrint"
        Me.btPrint.Size = New System.Drawing.Size(115, 23)
        Me.btPrint.TabIndex = 54
        Me.btPrint.Text = "Print"
        Me.btPrint.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(683, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Branch"
        '
        'txBrokerBranch
        '
        Me.txBrokerBranch.Enabled = False
        Me.txBrokerBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBrokerBranch.Location = New System.Drawing.Point(724, 81)
        Me.txBrokerBranch.Name = "txBrokerBranch"
        Me.txBrokerBranch.Size = New System.Drawing.Size(88, 20)
        Me.txBrokerBranch.TabIndex = 13
        '
        'txBrokerName
        '
        Me.txBrokerName.Enabled = False
        Me.txBrokerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBrokerName.Location = New System.Drawing.Point(332, 81)
        Me.txBrokerName.Name = "txBrokerName"
        Me.txBrokerName.Size = New System.Drawing.Size(345, 20)
        Me.txBrokerName.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(30, 84)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(79, 13)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "Broker Tax No."
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Red
        Me.Label17.Location = New System.Drawing.Point(227, 40)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(103, 13)
        Me.Label17.TabIndex = 43
        Me.Label17.Text = "Processing Indicator"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Red
        Me.Label19.Location = New System.Drawing.Point(683, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "Branch"
        '
        'txApplicantBranch
        '
        Me.txApplicantBranch.Enabled = False
        Me.txApplicantBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txApplicantBranch.Location = New System.Drawing.Point(724, 59)
        Me.txApplicantBranch.Name = "txApplicantBranch"
        Me.txApplicantBranch.Size = New System.Drawing.Size(88, 20)
        Me.txApplicantBranch.TabIndex = 10
        '
        'txUserId
        '
        Me.txUserId.Enabled = False
        Me.txUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txUserId.Location = New System.Drawing.Point(668, 14)
        Me.txUserId.Name = "txUserId"
        Me.txUserId.Size = New System.Drawing.Size(190, 20)
        Me.txUserId.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(594, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "XML User ID"
        '
        'txApplicantName
        '
        Me.txApplicantName.Enabled = False
        Me.txApplicantName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txApplicantName.Location = New System.Drawing.Point(332, 59)
        Me.txApplicantName.Name = "txApplicantName"
        Me.txApplicantName.Size = New System.Drawing.Size(345, 20)
        Me.txApplicantName.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(15, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(92, 13)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "Applicant Tax No."
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(11, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Transhipment Type"
        '
        'txDECNo
        '
        Me.txDECNo.Enabled = False
        Me.txDECNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txDECNo.Location = New System.Drawing.Point(401, 14)
        Me.txDECNo.MaxLength = 17
        Me.txDECNo.Name = "txDECNo"
        Me.txDECNo.Size = New System.Drawing.Size(191, 20)
        Me.txDECNo.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(318, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Trans Dec No."
        '
        'txRefno
        '
        Me.txRefno.Enabled = False
        Me.txRefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefno.Location = New System.Drawing.Point(112, 14)
        Me.txRefno.Name = "txRefno"
        Me.txRefno.Size = New System.Drawing.Size(189, 20)
        Me.txRefno.TabIndex = 1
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btPD)
        Me.GroupBox1.Controls.Add(Me.txProduct)
        Me.GroupBox1.Controls.Add(Me.Label23)
        Me.GroupBox1.Controls.Add(Me.btSeq)
        Me.GroupBox1.Controls.Add(Me.btImXML)
        Me.GroupBox1.Controls.Add(Me.btImMMAN)
        Me.GroupBox1.Controls.Add(Me.btEdit)
        Me.GroupBox1.Controls.Add(Me.btClose)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.btSave)
        Me.GroupBox1.Controls.Add(Me.txStatus)
        Me.GroupBox1.Controls.Add(Me.btDel)
        Me.GroupBox1.Controls.Add(Me.btAdd)
        Me.GroupBox1.Controls.Add(Me.btXML)
        Me.GroupBox1.Controls.Add(Me.btExport)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.txRemark)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.txFOBForeign_Inv)
        Me.GroupBox1.Controls.Add(Me.txbase_Inv)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.Label31)
        Me.GroupBox1.Controls.Add(Me.txRate_Inv)
        Me.GroupBox1.Controls.Add(Me.cbCurr_Inv)
        Me.GroupBox1.Controls.Add(Me.txGoodsDescEN)
        Me.GroupBox1.Controls.Add(Me.txtGoodsDescTH)
        Me.GroupBox1.Controls.Add(Me.label65)
        Me.GroupBox1.Controls.Add(Me.label66)
        Me.GroupBox1.Controls.Add(Me.txTariffSeq)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.bttariff)
        Me.GroupBox1.Controls.Add(Me.txTariff)
        Me.GroupBox1.Controls.Add(Me.txStatCode)
        Me.GroupBox1.Controls.Add(Me.label84)
        Me.GroupBox1.Controls.Add(Me.label99)
        Me.GroupBox1.Controls.Add(Me.lsDetail)
        Me.GroupBox1.Controls.Add(Me.txItem)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(12, 209)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(988, 339)
        Me.GroupBox1.TabIndex = 30
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Detail Information"
        '
        'btPD
        '
        Me.btPD.Enabled = False
        Me.btPD.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btPD.Location = New System.Drawing.Point(504, 164)
        Me.btPD.Name = "btPD"
        Me.btPD.Size = New System.Drawing.Size(28, 23)
        Me.btPD.TabIndex = 2251
        Me.btPD.Text = "..."
        Me.btPD.UseVisualStyleBackColor = True
        '
        'txProduct
        '
        Me.txProduct.Enabled = False
        Me.txProduct.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txProduct.Location = New System.Drawing.Point(283, 166)
        Me.txProduct.MaxLength = 12
        Me.txProduct.Name = "txProduct"
        Me.txProduct.Size = New System.Drawing.Size(218, 20)
        Me.txProduct.TabIndex = 31
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Red
        Me.Label23.Location = New System.Drawing.Point(208, 169)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(72, 13)
        Me.Label23.TabIndex = 2252
        Me.Label23.Text = "Product Code"
        '
        'btSeq
        '
        Me.btSeq.Enabled = False
        Me.btSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btSeq.Location = New System.Drawing.Point(629, 191)
        Me.btSeq.Name = "btSeq"
        Me.btSeq.Size = New System.Drawing.Size(28, 23)
        Me.btSeq.TabIndex = 2249
        Me.btSeq.Text = "..."
        Me.btSeq.UseVisualStyleBackColor = True
        '
        'btImXML
        '
        Me.btImXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btImXML.Location = New System.Drawing.Point(320, 311)
        Me.btImXML.Name = "btImXML"
        Me.btImXML.Size = New System.Drawing.Size(95, 23)
        Me.btImXML.TabIndex = 2248
        Me.btImXML.Text = "Import XML"
        Me.btImXML.UseVisualStyleBackColor = True
        '
        'btImMMAN
        '
        Me.btImMMAN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btImMMAN.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btImMMAN.Location = New System.Drawing.Point(204, 310)
        Me.btImMMAN.Name = "btImMMAN"
        Me.btImMMAN.Size = New System.Drawing.Size(110, 24)
        Me.btImMMAN.TabIndex = 2247
        Me.btImMMAN.Text = "Import MMAN"
        Me.btImMMAN.UseVisualStyleBackColor = True
        '
        'btEdit
        '
        Me.btEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEdit.Location = New System.Drawing.Point(737, 311)
        Me.btEdit.Name = "btEdit"
        Me.btEdit.Size = New System.Drawing.Size(60, 24)
        Me.btEdit.TabIndex = 52
        Me.btEdit.Text = "&Edit"
        Me.btEdit.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btClose.Location = New System.Drawing.Point(921, 310)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(60, 24)
        Me.btClose.TabIndex = 55
        Me.btClose.Text = "&Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(826, 166)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(43, 13)
        Me.Label21.TabIndex = 192
        Me.Label21.Text = "Status"
        '
        'btSave
        '
        Me.btSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btSave.Location = New System.Drawing.Point(859, 311)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(60, 24)
        Me.btSave.TabIndex = 54
        Me.btSave.Text = "&Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'txStatus
        '
        Me.txStatus.Enabled = False
        Me.txStatus.Location = New System.Drawing.Point(869, 163)
        Me.txStatus.MaxLength = 10
        Me.txStatus.Name = "txStatus"
        Me.txStatus.Size = New System.Drawing.Size(114, 20)
        Me.txStatus.TabIndex = 191
        '
        'btDel
        '
        Me.btDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDel.Location = New System.Drawing.Point(798, 311)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(60, 24)
        Me.btDel.TabIndex = 53
        Me.btDel.Text = "&Delete"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btAdd.Location = New System.Drawing.Point(676, 311)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(60, 24)
        Me.btAdd.TabIndex = 51
        Me.btAdd.Text = "&Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btXML
        '
        Me.btXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btXML.Location = New System.Drawing.Point(89, 311)
        Me.btXML.Name = "btXML"
        Me.btXML.Size = New System.Drawing.Size(80, 23)
        Me.btXML.TabIndex = 57
        Me.btXML.Text = "Export XML"
        Me.btXML.UseVisualStyleBackColor = True
        '
        'btExport
        '
        Me.btExport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btExport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btExport.Location = New System.Drawing.Point(18, 310)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(65, 24)
        Me.btExport.TabIndex = 56
        Me.btExport.Text = "Export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label63)
        Me.GroupBox3.Controls.Add(Me.txSD_cnt)
        Me.GroupBox3.Controls.Add(Me.txPD_cnt)
        Me.GroupBox3.Controls.Add(Me.Label62)
        Me.GroupBox3.Controls.Add(Me.btSource)
        Me.GroupBox3.Controls.Add(Me.btFDA)
        Me.GroupBox3.Location = New System.Drawing.Point(816, 185)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(166, 118)
        Me.GroupBox3.TabIndex = 2246
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Detail"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label63.ForeColor = System.Drawing.Color.Red
        Me.Label63.Location = New System.Drawing.Point(6, 96)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(78, 13)
        Me.Label63.TabIndex = 2231
        Me.Label63.Text = "จำนวน Record"
        '
        'txSD_cnt
        '
        Me.txSD_cnt.Enabled = False
        Me.txSD_cnt.Location = New System.Drawing.Point(90, 94)
        Me.txSD_cnt.MaxLength = 3
        Me.txSD_cnt.Name = "txSD_cnt"
        Me.txSD_cnt.Size = New System.Drawing.Size(61, 20)
        Me.txSD_cnt.TabIndex = 46
        '
        'txPD_cnt
        '
        Me.txPD_cnt.Enabled = False
        Me.txPD_cnt.Location = New System.Drawing.Point(90, 44)
        Me.txPD_cnt.MaxLength = 3
        Me.txPD_cnt.Name = "txPD_cnt"
        Me.txPD_cnt.Size = New System.Drawing.Size(61, 20)
        Me.txPD_cnt.TabIndex = 44
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Red
        Me.Label62.Location = New System.Drawing.Point(6, 47)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(78, 13)
        Me.Label62.TabIndex = 2229
        Me.Label62.Text = "จำนวน Record"
        '
        'btSource
        '
        Me.btSource.Location = New System.Drawing.Point(21, 67)
        Me.btSource.Name = "btSource"
        Me.btSource.Size = New System.Drawing.Size(134, 25)
        Me.btSource.TabIndex = 45
        Me.btSource.Text = "Permit Detail"
        Me.btSource.UseVisualStyleBackColor = True
        '
        'btFDA
        '
        Me.btFDA.Location = New System.Drawing.Point(17, 16)
        Me.btFDA.Name = "btFDA"
        Me.btFDA.Size = New System.Drawing.Size(134, 26)
        Me.btFDA.TabIndex = 43
        Me.btFDA.Text = "Detail Item"
        Me.btFDA.UseVisualStyleBackColor = True
        '
        'txRemark
        '
        Me.txRemark.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRemark.Location = New System.Drawing.Point(483, 265)
        Me.txRemark.MaxLength = 256
        Me.txRemark.Multiline = True
        Me.txRemark.Name = "txRemark"
        Me.txRemark.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txRemark.Size = New System.Drawing.Size(310, 39)
        Me.txRemark.TabIndex = 42
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(433, 268)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(44, 13)
        Me.Label18.TabIndex = 2245
        Me.Label18.Text = "Remark"
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label34.Location = New System.Drawing.Point(406, 245)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(75, 13)
        Me.Label34.TabIndex = 2243
        Me.Label34.Text = "InvAmtForeign"
        '
        'txFOBForeign_Inv
        '
        Me.txFOBForeign_Inv.Enabled = False
        Me.txFOBForeign_Inv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txFOBForeign_Inv.Location = New System.Drawing.Point(483, 242)
        Me.txFOBForeign_Inv.MaxLength = 20
        Me.txFOBForeign_Inv.Name = "txFOBForeign_Inv"
        Me.txFOBForeign_Inv.Size = New System.Drawing.Size(144, 20)
        Me.txFOBForeign_Inv.TabIndex = 41
        '
        'txbase_Inv
        '
        Me.txbase_Inv.Enabled = False
        Me.txbase_Inv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txbase_Inv.Location = New System.Drawing.Point(667, 215)
        Me.txbase_Inv.Name = "txbase_Inv"
        Me.txbase_Inv.ReadOnly = True
        Me.txbase_Inv.Size = New System.Drawing.Size(40, 20)
        Me.txbase_Inv.TabIndex = 40
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label30.Location = New System.Drawing.Point(627, 220)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(34, 13)
        Me.Label30.TabIndex = 2242
        Me.Label30.Text = "Bath/"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label31.Location = New System.Drawing.Point(432, 218)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(49, 13)
        Me.Label31.TabIndex = 2241
        Me.Label31.Text = "Currency"
        '
        'txRate_Inv
        '
        Me.txRate_Inv.Enabled = False
        Me.txRate_Inv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRate_Inv.Location = New System.Drawing.Point(563, 216)
        Me.txRate_Inv.Name = "txRate_Inv"
        Me.txRate_Inv.ReadOnly = True
        Me.txRate_Inv.Size = New System.Drawing.Size(64, 20)
        Me.txRate_Inv.TabIndex = 39
        '
        'cbCurr_Inv
        '
        Me.cbCurr_Inv.DropDownWidth = 100
        Me.cbCurr_Inv.Enabled = False
        Me.cbCurr_Inv.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbCurr_Inv.FormattingEnabled = True
        Me.cbCurr_Inv.Location = New System.Drawing.Point(483, 215)
        Me.cbCurr_Inv.MaxLength = 3
        Me.cbCurr_Inv.Name = "cbCurr_Inv"
        Me.cbCurr_Inv.Size = New System.Drawing.Size(74, 21)
        Me.cbCurr_Inv.TabIndex = 38
        '
        'txGoodsDescEN
        '
        Me.txGoodsDescEN.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txGoodsDescEN.Location = New System.Drawing.Point(95, 265)
        Me.txGoodsDescEN.MaxLength = 512
        Me.txGoodsDescEN.Multiline = True
        Me.txGoodsDescEN.Name = "txGoodsDescEN"
        Me.txGoodsDescEN.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txGoodsDescEN.Size = New System.Drawing.Size(305, 40)
        Me.txGoodsDescEN.TabIndex = 37
        '
        'txtGoodsDescTH
        '
        Me.txtGoodsDescTH.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtGoodsDescTH.Location = New System.Drawing.Point(96, 219)
        Me.txtGoodsDescTH.MaxLength = 512
        Me.txtGoodsDescTH.Multiline = True
        Me.txtGoodsDescTH.Name = "txtGoodsDescTH"
        Me.txtGoodsDescTH.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtGoodsDescTH.Size = New System.Drawing.Size(305, 45)
        Me.txtGoodsDescTH.TabIndex = 36
        Me.txtGoodsDescTH.Text = "" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'label65
        '
        Me.label65.AutoSize = True
        Me.label65.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label65.ForeColor = System.Drawing.Color.Red
        Me.label65.Location = New System.Drawing.Point(12, 223)
        Me.label65.Name = "label65"
        Me.label65.Size = New System.Drawing.Size(82, 13)
        Me.label65.TabIndex = 2235
        Me.label65.Text = "Goods Desc.(T)"
        '
        'label66
        '
        Me.label66.AutoSize = True
        Me.label66.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label66.ForeColor = System.Drawing.Color.Red
        Me.label66.Location = New System.Drawing.Point(12, 268)
        Me.label66.Name = "label66"
        Me.label66.Size = New System.Drawing.Size(82, 13)
        Me.label66.TabIndex = 2236
        Me.label66.Text = "Goods Desc.(E)"
        '
        'txTariffSeq
        '
        Me.txTariffSeq.Enabled = False
        Me.txTariffSeq.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txTariffSeq.Location = New System.Drawing.Point(553, 193)
        Me.txTariffSeq.MaxLength = 5
        Me.txTariffSeq.Name = "txTariffSeq"
        Me.txTariffSeq.Size = New System.Drawing.Size(74, 20)
        Me.txTariffSeq.TabIndex = 35
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(471, 196)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(80, 13)
        Me.Label16.TabIndex = 2232
        Me.Label16.Text = "ลำดับอัตราอากร"
        '
        'bttariff
        '
        Me.bttariff.Enabled = False
        Me.bttariff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.bttariff.Location = New System.Drawing.Point(317, 191)
        Me.bttariff.Name = "bttariff"
        Me.bttariff.Size = New System.Drawing.Size(28, 23)
        Me.bttariff.TabIndex = 33
        Me.bttariff.Text = "..."
        Me.bttariff.UseVisualStyleBackColor = True
        '
        'txTariff
        '
        Me.txTariff.Enabled = False
        Me.txTariff.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txTariff.Location = New System.Drawing.Point(96, 193)
        Me.txTariff.MaxLength = 12
        Me.txTariff.Name = "txTariff"
        Me.txTariff.Size = New System.Drawing.Size(218, 20)
        Me.txTariff.TabIndex = 32
        '
        'txStatCode
        '
        Me.txStatCode.Enabled = False
        Me.txStatCode.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txStatCode.Location = New System.Drawing.Point(393, 193)
        Me.txStatCode.MaxLength = 3
        Me.txStatCode.Name = "txStatCode"
        Me.txStatCode.Size = New System.Drawing.Size(74, 20)
        Me.txStatCode.TabIndex = 34
        '
        'label84
        '
        Me.label84.AutoSize = True
        Me.label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label84.ForeColor = System.Drawing.Color.Red
        Me.label84.Location = New System.Drawing.Point(7, 197)
        Me.label84.Name = "label84"
        Me.label84.Size = New System.Drawing.Size(87, 13)
        Me.label84.TabIndex = 2228
        Me.label84.Text = "รหัสพิกัดศุลกากร"
        '
        'label99
        '
        Me.label99.AutoSize = True
        Me.label99.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label99.ForeColor = System.Drawing.Color.Red
        Me.label99.Location = New System.Drawing.Point(348, 196)
        Me.label99.Name = "label99"
        Me.label99.Size = New System.Drawing.Size(46, 13)
        Me.label99.TabIndex = 2229
        Me.label99.Text = "รหัสสถิติ"
        '
        'lsDetail
        '
        Me.lsDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader7, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader8})
        Me.lsDetail.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lsDetail.FullRowSelect = True
        Me.lsDetail.GridLines = True
        Me.lsDetail.Location = New System.Drawing.Point(6, 19)
        Me.lsDetail.Name = "lsDetail"
        Me.lsDetail.Size = New System.Drawing.Size(975, 138)
        Me.lsDetail.TabIndex = 222
        Me.lsDetail.UseCompatibleStateImageBehavior = False
        Me.lsDetail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 30
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Item No."
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Status"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 80
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Tariff Code"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 120
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Tariff Sequence"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 120
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Statistical Code"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 120
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Goods Desc (EN)"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 300
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Goods Desc (TH)"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 300
        '
        'txItem
        '
        Me.txItem.Enabled = False
        Me.txItem.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txItem.Location = New System.Drawing.Point(96, 166)
        Me.txItem.Name = "txItem"
        Me.txItem.Size = New System.Drawing.Size(85, 20)
        Me.txItem.TabIndex = 31
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(43, 169)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 13)
        Me.Label4.TabIndex = 220
        Me.Label4.Text = "Item No."
        '
        'btCopyRef
        '
        Me.btCopyRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btCopyRef.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCopyRef.Location = New System.Drawing.Point(264, 159)
        Me.btCopyRef.Name = "btCopyRef"
        Me.btCopyRef.Size = New System.Drawing.Size(119, 24)
        Me.btCopyRef.TabIndex = 22
        Me.btCopyRef.Text = "&Copy Ref."
        Me.btCopyRef.UseVisualStyleBackColor = True
        '
        'btHSave
        '
        Me.btHSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btHSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btHSave.Location = New System.Drawing.Point(12, 159)
        Me.btHSave.Name = "btHSave"
        Me.btHSave.Size = New System.Drawing.Size(120, 24)
        Me.btHSave.TabIndex = 21
        Me.btHSave.Text = "&Save Header"
        Me.btHSave.UseVisualStyleBackColor = True
        '
        'btDesel
        '
        Me.btDesel.Location = New System.Drawing.Point(86, 185)
        Me.btDesel.Name = "btDesel"
        Me.btDesel.Size = New System.Drawing.Size(88, 23)
        Me.btDesel.TabIndex = 24
        Me.btDesel.Text = "Deselect All"
        Me.btDesel.UseVisualStyleBackColor = True
        Me.btDesel.Visible = False
        '
        'btSelect
        '
        Me.btSelect.Location = New System.Drawing.Point(12, 185)
        Me.btSelect.Name = "btSelect"
        Me.btSelect.Size = New System.Drawing.Size(73, 23)
        Me.btSelect.TabIndex = 23
        Me.btSelect.Text = "Select All"
        Me.btSelect.UseVisualStyleBackColor = True
        Me.btSelect.Visible = False
        '
        'btNew
        '
        Me.btNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btNew.Location = New System.Drawing.Point(138, 159)
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(120, 24)
        Me.btNew.TabIndex = 31
        Me.btNew.Text = "&New Reference"
        Me.btNew.UseVisualStyleBackColor = True
        '
        'frmTSHIP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1016, 552)
        Me.Controls.Add(Me.btNew)
        Me.Controls.Add(Me.btCopyRef)
        Me.Controls.Add(Me.btHSave)
        Me.Controls.Add(Me.btDesel)
        Me.Controls.Add(Me.btSelect)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTSHIP"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transshipment & Transit Entry Message"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
