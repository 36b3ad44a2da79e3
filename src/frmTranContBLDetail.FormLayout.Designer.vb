Partial Public Class frmTranContBLDetail
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTranContBLDetail))
        Me.lsDetail = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader10 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader9 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader11 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader12 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txSeq_im = New System.Windows.Forms.TextBox()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.txBaht = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txFOBForeign_Inv = New System.Windows.Forms.TextBox()
        Me.txbase_Inv = New System.Windows.Forms.TextBox()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txRate_Inv = New System.Windows.Forms.TextBox()
        Me.cbCurr_Inv = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txPOD = New System.Windows.Forms.ComboBox()
        Me.cbShed_im = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.btF31_im = New System.Windows.Forms.Button()
        Me.label27 = New System.Windows.Forms.Label()
        Me.txPOL_im = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cbConsignment_im = New System.Windows.Forms.ComboBox()
        Me.label26 = New System.Windows.Forms.Label()
        Me.cbOrigin_im = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cbNUnit_im = New System.Windows.Forms.ComboBox()
        Me.txNet_im = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cbGUnit_im = New System.Windows.Forms.ComboBox()
        Me.txGross_im = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbQUnit_im = New System.Windows.Forms.ComboBox()
        Me.txQty_im = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbPUnit_im = New System.Windows.Forms.ComboBox()
        Me.txPackage_im = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txGoods_im = New System.Windows.Forms.TextBox()
        Me.btConsignee_im = New System.Windows.Forms.Button()
        Me.cbCneeCn_im = New System.Windows.Forms.ComboBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txConsignee_im = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txMbl_im = New System.Windows.Forms.TextBox()
        Me.txBLNo_im_old = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txBLNo_im = New System.Windows.Forms.TextBox()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.dtpArrival_im = New System.Windows.Forms.DateTimePicker()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cbVessel_im = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cbModTran_im = New System.Windows.Forms.ComboBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.txSeq_ex = New System.Windows.Forms.TextBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.txPOL_ex = New System.Windows.Forms.ComboBox()
        Me.txGoods_ex = New System.Windows.Forms.TextBox()
        Me.txVoy_ex = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cbShed_ex = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbDestination_ex = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbPurchase_ex = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cbNUnit_ex = New System.Windows.Forms.ComboBox()
        Me.txNet_ex = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cbGUnit_ex = New System.Windows.Forms.ComboBox()
        Me.txGross_ex = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.cbQUnit_ex = New System.Windows.Forms.ComboBox()
        Me.txQty_ex = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cbPUnit_ex = New System.Windows.Forms.ComboBox()
        Me.txPackage_ex = New System.Windows.Forms.TextBox()
        Me.btShipper_ex = New System.Windows.Forms.Button()
        Me.cbShipCn_ex = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txShipper_ex = New System.Windows.Forms.TextBox()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.txMbl_ex = New System.Windows.Forms.TextBox()
        Me.txBLNo_ex_old = New System.Windows.Forms.TextBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txBLNo_ex = New System.Windows.Forms.TextBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.dtpDeparture_ex = New System.Windows.Forms.DateTimePicker()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.cbVessel_ex = New System.Windows.Forms.ComboBox()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.cbModTran_ex = New System.Windows.Forms.ComboBox()
        Me.btClose = New System.Windows.Forms.Button()
        Me.btDel = New System.Windows.Forms.Button()
        Me.btAdd = New System.Windows.Forms.Button()
        Me.btSave = New System.Windows.Forms.Button()
        Me.txPOD_im = New System.Windows.Forms.ComboBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.btGoods = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'lsDetail
        '
        Me.lsDetail.CheckBoxes = True
        Me.lsDetail.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader10, Me.ColumnHeader6, Me.ColumnHeader8, Me.ColumnHeader7, Me.ColumnHeader9, Me.ColumnHeader11, Me.ColumnHeader12})
        Me.lsDetail.FullRowSelect = True
        Me.lsDetail.Location = New System.Drawing.Point(12, 3)
        Me.lsDetail.Name = "lsDetail"
        Me.lsDetail.Size = New System.Drawing.Size(854, 129)
        Me.lsDetail.TabIndex = 0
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
        Me.ColumnHeader2.Text = "BL No."
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Transport Mode (IM)"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 110
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Vessel Name (IM)"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 150
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "POD"
        Me.ColumnHeader5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader5.Width = 120
        '
        'ColumnHeader10
        '
        Me.ColumnHeader10.Text = "BL No. (EX)"
        Me.ColumnHeader10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader10.Width = 150
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Transport Mode (EX)"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 110
        '
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Vessel Name (EX)"
        Me.ColumnHeader8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader8.Width = 150
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Voyage (EX)"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 100
        '
        'ColumnHeader9
        '
        Me.ColumnHeader9.Text = "POL"
        Me.ColumnHeader9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader9.Width = 100
        '
        'ColumnHeader11
        '
        Me.ColumnHeader11.Text = "seq_im"
        Me.ColumnHeader11.Width = 0
        '
        'ColumnHeader12
        '
        Me.ColumnHeader12.Text = "seq_ex"
        Me.ColumnHeader12.Width = 0
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btGoods)
        Me.GroupBox1.Controls.Add(Me.txSeq_im)
        Me.GroupBox1.Controls.Add(Me.Label36)
        Me.GroupBox1.Controls.Add(Me.txBaht)
        Me.GroupBox1.Controls.Add(Me.Label34)
        Me.GroupBox1.Controls.Add(Me.txFOBForeign_Inv)
        Me.GroupBox1.Controls.Add(Me.txbase_Inv)
        Me.GroupBox1.Controls.Add(Me.Label33)
        Me.GroupBox1.Controls.Add(Me.Label35)
        Me.GroupBox1.Controls.Add(Me.txRate_Inv)
        Me.GroupBox1.Controls.Add(Me.cbCurr_Inv)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txPOD)
        Me.GroupBox1.Controls.Add(Me.cbShed_im)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.btF31_im)
        Me.GroupBox1.Controls.Add(Me.label27)
        Me.GroupBox1.Controls.Add(Me.txPOL_im)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.cbConsignment_im)
        Me.GroupBox1.Controls.Add(Me.label26)
        Me.GroupBox1.Controls.Add(Me.cbOrigin_im)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.cbNUnit_im)
        Me.GroupBox1.Controls.Add(Me.txNet_im)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.cbGUnit_im)
        Me.GroupBox1.Controls.Add(Me.txGross_im)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cbQUnit_im)
        Me.GroupBox1.Controls.Add(Me.txQty_im)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cbPUnit_im)
        Me.GroupBox1.Controls.Add(Me.txPackage_im)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txGoods_im)
        Me.GroupBox1.Controls.Add(Me.btConsignee_im)
        Me.GroupBox1.Controls.Add(Me.cbCneeCn_im)
        Me.GroupBox1.Controls.Add(Me.Label30)
        Me.GroupBox1.Controls.Add(Me.txConsignee_im)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txMbl_im)
        Me.GroupBox1.Controls.Add(Me.txBLNo_im_old)
        Me.GroupBox1.Controls.Add(Me.Label18)
        Me.GroupBox1.Controls.Add(Me.txBLNo_im)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.dtpArrival_im)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cbVessel_im)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.cbModTran_im)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 138)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(417, 346)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Import Section"
        '
        'txSeq_im
        '
        Me.txSeq_im.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txSeq_im.Enabled = False
        Me.txSeq_im.Location = New System.Drawing.Point(6, 39)
        Me.txSeq_im.MaxLength = 35
        Me.txSeq_im.Name = "txSeq_im"
        Me.txSeq_im.Size = New System.Drawing.Size(38, 20)
        Me.txSeq_im.TabIndex = 2253
        Me.txSeq_im.Visible = False
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label36.Location = New System.Drawing.Point(239, 230)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(48, 13)
        Me.Label36.TabIndex = 2252
        Me.Label36.Text = "CIF Baht"
        '
        'txBaht
        '
        Me.txBaht.Location = New System.Drawing.Point(287, 226)
        Me.txBaht.MaxLength = 20
        Me.txBaht.Name = "txBaht"
        Me.txBaht.Size = New System.Drawing.Size(126, 20)
        Me.txBaht.TabIndex = 17
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label34.Location = New System.Drawing.Point(41, 230)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(61, 13)
        Me.Label34.TabIndex = 2250
        Me.Label34.Text = "CIF Foreign"
        '
        'txFOBForeign_Inv
        '
        Me.txFOBForeign_Inv.Location = New System.Drawing.Point(103, 227)
        Me.txFOBForeign_Inv.MaxLength = 20
        Me.txFOBForeign_Inv.Name = "txFOBForeign_Inv"
        Me.txFOBForeign_Inv.Size = New System.Drawing.Size(134, 20)
        Me.txFOBForeign_Inv.TabIndex = 16
        '
        'txbase_Inv
        '
        Me.txbase_Inv.Enabled = False
        Me.txbase_Inv.Location = New System.Drawing.Point(287, 202)
        Me.txbase_Inv.Name = "txbase_Inv"
        Me.txbase_Inv.ReadOnly = True
        Me.txbase_Inv.Size = New System.Drawing.Size(40, 20)
        Me.txbase_Inv.TabIndex = 15
        '
        'Label33
        '
        Me.Label33.AutoSize = True
        Me.Label33.Location = New System.Drawing.Point(253, 206)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(34, 13)
        Me.Label33.TabIndex = 2249
        Me.Label33.Text = "Bath/"
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label35.Location = New System.Drawing.Point(52, 206)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(49, 13)
        Me.Label35.TabIndex = 2248
        Me.Label35.Text = "Currency"
        '
        'txRate_Inv
        '
        Me.txRate_Inv.Enabled = False
        Me.txRate_Inv.Location = New System.Drawing.Point(183, 203)
        Me.txRate_Inv.Name = "txRate_Inv"
        Me.txRate_Inv.ReadOnly = True
        Me.txRate_Inv.Size = New System.Drawing.Size(64, 20)
        Me.txRate_Inv.TabIndex = 14
        '
        'cbCurr_Inv
        '
        Me.cbCurr_Inv.DropDownWidth = 100
        Me.cbCurr_Inv.FormattingEnabled = True
        Me.cbCurr_Inv.Location = New System.Drawing.Point(103, 203)
        Me.cbCurr_Inv.MaxLength = 3
        Me.cbCurr_Inv.Name = "cbCurr_Inv"
        Me.cbCurr_Inv.Size = New System.Drawing.Size(74, 21)
        Me.cbCurr_Inv.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Red
        Me.Label11.Location = New System.Drawing.Point(6, 159)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(96, 13)
        Me.Label11.TabIndex = 1230
        Me.Label11.Text = "Consignee Country"
        '
        'txPOD
        '
        Me.txPOD.DropDownWidth = 250
        Me.txPOD.FormattingEnabled = True
        Me.txPOD.Location = New System.Drawing.Point(279, 62)
        Me.txPOD.MaxLength = 4
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(128, 21)
        Me.txPOD.TabIndex = 5
        '
        'cbShed_im
        '
        Me.cbShed_im.DropDownWidth = 250
        Me.cbShed_im.FormattingEnabled = True
        Me.cbShed_im.Location = New System.Drawing.Point(264, 250)
        Me.cbShed_im.MaxLength = 4
        Me.cbShed_im.Name = "cbShed_im"
        Me.cbShed_im.Size = New System.Drawing.Size(149, 21)
        Me.cbShed_im.TabIndex = 20
        '
        'Label28
        '
        Me.Label28.AutoSize = True
        Me.Label28.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label28.ForeColor = System.Drawing.Color.Red
        Me.Label28.Location = New System.Drawing.Point(209, 252)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(49, 13)
        Me.Label28.TabIndex = 1227
        Me.Label28.Text = "Shed No"
        '
        'btF31_im
        '
        Me.btF31_im.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btF31_im.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btF31_im.Location = New System.Drawing.Point(179, 248)
        Me.btF31_im.Name = "btF31_im"
        Me.btF31_im.Size = New System.Drawing.Size(27, 23)
        Me.btF31_im.TabIndex = 19
        Me.btF31_im.Text = "F3"
        Me.btF31_im.UseVisualStyleBackColor = True
        '
        'label27
        '
        Me.label27.AutoSize = True
        Me.label27.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label27.ForeColor = System.Drawing.Color.Red
        Me.label27.Location = New System.Drawing.Point(196, 322)
        Me.label27.Name = "label27"
        Me.label27.Size = New System.Drawing.Size(68, 13)
        Me.label27.TabIndex = 1222
        Me.label27.Text = "Consignment"
        '
        'txPOL_im
        '
        Me.txPOL_im.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txPOL_im.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txPOL_im.Location = New System.Drawing.Point(56, 250)
        Me.txPOL_im.Name = "txPOL_im"
        Me.txPOL_im.Size = New System.Drawing.Size(121, 20)
        Me.txPOL_im.TabIndex = 18
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Red
        Me.Label8.Location = New System.Drawing.Point(27, 253)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(28, 13)
        Me.Label8.TabIndex = 1224
        Me.Label8.Text = "POL"
        '
        'cbConsignment_im
        '
        Me.cbConsignment_im.DropDownWidth = 300
        Me.cbConsignment_im.FormattingEnabled = True
        Me.cbConsignment_im.Location = New System.Drawing.Point(264, 319)
        Me.cbConsignment_im.Name = "cbConsignment_im"
        Me.cbConsignment_im.Size = New System.Drawing.Size(107, 21)
        Me.cbConsignment_im.TabIndex = 30
        '
        'label26
        '
        Me.label26.AutoSize = True
        Me.label26.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.label26.ForeColor = System.Drawing.Color.Red
        Me.label26.Location = New System.Drawing.Point(16, 322)
        Me.label26.Name = "label26"
        Me.label26.Size = New System.Drawing.Size(37, 13)
        Me.label26.TabIndex = 1221
        Me.label26.Text = "Origin "
        '
        'cbOrigin_im
        '
        Me.cbOrigin_im.DropDownWidth = 300
        Me.cbOrigin_im.FormattingEnabled = True
        Me.cbOrigin_im.Location = New System.Drawing.Point(56, 319)
        Me.cbOrigin_im.Name = "cbOrigin_im"
        Me.cbOrigin_im.Size = New System.Drawing.Size(107, 21)
        Me.cbOrigin_im.TabIndex = 29
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(217, 299)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(45, 13)
        Me.Label6.TabIndex = 258
        Me.Label6.Text = "Net WT"
        '
        'cbNUnit_im
        '
        Me.cbNUnit_im.DropDownWidth = 250
        Me.cbNUnit_im.FormattingEnabled = True
        Me.cbNUnit_im.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbNUnit_im.Location = New System.Drawing.Point(359, 296)
        Me.cbNUnit_im.MaxLength = 3
        Me.cbNUnit_im.Name = "cbNUnit_im"
        Me.cbNUnit_im.Size = New System.Drawing.Size(54, 21)
        Me.cbNUnit_im.TabIndex = 28
        '
        'txNet_im
        '
        Me.txNet_im.Location = New System.Drawing.Point(264, 296)
        Me.txNet_im.MaxLength = 18
        Me.txNet_im.Name = "txNet_im"
        Me.txNet_im.Size = New System.Drawing.Size(92, 20)
        Me.txNet_im.TabIndex = 27
        Me.txNet_im.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Red
        Me.Label7.Location = New System.Drawing.Point(207, 276)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(55, 13)
        Me.Label7.TabIndex = 255
        Me.Label7.Text = "Gross WT"
        '
        'cbGUnit_im
        '
        Me.cbGUnit_im.DropDownWidth = 250
        Me.cbGUnit_im.FormattingEnabled = True
        Me.cbGUnit_im.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbGUnit_im.Location = New System.Drawing.Point(359, 273)
        Me.cbGUnit_im.MaxLength = 3
        Me.cbGUnit_im.Name = "cbGUnit_im"
        Me.cbGUnit_im.Size = New System.Drawing.Size(54, 21)
        Me.cbGUnit_im.TabIndex = 24
        '
        'txGross_im
        '
        Me.txGross_im.Location = New System.Drawing.Point(264, 273)
        Me.txGross_im.MaxLength = 18
        Me.txGross_im.Name = "txGross_im"
        Me.txGross_im.Size = New System.Drawing.Size(92, 20)
        Me.txGross_im.TabIndex = 23
        Me.txGross_im.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(27, 299)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(23, 13)
        Me.Label5.TabIndex = 252
        Me.Label5.Text = "Qty"
        '
        'cbQUnit_im
        '
        Me.cbQUnit_im.DropDownWidth = 250
        Me.cbQUnit_im.FormattingEnabled = True
        Me.cbQUnit_im.Location = New System.Drawing.Point(151, 296)
        Me.cbQUnit_im.MaxLength = 2
        Me.cbQUnit_im.Name = "cbQUnit_im"
        Me.cbQUnit_im.Size = New System.Drawing.Size(54, 21)
        Me.cbQUnit_im.TabIndex = 26
        '
        'txQty_im
        '
        Me.txQty_im.Location = New System.Drawing.Point(56, 296)
        Me.txQty_im.MaxLength = 18
        Me.txQty_im.Name = "txQty_im"
        Me.txQty_im.Size = New System.Drawing.Size(92, 20)
        Me.txQty_im.TabIndex = 25
        Me.txQty_im.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(5, 276)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(50, 13)
        Me.Label4.TabIndex = 249
        Me.Label4.Text = "Package"
        '
        'cbPUnit_im
        '
        Me.cbPUnit_im.DropDownWidth = 250
        Me.cbPUnit_im.FormattingEnabled = True
        Me.cbPUnit_im.Location = New System.Drawing.Point(151, 273)
        Me.cbPUnit_im.MaxLength = 2
        Me.cbPUnit_im.Name = "cbPUnit_im"
        Me.cbPUnit_im.Size = New System.Drawing.Size(54, 21)
        Me.cbPUnit_im.TabIndex = 22
        '
        'txPackage_im
        '
        Me.txPackage_im.Location = New System.Drawing.Point(56, 273)
        Me.txPackage_im.MaxLength = 18
        Me.txPackage_im.Name = "txPackage_im"
        Me.txPackage_im.Size = New System.Drawing.Size(92, 20)
        Me.txPackage_im.TabIndex = 21
        Me.txPackage_im.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(31, 183)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 13)
        Me.Label2.TabIndex = 246
        Me.Label2.Text = "Goods Desc."
        '
        'txGoods_im
        '
        Me.txGoods_im.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txGoods_im.Location = New System.Drawing.Point(103, 180)
        Me.txGoods_im.MaxLength = 35
        Me.txGoods_im.Name = "txGoods_im"
        Me.txGoods_im.Size = New System.Drawing.Size(268, 20)
        Me.txGoods_im.TabIndex = 12
        '
        'btConsignee_im
        '
        Me.btConsignee_im.Location = New System.Drawing.Point(380, 132)
        Me.btConsignee_im.Name = "btConsignee_im"
        Me.btConsignee_im.Size = New System.Drawing.Size(27, 45)
        Me.btConsignee_im.TabIndex = 11
        Me.btConsignee_im.Text = "...."
        Me.btConsignee_im.UseVisualStyleBackColor = True
        Me.btConsignee_im.Visible = False
        '
        'cbCneeCn_im
        '
        Me.cbCneeCn_im.DropDownWidth = 100
        Me.cbCneeCn_im.Enabled = False
        Me.cbCneeCn_im.FormattingEnabled = True
        Me.cbCneeCn_im.Location = New System.Drawing.Point(103, 156)
        Me.cbCneeCn_im.MaxLength = 2
        Me.cbCneeCn_im.Name = "cbCneeCn_im"
        Me.cbCneeCn_im.Size = New System.Drawing.Size(74, 21)
        Me.cbCneeCn_im.TabIndex = 9
        '
        'Label30
        '
        Me.Label30.AutoSize = True
        Me.Label30.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label30.ForeColor = System.Drawing.Color.Red
        Me.Label30.Location = New System.Drawing.Point(44, 136)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(57, 13)
        Me.Label30.TabIndex = 241
        Me.Label30.Text = "Consignee"
        '
        'txConsignee_im
        '
        Me.txConsignee_im.Enabled = False
        Me.txConsignee_im.Location = New System.Drawing.Point(103, 133)
        Me.txConsignee_im.MaxLength = 512
        Me.txConsignee_im.Name = "txConsignee_im"
        Me.txConsignee_im.Size = New System.Drawing.Size(268, 20)
        Me.txConsignee_im.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(51, 42)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 239
        Me.Label1.Text = "MBL No."
        '
        'txMbl_im
        '
        Me.txMbl_im.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txMbl_im.Location = New System.Drawing.Point(103, 39)
        Me.txMbl_im.MaxLength = 35
        Me.txMbl_im.Name = "txMbl_im"
        Me.txMbl_im.Size = New System.Drawing.Size(304, 20)
        Me.txMbl_im.TabIndex = 3
        '
        'txBLNo_im_old
        '
        Me.txBLNo_im_old.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txBLNo_im_old.Enabled = False
        Me.txBLNo_im_old.Location = New System.Drawing.Point(6, 16)
        Me.txBLNo_im_old.MaxLength = 35
        Me.txBLNo_im_old.Name = "txBLNo_im_old"
        Me.txBLNo_im_old.Size = New System.Drawing.Size(38, 20)
        Me.txBLNo_im_old.TabIndex = 5
        Me.txBLNo_im_old.Visible = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Red
        Me.Label18.Location = New System.Drawing.Point(61, 19)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(40, 13)
        Me.Label18.TabIndex = 236
        Me.Label18.Text = "BL No."
        '
        'txBLNo_im
        '
        Me.txBLNo_im.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txBLNo_im.Location = New System.Drawing.Point(103, 16)
        Me.txBLNo_im.MaxLength = 35
        Me.txBLNo_im.Name = "txBLNo_im"
        Me.txBLNo_im.Size = New System.Drawing.Size(304, 20)
        Me.txBLNo_im.TabIndex = 2
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Red
        Me.Label20.Location = New System.Drawing.Point(24, 113)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(77, 13)
        Me.Label20.TabIndex = 234
        Me.Label20.Text = "Arr. Date/Time"
        '
        'dtpArrival_im
        '
        Me.dtpArrival_im.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival_im.CustomFormat = "dd/MM/yyyy   HH:mm:ss"
        Me.dtpArrival_im.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival_im.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpArrival_im.Location = New System.Drawing.Point(103, 110)
        Me.dtpArrival_im.Name = "dtpArrival_im"
        Me.dtpArrival_im.Size = New System.Drawing.Size(155, 20)
        Me.dtpArrival_im.TabIndex = 7
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Red
        Me.Label15.Location = New System.Drawing.Point(243, 65)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(30, 13)
        Me.Label15.TabIndex = 231
        Me.Label15.Text = "POD"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(62, 89)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(38, 13)
        Me.Label3.TabIndex = 229
        Me.Label3.Text = "Vessel"
        '
        'cbVessel_im
        '
        Me.cbVessel_im.DropDownWidth = 250
        Me.cbVessel_im.Enabled = False
        Me.cbVessel_im.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbVessel_im.FormattingEnabled = True
        Me.cbVessel_im.Location = New System.Drawing.Point(103, 86)
        Me.cbVessel_im.Name = "cbVessel_im"
        Me.cbVessel_im.Size = New System.Drawing.Size(304, 21)
        Me.cbVessel_im.TabIndex = 6
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Red
        Me.Label14.Location = New System.Drawing.Point(4, 65)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(96, 13)
        Me.Label14.TabIndex = 227
        Me.Label14.Text = "Mode Of Transport"
        '
        'cbModTran_im
        '
        Me.cbModTran_im.DropDownWidth = 250
        Me.cbModTran_im.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbModTran_im.FormattingEnabled = True
        Me.cbModTran_im.Location = New System.Drawing.Point(103, 62)
        Me.cbModTran_im.Name = "cbModTran_im"
        Me.cbModTran_im.Size = New System.Drawing.Size(134, 21)
        Me.cbModTran_im.TabIndex = 4
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txSeq_ex)
        Me.GroupBox2.Controls.Add(Me.Label37)
        Me.GroupBox2.Controls.Add(Me.Label38)
        Me.GroupBox2.Controls.Add(Me.txPOL_ex)
        Me.GroupBox2.Controls.Add(Me.txGoods_ex)
        Me.GroupBox2.Controls.Add(Me.txVoy_ex)
        Me.GroupBox2.Controls.Add(Me.Label21)
        Me.GroupBox2.Controls.Add(Me.cbShed_ex)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.cbDestination_ex)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.cbPurchase_ex)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.cbNUnit_ex)
        Me.GroupBox2.Controls.Add(Me.txNet_ex)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.cbGUnit_ex)
        Me.GroupBox2.Controls.Add(Me.txGross_ex)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.cbQUnit_ex)
        Me.GroupBox2.Controls.Add(Me.txQty_ex)
        Me.GroupBox2.Controls.Add(Me.Label19)
        Me.GroupBox2.Controls.Add(Me.cbPUnit_ex)
        Me.GroupBox2.Controls.Add(Me.txPackage_ex)
        Me.GroupBox2.Controls.Add(Me.btShipper_ex)
        Me.GroupBox2.Controls.Add(Me.cbShipCn_ex)
        Me.GroupBox2.Controls.Add(Me.Label22)
        Me.GroupBox2.Controls.Add(Me.txShipper_ex)
        Me.GroupBox2.Controls.Add(Me.Label23)
        Me.GroupBox2.Controls.Add(Me.txMbl_ex)
        Me.GroupBox2.Controls.Add(Me.txBLNo_ex_old)
        Me.GroupBox2.Controls.Add(Me.Label24)
        Me.GroupBox2.Controls.Add(Me.txBLNo_ex)
        Me.GroupBox2.Controls.Add(Me.Label25)
        Me.GroupBox2.Controls.Add(Me.dtpDeparture_ex)
        Me.GroupBox2.Controls.Add(Me.Label29)
        Me.GroupBox2.Controls.Add(Me.Label31)
        Me.GroupBox2.Controls.Add(Me.cbVessel_ex)
        Me.GroupBox2.Controls.Add(Me.Label32)
        Me.GroupBox2.Controls.Add(Me.cbModTran_ex)
        Me.GroupBox2.Location = New System.Drawing.Point(435, 137)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(431, 346)
        Me.GroupBox2.TabIndex = 30
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Export Section"
        '
        'txSeq_ex
        '
        Me.txSeq_ex.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txSeq_ex.Enabled = False
        Me.txSeq_ex.Location = New System.Drawing.Point(13, 44)
        Me.txSeq_ex.MaxLength = 35
        Me.txSeq_ex.Name = "txSeq_ex"
        Me.txSeq_ex.Size = New System.Drawing.Size(38, 20)
        Me.txSeq_ex.TabIndex = 2255
        Me.txSeq_ex.Visible = False
        '
        'Label37
        '
        Me.Label37.AutoSize = True
        Me.Label37.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label37.ForeColor = System.Drawing.Color.Black
        Me.Label37.Location = New System.Drawing.Point(60, 118)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(43, 13)
        Me.Label37.TabIndex = 2254
        Me.Label37.Text = "Voyage"
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Red
        Me.Label38.Location = New System.Drawing.Point(32, 210)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(69, 13)
        Me.Label38.TabIndex = 2254
        Me.Label38.Text = "Goods Desc."
        '
        'txPOL_ex
        '
        Me.txPOL_ex.DropDownWidth = 250
        Me.txPOL_ex.FormattingEnabled = True
        Me.txPOL_ex.Location = New System.Drawing.Point(280, 66)
        Me.txPOL_ex.MaxLength = 4
        Me.txPOL_ex.Name = "txPOL_ex"
        Me.txPOL_ex.Size = New System.Drawing.Size(128, 21)
        Me.txPOL_ex.TabIndex = 35
        '
        'txGoods_ex
        '
        Me.txGoods_ex.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txGoods_ex.Location = New System.Drawing.Point(104, 207)
        Me.txGoods_ex.MaxLength = 35
        Me.txGoods_ex.Name = "txGoods_ex"
        Me.txGoods_ex.Size = New System.Drawing.Size(268, 20)
        Me.txGoods_ex.TabIndex = 43
        '
        'txVoy_ex
        '
        Me.txVoy_ex.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txVoy_ex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVoy_ex.Location = New System.Drawing.Point(104, 114)
        Me.txVoy_ex.Name = "txVoy_ex"
        Me.txVoy_ex.Size = New System.Drawing.Size(95, 20)
        Me.txVoy_ex.TabIndex = 37
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Red
        Me.Label21.Location = New System.Drawing.Point(20, 188)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(82, 13)
        Me.Label21.TabIndex = 1269
        Me.Label21.Text = "Shipper Country"
        '
        'cbShed_ex
        '
        Me.cbShed_ex.DropDownWidth = 250
        Me.cbShed_ex.FormattingEnabled = True
        Me.cbShed_ex.Location = New System.Drawing.Point(61, 303)
        Me.cbShed_ex.MaxLength = 4
        Me.cbShed_ex.Name = "cbShed_ex"
        Me.cbShed_ex.Size = New System.Drawing.Size(143, 21)
        Me.cbShed_ex.TabIndex = 54
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Red
        Me.Label9.Location = New System.Drawing.Point(6, 305)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(49, 13)
        Me.Label9.TabIndex = 1268
        Me.Label9.Text = "Shed No"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Red
        Me.Label10.Location = New System.Drawing.Point(207, 281)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(60, 13)
        Me.Label10.TabIndex = 1263
        Me.Label10.Text = "Destination"
        '
        'cbDestination_ex
        '
        Me.cbDestination_ex.DropDownWidth = 300
        Me.cbDestination_ex.FormattingEnabled = True
        Me.cbDestination_ex.Location = New System.Drawing.Point(269, 278)
        Me.cbDestination_ex.Name = "cbDestination_ex"
        Me.cbDestination_ex.Size = New System.Drawing.Size(107, 21)
        Me.cbDestination_ex.TabIndex = 53
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Red
        Me.Label12.Location = New System.Drawing.Point(4, 281)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(52, 13)
        Me.Label12.TabIndex = 1262
        Me.Label12.Text = "Purchase"
        '
        'cbPurchase_ex
        '
        Me.cbPurchase_ex.DropDownWidth = 300
        Me.cbPurchase_ex.FormattingEnabled = True
        Me.cbPurchase_ex.Location = New System.Drawing.Point(61, 278)
        Me.cbPurchase_ex.Name = "cbPurchase_ex"
        Me.cbPurchase_ex.Size = New System.Drawing.Size(107, 21)
        Me.cbPurchase_ex.TabIndex = 52
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(222, 257)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(45, 13)
        Me.Label13.TabIndex = 1259
        Me.Label13.Text = "Net WT"
        '
        'cbNUnit_ex
        '
        Me.cbNUnit_ex.DropDownWidth = 250
        Me.cbNUnit_ex.FormattingEnabled = True
        Me.cbNUnit_ex.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbNUnit_ex.Location = New System.Drawing.Point(364, 254)
        Me.cbNUnit_ex.MaxLength = 3
        Me.cbNUnit_ex.Name = "cbNUnit_ex"
        Me.cbNUnit_ex.Size = New System.Drawing.Size(54, 21)
        Me.cbNUnit_ex.TabIndex = 51
        '
        'txNet_ex
        '
        Me.txNet_ex.Location = New System.Drawing.Point(269, 254)
        Me.txNet_ex.MaxLength = 18
        Me.txNet_ex.Name = "txNet_ex"
        Me.txNet_ex.Size = New System.Drawing.Size(92, 20)
        Me.txNet_ex.TabIndex = 50
        Me.txNet_ex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Red
        Me.Label16.Location = New System.Drawing.Point(212, 234)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(55, 13)
        Me.Label16.TabIndex = 1256
        Me.Label16.Text = "Gross WT"
        '
        'cbGUnit_ex
        '
        Me.cbGUnit_ex.DropDownWidth = 250
        Me.cbGUnit_ex.FormattingEnabled = True
        Me.cbGUnit_ex.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.cbGUnit_ex.Location = New System.Drawing.Point(364, 231)
        Me.cbGUnit_ex.MaxLength = 3
        Me.cbGUnit_ex.Name = "cbGUnit_ex"
        Me.cbGUnit_ex.Size = New System.Drawing.Size(54, 21)
        Me.cbGUnit_ex.TabIndex = 47
        '
        'txGross_ex
        '
        Me.txGross_ex.Location = New System.Drawing.Point(269, 231)
        Me.txGross_ex.MaxLength = 18
        Me.txGross_ex.Name = "txGross_ex"
        Me.txGross_ex.Size = New System.Drawing.Size(92, 20)
        Me.txGross_ex.TabIndex = 46
        Me.txGross_ex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(32, 257)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(23, 13)
        Me.Label17.TabIndex = 1253
        Me.Label17.Text = "Qty"
        '
        'cbQUnit_ex
        '
        Me.cbQUnit_ex.DropDownWidth = 250
        Me.cbQUnit_ex.FormattingEnabled = True
        Me.cbQUnit_ex.Location = New System.Drawing.Point(156, 254)
        Me.cbQUnit_ex.MaxLength = 2
        Me.cbQUnit_ex.Name = "cbQUnit_ex"
        Me.cbQUnit_ex.Size = New System.Drawing.Size(54, 21)
        Me.cbQUnit_ex.TabIndex = 49
        '
        'txQty_ex
        '
        Me.txQty_ex.Location = New System.Drawing.Point(61, 254)
        Me.txQty_ex.MaxLength = 18
        Me.txQty_ex.Name = "txQty_ex"
        Me.txQty_ex.Size = New System.Drawing.Size(92, 20)
        Me.txQty_ex.TabIndex = 48
        Me.txQty_ex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Red
        Me.Label19.Location = New System.Drawing.Point(10, 234)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(50, 13)
        Me.Label19.TabIndex = 1250
        Me.Label19.Text = "Package"
        '
        'cbPUnit_ex
        '
        Me.cbPUnit_ex.DropDownWidth = 250
        Me.cbPUnit_ex.FormattingEnabled = True
        Me.cbPUnit_ex.Location = New System.Drawing.Point(156, 231)
        Me.cbPUnit_ex.MaxLength = 2
        Me.cbPUnit_ex.Name = "cbPUnit_ex"
        Me.cbPUnit_ex.Size = New System.Drawing.Size(54, 21)
        Me.cbPUnit_ex.TabIndex = 45
        '
        'txPackage_ex
        '
        Me.txPackage_ex.Location = New System.Drawing.Point(61, 231)
        Me.txPackage_ex.MaxLength = 18
        Me.txPackage_ex.Name = "txPackage_ex"
        Me.txPackage_ex.Size = New System.Drawing.Size(92, 20)
        Me.txPackage_ex.TabIndex = 44
        Me.txPackage_ex.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btShipper_ex
        '
        Me.btShipper_ex.Location = New System.Drawing.Point(381, 160)
        Me.btShipper_ex.Name = "btShipper_ex"
        Me.btShipper_ex.Size = New System.Drawing.Size(27, 41)
        Me.btShipper_ex.TabIndex = 42
        Me.btShipper_ex.Text = "...."
        Me.btShipper_ex.UseVisualStyleBackColor = True
        Me.btShipper_ex.Visible = False
        '
        'cbShipCn_ex
        '
        Me.cbShipCn_ex.DropDownWidth = 100
        Me.cbShipCn_ex.Enabled = False
        Me.cbShipCn_ex.FormattingEnabled = True
        Me.cbShipCn_ex.Location = New System.Drawing.Point(104, 183)
        Me.cbShipCn_ex.MaxLength = 2
        Me.cbShipCn_ex.Name = "cbShipCn_ex"
        Me.cbShipCn_ex.Size = New System.Drawing.Size(82, 21)
        Me.cbShipCn_ex.TabIndex = 40
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Red
        Me.Label22.Location = New System.Drawing.Point(59, 163)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(43, 13)
        Me.Label22.TabIndex = 1243
        Me.Label22.Text = "Shipper"
        '
        'txShipper_ex
        '
        Me.txShipper_ex.Enabled = False
        Me.txShipper_ex.Location = New System.Drawing.Point(104, 160)
        Me.txShipper_ex.MaxLength = 512
        Me.txShipper_ex.Name = "txShipper_ex"
        Me.txShipper_ex.Size = New System.Drawing.Size(272, 20)
        Me.txShipper_ex.TabIndex = 39
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(52, 47)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(49, 13)
        Me.Label23.TabIndex = 1241
        Me.Label23.Text = "MBL No."
        '
        'txMbl_ex
        '
        Me.txMbl_ex.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txMbl_ex.Location = New System.Drawing.Point(104, 44)
        Me.txMbl_ex.MaxLength = 35
        Me.txMbl_ex.Name = "txMbl_ex"
        Me.txMbl_ex.Size = New System.Drawing.Size(304, 20)
        Me.txMbl_ex.TabIndex = 32
        '
        'txBLNo_ex_old
        '
        Me.txBLNo_ex_old.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txBLNo_ex_old.Enabled = False
        Me.txBLNo_ex_old.Location = New System.Drawing.Point(13, 20)
        Me.txBLNo_ex_old.MaxLength = 35
        Me.txBLNo_ex_old.Name = "txBLNo_ex_old"
        Me.txBLNo_ex_old.Size = New System.Drawing.Size(38, 20)
        Me.txBLNo_ex_old.TabIndex = 34
        Me.txBLNo_ex_old.Visible = False
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Red
        Me.Label24.Location = New System.Drawing.Point(62, 24)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(40, 13)
        Me.Label24.TabIndex = 1238
        Me.Label24.Text = "BL No."
        '
        'txBLNo_ex
        '
        Me.txBLNo_ex.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txBLNo_ex.Location = New System.Drawing.Point(104, 21)
        Me.txBLNo_ex.MaxLength = 35
        Me.txBLNo_ex.Name = "txBLNo_ex"
        Me.txBLNo_ex.Size = New System.Drawing.Size(304, 20)
        Me.txBLNo_ex.TabIndex = 31
        '
        'Label25
        '
        Me.Label25.AutoSize = True
        Me.Label25.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label25.ForeColor = System.Drawing.Color.Red
        Me.Label25.Location = New System.Drawing.Point(14, 143)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(87, 13)
        Me.Label25.TabIndex = 1236
        Me.Label25.Text = "Dept. Date/Time"
        '
        'dtpDeparture_ex
        '
        Me.dtpDeparture_ex.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpDeparture_ex.CustomFormat = "dd/MM/yyyy   HH:mm:ss"
        Me.dtpDeparture_ex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpDeparture_ex.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpDeparture_ex.Location = New System.Drawing.Point(104, 137)
        Me.dtpDeparture_ex.Name = "dtpDeparture_ex"
        Me.dtpDeparture_ex.Size = New System.Drawing.Size(148, 20)
        Me.dtpDeparture_ex.TabIndex = 38
        '
        'Label29
        '
        Me.Label29.AutoSize = True
        Me.Label29.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label29.ForeColor = System.Drawing.Color.Red
        Me.Label29.Location = New System.Drawing.Point(226, 70)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(53, 13)
        Me.Label29.TabIndex = 1233
        Me.Label29.Text = "Load Port"
        '
        'Label31
        '
        Me.Label31.AutoSize = True
        Me.Label31.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label31.ForeColor = System.Drawing.Color.Red
        Me.Label31.Location = New System.Drawing.Point(63, 94)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(38, 13)
        Me.Label31.TabIndex = 1231
        Me.Label31.Text = "Vessel"
        '
        'cbVessel_ex
        '
        Me.cbVessel_ex.DropDownWidth = 250
        Me.cbVessel_ex.Enabled = False
        Me.cbVessel_ex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbVessel_ex.FormattingEnabled = True
        Me.cbVessel_ex.Location = New System.Drawing.Point(104, 91)
        Me.cbVessel_ex.Name = "cbVessel_ex"
        Me.cbVessel_ex.Size = New System.Drawing.Size(304, 21)
        Me.cbVessel_ex.TabIndex = 36
        '
        'Label32
        '
        Me.Label32.AutoSize = True
        Me.Label32.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Underline, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label32.ForeColor = System.Drawing.Color.Red
        Me.Label32.Location = New System.Drawing.Point(5, 70)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(96, 13)
        Me.Label32.TabIndex = 1229
        Me.Label32.Text = "Mode Of Transport"
        '
        'cbModTran_ex
        '
        Me.cbModTran_ex.DropDownWidth = 250
        Me.cbModTran_ex.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.cbModTran_ex.FormattingEnabled = True
        Me.cbModTran_ex.Location = New System.Drawing.Point(104, 67)
        Me.cbModTran_ex.Name = "cbModTran_ex"
        Me.cbModTran_ex.Size = New System.Drawing.Size(119, 21)
        Me.cbModTran_ex.TabIndex = 33
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(531, 490)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(90, 23)
        Me.btClose.TabIndex = 63
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btDel
        '
        Me.btDel.Location = New System.Drawing.Point(435, 489)
        Me.btDel.Name = "btDel"
        Me.btDel.Size = New System.Drawing.Size(90, 23)
        Me.btDel.TabIndex = 62
        Me.btDel.Text = "Delete"
        Me.btDel.UseVisualStyleBackColor = True
        '
        'btAdd
        '
        Me.btAdd.Location = New System.Drawing.Point(241, 490)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(92, 23)
        Me.btAdd.TabIndex = 60
        Me.btAdd.Text = "Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(339, 490)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(90, 23)
        Me.btSave.TabIndex = 61
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'txPOD_im
        '
        Me.txPOD_im.DropDownWidth = 250
        Me.txPOD_im.FormattingEnabled = True
        Me.txPOD_im.Location = New System.Drawing.Point(1, 1)
        Me.txPOD_im.MaxLength = 4
        Me.txPOD_im.Name = "txPOD_im"
        Me.txPOD_im.Size = New System.Drawing.Size(128, 21)
        Me.txPOD_im.TabIndex = 1228
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(287, 226)
        Me.TextBox1.MaxLength = 20
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(126, 20)
        Me.TextBox1.TabIndex = 2251
        '
        'btGoods
        '
        Me.btGoods.Location = New System.Drawing.Point(377, 178)
        Me.btGoods.Name = "btGoods"
        Me.btGoods.Size = New System.Drawing.Size(27, 23)
        Me.btGoods.TabIndex = 2254
        Me.btGoods.Text = "...."
        Me.btGoods.UseVisualStyleBackColor = True
        '
        'frmTranContBLDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(878, 520)
        Me.ControlBox = False
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btDel)
        Me.Controls.Add(Me.btAdd)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lsDetail)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmTranContBLDetail"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Detail Section BL"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
