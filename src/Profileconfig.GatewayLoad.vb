' Loads the gateway profile screen of a Windows Forms configuration form into three parallel tabs,
' CAT, NETBAY and TRADESIAM. Load calls Set_DataGrid2. It first copies the single profile row and
' each backup_gateway row into the matching tab's controls. It then fills three document numbering
' grids from running_cat, running_nb and running_ts. Every query goes through the Conn helper on
' the form-level SqlConn field, and each step opens and closes that connection around its own
' work. The dropdown helpers fill combo boxes, the browse buttons write folder paths into the CAT
' tab, and the delete button removes the current CAT grid row from its bound table.
Imports System.Drawing.Printing
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Web.HttpServerUtility

Partial Public Class Profileconfig
	Inherits System.Windows.Forms.Form


	''' <summary>
	''' Fills the whole screen in two phases: gateway and profile settings first on one connection,
	''' then the three numbering grids. The first phase has no Catch, so a failure there
	''' reaches the form's Load.
	''' </summary>
	Private Sub Set_DataGrid2()
		' These three are reused by all three gateway branches, so each branch's shipagent lookup
		' replaces the previous branch's table.
		Dim dt_data As New DataSet
        Dim dt_Table As New DataTable
        Dim dr_data As DataRow

        ' The connection is opened before the Try, so a failure to open skips the Finally and
        ' nothing is closed here.
        SqlConn = Conn.OpenConnection(StrConn)
        Try

        Dim str_sql As String = _
        " Select * from backup_gateway "
        Dim com_sql As String = _
 " Select * from profile"

        ' Both queries run on the one connection. The backup_gateway DataSet kept in sSQLrec also
        ' receives the CAT numbering table later in this method.
        sSQLrec = Conn.SelectDataset(str_sql, "tblconfig", SqlConn)
        cSQLrec = Conn.SelectDataset(com_sql, "tblcompany", SqlConn)

        ' Only the first profile row is read. If profile has no rows, Rows(0) throws and the error
        ' reaches the form's Load.
        txCUSREP.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("cusrep_xml_file").ToString
        txSAOMAN.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("mman_xml_file").ToString
        txMMAN.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("hman_xml_file").ToString
        txCLIS.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("baplie_xml_file").ToString
        txCANMAN.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("cancel_xml_file").ToString
        txEDI.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("pathEDIFile").ToString
        txXML.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("pathXMLFile").ToString
        txRMMAN.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("rmman_xml_file").ToString

        txTSHIP.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("tship_xml_file").ToString
        txTGDS.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("tgds_xml_file").ToString

        ' dt and dr are form-level or implicitly typed names, and they hold the gateway rows for
        ' the loop below.
        dt = sSQLrec.Tables("tblconfig")
        Dim cmp_code As String = ""
        ' Each gateway row is routed by its trimmed gateway name; rows with any other name are
        ' ignored. If two rows share a name, the later row overwrites the earlier one's values on
        ' screen.
        For Each dr In dt.Rows
            cmp_code = ""
            If Trim(dr.Item("gateway").ToString) = "CAT" Then

                txt_userid.Text = dr.Item("xml_userid").ToString
                txt_userid_app.Text = dr.Item("xml_user_id_appli").ToString
                cmp_code = dr.Item("shipagent_code").ToString
                txShipCode.Text = cmp_code
                ' SelectedValue picks the list entry whose value matches the code. The lookup
                ' below then overwrites the visible text with the agent's name.
                cbCompany.SelectedValue = cmp_code

                Dim ship_sql As String = _
        " Select * from shipagent Where shipagent_code = '" & cmp_code.Replace("'", "''") & "'"
                ' The code is quoted with single quotes doubled, so a code such as A'B becomes
                ' 'A''B' and stays one SQL literal.
                dt_data = Conn.SelectDataset(ship_sql, "tblship", SqlConn)

                dt_Table = dt_data.Tables("tblship")
                For Each dr_data In dt_Table.Rows
                    ' With no matching agent the text from SelectedValue is kept. With several
                    ' matches the last row's name wins.
                    cbCompany.Text = dr_data.Item("shipagent_name").ToString
                Next
                ' The address comes from the profile row, not the gateway row, so all three tabs
                ' show the same address.
                txt_address.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("shipagent_address").ToString

                txt_pathsend.Text = dr.Item("sent_path").ToString
                txt_pathrecv.Text = dr.Item("receive_path").ToString
                txt_audilog.Text = dr.Item("auditlog_path").ToString
                txt_pathprogram.Text = dr.Item("send_receive_xml").ToString
                txt_pathErrschema.Text = dr.Item("path_receive_text_file").ToString
                txt_tax.Text = dr.Item("Company_tax_id").ToString

                ' Each branch sets its own box and clears the other two. If several rows have
                ' flag_default 1, the last one read stays checked; if none do, the boxes keep
                ' their prior state.
                If dr.Item("flag_default").ToString = "1" Then
                    chkCAT.Checked = True
                    chkNB.Checked = False
                    chkTS.Checked = False
                End If

                ' D enables the audit database fields and disables the log path. F or empty does
                ' the reverse. A NULL column reads as empty through ToString, so it takes the file
                ' branch. Any other letter leaves the enabled states as they were.
                If dr.Item("AudiFg").ToString = "D" Then
                    rbAudiDB.Checked = True
                    rbAudiFile.Checked = False
                    txServer.Enabled = True
                    txDB.Enabled = True
                    txPort.Enabled = True
                    txUser.Enabled = True
                    txPass.Enabled = True
                    txt_audilog.Enabled = False
                ElseIf dr.Item("AudiFg").ToString = "F" Or dr.Item("AudiFg").ToString = "" Then
                    rbAudiDB.Checked = False
                    rbAudiFile.Checked = True
                    txServer.Enabled = False
                    txDB.Enabled = False
                    txPort.Enabled = False
                    txUser.Enabled = False
                    txPass.Enabled = False
                    txt_audilog.Enabled = True
                End If

                ' The audit connection fields are filled whatever the mode, so switching modes on
                ' screen shows the stored values.
                txServer.Text = dr.Item("AudiServer").ToString
                txDB.Text = dr.Item("AudiDB").ToString
                txPort.Text = dr.Item("AudiPort").ToString
                txUser.Text = dr.Item("AudiUser").ToString
                txPass.Text = dr.Item("AudiPass").ToString

            ElseIf Trim(dr.Item("gateway").ToString) = "NETBAY" Then
                ' Same steps as the CAT branch, written to the _nb controls.
                txt_userid_nb.Text = dr.Item("xml_userid").ToString
                txt_userid_nb_app.Text = dr.Item("xml_user_id_appli").ToString
                cmp_code = dr.Item("shipagent_code").ToString

                txShipCode_nb.Text = cmp_code
                cbCompany_nb.SelectedValue = cmp_code

                Dim ship_sql As String = _
 " Select * from shipagent Where shipagent_code = '" & cmp_code.Replace("'", "''") & "'"
                dt_data = Conn.SelectDataset(ship_sql, "tblship", SqlConn)

                dt_Table = dt_data.Tables("tblship")
                For Each dr_data In dt_Table.Rows
                    cbCompany_nb.Text = dr_data.Item("shipagent_name").ToString
                Next
                txt_address_nb.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("shipagent_address").ToString
                txt_pathsend_nb.Text = dr.Item("sent_path").ToString
                txt_pathrecv_nb.Text = dr.Item("receive_path").ToString
                txt_audilog_nb.Text = dr.Item("auditlog_path").ToString
                txt_pathprogram_nb.Text = dr.Item("send_receive_xml").ToString
                txt_pathErrschema_nb.Text = dr.Item("path_receive_text_file").ToString
                txt_tax_nb.Text = dr.Item("Company_tax_id").ToString

                ' Marks NETBAY as the default gateway and clears the CAT and TRADESIAM boxes.
                If dr.Item("flag_default").ToString = "1" Then
                    chkCAT.Checked = False
                    chkNB.Checked = True
                    chkTS.Checked = False
                End If


                If dr.Item("AudiFg").ToString = "D" Then
                    rbAudiDB_nb.Checked = True
                    rbAudiFile_nb.Checked = False
                    txServer_nb.Enabled = True
                    txDB_nb.Enabled = True
                    txPort_nb.Enabled = True
                    txUser_nb.Enabled = True
                    txPass_nb.Enabled = True
                    txt_audilog_nb.Enabled = False
                ElseIf dr.Item("AudiFg").ToString = "F" Or dr.Item("AudiFg").ToString = "" Then
                    rbAudiDB_nb.Checked = False
                    rbAudiFile_nb.Checked = True
                    txServer_nb.Enabled = False
                    txDB_nb.Enabled = False
                    txPort_nb.Enabled = False
                    txUser_nb.Enabled = False
                    txPass_nb.Enabled = False
                    txt_audilog_nb.Enabled = True
                End If

                txServer_nb.Text = dr.Item("AudiServer").ToString
                txDB_nb.Text = dr.Item("AudiDB").ToString
                txPort_nb.Text = dr.Item("AudiPort").ToString
                txUser_nb.Text = dr.Item("AudiUser").ToString
                txPass_nb.Text = dr.Item("AudiPass").ToString

            ElseIf Trim(dr.Item("gateway").ToString) = "TRADESIAM" Then
                ' Same steps as the CAT branch, written to the _ts controls.
                txt_userid_ts.Text = dr.Item("xml_userid").ToString
                txt_userid_ts_app.Text = dr.Item("xml_user_id_appli").ToString
                cmp_code = dr.Item("shipagent_code").ToString

                txShipCode_ts.Text = cmp_code
                cbCompany_ts.SelectedValue = cmp_code

                Dim ship_sql As String = _
" Select * from shipagent Where shipagent_code = '" & cmp_code.Replace("'", "''") & "'"
                dt_data = Conn.SelectDataset(ship_sql, "tblship", SqlConn)

                dt_Table = dt_data.Tables("tblship")
                For Each dr_data In dt_Table.Rows
                    cbCompany_ts.Text = dr_data.Item("shipagent_name").ToString
                Next

                txt_address_ts.Text = cSQLrec.Tables("tblcompany").Rows(0).Item("shipagent_address").ToString
                txt_pathsend_ts.Text = dr.Item("sent_path").ToString
                txt_pathrecv_ts.Text = dr.Item("receive_path").ToString
                txt_audilog_ts.Text = dr.Item("auditlog_path").ToString
                txt_pathprogram_ts.Text = dr.Item("send_receive_xml").ToString
                txt_pathErrschema_ts.Text = dr.Item("path_receive_text_file").ToString
                txt_tax_ts.Text = dr.Item("Company_tax_id").ToString

                ' Marks TRADESIAM as the default gateway and clears the CAT and NETBAY boxes.
                If dr.Item("flag_default").ToString = "1" Then
                    chkCAT.Checked = False
                    chkNB.Checked = False
                    chkTS.Checked = True
                End If

                If dr.Item("AudiFg").ToString = "D" Then
                    rbAudiDB_ts.Checked = True
                    rbAudiFile_ts.Checked = False
                    txServer_ts.Enabled = True
                    txDB_ts.Enabled = True
                    txPort_ts.Enabled = True
                    txUser_ts.Enabled = True
                    txPass_ts.Enabled = True
                    txt_audilog_ts.Enabled = False
                ElseIf dr.Item("AudiFg").ToString = "F" Or dr.Item("AudiFg").ToString = "" Then
                    rbAudiDB_ts.Checked = False
                    rbAudiFile_ts.Checked = True
                    txServer_ts.Enabled = False
                    txDB_ts.Enabled = False
                    txPort_ts.Enabled = False
                    txUser_ts.Enabled = False
                    txPass_ts.Enabled = False
                    txt_audilog_ts.Enabled = True
                End If

                txServer_ts.Text = dr.Item("AudiServer").ToString
                txDB_ts.Text = dr.Item("AudiDB").ToString
                txPort_ts.Text = dr.Item("AudiPort").ToString
                txUser_ts.Text = dr.Item("AudiUser").ToString
                txPass_ts.Text = dr.Item("AudiPass").ToString

            End If
        Next
        Finally
            ' Runs whether the loop finished or threw, so the first connection is closed before
            ' the grid phase opens its own.
            Conn.CloseConnection(SqlConn)
        End Try

        'ตั้งค่า DG datagrid ของ Cat	
        Try
            ' All three grids share one Try and one Catch. A failure at any step stops the
            ' grids after it from being filled and shows the error message.
            SqlConn = Conn.OpenConnection("")
            ' Only rows with active_status Y are loaded. The column order here fixes the indexes
            ' used by the layout block below.
            Dim strsql As String = _
             "Select seq_no, doc_code, doc_name, prefix, running, doc_type, " & _
        "active_status from running_cat where active_status = 'Y'"
            ' The adapter is kept in a form field, so it stays reachable after this method
            ' returns.
            sSQLda = Conn.SelectDataAdapter(strsql, "tblRunningCAT", SqlConn)
            ' Fill adds tblRunningCAT to the DataSet that already holds tblconfig, rather than
            ' creating a new one.
            sSQLda.Fill(sSQLrec, "tblRunningCAT")

            With DG_Detail
                .DataSource = sSQLrec.Tables("tblRunningCAT")
            End With
            Conn.CloseConnection(SqlConn)
            ' Grid columns exist only after DataSource is set, so layout follows binding. Index 0
            ' seq_no, 5 doc_type and 6 active_status are hidden; 1 doc_code and 2 doc_name get
            ' 200, 3 prefix and 4 running get 80.
            With DG_Detail
                .Columns(0).Visible = False
                .Columns(1).Width = 200
                .Columns(2).Width = 200
                .Columns(3).Width = 80
                .Columns(4).Width = 80
                .Columns(5).Visible = False
                .Columns(6).Visible = False
            End With

            'ตั้งค่า DG datagrid ของ Netbay	
            SqlConn = Conn.OpenConnection("")
            ' The third column is mailbox here instead of prefix, so the same index-based layout
            ' sizes mailbox at 80.
            Dim strsql_nb As String = _
                "Select seq_no, doc_code, doc_name, mailbox, running, doc_type, " & _
        "active_status from running_nb where active_status = 'Y'"
            sSQLda_nb = Conn.SelectDataAdapter(strsql_nb, "tblRunningNB", SqlConn)
            sSQLda_nb.Fill(sSQLrec_nb, "tblRunningNB")
            With DG_Detail_nb
                .DataSource = sSQLrec_nb.Tables("tblRunningNB")
            End With
            Conn.CloseConnection(SqlConn)
            With DG_Detail_nb
                .Columns(0).Visible = False
                .Columns(1).Width = 200
                .Columns(2).Width = 200
                .Columns(3).Width = 80
                .Columns(4).Width = 80
                .Columns(5).Visible = False
                .Columns(6).Visible = False
            End With

            'ตั้งค่า DG datagrid ของ Tradesiam	
            SqlConn = Conn.OpenConnection("")
            ' Same query shape as the NETBAY grid, read from running_ts into its own DataSet and
            ' adapter.
            Dim strsql_ts As String = _
                  "Select seq_no, doc_code, doc_name, mailbox, running, doc_type, " & _
        "active_status from running_ts where active_status = 'Y'"
            sSQLda_ts = Conn.SelectDataAdapter(strsql_ts, "tblRunningTS", SqlConn)
            sSQLda_ts.Fill(sSQLrec_ts, "tblRunningTS")
            With DG_Detail_ts
                .DataSource = sSQLrec_ts.Tables("tblRunningTS")
            End With
            Conn.CloseConnection(SqlConn)
            With DG_Detail_ts
                .Columns(0).Visible = False
                .Columns(1).Width = 200
                .Columns(2).Width = 200
                .Columns(3).Width = 80
                .Columns(4).Width = 80
                .Columns(5).Visible = False
                .Columns(6).Visible = False
            End With
        Catch ex As Exception
            ' Closes the connection of whichever grid step failed. The grids filled before the
            ' failure keep their data.
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try
    End Sub
    'ตั้งค่า dropdown ทั๊วไป
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
            ByVal display_name As String, ByVal value_name As String)
        ' Generic combo binder. It returns True after binding and False after showing the error,
        ' and binds nothing on failure.
        Try
            SqlConn = Conn.OpenConnection("")
            ' A DataSet of its own: sSQLrec holds the CAT grid's table, which btn_save writes back.
            Dim ds_list As DataSet = Conn.SelectDataset(str_sql, table_name, SqlConn)
            ' DataSource is set before DisplayMember and ValueMember, so the members name columns
            ' of the bound table.
            With cb_name
                .DataSource = ds_list.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
            End With
            Conn.CloseConnection(SqlConn)
            Return True
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
            Return False
        End Try
    End Function
    'ตั้งค่า dropdown ทั๊วไป2
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
            ByVal display_name As String, ByVal value_name As String, ByVal txt_name As TextBox)
        ' Unlike Set_Dropdown, this binds no list. It copies one row's display and value columns
        ' into the combo text and a textbox.
        Dim dt_Table As New DataTable
        Dim dr_data As DataRow
        Try
            SqlConn = Conn.OpenConnection("")
            ' The result is stored in the shared sSQLrec field, replacing the DataSet it held
            ' before.
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            dt_Table = sSQLrec.Tables(table_name)
            ' With several rows, the last row's values end up on screen. With none, both controls
            ' keep their text.
            For Each dr_data In dt_Table.Rows
                cb_name.Text = dr_data.Item(display_name).ToString
                txt_name.Text = dr_data.Item(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Errors are swallowed without a message, and the function returns Nothing in every
            ' case.
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    'Setting Combobox
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)

        ' Keys below Space are control keys, for example Enter (13) or Escape (27). They call
        ' DropList with False; any other key calls it with True, but only while the list is
        ' closed.
        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            ElseIf .DroppedDown = False Then
                DropList(cbo, True)
            End If
        End With

    End Function

    ''' <summary>
    ''' The browse buttons share the FBDFile dialog and fill only CAT tab fields. Cancel leaves the
    ''' text unchanged.
    ''' </summary>
    Private Sub btn_pathsend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathsend.Click
        If Me.FBDFile.ShowDialog() = DialogResult.OK Then
            ' A trailing backslash is appended so the path ends in a separator, e.g. C:\Data
            ' becomes C:\Data\. A drive root such as C:\ gets a second backslash.
            Me.txt_pathsend.Text = Me.FBDFile.SelectedPath & "\"
        End If
    End Sub

    Private Sub btn_pathrecv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathrecv.Click
        If Me.FBDFile.ShowDialog() = DialogResult.OK Then
            Me.txt_pathrecv.Text = Me.FBDFile.SelectedPath & "\"
        End If
    End Sub

    Private Sub btn_audilog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_audilog.Click
        If Me.FBDFile.ShowDialog() = DialogResult.OK Then
            Me.txt_audilog.Text = Me.FBDFile.SelectedPath & "\"
        End If
    End Sub

    Private Sub btn_pathprogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathprogram.Click
        If Me.FBDFile.ShowDialog() = DialogResult.OK Then
            Me.txt_pathprogram.Text = Me.FBDFile.SelectedPath & "\"
        End If
    End Sub

    Private Sub btn_pathErrschema_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathErrschema.Click
        If Me.FBDFile.ShowDialog() = DialogResult.OK Then
            Me.txt_pathErrschema.Text = Me.FBDFile.SelectedPath & "\"
        End If
    End Sub

    Private Sub Profileconfig_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Runs before the data load, so it acts on controls that have not been filled yet.
        FocusOnDropDown(Me)
        ' Errors raised in the first phase of Set_DataGrid2 surface here, because that phase has
        ' no Catch.
        Call Set_DataGrid2()
    End Sub

    Private Sub btn_del_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del.Click
        ' Skips the case of no current row and the placeholder new row, which has no data row to
        ' delete.
        If DG_Detail.CurrentRow IsNot Nothing AndAlso Not DG_Detail.CurrentRow.IsNewRow Then
            ' Deleting through the DataRowView marks the bound tblRunningCAT row as deleted, or
            ' removes it outright if it was newly added. The grid hides it, and the database is
            ' not touched here.
            CType(DG_Detail.CurrentRow.DataBoundItem, DataRowView).Delete()
        End If
    End Sub
    
End Class
