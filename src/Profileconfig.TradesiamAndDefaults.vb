' Saves the profile form's gateway settings to SQL tables and marks one gateway as the default.
' The three sets of controls (no suffix, _nb and _ts) belong to the CAT, NETBAY and TRADESIAM
' gateways. Every statement is built as text, with user values passed through QuoteSql, and run
' through Conn on the shared SqlConn field. The TradeSiam save writes backup_gateway and profile,
' fills in document defaults in its running-number grid, and saves that grid through sSQLda_ts.
' Each default button rewrites xml_doc_path, profile and the active reference_no rows, then sets
' flag_default. Both paths then clear sSQLrec, sSQLrec_ts and sSQLrec_nb and reload through
' Set_DataGrid2.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Imports System.Data
Imports CrystalDecisions.CrystalReports.Engine

Partial Public Class Profileconfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Turns any value into text and doubles each single quote, so it can sit inside a '...' SQL
    ''' literal. For example, O'Neil becomes O''Neil. Convert.ToString gives an empty string for
    ''' Nothing, so an empty literal is written. AudiFg is never passed through here because it can
    ''' only be "D", "F" or "".
    ''' </summary>
    Private Function QuoteSql(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Saves the TradeSiam tab in a fixed order: the backup_gateway row, then xml_doc_path if chkTS
    ''' is ticked, then profile, then the running-number grid. If the backup_gateway or profile
    ''' write reports failure, the method stops and later steps are skipped. At the end it reloads
    ''' the form and, if chkTS is ticked, also makes TRADESIAM the default gateway.
    ''' </summary>
    Private Sub btn_save_ts_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btn_save_ts.Click
        Dim SqlCmd As SqlClient.SqlCommandBuilder
        Dim i As Integer
        Dim xmluser, userapp_xml As String
        Dim Flag As Boolean
        Dim AudiFg, AudiServer, AudiDB, AudiPort, AudiUser, AudiPass, tax_no As String
        Dim Result As String = ""
        Dim Result_ As String = ""

        Dim SqlString_ As String
        Dim pathsend, pathrev, auditlogpath_backup, pathname, pathtso, pathtso_Err As String

        pathrev = ""
        auditlogpath_backup = ""
        pathtso = ""
        tax_no = ""
        pathtso_Err = ""
        xmluser = ""
        AudiFg = ""
        AudiServer = ""
        AudiDB = ""
        AudiPort = ""
        AudiUser = ""
        AudiPass = ""

        pathsend = ""
        pathrev = ""
        auditlogpath_backup = ""
        pathname = ""
        pathtso = ""
        ' Reads every input into locals first, so the insert and update statements below use the
        ' same values.
        xmluser = txt_userid_ts.Text
        userapp_xml = txt_userid_ts_app.Text
        tax_no = txt_tax_ts.Text
        pathsend = txt_pathsend_ts.Text
        pathrev = txt_pathrecv_ts.Text
        auditlogpath_backup = txt_audilog_ts.Text
        pathname = txt_pathprogram_ts.Text
        pathtso_Err = txt_pathErrschema_ts.Text
        ' AudiFg is "D" for database auditing and "F" for file auditing. It stays empty if neither
        ' radio button is checked, and the empty value is stored as it is.
        If rbAudiDB_ts.Checked = True Then
            AudiFg = "D"
        ElseIf rbAudiFile_ts.Checked Then
            AudiFg = "F"
        End If
        AudiServer = txServer_ts.Text
        AudiDB = txDB_ts.Text
        AudiPort = txPort_ts.Text
        AudiUser = txUser_ts.Text
        AudiPass = txPass_ts.Text
        ' Checks for an existing TRADESIAM row. The row count in i decides between the update and
        ' the insert below.
        SqlString_ = "select * from backup_gateway Where gateway = 'TRADESIAM'"

        i = Conn.SelectData(SqlString_, "backup_gateway", SqlConn)
        ' A TRADESIAM row exists, so its columns are overwritten. The WHERE clause limits the
        ' update to that gateway's rows.
        If i > 0 Then
            SqlString_ = "Update backup_gateway set sent_path = '" & QuoteSql(pathsend) & "' ,receive_path = '" & QuoteSql(pathrev) & "' ,auditlog_path = '" & QuoteSql(auditlogpath_backup) & "' ,send_receive_xml = '" & QuoteSql(pathname) & "' ,path_receive_text_file = '" & QuoteSql(pathtso_Err) & "',xml_user_id_appli = '" & QuoteSql(userapp_xml) & "'" & _
                          ",Company_tax_id = '" & QuoteSql(tax_no) & "',shipagent_code = '" & QuoteSql(txShipCode_ts.Text) & "',xml_userid = '" & QuoteSql(xmluser) & "',AudiFg = '" & AudiFg & "',AudiServer = '" & QuoteSql(AudiServer) & "',AudiDB = '" & QuoteSql(AudiDB) & "',AudiPort = '" & QuoteSql(AudiPort) & "',AudiUser = '" & QuoteSql(AudiUser) & "',AudiPass = '" & QuoteSql(AudiPass) & "'"
            SqlString_ = SqlString_ & " Where gateway = 'TRADESIAM'"

        Else
            ' No TRADESIAM row exists, so all backup_gateway rows are counted and the new Seq is
            ' that count plus one. For example, with 3 rows the new Seq is 4. Seq comes from the
            ' row count, not from the highest Seq value already stored.
            SqlString_ = "select * from backup_gateway "

            i = Conn.SelectData(SqlString_, "backup_gateway", SqlConn)
            i = i + 1
            SqlString_ = "Insert INTO backup_gateway(Seq,sent_path,receive_path,auditlog_path,send_receive_xml,path_receive_text_file,gateway,Company_tax_id,shipagent_code,xml_userid,AudiFg,AudiServer,AudiDB,AudiPort,AudiUser,AudiPass,xml_user_id_appli)" & _
                             "Values(" & i & ",'" & QuoteSql(pathsend) & "','" & QuoteSql(pathrev) & "','" & QuoteSql(auditlogpath_backup) & "','" & QuoteSql(pathname) & "','" & QuoteSql(pathtso_Err) & "','TRADESIAM','" & QuoteSql(tax_no) & "','" & QuoteSql(txShipCode_ts.Text) & "','" & QuoteSql(xmluser) & "','" & AudiFg & "','" & QuoteSql(AudiServer) & "','" & QuoteSql(AudiDB) & "','" & QuoteSql(AudiPort) & "','" & QuoteSql(AudiUser) & "','" & QuoteSql(AudiPass) & "','" & QuoteSql(userapp_xml) & "')"

        End If

        ' Opens a fresh connection for the write. If the write reports failure, the connection is
        ' closed and the method returns before xml_doc_path, profile or the grid are touched.
        SqlConn = Conn.OpenConnection("")
        Flag = Conn.Update_Insert_Delete_Data(SqlString_, SqlConn)
        If Flag = False Then
            Conn.CloseConnection(SqlConn)
            MsgBox("Update Failed", , )
            Exit Sub
        End If


        ' When chkTS is ticked, the same paths and audit settings are copied into xml_doc_path.
        ' The statement has no WHERE clause, so every row is updated, and its result is not
        ' checked.
        If chkTS.Checked = True Then
            SqlString_ = "Update xml_doc_path Set  sent_path = '" & QuoteSql(pathsend) & "', receive_path = '" & QuoteSql(pathrev) & "', send_received_xml = '" & QuoteSql(pathname) & "', path_receive_text_file = '" & QuoteSql(pathtso_Err) & "', auditlog_path = '" & QuoteSql(auditlogpath_backup) & "',AudiFg = '" & AudiFg & "',AudiServer = '" & QuoteSql(AudiServer) & "',AudiDB = '" & QuoteSql(AudiDB) & "',AudiPort = '" & QuoteSql(AudiPort) & "',AudiUser = '" & QuoteSql(AudiUser) & "',AudiPass = '" & QuoteSql(AudiPass) & "'"
            Conn.Update_Insert_Delete_Data(SqlString_, SqlConn)
        End If

        ' Stores the XML file names and the ship agent address in profile. There is no WHERE
        ' clause, so every profile row gets these values.
        SqlString_ = "Update profile set cusrep_xml_file = '" & QuoteSql(txCUSREP.Text) & "' ,baplie_xml_file = '" & QuoteSql(txCLIS.Text) & "' ,mman_xml_file = '" & QuoteSql(txSAOMAN.Text) & "'"
        SqlString_ = SqlString_ & ",hman_xml_file = '" & QuoteSql(txMMAN.Text) & "' ,cancel_xml_file = '" & QuoteSql(txCANMAN.Text) & "' ,shipagent_address = '" & QuoteSql(txt_address_ts.Text) & "',rmman_xml_file = '" & QuoteSql(txRMMAN.Text) & "',tship_xml_file = '" & QuoteSql(txTSHIP.Text) & "',tgds_xml_file = '" & QuoteSql(txTGDS.Text) & "'"

        ' Runs on its own connection and closes it straight away. If the write reports failure,
        ' the grid changes below are not saved.
        SqlConn = Conn.OpenConnection("")
        Flag = Conn.Update_Insert_Delete_Data(SqlString_, SqlConn)
        Conn.CloseConnection(SqlConn)
        If Flag = False Then
            MsgBox("Update Failed", , )
            Exit Sub
        End If
        'ref_no
        SqlCmd = New SqlClient.SqlCommandBuilder(sSQLda_ts)

        ' The SqlCommandBuilder created above is attached to sSQLda_ts, so its Update call can
        ' generate commands. GetChanges only tests whether the grid has pending edits; Update
        ' below is given the whole table, not this copy.
        changes = sSQLrec_ts.GetChanges()

        If changes IsNot Nothing Then

            ' Goes through every grid row, including the last one. The existing check skips rows
            ' that have no doc code.
            For i = 0 To DG_Detail_ts.RowCount - 1 Step 1

                ' Rows with no doc code in column 1, and the grid's own new row, get no defaults and
                ' keep their values as they are.
                If IsDBNull(DG_Detail_ts.Rows(i).Cells(1).Value) OrElse DG_Detail_ts.Rows(i).Cells(1).Value = Nothing Then Continue For
                ' An empty seq_no in column 0 defaults to "1".
                If IsDBNull(DG_Detail_ts.Rows(i).Cells(0).Value) Then
                    DG_Detail_ts.Rows(i).Cells(0).Value = "1"
                End If
                ' When column 5 (doc type) is empty, it is filled from the trimmed doc code. For
                ' example, " MMAN " becomes "MBL" and "TGDS" becomes "TCN". Codes not in this list
                ' leave column 5 empty.
                If IsDBNull(DG_Detail_ts.Rows(i).Cells(5).Value) Then
                    If Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "CUSREP" Then
                        DG_Detail_ts.Rows(i).Cells(5).Value = "VSL"
                    ElseIf Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "SAOPER" Then
                        DG_Detail_ts.Rows(i).Cells(5).Value = "CTL"
                    ElseIf Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "MMAN" Then
                        DG_Detail_ts.Rows(i).Cells(5).Value = "MBL"
                    ElseIf Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "CLIS" Then
                        DG_Detail_ts.Rows(i).Cells(5).Value = "CLS"
                    ElseIf Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "CANCEL" Then
                        DG_Detail_ts.Rows(i).Cells(5).Value = "CCL"
                    ElseIf Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "RMMAN" Then
                        DG_Detail_ts.Rows(i).Cells(5).Value = "RMM"
                    ElseIf Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "TSHIP" Then
                        DG_Detail_ts.Rows(i).Cells(5).Value = "TSH"
                    ElseIf Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "TGDS" Then
                        DG_Detail_ts.Rows(i).Cells(5).Value = "TCN"
                    End If
                End If
                ' Every row that has a doc code is set to active ("Y" in column 6), even if it was
                ' inactive before.
                DG_Detail_ts.Rows(i).Cells(6).Value = "Y"
            Next
            ' Writes the inserts, updates and deletes for tblRunningTS using the commands
            ' generated by the builder.
            sSQLda_ts.Update(sSQLrec_ts.Tables("tblRunningTS"))


            Result_ = ""
            Dim _Result As String = ""
            For i = 0 To DG_Detail_ts.RowCount - 1

            Next
        End If
        ' This message is shown whether or not the grid had any changes.
        MsgBox("Update Success", , )
        ' All three tabs' datasets are cleared before Set_DataGrid2 refills them, so the grids
        ' show what the database now holds.
        sSQLrec.Clear()
        sSQLrec_ts.Clear()
        sSQLrec_nb.Clear()

        Call Set_DataGrid2()
        ' Re-applies the _ts values through btTS_Click. That rewrites xml_doc_path, profile and
        ' reference_no again and makes TRADESIAM the default gateway.
        If chkTS.Checked = True Then
            Call btTS_Click(sender, e)
        End If
    End Sub
    ''' <summary>
    ''' Re-runs the query on every drop-down, so ship agents added since the last open appear. The
    ''' list is ordered by code, and the name and code columns go to Set_Dropdown.
    ''' </summary>
    Private Sub cbCompany_nb_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCompany_nb.DropDown
        Dim sqltext As String
        sqltext = " Select shipagent_code,shipagent_name from shipagent order by shipagent_code"
        Call Set_Dropdown(sqltext, "tblshipagent", cbCompany_nb, "shipagent_name", "shipagent_code")

    End Sub
    ''' <summary>
    ''' Same as the NETBAY list, filling cbCompany_ts from the same query.
    ''' </summary>
    Private Sub cbCompany_ts_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCompany_ts.DropDown
        Dim sqltext As String
        sqltext = " Select shipagent_code,shipagent_name from shipagent order by shipagent_code"
        Call Set_Dropdown(sqltext, "tblshipagent", cbCompany_ts, "shipagent_name", "shipagent_code")

    End Sub
    ''' <summary>
    ''' Looks up the tax id of the ship agent just chosen and copies it and the code into the NETBAY
    ''' text boxes.
    ''' </summary>
    Private Sub cbCompany_nb_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As EventArgs) Handles cbCompany_nb.SelectionChangeCommitted
        Dim ds_check As New DataSet
        Dim dt_check As New DataTable
        Dim dr As DataRow
        Dim sqls As String
        SqlConn = Conn.OpenConnection("")
        sqls = "Select company_tax_id from shipagent where shipagent_code = '" & QuoteSql(cbCompany_nb.SelectedValue) & "'"
        ds_check = Conn.SelectDataset(sqls, "company_tax_id", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt_check = ds_check.Tables("company_tax_id")

        ' If no row matches, both text boxes keep their old values. If several rows match, the
        ' last one wins.
        For Each dr In dt_check.Rows
            txt_tax_nb.Text = dr.Item("company_tax_id").ToString
            txShipCode_nb.Text = cbCompany_nb.SelectedValue
        Next
    End Sub
    ''' <summary>
    ''' Same lookup for the TradeSiam tab, writing to txt_tax_ts and txShipCode_ts.
    ''' </summary>
    Private Sub cbCompany_ts_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As EventArgs) Handles cbCompany_ts.SelectionChangeCommitted
        Dim ds_check As New DataSet
        Dim dt_check As New DataTable
        Dim dr As DataRow
        Dim sqls As String
        SqlConn = Conn.OpenConnection("")
        sqls = "Select company_tax_id from shipagent where shipagent_code = '" & QuoteSql(cbCompany_ts.SelectedValue) & "'"
        ds_check = Conn.SelectDataset(sqls, "company_tax_id", SqlConn)
        Conn.CloseConnection(SqlConn)
        dt_check = ds_check.Tables("company_tax_id")

        ' If no row matches, the text boxes are left unchanged. If several rows match, the last
        ' one is kept.
        For Each dr In dt_check.Rows
            txt_tax_ts.Text = dr.Item("company_tax_id").ToString
            txShipCode_ts.Text = cbCompany_ts.SelectedValue
        Next
    End Sub

    ''' <summary>
    ''' Makes CAT the default gateway using the unsuffixed controls. Each write's result is ignored,
    ''' except that a reference number is only re-inserted after its delete succeeds. All writes
    ''' share the connection opened here with StrConn.
    ''' </summary>
    Private Sub btCAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCAT.Click

        Dim Result As String = ""
        Dim AudiFg As String = ""
        Dim AudiServer As String = ""
        Dim AudiDB As String = ""
        Dim AudiPort As String = ""
        Dim AudiUser As String = ""
        Dim AudiPass As String = ""
        Dim Flag As Boolean = False
        SqlConn = Conn.OpenConnection(StrConn)

        ' AudiFg is "D", "F" or empty, chosen the same way as in the TradeSiam save.
        If rbAudiDB.Checked = True Then
            AudiFg = "D"
        ElseIf rbAudiFile.Checked Then
            AudiFg = "F"
        End If
        AudiServer = txServer.Text
        AudiDB = txDB.Text
        AudiPort = txPort.Text
        AudiUser = txUser.Text
        AudiPass = txPass.Text
        'Update Connection และ MasterDB 
        Result = "Update xml_doc_path Set  sent_path = '" & QuoteSql(txt_pathsend.Text) & "', receive_path = '" & QuoteSql(txt_pathrecv.Text) & "', send_received_xml = '" & QuoteSql(txt_pathprogram.Text) & "', path_receive_text_file = '" & QuoteSql(txt_pathErrschema.Text) & "', auditlog_path = '" & QuoteSql(txt_audilog.Text) & "',AudiFg = '" & AudiFg & "',AudiServer = '" & QuoteSql(AudiServer) & "',AudiDB = '" & QuoteSql(AudiDB) & "',AudiPort = '" & QuoteSql(AudiPort) & "',AudiUser = '" & QuoteSql(AudiUser) & "',AudiPass = '" & QuoteSql(AudiPass) & "'"

        ' Updates every xml_doc_path row, because there is no WHERE clause, with this tab's paths
        ' and audit settings.
        Conn.Update_Insert_Delete_Data(Result, SqlConn)

        ' Both tax_registration_no and xml_user_id are taken from txt_userid. company_tax_no comes
        ' from txt_tax.
        Result = "Update profile Set shipagent_code = '" & QuoteSql(txShipCode.Text) & "', tax_registration_no = '" & QuoteSql(txt_userid.Text) & "', xml_user_id = '" & QuoteSql(txt_userid.Text) & "', company_tax_no = '" & QuoteSql(txt_tax.Text) & "', xml_user_id_appli = '" & QuoteSql(txt_userid_app.Text) & "'"
        Conn.Update_Insert_Delete_Data(Result, SqlConn)
        'ref_no
        For i = 0 To DG_Detail.RowCount - 2 Step 1
            ' The loop stops at RowCount - 2, which leaves out the grid's last row. Each row's
            ' active reference_no entry for its doc code is deleted before it is inserted again.
            Result = "Delete From reference_no where active_status = 'Y' and doc_code = '" & QuoteSql(DG_Detail.Rows(i).Cells(1).Value.ToString) & "'"
            Flag = Conn.Update_Insert_Delete_Data(Result, SqlConn)

            ' Re-inserts only when the delete reports True. Columns map as 0 to seq_no, 1 to
            ' doc_code, 2 to doc_name, 3 to prefix, 4 to running and 5 to doc_type. seq_no and
            ' running are written without quotes, so those cells must hold numeric text.
            If Flag = True Then
                Result = "Insert Into reference_no (seq_no, doc_code, prefix, running, active_status, doc_name, doc_type)"
                Result = Result & "values(" & DG_Detail.Rows(i).Cells(0).Value.ToString & ",'" & QuoteSql(DG_Detail.Rows(i).Cells(1).Value.ToString) & "','" & QuoteSql(DG_Detail.Rows(i).Cells(3).Value.ToString) & "'," & DG_Detail.Rows(i).Cells(4).Value.ToString & ",'Y', '" & QuoteSql(DG_Detail.Rows(i).Cells(2).Value.ToString) & "', '" & QuoteSql(DG_Detail.Rows(i).Cells(5).Value.ToString) & "')"
                Flag = Conn.Update_Insert_Delete_Data(Result, SqlConn)

            End If

        Next

        ' First clears flag_default on every gateway, then sets it on CAT alone. Doing it in this
        ' order leaves exactly the CAT rows flagged '1'.
        Result = "Update backup_gateway Set  flag_default = '0'"
        Conn.Update_Insert_Delete_Data(Result, SqlConn)
        Result = "Update backup_gateway Set  flag_default = '1' where gateway = 'CAT'"
        Conn.Update_Insert_Delete_Data(Result, SqlConn)
        Conn.CloseConnection(SqlConn)

        ' Clears all three datasets and reloads the grids so they show the rows just written.
        sSQLrec.Clear()
        sSQLrec_ts.Clear()
        sSQLrec_nb.Clear()
        Call Set_DataGrid2()
    End Sub


    ''' <summary>
    ''' Same steps as the CAT default, but reads the _nb controls and DG_Detail_nb and flags NETBAY
    ''' as the default gateway.
    ''' </summary>
    Private Sub btNB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNB.Click


        Dim Result As String = ""
        Dim AudiFg As String = ""
        Dim AudiServer As String = ""
        Dim AudiDB As String = ""
        Dim AudiPort As String = ""
        Dim AudiUser As String = ""
        Dim AudiPass As String = ""
        Dim Flag As Boolean = False
        SqlConn = Conn.OpenConnection(StrConn)

        If rbAudiDB_nb.Checked = True Then
            AudiFg = "D"
        ElseIf rbAudiFile_nb.Checked Then
            AudiFg = "F"
        End If
        AudiServer = txServer_nb.Text
        AudiDB = txDB_nb.Text
        AudiPort = txPort_nb.Text
        AudiUser = txUser_nb.Text
        AudiPass = txPass_nb.Text
        'Update Connection และ MasterDB 
        Result = "Update xml_doc_path Set  sent_path = '" & QuoteSql(txt_pathsend_nb.Text) & "', receive_path = '" & QuoteSql(txt_pathrecv_nb.Text) & "', send_received_xml = '" & QuoteSql(txt_pathprogram_nb.Text) & "', path_receive_text_file = '" & QuoteSql(txt_pathErrschema_nb.Text) & "', auditlog_path = '" & QuoteSql(txt_audilog_nb.Text) & "',AudiFg = '" & AudiFg & "',AudiServer = '" & QuoteSql(AudiServer) & "',AudiDB = '" & QuoteSql(AudiDB) & "',AudiPort = '" & QuoteSql(AudiPort) & "',AudiUser = '" & QuoteSql(AudiUser) & "',AudiPass = '" & QuoteSql(AudiPass) & "'"

        Conn.Update_Insert_Delete_Data(Result, SqlConn)

        Result = "Update profile Set  shipagent_code = '" & QuoteSql(txShipCode_nb.Text) & "', tax_registration_no = '" & QuoteSql(txt_userid_nb.Text) & "', xml_user_id = '" & QuoteSql(txt_userid_nb.Text) & "', company_tax_no = '" & QuoteSql(txt_tax_nb.Text) & "', xml_user_id_appli = '" & QuoteSql(txt_userid_nb_app.Text) & "'"
        Conn.Update_Insert_Delete_Data(Result, SqlConn)
        'ref_no
        For i = 0 To DG_Detail_nb.RowCount - 2 Step 1
            ' The last grid row is not processed. Each doc code's active reference row is removed
            ' so it can be written again from the grid.
            Result = "Delete from reference_no where active_status = 'Y' and doc_code = '" & QuoteSql(DG_Detail_nb.Rows(i).Cells(1).Value.ToString) & "'"
            Flag = Conn.Update_Insert_Delete_Data(Result, SqlConn)

            ' Inserts only after a successful delete. The column mapping is the same as for the
            ' CAT grid.
            If Flag = True Then
                Result = "Insert Into reference_no (seq_no, doc_code, prefix, running, active_status, doc_name, doc_type)"
                Result = Result & "values(" & DG_Detail_nb.Rows(i).Cells(0).Value.ToString & ",'" & QuoteSql(DG_Detail_nb.Rows(i).Cells(1).Value.ToString) & "','" & QuoteSql(DG_Detail_nb.Rows(i).Cells(3).Value.ToString) & "'," & DG_Detail_nb.Rows(i).Cells(4).Value.ToString & ",'Y', '" & QuoteSql(DG_Detail_nb.Rows(i).Cells(2).Value.ToString) & "', '" & QuoteSql(DG_Detail_nb.Rows(i).Cells(5).Value.ToString) & "')"
                Flag = Conn.Update_Insert_Delete_Data(Result, SqlConn)

            End If

        Next

        ' Resets every gateway to '0' before flagging NETBAY, so only NETBAY rows end up as '1'.
        Result = "Update backup_gateway Set  flag_default = '0'"
        Conn.Update_Insert_Delete_Data(Result, SqlConn)
        Result = "Update backup_gateway Set  flag_default = '1' where gateway = 'NETBAY'"
        Conn.Update_Insert_Delete_Data(Result, SqlConn)
        Conn.CloseConnection(SqlConn)

        sSQLrec.Clear()
        sSQLrec_ts.Clear()
        sSQLrec_nb.Clear()
        Call Set_DataGrid2()
    End Sub


    ''' <summary>
    ''' Same steps using the _ts controls and DG_Detail_ts, flagging TRADESIAM as the default. It is
    ''' also called from btn_save_ts_Click when chkTS is ticked.
    ''' </summary>
    Private Sub btTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTS.Click

        Dim Result As String = ""
        Dim AudiFg As String = ""
        Dim AudiServer As String = ""
        Dim AudiDB As String = ""
        Dim AudiPort As String = ""
        Dim AudiUser As String = ""
        Dim AudiPass As String = ""
        Dim Flag As Boolean = False
        SqlConn = Conn.OpenConnection(StrConn)

        If rbAudiDB_ts.Checked = True Then
            AudiFg = "D"
        ElseIf rbAudiFile_ts.Checked Then
            AudiFg = "F"
        End If
        AudiServer = txServer_ts.Text
        AudiDB = txDB_ts.Text
        AudiPort = txPort_ts.Text
        AudiUser = txUser_ts.Text
        AudiPass = txPass_ts.Text
        'Update Connection และ MasterDB 
        Result = "Update xml_doc_path Set  sent_path = '" & QuoteSql(txt_pathsend_ts.Text) & "', receive_path = '" & QuoteSql(txt_pathrecv_ts.Text) & "', send_received_xml = '" & QuoteSql(txt_pathprogram_ts.Text) & "', path_receive_text_file = '" & QuoteSql(txt_pathErrschema_ts.Text) & "', auditlog_path = '" & QuoteSql(txt_audilog_ts.Text) & "',AudiFg = '" & AudiFg & "',AudiServer = '" & QuoteSql(AudiServer) & "',AudiDB = '" & QuoteSql(AudiDB) & "',AudiPort = '" & QuoteSql(AudiPort) & "',AudiUser = '" & QuoteSql(AudiUser) & "',AudiPass = '" & QuoteSql(AudiPass) & "'"

        Conn.Update_Insert_Delete_Data(Result, SqlConn)

        Result = "Update profile Set  shipagent_code = '" & QuoteSql(txShipCode_ts.Text) & "', tax_registration_no = '" & QuoteSql(txt_userid_ts.Text) & "', xml_user_id = '" & QuoteSql(txt_userid_ts.Text) & "', company_tax_no = '" & QuoteSql(txt_tax_ts.Text) & "', xml_user_id_appli = '" & QuoteSql(txt_userid_ts_app.Text) & "'"
        Conn.Update_Insert_Delete_Data(Result, SqlConn)
        'ref_no
        For i = 0 To DG_Detail_ts.RowCount - 2 Step 1
            ' Leaves out the last grid row and deletes each doc code's active reference row before
            ' re-inserting it below.
            Result = "Delete from reference_no where active_status = 'Y' and doc_code = '" & QuoteSql(DG_Detail_ts.Rows(i).Cells(1).Value.ToString) & "'"
            Flag = Conn.Update_Insert_Delete_Data(Result, SqlConn)

            If Flag = True Then
                Result = "Insert Into reference_no (seq_no, doc_code, prefix, running, active_status, doc_name, doc_type)"
                Result = Result & "values(" & DG_Detail_ts.Rows(i).Cells(0).Value.ToString & ",'" & QuoteSql(DG_Detail_ts.Rows(i).Cells(1).Value.ToString) & "','" & QuoteSql(DG_Detail_ts.Rows(i).Cells(3).Value.ToString) & "'," & DG_Detail_ts.Rows(i).Cells(4).Value.ToString & ",'Y', '" & QuoteSql(DG_Detail_ts.Rows(i).Cells(2).Value.ToString) & "', '" & QuoteSql(DG_Detail_ts.Rows(i).Cells(5).Value.ToString) & "')"
                Flag = Conn.Update_Insert_Delete_Data(Result, SqlConn)

            End If

        Next


        ' Clears every gateway's flag, then sets only TRADESIAM to '1'.
        Result = "Update backup_gateway Set  flag_default = '0'"
        Conn.Update_Insert_Delete_Data(Result, SqlConn)
        Result = "Update backup_gateway Set  flag_default = '1' where gateway = 'TRADESIAM'"
        Conn.Update_Insert_Delete_Data(Result, SqlConn)
        Conn.CloseConnection(SqlConn)

        sSQLrec.Clear()
        sSQLrec_ts.Clear()
        sSQLrec_nb.Clear()
        Call Set_DataGrid2()
    End Sub
    ''' <summary>
    ''' Choosing file auditing disables the TradeSiam database fields and enables the audit log
    ''' path. The handler does nothing when the button is unchecked.
    ''' </summary>
    Private Sub rbAudiFile_ts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAudiFile_ts.CheckedChanged
        If rbAudiFile_ts.Checked = True Then


            txServer_ts.Enabled = False
            txDB_ts.Enabled = False
            txPort_ts.Enabled = False
            txUser_ts.Enabled = False
            txPass_ts.Enabled = False
            txt_audilog_ts.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same switch for the NETBAY controls: file auditing enables only txt_audilog_nb.
    ''' </summary>
    Private Sub rbAudiFile_nb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAudiFile_nb.CheckedChanged
        If rbAudiFile_nb.Checked = True Then


            txServer_nb.Enabled = False
            txDB_nb.Enabled = False
            txPort_nb.Enabled = False
            txUser_nb.Enabled = False
            txPass_nb.Enabled = False
            txt_audilog_nb.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same switch for the CAT controls: file auditing enables only txt_audilog.
    ''' </summary>
    Private Sub rbAudiFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAudiFile.CheckedChanged
        If rbAudiFile.Checked = True Then


            txServer.Enabled = False
            txDB.Enabled = False
            txPort.Enabled = False
            txUser.Enabled = False
            txPass.Enabled = False
            txt_audilog.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Choosing database auditing enables the server, database, port, user and password fields and
    ''' disables the log path. This is the reverse of the file-audit handler.
    ''' </summary>
    Private Sub rbAudiDB_ts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAudiDB_ts.CheckedChanged
        If rbAudiDB_ts.Checked = True Then

            txServer_ts.Enabled = True
            txDB_ts.Enabled = True
            txPort_ts.Enabled = True
            txUser_ts.Enabled = True
            txPass_ts.Enabled = True
            txt_audilog_ts.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' NETBAY version of the database-audit switch.
    ''' </summary>
    Private Sub rbAudiDB_nb_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAudiDB_nb.CheckedChanged
        If rbAudiDB_nb.Checked = True Then

            txServer_nb.Enabled = True
            txDB_nb.Enabled = True
            txPort_nb.Enabled = True
            txUser_nb.Enabled = True
            txPass_nb.Enabled = True
            txt_audilog_nb.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' CAT version of the database-audit switch.
    ''' </summary>
    Private Sub rbAudiDB_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAudiDB.CheckedChanged
        If rbAudiDB.Checked = True Then

            txServer.Enabled = True
            txDB.Enabled = True
            txPort.Enabled = True
            txUser.Enabled = True
            txPass.Enabled = True
            txt_audilog.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' FBDFile is shared with btXML. The chosen folder is stored with a trailing backslash, so a
    ''' file name can be appended to it directly. If the dialog is cancelled, txEDI is left
    ''' unchanged.
    ''' </summary>
    Private Sub btEDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEDI.Click
        If FBDFile.ShowDialog = DialogResult.OK Then
            txEDI.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub

    ''' <summary>
    ''' Uses the same folder dialog as btEDI and stores the path with a trailing backslash in txXML.
    ''' </summary>
    Private Sub btXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btXML.Click
        If FBDFile.ShowDialog = DialogResult.OK Then
            txXML.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub

End Class
