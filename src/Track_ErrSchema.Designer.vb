<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Track_ErrSchema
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.btn_list = New System.Windows.Forms.Button
        Me.btn_edate = New System.Windows.Forms.Button
        Me.txt_sdate = New System.Windows.Forms.TextBox
        Me.btn_sdate = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_edate = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar
        Me.lst_error = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader6 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader7 = New System.Windows.Forms.ColumnHeader
        Me.txt_desc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btn_list)
        Me.GroupBox1.Controls.Add(Me.btn_edate)
        Me.GroupBox1.Controls.Add(Me.txt_sdate)
        Me.GroupBox1.Controls.Add(Me.btn_sdate)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txt_edate)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(640, 75)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Search By"
        '
        'btn_list
        '
        Me.btn_list.Location = New System.Drawing.Point(516, 28)
        Me.btn_list.Name = "btn_list"
        Me.btn_list.Size = New System.Drawing.Size(75, 23)
        Me.btn_list.TabIndex = 22
        Me.btn_list.Text = "List"
        Me.btn_list.UseVisualStyleBackColor = True
        '
        'btn_edate
        '
        Me.btn_edate.Location = New System.Drawing.Point(419, 28)
        Me.btn_edate.Name = "btn_edate"
        Me.btn_edate.Size = New System.Drawing.Size(27, 23)
        Me.btn_edate.TabIndex = 21
        Me.btn_edate.Text = "...."
        Me.btn_edate.UseVisualStyleBackColor = True
        '
        'txt_sdate
        '
        Me.txt_sdate.Location = New System.Drawing.Point(122, 30)
        Me.txt_sdate.Name = "txt_sdate"
        Me.txt_sdate.Size = New System.Drawing.Size(100, 20)
        Me.txt_sdate.TabIndex = 18
        Me.txt_sdate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btn_sdate
        '
        Me.btn_sdate.Location = New System.Drawing.Point(225, 28)
        Me.btn_sdate.Name = "btn_sdate"
        Me.btn_sdate.Size = New System.Drawing.Size(27, 23)
        Me.btn_sdate.TabIndex = 20
        Me.btn_sdate.Text = "...."
        Me.btn_sdate.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(65, 34)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Start Date"
        '
        'txt_edate
        '
        Me.txt_edate.Location = New System.Drawing.Point(317, 30)
        Me.txt_edate.Name = "txt_edate"
        Me.txt_edate.Size = New System.Drawing.Size(100, 20)
        Me.txt_edate.TabIndex = 19
        Me.txt_edate.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(259, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(52, 13)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "End Date"
        '
        'MonthCalendar1
        '
        Me.MonthCalendar1.Location = New System.Drawing.Point(237, 40)
        Me.MonthCalendar1.Name = "MonthCalendar1"
        Me.MonthCalendar1.TabIndex = 22
        Me.MonthCalendar1.Visible = False
        '
        'lst_error
        '
        Me.lst_error.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.ColumnHeader5, Me.ColumnHeader6, Me.ColumnHeader7})
        Me.lst_error.FullRowSelect = True
        Me.lst_error.GridLines = True
        Me.lst_error.Location = New System.Drawing.Point(12, 93)
        Me.lst_error.Name = "lst_error"
        Me.lst_error.Size = New System.Drawing.Size(640, 203)
        Me.lst_error.TabIndex = 23
        Me.lst_error.UseCompatibleStateImageBehavior = False
        Me.lst_error.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = ""
        Me.ColumnHeader1.Width = 0
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Transaction No"
        Me.ColumnHeader2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader2.Width = 0
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = "Reference No"
        Me.ColumnHeader3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader3.Width = 150
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = "Error_Type"
        Me.ColumnHeader4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader4.Width = 0
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = "Error_Item"
        Me.ColumnHeader5.Width = 0
        '
        'ColumnHeader6
        '
        Me.ColumnHeader6.Text = "Error Date"
        Me.ColumnHeader6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader6.Width = 150
        '
        'ColumnHeader7
        '
        Me.ColumnHeader7.Text = "Description "
        Me.ColumnHeader7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ColumnHeader7.Width = 320
        '
        'txt_desc
        '
        Me.txt_desc.Location = New System.Drawing.Point(164, 314)
        Me.txt_desc.Multiline = True
        Me.txt_desc.Name = "txt_desc"
        Me.txt_desc.Size = New System.Drawing.Size(488, 118)
        Me.txt_desc.TabIndex = 24
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(77, 317)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(85, 13)
        Me.Label3.TabIndex = 25
        Me.Label3.Text = "Error Description"
        '
        'Track_ErrSchema
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(664, 444)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_desc)
        Me.Controls.Add(Me.MonthCalendar1)
        Me.Controls.Add(Me.lst_error)
        Me.Controls.Add(Me.GroupBox1)
        Me.Name = "Track_ErrSchema"
        Me.Text = "Track_ErrSchema"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btn_list As System.Windows.Forms.Button
    Friend WithEvents btn_edate As System.Windows.Forms.Button
    Friend WithEvents txt_sdate As System.Windows.Forms.TextBox
    Friend WithEvents btn_sdate As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_edate As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents lst_error As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader3 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader4 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader5 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader6 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader7 As System.Windows.Forms.ColumnHeader
    Friend WithEvents txt_desc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
End Class
