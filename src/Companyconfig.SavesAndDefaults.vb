' Saves the company profile, gateway paths and document reference numbers from this form into SQL
' tables, running each statement through the shared Conn helper on the form-level SqlConn
' connection. The two save handlers replace the profile_applicant row, update or insert one
' backup_gateway_app row for their gateway, optionally copy that gateway's paths into
' xml_doc_path_app, and write pending grid edits back through a data adapter. Afterwards they
' clear the datasets and call Set_DataList. When their gateway checkbox is ticked, they then call
' the matching gateway button handler. Those handlers rewrite the active reference_no_app rows
' from a grid and move flag_default '1' onto their gateway's row. Text is embedded with QuoteSql
' and grid numbers with TryFormatSqlNumber, except in btTS_Click, which binds SqlCommand
' parameters instead.
Imports System.Security.Cryptography
Imports System.Environment
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports eman.CLS
Imports System.Math
Imports Microsoft.Office.Interop

Partial Public Class Companyconfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the text can sit inside a '...' SQL literal without ending it
    ''' early; for example O'Neil becomes O''Neil. Every text-box and grid value concatenated into
    ''' SQL in this file passes through here. The exceptions are flg_broker, which is always "0" or
    ''' "1", and the fixed gateway literals.
    ''' </summary>
    Private Function QuoteSql(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Parses a grid cell with the user's current culture and returns True with an
    ''' invariant-culture string that can be placed unquoted in SQL, or False with result set to "".
    ''' For example, under a culture that writes decimals with a comma, "1,5" becomes "1.5"; under a
    ''' period culture, "1,234.50" becomes "1234.50".
    ''' </summary>
    Private Function TryFormatSqlNumber(ByVal value As Object, ByRef result As String) As Boolean
        Dim number As Decimal
        If Decimal.TryParse(value.ToString, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.CurrentCulture, number) Then
            ' Decimal keeps its scale, so trailing zeros survive: 2.50 is written as "2.50", not
            ' "2.5".
            result = number.ToString(System.Globalization.CultureInfo.InvariantCulture)
            Return True
        End If
        ' Clearing result on failure means a caller never reuses the number left over from an
        ' earlier row; the reference-number handlers then skip the insert for that row.
        result = ""
        Return False
    End Function

    ''' <summary>
    ''' Saves the profile, the gateway row and the running-number grid for the gateway named in the
    ''' WHERE clauses below. The Applicant USER ID box must be filled first, otherwise nothing is
    ''' written.
    ''' </summary>
    Private Sub btn_save_nb_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save_nb.Click
        Dim tax_id As String = ""
        Dim Branch_id As String = ""
        Dim name_com_en As String = ""
        Dim name_com_th As String = ""
        Dim addr_com_en As String = ""
        Dim district_com_en As String = ""
        Dim subprovince_com As String = ""
        Dim province_com_en As String = ""
        Dim ZipCode As String = ""
        Dim Country As String = ""
        Dim broker_no As String = ""
        Dim broker_branch As String = ""
        Dim broker_name As String = ""
        Dim flg_broker As String = ""
        Dim flg_success As Boolean
        Dim sql_insert As String
        ' An empty tax number is replaced in the text box itself, so the user sees "dummy" and
        ' that value goes into the profile and into a newly inserted gateway row.
        If txTaxno.Text = "" Then
            txTaxno.Text = "dummy"
        End If
        tax_id = txTaxno.Text
        Branch_id = txBranch.Text
        name_com_en = txNameE.Text
        name_com_th = txNameT.Text
        addr_com_en = txAddress.Text
        district_com_en = txDistrict.Text
        subprovince_com = txSubProvince.Text
        province_com_en = txProvince.Text
        ZipCode = txPostCode.Text
        Country = cbCountry.Text
        broker_no = txBrokerno.Text
        broker_branch = txBrokerbranch.Text
        broker_name = txBrokerName.Text
        flg_broker = ""
        ' brokerFlag is stored as "0" when the applicant box is ticked and "1" otherwise; it is
        ' the only inserted value not passed through QuoteSql, because it can only be one of these
        ' two literals.
        If chkApplicant.Checked = True Then
            flg_broker = "0"
        Else
            flg_broker = "1"
        End If

        ' Guard: the message asks for the applicant user ID, and focus moves to that box so the
        ' user can type it before saving again.
        If txt_userid_nb_app.Text = "" Then
            MsgBox("กรุณาบันทึก Applicant USER ID ก่อนทำการบันทึก")
            txt_userid_nb_app.Select()
        Else
            SqlConn = Conn.OpenConnection("")
            Dim strlink_sql As String = "select * from profile_applicant "
            ' reccnt is the row count the helper reports for the whole table; any rows found are
            ' deleted before the insert, so after a successful save the table holds just the row
            ' built here.
            Dim reccnt As Integer = Conn.SelectData(strlink_sql, "profile_applicant", SqlConn)
            If reccnt > 0 Then
                ' The delete has no WHERE clause and removes every profile row, not only the one
                ' matching this tax number.
                strlink_sql = "Delete from profile_applicant "
                flg_success = Conn.Update_Insert_Delete_Data(strlink_sql, SqlConn)
                sql_insert = "Insert INTO profile_applicant(ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH,ApplicantAddress,ApplicantDistrict"
                sql_insert = sql_insert & ",ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry,BrokerTaxno,BrokerBranch,BrokerName,tship_xml_file,tgds_xml_file,brokerFlag,cancel_xml_file)"
                sql_insert = sql_insert & "Values('" & QuoteSql(tax_id) & "','" & QuoteSql(Branch_id) & "','" & QuoteSql(name_com_en) & "','" & QuoteSql(name_com_th) & "','" & QuoteSql(addr_com_en) & "','" & QuoteSql(district_com_en) & "'"
                sql_insert = sql_insert & ",'" & QuoteSql(subprovince_com) & "','" & QuoteSql(province_com_en) & "','" & QuoteSql(ZipCode) & "','" & QuoteSql(Country) & "','" & QuoteSql(broker_no) & "','" & QuoteSql(broker_branch) & "','" & QuoteSql(broker_name) & "','" & QuoteSql(txTSHIP.Text) & "','" & QuoteSql(txTGDS.Text) & "','" & flg_broker & "','" & QuoteSql(txCancel.Text) & "')"
            Else
                ' Builds the same insert as the branch above; the only difference between the
                ' branches is whether the delete runs first.
                sql_insert = "Insert INTO profile_applicant(ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH,ApplicantAddress,ApplicantDistrict"
                sql_insert = sql_insert & ",ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry,BrokerTaxno,BrokerBranch,BrokerName,tship_xml_file,tgds_xml_file,brokerFlag,cancel_xml_file)"
                sql_insert = sql_insert & "Values('" & QuoteSql(tax_id) & "','" & QuoteSql(Branch_id) & "','" & QuoteSql(name_com_en) & "','" & QuoteSql(name_com_th) & "','" & QuoteSql(addr_com_en) & "','" & QuoteSql(district_com_en) & "'"
                sql_insert = sql_insert & ",'" & QuoteSql(subprovince_com) & "','" & QuoteSql(province_com_en) & "','" & QuoteSql(ZipCode) & "','" & QuoteSql(Country) & "','" & QuoteSql(broker_no) & "','" & QuoteSql(broker_branch) & "','" & QuoteSql(broker_name) & "','" & QuoteSql(txTSHIP.Text) & "','" & QuoteSql(txTGDS.Text) & "','" & flg_broker & "','" & QuoteSql(txCancel.Text) & "')"
            End If
            ' Runs the insert in both cases, then closes the connection opened for the profile
            ' step.
            flg_success = Conn.Update_Insert_Delete_Data(sql_insert, SqlConn)
            Conn.CloseConnection(SqlConn)
            Dim sent_path As String = ""
            Dim receive_path As String = ""
            Dim auditlog As String = ""
            Dim path_program As String = ""
            Dim path_err_schema As String = ""
            Dim user_id As String = ""
            Dim site_gateway As String = ""
            Dim sub_xml As String
            Dim xml_tradetype As String
            Dim recordcount As Integer
            Dim sub_string As String = ""

            user_id = txt_userid_nb_app.Text
            sent_path = txt_pathsend_nb.Text
            receive_path = txt_pathrecv_nb.Text
            auditlog = txt_audilog_nb.Text
            path_program = txt_pathprogram_nb.Text
            path_err_schema = txt_pathErrschema_nb.Text
            ' Looks up this gateway's row in backup_gateway_app to decide between updating it and
            ' inserting a new one.
            strlink_sql = "select * from backup_gateway_app Where gateway = 'NETBAY'"
            recordcount = Conn.SelectData(strlink_sql, "backup_gateway", SqlConn)
            If recordcount > 0 Then
                ' The update path rewrites the paths and user ID but leaves Company_tax_id as it
                ' was; only a newly inserted row records the tax number.
                strlink_sql = "Update backup_gateway_app set sent_path = '" & QuoteSql(sent_path) & "' ,receive_path = '" & QuoteSql(receive_path) & "' ,auditlog_path = '" & QuoteSql(auditlog) & "' ,send_receive_xml = '" & QuoteSql(path_program) & "' ,path_receive_text_file = '" & QuoteSql(path_err_schema) & "',xml_user_id_appli = '" & QuoteSql(user_id) & "'"
                strlink_sql = strlink_sql & " Where gateway = 'NETBAY'"
            Else
                strlink_sql = "select * from backup_gateway_app "
                ' The new Seq is the total row count plus one, counting rows of every gateway; for
                ' example, with 2 existing rows the new row gets Seq 3.
                recordcount = Conn.SelectData(strlink_sql, "backup_gateway_app", SqlConn) + 1
                strlink_sql = "Insert INTO backup_gateway_app(Seq,sent_path,receive_path,auditlog_path,send_receive_xml,path_receive_text_file,gateway,Company_tax_id,xml_user_id_appli)" & "Values(" & recordcount & ",'" & QuoteSql(sent_path) & "','" & QuoteSql(receive_path) & "','" & QuoteSql(auditlog) & "','" & QuoteSql(path_program) & "','" & QuoteSql(path_err_schema) & "','NETBAY','" & QuoteSql(tax_id) & "','" & QuoteSql(user_id) & "')"
            End If
            ' A fresh connection is opened here and used by the gateway statement, the optional
            ' path copy and the chained button handler.
            SqlConn = Conn.OpenConnection("")
            flg_success = Conn.Update_Insert_Delete_Data(strlink_sql, SqlConn)

            ' With the gateway box ticked, these paths are copied into every row of
            ' xml_doc_path_app, as the statement has no WHERE clause.
            If chkNB.Checked = True Then
                sub_string = "Update xml_doc_path_app Set " & " sent_path = '" & QuoteSql(sent_path) & "', receive_path = '" & QuoteSql(receive_path) & "', send_received_xml = '" & QuoteSql(path_program) & "', path_receive_text_file = '" & QuoteSql(path_err_schema) & "', auditlog_path = '" & QuoteSql(auditlog) & "'"
                Dim flg_update As Boolean = Conn.Update_Insert_Delete_Data(sub_string, SqlConn)
            End If

            ' Creating a SqlCommandBuilder on the adapter lets it generate the insert, update and
            ' delete commands that sSQLda_nb.Update needs.
            Dim cb As New SqlClient.SqlCommandBuilder(sSQLda_nb)

            ' GetChanges returns Nothing when the dataset has no pending edits, in which case the
            ' grid fill-in and adapter update are skipped.
            changes = sSQLrec_nb.GetChanges

            If Not changes Is Nothing Then
                For i = 0 To DG_Detail_nb.RowCount() - 1
                    ' Rows whose document code (cell 1) is null or blank are left untouched.
                    If IsDBNull(DG_Detail_nb.Rows(i).Cells(1).Value) = True OrElse DG_Detail_nb.Rows(i).Cells(1).Value = Nothing Then
                    Else
                        ' A null sequence number (cell 0) defaults to "1".
                        If IsDBNull(DG_Detail_nb.Rows(i).Cells(0).Value) = True Then
                            DG_Detail_nb.Rows(i).Cells(0).Value = "1"
                        End If
                        ' A null document type (cell 5) is filled from the code: TSHIP gives TSH,
                        ' TGDS gives TCN and CANCEL gives CCL; any other code keeps a null type.
                        If IsDBNull(DG_Detail_nb.Rows(i).Cells(5).Value) = True Then
                            If Trim(DG_Detail_nb.Rows(i).Cells(1).Value) = "TSHIP" Then
                                DG_Detail_nb.Rows(i).Cells(5).Value = "TSH"
                            ElseIf Trim(DG_Detail_nb.Rows(i).Cells(1).Value) = "TGDS" Then
                                DG_Detail_nb.Rows(i).Cells(5).Value = "TCN"
                            ElseIf Trim(DG_Detail_nb.Rows(i).Cells(1).Value) = "CANCEL" Then
                                DG_Detail_nb.Rows(i).Cells(5).Value = "CCL"
                            End If
                        End If
                        ' Cell 6 is set to "Y" on every row with a code, matching the
                        ' active_status value the reference-number handlers look for.
                        DG_Detail_nb.Rows(i).Cells(6).Value = "Y"
                    End If
                Next i
                ' Pushes the pending changes of the table named tblRunningNB back to the database
                ' through the builder-generated commands.
                sSQLda_nb.Update(sSQLrec_nb.Tables("tblRunningNB"))
                xml_tradetype = ""
                sub_xml = ""
                For i = 0 To DG_Detail.RowCount() - 1

                Next i
            End If
            MsgBox("Update Success")
            ' Clears the dataset contents before Set_DataList is called, so the grids are refilled
            ' from scratch.
            sSQLrec.Clear()
            sSQLrec.Clear()
            sSQLrec_ts.Clear()
            sSQLrec_nb.Clear()
            Set_DataList()
            ' With the gateway box ticked, the gateway button handler runs next, rewriting this
            ' gateway's reference numbers and setting it as the default.
            If chkNB.Checked = True Then
                Call btNB_Click(sender, e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same flow as btn_save_nb_Click, but it reads the _ts text boxes, grid, adapter and dataset
    ''' and uses the gateway literal in this handler's WHERE clauses; a change to one handler
    ''' usually needs the same change in the other.
    ''' </summary>
    Private Sub btn_save_ts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_save_ts.Click
        Dim tax_id As String = ""
        Dim Branch_id As String = ""
        Dim name_com_en As String = ""
        Dim name_com_th As String = ""
        Dim addr_com_en As String = ""
        Dim district_com_en As String = ""
        Dim subprovince_com As String = ""
        Dim province_com_en As String = ""
        Dim ZipCode As String = ""
        Dim Country As String = ""
        Dim broker_no As String = ""
        Dim broker_branch As String = ""
        Dim broker_name As String = ""
        Dim flg_broker As String = ""
        Dim flg_success As Boolean
        Dim sql_insert As String
        If txTaxno.Text = "" Then
            txTaxno.Text = "dummy"
        End If
        tax_id = txTaxno.Text
        Branch_id = txBranch.Text
        name_com_en = txNameE.Text
        name_com_th = txNameT.Text
        addr_com_en = txAddress.Text
        district_com_en = txDistrict.Text
        subprovince_com = txSubProvince.Text
        province_com_en = txProvince.Text
        ZipCode = txPostCode.Text
        Country = cbCountry.Text
        broker_no = txBrokerno.Text
        broker_branch = txBrokerbranch.Text
        broker_name = txBrokerName.Text
        flg_broker = ""
        If chkApplicant.Checked = True Then
            flg_broker = "0"
        Else
            flg_broker = "1"
        End If

        ' Guard on the _ts user ID box; nothing is written until it is filled.
        If txt_userid_ts_app.Text = "" Then
            MsgBox("กรุณาบันทึก Applicant USER ID ก่อนทำการบันทึก")
            txt_userid_ts_app.Select()
        Else
            SqlConn = Conn.OpenConnection("")
            Dim strlink_sql As String = "select * from profile_applicant "
            Dim reccnt As Integer = Conn.SelectData(strlink_sql, "profile_applicant", SqlConn)
            If reccnt > 0 Then
                strlink_sql = "Delete from profile_applicant "
                flg_success = Conn.Update_Insert_Delete_Data(strlink_sql, SqlConn)
                sql_insert = "Insert INTO profile_applicant(ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH,ApplicantAddress,ApplicantDistrict"
                sql_insert = sql_insert & ",ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry,BrokerTaxno,BrokerBranch,BrokerName,tship_xml_file,tgds_xml_file,brokerFlag,cancel_xml_file)"
                sql_insert = sql_insert & "Values('" & QuoteSql(tax_id) & "','" & QuoteSql(Branch_id) & "','" & QuoteSql(name_com_en) & "','" & QuoteSql(name_com_th) & "','" & QuoteSql(addr_com_en) & "','" & QuoteSql(district_com_en) & "'"
                sql_insert = sql_insert & ",'" & QuoteSql(subprovince_com) & "','" & QuoteSql(province_com_en) & "','" & QuoteSql(ZipCode) & "','" & QuoteSql(Country) & "','" & QuoteSql(broker_no) & "','" & QuoteSql(broker_branch) & "','" & QuoteSql(broker_name) & "','" & QuoteSql(txTSHIP.Text) & "','" & QuoteSql(txTGDS.Text) & "','" & flg_broker & "','" & QuoteSql(txCancel.Text) & "')"
            Else
                sql_insert = "Insert INTO profile_applicant(ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH,ApplicantAddress,ApplicantDistrict"
                sql_insert = sql_insert & ",ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry,BrokerTaxno,BrokerBranch,BrokerName,tship_xml_file,tgds_xml_file,brokerFlag,cancel_xml_file)"
                sql_insert = sql_insert & "Values('" & QuoteSql(tax_id) & "','" & QuoteSql(Branch_id) & "','" & QuoteSql(name_com_en) & "','" & QuoteSql(name_com_th) & "','" & QuoteSql(addr_com_en) & "','" & QuoteSql(district_com_en) & "'"
                sql_insert = sql_insert & ",'" & QuoteSql(subprovince_com) & "','" & QuoteSql(province_com_en) & "','" & QuoteSql(ZipCode) & "','" & QuoteSql(Country) & "','" & QuoteSql(broker_no) & "','" & QuoteSql(broker_branch) & "','" & QuoteSql(broker_name) & "','" & QuoteSql(txTSHIP.Text) & "','" & QuoteSql(txTGDS.Text) & "','" & flg_broker & "','" & QuoteSql(txCancel.Text) & "')"
            End If
            flg_success = Conn.Update_Insert_Delete_Data(sql_insert, SqlConn)
            Conn.CloseConnection(SqlConn)
            Dim sent_path As String = ""
            Dim receive_path As String = ""
            Dim auditlog As String = ""
            Dim path_program As String = ""
            Dim path_err_schema As String = ""
            Dim user_id As String = ""
            Dim site_gateway As String = ""
            Dim sub_xml As String
            Dim xml_tradetype As String
            Dim recordcount As Integer
            Dim sub_string As String = ""

            user_id = txt_userid_ts_app.Text
            sent_path = txt_pathsend_ts.Text
            receive_path = txt_pathrecv_ts.Text
            auditlog = txt_audilog_ts.Text
            path_program = txt_pathprogram_ts.Text
            path_err_schema = txt_pathErrschema_ts.Text
            ' Finds this gateway's backup_gateway_app row; its presence decides update or insert.
            strlink_sql = "select * from backup_gateway_app Where gateway = 'TRADESIAM'"
            recordcount = Conn.SelectData(strlink_sql, "backup_gateway", SqlConn)
            If recordcount > 0 Then
                strlink_sql = "Update backup_gateway_app set sent_path = '" & QuoteSql(sent_path) & "' ,receive_path = '" & QuoteSql(receive_path) & "' ,auditlog_path = '" & QuoteSql(auditlog) & "' ,send_receive_xml = '" & QuoteSql(path_program) & "' ,path_receive_text_file = '" & QuoteSql(path_err_schema) & "',xml_user_id_appli = '" & QuoteSql(user_id) & "'"
                strlink_sql = strlink_sql & " Where gateway = 'TRADESIAM'"
            Else
                strlink_sql = "select * from backup_gateway_app "
                ' Seq is again the count of all rows plus one, so with 4 rows across gateways the
                ' new row gets Seq 5.
                recordcount = Conn.SelectData(strlink_sql, "backup_gateway_app", SqlConn) + 1
                strlink_sql = "Insert INTO backup_gateway_app(Seq,sent_path,receive_path,auditlog_path,send_receive_xml,path_receive_text_file,gateway,Company_tax_id,xml_user_id_appli)" & "Values(" & recordcount & ",'" & QuoteSql(sent_path) & "','" & QuoteSql(receive_path) & "','" & QuoteSql(auditlog) & "','" & QuoteSql(path_program) & "','" & QuoteSql(path_err_schema) & "','TRADESIAM','" & QuoteSql(tax_id) & "','" & QuoteSql(user_id) & "')"
            End If
            SqlConn = Conn.OpenConnection("")
            flg_success = Conn.Update_Insert_Delete_Data(strlink_sql, SqlConn)

            ' The box ticked here copies the _ts paths into every xml_doc_path_app row.
            If chkTS.Checked = True Then
                sub_string = "Update xml_doc_path_app Set " & " sent_path = '" & QuoteSql(sent_path) & "', receive_path = '" & QuoteSql(receive_path) & "', send_received_xml = '" & QuoteSql(path_program) & "', path_receive_text_file = '" & QuoteSql(path_err_schema) & "', auditlog_path = '" & QuoteSql(auditlog) & "'"
                Dim flg_update As Boolean = Conn.Update_Insert_Delete_Data(sub_string, SqlConn)
            End If

            Dim cb As New SqlClient.SqlCommandBuilder(sSQLda_ts)

            changes = sSQLrec_ts.GetChanges

            ' The grid fill-in below only runs when sSQLrec_ts has pending changes.
            If Not changes Is Nothing Then
                For i = 0 To DG_Detail_ts.RowCount() - 1
                    If IsDBNull(DG_Detail_ts.Rows(i).Cells(1).Value) = True OrElse DG_Detail_ts.Rows(i).Cells(1).Value = Nothing Then
                    Else
                        If IsDBNull(DG_Detail_ts.Rows(i).Cells(0).Value) = True Then
                            DG_Detail_ts.Rows(i).Cells(0).Value = "1"
                        End If
                        If IsDBNull(DG_Detail_ts.Rows(i).Cells(5).Value) = True Then
                            If Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "TSHIP" Then
                                DG_Detail_ts.Rows(i).Cells(5).Value = "TSH"
                            ElseIf Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "TGDS" Then
                                DG_Detail_ts.Rows(i).Cells(5).Value = "TCN"
                            ElseIf Trim(DG_Detail_ts.Rows(i).Cells(1).Value) = "CANCEL" Then
                                DG_Detail_ts.Rows(i).Cells(5).Value = "CCL"
                            End If
                        End If
                        DG_Detail_ts.Rows(i).Cells(6).Value = "Y"
                    End If
                Next i
                ' Writes the pending changes of tblRunningTS through the adapter wired to the
                ' command builder above.
                sSQLda_ts.Update(sSQLrec_ts.Tables("tblRunningTS"))
                xml_tradetype = ""
                sub_xml = ""
                For i = 0 To DG_Detail.RowCount() - 1

                Next i
            End If
            MsgBox("Update Success")
            sSQLrec.Clear()
            sSQLrec.Clear()
            sSQLrec_ts.Clear()
            sSQLrec_nb.Clear()
            Set_DataList()
            ' Chains into btTS_Click, which writes the reference numbers and moves the default
            ' flag to this gateway.
            If chkTS.Checked = True Then
                Call btTS_Click(sender, e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Writes the paths and user ID from the unsuffixed boxes, then replaces the active reference
    ''' numbers listed in DG_Detail. Finally it makes the gateway in this handler's last WHERE
    ''' clause the default. The datasets are cleared and reloaded through Set_DataList.
    ''' </summary>
    Private Sub btCAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCAT.Click
        Dim sSQL As String
        Dim flg_success As Boolean
        SqlConn = Conn.OpenConnection(StrConn)
        Dim doc_type As String = ""
        Dim doc_code As String = ""
        Dim i As Integer
        ' No WHERE clause: every row of xml_doc_path_app receives these paths.
        sSQL = "Update xml_doc_path_app Set " & " sent_path = '" & QuoteSql(txt_pathsend.Text) & "', receive_path = '" & QuoteSql(txt_pathrecv.Text) & "', send_received_xml = '" & QuoteSql(txt_pathprogram.Text) & "', path_receive_text_file = '" & QuoteSql(txt_pathErrschema.Text) & "', auditlog_path = '" & QuoteSql(txt_audilog.Text) & "'"
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        ' No WHERE clause: the user ID is written to every profile_applicant row, which is a
        ' single row after either save handler.
        sSQL = "Update profile_applicant Set xml_user_id_appli = '" & QuoteSql(txt_userid_app.Text) & "'"
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        flg_success = False
        Dim seq_no As String = ""
        Dim running As String = ""
        ' Stops at RowCount - 2, so the grid's last row is never written.
        For i = 0 To DG_Detail.RowCount() - 2
            ' Deleting the active rows for a code first keeps one active row per code after the
            ' insert.
            sSQL = "Delete From reference_no_app where active_status = 'Y' and doc_code = '" & QuoteSql(DG_Detail.Rows(i).Cells(1).Value.ToString) & "'"
            flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
            ' The insert runs only when the delete call reports success and both the sequence
            ' (cell 0) and the running number (cell 4) parse as numbers; otherwise the row is
            ' dropped silently.
            If flg_success = True AndAlso TryFormatSqlNumber(DG_Detail.Rows(i).Cells(0).Value, seq_no) AndAlso TryFormatSqlNumber(DG_Detail.Rows(i).Cells(4).Value, running) Then
                sSQL = "Insert Into reference_no_app (seq_no, doc_code, mailbox, running, active_status, doc_name, doc_type,gateway)"
                ' Cell mapping: 0 gives seq_no, 1 doc_code, 3 mailbox, 4 running, 2 doc_name and 5
                ' doc_type; the numbers go in unquoted in invariant form.
                sSQL = sSQL & "values(" & seq_no & ",'" & QuoteSql(DG_Detail.Rows(i).Cells(1).Value.ToString) & "','" & QuoteSql(DG_Detail.Rows(i).Cells(3).Value.ToString) & "'," & running & ",'Y', '" & QuoteSql(DG_Detail.Rows(i).Cells(2).Value.ToString) & "', '" & QuoteSql(DG_Detail.Rows(i).Cells(5).Value.ToString) & "','" & "CAT" & "')"
                flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
            End If
        Next

        ' Clearing flag_default on all rows before setting it on one leaves at most this gateway
        ' flagged; reversing the order would clear it everywhere. If no row exists for the
        ' gateway, none stays flagged.
        sSQL = "Update backup_gateway_app Set " & " flag_default = '0'"
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        sSQL = "Update backup_gateway_app Set " & " flag_default = '1' where gateway = 'CAT'"
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        ' Closes the connection before the reload, so Set_DataList does not run on it.
        Conn.CloseConnection(SqlConn)
        sSQLrec.Clear()
        sSQLrec_ts.Clear()
        sSQLrec_nb.Clear()
        Set_DataList()
    End Sub

    ''' <summary>
    ''' Same steps as btCAT_Click, applied to the _nb boxes and DG_Detail_nb, with the gateway
    ''' literal written into each reference row and used for the default flag.
    ''' </summary>
    Private Sub btNB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNB.Click
        Dim sSQL As String
        Dim flg_success As Boolean
        SqlConn = Conn.OpenConnection(StrConn)
        Dim doc_type As String = ""
        Dim doc_code As String = ""
        Dim i As Integer
        sSQL = "Update xml_doc_path_app Set " & " sent_path = '" & QuoteSql(txt_pathsend_nb.Text) & "', receive_path = '" & QuoteSql(txt_pathrecv_nb.Text) & "', send_received_xml = '" & QuoteSql(txt_pathprogram_nb.Text) & "', path_receive_text_file = '" & QuoteSql(txt_pathErrschema_nb.Text) & "', auditlog_path = '" & QuoteSql(txt_audilog_nb.Text) & "'"
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        sSQL = "Update profile_applicant Set xml_user_id_appli = '" & QuoteSql(txt_userid_nb_app.Text) & "'"
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        flg_success = False
        Dim seq_no As String = ""
        Dim running As String = ""
        ' Again the last grid row is skipped, as RowCount - 2 is the final index visited.
        For i = 0 To DG_Detail_nb.RowCount() - 2
            sSQL = "Delete from reference_no_app where active_status = 'Y' and doc_code = '" & QuoteSql(DG_Detail_nb.Rows(i).Cells(1).Value.ToString) & "'"
            flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
            ' Both numbers must parse under the current culture; a row with text in cell 0 or 4 is
            ' deleted but not inserted again.
            If flg_success = True AndAlso TryFormatSqlNumber(DG_Detail_nb.Rows(i).Cells(0).Value, seq_no) AndAlso TryFormatSqlNumber(DG_Detail_nb.Rows(i).Cells(4).Value, running) Then
                sSQL = "Insert Into reference_no_app (seq_no, doc_code, mailbox, running, active_status, doc_name, doc_type,gateway)"
                sSQL = sSQL & "values(" & seq_no & ",'" & QuoteSql(DG_Detail_nb.Rows(i).Cells(1).Value.ToString) & "','" & QuoteSql(DG_Detail_nb.Rows(i).Cells(3).Value.ToString) & "'," & running & ",'Y', '" & QuoteSql(DG_Detail_nb.Rows(i).Cells(2).Value.ToString) & "', '" & QuoteSql(DG_Detail_nb.Rows(i).Cells(5).Value.ToString) & "','" & "NETBAY" & "')"
                flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
            End If
        Next

        ' Resets the default flag on every gateway row, then sets it on this gateway's row only.
        sSQL = "Update backup_gateway_app Set " & " flag_default = '0'"
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        sSQL = "Update backup_gateway_app Set " & " flag_default = '1' where gateway = 'NETBAY'"
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        Conn.CloseConnection(SqlConn)
        sSQLrec.Clear()
        sSQLrec_ts.Clear()
        sSQLrec_nb.Clear()
        Set_DataList()
    End Sub

    ''' <summary>
    ''' Same steps as btCAT_Click, but statements on the _ts boxes and DG_Detail_ts are sent as
    ''' SqlCommand parameters over the shared SqlConn, so values need no quoting. The default-flag
    ''' step still uses the Conn helper on that connection.
    ''' </summary>
    Private Sub btTS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTS.Click
        Dim sSQL As String
        Dim flg_success As Boolean
        Dim cmd As SqlCommand
        SqlConn = Conn.OpenConnection(StrConn)
        Dim i As Integer
        ' Copies the TRADESIAM paths into every row of xml_doc_path_app.
        sSQL = "Update xml_doc_path_app Set sent_path = @sent_path, receive_path = @receive_path, send_received_xml = @send_received_xml, path_receive_text_file = @path_receive_text_file, auditlog_path = @auditlog_path"
        cmd = New SqlCommand(sSQL, SqlConn)
        cmd.Parameters.AddWithValue("@sent_path", txt_pathsend_ts.Text)
        cmd.Parameters.AddWithValue("@receive_path", txt_pathrecv_ts.Text)
        cmd.Parameters.AddWithValue("@send_received_xml", txt_pathprogram_ts.Text)
        cmd.Parameters.AddWithValue("@path_receive_text_file", txt_pathErrschema_ts.Text)
        cmd.Parameters.AddWithValue("@auditlog_path", txt_audilog_ts.Text)
        ' ExecuteNonQuery returns the rows affected, so the flag is True only when at least one
        ' row changed.
        flg_success = cmd.ExecuteNonQuery() > 0
        ' Same as the CAT button: the TRADESIAM user ID is set on every profile row.
        sSQL = "Update profile_applicant Set xml_user_id_appli = @xml_user_id_appli"
        cmd = New SqlCommand(sSQL, SqlConn)
        cmd.Parameters.AddWithValue("@xml_user_id_appli", txt_userid_ts_app.Text)
        flg_success = cmd.ExecuteNonQuery() > 0
        flg_success = False
        Dim seq_no As String = ""
        Dim running As String = ""
        ' The last grid row is not visited, because the loop ends at RowCount - 2.
        For i = 0 To DG_Detail_ts.RowCount() - 2
            sSQL = "Delete From reference_no_app where active_status = 'Y' and doc_code = @doc_code"
            cmd = New SqlCommand(sSQL, SqlConn)
            cmd.Parameters.AddWithValue("@doc_code", DG_Detail_ts.Rows(i).Cells(1).Value.ToString)
            ' True only if the delete removed at least one active row, so a code with no active
            ' row yet is not inserted by the branch below.
            flg_success = cmd.ExecuteNonQuery() > 0
            If flg_success = True AndAlso TryFormatSqlNumber(DG_Detail_ts.Rows(i).Cells(0).Value, seq_no) AndAlso TryFormatSqlNumber(DG_Detail_ts.Rows(i).Cells(4).Value, running) Then
                ' Same column mapping as the CAT button, with the gateway fixed to "TRADESIAM".
                sSQL = "Insert Into reference_no_app (seq_no, doc_code, mailbox, running, active_status, doc_name, doc_type,gateway)"
                sSQL = sSQL & "values(@seq_no, @doc_code, @mailbox, @running, 'Y', @doc_name, @doc_type, 'TRADESIAM')"
                cmd = New SqlCommand(sSQL, SqlConn)
                ' TryFormatSqlNumber produced an invariant string, so parsing it back with
                ' InvariantCulture returns the same decimal; for example "12.0" gives 12.0.
                cmd.Parameters.AddWithValue("@seq_no", Decimal.Parse(seq_no, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@doc_code", DG_Detail_ts.Rows(i).Cells(1).Value.ToString)
                cmd.Parameters.AddWithValue("@mailbox", DG_Detail_ts.Rows(i).Cells(3).Value.ToString)
                cmd.Parameters.AddWithValue("@running", Decimal.Parse(running, System.Globalization.CultureInfo.InvariantCulture))
                cmd.Parameters.AddWithValue("@doc_name", DG_Detail_ts.Rows(i).Cells(2).Value.ToString)
                cmd.Parameters.AddWithValue("@doc_type", DG_Detail_ts.Rows(i).Cells(5).Value.ToString)
                flg_success = cmd.ExecuteNonQuery() > 0
            End If
        Next

        ' Same order as the CAT button: clear the flag everywhere, then mark TRADESIAM as the only
        ' default.
        sSQL = "Update backup_gateway_app Set " & " flag_default = '0'"
        ' This step goes back to the Conn helper on the same open connection.
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        sSQL = "Update backup_gateway_app Set " & " flag_default = '1' where gateway = 'TRADESIAM'"
        flg_success = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
        ' The connection is closed before the datasets are cleared and Set_DataList is called.
        Conn.CloseConnection(SqlConn)
        sSQLrec.Clear()
        sSQLrec_ts.Clear()
        sSQLrec_nb.Clear()
        Set_DataList()
    End Sub

End Class
