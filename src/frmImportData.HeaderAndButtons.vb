' Builds the data-entry grid's columns for the chosen document type and handles the import form's
' buttons. SetgridHeaderStyle empties the grid, then adds a fixed column sequence bound by
' DataPropertyName "col1" to "colN", using Set_DataGridCombo for lookup columns and
' Set_DataGridText for plain text. Each combo column opens a connection and loads its own DataSet
' through Conn, reusing the class-level SqlConn and sSQLrec fields, which each call overwrites.
' btImport only reveals the gbLayout panel; btLayout runs the import chosen by radio button and
' hides it again, and btcl hides it without importing.
Imports System.Windows.Forms.DataGridViewComboBoxColumn
Imports System.Windows.Forms.DataGridViewTextBoxColumn
Imports System.Windows.Forms.DataGridView
Imports System.IO
Imports System.Object
Imports System.Data
Imports Microsoft.Office.Interop

Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' If the query throws, the error is shown and the column is still returned and added with its
    ''' header, width and binding, but with no lookup rows. The connection is closed on both
    ''' paths.
    ''' </summary>
    Private Function Set_DataGridCombo(ByVal str_sql As String, ByVal table_name As String, ByVal display_name As String, ByVal value_name As String, ByVal grid_name As String, ByVal wid As Integer, ByVal htext As String) As DataGridViewComboBoxColumn
        Dim dgcb As New Cls_EntryComboColumn
        Try
            ' Each call replaces SqlConn and sSQLrec; the column keeps working afterwards because
            ' its DataSource holds a reference to the DataTable itself, not to the field.
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            With dgcb
                .DataPropertyName = grid_name
                .HeaderText = htext
                .Width = wid
                ' The table is looked up by the same table_name passed to SelectDataset, which
                ' need not be the database table queried, e.g. "trans_code" for mode_of_transport.
                .DataSource = sSQLrec.Tables(table_name)
                .ValueMember = value_name
                .DisplayMember = display_name
                ' The drop-down list opens 50 pixels wider than the column, so a 150-wide column
                ' gets a 200-wide list to fit longer descriptions.
                .DropDownWidth = wid + 50
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            dgcb.DataPropertyName = grid_name
            dgcb.HeaderText = htext
            dgcb.Width = wid
            System.Windows.Forms.MessageBox.Show(ex.Message)
            Conn.CloseConnection(SqlConn)
        End Try

        Return dgcb
    End Function

    ''' <summary>
    ''' The enab argument is written straight to ReadOnly, so True makes the column read-only; every
    ''' caller below passes True.
    ''' </summary>
    Private Function Set_DataGridText(ByVal grid_name As String, ByVal wid As Integer, ByVal enab As Boolean, ByVal htext As String) As DataGridViewTextBoxColumn
        Dim dgtext As New DataGridViewTextBoxColumn
        With dgtext
            .DataPropertyName = grid_name
            .HeaderText = htext
            ' Width refuses a value below MinimumWidth, so a width of 0 hides the column instead; it
            ' stays bound and carries its value with the row.
            If wid > 0 Then .Width = wid Else .Visible = False
            .ReadOnly = enab
        End With
        Return dgtext
    End Function

    Private Sub btBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowse.Click
        ' RestoreDirectory puts the process's current directory back after the dialog closes, so
        ' browsing elsewhere does not change the starting folder of the next Browse.
        OPFile.InitialDirectory = Environment.CurrentDirectory
        OPFile.Title = "Open File"
        OPFile.Filter = "All files (*.*)|*.*"
        OPFile.FilterIndex = 1
        OPFile.RestoreDirectory = True
        OPFile.FileName = ""

        ' On Cancel the previously chosen path in txPathSource is kept.
        If OPFile.ShowDialog() = DialogResult.OK Then
            txPathSource.Text = OPFile.FileName
        End If

    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Close()
    End Sub

    Private Sub btImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImport.Click
        ' No import happens here; the user must still pick a format and press btLayout.
        gbLayout.Visible = True
    End Sub

    Private Sub btLayout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btLayout.Click
        ' The branches are checked in order and only the first checked radio button runs; if none
        ' is checked nothing is imported, but the panel is still hidden below.
        If rbXML.Checked Then
            XMLImport()
        ElseIf rbEDI.Checked Then
            EDIImport()
        ElseIf rbXMLFile.Checked Then
            XMLFileImport()
        End If

        gbLayout.Visible = False
    End Sub

    Private Sub btcl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btcl.Click
        gbLayout.Visible = False
    End Sub

    Private Sub SetgridHeaderStyle(ByVal dgview As DataGridView)
        ' The grid is unbound and scrolled back to its first column before every column is
        ' removed, so the rebuild below starts from an empty, unbound grid.
        dgview.DataSource = Nothing
        ScrollToFirstColumn(dgview)
        dgview.Columns.Clear()
        Dim str_sql As String = ""

        ' The match is on the exact combo text; any other value leaves the grid with no columns at
        ' all. Field positions differ by type, e.g. Callsign is col1 for CUSREP but col2 for the
        ' others, so data bound later must supply "colN" names in the order used by that type.
        Select Case cbDoctype.Text
            Case "CUSREP"
                With dgview
                    str_sql = "Select callsign From callsign"
                    .Columns.Add(Set_DataGridCombo(str_sql, "callsign", "callsign", "callsign", "col1", 150, "Callsign"))

                    str_sql = "Select processing_indicator,processing_desc From processing_indicator"
                    .Columns.Add(Set_DataGridCombo(str_sql, "processing_indicator", "processing_desc", "processing_indicator", "col2", 150, "Processing Indicator"))

                    str_sql = "Select tax_id From shipagent where tax_id is not null"
                    ' The loaded table is named "shipagent" and the list shows the tax id itself,
                    ' so display and stored value are the same.
                    .Columns.Add(Set_DataGridCombo(str_sql, "shipagent", "tax_id", "tax_id", "col3", 150, "Ship Agent Tax Id"))

                    .Columns.Add(Set_DataGridText("col4", 100, True, "Branch"))

                    str_sql = "Select trans_desc as show, trans_code From mode_of_transport"
                    ' The query aliases trans_desc as "show" so the list shows descriptions while
                    ' the cell stores trans_code.
                    .Columns.Add(Set_DataGridCombo(str_sql, "trans_code", "show", "trans_code", "col5", 150, "Mode of Transport"))

                    str_sql = "Select type_desc as show, type_of_transport From type_of_transport"
                    .Columns.Add(Set_DataGridCombo(str_sql, "type_of_transport", "show", "type_of_transport", "col6", 150, "Type of Transport"))

                    .Columns.Add(Set_DataGridText("col7", 100, True, "Vessel"))
                    .Columns.Add(Set_DataGridText("col8", 100, True, "Master Name"))
                    .Columns.Add(Set_DataGridText("col9", 100, True, "Nationality"))
                    .Columns.Add(Set_DataGridText("col10", 100, True, "Dead Weight Tonnage"))
                    .Columns.Add(Set_DataGridText("col11", 100, True, "Net Register Tonnage"))
                    .Columns.Add(Set_DataGridText("col12", 100, True, "Gross Register Tonnage"))
                    .Columns.Add(Set_DataGridText("col13", 100, True, "Ship IMO number"))
                    .Columns.Add(Set_DataGridText("col14", 150, True, "XML User Id"))
                End With

            Case "SAOPER"
                With dgview
                    .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))
                    str_sql = "Select callsign From callsign"
                    .Columns.Add(Set_DataGridCombo(str_sql, "callsign", "callsign", "callsign", "col2", 150, "Callsign"))
                    .Columns.Add(Set_DataGridText("col3", 150, True, "Receive Control No."))

                    str_sql = "Select processing_indicator,processing_desc From processing_indicator"
                    .Columns.Add(Set_DataGridCombo(str_sql, "processing_indicator", "processing_desc", "processing_indicator", "col4", 150, "Processing Indicator"))

                    ' The query also loads the "show" and shipagent_name columns, but
                    ' DisplayMember is tax_id, so the list shows only tax ids.
                    str_sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
                    .Columns.Add(Set_DataGridCombo(str_sql, "shipagent", "tax_id", "tax_id", "col5", 150, "Company Tax No."))

                    .Columns.Add(Set_DataGridText("col6", 100, True, "Branch"))

                    str_sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
                    ' The same shipagent query runs again for a second tax column, giving col5 and
                    ' col7 separate DataSets and connections.
                    .Columns.Add(Set_DataGridCombo(str_sql, "shipagent", "tax_id", "tax_id", "col7", 150, "Ship Agent Tax ID"))

                    .Columns.Add(Set_DataGridText("col8", 100, True, "Branch"))
                    .Columns.Add(Set_DataGridText("col9", 100, True, "Dept./Arr. Date"))

                    str_sql = "Select port_code From port"
                    ' SAOPER lists bare port codes, while MMAN below loads a "show" column but
                    ' still displays port_code.
                    .Columns.Add(Set_DataGridCombo(str_sql, "port_code", "port_code", "port_code", "col10", 100, "POD/POL"))

                    .Columns.Add(Set_DataGridText("col11", 150, True, "XML User Id"))
                End With

            Case "MMAN"
                With dgview
                    .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))
                    str_sql = "Select callsign From callsign"
                    .Columns.Add(Set_DataGridCombo(str_sql, "callsign", "callsign", "callsign", "col2", 150, "Callsign"))

                    .Columns.Add(Set_DataGridText("col3", 150, True, "Receive Control No."))

                    str_sql = "Select processing_indicator,processing_desc From processing_indicator"
                    .Columns.Add(Set_DataGridCombo(str_sql, "processing_indicator", "processing_desc", "processing_indicator", "col4", 150, "Processing Indicator"))

                    str_sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
                    .Columns.Add(Set_DataGridCombo(str_sql, "shipagent", "tax_id", "tax_id", "col5", 150, "Ship Agent Tax ID"))

                    .Columns.Add(Set_DataGridText("col6", 100, True, "Branch"))

                    str_sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
                    ' Both tax columns draw from the same ship agent list; only the header
                    ' changes, here to the container operator.
                    .Columns.Add(Set_DataGridCombo(str_sql, "shipagent", "tax_id", "tax_id", "col7", 150, "Container Operator Tax No."))

                    .Columns.Add(Set_DataGridText("col8", 100, True, "Branch"))
                    .Columns.Add(Set_DataGridText("col9", 150, True, "Dept./Arr. Date "))
                    .Columns.Add(Set_DataGridText("col10", 150, True, "XML User Id"))

                    str_sql = "Select port_code+' | '+port_name as show,port_code From port"
                    .Columns.Add(Set_DataGridCombo(str_sql, "port", "port_code", "port_code", "col11", 150, "POD/POL"))

                    ' col12 and col13 get width 0, so they are hidden columns that carry agent
                    ' codes with each MMAN row.
                    .Columns.Add(Set_DataGridText("col12", 0, True, "shipagent code"))

                    .Columns.Add(Set_DataGridText("col13", 0, True, "agent code"))
                End With

            Case "CLIS"
                With dgview
                    .Columns.Add(Set_DataGridText("col1", 100, True, "Voyage"))

                    str_sql = "Select callsign From callsign"
                    .Columns.Add(Set_DataGridCombo(str_sql, "callsign", "callsign", "callsign", "col2", 150, "Callsign"))
                    .Columns.Add(Set_DataGridText("col3", 150, True, "Receive Control No."))

                    str_sql = "Select processing_indicator,processing_desc From processing_indicator"
                    .Columns.Add(Set_DataGridCombo(str_sql, "processing_indicator", "processing_desc", "processing_indicator", "col4", 150, "Processing Indicator"))

                    str_sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
                    .Columns.Add(Set_DataGridCombo(str_sql, "shipagent", "tax_id", "tax_id", "col5", 150, "Ship Agent Tax ID"))

                    .Columns.Add(Set_DataGridText("col6", 100, True, "Branch"))

                    .Columns.Add(Set_DataGridText("col7", 150, True, "Dept./Arr. Date"))
                    .Columns.Add(Set_DataGridText("col8", 150, True, "XML User Id"))

                    str_sql = "Select shipagent_code+' | '+shipagent_name as show,shipagent_name, tax_id From shipagent where tax_id is not null"
                    ' In CLIS the container operator column comes after XML User Id, unlike MMAN
                    ' where it is col7, so the two types' columns do not line up by number.
                    .Columns.Add(Set_DataGridCombo(str_sql, "shipagent", "tax_id", "tax_id", "col9", 150, "Container Operator Tax No."))

                    ' As in MMAN, the ship agent code travels as a hidden, width-0 column at the
                    ' end of the row.
                    .Columns.Add(Set_DataGridText("col10", 0, True, "ship Agent Code"))
                End With

        End Select

    End Sub

End Class
