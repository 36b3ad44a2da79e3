<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_Car
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_Car))
        Me.OPFile = New System.Windows.Forms.OpenFileDialog
        Me.FBDFile = New System.Windows.Forms.FolderBrowserDialog
        Me.DG_Unit = New Cls_EntryGrid
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.btn_New = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.btn_Csave = New System.Windows.Forms.Button
        Me.btn_Cdel = New System.Windows.Forms.Button
        CType(Me.DG_Unit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'DG_Unit
        '
        Me.DG_Unit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Unit.Location = New System.Drawing.Point(12, 12)
        Me.DG_Unit.Name = "DG_Unit"
        Me.DG_Unit.Size = New System.Drawing.Size(615, 470)
        Me.DG_Unit.TabIndex = 5
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.btn_New)
        Me.GroupBox2.Controls.Add(Me.btn_close)
        Me.GroupBox2.Controls.Add(Me.btn_Csave)
        Me.GroupBox2.Controls.Add(Me.btn_Cdel)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 488)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(615, 58)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        '
        'btn_New
        '
        Me.btn_New.Location = New System.Drawing.Point(70, 19)
        Me.btn_New.Name = "btn_New"
        Me.btn_New.Size = New System.Drawing.Size(75, 23)
        Me.btn_New.TabIndex = 8
        Me.btn_New.Text = "Add"
        Me.btn_New.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(432, 19)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 23)
        Me.btn_close.TabIndex = 7
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Csave
        '
        Me.btn_Csave.Location = New System.Drawing.Point(192, 19)
        Me.btn_Csave.Name = "btn_Csave"
        Me.btn_Csave.Size = New System.Drawing.Size(75, 23)
        Me.btn_Csave.TabIndex = 6
        Me.btn_Csave.Text = "Save"
        Me.btn_Csave.UseVisualStyleBackColor = True
        '
        'btn_Cdel
        '
        Me.btn_Cdel.Location = New System.Drawing.Point(314, 19)
        Me.btn_Cdel.Name = "btn_Cdel"
        Me.btn_Cdel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cdel.TabIndex = 5
        Me.btn_Cdel.Text = "Delete"
        Me.btn_Cdel.UseVisualStyleBackColor = True
        '
        'Master_Car
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(639, 559)
        Me.Controls.Add(Me.DG_Unit)
        Me.Controls.Add(Me.GroupBox2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_Car"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "แฟ้มข้อมูลรถยนต์/รถพ่วง"
        CType(Me.DG_Unit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OPFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents FBDFile As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents DG_Unit As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_New As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents btn_Csave As System.Windows.Forms.Button
    Friend WithEvents btn_Cdel As System.Windows.Forms.Button
End Class
