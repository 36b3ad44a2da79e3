Partial Class SendReceive
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SendReceive))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.chkCMANTS = New System.Windows.Forms.CheckBox
        Me.chkTGDS = New System.Windows.Forms.CheckBox
        Me.chkTSHIP = New System.Windows.Forms.CheckBox
        Me.chkRMMAN = New System.Windows.Forms.CheckBox
        Me.chkCMAN = New System.Windows.Forms.CheckBox
        Me.chkCLIS = New System.Windows.Forms.CheckBox
        Me.chkMMAN = New System.Windows.Forms.CheckBox
        Me.chkSAOMAN = New System.Windows.Forms.CheckBox
        Me.chkVSED = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lst_header = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader27 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.lst_cancel = New System.Windows.Forms.ListView
        Me.ColumnHeader15 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader17 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader19 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader20 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader21 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader22 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.lst_detail = New System.Windows.Forms.ListView
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader23 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader24 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader13 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader25 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader26 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lst_response = New System.Windows.Forms.ListView
        Me.ColumnHeader14 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader16 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader18 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.btn_close = New System.Windows.Forms.Button
        Me.btn_send = New System.Windows.Forms.Button
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.cbOPS = New System.Windows.Forms.CheckBox
        Me.cbMD = New System.Windows.Forms.CheckBox
        Me.cbLCB = New System.Windows.Forms.CheckBox
        Me.cbPAT = New System.Windows.Forms.CheckBox
        Me.cbCustoms = New System.Windows.Forms.CheckBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.cbPPORT = New System.Windows.Forms.ComboBox
        Me.chkPPort = New System.Windows.Forms.CheckBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkCMANTS)
        Me.GroupBox1.Controls.Add(Me.chkTGDS)
        Me.GroupBox1.Controls.Add(Me.chkTSHIP)
        Me.GroupBox1.Controls.Add(Me.chkRMMAN)
        Me.GroupBox1.Controls.Add(Me.chkCMAN)
        Me.GroupBox1.Controls.Add(Me.chkCLIS)
        Me.GroupBox1.Controls.Add(Me.chkMMAN)
        Me.GroupBox1.Controls.Add(Me.chkSAOMAN)
        Me.GroupBox1.Controls.Add(Me.chkVSED)
        Me.GroupBox1.Controls.Add(Me.Button1)
        Me.GroupBox1.Location = New System.Drawing.Point(1, 206)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(247, 201)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Send Document"
        '
        'chkCMANTS
        '
        Me.chkCMANTS.AutoSize = True
        Me.chkCMANTS.Location = New System.Drawing.Point(12, 172)
        Me.chkCMANTS.Name = "chkCMANTS"
        Me.chkCMANTS.Size = New System.Drawing.Size(181, 17)
        Me.chkCMANTS.TabIndex = 11
        Me.chkCMANTS.Text = "Cancel Transhipment (CANMAN)"
        Me.chkCMANTS.UseVisualStyleBackColor = True
        '
        'chkTGDS
        '
        Me.chkTGDS.AutoSize = True
        Me.chkTGDS.Location = New System.Drawing.Point(12, 150)
        Me.chkTGDS.Name = "chkTGDS"
        Me.chkTGDS.Size = New System.Drawing.Size(190, 17)
        Me.chkTGDS.TabIndex = 10
        Me.chkTGDS.Text = "Transition Control Manifest (TGDS)"
        Me.chkTGDS.UseVisualStyleBackColor = True
        '
        'chkTSHIP
        '
        Me.chkTSHIP.AutoSize = True
        Me.chkTSHIP.Location = New System.Drawing.Point(12, 128)
        Me.chkTSHIP.Name = "chkTSHIP"
        Me.chkTSHIP.Size = New System.Drawing.Size(216, 17)
        Me.chkTSHIP.TabIndex = 9
        Me.chkTSHIP.Text = "Transshipment/Transit Manifest (TSHIP)"
        Me.chkTSHIP.UseVisualStyleBackColor = True
        '
        'chkRMMAN
        '
        Me.chkRMMAN.AutoSize = True
        Me.chkRMMAN.Location = New System.Drawing.Point(221, 62)
        Me.chkRMMAN.Name = "chkRMMAN"
        Me.chkRMMAN.Size = New System.Drawing.Size(156, 17)
        Me.chkRMMAN.TabIndex = 8
        Me.chkRMMAN.Text = "Change Manifest (RMMAN)"
        Me.chkRMMAN.UseVisualStyleBackColor = True
        Me.chkRMMAN.Visible = False
        '
        'chkCMAN
        '
        Me.chkCMAN.AutoSize = True
        Me.chkCMAN.Location = New System.Drawing.Point(12, 105)
        Me.chkCMAN.Name = "chkCMAN"
        Me.chkCMAN.Size = New System.Drawing.Size(157, 17)
        Me.chkCMAN.TabIndex = 7
        Me.chkCMAN.Text = "Cancel Manifest (CANMAN)"
        Me.chkCMAN.UseVisualStyleBackColor = True
        '
        'chkCLIS
        '
        Me.chkCLIS.AutoSize = True
        Me.chkCLIS.Location = New System.Drawing.Point(12, 62)
        Me.chkCLIS.Name = "chkCLIS"
        Me.chkCLIS.Size = New System.Drawing.Size(122, 17)
        Me.chkCLIS.TabIndex = 6
        Me.chkCLIS.Text = "Container List (CLIS)"
        Me.chkCLIS.UseVisualStyleBackColor = True
        '
        'chkMMAN
        '
        Me.chkMMAN.AutoSize = True
        Me.chkMMAN.Location = New System.Drawing.Point(12, 83)
        Me.chkMMAN.Name = "chkMMAN"
        Me.chkMMAN.Size = New System.Drawing.Size(196, 17)
        Me.chkMMAN.TabIndex = 5
        Me.chkMMAN.Text = "Master Sea Cargo Manifest (MMAN)"
        Me.chkMMAN.UseVisualStyleBackColor = True
        '
        'chkSAOMAN
        '
        Me.chkSAOMAN.AutoSize = True
        Me.chkSAOMAN.Location = New System.Drawing.Point(12, 40)
        Me.chkSAOMAN.Name = "chkSAOMAN"
        Me.chkSAOMAN.Size = New System.Drawing.Size(175, 17)
        Me.chkSAOMAN.TabIndex = 4
        Me.chkSAOMAN.Text = "Ship Agent Operator (SAOPER)"
        Me.chkSAOMAN.UseVisualStyleBackColor = True
        '
        'chkVSED
        '
        Me.chkVSED.AutoSize = True
        Me.chkVSED.Location = New System.Drawing.Point(12, 19)
        Me.chkVSED.Name = "chkVSED"
        Me.chkVSED.Size = New System.Drawing.Size(188, 17)
        Me.chkVSED.TabIndex = 3
        Me.chkVSED.Text = "Vessel/Flight Schedule (CUSREP)"
        Me.chkVSED.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(62, 245)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Button1"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lst_header)
        Me.GroupBox2.Controls.Add(Me.lst_cancel)
        Me.GroupBox2.Location = New System.Drawing.Point(254, 10)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(564, 129)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Manifest Data Header"
        '
        'lst_header
        '
        Me.lst_header.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader27, Me.ColumnHeader5, Me.ColumnHeader6})
        Me.lst_header.Location = New System.Drawing.Point(6, 19)
        Me.lst_header.Name = "lst_header"
        Me.lst_header.Size = New System.Drawing.Size(552, 106)
        Me.lst_header.TabIndex = 0
        Me.lst_header.UseCompatibleStateImageBehavior = False
        Me.lst_header.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Reference No."
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 100
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Rcv No."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 174
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Document Type"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader27
        '
        Me.ColumnHeader27.Text = "Processing Indicator"
        Me.ColumnHeader27.Width = 150
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "XML User ID"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 150
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Total HAWB"
        Me.ColumnHeader6.Width = 0
        '
        'lst_cancel
        '
        Me.lst_cancel.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader15, Me.ColumnHeader17, Me.ColumnHeader19, Me.ColumnHeader20, Me.ColumnHeader21, Me.ColumnHeader22})
        Me.lst_cancel.Location = New System.Drawing.Point(6, 19)
        Me.lst_cancel.Name = "lst_cancel"
        Me.lst_cancel.Size = New System.Drawing.Size(552, 106)
        Me.lst_cancel.TabIndex = 2
        Me.lst_cancel.UseCompatibleStateImageBehavior = False
        Me.lst_cancel.View = System.Windows.Forms.View.Details
        Me.lst_cancel.Visible = False
        '
        'ColumnHeader15
        '
        Me.ColumnHeader15.Text = ""
        Me.ColumnHeader15.Width = 0
        '
        'ColumnHeader17
        '
        Me.ColumnHeader17.Text = "Reference No."
        Me.ColumnHeader17.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader17.Width = 150
        '
        'ColumnHeader19
        '
        Me.ColumnHeader19.Text = "Rcv No."
        Me.ColumnHeader19.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader19.Width = 150
        '
        'ColumnHeader20
        '
        Me.ColumnHeader20.Text = "Document Type"
        Me.ColumnHeader20.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader20.Width = 100
        '
        'ColumnHeader21
        '
        Me.ColumnHeader21.Text = "XML User ID"
        Me.ColumnHeader21.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader21.Width = 150
        '
        'ColumnHeader22
        '
        Me.ColumnHeader22.Text = "Total HAWB"
        Me.ColumnHeader22.Width = 0
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.lst_detail)
        Me.GroupBox3.Location = New System.Drawing.Point(254, 145)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(564, 214)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Manifest Data Detail"
        '
        'lst_detail
        '
        Me.lst_detail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader7, Me.ColumnHeader8, Me.ColumnHeader23, Me.ColumnHeader9, Me.ColumnHeader24, Me.ColumnHeader10, Me.ColumnHeader11, Me.ColumnHeader12, Me.ColumnHeader13, Me.ColumnHeader25, Me.ColumnHeader26})
        Me.lst_detail.Location = New System.Drawing.Point(6, 19)
        Me.lst_detail.Name = "lst_detail"
        Me.lst_detail.Size = New System.Drawing.Size(552, 188)
        Me.lst_detail.TabIndex = 1
        Me.lst_detail.UseCompatibleStateImageBehavior = False
        Me.lst_detail.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = ""
        Me.ColumnHeader7.Width = 0
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Reference No."
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 120
        '
        'ColumnHeader23
        '
        Me.ColumnHeader23.Text = "Voyage"
        Me.ColumnHeader23.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader23.Width = 0
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "POD (Im.)/POL (Ex.)"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader9.Width = 120
        '
        'ColumnHeader24
        '
        Me.ColumnHeader24.Text = "Cont.Operater/Consignee"
        Me.ColumnHeader24.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader24.Width = 150
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "HBL"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader10.Width = 150
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "Shipper"
        Me.ColumnHeader11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader11.Width = 200
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "Consignee"
        Me.ColumnHeader12.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader12.Width = 200
        '
        'ColumnHeader13
        '
        Me.ColumnHeader13.Text = "Total Item"
        Me.ColumnHeader13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader13.Width = 75
        '
        'ColumnHeader25
        '
        Me.ColumnHeader25.Text = "Doctype"
        Me.ColumnHeader25.Width = 100
        '
        'ColumnHeader26
        '
        Me.ColumnHeader26.Text = "ContainerNo"
        Me.ColumnHeader26.Width = 0
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lst_response)
        Me.GroupBox4.Location = New System.Drawing.Point(254, 359)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(564, 131)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Response Message"
        '
        'lst_response
        '
        Me.lst_response.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader14, Me.ColumnHeader16, Me.ColumnHeader18})
        Me.lst_response.Location = New System.Drawing.Point(6, 19)
        Me.lst_response.Name = "lst_response"
        Me.lst_response.Size = New System.Drawing.Size(552, 106)
        Me.lst_response.TabIndex = 2
        Me.lst_response.UseCompatibleStateImageBehavior = False
        Me.lst_response.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader14
        '
        Me.ColumnHeader14.Text = ""
        Me.ColumnHeader14.Width = 0
        '
        'ColumnHeader16
        '
        Me.ColumnHeader16.Text = "Reference No."
        Me.ColumnHeader16.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader16.Width = 100
        '
        'ColumnHeader18
        '
        Me.ColumnHeader18.Text = "File Name"
        Me.ColumnHeader18.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader18.Width = 420
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.btn_close)
        Me.GroupBox5.Controls.Add(Me.btn_send)
        Me.GroupBox5.Location = New System.Drawing.Point(25, 409)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(200, 75)
        Me.GroupBox5.TabIndex = 3
        Me.GroupBox5.TabStop = False
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(24, 41)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(154, 23)
        Me.btn_close.TabIndex = 1
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_send
        '
        Me.btn_send.Location = New System.Drawing.Point(24, 12)
        Me.btn_send.Name = "btn_send"
        Me.btn_send.Size = New System.Drawing.Size(154, 23)
        Me.btn_send.TabIndex = 0
        Me.btn_send.Text = "Send && Receive XML"
        Me.btn_send.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.cbOPS)
        Me.GroupBox6.Controls.Add(Me.cbMD)
        Me.GroupBox6.Controls.Add(Me.cbLCB)
        Me.GroupBox6.Controls.Add(Me.cbPAT)
        Me.GroupBox6.Controls.Add(Me.cbCustoms)
        Me.GroupBox6.Location = New System.Drawing.Point(1, 12)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(247, 135)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "หน่วยงาน"
        '
        'cbOPS
        '
        Me.cbOPS.AutoSize = True
        Me.cbOPS.Location = New System.Drawing.Point(11, 111)
        Me.cbOPS.Name = "cbOPS"
        Me.cbOPS.Size = New System.Drawing.Size(188, 17)
        Me.cbOPS.TabIndex = 4
        Me.cbOPS.Text = "สำนักปลัดกระทรวงคมนาคม \ OPS"
        Me.cbOPS.UseVisualStyleBackColor = True
        '
        'cbMD
        '
        Me.cbMD.AutoSize = True
        Me.cbMD.Location = New System.Drawing.Point(12, 90)
        Me.cbMD.Name = "cbMD"
        Me.cbMD.Size = New System.Drawing.Size(102, 17)
        Me.cbMD.TabIndex = 3
        Me.cbMD.Text = "กรมเจ้าท่า \ MD"
        Me.cbMD.UseVisualStyleBackColor = True
        '
        'cbLCB
        '
        Me.cbLCB.AutoSize = True
        Me.cbLCB.Location = New System.Drawing.Point(12, 65)
        Me.cbLCB.Name = "cbLCB"
        Me.cbLCB.Size = New System.Drawing.Size(152, 17)
        Me.cbLCB.TabIndex = 2
        Me.cbLCB.Text = "การท่าเรือแหลมฉบัง \ LCB"
        Me.cbLCB.UseVisualStyleBackColor = True
        '
        'cbPAT
        '
        Me.cbPAT.AutoSize = True
        Me.cbPAT.Location = New System.Drawing.Point(11, 42)
        Me.cbPAT.Name = "cbPAT"
        Me.cbPAT.Size = New System.Drawing.Size(143, 17)
        Me.cbPAT.TabIndex = 1
        Me.cbPAT.Text = "การท่าเรือกรุงเทพ \ PAT"
        Me.cbPAT.UseVisualStyleBackColor = True
        '
        'cbCustoms
        '
        Me.cbCustoms.AutoSize = True
        Me.cbCustoms.Checked = True
        Me.cbCustoms.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbCustoms.Location = New System.Drawing.Point(11, 20)
        Me.cbCustoms.Name = "cbCustoms"
        Me.cbCustoms.Size = New System.Drawing.Size(136, 17)
        Me.cbCustoms.TabIndex = 0
        Me.cbCustoms.Text = "กรมศุลกากร \ Customs"
        Me.cbCustoms.UseVisualStyleBackColor = True
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.cbPPORT)
        Me.GroupBox7.Controls.Add(Me.chkPPort)
        Me.GroupBox7.Location = New System.Drawing.Point(1, 154)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(247, 48)
        Me.GroupBox7.TabIndex = 5
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "ท่าเรือเอกชน/ Private Port"
        '
        'cbPPORT
        '
        Me.cbPPORT.FormattingEnabled = True
        Me.cbPPORT.Location = New System.Drawing.Point(33, 19)
        Me.cbPPORT.Name = "cbPPORT"
        Me.cbPPORT.Size = New System.Drawing.Size(208, 21)
        Me.cbPPORT.TabIndex = 6
        '
        'chkPPort
        '
        Me.chkPPort.AutoSize = True
        Me.chkPPort.Location = New System.Drawing.Point(12, 22)
        Me.chkPPort.Name = "chkPPort"
        Me.chkPPort.Size = New System.Drawing.Size(15, 14)
        Me.chkPPort.TabIndex = 5
        Me.chkPPort.UseVisualStyleBackColor = True
        '
        'SendReceive
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(825, 493)
        Me.Controls.Add(Me.GroupBox7)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SendReceive"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Send and Receive Manifest"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_close As System.Windows.Forms.Button
End Class
