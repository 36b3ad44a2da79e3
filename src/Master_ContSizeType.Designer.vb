<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Master_ContSizeType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Master_ContSizeType))
        Me.btAdd = New System.Windows.Forms.Button
        Me.DG_Country = New Cls_EntryGrid
        Me.btn_Import = New System.Windows.Forms.Button
        Me.btn_close = New System.Windows.Forms.Button
        Me.FBDFile = New System.Windows.Forms.FolderBrowserDialog
        Me.btn_Csave = New System.Windows.Forms.Button
        Me.btn_Cdel = New System.Windows.Forms.Button
        Me.txt_filename = New System.Windows.Forms.TextBox
        Me.btn_browe = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.OPFile = New System.Windows.Forms.OpenFileDialog
        CType(Me.DG_Country, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btAdd
        '
        Me.btAdd.Location = New System.Drawing.Point(66, 59)
        Me.btAdd.Name = "btAdd"
        Me.btAdd.Size = New System.Drawing.Size(75, 23)
        Me.btAdd.TabIndex = 10
        Me.btAdd.Text = "Add"
        Me.btAdd.UseVisualStyleBackColor = True
        '
        'DG_Country
        '
        Me.DG_Country.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Country.Location = New System.Drawing.Point(11, 12)
        Me.DG_Country.Name = "DG_Country"
        Me.DG_Country.Size = New System.Drawing.Size(461, 443)
        Me.DG_Country.TabIndex = 5
        '
        'btn_Import
        '
        Me.btn_Import.Location = New System.Drawing.Point(393, 17)
        Me.btn_Import.Name = "btn_Import"
        Me.btn_Import.Size = New System.Drawing.Size(64, 23)
        Me.btn_Import.TabIndex = 8
        Me.btn_Import.Text = "Import"
        Me.btn_Import.UseVisualStyleBackColor = True
        '
        'btn_close
        '
        Me.btn_close.Location = New System.Drawing.Point(339, 59)
        Me.btn_close.Name = "btn_close"
        Me.btn_close.Size = New System.Drawing.Size(75, 23)
        Me.btn_close.TabIndex = 7
        Me.btn_close.Text = "Close"
        Me.btn_close.UseVisualStyleBackColor = True
        '
        'btn_Csave
        '
        Me.btn_Csave.Location = New System.Drawing.Point(160, 59)
        Me.btn_Csave.Name = "btn_Csave"
        Me.btn_Csave.Size = New System.Drawing.Size(75, 23)
        Me.btn_Csave.TabIndex = 6
        Me.btn_Csave.Text = "Save"
        Me.btn_Csave.UseVisualStyleBackColor = True
        '
        'btn_Cdel
        '
        Me.btn_Cdel.Location = New System.Drawing.Point(251, 59)
        Me.btn_Cdel.Name = "btn_Cdel"
        Me.btn_Cdel.Size = New System.Drawing.Size(75, 23)
        Me.btn_Cdel.TabIndex = 5
        Me.btn_Cdel.Text = "Delete"
        Me.btn_Cdel.UseVisualStyleBackColor = True
        '
        'txt_filename
        '
        Me.txt_filename.Location = New System.Drawing.Point(66, 19)
        Me.txt_filename.Name = "txt_filename"
        Me.txt_filename.Size = New System.Drawing.Size(291, 20)
        Me.txt_filename.TabIndex = 1
        '
        'btn_browe
        '
        Me.btn_browe.Location = New System.Drawing.Point(363, 17)
        Me.btn_browe.Name = "btn_browe"
        Me.btn_browe.Size = New System.Drawing.Size(27, 23)
        Me.btn_browe.TabIndex = 3
        Me.btn_browe.Text = "...."
        Me.btn_browe.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(49, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Filename"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btAdd)
        Me.GroupBox1.Controls.Add(Me.btn_Import)
        Me.GroupBox1.Controls.Add(Me.btn_close)
        Me.GroupBox1.Controls.Add(Me.btn_Csave)
        Me.GroupBox1.Controls.Add(Me.btn_Cdel)
        Me.GroupBox1.Controls.Add(Me.txt_filename)
        Me.GroupBox1.Controls.Add(Me.btn_browe)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 461)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(461, 103)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        '
        'Master_ContSizeType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(483, 569)
        Me.Controls.Add(Me.DG_Country)
        Me.Controls.Add(Me.GroupBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Master_ContSizeType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Master Container Size Type"
        CType(Me.DG_Country, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btAdd As System.Windows.Forms.Button
    Friend WithEvents DG_Country As System.Windows.Forms.DataGridView
    Friend WithEvents btn_Import As System.Windows.Forms.Button
    Friend WithEvents btn_close As System.Windows.Forms.Button
    Friend WithEvents FBDFile As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents btn_Csave As System.Windows.Forms.Button
    Friend WithEvents btn_Cdel As System.Windows.Forms.Button
    Friend WithEvents txt_filename As System.Windows.Forms.TextBox
    Friend WithEvents btn_browe As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents OPFile As System.Windows.Forms.OpenFileDialog
End Class
