' Saves a manifest header and its container-operator rows from the form, and flags rows for
' resend. btSave_Click checks the required fields, then branches on txRefNo. An empty reference
' creates a new reference: it inserts the mman_edi header, marks the matching vessel_edi row, and
' inserts the first mman_bl_edi row. An existing reference updates the header, then inserts or
' updates one operator row. The shared SqlConn field is opened and closed around each statement,
' and quoted text values pass through SqlText before they are spliced into the SQL strings.
Imports eman
Imports ZenneLin.Cls_Main
Imports ZenneLin.Cls_SqlDB
Partial Public Class frmSOAMAN_ex
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    'Header SO/Container/BL

#End Region

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a quoted SQL literal, so O'Neil
    ''' becomes O''Neil. Nothing becomes an empty string rather than raising an error.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Stops at the first empty required field. Otherwise it picks the create or update path from
    ''' txRefNo, shows a success or failure message from the last statement run, refreshes the grid
    ''' and clears the fields.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        ' Holds the result of the most recent statement only. Earlier results in the same path are
        ' overwritten, so the final message reflects the last insert or update.
        Dim executed As Boolean = False
        Dim flag_status As String = ""

        Dim SO_cmd As String = ""
        Dim new_ref_no As String = ""
        ' new_seq_no starts at 0 and is raised to 1 for the first operator row of a new reference.
        ' inSeq is the header's seq_no.
        Dim new_seq_no, inSeq As Integer
        ' These checks only test for empty text, in a fixed order. The first empty field gets a
        ' message and focus, and nothing is written.
        If cbOperator.Text = "" Then
            MsgBox("กรุณาใส่ค่า Container Operator ก่อน Add ")
            cbOperator.Select()
            Exit Sub
        End If

        If txGross.Text = "" Then
            MsgBox("กรุณาใส่ค่า Gross Weight ก่อน Add ")
            txGross.Select()
            Exit Sub
        End If
        If cbGUnit.Text = "" Then
            MsgBox("กรุณาใส่ค่า Gross Unit ก่อน Add ")
            cbGUnit.Select()
            Exit Sub
        End If
        If txPackage.Text = "" Then
            MsgBox("กรุณาใส่ค่า No of Package ก่อน Add ")
            txPackage.Select()
            Exit Sub
        End If
        If cbPUnit.Text = "" Then
            MsgBox("กรุณาใส่ค่า Package Unit ก่อน Add ")
            cbPUnit.Select()
            Exit Sub
        End If
        If txNOHbl.Text = "" Then
            MsgBox("กรุณาใส่ค่า No of HBL ก่อน Add ")
            txNOHbl.Select()
            Exit Sub
        End If
        If txNOCont.Text = "" Then
            MsgBox("กรุณาใส่ค่า No of Container ก่อน Add ")
            txNOCont.Select()
            Exit Sub
        End If
        ' The comparison is case-insensitive through UCase, so "export" also maps to 22. Any other
        ' text is stored unchanged as the processing indicator.
        If UCase(txProcess.Text) = "EXPORT" Then
            flag_status = "22"
        ElseIf UCase(txProcess.Text) = "IMPORT" Then
            flag_status = "23"
        Else
            flag_status = txProcess.Text
        End If
        Try
            ' An empty reference means nothing has been saved yet for this form, so a new
            ' reference and header are created.
            If txRefNo.Text = "" Then
                new_seq_no = 0
                ' The header's seq_no is the value returned by gen.getSeqNo for mman_edi, plus
                ' one.
                inSeq = gen.getSeqNo("mman_edi")
                inSeq = inSeq + 1
                new_ref_no = gen.GenerateRefno("SAOPER", "")
                SqlConn = Conn.OpenConnection("")
                Try
                    Dim chk_sqlstr As String = ""
                    Dim chkrow As Integer = 0
                    ' If another user has already stored the generated reference, the save is
                    ' abandoned before any insert and the user is asked to save again.
                    chk_sqlstr = "Select * From mman_edi where reference_no = '" & new_ref_no & "'"

                    chkrow = Conn.SelectData(chk_sqlstr, "chkRef", SqlConn)
                    If chkrow > 0 Then
                        MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End If
                    SO_cmd = "Insert INTO mman_edi(seq_no,reference_no,voyage, callsign, arrival_date, shipagent_code, company_tax_no, shipagent_tax_id, port_of_discharge, "
                    SO_cmd = SO_cmd + "edi_user_id, last_user, last_update, active_status,received_ctrn_no,processing_indicator,berth_no)values"
                    ' Dates are written with a fixed pattern and the invariant culture, so the SQL
                    ' text does not depend on the workstation's regional settings.
                    SO_cmd = SO_cmd + "(" + inSeq.ToString + ",'" + new_ref_no + "','" & SqlText(txVoy.Text) & "','" & SqlText(txCallsign.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                    SO_cmd = SO_cmd + SqlText(txShipCode.Text) + "','" & SqlText(txComTaxNo.Text) & "','" & SqlText(txShipId.Text) & "','" & SqlText(txPOD.Text) & "','"
                    ' The header records the login user and the client clock, sets active_status
                    ' to 'Y', and stores the mapped export/import flag as processing_indicator.
                    SO_cmd = SO_cmd + SqlText(txUserId.Text) + "','" & SqlText(Trim(sLoginUser)) & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','Y','" & SqlText(txRCVNo.Text) & "','" & SqlText(flag_status) & "','" & SqlText(txBerthNo.Text) & "')"
                    executed = Conn.Update_Insert_Delete_Data(SO_cmd, SqlConn)
                    ' Writing the reference back into txRefNo means the grid refresh shows this
                    ' reference, and the form has it for further saves.
                    If executed Then
                        txRefNo.Text = new_ref_no
                        gen.Updaterefno("SAOPER")
                        SO_cmd = ""
                        Conn.CloseConnection(SqlConn)
                        SqlConn = Conn.OpenConnection("")
                        ' Marks the vessel record that matches the header on voyage, callsign,
                        ' arrival date, flag and port of discharge. Its result is replaced by the
                        ' operator insert below.
                        SO_cmd = "Update vessel_edi Set mman_tran = 'Y' where voyage = '" & SqlText(txVoy.Text) & "' and callsign = '" & SqlText(txCallsign.Text) & "' and arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & SqlText(flag_status) & "' and port_of_discharge = '" & SqlText(txPOD.Text) & "'"
                        executed = Conn.Update_Insert_Delete_Data(SO_cmd, SqlConn)
                        Conn.CloseConnection(SqlConn)
                    Else
                        Conn.CloseConnection(SqlConn)
                        MsgBox("Update Unsuccess")
                        Exit Sub
                    End If
                    ' A fresh connection is opened for the first operator row, because the
                    ' previous one was closed after the vessel update.
                    SqlConn = Conn.OpenConnection("")
                    Dim cntr_insert As String = ""
                    Dim gwt_up As String = ""
                    Dim total_pkg_up As String = ""
                    Dim wt_unit_up As String = ""
                    Dim pkg_unit_up As String = ""
                    Dim no_hbl_up As String = ""
                    Dim no_cntr_up As String = ""
                    Dim opr_name_up As String = ""
                    Dim opr_branch_up As String = ""
                    Dim agent_up As String = ""
                    Dim status_up As String = ""
                    Dim status_N9 As String = ""
                    Dim status_bkk As String = ""
                    Dim status_lcb As String = ""
                    Dim status_md As String = ""
                    opr_name_up = cbOperator.Text
                    opr_branch_up = txOpBranch.Text
                    ' The counts and weights are formatted by gen.FormatNumber and placed unquoted
                    ' into numeric columns.
                    no_hbl_up = gen.FormatNumber(txNOHbl.Text, "2")
                    no_cntr_up = gen.FormatNumber(txNOCont.Text, "2")
                    gwt_up = gen.FormatNumber(txGross.Text, "2")
                    wt_unit_up = cbGUnit.Text
                    total_pkg_up = gen.FormatNumber(txPackage.Text, "2")
                    pkg_unit_up = cbPUnit.Text
                    agent_up = txAgent.Text
                    status_up = txStatus.Text
                    status_bkk = txStatus_bkk.Text
                    status_lcb = txStatus_lcb.Text
                    status_md = txStatus_md.Text
                    If status_up = "Accept" Then
                        status_up = "A"
                    ElseIf status_up = "Error" Then
                        status_up = "E"
                    ElseIf status_up = "Resend" Then
                        status_up = "R"
                    ElseIf status_up = "New" Then
                        status_up = "N"
                    ElseIf status_up = "Cancel" Then
                        status_up = "C"
                    End If
                    If status_bkk = "Accept" Then
                        status_bkk = "A"
                    ElseIf status_bkk = "Error" Then
                        status_bkk = "E"
                    ElseIf status_bkk = "Resend" Then
                        status_bkk = "R"
                    ElseIf status_bkk = "New" Then
                        status_bkk = "N"
                    ElseIf status_bkk = "Cancel" Then
                        status_bkk = "C"
                    End If
                    If status_lcb = "Accept" Then
                        status_lcb = "A"
                    ElseIf status_lcb = "Error" Then
                        status_lcb = "E"
                    ElseIf status_lcb = "Resend" Then
                        status_lcb = "R"
                    ElseIf status_lcb = "New" Then
                        status_lcb = "N"
                    ElseIf status_lcb = "Cancel" Then
                        status_lcb = "C"
                    End If
                    If status_md = "Accept" Then
                        status_md = "A"
                    ElseIf status_md = "Error" Then
                        status_md = "E"
                    ElseIf status_md = "Resend" Then
                        status_md = "R"
                    ElseIf status_md = "New" Then
                        status_md = "N"
                    ElseIf status_md = "Cancel" Then
                        status_md = "C"
                    End If
                    ' This value fills the last_entry column of the inserted row.
                    status_N9 = "N"

                    ' The first operator row of a new reference gets 1 for both seq_no and
                    ' priority_no.
                    new_seq_no = new_seq_no + 1
                    cntr_insert = "Insert INTO mman_bl_edi(seq_no,reference_no,voyage,callsign,arrival_date,priority_no, "
                    cntr_insert = cntr_insert + "gwt,wt_unit ,total_pkg , pkg_unit, no_hbl, no_container,agent_code, container_opt_tax_id, container_opt_branch,"
                    cntr_insert = cntr_insert + " last_user, last_update, label_status, last_entry, active_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b)values"
                    ' The operator combo text is stored as container_opt_tax_id. The update path
                    ' later uses that column, with the reference, to find the row.
                    cntr_insert = cntr_insert + "(" + new_seq_no.ToString + ",'" + new_ref_no + "','" & SqlText(txVoy.Text) & "','" & SqlText(txCallsign.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," + new_seq_no.ToString + ","
                    cntr_insert = cntr_insert + gwt_up + ",'" + SqlText(wt_unit_up) + "'," + total_pkg_up + ",'" + SqlText(pkg_unit_up) + "'," + no_hbl_up + "," + no_cntr_up + ",'"
                    ' New rows use the server clock through getdate(), unlike the header, which
                    ' used the client's Now. label_status, last_entry and the bkk, lcb, md and b2b
                    ' statuses start as 'N', and active_status as 'Y'.
                    cntr_insert = cntr_insert + SqlText(agent_up) + "','" & SqlText(cbOperator.Text) & "','" & SqlText(opr_branch_up) & "','" & SqlText(sLoginUser) & "',getdate(),'N','" & status_N9 & "','Y','N','N','N','N')"
                    executed = Conn.Update_Insert_Delete_Data(cntr_insert, SqlConn)

                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    MsgBox(ex.ToString)
                    Conn.CloseConnection(SqlConn)
                End Try
            Else
                ' A reference already exists, so the header is updated and one operator row is
                ' added or changed.
                Dim new_seq_CUP As Integer = 0
                SqlConn = Conn.OpenConnection("")
                new_ref_no = txRefNo.Text
                Dim Cntr_mst_update As String = ""
                Cntr_mst_update = "Update mman_edi Set received_ctrn_no = '" & SqlText(txRCVNo.Text) & "' ,arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                Cntr_mst_update = Cntr_mst_update + " Where reference_no = '" + SqlText(new_ref_no) + "'"
                executed = Conn.Update_Insert_Delete_Data(Cntr_mst_update, SqlConn)

                Dim cntr_update As String = ""
                Dim old_opr_name_up As String = ""
                Dim opr_name_up As String = ""
                Dim opr_branch_up As String = ""
                Dim gwt_up As String = ""
                Dim total_pkg_up As String = ""
                Dim wt_unit_up As String = ""
                Dim pkg_unit_up As String = ""
                Dim no_hbl_up As String = ""
                Dim no_cntr_up As String = ""
                Dim agent_up As String = ""
                Dim status_up As String = ""
                Dim status_N9 As String = ""
                Dim status_bkk As String = ""
                Dim status_lcb As String = ""
                Dim status_md As String = ""
                opr_name_up = cbOperator.Text
                ' If reading the previous operator fails, the old tax id falls back to an empty
                ' string.
                Try
                    old_opr_name_up = cbOperator_old.Text
                Catch ex As Exception
                    old_opr_name_up = ""
                End Try

                opr_branch_up = txOpBranch.Text
                no_hbl_up = gen.FormatNumber(txNOHbl.Text, "2")
                no_cntr_up = gen.FormatNumber(txNOCont.Text, "2")
                gwt_up = gen.FormatNumber(txGross.Text, "2")
                wt_unit_up = cbGUnit.Text
                total_pkg_up = gen.FormatNumber(txPackage.Text, "2")
                pkg_unit_up = cbPUnit.Text
                agent_up = txAgent.Text
                status_up = txStatus.Text
                status_bkk = txStatus_bkk.Text
                status_lcb = txStatus_lcb.Text
                status_md = txStatus_md.Text
                If status_up = "Accept" Then
                    status_up = "A"
                ElseIf status_up = "Error" Then
                    status_up = "E"
                ElseIf status_up = "Resend" Then
                    status_up = "R"
                ElseIf status_up = "New" Then
                    status_up = "N"
                ElseIf status_up = "Cancel" Then
                    status_up = "C"
                End If
                If status_bkk = "Accept" Then
                    status_bkk = "A"
                ElseIf status_bkk = "Error" Then
                    status_bkk = "E"
                ElseIf status_bkk = "Resend" Then
                    status_bkk = "R"
                ElseIf status_bkk = "New" Then
                    status_bkk = "N"
                ElseIf status_bkk = "Cancel" Then
                    status_bkk = "C"
                End If
                If status_lcb = "Accept" Then
                    status_lcb = "A"
                ElseIf status_lcb = "Error" Then
                    status_lcb = "E"
                ElseIf status_lcb = "Resend" Then
                    status_lcb = "R"
                ElseIf status_lcb = "New" Then
                    status_lcb = "N"
                ElseIf status_lcb = "Cancel" Then
                    status_lcb = "C"
                End If
                If status_md = "Accept" Then
                    status_md = "A"
                ElseIf status_md = "Error" Then
                    status_md = "E"
                ElseIf status_md = "Resend" Then
                    status_md = "R"
                ElseIf status_md = "New" Then
                    status_md = "N"
                ElseIf status_md = "Cancel" Then
                    status_md = "C"
                End If
                status_N9 = "N"
                ' No previous operator means a new operator row is being added. Otherwise the row
                ' that carries the previous tax id is edited.
                If cbOperator_old.Text = "" Then
                    ' The new row's number is one more than the rows listed, so 3 listed rows give
                    ' 4, and an empty list gives 1. The same number is used as priority_no.
                    If lsSAOMAN.Items.Count > 0 Then
                        new_seq_CUP = lsSAOMAN.Items.Count + 1
                    Else
                        new_seq_CUP = 1
                    End If
                    Dim chkseq As Integer = 0
                    ' One reference may hold a given operator tax id only once. A duplicate is
                    ' reported, the operator field gets focus, and nothing is inserted.
                    Dim chkseq_sqlstr As String = "Select * from mman_bl_edi Where reference_no = '" + SqlText(new_ref_no) + "' and container_opt_tax_id = '" + SqlText(opr_name_up) + "'"
                    chkseq = Conn.SelectData(chkseq_sqlstr, "CNT_sel", SqlConn)
                    If chkseq > 0 Then
                        MsgBox("Container Operator Tax ID ซ้ำ กรุณาป้อนใหม่")
                        cbOperator.Select()
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End If
                    cntr_update = "Insert INTO mman_bl_edi(seq_no,reference_no,voyage,callsign,arrival_date,priority_no, "
                    cntr_update = cntr_update + "gwt,wt_unit ,total_pkg , pkg_unit, no_hbl, no_container,agent_code, container_opt_tax_id, container_opt_branch,"
                    cntr_update = cntr_update + " last_user, last_update, label_status, last_entry, active_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b)values"
                    cntr_update = cntr_update + "(" + new_seq_CUP.ToString + ",'" + SqlText(new_ref_no) + "','" & SqlText(txVoy.Text) & "','" & SqlText(txCallsign.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," + new_seq_CUP.ToString + ","
                    cntr_update = cntr_update + gwt_up + ",'" + SqlText(wt_unit_up) + "'," + total_pkg_up + ",'" + SqlText(pkg_unit_up) + "'," + no_hbl_up + "," + no_cntr_up + ",'"
                    cntr_update = cntr_update + SqlText(agent_up) + "','" & SqlText(cbOperator.Text) & "','" & SqlText(opr_branch_up) & "','" & SqlText(sLoginUser) & "',getdate(),'N','" & status_N9 & "','Y','N','N','N','N')"
                Else
                    ' Keyed on the old tax id so the operator itself can be changed. seq_no,
                    ' priority_no and the status columns keep their stored values.
                    cntr_update = "Update mman_bl_edi Set container_opt_tax_id = '" & SqlText(cbOperator.Text) & "',container_opt_branch = '" & SqlText(opr_branch_up) & "'"
                    cntr_update = cntr_update + ",gwt = " + gwt_up + ",wt_unit = '" + SqlText(wt_unit_up) + "',total_pkg = " + total_pkg_up + ",pkg_unit = '" + SqlText(pkg_unit_up) + "',no_hbl = " + no_hbl_up + ",no_container = " + no_cntr_up + ",arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                    cntr_update = cntr_update + " Where reference_no = '" + SqlText(new_ref_no) + "' and container_opt_tax_id = '" + SqlText(old_opr_name_up) + "'"
                End If
                ' The result of this insert or update decides the message shown below.
                executed = Conn.Update_Insert_Delete_Data(cntr_update, SqlConn)
                Conn.CloseConnection(SqlConn)
            End If

            ' Success is judged only by the last statement each path ran, not by the earlier
            ' header or vessel statements.
            If executed Then
                MsgBox("Update Success")
            Else
                MsgBox("Update Unsuccess")

            End If
            Conn.CloseConnection(SqlConn)
            Set_DataGrid(txRefNo.Text)

        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try
        ' Reached after success, failure or a caught exception, but not after the early exits for
        ' validation, a taken reference or a duplicate operator.
        EmptyField()
        btAdd.Enabled = True
    End Sub

    ''' <summary>
    ''' Sets every operator row of the reference that has the same agent code to label_status 'R'.
    ''' The other status columns are left unchanged.
    ''' </summary>
    Private Sub btResend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResend.Click
        ' Without an agent code there is no row to match, so nothing is done.
        If txAgent.Text = "" Then
            Exit Sub
        End If

        ' Only rows whose status text reads Cancel or Send are flagged. The statement's result is
        ' not checked, and no message is shown either way.
        If txStatus.Text = "Cancel" Or txStatus.Text = "Send" Then
            SqlConn = Conn.OpenConnection("")
            Dim up_req_no_cmd As String = "Update mman_bl_edi set label_status = 'R' where reference_no = '" + SqlText(txRefNo.Text) + "' and agent_code = '" & SqlText(txAgent.Text) & "'"
            Conn.Update_Insert_Delete_Data(up_req_no_cmd, SqlConn)
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

End Class
