' Saves the CAT and NETBAY gateway settings entered on this form to the database, and handles the
' form's folder-browse buttons, company lookup and row deletion. Each save handler escapes its
' text boxes, then writes the backup_gateway row for its gateway, either updating it or inserting
' it. If its check box is ticked, it copies the same paths to xml_doc_path. It then rewrites the
' profile file paths and pushes edits in its running-document grid through a data adapter. A
' failed backup_gateway or profile write ends the handler before the grid is written. Both save
' handlers share the Conn helper, the SqlConn field and the sSQLrec, sSQLrec_ts and sSQLrec_nb
' datasets, and clear all three datasets after a successful save.
Imports System.IO
Imports eman.CommonClass
Imports System.Data.SqlClient
Partial Public Class Profileconfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prepares a value for placement inside a single-quoted SQL literal by doubling each quote,
    ''' e.g. Pier 3's becomes Pier 3''s. Nothing and DBNull become an empty string, so callers can
    ''' pass grid values or SelectedValue without checking them first.
    ''' </summary>
    Private Shared Function EscapeSqlText(ByVal value As Object) As String
        If value Is Nothing OrElse IsDBNull(value) Then Return ""
        Return CStr(value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Saves the CAT gateway configuration. The steps are: backup_gateway update or insert, an
    ''' optional copy to xml_doc_path, output directory creation, the profile update, and finally
    ''' the tblRunningCAT grid through sSQLda.
    ''' </summary>
    Private Sub btn_save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save.Click
        Dim UserID As String = "", Uid_appli As String = "", sSQL As String = "", sSQL_1 As String
        Dim chk As Integer, j As Integer
        Dim path_send As String, path_receive As String, audilog As String, path_doc As String, path_error_code As String
        Dim audi_fg As String = "", sAudiServer As String = "", sAudiDB As String = "", sAudiPort As String = "", sAudiUser As String = "", sAudiPass As String = ""
        Dim TaxID As String, sResult As Boolean
        Dim sGW As String = "", sDBvalue As String
        Dim sSQL_2 As String, sSQL_3 As String, sDBvalue_app As String
        UserID = "" : Uid_appli = "" : sSQL = "" : TaxID = ""
        path_error_code = "" : path_doc = "" : path_receive = "" : path_send = "" : audilog = ""
        ' Every text value is escaped once here, so the statements below can concatenate these
        ' variables directly.
        UserID = EscapeSqlText(txt_userid.Text)
        Uid_appli = EscapeSqlText(txt_userid_app.Text)
        TaxID = EscapeSqlText(txt_tax.Text)
        path_send = EscapeSqlText(txt_pathsend.Text)
        path_receive = EscapeSqlText(txt_pathrecv.Text)
        audilog = EscapeSqlText(txt_audilog.Text)
        path_doc = EscapeSqlText(txt_pathprogram.Text)
        path_error_code = EscapeSqlText(txt_pathErrschema.Text)
        ' If neither radio button is checked, audi_fg stays empty and an empty AudiFg is written.
        If rbAudiDB.Checked Then : audi_fg = "D" : ElseIf rbAudiFile.Checked Then : audi_fg = "F" : End If
        sAudiServer = EscapeSqlText(txServer.Text) : sAudiDB = EscapeSqlText(txDB.Text) : sAudiPort = EscapeSqlText(txPort.Text) : sAudiUser = EscapeSqlText(txUser.Text) : sAudiPass = EscapeSqlText(txPass.Text)
        ''''''''''''''''''''''''save to DB'''''''''''''''''''''''''''
        sSQL_1 = "select * from backup_gateway Where gateway = '" & "CAT" & "'"
        ' The result is treated as the number of CAT rows: above zero means the existing row is
        ' updated, otherwise a new row is inserted.
        chk = Conn.SelectData(sSQL_1, "backup_gateway", SqlConn)
        If chk > 0 Then
            ' The UPDATE is assembled in three stages: path columns plus the application user id,
            ' then company and audit-server columns, then the WHERE clause that limits it to the
            ' CAT row.
            sDBvalue_app = "Update backup_gateway set sent_path = '" & path_send & "' ,receive_path = '" & path_receive & "' ,auditlog_path = '" & audilog & "' ,send_receive_xml = '" & path_doc & _
                            "' ,path_receive_text_file = '" & path_error_code & "',xml_user_id_appli = '" & Uid_appli & "'"
            sDBvalue = sDBvalue_app & ",Company_tax_id = '" & TaxID & "',shipagent_code = '" & EscapeSqlText(txShipCode.Text) & "',xml_userid = '" & UserID & _
                    "',AudiFg = '" & audi_fg & "',AudiServer = '" & sAudiServer & "',AudiDB = '" & sAudiDB & "',AudiPort = '" & sAudiPort & "',AudiUser = '" & sAudiUser & "',AudiPass = '" & sAudiPass & "'"
            sDBvalue = sDBvalue & " Where gateway = '" & "CAT" & "'"
        Else
            ' For the insert, Seq is one more than the number of rows already in backup_gateway,
            ' counting all gateways. For example, if only a NETBAY row exists, chk is 1 and the
            ' new CAT row gets Seq 2.
            sSQL_1 = "select * from backup_gateway "
            chk = Conn.SelectData(sSQL_1, "backup_gateway", SqlConn)
            chk = chk + 1
            ' The column list and the VALUES list must stay in the same order, seventeen entries
            ' each. Seq is the only unquoted value.
            sDBvalue = "Insert INTO backup_gateway(Seq,sent_path,receive_path,auditlog_path,send_receive_xml,path_receive_text_file,gateway,Company_tax_id,shipagent_code,xml_userid,AudiFg,AudiServer,AudiDB,AudiPort,AudiUser,AudiPass,xml_user_id_appli)Values(" & chk & ",'" & path_send & "','" & _
                path_receive & "','" & audilog & "','" & path_doc & "','" & path_error_code & "','" & "CAT" & "','" & TaxID & "','" & EscapeSqlText(txShipCode.Text) & "','" & UserID & "','" & audi_fg & "','" & sAudiServer & "','" & sAudiDB & "','" & sAudiPort & "','" & sAudiUser & "','" & sAudiPass & "','" & Uid_appli & "')"
        End If
        ' On failure the connection is closed and the handler exits, so xml_doc_path, profile and
        ' the grid are left untouched. On success the connection stays open for the xml_doc_path
        ' update.
        SqlConn = Conn.OpenConnection("")
        sResult = Conn.Update_Insert_Delete_Data(sDBvalue, SqlConn)
        If sResult = False Then
            Conn.CloseConnection(SqlConn)
            MsgBox("Update Failed", , )
            Exit Sub
        End If

        If chkCAT.Checked Then
            ' This UPDATE has no WHERE clause, so every row of xml_doc_path receives these paths
            ' and audit settings. The handler continues whatever the call returns.
            sSQL_2 = "Update xml_doc_path Set  sent_path = '" & path_send & "', receive_path = '" & path_receive & "', send_received_xml = '" & path_doc & "', path_receive_text_file = '" & path_error_code & "', auditlog_path = '" & audilog & "',AudiFg = '" & audi_fg & "',AudiServer = '" & sAudiServer & "',AudiDB = '" & sAudiDB & "',AudiPort = '" & sAudiPort & "',AudiUser = '" & sAudiUser & "',AudiPass = '" & sAudiPass & "'"
            Conn.Update_Insert_Delete_Data(sSQL_2, SqlConn)
        End If

        ' Blank paths are skipped. A missing directory for the EDI or XML output path is created
        ' before the profile row points at it.
        If Trim(txEDI.Text) <> "" Then
            If System.IO.Directory.Exists(txEDI.Text) = False Then : MkDir(txEDI.Text) : End If
        End If
        If Trim(txXML.Text) <> "" Then
            If System.IO.Directory.Exists(txXML.Text) = False Then : MkDir(txXML.Text) : End If
        End If

        ' This UPDATE has no WHERE clause, so all profile rows receive these file paths. Only the
        ' CAT save writes pathXMLFile and pathEDIFile.
        sSQL_3 = "Update profile set cusrep_xml_file = '" & EscapeSqlText(txCUSREP.Text) & "' ,baplie_xml_file = '" & EscapeSqlText(txCLIS.Text) & "' ,mman_xml_file = '" & EscapeSqlText(txSAOMAN.Text) & "'" & ",hman_xml_file = '" & EscapeSqlText(txMMAN.Text) & "' ,cancel_xml_file = '" & EscapeSqlText(txCANMAN.Text) & "' ,shipagent_address = '" & EscapeSqlText(txt_address.Text) & "',pathXMLFile = '" & EscapeSqlText(txXML.Text) & "',pathEDIFile = '" & EscapeSqlText(txEDI.Text) & "',rmman_xml_file = '" & EscapeSqlText(txRMMAN.Text) & "'"

        ' A fresh connection is opened and closed around this single statement. When it fails, the
        ' backup_gateway write sent earlier stays in place and only the grid step is skipped.
        SqlConn = Conn.OpenConnection("")
        sResult = Conn.Update_Insert_Delete_Data(sSQL_3, SqlConn)
        Conn.CloseConnection(SqlConn)
        If sResult = False Then
            MsgBox("Update Failed", , )
            Exit Sub
        End If

        ' The command builder attaches to sSQLda so that the adapter's Update call below can
        ' generate its own insert, update and delete commands.
        Dim myCmdBuilder As SqlClient.SqlCommandBuilder = New SqlClient.SqlCommandBuilder(sSQLda)
        ' GetChanges returns Nothing when no row has been added, changed or deleted, and then the
        ' grid step is skipped entirely.
        changes = sSQLrec.GetChanges

        If Not changes Is Nothing Then
            For j = 0 To DG_Detail.RowCount - 1
                ' Compared with Nothing, an empty text cell also counts as blank here, so rows
                ' whose doc code is blank are not filled in.
                If IsDBNull(DG_Detail.Item(1, j).Value) OrElse DG_Detail.Item(1, j).Value = Nothing Then
                Else
                    ' Column 0 defaults to "1" when it is null.
                    If IsDBNull(DG_Detail.Item(0, j).Value) Then DG_Detail.Item(0, j).Value = "1"
                    ' A null column 5 is filled from the trimmed doc code in column 1. For
                    ' example, "MMAN " trims to MMAN and gets MBL. A code outside the eight listed
                    ' leaves column 5 null.
                    If IsDBNull(DG_Detail.Item(5, j).Value) Then
                        If Trim(DG_Detail.Item(1, j).Value) = "CUSREP" Then : DG_Detail.Item(5, j).Value = "VSL"
                        ElseIf Trim(DG_Detail.Item(1, j).Value) = "SAOPER" Then : DG_Detail.Item(5, j).Value = "CTL"
                        ElseIf Trim(DG_Detail.Item(1, j).Value) = "MMAN" Then : DG_Detail.Item(5, j).Value = "MBL"
                        ElseIf Trim(DG_Detail.Item(1, j).Value) = "CLIS" Then : DG_Detail.Item(5, j).Value = "CLS"
                        ElseIf Trim(DG_Detail.Item(1, j).Value) = "CANCEL" Then : DG_Detail.Item(5, j).Value = "CCL"
                        ElseIf Trim(DG_Detail.Item(1, j).Value) = "RMMAN" Then : DG_Detail.Item(5, j).Value = "RMM"
                        ElseIf Trim(DG_Detail.Item(1, j).Value) = "TSHIP" Then : DG_Detail.Item(5, j).Value = "TSH"
                        ElseIf Trim(DG_Detail.Item(1, j).Value) = "TGDS" Then : DG_Detail.Item(5, j).Value = "TCN"
                        End If
                    End If
                    ' Column 6 is set to "Y" on every row that has a doc code, whether or not it
                    ' was edited.
                    DG_Detail.Item(6, j).Value = "Y"
                End If
            Next
            ' Sends the table's pending inserts, edits and deletions to the database through the
            ' builder-generated commands.
            sSQLda.Update(sSQLrec.Tables("tblRunningCAT"))

            Dim fg1 As String = "", fg2 As String = ""
            For j = 0 To DG_Detail.RowCount - 1
            Next
        End If

        MsgBox("Update Success")
        ' All three datasets are cleared, including the TS and NETBAY ones, before the grids are
        ' rebuilt, so unsaved edits on the other tabs are dropped.
        sSQLrec.Clear() : sSQLrec_ts.Clear() : sSQLrec_nb.Clear()
        Set_DataGrid2()
        ' When chkCAT is ticked, the CAT button handler runs with the same sender and arguments
        ' after the save.
        If chkCAT.Checked Then btCAT_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The close buttons on each tab, this one included, close the whole form.
    ''' </summary>
    Private Sub btn_close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Each browse handler stores the chosen folder with a trailing backslash, so saved paths end
    ''' in a separator. Cancelling the dialog leaves the text box as it was.
    ''' </summary>
    Private Sub btCusrep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCusrep.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txCUSREP.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btSaoman_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSaoman.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txSAOMAN.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btMman_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btMman.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txMMAN.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btClis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClis.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txCLIS.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btCanman_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCanman.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txCANMAN.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btRMman_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRMman.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txRMMAN.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    ''' <summary>
    ''' The list is requeried on every drop-down, showing ship agent names with their codes as the
    ''' values, in code order.
    ''' </summary>
    Private Sub cbCompany_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCompany.DropDown
        Dim sSQL As String
        sSQL = " Select shipagent_code,shipagent_name from shipagent order by shipagent_code"
        Set_Dropdown(sSQL, "tblshipagent", cbCompany, "shipagent_name", "shipagent_code")
    End Sub
    ''' <summary>
    ''' Looks up the tax id for the selected ship agent code on its own short-lived connection. If
    ''' no row matches, the tax id and ship code boxes are left unchanged. If several rows match,
    ''' the last one wins.
    ''' </summary>
    Private Overloads Sub cbCompany_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCompany.SelectionChangeCommitted
        Dim objDS As DataSet = New DataSet, objDS_dropdowndata As DataTable = New DataTable, objDR As DataRow
        Dim sSQL As String
        SqlConn = Conn.OpenConnection("")
        sSQL = "Select company_tax_id from shipagent where shipagent_code = '" & EscapeSqlText(cbCompany.SelectedValue) & "'"
        objDS = Conn.SelectDataset(sSQL, "company_tax_id", SqlConn)
        Conn.CloseConnection(SqlConn)
        objDS_dropdowndata = objDS.Tables("company_tax_id")
        For Each objDR In objDS_dropdowndata.Rows
            txt_tax.Text = objDR("company_tax_id").ToString
            txShipCode.Text = cbCompany.SelectedValue
        Next
    End Sub
#Region "Netbay Event"

    Private Sub btn_close_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close_nb.Click
        Me.Close()
    End Sub
    Private Sub btn_close_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_close_ts.Click
        Me.Close()
    End Sub
    Private Sub btn_del_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del_nb.Click
        ' Deletes the current row from the grid's table only. Nothing is written to the database by
        ' this handler.
        CType(DG_Detail_nb.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub
    ''' <summary>
    ''' The grid needs a current row: DataBoundItem is read from CurrentRow without a check, and the
    ''' deleted row stays pending in its table until an adapter update writes it.
    ''' </summary>
    Private Sub btn_del_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_del_ts.Click
        CType(DG_Detail_ts.CurrentRow.DataBoundItem, DataRowView).Delete()
    End Sub
    Private Sub btn_pathsend_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathsend_nb.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathsend_nb.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btn_pathsend_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathsend_ts.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathsend_ts.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btn_pathrecv_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathrecv_nb.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathrecv_nb.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btn_pathrecv_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathrecv_ts.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathrecv_ts.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btn_audilog_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_audilog_nb.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_audilog_nb.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btn_audilog_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_audilog_ts.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_audilog_ts.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btn_pathprogram_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathprogram_nb.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathprogram_nb.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btn_pathprogram_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathprogram_ts.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathprogram_ts.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btn_pathErrschema_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathErrschema_nb.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathErrschema_nb.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    Private Sub btn_pathErrschema_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_pathErrschema_ts.Click
        If FBDFile.ShowDialog() = Windows.Forms.DialogResult.OK Then
            txt_pathErrschema_ts.Text = FBDFile.SelectedPath & "\"
        End If
    End Sub
    ''' <summary>
    ''' Saves the NETBAY configuration in the same order as the CAT save, but reads the _nb controls
    ''' and uses gateway NETBAY. It creates no directories, writes tship and tgds paths to profile
    ''' instead of the XML and EDI paths, and writes tblRunningNB through sSQLda_nb.
    ''' </summary>
    Private Sub btn_save_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save_nb.Click
        Dim UserID As String = "", Uid_appli As String = "", sSQL As String = "", sSQL_1 As String
        Dim chk As Integer, j As Integer
        Dim path_send As String, path_receive As String, audilog As String, path_doc As String, path_error_code As String
        Dim audi_fg As String = "", sAudiServer As String = "", sAudiDB As String = "", sAudiPort As String = "", sAudiUser As String = "", sAudiPass As String = ""
        Dim TaxID As String, sResult As Boolean
        Dim sGW As String = "", sDBvalue As String
        Dim sSQL_2 As String, sSQL_3 As String, sDBvalue_app As String
        UserID = "" : Uid_appli = "" : sSQL = "" : TaxID = ""
        path_error_code = "" : path_doc = "" : path_receive = "" : path_send = "" : audilog = ""
        UserID = EscapeSqlText(txt_userid_nb.Text)
        Uid_appli = EscapeSqlText(txt_userid_nb_app.Text)
        TaxID = EscapeSqlText(txt_tax_nb.Text)
        path_send = EscapeSqlText(txt_pathsend_nb.Text)
        path_receive = EscapeSqlText(txt_pathrecv_nb.Text)
        audilog = EscapeSqlText(txt_audilog_nb.Text)
        path_doc = EscapeSqlText(txt_pathprogram_nb.Text)
        path_error_code = EscapeSqlText(txt_pathErrschema_nb.Text)
        ' As in the CAT save, AudiFg is empty when neither radio button is checked.
        If rbAudiDB_nb.Checked Then : audi_fg = "D" : ElseIf rbAudiFile_nb.Checked Then : audi_fg = "F" : End If
        sAudiServer = EscapeSqlText(txServer_nb.Text) : sAudiDB = EscapeSqlText(txDB_nb.Text) : sAudiPort = EscapeSqlText(txPort_nb.Text) : sAudiUser = EscapeSqlText(txUser_nb.Text) : sAudiPass = EscapeSqlText(txPass_nb.Text)
        ''''''''''''''''''''''''save to DB'''''''''''''''''''''''''''
        sSQL_1 = "select * from backup_gateway Where gateway = '" & "NETBAY" & "'"
        ' A count above zero for NETBAY selects the update branch. Otherwise the insert branch
        ' runs, with Seq again set to the total row count plus one.
        chk = Conn.SelectData(sSQL_1, "backup_gateway", SqlConn)
        If chk > 0 Then
            sDBvalue_app = "Update backup_gateway set sent_path = '" & path_send & "' ,receive_path = '" & path_receive & "' ,auditlog_path = '" & audilog & "' ,send_receive_xml = '" & path_doc & _
                            "' ,path_receive_text_file = '" & path_error_code & "',xml_user_id_appli = '" & Uid_appli & "'"
            sDBvalue = sDBvalue_app & ",Company_tax_id = '" & TaxID & "',shipagent_code = '" & EscapeSqlText(txShipCode_nb.Text) & "',xml_userid = '" & UserID & _
                    "',AudiFg = '" & audi_fg & "',AudiServer = '" & sAudiServer & "',AudiDB = '" & sAudiDB & "',AudiPort = '" & sAudiPort & "',AudiUser = '" & sAudiUser & "',AudiPass = '" & sAudiPass & "'"
            sDBvalue = sDBvalue & " Where gateway = '" & "NETBAY" & "'"
        Else
            sSQL_1 = "select * from backup_gateway "
            chk = Conn.SelectData(sSQL_1, "backup_gateway", SqlConn)
            chk = chk + 1
            ' Column and value order matches the CAT insert, with NETBAY as the gateway value.
            sDBvalue = "Insert INTO backup_gateway(Seq,sent_path,receive_path,auditlog_path,send_receive_xml,path_receive_text_file,gateway,Company_tax_id,shipagent_code,xml_userid,AudiFg,AudiServer,AudiDB,AudiPort,AudiUser,AudiPass,xml_user_id_appli)Values(" & chk & ",'" & path_send & "','" & _
                path_receive & "','" & audilog & "','" & path_doc & "','" & path_error_code & "','" & "NETBAY" & "','" & TaxID & "','" & EscapeSqlText(txShipCode_nb.Text) & "','" & UserID & "','" & audi_fg & "','" & sAudiServer & "','" & sAudiDB & "','" & sAudiPort & "','" & sAudiUser & "','" & sAudiPass & "','" & Uid_appli & "')"
        End If
        ' A failure closes the connection and stops here. On success the open connection is reused
        ' by the xml_doc_path update.
        SqlConn = Conn.OpenConnection("")
        sResult = Conn.Update_Insert_Delete_Data(sDBvalue, SqlConn)
        If sResult = False Then
            Conn.CloseConnection(SqlConn)
            MsgBox("Update Failed", , )
            Exit Sub
        End If
        If chkNB.Checked Then
            ' Like the CAT copy, this UPDATE has no WHERE clause and overwrites every xml_doc_path
            ' row. Its result is not checked.
            sSQL_2 = "Update xml_doc_path Set  sent_path = '" & path_send & "', receive_path = '" & path_receive & "', send_received_xml = '" & path_doc & "', path_receive_text_file = '" & path_error_code & "', auditlog_path = '" & audilog & "',AudiFg = '" & audi_fg & "',AudiServer = '" & sAudiServer & "',AudiDB = '" & sAudiDB & "',AudiPort = '" & sAudiPort & "',AudiUser = '" & sAudiUser & "',AudiPass = '" & sAudiPass & "'"
            Conn.Update_Insert_Delete_Data(sSQL_2, SqlConn)
        End If

        ' The profile text boxes are shared with the CAT tab, except txt_address_nb, and this
        ' UPDATE also covers all profile rows.
        sSQL_3 = "Update profile set cusrep_xml_file = '" & EscapeSqlText(txCUSREP.Text) & "' ,baplie_xml_file = '" & EscapeSqlText(txCLIS.Text) & "' ,mman_xml_file = '" & EscapeSqlText(txSAOMAN.Text) & "'" & _
                ",hman_xml_file = '" & EscapeSqlText(txMMAN.Text) & "' ,cancel_xml_file = '" & EscapeSqlText(txCANMAN.Text) & "' ,shipagent_address = '" & EscapeSqlText(txt_address_nb.Text) & "'" & _
                ",rmman_xml_file = '" & EscapeSqlText(txRMMAN.Text) & "',tship_xml_file = '" & EscapeSqlText(txTSHIP.Text) & "',tgds_xml_file = '" & EscapeSqlText(txTGDS.Text) & "'"

        SqlConn = Conn.OpenConnection("")
        sResult = Conn.Update_Insert_Delete_Data(sSQL_3, SqlConn)
        Conn.CloseConnection(SqlConn)
        If sResult = False Then
            MsgBox("Update Failed", , )
            Exit Sub
        End If

        ' The command builder is bound to the NETBAY adapter, which writes the deletions made with
        ' btn_del_nb along with edits and new rows.
        Dim myCmdBuilder As SqlClient.SqlCommandBuilder = New SqlClient.SqlCommandBuilder(sSQLda_nb)
        changes = sSQLrec_nb.GetChanges

        If Not changes Is Nothing Then
            For j = 0 To DG_Detail_nb.RowCount - 1
                ' As in the CAT grid, a row with no doc code, the grid's own new row included, is
                ' skipped.
                If IsDBNull(DG_Detail_nb.Item(1, j).Value) OrElse DG_Detail_nb.Item(1, j).Value = Nothing Then
                Else
                    ' The defaults for columns 0 and 5 and the "Y" in column 6 follow the same
                    ' rules as in the CAT grid.
                    If IsDBNull(DG_Detail_nb.Item(0, j).Value) Then DG_Detail_nb.Item(0, j).Value = "1"
                    If IsDBNull(DG_Detail_nb.Item(5, j).Value) Then
                        If Trim(DG_Detail_nb.Item(1, j).Value) = "CUSREP" Then : DG_Detail_nb.Item(5, j).Value = "VSL"
                        ElseIf Trim(DG_Detail_nb.Item(1, j).Value) = "SAOPER" Then : DG_Detail_nb.Item(5, j).Value = "CTL"
                        ElseIf Trim(DG_Detail_nb.Item(1, j).Value) = "MMAN" Then : DG_Detail_nb.Item(5, j).Value = "MBL"
                        ElseIf Trim(DG_Detail_nb.Item(1, j).Value) = "CLIS" Then : DG_Detail_nb.Item(5, j).Value = "CLS"
                        ElseIf Trim(DG_Detail_nb.Item(1, j).Value) = "CANCEL" Then : DG_Detail_nb.Item(5, j).Value = "CCL"
                        ElseIf Trim(DG_Detail_nb.Item(1, j).Value) = "RMMAN" Then : DG_Detail_nb.Item(5, j).Value = "RMM"
                        ElseIf Trim(DG_Detail_nb.Item(1, j).Value) = "TSHIP" Then : DG_Detail_nb.Item(5, j).Value = "TSH"
                        ElseIf Trim(DG_Detail_nb.Item(1, j).Value) = "TGDS" Then : DG_Detail_nb.Item(5, j).Value = "TCN"
                        End If
                    End If
                    DG_Detail_nb.Item(6, j).Value = "Y"
                End If
            Next
            ' Pending changes in tblRunningNB are written through sSQLda_nb.
            sSQLda_nb.Update(sSQLrec_nb.Tables("tblRunningNB"))

            Dim fg1 As String = "", fg2 As String = ""
            For j = 0 To DG_Detail_nb.RowCount - 1
            Next
        End If

        MsgBox("Update Success")
        ' The CAT and TS datasets are cleared along with the NETBAY one.
        sSQLrec.Clear() : sSQLrec_ts.Clear() : sSQLrec_nb.Clear()
        Set_DataGrid2()

        ' When chkNB is ticked, the NETBAY button handler runs after the save.
        If chkNB.Checked Then btNB_Click(sender, e)

    End Sub

#End Region


End Class
