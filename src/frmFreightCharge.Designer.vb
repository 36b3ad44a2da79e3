<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFreightCharge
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFreightCharge))
        Me.gbFreight = New System.Windows.Forms.GroupBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.cbCurrFrieght = New System.Windows.Forms.ComboBox
        Me.txFrieght = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox2 = New System.Windows.Forms.ComboBox
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.TextBox3 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.ComboBox5 = New System.Windows.Forms.ComboBox
        Me.TextBox5 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.ComboBox6 = New System.Windows.Forms.ComboBox
        Me.TextBox6 = New System.Windows.Forms.TextBox
        Me.btFSave = New System.Windows.Forms.Button
        Me.btFDel = New System.Windows.Forms.Button
        Me.gbFreight.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbFreight
        '
        Me.gbFreight.Controls.Add(Me.btFDel)
        Me.gbFreight.Controls.Add(Me.btFSave)
        Me.gbFreight.Controls.Add(Me.Label6)
        Me.gbFreight.Controls.Add(Me.ComboBox6)
        Me.gbFreight.Controls.Add(Me.TextBox6)
        Me.gbFreight.Controls.Add(Me.Label5)
        Me.gbFreight.Controls.Add(Me.ComboBox5)
        Me.gbFreight.Controls.Add(Me.TextBox5)
        Me.gbFreight.Controls.Add(Me.Label4)
        Me.gbFreight.Controls.Add(Me.ComboBox4)
        Me.gbFreight.Controls.Add(Me.TextBox4)
        Me.gbFreight.Controls.Add(Me.Label3)
        Me.gbFreight.Controls.Add(Me.ComboBox3)
        Me.gbFreight.Controls.Add(Me.TextBox3)
        Me.gbFreight.Controls.Add(Me.Label2)
        Me.gbFreight.Controls.Add(Me.ComboBox2)
        Me.gbFreight.Controls.Add(Me.TextBox2)
        Me.gbFreight.Controls.Add(Me.Label1)
        Me.gbFreight.Controls.Add(Me.ComboBox1)
        Me.gbFreight.Controls.Add(Me.TextBox1)
        Me.gbFreight.Controls.Add(Me.Label14)
        Me.gbFreight.Controls.Add(Me.cbCurrFrieght)
        Me.gbFreight.Controls.Add(Me.txFrieght)
        Me.gbFreight.Location = New System.Drawing.Point(12, 2)
        Me.gbFreight.Name = "gbFreight"
        Me.gbFreight.Size = New System.Drawing.Size(468, 229)
        Me.gbFreight.TabIndex = 0
        Me.gbFreight.TabStop = False
        Me.gbFreight.Text = "Charge List"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(152, 22)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(105, 13)
        Me.Label14.TabIndex = 89
        Me.Label14.Text = "Total Frieght Value : "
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
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(150, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(107, 13)
        Me.Label1.TabIndex = 92
        Me.Label1.Text = "Basic Freight Value : "
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.ComboBox1.Location = New System.Drawing.Point(388, 45)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(54, 21)
        Me.ComboBox1.TabIndex = 91
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(263, 45)
        Me.TextBox1.MaxLength = 17
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(121, 20)
        Me.TextBox1.TabIndex = 90
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(93, 74)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(164, 13)
        Me.Label2.TabIndex = 95
        Me.Label2.Text = "Bunker Adjustment Factor(BAF) : "
        '
        'ComboBox2
        '
        Me.ComboBox2.FormattingEnabled = True
        Me.ComboBox2.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.ComboBox2.Location = New System.Drawing.Point(388, 71)
        Me.ComboBox2.Name = "ComboBox2"
        Me.ComboBox2.Size = New System.Drawing.Size(54, 21)
        Me.ComboBox2.TabIndex = 94
        '
        'TextBox2
        '
        Me.TextBox2.Location = New System.Drawing.Point(263, 71)
        Me.TextBox2.MaxLength = 17
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(121, 20)
        Me.TextBox2.TabIndex = 93
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(85, 100)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(172, 13)
        Me.Label3.TabIndex = 98
        Me.Label3.Text = "Currency Adjustment Factor(CAF) : "
        '
        'ComboBox3
        '
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.ComboBox3.Location = New System.Drawing.Point(388, 97)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(54, 21)
        Me.ComboBox3.TabIndex = 97
        '
        'TextBox3
        '
        Me.TextBox3.Location = New System.Drawing.Point(263, 97)
        Me.TextBox3.MaxLength = 17
        Me.TextBox3.Name = "TextBox3"
        Me.TextBox3.Size = New System.Drawing.Size(121, 20)
        Me.TextBox3.TabIndex = 96
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(91, 126)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(166, 13)
        Me.Label4.TabIndex = 101
        Me.Label4.Text = "Terminal Handling Charge(THC) : "
        '
        'ComboBox4
        '
        Me.ComboBox4.FormattingEnabled = True
        Me.ComboBox4.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.ComboBox4.Location = New System.Drawing.Point(388, 123)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(54, 21)
        Me.ComboBox4.TabIndex = 100
        '
        'TextBox4
        '
        Me.TextBox4.Location = New System.Drawing.Point(263, 123)
        Me.TextBox4.MaxLength = 17
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.Size = New System.Drawing.Size(121, 20)
        Me.TextBox4.TabIndex = 99
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(77, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(180, 13)
        Me.Label5.TabIndex = 104
        Me.Label5.Text = "Container Yard Charge(CY Charge) : "
        '
        'ComboBox5
        '
        Me.ComboBox5.FormattingEnabled = True
        Me.ComboBox5.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.ComboBox5.Location = New System.Drawing.Point(388, 149)
        Me.ComboBox5.Name = "ComboBox5"
        Me.ComboBox5.Size = New System.Drawing.Size(54, 21)
        Me.ComboBox5.TabIndex = 103
        '
        'TextBox5
        '
        Me.TextBox5.Location = New System.Drawing.Point(263, 149)
        Me.TextBox5.MaxLength = 17
        Me.TextBox5.Name = "TextBox5"
        Me.TextBox5.Size = New System.Drawing.Size(121, 20)
        Me.TextBox5.TabIndex = 102
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(25, 179)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(232, 13)
        Me.Label6.TabIndex = 107
        Me.Label6.Text = "Container Freight Station Charge(CFS Charge) : "
        '
        'ComboBox6
        '
        Me.ComboBox6.FormattingEnabled = True
        Me.ComboBox6.Items.AddRange(New Object() {"KGM", "TNE", "GRM", "CTM"})
        Me.ComboBox6.Location = New System.Drawing.Point(388, 176)
        Me.ComboBox6.Name = "ComboBox6"
        Me.ComboBox6.Size = New System.Drawing.Size(54, 21)
        Me.ComboBox6.TabIndex = 106
        '
        'TextBox6
        '
        Me.TextBox6.Location = New System.Drawing.Point(263, 176)
        Me.TextBox6.MaxLength = 17
        Me.TextBox6.Name = "TextBox6"
        Me.TextBox6.Size = New System.Drawing.Size(121, 20)
        Me.TextBox6.TabIndex = 105
        '
        'btFSave
        '
        Me.btFSave.Location = New System.Drawing.Point(367, 200)
        Me.btFSave.Name = "btFSave"
        Me.btFSave.Size = New System.Drawing.Size(75, 23)
        Me.btFSave.TabIndex = 108
        Me.btFSave.Text = "Save"
        Me.btFSave.UseVisualStyleBackColor = True
        '
        'btFDel
        '
        Me.btFDel.Location = New System.Drawing.Point(286, 200)
        Me.btFDel.Name = "btFDel"
        Me.btFDel.Size = New System.Drawing.Size(75, 23)
        Me.btFDel.TabIndex = 109
        Me.btFDel.Text = "Delete"
        Me.btFDel.UseVisualStyleBackColor = True
        '
        'frmFreightCharge
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(494, 371)
        Me.Controls.Add(Me.gbFreight)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFreightCharge"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Freight/Spaciel Charge"
        Me.gbFreight.ResumeLayout(False)
        Me.gbFreight.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbFreight As System.Windows.Forms.GroupBox
    Private WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cbCurrFrieght As System.Windows.Forms.ComboBox
    Private WithEvents txFrieght As System.Windows.Forms.TextBox
    Private WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents ComboBox6 As System.Windows.Forms.ComboBox
    Private WithEvents TextBox6 As System.Windows.Forms.TextBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ComboBox5 As System.Windows.Forms.ComboBox
    Private WithEvents TextBox5 As System.Windows.Forms.TextBox
    Private WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Private WithEvents TextBox4 As System.Windows.Forms.TextBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Private WithEvents TextBox3 As System.Windows.Forms.TextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
    Private WithEvents TextBox2 As System.Windows.Forms.TextBox
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Private WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents btFDel As System.Windows.Forms.Button
    Friend WithEvents btFSave As System.Windows.Forms.Button
End Class
