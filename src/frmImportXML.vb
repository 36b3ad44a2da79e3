Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports Microsoft.Office.Interop

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImportXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Conn is built from modGParam.StrConn, and Set_DataGridCombo uses it to open and close the
    ''' shared modGParam.SqlConn on every call, so that connection is open only while a dropdown
    ''' list is loading.
    ''' </summary>
    Dim Conn As New Cls_connection(modGParam.StrConn)
    Dim gen As New cls_generate
    ''' <summary>
    ''' The empty dataset created here is replaced by each Set_DataGridCombo call; a column that was
    ''' built earlier still points at the table it was given.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim cSQLrec As New DataSet
    Dim ds As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim dt As New DataTable
    Dim dr As DataRow
    Dim flagImport As Boolean = False
    Dim freplace As Boolean = False
    Dim fupdate As Boolean = False

    ''' <summary>
    ''' InitializeComponent creates every control, so it must run before any control field below is
    ''' used.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This runs in Finally so the base form is disposed even if disposing the components
            ' throws.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImportXML))
        Me.Button2 = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.dghead = New System.Windows.Forms.DataGridView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgsdetail = New System.Windows.Forms.DataGridView
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.dgdetail = New System.Windows.Forms.DataGridView
        Me.btSave = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.btClose = New System.Windows.Forms.Button
        Me.btImport = New System.Windows.Forms.Button
        Me.btBrowse = New System.Windows.Forms.Button
        Me.txPathSource = New System.Windows.Forms.TextBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.lbRefno = New System.Windows.Forms.Label
        Me.cbDoctype = New System.Windows.Forms.ComboBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.OPFile = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.lbDet = New System.Windows.Forms.Label
        Me.GroupBox3.SuspendLayout()
        CType(Me.dghead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgsdetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.dgdetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(780, 1)
        Me.Button2.Margin = New System.Windows.Forms.Padding(4)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(46, 28)
        Me.Button2.TabIndex = 50
        Me.Button2.Text = "test"
        Me.Button2.UseVisualStyleBackColor = True
        Me.Button2.Visible = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.dghead)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 63)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(957, 140)
        Me.GroupBox3.TabIndex = 46
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Header"
        '
        'dghead
        '
        Me.dghead.CausesValidation = False
        Me.dghead.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dghead.Location = New System.Drawing.Point(6, 16)
        Me.dghead.Name = "dghead"
        Me.dghead.ShowCellErrors = False
        Me.dghead.ShowRowErrors = False
        Me.dghead.Size = New System.Drawing.Size(945, 118)
        Me.dghead.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgsdetail)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 428)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(957, 140)
        Me.GroupBox2.TabIndex = 45
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Reason Detail"
        '
        'dgsdetail
        '
        Me.dgsdetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgsdetail.Location = New System.Drawing.Point(6, 18)
        Me.dgsdetail.Name = "dgsdetail"
        Me.dgsdetail.Size = New System.Drawing.Size(945, 113)
        Me.dgsdetail.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgdetail)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 206)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(957, 224)
        Me.GroupBox1.TabIndex = 44
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Detail"
        '
        'dgdetail
        '
        Me.dgdetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgdetail.Location = New System.Drawing.Point(6, 16)
        Me.dgdetail.Name = "dgdetail"
        Me.dgdetail.Size = New System.Drawing.Size(945, 202)
        Me.dgdetail.TabIndex = 1
        '
        'btSave
        '
        Me.btSave.Location = New System.Drawing.Point(256, 33)
        Me.btSave.Margin = New System.Windows.Forms.Padding(4)
        Me.btSave.Name = "btSave"
        Me.btSave.Size = New System.Drawing.Size(100, 28)
        Me.btSave.TabIndex = 43
        Me.btSave.Text = "Save"
        Me.btSave.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(150, 9)
        Me.Label1.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 13)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "XML File Import"
        '
        'btClose
        '
        Me.btClose.Location = New System.Drawing.Point(358, 33)
        Me.btClose.Margin = New System.Windows.Forms.Padding(4)
        Me.btClose.Name = "btClose"
        Me.btClose.Size = New System.Drawing.Size(100, 28)
        Me.btClose.TabIndex = 41
        Me.btClose.Text = "Close"
        Me.btClose.UseVisualStyleBackColor = True
        '
        'btImport
        '
        Me.btImport.Location = New System.Drawing.Point(153, 33)
        Me.btImport.Margin = New System.Windows.Forms.Padding(4)
        Me.btImport.Name = "btImport"
        Me.btImport.Size = New System.Drawing.Size(100, 28)
        Me.btImport.TabIndex = 40
        Me.btImport.Text = "Import"
        Me.btImport.UseVisualStyleBackColor = True
        '
        'btBrowse
        '
        Me.btBrowse.Location = New System.Drawing.Point(672, 1)
        Me.btBrowse.Margin = New System.Windows.Forms.Padding(4)
        Me.btBrowse.Name = "btBrowse"
        Me.btBrowse.Size = New System.Drawing.Size(100, 28)
        Me.btBrowse.TabIndex = 39
        Me.btBrowse.Text = "Browse"
        Me.btBrowse.UseVisualStyleBackColor = True
        '
        'txPathSource
        '
        Me.txPathSource.Location = New System.Drawing.Point(235, 5)
        Me.txPathSource.Margin = New System.Windows.Forms.Padding(4)
        Me.txPathSource.Name = "txPathSource"
        Me.txPathSource.Size = New System.Drawing.Size(433, 20)
        Me.txPathSource.TabIndex = 38
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.lbRefno)
        Me.GroupBox4.Location = New System.Drawing.Point(640, 27)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(324, 36)
        Me.GroupBox4.TabIndex = 47
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Data Save To Reference No."
        '
        'lbRefno
        '
        Me.lbRefno.AutoSize = True
        Me.lbRefno.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lbRefno.ForeColor = System.Drawing.Color.Blue
        Me.lbRefno.Location = New System.Drawing.Point(111, 14)
        Me.lbRefno.Name = "lbRefno"
        Me.lbRefno.Size = New System.Drawing.Size(0, 16)
        Me.lbRefno.TabIndex = 0
        '
        'cbDoctype
        '
        Me.cbDoctype.Enabled = False
        Me.cbDoctype.FormattingEnabled = True
        Me.cbDoctype.Items.AddRange(New Object() {"SAOPER", "MMAN", "CLIS"})
        Me.cbDoctype.Location = New System.Drawing.Point(6, 17)
        Me.cbDoctype.Name = "cbDoctype"
        Me.cbDoctype.Size = New System.Drawing.Size(121, 21)
        Me.cbDoctype.TabIndex = 51
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cbDoctype)
        Me.GroupBox5.Location = New System.Drawing.Point(14, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(135, 44)
        Me.GroupBox5.TabIndex = 52
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Document Type"
        '
        'OPFile
        '
        Me.OPFile.FileName = "OpenFileDialog1"
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.lbDet)
        Me.GroupBox6.Location = New System.Drawing.Point(462, 27)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(176, 36)
        Me.GroupBox6.TabIndex = 48
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Detail Import"
        '
        'lbDet
        '
        Me.lbDet.AutoSize = True
        Me.lbDet.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(222, Byte))
        Me.lbDet.ForeColor = System.Drawing.Color.Blue
        Me.lbDet.Location = New System.Drawing.Point(13, 14)
        Me.lbDet.Name = "lbDet"
        Me.lbDet.Size = New System.Drawing.Size(0, 16)
        Me.lbDet.TabIndex = 0
        '
        'frmImportXML
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(972, 569)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btSave)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btClose)
        Me.Controls.Add(Me.btImport)
        Me.Controls.Add(Me.btBrowse)
        Me.Controls.Add(Me.txPathSource)
        Me.Controls.Add(Me.GroupBox4)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmImportXML"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Import XML File"
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dghead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgsdetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.dgdetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents on these control fields lets event handlers attach to them with Handles clauses;
    ''' each one is Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btSave As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btClose As System.Windows.Forms.Button
    Friend WithEvents btImport As System.Windows.Forms.Button
    Friend WithEvents btBrowse As System.Windows.Forms.Button
    Friend WithEvents txPathSource As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents lbRefno As System.Windows.Forms.Label
    Friend WithEvents cbDoctype As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents dghead As System.Windows.Forms.DataGridView
    Friend WithEvents dgsdetail As System.Windows.Forms.DataGridView
    Friend WithEvents dgdetail As System.Windows.Forms.DataGridView
    Friend WithEvents OPFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents lbDet As System.Windows.Forms.Label

    ''' <summary>
    ''' Builds a dropdown column whose list comes from str_sql, loaded as table_name and bound to
    ''' the row field grid_name.
    ''' </summary>
    Private Function Set_DataGridCombo(ByVal str_sql As String, _
                               ByVal table_name As String, ByVal display_name As String, _
                               ByVal value_name As String, ByVal grid_name As String, _
                               ByVal wid As Integer, ByVal htext As String) As DataGridViewComboBoxColumn
        ' Set_DataGridCombo("select ...", "unit", "unitname", "unitcode", "unit_id", 120, "Unit")
        ' would give a column that stores unitcode in the row's unit_id field, shows unitname, and
        ' has a 170 px dropdown.
        Dim StrCb As New Cls_EntryComboColumn
        Try
            ' The opened connection goes into the shared field modGParam.SqlConn, so any other
            ' code that reads that field finds it open only between here and the close below.
            modGParam.SqlConn = Conn.OpenConnection("")
            ' The query result is loaded under the name table_name, and the DataSource line below
            ' looks the table up by that same name.
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            With StrCb
                .DataPropertyName = grid_name
                .HeaderText = htext
                .Width = wid
                ' sSQLrec is reassigned on each call, so it holds only the table of the most
                ' recently built column.
                .DataSource = sSQLrec.Tables(table_name)
                ' Cells store the value_name field, while the dropdown shows display_name.
                .ValueMember = value_name
                .DisplayMember = display_name
                ' The open list is 50 px wider than the column, so a width of 120 gives a 170 px
                ' list.
                .DropDownWidth = wid + 50
            End With
            ' The connection can be closed right after binding because a filled DataSet holds its
            ' rows in memory and needs no live connection to serve the dropdown.
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            ' On failure the connection is still closed and the column is still returned, without
            ' a data source.
            Conn.CloseConnection(modGParam.SqlConn)
            ' The column's header text is used as the message box caption, so the user can tell
            ' which dropdown failed to load.
            System.Windows.Forms.MessageBox.Show(ex.Message, htext, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
        ' The return sits outside the Try block, so the caller always gets a column back, even
        ' when the query failed.
        Return StrCb
    End Function
    ''' <summary>
    ''' Builds a text column bound to the row field grid_name.
    ''' </summary>
    Private Function Set_DataGridText(ByVal grid_name As String, ByVal wid As Integer, ByVal enab As Boolean, ByVal htext As String) As DataGridViewTextBoxColumn
        ' Set_DataGridText("qty", 0, True, "Qty") gives a hidden, read-only column that is still
        ' bound to qty, while Set_DataGridText("qty", 80, False, "Qty") gives a visible, editable
        ' column 80 px wide.
        Dim StrText As New DataGridViewTextBoxColumn
        With StrText
            .DataPropertyName = grid_name
            .HeaderText = htext
            ' Width refuses a value below MinimumWidth, so a width of 0 hides the column instead; it
            ' stays bound and carries its value with the row.
            If wid > 0 Then .Width = wid Else .Visible = False
            ' Passing True for enab makes the column read-only.
            .ReadOnly = enab
        End With
        Return StrText
    End Function

End Class
