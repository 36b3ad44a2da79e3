<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PupDupli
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PupDupli))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbRef = New System.Windows.Forms.ComboBox
        Me.txPOD = New System.Windows.Forms.TextBox
        Me.lbProcess = New System.Windows.Forms.Label
        Me.btNew = New System.Windows.Forms.Button
        Me.btCancel = New System.Windows.Forms.Button
        Me.btUpdate = New System.Windows.Forms.Button
        Me.btReplace = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbRef)
        Me.GroupBox1.Controls.Add(Me.txPOD)
        Me.GroupBox1.Controls.Add(Me.lbProcess)
        Me.GroupBox1.Controls.Add(Me.btNew)
        Me.GroupBox1.Controls.Add(Me.btCancel)
        Me.GroupBox1.Controls.Add(Me.btUpdate)
        Me.GroupBox1.Controls.Add(Me.btReplace)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(399, 145)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'cbRef
        '
        Me.cbRef.FormattingEnabled = True
        Me.cbRef.Location = New System.Drawing.Point(194, 19)
        Me.cbRef.Name = "cbRef"
        Me.cbRef.Size = New System.Drawing.Size(186, 21)
        Me.cbRef.TabIndex = 10
        '
        'txPOD
        '
        Me.txPOD.Enabled = False
        Me.txPOD.Location = New System.Drawing.Point(194, 43)
        Me.txPOD.Name = "txPOD"
        Me.txPOD.Size = New System.Drawing.Size(186, 20)
        Me.txPOD.TabIndex = 9
        '
        'lbProcess
        '
        Me.lbProcess.AutoSize = True
        Me.lbProcess.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lbProcess.Location = New System.Drawing.Point(48, 43)
        Me.lbProcess.Name = "lbProcess"
        Me.lbProcess.Size = New System.Drawing.Size(140, 16)
        Me.lbProcess.TabIndex = 8
        Me.lbProcess.Text = "Port of Discharge : "
        '
        'btNew
        '
        Me.btNew.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btNew.Location = New System.Drawing.Point(192, 104)
        Me.btNew.Name = "btNew"
        Me.btNew.Size = New System.Drawing.Size(107, 23)
        Me.btNew.TabIndex = 6
        Me.btNew.Text = "New Reference"
        Me.btNew.UseVisualStyleBackColor = True
        '
        'btCancel
        '
        Me.btCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btCancel.Location = New System.Drawing.Point(318, 104)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(75, 23)
        Me.btCancel.TabIndex = 4
        Me.btCancel.Text = "Cancel"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btUpdate
        '
        Me.btUpdate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btUpdate.Location = New System.Drawing.Point(97, 104)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(75, 23)
        Me.btUpdate.TabIndex = 3
        Me.btUpdate.Text = "Update"
        Me.btUpdate.UseVisualStyleBackColor = True
        '
        'btReplace
        '
        Me.btReplace.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.btReplace.Location = New System.Drawing.Point(6, 104)
        Me.btReplace.Name = "btReplace"
        Me.btReplace.Size = New System.Drawing.Size(75, 23)
        Me.btReplace.TabIndex = 2
        Me.btReplace.Text = "Replace"
        Me.btReplace.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label2.Location = New System.Drawing.Point(26, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(258, 16)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Do you want to Replace or Updare ?"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.Label1.Location = New System.Drawing.Point(26, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(162, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Duplicate Reference : "
        '
        'PupDupli
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(414, 159)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PupDupli"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Duplicate Reference"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btUpdate As System.Windows.Forms.Button
    Friend WithEvents btReplace As System.Windows.Forms.Button
    Friend WithEvents btNew As System.Windows.Forms.Button
    Friend WithEvents lbProcess As System.Windows.Forms.Label
    Friend WithEvents txPOD As System.Windows.Forms.TextBox
    Friend WithEvents cbRef As System.Windows.Forms.ComboBox
End Class
