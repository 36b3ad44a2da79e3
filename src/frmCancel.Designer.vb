<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCancel
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCancel))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txBerthNo = New System.Windows.Forms.TextBox
        Me.dtpArrival = New System.Windows.Forms.DateTimePicker
        Me.txVoy = New System.Windows.Forms.TextBox
        Me.txCallsign = New System.Windows.Forms.TextBox
        Me.btSelect = New System.Windows.Forms.Button
        Me.txUserId = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txComBranch = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.txComTaxNo = New System.Windows.Forms.TextBox
        Me.Button7 = New System.Windows.Forms.Button
        Me.Label26 = New System.Windows.Forms.Label
        Me.txPOD = New System.Windows.Forms.TextBox
        Me.txRefNo = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.txShipBranch = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txShipagentId = New System.Windows.Forms.TextBox
        Me.txRCNNo = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txRefNoDoc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbDoctype = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbSome = New System.Windows.Forms.RadioButton
        Me.rbAll = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.txBLNo = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.txContainerNo = New System.Windows.Forms.TextBox
        Me.txOperator = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.txOptBranch = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.lsCancel = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader3 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader7 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader4 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader5 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader6 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader8 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.btSave = New System.Windows.Forms.Button
        Me.btClose = New System.Windows.Forms.Button
        Me.btExport = New System.Windows.Forms.Button
        Me.btClear = New System.Windows.Forms.Button
        Me.btSAll = New System.Windows.Forms.Button
        Me.btDSAll = New System.Windows.Forms.Button
        Me.txBlSearch = New System.Windows.Forms.TextBox
        Me.btSearch = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.txStatus = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.txBerthNo)
        Me.GroupBox1.Controls.Add(Me.dtpArrival)
        Me.GroupBox1.Controls.Add(Me.txVoy)
        Me.GroupBox1.Controls.Add(Me.txCallsign)
        Me.GroupBox1.Controls.Add(Me.btSelect)
        Me.GroupBox1.Controls.Add(Me.txUserId)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.txComBranch)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txComTaxNo)
        Me.GroupBox1.Controls.Add(Me.Button7)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.txPOD)
        Me.GroupBox1.Controls.Add(Me.txRefNo)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.txShipBranch)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.txShipagentId)
        Me.GroupBox1.Controls.Add(Me.txRCNNo)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.txRefNoDoc)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.cbDoctype)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(764, 134)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Header Cancel"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label11.Location = New System.Drawing.Point(557, 109)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(49, 13)
        Me.Label11.TabIndex = 111
        Me.Label11.Text = "Berth No"
        '
        'txBerthNo
        '
        Me.txBerthNo.Enabled = False
        Me.txBerthNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBerthNo.Location = New System.Drawing.Point(612, 106)
        Me.txBerthNo.Name = "txBerthNo"
        Me.txBerthNo.Size = New System.Drawing.Size(123, 20)
        Me.txBerthNo.TabIndex = 110
        '
        'dtpArrival
        '
        Me.dtpArrival.CalendarFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.CustomFormat = "dd/MM/yyyy   HH:mm:ss"
        Me.dtpArrival.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.dtpArrival.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpArrival.Location = New System.Drawing.Point(706, 66)
        Me.dtpArrival.Name = "dtpArrival"
        Me.dtpArrival.Size = New System.Drawing.Size(52, 20)
        Me.dtpArrival.TabIndex = 109
        Me.dtpArrival.Visible = False
        '
        'txVoy
        '
        Me.txVoy.Enabled = False
        Me.txVoy.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txVoy.Location = New System.Drawing.Point(703, 55)
        Me.txVoy.Name = "txVoy"
        Me.txVoy.Size = New System.Drawing.Size(46, 20)
        Me.txVoy.TabIndex = 108
        Me.txVoy.Visible = False
        '
        'txCallsign
        '
        Me.txCallsign.Enabled = False
        Me.txCallsign.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txCallsign.Location = New System.Drawing.Point(689, 50)
        Me.txCallsign.Name = "txCallsign"
        Me.txCallsign.Size = New System.Drawing.Size(46, 20)
        Me.txCallsign.TabIndex = 107
        Me.txCallsign.Visible = False
        '
        'btSelect
        '
        Me.btSelect.Location = New System.Drawing.Point(596, 10)
        Me.btSelect.Name = "btSelect"
        Me.btSelect.Size = New System.Drawing.Size(144, 39)
        Me.btSelect.TabIndex = 106
        Me.btSelect.Text = "Select Document"
        Me.btSelect.UseVisualStyleBackColor = True
        '
        'txUserId
        '
        Me.txUserId.Enabled = False
        Me.txUserId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txUserId.Location = New System.Drawing.Point(361, 106)
        Me.txUserId.Name = "txUserId"
        Me.txUserId.Size = New System.Drawing.Size(190, 20)
        Me.txUserId.TabIndex = 105
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label13.Location = New System.Drawing.Point(287, 109)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(68, 13)
        Me.Label13.TabIndex = 104
        Me.Label13.Text = "XML User ID"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label9.Location = New System.Drawing.Point(627, 84)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 13)
        Me.Label9.TabIndex = 103
        Me.Label9.Text = "Branch"
        '
        'txComBranch
        '
        Me.txComBranch.Enabled = False
        Me.txComBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComBranch.Location = New System.Drawing.Point(671, 81)
        Me.txComBranch.Name = "txComBranch"
        Me.txComBranch.Size = New System.Drawing.Size(78, 20)
        Me.txComBranch.TabIndex = 102
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label10.Location = New System.Drawing.Point(394, 84)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 13)
        Me.Label10.TabIndex = 100
        Me.Label10.Text = "Company Tax No"
        '
        'txComTaxNo
        '
        Me.txComTaxNo.Enabled = False
        Me.txComTaxNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txComTaxNo.Location = New System.Drawing.Point(483, 81)
        Me.txComTaxNo.Name = "txComTaxNo"
        Me.txComTaxNo.Size = New System.Drawing.Size(141, 20)
        Me.txComTaxNo.TabIndex = 99
        '
        'Button7
        '
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button7.Location = New System.Drawing.Point(256, 105)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(27, 23)
        Me.Button7.TabIndex = 96
        Me.Button7.Text = "F3"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(78, 109)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(30, 13)
        Me.Label26.TabIndex = 98
        Me.Label26.Text = "POD"
        '
        'txPOD
        '
        Me.txPOD.Enabled = False
        Me.txPOD.Location = New System.Drawing.Point(111, 107)
        Me.txPOD.MaxLength = 5
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(141, 20)
        Me.txPOD.TabIndex = 97
        '
        'txRefNo
        '
        Me.txRefNo.Enabled = False
        Me.txRefNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefNo.Location = New System.Drawing.Point(401, 20)
        Me.txRefNo.Name = "txRefNo"
        Me.txRefNo.Size = New System.Drawing.Size(189, 20)
        Me.txRefNo.TabIndex = 48
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label4.Location = New System.Drawing.Point(318, 23)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 13)
        Me.Label4.TabIndex = 47
        Me.Label4.Text = "Reference No."
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label19.Location = New System.Drawing.Point(260, 84)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(41, 13)
        Me.Label19.TabIndex = 46
        Me.Label19.Text = "Branch"
        '
        'txShipBranch
        '
        Me.txShipBranch.Enabled = False
        Me.txShipBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipBranch.Location = New System.Drawing.Point(303, 81)
        Me.txShipBranch.Name = "txShipBranch"
        Me.txShipBranch.Size = New System.Drawing.Size(78, 20)
        Me.txShipBranch.TabIndex = 45
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label6.Location = New System.Drawing.Point(14, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "Ship Agent Tax ID"
        '
        'txShipagentId
        '
        Me.txShipagentId.Enabled = False
        Me.txShipagentId.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txShipagentId.Location = New System.Drawing.Point(111, 81)
        Me.txShipagentId.Name = "txShipagentId"
        Me.txShipagentId.Size = New System.Drawing.Size(141, 20)
        Me.txShipagentId.TabIndex = 42
        '
        'txRCNNo
        '
        Me.txRCNNo.Enabled = False
        Me.txRCNNo.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRCNNo.Location = New System.Drawing.Point(450, 50)
        Me.txRCNNo.Name = "txRCNNo"
        Me.txRCNNo.Size = New System.Drawing.Size(224, 20)
        Me.txRCNNo.TabIndex = 8
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(341, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(103, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Receive Control No."
        '
        'txRefNoDoc
        '
        Me.txRefNoDoc.Enabled = False
        Me.txRefNoDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txRefNoDoc.Location = New System.Drawing.Point(141, 50)
        Me.txRefNoDoc.Name = "txRefNoDoc"
        Me.txRefNoDoc.Size = New System.Drawing.Size(189, 20)
        Me.txRefNoDoc.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label3.Location = New System.Drawing.Point(3, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(132, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Reference No.  Ducument"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(52, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Document Type"
        '
        'cbDoctype
        '
        Me.cbDoctype.FormattingEnabled = True
        Me.cbDoctype.Items.AddRange(New Object() {"VSED", "SAOPER", "MMAN", "CLIS"})
        Me.cbDoctype.Location = New System.Drawing.Point(141, 24)
        Me.cbDoctype.Name = "cbDoctype"
        Me.cbDoctype.Size = New System.Drawing.Size(131, 21)
        Me.cbDoctype.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.rbSome)
        Me.GroupBox2.Controls.Add(Me.txStatus)
        Me.GroupBox2.Controls.Add(Me.rbAll)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.txBLNo)
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.txContainerNo)
        Me.GroupBox2.Controls.Add(Me.txOperator)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txOptBranch)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 139)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(764, 72)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'rbSome
        '
        Me.rbSome.AutoSize = True
        Me.rbSome.Checked = True
        Me.rbSome.Location = New System.Drawing.Point(457, 43)
        Me.rbSome.Name = "rbSome"
        Me.rbSome.Size = New System.Drawing.Size(94, 17)
        Me.rbSome.TabIndex = 134
        Me.rbSome.TabStop = True
        Me.rbSome.Text = "ยกเลิกบางส่วน"
        Me.rbSome.UseVisualStyleBackColor = True
        '
        'rbAll
        '
        Me.rbAll.AutoSize = True
        Me.rbAll.Location = New System.Drawing.Point(347, 44)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(90, 17)
        Me.rbAll.TabIndex = 133
        Me.rbAll.Text = "ยกเลิกทั้งหมด"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(451, 23)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(40, 13)
        Me.Label8.TabIndex = 132
        Me.Label8.Text = "BL No."
        '
        'txBLNo
        '
        Me.txBLNo.Enabled = False
        Me.txBLNo.Location = New System.Drawing.Point(496, 19)
        Me.txBLNo.MaxLength = 35
        Me.txBLNo.Name = "txBLNo"
        Me.txBLNo.Size = New System.Drawing.Size(253, 20)
        Me.txBLNo.TabIndex = 131
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(48, 49)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(72, 13)
        Me.Label18.TabIndex = 130
        Me.Label18.Text = "Container No."
        '
        'txContainerNo
        '
        Me.txContainerNo.Enabled = False
        Me.txContainerNo.Location = New System.Drawing.Point(123, 45)
        Me.txContainerNo.MaxLength = 17
        Me.txContainerNo.Name = "txContainerNo"
        Me.txContainerNo.Size = New System.Drawing.Size(168, 20)
        Me.txContainerNo.TabIndex = 129
        '
        'txOperator
        '
        Me.txOperator.Enabled = False
        Me.txOperator.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOperator.Location = New System.Drawing.Point(124, 19)
        Me.txOperator.Name = "txOperator"
        Me.txOperator.Size = New System.Drawing.Size(167, 20)
        Me.txOperator.TabIndex = 99
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label5.Location = New System.Drawing.Point(304, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 13)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "Branch"
        '
        'txOptBranch
        '
        Me.txOptBranch.Enabled = False
        Me.txOptBranch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txOptBranch.Location = New System.Drawing.Point(347, 19)
        Me.txOptBranch.MaxLength = 6
        Me.txOptBranch.Name = "txOptBranch"
        Me.txOptBranch.Size = New System.Drawing.Size(88, 20)
        Me.txOptBranch.TabIndex = 127
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label7.Location = New System.Drawing.Point(22, 22)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 13)
        Me.Label7.TabIndex = 125
        Me.Label7.Text = "Container Operator"
        '
        'lsCancel
        '
        Me.lsCancel.CheckBoxes = True
        Me.lsCancel.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader7, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader8})
        Me.lsCancel.FullRowSelect = True
        Me.lsCancel.GridLines = True
        Me.lsCancel.Location = New System.Drawing.Point(12, 244)
        Me.lsCancel.Name = "lsCancel"
        Me.lsCancel.Size = New System.Drawing.Size(764, 210)
        Me.lsCancel.TabIndex = 2
        Me.lsCancel.UseCompatibleStateImageBehavior = False
        Me.lsCancel.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 30
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Doc. Reference No"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 150
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Rcv No."
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 0
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "POD"
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 100
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Container Operator Tax"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 150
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
        'ColumnHeader8
        '
        Me.ColumnHeader8.Text = "Oper Branch"
        Me.ColumnHeader8.Width = 0
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(616, 461)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(75, 23)
        Me.btSave.TabIndex = 3
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(701, 461)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(75, 23)
        Me.btClose.TabIndex = 4
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btExport
        '
        Me.btExport.Location = New System.Drawing.Point(12, 461)
        Me.btExport.Name = "btExport"
        Me.btExport.Size = New System.Drawing.Size(75, 23)
        Me.btExport.TabIndex = 5
        Me.btExport.Text = "Export"
        Me.btExport.UseVisualStyleBackColor = True
        '
        'btClear
        '
        Me.btClear.Location = New System.Drawing.Point(93, 461)
        Me.btClear.Name = "btClear"
        Me.btClear.Size = New System.Drawing.Size(75, 23)
        Me.btClear.TabIndex = 6
        Me.btClear.Text = "Clear  Status"
        Me.btClear.UseVisualStyleBackColor = True
        '
        'btSAll
        '
        Me.btSAll.Location = New System.Drawing.Point(12, 217)
        Me.btSAll.Name = "btSAll"
        Me.btSAll.Size = New System.Drawing.Size(75, 23)
        Me.btSAll.TabIndex = 7
        Me.btSAll.Text = "Select All"
        Me.btSAll.UseVisualStyleBackColor = True
        '
        'btDSAll
        '
        Me.btDSAll.Location = New System.Drawing.Point(93, 217)
        Me.btDSAll.Name = "btDSAll"
        Me.btDSAll.Size = New System.Drawing.Size(75, 23)
        Me.btDSAll.TabIndex = 8
        Me.btDSAll.Text = "Deselect All"
        Me.btDSAll.UseVisualStyleBackColor = True
        '
        'txBlSearch
        '
        Me.txBlSearch.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txBlSearch.Location = New System.Drawing.Point(181, 219)
        Me.txBlSearch.Name = "txBlSearch"
        Me.txBlSearch.Size = New System.Drawing.Size(176, 20)
        Me.txBlSearch.TabIndex = 61
        '
        'btSearch
        '
        Me.btSearch.Location = New System.Drawing.Point(359, 217)
        Me.btSearch.Name = "btSearch"
        Me.btSearch.Size = New System.Drawing.Size(166, 23)
        Me.btSearch.TabIndex = 62
        Me.btSearch.Text = "Search BL && Cont. No."
        Me.btSearch.UseVisualStyleBackColor = True
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label12.Location = New System.Drawing.Point(586, 45)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(37, 13)
        Me.Label12.TabIndex = 110
        Me.Label12.Text = "Status"
        '
        'txStatus
        '
        Me.txStatus.Enabled = False
        Me.txStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.txStatus.Location = New System.Drawing.Point(630, 42)
        Me.txStatus.Name = "txStatus"
        Me.txStatus.Size = New System.Drawing.Size(119, 20)
        Me.txStatus.TabIndex = 109
        '
        'frmCancel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(788, 488)
        Me.Controls.Add(Me.txBlSearch)
        Me.Controls.Add(Me.btSearch)
        Me.Controls.Add(Me.btDSAll)
        Me.Controls.Add(Me.btSAll)
        Me.Controls.Add(Me.btClear)
        Me.Controls.Add(Me.btExport)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.lsCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmCancel"
        Me.Text = "Cancel Manifest"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbDoctype As System.Windows.Forms.ComboBox
    Friend WithEvents txRCNNo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txRefNoDoc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txShipBranch As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txShipagentId As System.Windows.Forms.TextBox
    Friend WithEvents txRefNo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Private WithEvents Label26 As System.Windows.Forms.Label
    Private WithEvents txPOD As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txOperator As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txOptBranch As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label18 As System.Windows.Forms.Label
    Private WithEvents txContainerNo As System.Windows.Forms.TextBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents txBLNo As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txComBranch As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txComTaxNo As System.Windows.Forms.TextBox
    Friend WithEvents btSelect As System.Windows.Forms.Button
    Friend WithEvents txUserId As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lsCancel As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btExport As System.Windows.Forms.Button
    Friend WithEvents btClear As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader8 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txVoy As System.Windows.Forms.TextBox
    Friend WithEvents txCallsign As System.Windows.Forms.TextBox
    Friend WithEvents dtpArrival As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbSome As System.Windows.Forms.RadioButton
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents btSAll As System.Windows.Forms.Button
    Friend WithEvents btDSAll As System.Windows.Forms.Button
    Friend WithEvents txBlSearch As System.Windows.Forms.TextBox
    Friend WithEvents btSearch As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txBerthNo As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txStatus As System.Windows.Forms.TextBox
End Class
