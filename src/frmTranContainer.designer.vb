Partial Class frmTranContainer
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTranContainer))
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label31 = New System.Windows.Forms.Label
        Me.txJobno = New System.Windows.Forms.TextBox
        Me.txContSizeType = New System.Windows.Forms.ComboBox
        Me.btImport = New System.Windows.Forms.Button
        Me.Label30 = New System.Windows.Forms.Label
        Me.txContainerNo = New System.Windows.Forms.TextBox
        Me.cbContStatus = New System.Windows.Forms.ComboBox
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.txSealNo = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.txPOL_ex = New System.Windows.Forms.ComboBox
        Me.cbShed_ex = New System.Windows.Forms.ComboBox
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txPOD_im = New System.Windows.Forms.ComboBox
        Me.cbShed_im = New System.Windows.Forms.ComboBox
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.cbVessel = New System.Windows.Forms.ComboBox
        Me.cbCarCountry2 = New System.Windows.Forms.ComboBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.cbCarProvince2 = New System.Windows.Forms.ComboBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.cbCarLicense2 = New System.Windows.Forms.ComboBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.cbCarCountry = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.cbCarProvince = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbTranshipType = New System.Windows.Forms.ComboBox
        Me.cbIndicator = New System.Windows.Forms.ComboBox
        Me.cbBonded = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtaxincentive = New System.Windows.Forms.TextBox
        Me.txVoy = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txGPSID = New System.Windows.Forms.TextBox
        Me.cbCarLicense = New System.Windows.Forms.ComboBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txCarType = New System.Windows.Forms.ComboBox
        Me.txMovement = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txApplicantTaxno = New System.Windows.Forms.ComboBox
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
        Me.Label14 = New System.Windows.Forms.Label
        Me.btCopyRef = New System.Windows.Forms.Button
        Me.btHSave = New System.Windows.Forms.Button
        Me.Label32 = New System.Windows.Forms.Label
        Me.txStatus = New System.Windows.Forms.TextBox
        Me.btDesel = New System.Windows.Forms.Button
        Me.btSelect = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.txTranDecNo_old = New System.Windows.Forms.TextBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.lsSubdet = New System.Windows.Forms.ListView
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.btFDA = New System.Windows.Forms.Button
        Me.btEdit = New System.Windows.Forms.Button
        Me.btClose = New System.Windows.Forms.Button
        Me.btSave = New System.Windows.Forms.Button
        Me.btDel = New System.Windows.Forms.Button
        Me.btAdd = New System.Windows.Forms.Button
        Me.btXML = New System.Windows.Forms.Button
        Me.btExport = New System.Windows.Forms.Button
        Me.txTranDecNo = New System.Windows.Forms.TextBox
        Me.label84 = New System.Windows.Forms.Label
        Me.lsDetail = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.txNoBl = New System.Windows.Forms.TextBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.btNew = New System.Windows.Forms.Button
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.txJobno)
        Me.GroupBox2.Controls.Add(Me.txContSizeType)
        Me.GroupBox2.Controls.Add(Me.btImport)
        Me.GroupBox2.Controls.Add(Me.Label30)
        Me.GroupBox2.Controls.Add(Me.txContainerNo)
        Me.GroupBox2.Controls.Add(Me.cbContStatus)
        Me.GroupBox2.Controls.Add(Me.Label27)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.txSealNo)
        Me.GroupBox2.Controls.Add(Me.GroupBox3)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.GroupBox1)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.cbVessel)
        Me.GroupBox2.Controls.Add(Me.cbCarCountry2)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.cbCarProvince2)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.cbCarLicense2)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.cbCarCountry)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.cbCarProvince)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.cbTranshipType)
        Me.GroupBox2.Controls.Add(Me.cbIndicator)
        Me.GroupBox2.Controls.Add(Me.cbBonded)
        Me.GroupBox2.Controls.Add(Me.Label20)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.txtaxincentive)
        Me.GroupBox2.Controls.Add(Me.txVoy)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Controls.Add(Me.txGPSID)
        Me.GroupBox2.Controls.Add(Me.cbCarLicense)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.txCarType)
        Me.GroupBox2.Controls.Add(Me.txMovement)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txApplicantTaxno)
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
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox2.Location = New System.Drawing.Point(4, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(1008, 256)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Control Information"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label31.Location = New System.Drawing.Point(830, 108)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(44, 13)
        Me.Label31.TabIndex = 245
        Me.Label31.Text = "Job No."
        '
        'txJobno
        '
        Me.txJobno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txJobno.Location = New System.Drawing.Point(874, 104)
        Me.txJobno.Name = "txJobno"
        Me.txJobno.Size = New System.Drawing.Size(116, 20)
        Me.txJobno.TabIndex = 244
        '
        'txContSizeType
        '
        Me.txContSizeType.DropDownWidth = 250
        Me.txContSizeType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txContSizeType.FormattingEnabled = True
        Me.txContSizeType.Location = New System.Drawing.Point(315, 220)
        Me.txContSizeType.Name = "txContSizeType"
        Me.txContSizeType.Size = New System.Drawing.Size(116, 21)
        Me.txContSizeType.TabIndex = 243
        '
        'btImport
        '
        Me.btImport.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btImport.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btImport.Location = New System.Drawing.Point(887, 43)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(115, 24)
        Me.btImport.TabIndex = 210
        Me.btImport.Text = "&Import TSHIP"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Black
        Me.Label30.Location = New System.Drawing.Point(31, 224)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(72, 13)
        Me.Label30.TabIndex = 242
        Me.Label30.Text = "Container No."
        '
        'txContainerNo
        '
        Me.txContainerNo.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txContainerNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txContainerNo.Location = New System.Drawing.Point(107, 221)
        Me.txContainerNo.MaxLength = 17
        Me.txContainerNo.Name = "txContainerNo"
        Me.txContainerNo.Size = New System.Drawing.Size(131, 20)
        Me.txContainerNo.TabIndex = 30
        '
        'cbContStatus
        '
        Me.cbContStatus.DropDownWidth = 250
        Me.cbContStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbContStatus.FormattingEnabled = True
        Me.cbContStatus.Location = New System.Drawing.Point(512, 221)
        Me.cbContStatus.Name = "cbContStatus"
        Me.cbContStatus.Size = New System.Drawing.Size(122, 21)
        Me.cbContStatus.TabIndex = 32
        '
        'Label27
        '
        Me.Label27.AutoSize = True
        Me.Label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label27.ForeColor = System.Drawing.Color.Black
        Me.Label27.Location = New System.Drawing.Point(447, 226)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(62, 13)
        Me.Label27.TabIndex = 240
        Me.Label27.Text = "StatusCode"
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label26.Location = New System.Drawing.Point(854, 200)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(48, 13)
        Me.Label26.TabIndex = 236
        Me.Label26.Text = "Seal No."
        '
        'txSealNo
        '
        Me.txSealNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txSealNo.Location = New System.Drawing.Point(903, 197)
        Me.txSealNo.Name = "txSealNo"
        Me.txSealNo.Size = New System.Drawing.Size(99, 20)
        Me.txSealNo.TabIndex = 29
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txPOL_ex)
        Me.GroupBox3.Controls.Add(Me.cbShed_ex)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.Label25)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox3.Location = New System.Drawing.Point(450, 127)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(402, 43)
        Me.GroupBox3.TabIndex = 234
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Export Port"
        '
        'txPOL_ex
        '
        Me.txPOL_ex.DropDownWidth = 250
        Me.txPOL_ex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPOL_ex.FormattingEnabled = True
        Me.txPOL_ex.Location = New System.Drawing.Point(266, 13)
        Me.txPOL_ex.MaxLength = 4
        Me.txPOL_ex.Name = "txPOL_ex"
        Me.txPOL_ex.Size = New System.Drawing.Size(118, 21)
        Me.txPOL_ex.TabIndex = 20
        '
        'cbShed_ex
        '
        Me.cbShed_ex.DropDownWidth = 250
        Me.cbShed_ex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbShed_ex.FormattingEnabled = True
        Me.cbShed_ex.Location = New System.Drawing.Point(62, 16)
        Me.cbShed_ex.MaxLength = 4
        Me.cbShed_ex.Name = "cbShed_ex"
        Me.cbShed_ex.Size = New System.Drawing.Size(121, 21)
        Me.cbShed_ex.TabIndex = 19
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(207, 19)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(53, 13)
        Me.Label24.TabIndex = 1235
        Me.Label24.Text = "Load Port"
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Red
        Me.Label25.Location = New System.Drawing.Point(10, 19)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(49, 13)
        Me.Label25.TabIndex = 1233
        Me.Label25.Text = "Shed No"
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Black
        Me.Label29.Location = New System.Drawing.Point(247, 226)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(66, 13)
        Me.Label29.TabIndex = 239
        Me.Label29.Text = "Size && Type "
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txPOD_im)
        Me.GroupBox1.Controls.Add(Me.cbShed_im)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox1.Location = New System.Drawing.Point(37, 127)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(407, 43)
        Me.GroupBox1.TabIndex = 233
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Import Port"
        '
        'txPOD_im
        '
        Me.txPOD_im.DropDownWidth = 250
        Me.txPOD_im.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPOD_im.FormattingEnabled = True
        Me.txPOD_im.Location = New System.Drawing.Point(278, 15)
        Me.txPOD_im.MaxLength = 4
        Me.txPOD_im.Name = "txPOD_im"
        Me.txPOD_im.Size = New System.Drawing.Size(118, 21)
        Me.txPOD_im.TabIndex = 18
        '
        'cbShed_im
        '
        Me.cbShed_im.DropDownWidth = 250
        Me.cbShed_im.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbShed_im.FormattingEnabled = True
        Me.cbShed_im.Location = New System.Drawing.Point(70, 16)
        Me.cbShed_im.MaxLength = 4
        Me.cbShed_im.Name = "cbShed_im"
        Me.cbShed_im.Size = New System.Drawing.Size(121, 21)
        Me.cbShed_im.TabIndex = 17
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(15, 18)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(49, 13)
        Me.Label28.TabIndex = 1229
        Me.Label28.Text = "Shed No"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(197, 19)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(77, 13)
        Me.Label12.TabIndex = 1231
        Me.Label12.Text = "Discharge Port"
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(271, 107)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(38, 13)
        Me.Label23.TabIndex = 232
        Me.Label23.Text = "Vessel"
        '
        'cbVessel
        '
        Me.cbVessel.DropDownWidth = 250
        Me.cbVessel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbVessel.FormattingEnabled = True
        Me.cbVessel.Location = New System.Drawing.Point(315, 104)
        Me.cbVessel.Name = "cbVessel"
        Me.cbVessel.Size = New System.Drawing.Size(359, 21)
        Me.cbVessel.TabIndex = 15
        '
        'cbCarCountry2
        '
        Me.cbCarCountry2.DropDownWidth = 250
        Me.cbCarCountry2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbCarCountry2.FormattingEnabled = True
        Me.cbCarCountry2.Location = New System.Drawing.Point(716, 197)
        Me.cbCarCountry2.Name = "cbCarCountry2"
        Me.cbCarCountry2.Size = New System.Drawing.Size(136, 21)
        Me.cbCarCountry2.TabIndex = 28
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.Location = New System.Drawing.Point(638, 201)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 13)
        Me.Label18.TabIndex = 229
        Me.Label18.Text = "TrailerCountry"
        '
        'cbCarProvince2
        '
        Me.cbCarProvince2.DropDownWidth = 250
        Me.cbCarProvince2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbCarProvince2.FormattingEnabled = True
        Me.cbCarProvince2.Location = New System.Drawing.Point(512, 197)
        Me.cbCarProvince2.Name = "cbCarProvince2"
        Me.cbCarProvince2.Size = New System.Drawing.Size(122, 21)
        Me.cbCarProvince2.TabIndex = 27
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label21.Location = New System.Drawing.Point(431, 200)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(78, 13)
        Me.Label21.TabIndex = 227
        Me.Label21.Text = "TrailerProvince"
        '
        'cbCarLicense2
        '
        Me.cbCarLicense2.DropDownWidth = 250
        Me.cbCarLicense2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbCarLicense2.FormattingEnabled = True
        Me.cbCarLicense2.Location = New System.Drawing.Point(315, 197)
        Me.cbCarLicense2.Name = "cbCarLicense2"
        Me.cbCarLicense2.Size = New System.Drawing.Size(116, 21)
        Me.cbCarLicense2.TabIndex = 26
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label22.Location = New System.Drawing.Point(241, 201)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(73, 13)
        Me.Label22.TabIndex = 225
        Me.Label22.Text = "TrailerLicense"
        '
        'cbCarCountry
        '
        Me.cbCarCountry.DropDownWidth = 250
        Me.cbCarCountry.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbCarCountry.FormattingEnabled = True
        Me.cbCarCountry.Location = New System.Drawing.Point(716, 173)
        Me.cbCarCountry.Name = "cbCarCountry"
        Me.cbCarCountry.Size = New System.Drawing.Size(136, 21)
        Me.cbCarCountry.TabIndex = 24
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.Location = New System.Drawing.Point(651, 176)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(59, 13)
        Me.Label16.TabIndex = 221
        Me.Label16.Text = "CarCountry"
        '
        'cbCarProvince
        '
        Me.cbCarProvince.DropDownWidth = 250
        Me.cbCarProvince.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbCarProvince.FormattingEnabled = True
        Me.cbCarProvince.Location = New System.Drawing.Point(512, 173)
        Me.cbCarProvince.Name = "cbCarProvince"
        Me.cbCarProvince.Size = New System.Drawing.Size(122, 21)
        Me.cbCarProvince.TabIndex = 23
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(444, 177)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 219
        Me.Label4.Text = "CarProvince"
        '
        'cbTranshipType
        '
        Me.cbTranshipType.DropDownWidth = 250
        Me.cbTranshipType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbTranshipType.FormattingEnabled = True
        Me.cbTranshipType.Items.AddRange(New Object() {"1 | การถ่ายลำในด่านศุลกากรเดียวกัน (Mode of Transport เดียวกันหรือต่างกัน)", "2 | การผ่านแดนต่างด่านศุลกากร  (Mode of Transport เดียวกันหรือต่างกัน)", "3 | การผ่านแดนต่างด่านศุลกากร (มีข้อตกลง MOU)", "4 | การผ่านแดนโดยการขนส่งต่อเนื่องเปลี่ยนถ่ายยานพาหนะ "})
        Me.cbTranshipType.Location = New System.Drawing.Point(106, 36)
        Me.cbTranshipType.Name = "cbTranshipType"
        Me.cbTranshipType.Size = New System.Drawing.Size(106, 21)
        Me.cbTranshipType.TabIndex = 4
        '
        'cbIndicator
        '
        Me.cbIndicator.DropDownWidth = 250
        Me.cbIndicator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbIndicator.FormattingEnabled = True
        Me.cbIndicator.Items.AddRange(New Object() {"24 | Transit (ผ่านแดน)", "28 | Transhipment (ถ่ายลำ)"})
        Me.cbIndicator.Location = New System.Drawing.Point(315, 36)
        Me.cbIndicator.Name = "cbIndicator"
        Me.cbIndicator.Size = New System.Drawing.Size(96, 21)
        Me.cbIndicator.TabIndex = 5
        '
        'cbBonded
        '
        Me.cbBonded.DropDownWidth = 250
        Me.cbBonded.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbBonded.FormattingEnabled = True
        Me.cbBonded.Location = New System.Drawing.Point(512, 36)
        Me.cbBonded.Name = "cbBonded"
        Me.cbBonded.Size = New System.Drawing.Size(110, 21)
        Me.cbBonded.TabIndex = 6
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(440, 39)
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
        Me.Label15.Location = New System.Drawing.Point(621, 39)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(91, 13)
        Me.Label15.TabIndex = 214
        Me.Label15.Text = "Tax Incentives ID"
        '
        'txtaxincentive
        '
        Me.txtaxincentive.Enabled = False
        Me.txtaxincentive.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txtaxincentive.Location = New System.Drawing.Point(716, 37)
        Me.txtaxincentive.Name = "txtaxincentive"
        Me.txtaxincentive.Size = New System.Drawing.Size(136, 20)
        Me.txtaxincentive.TabIndex = 7
        '
        'txVoy
        '
        Me.txVoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVoy.Location = New System.Drawing.Point(716, 104)
        Me.txVoy.Name = "txVoy"
        Me.txVoy.Size = New System.Drawing.Size(88, 20)
        Me.txVoy.TabIndex = 16
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.Location = New System.Drawing.Point(859, 177)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(43, 13)
        Me.Label11.TabIndex = 208
        Me.Label11.Text = "GPS ID"
        '
        'txGPSID
        '
        Me.txGPSID.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txGPSID.Location = New System.Drawing.Point(903, 173)
        Me.txGPSID.Name = "txGPSID"
        Me.txGPSID.Size = New System.Drawing.Size(99, 20)
        Me.txGPSID.TabIndex = 25
        '
        'cbCarLicense
        '
        Me.cbCarLicense.DropDownWidth = 250
        Me.cbCarLicense.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbCarLicense.FormattingEnabled = True
        Me.cbCarLicense.Location = New System.Drawing.Point(315, 173)
        Me.cbCarLicense.Name = "cbCarLicense"
        Me.cbCarLicense.Size = New System.Drawing.Size(116, 21)
        Me.cbCarLicense.TabIndex = 22
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.Location = New System.Drawing.Point(54, 176)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(47, 13)
        Me.Label10.TabIndex = 204
        Me.Label10.Text = "CarType"
        '
        'txCarType
        '
        Me.txCarType.DropDownWidth = 250
        Me.txCarType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txCarType.FormattingEnabled = True
        Me.txCarType.Location = New System.Drawing.Point(106, 173)
        Me.txCarType.Name = "txCarType"
        Me.txCarType.Size = New System.Drawing.Size(131, 21)
        Me.txCarType.TabIndex = 21
        '
        'txMovement
        '
        Me.txMovement.DropDownWidth = 250
        Me.txMovement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txMovement.FormattingEnabled = True
        Me.txMovement.Items.AddRange(New Object() {"1 | เรือ", "2 | รถไฟ", "3 | รถยนต์", "4 | เครื่องบิน"})
        Me.txMovement.Location = New System.Drawing.Point(106, 104)
        Me.txMovement.Name = "txMovement"
        Me.txMovement.Size = New System.Drawing.Size(131, 21)
        Me.txMovement.TabIndex = 14
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.Location = New System.Drawing.Point(255, 176)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(60, 13)
        Me.Label9.TabIndex = 201
        Me.Label9.Text = "CarLicense"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(5, 107)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(99, 13)
        Me.Label8.TabIndex = 199
        Me.Label8.Text = "Mode of Movement"
        '
        'txApplicantTaxno
        '
        Me.txApplicantTaxno.DropDownWidth = 250
        Me.txApplicantTaxno.Enabled = False
        Me.txApplicantTaxno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txApplicantTaxno.FormattingEnabled = True
        Me.txApplicantTaxno.Location = New System.Drawing.Point(106, 59)
        Me.txApplicantTaxno.Name = "txApplicantTaxno"
        Me.txApplicantTaxno.Size = New System.Drawing.Size(207, 21)
        Me.txApplicantTaxno.TabIndex = 8
        '
        'cbBrokerTaxno
        '
        Me.cbBrokerTaxno.DropDownWidth = 250
        Me.cbBrokerTaxno.Enabled = False
        Me.cbBrokerTaxno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbBrokerTaxno.FormattingEnabled = True
        Me.cbBrokerTaxno.Location = New System.Drawing.Point(106, 81)
        Me.cbBrokerTaxno.Name = "cbBrokerTaxno"
        Me.cbBrokerTaxno.Size = New System.Drawing.Size(207, 21)
        Me.cbBrokerTaxno.TabIndex = 11
        '
        'btPrint
        '
        Me.btPrint.Location = New System.Drawing.Point(887, 14)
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
        Me.Label5.Location = New System.Drawing.Point(675, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 52
        Me.Label5.Text = "Branch"
        '
        'txBrokerBranch
        '
        Me.txBrokerBranch.Enabled = False
        Me.txBrokerBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBrokerBranch.Location = New System.Drawing.Point(716, 81)
        Me.txBrokerBranch.Name = "txBrokerBranch"
        Me.txBrokerBranch.Size = New System.Drawing.Size(88, 20)
        Me.txBrokerBranch.TabIndex = 13
        '
        'txBrokerName
        '
        Me.txBrokerName.Enabled = False
        Me.txBrokerName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBrokerName.Location = New System.Drawing.Point(315, 81)
        Me.txBrokerName.Name = "txBrokerName"
        Me.txBrokerName.Size = New System.Drawing.Size(359, 20)
        Me.txBrokerName.TabIndex = 12
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(24, 84)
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
        Me.Label17.Location = New System.Drawing.Point(212, 40)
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
        Me.Label19.Location = New System.Drawing.Point(675, 62)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 41
        Me.Label19.Text = "Branch"
        '
        'txApplicantBranch
        '
        Me.txApplicantBranch.Enabled = False
        Me.txApplicantBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txApplicantBranch.Location = New System.Drawing.Point(716, 59)
        Me.txApplicantBranch.Name = "txApplicantBranch"
        Me.txApplicantBranch.Size = New System.Drawing.Size(88, 20)
        Me.txApplicantBranch.TabIndex = 10
        '
        'txUserId
        '
        Me.txUserId.Enabled = False
        Me.txUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txUserId.Location = New System.Drawing.Point(662, 14)
        Me.txUserId.Name = "txUserId"
        Me.txUserId.Size = New System.Drawing.Size(190, 20)
        Me.txUserId.TabIndex = 3
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Red
        Me.Label13.Location = New System.Drawing.Point(588, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "XML User ID"
        '
        'txApplicantName
        '
        Me.txApplicantName.Enabled = False
        Me.txApplicantName.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txApplicantName.Location = New System.Drawing.Point(315, 59)
        Me.txApplicantName.Name = "txApplicantName"
        Me.txApplicantName.Size = New System.Drawing.Size(359, 20)
        Me.txApplicantName.TabIndex = 9
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Red
        Me.Label6.Location = New System.Drawing.Point(9, 62)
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
        Me.Label3.Location = New System.Drawing.Point(5, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(98, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Transhipment Type"
        '
        'txDECNo
        '
        Me.txDECNo.Enabled = False
        Me.txDECNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txDECNo.Location = New System.Drawing.Point(364, 14)
        Me.txDECNo.MaxLength = 17
        Me.txDECNo.Name = "txDECNo"
        Me.txDECNo.Size = New System.Drawing.Size(224, 20)
        Me.txDECNo.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(305, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "TGDS No."
        '
        'txRefno
        '
        Me.txRefno.Enabled = False
        Me.txRefno.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefno.Location = New System.Drawing.Point(106, 14)
        Me.txRefno.Name = "txRefno"
        Me.txRefno.Size = New System.Drawing.Size(189, 20)
        Me.txRefno.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Red
        Me.Label1.Location = New System.Drawing.Point(26, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Reference No."
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label14.Location = New System.Drawing.Point(674, 107)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 13)
        Me.Label14.TabIndex = 212
        Me.Label14.Text = "Voyage"
        '
        'btCopyRef
        '
        Me.btCopyRef.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btCopyRef.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCopyRef.Location = New System.Drawing.Point(262, 271)
        Me.btCopyRef.Name = "btCopyRef"
        Me.btCopyRef.Size = New System.Drawing.Size(119, 24)
        Me.btCopyRef.TabIndex = 205
        Me.btCopyRef.Text = "&Copy Ref."
        Me.btCopyRef.UseVisualStyleBackColor = True
        '
        'btHSave
        '
        Me.btHSave.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btHSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btHSave.Location = New System.Drawing.Point(6, 271)
        Me.btHSave.Name = "btHSave"
        Me.btHSave.Size = New System.Drawing.Size(120, 24)
        Me.btHSave.TabIndex = 204
        Me.btHSave.Text = "&Save Header"
        Me.btHSave.UseVisualStyleBackColor = True
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.ForeColor = System.Drawing.Color.Black
        Me.Label32.Location = New System.Drawing.Point(513, 177)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(43, 13)
        Me.Label32.TabIndex = 210
        Me.Label32.Text = "Status"
        '
        'txStatus
        '
        Me.txStatus.Enabled = False
        Me.txStatus.Location = New System.Drawing.Point(560, 174)
        Me.txStatus.MaxLength = 10
        Me.txStatus.Name = "txStatus"
        Me.txStatus.Size = New System.Drawing.Size(134, 20)
        Me.txStatus.TabIndex = 209
        '
        'btDesel
        '
        Me.btDesel.Location = New System.Drawing.Point(82, 296)
        Me.btDesel.Name = "btDesel"
        Me.btDesel.Size = New System.Drawing.Size(88, 23)
        Me.btDesel.TabIndex = 207
        Me.btDesel.Text = "Deselect All"
        Me.btDesel.UseVisualStyleBackColor = True
        Me.btDesel.Visible = False
        '
        'btSelect
        '
        Me.btSelect.Location = New System.Drawing.Point(8, 296)
        Me.btSelect.Name = "btSelect"
        Me.btSelect.Size = New System.Drawing.Size(73, 23)
        Me.btSelect.TabIndex = 206
        Me.btSelect.Text = "Select All"
        Me.btSelect.UseVisualStyleBackColor = True
        Me.btSelect.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txTranDecNo_old)
        Me.GroupBox4.Controls.Add(Me.GroupBox5)
        Me.GroupBox4.Controls.Add(Me.btFDA)
        Me.GroupBox4.Controls.Add(Me.Label32)
        Me.GroupBox4.Controls.Add(Me.txStatus)
        Me.GroupBox4.Controls.Add(Me.btEdit)
        Me.GroupBox4.Controls.Add(Me.btClose)
        Me.GroupBox4.Controls.Add(Me.btSave)
        Me.GroupBox4.Controls.Add(Me.btDel)
        Me.GroupBox4.Controls.Add(Me.btAdd)
        Me.GroupBox4.Controls.Add(Me.btXML)
        Me.GroupBox4.Controls.Add(Me.btExport)
        Me.GroupBox4.Controls.Add(Me.txTranDecNo)
        Me.GroupBox4.Controls.Add(Me.label84)
        Me.GroupBox4.Controls.Add(Me.lsDetail)
        Me.GroupBox4.Controls.Add(Me.txNoBl)
        Me.GroupBox4.Controls.Add(Me.Label38)
        Me.GroupBox4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.GroupBox4.Location = New System.Drawing.Point(6, 321)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(1000, 202)
        Me.GroupBox4.TabIndex = 208
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Detail Information"
        '
        'txTranDecNo_old
        '
        Me.txTranDecNo_old.Enabled = False
        Me.txTranDecNo_old.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txTranDecNo_old.Location = New System.Drawing.Point(714, 176)
        Me.txTranDecNo_old.MaxLength = 14
        Me.txTranDecNo_old.Name = "txTranDecNo_old"
        Me.txTranDecNo_old.Size = New System.Drawing.Size(40, 20)
        Me.txTranDecNo_old.TabIndex = 2232
        Me.txTranDecNo_old.Visible = False
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.lsSubdet)
        Me.GroupBox5.Location = New System.Drawing.Point(560, 10)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(434, 137)
        Me.GroupBox5.TabIndex = 2231
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "BL of Detail Section"
        '
        'lsSubdet
        '
        Me.lsSubdet.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lsSubdet.Location = New System.Drawing.Point(6, 19)
        Me.lsSubdet.Name = "lsSubdet"
        Me.lsSubdet.Size = New System.Drawing.Size(422, 111)
        Me.lsSubdet.TabIndex = 0
        Me.lsSubdet.UseCompatibleStateImageBehavior = False
        Me.lsSubdet.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = ""
        Me.ColumnHeader4.Width = 30
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "BL No. (Import)"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 180
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "BL No. (Export)"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 180
        '
        'btFDA
        '
        Me.btFDA.Location = New System.Drawing.Point(560, 150)
        Me.btFDA.Name = "btFDA"
        Me.btFDA.Size = New System.Drawing.Size(134, 22)
        Me.btFDA.TabIndex = 2230
        Me.btFDA.Text = "Detail Section BL"
        Me.btFDA.UseVisualStyleBackColor = True
        '
        'btEdit
        '
        Me.btEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEdit.Location = New System.Drawing.Point(249, 174)
        Me.btEdit.Name = "btEdit"
        Me.btEdit.Size = New System.Drawing.Size(60, 24)
        Me.btEdit.TabIndex = 52
        Me.btEdit.Text = "&Edit"
        Me.btEdit.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btClose.Location = New System.Drawing.Point(447, 174)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(60, 24)
        Me.btClose.TabIndex = 55
        Me.btClose.Text = "&Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btSave
        '
        Me.btSave.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btSave.Location = New System.Drawing.Point(381, 174)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(60, 24)
        Me.btSave.TabIndex = 54
        Me.btSave.Text = "&Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btDel
        '
        Me.btDel.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDel.Location = New System.Drawing.Point(315, 174)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(60, 24)
        Me.btDel.TabIndex = 53
        Me.btDel.Text = "&Delete"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btAdd.Location = New System.Drawing.Point(183, 174)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(60, 24)
        Me.btAdd.TabIndex = 51
        Me.btAdd.Text = "&Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btXML
        '
        Me.btXML.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btXML.Location = New System.Drawing.Point(82, 174)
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
        Me.btExport.Location = New System.Drawing.Point(11, 173)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(65, 24)
        Me.btExport.TabIndex = 56
        Me.btExport.Text = "Export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'txTranDecNo
        '
        Me.txTranDecNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txTranDecNo.Location = New System.Drawing.Point(102, 151)
        Me.txTranDecNo.MaxLength = 14
        Me.txTranDecNo.Name = "txTranDecNo"
        Me.txTranDecNo.Size = New System.Drawing.Size(218, 20)
        Me.txTranDecNo.TabIndex = 40
        '
        'label84
        '
        Me.label84.AutoSize = True
        Me.label84.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label84.ForeColor = System.Drawing.Color.Red
        Me.label84.Location = New System.Drawing.Point(22, 155)
        Me.label84.Name = "label84"
        Me.label84.Size = New System.Drawing.Size(77, 13)
        Me.label84.TabIndex = 2228
        Me.label84.Text = "Trans Dec No."
        '
        'lsDetail
        '
        Me.lsDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader7})
        Me.lsDetail.FullRowSelect = True
        Me.lsDetail.Location = New System.Drawing.Point(11, 19)
        Me.lsDetail.Name = "lsDetail"
        Me.lsDetail.Size = New System.Drawing.Size(517, 127)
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
        Me.ColumnHeader2.Text = "Trans Dec No."
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 200
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "No. of BL"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Status"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 100
        '
        'txNoBl
        '
        Me.txNoBl.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txNoBl.Location = New System.Drawing.Point(420, 152)
        Me.txNoBl.Name = "txNoBl"
        Me.txNoBl.Size = New System.Drawing.Size(87, 20)
        Me.txNoBl.TabIndex = 41
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Red
        Me.Label38.Location = New System.Drawing.Point(367, 155)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(52, 13)
        Me.Label38.TabIndex = 220
        Me.Label38.Text = "No. of BL"
        '
        'btNew
        '
        Me.btNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btNew.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btNew.Location = New System.Drawing.Point(132, 271)
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(120, 24)
        Me.btNew.TabIndex = 209
        Me.btNew.Text = "&New Reference"
        Me.btNew.UseVisualStyleBackColor = True
        '
        'frmTranContainer
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1015, 527)
        Me.Controls.Add(Me.btNew)
        Me.Controls.Add(Me.btCopyRef)
        Me.Controls.Add(Me.btHSave)
        Me.Controls.Add(Me.btDesel)
        Me.Controls.Add(Me.btSelect)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTranContainer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Transition Control Message"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
