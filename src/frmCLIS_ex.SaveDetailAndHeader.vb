' Saves a container list header and its container detail rows from this form into SQL Server
' tables, building each statement as SQL text. The header save must run first: it creates a
' reference number and a baplie_edi row, and the detail save refuses to run until txRefNo holds
' that reference. The detail save either inserts a new baplie_bl_edi row or updates the row found
' by the old container number. It then replaces that container's baplie_rack_det rows with the
' rows in lsSubDet, flagging the last one. Both handlers share the form's SqlConn field, and every
' text value passes through SqlStr before it is placed between quotes.
Imports System.Data.SqlClient
Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks the required fields, then picks insert or update from txContainerNo_old. The final
    ''' message depends on RackSaved, which holds the result of the last statement run. If the
    ''' detail statement fails, no rack rows are written and "Unsuccess" is shown.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim cntNo As String = ""
        Dim strRDet As String = ""
        ' Each Update_Insert_Delete_Data call overwrites this flag. When rack rows exist, the
        ' result of the last rack insert decides the message, not the detail row.
        Dim RackSaved As Boolean = False
        Dim RefNo As String = ""
        Dim BlNo As String = ""
        Dim conSizeType As String = ""
        Try

            ' The container number is part of every key used below, so an empty value stops the
            ' save before any database work.
            If txContainerNo.Text = "" Then
                MsgBox("กรุณาใส่ค่า Container No. ก่อน Save ")

                txContainerNo.Select()
                Exit Sub
            End If

            'ตรวจสอบ Container IMO Class 
            If cbUNNo.Text <> "" Then
                ' UN No. and IMO Class must be given together. If either is set alone, the save
                ' stops and focus moves to the empty one.
                If cbIMOClass.Text = "" Then
                    MsgBox("มีค่า UN No. ต้องป้อนค่า IMO Class ก่อน Save ")
                    cbIMOClass.Select()
                    Exit Sub
                End If
            ElseIf cbIMOClass.Text <> "" Then
                MsgBox("มีค่า IMO Class ต้องป้อนค่า UN No. ก่อน Save ")
                cbUNNo.Select()
                Exit Sub
            End If

            ' Detail rows hang off the header reference. btHSave fills txRefNo only after the
            ' header insert succeeds.
            If txRefNo.Text = "" Then
                MsgBox("กรุณาบันทึก Hearder ก่อนทำการบันทึกข้อมูล Container List Detail")
                Exit Sub
            End If
            ' This connection serves the duplicate check. Later steps in the insert branch open
            ' and close their own.
            SqlConn = Conn.OpenConnection("")

            'ตรวจสอบเช็ก Container_No ถ้าซ้ำจะไม่ดำเนินการ insert ถัดไป
            Dim nChk As Integer = 0
            ' An empty old container number means a new row. Otherwise the form is editing a row
            ' whose original key is kept in txContainerNo_old.
            If txContainerNo_old.Text = "" Then
                RefNo = txRefNo.Text
                cntNo = txContainerNo.Text
                ' A positive result from SelectData counts as an existing row for this reference
                ' and container, and the save stops.
                nChk = Conn.SelectData("Select * From baplie_bl_edi Where reference_no = '" & SqlStr(RefNo) & "' and container_no = '" & SqlStr(cntNo) & "' ", "cnt", SqlConn)
                If nChk > 0 Then
                    Call MessageBox.Show("Container No : " & cntNo & " Duplicate In Data Please Check !!!!", "Warning !!!")
                    txContainerNo.Select()
                    Exit Sub
                End If

                ' The next sequence number is the listed row count plus one. For example, 3 listed
                ' rows give 4 and an empty list gives 1. The value is written to both seq_no and
                ' priority_no.
                Dim NSeq As Integer = 0
                If lsCLIS.Items.Count > 0 Then
                    NSeq = lsCLIS.Items.Count + 1
                Else
                    NSeq = 1
                End If

                Dim strsql As String = ""
                Dim conType As String = ""
                Dim conAction As String = ""
                Dim conStatus As String = ""
                Dim conIMO As String = ""
                Dim conUN As String = ""
                Dim conMaterial As String = ""

                ' Optional combos stay "" when their text is empty. For action, type, material, UN
                ' and IMO the stored value is SelectedValue, while size type and status store the
                ' visible text.
                If cbContSizeType.Text <> "" Then
                    conSizeType = cbContSizeType.Text
                End If
                If cbContAction.Text <> "" Then
                    conAction = cbContAction.SelectedValue.ToString
                End If
                If txCon_status.Text <> "" Then
                    conStatus = txCon_status.Text
                End If
                If cbContType.Text <> "" Then
                    conType = cbContType.SelectedValue.ToString
                End If
                If cbContMeter.Text <> "" Then
                    conMaterial = cbContMeter.SelectedValue.ToString
                End If

                If cbUNNo.Text <> "" Then
                    conUN = cbUNNo.SelectedValue.ToString
                End If
                If cbIMOClass.Text <> "" Then
                    conIMO = cbIMOClass.SelectedValue.ToString
                End If

                ' The column list and the value list below must stay in the same order. The values
                ' fix bl_no to '1', last_entry and label_status to 'N', active_status to 'Y', and
                ' all four per-site label statuses to 'N'.
                strRDet = "Insert INTO baplie_bl_edi(seq_no, priority_no, reference_no, voyage, callsign, arrival_date,  bl_no, container_no, container_opt_tax_id, conrtainer_opt_branch,pol,original_pol, pod, delivery_place,"
                strRDet = strRDet & "shed_number, transit_pod, final_port, stowage_position, second_vessel_callsign, second_voyage_no, container_sizetype, container_action, status, container_type,"
                strRDet = strRDet & "container_material, reefer_temperature, msg_status, overheight, overlength_fore, overlength_after, overwidth_right, overwidth_left, seal_no, un_number, imo_class, commodity_name, "
                strRDet = strRDet & "gwt, wt_unit, freetext_remark, last_user, last_update, last_entry, label_status, active_status,container_length,container_height,container_weight,container_size, label_status_bkk, label_status_lcb, label_status_md,label_status_b2b,container_status_seq,cnee_name)values"
                strRDet = strRDet & "(" & NSeq.ToString & "," & NSeq.ToString & ",'" & SqlStr(RefNo) & "','" & SqlStr(txVoy.Text) & "','"
                strRDet = strRDet & SqlStr(txCallsign.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','1','"
                strRDet = strRDet & SqlStr(txContainerNo.Text) & "','" & SqlStr(cbOperator.Text) & "','" & SqlStr(txOptBranch.Text) & "','" & SqlStr(txPOL.Text) & "','" & SqlStr(txOrigin.Text) & "','" & SqlStr(txPOD.Text) & "','" & SqlStr(txDel.Text) & "','"
                strRDet = strRDet & SqlStr(cbShed.Text) & "','" & SqlStr(txTransit.Text) & "','" & SqlStr(txFinal.Text) & "','" & SqlStr(txStowage.Text) & "','" & SqlStr(tx2Vessel.Text) & "','" & SqlStr(tx2Voy.Text) & "','" & SqlStr(conSizeType) & "','" & SqlStr(conAction) & "','"
                strRDet = strRDet & SqlStr(conStatus) & "','" & SqlStr(conType) & "','" & SqlStr(conMaterial) & "','" & SqlStr(txTemperature.Text) & "','" & SqlStr(cbTemper.Text) & "','" & SqlStr(txOverHeight.Text) & "','" & SqlStr(txOverFore.Text) & "','" & SqlStr(txOverAfter.Text) & "','"
                strRDet = strRDet & SqlStr(txOverRight.Text) & "','" & SqlStr(txOverLeft.Text) & "','" & SqlStr(txEseal.Text) & "','" & SqlStr(conUN) & "','" & SqlStr(conIMO) & "','" & SqlStr(txCommodity.Text) & "',"
                ' Gross weight goes in unquoted, as the number returned by gen.FormatNumber with
                ' "2". Length and height are converted by conLenToCode and conHighToCode, and
                ' height also uses txW. last_update comes from the server's getdate().
                strRDet = strRDet & gen.FormatNumber(txGross.Text, "2") & ",'" & SqlStr(cbGUnit.Text) & "','" & SqlStr(txRemark.Text) & "','" & SqlStr(sLoginUser) & "',getdate(),'N','N','Y','" & SqlStr(conLenToCode(cbLen.Text, 1)) & "','" & SqlStr(conHighToCode(cbHigh.Text, txW.Text, 1)) & "','" & SqlStr(txW.Text) & "','" & SqlStr(cbISOType.Text) & "','N','N','N','N','" & SqlStr(txStatus_seq.Text) & "','" & SqlStr(txCnee.Text) & "')"

                SqlConn = Conn.OpenConnection("")
                ' The result of this insert decides whether the rack rows are rewritten.
                RackSaved = Conn.Update_Insert_Delete_Data(strRDet, SqlConn)
                Conn.CloseConnection(SqlConn)
                ' All five status boxes show "New" whether or not the insert succeeded.
                txStatus.Text = "New"
                txStatus_bkk.Text = "New"
                txStatus_lcb.Text = "New"
                txStatus_md.Text = "New"
                txStatus_b2b.Text = "New"

                If RackSaved = True Then
                    ' Existing rack rows for this reference and container are deleted first. The
                    ' loop then writes the full set from lsSubDet, so saving again does not
                    ' duplicate rows.
                    strsql = "Delete From baplie_rack_det where reference_no = '" & SqlStr(RefNo) & "' and container_no = '" & SqlStr(txContainerNo.Text) & "'"
                    SqlConn = Conn.OpenConnection("")
                    Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                    Conn.CloseConnection(SqlConn)

                    ' Reads subitem 3 as rack number, 4 as weight, 5 as description and 6 as
                    ' sequence. Only the final row gets last_entry 'Y', so 3 rows give N, N, Y. An
                    ' empty list inserts nothing, and RackSaved keeps the detail insert's result.
                    For i As Integer = 0 To lsSubDet.Items.Count - 1
                        Dim rackNo As String = ""
                        Dim rackDescription As String = ""
                        Dim containerWt As String = ""
                        Dim conLast As String = ""
                        Dim seq As String = ""

                        With lsSubDet
                            rackNo = .Items(i).SubItems(3).Text  'rackno
                            rackDescription = .Items(i).SubItems(5).Text 'Rack Description
                            containerWt = gen.FormatNumber(.Items(i).SubItems(4).Text, "2") 'Container Wt
                            seq = .Items(i).SubItems(6).Text 'seq_no
                            If i = lsSubDet.Items.Count - 1 Then
                                conLast = "Y"
                            Else
                                conLast = "N"
                            End If
                        End With
                        ' container_wt is written without quotes, as the formatted number.
                        strRDet = "Insert INTO baplie_rack_det(reference_no,seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry)values"
                        strRDet = strRDet & "('" & SqlStr(RefNo) & "','" & SqlStr(seq) & "','1','" & SqlStr(txContainerNo.Text) & "','" & SqlStr(rackNo) & "','" & SqlStr(rackDescription) & "'," & containerWt & ",'" & conLast & "')"

                        SqlConn = Conn.OpenConnection("")
                        RackSaved = Conn.Update_Insert_Delete_Data(strRDet, SqlConn)
                        Conn.CloseConnection(SqlConn)
                    Next

                End If

            Else
                ' Update branch: the same optional values are collected, but UN No. and IMO Class
                ' come from the combo text here.
                cntNo = txContainerNo.Text
                Dim strsql As String = ""
                Dim conType As String = ""
                Dim conAction As String = ""
                Dim conStatus As String = ""
                Dim conIMO As String = ""
                Dim conUN As String = ""
                Dim conMaterial As String = ""

                If cbContSizeType.Text <> "" Then
                    conSizeType = cbContSizeType.Text
                End If
                If cbContAction.Text <> "" Then
                    conAction = cbContAction.SelectedValue.ToString
                End If
                If txCon_status.Text <> "" Then
                    conStatus = txCon_status.Text
                End If
                If cbContType.Text <> "" Then
                    conType = cbContType.SelectedValue.ToString
                End If
                If cbContMeter.Text <> "" Then
                    conMaterial = cbContMeter.SelectedValue.ToString
                End If

                If cbUNNo.Text <> "" Then
                    conUN = cbUNNo.Text
                End If
                If cbIMOClass.Text <> "" Then
                    conIMO = cbIMOClass.Text
                End If

                ' container_no is set to the new value while the WHERE clause uses the old one, so
                ' the container can be renamed. seq_no, voyage, callsign, arrival_date and the
                ' label statuses are left as they are.
                strRDet = "Update baplie_bl_edi Set container_no = '" & SqlStr(txContainerNo.Text) & "',container_opt_tax_id = '" & SqlStr(cbOperator.Text) & "', conrtainer_opt_branch = '" & SqlStr(txOptBranch.Text) & "' "
                strRDet = strRDet & ",pol = '" & SqlStr(txPOL.Text) & "' ,original_pol = '" & SqlStr(txOrigin.Text) & "' , pod = '" & SqlStr(txPOD.Text) & "', delivery_place = '" & SqlStr(txDel.Text) & "',container_status_seq = '" & SqlStr(txStatus_seq.Text) & "',"
                strRDet = strRDet & "shed_number = '" & SqlStr(cbShed.Text) & "', transit_pod = '" & SqlStr(txTransit.Text) & "', final_port = '" & SqlStr(txFinal.Text) & "', stowage_position = '" & SqlStr(txStowage.Text) & "', second_vessel_callsign = '" & SqlStr(tx2Vessel.Text) & "', second_voyage_no = '" & SqlStr(tx2Voy.Text) & "', container_sizetype = '" & SqlStr(conSizeType) & "', container_action = '" & SqlStr(conAction) & "', status = '" & SqlStr(conStatus) & "', container_type = '" & SqlStr(conType) & "',"
                strRDet = strRDet & "container_material = '" & SqlStr(conMaterial) & "', reefer_temperature = '" & SqlStr(txTemperature.Text) & "',msg_status = '" & SqlStr(cbTemper.Text) & "', overheight = '" & SqlStr(txOverHeight.Text) & "', overlength_fore = '" & SqlStr(txOverFore.Text) & "', overlength_after = '" & SqlStr(txOverAfter.Text) & "', overwidth_right = '" & SqlStr(txOverRight.Text) & "', overwidth_left = '" & SqlStr(txOverLeft.Text) & "', seal_no = '" & SqlStr(txEseal.Text) & "', un_number = '" & SqlStr(conUN) & "', imo_class = '" & SqlStr(conIMO) & "', commodity_name = '" & SqlStr(txCommodity.Text) & "', "
                strRDet = strRDet & "gwt = " & gen.FormatNumber(txGross.Text, "2") & ", wt_unit = '" & SqlStr(cbGUnit.Text) & "', freetext_remark = '" & SqlStr(txRemark.Text) & "', last_user = '" & SqlStr(sLoginUser) & "', last_update = getdate(), container_length = '" & SqlStr(conLenToCode(cbLen.Text, 1)) & "', container_height = '" & SqlStr(conHighToCode(cbHigh.Text, txW.Text, 1)) & "', container_weight = '" & SqlStr(txW.Text) & "', container_size = '" & SqlStr(cbISOType.Text) & "',cnee_name = '" & SqlStr(txCnee.Text) & "'"
                strRDet = strRDet & " where reference_no = '" & SqlStr(txRefNo.Text) & "' and container_no = '" & SqlStr(txContainerNo_old.Text) & "'"

                ' In this branch one connection carries the update, the delete and all rack
                ' inserts. It is closed after the loop only when the update succeeded, and
                ' otherwise at the end of the Try.
                SqlConn = Conn.OpenConnection("")
                RackSaved = Conn.Update_Insert_Delete_Data(strRDet, SqlConn)

                If RackSaved = True Then
                    ' The delete uses the old container number and the inserts use the new one, so
                    ' rack rows follow a renamed container.
                    strsql = "Delete From baplie_rack_det where reference_no = '" & SqlStr(txRefNo.Text) & "' and container_no = '" & SqlStr(txContainerNo_old.Text) & "'"
                    Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                    For i As Integer = 0 To lsSubDet.Items.Count - 1
                        Dim rackNo As String = ""
                        Dim rackDescription As String = ""
                        Dim containerWt As String = ""
                        Dim conLast As String = ""
                        Dim seq As String = ""


                        With lsSubDet
                            rackNo = .Items(i).SubItems(3).Text  'rackno
                            rackDescription = .Items(i).SubItems(5).Text 'Rack Description
                            containerWt = gen.FormatNumber(.Items(i).SubItems(4).Text, "2") 'Container Wt
                            ' Rack rows are renumbered from their position instead of subitem 6.
                            ' The integer is stored into a String, so i = 0 gives "1".
                            seq = i + 1
                            If i = lsSubDet.Items.Count - 1 Then
                                conLast = "Y"
                            Else
                                conLast = "N"
                            End If
                        End With

                        strRDet = "Insert INTO baplie_rack_det(reference_no,seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry)values"
                        strRDet = strRDet & "('" & SqlStr(txRefNo.Text) & "','" & SqlStr(seq) & "','1','" & SqlStr(txContainerNo.Text) & "','" & SqlStr(rackNo) & "','" & SqlStr(rackDescription) & "'," & containerWt & ",'" & conLast & "')"

                        RackSaved = Conn.Update_Insert_Delete_Data(strRDet, SqlConn)

                    Next
                    Conn.CloseConnection(SqlConn)

                End If

            End If
            ' On success, reloads the grid for this reference, calls goContno with the saved
            ' container number and hides the rack group box.
            If RackSaved = True Then
                MsgBox("Save Detail Success")
                Call Set_DataGrid(txRefNo.Text)
                Call goContno(cntNo)

                gbRack.Visible = False
            Else
                MsgBox("Save Detail Unsuccess")
            End If
            ' This close covers paths where a branch left the connection open, such as a failed
            ' update.
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Any exception shows its full text, and the shared connection is closed.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

    ''' <summary>
    ''' Header save. Processing text is compared in upper case: EXPORT is stored as "22", IMPORT as
    ''' "23", and anything else as typed. An empty txRefNo creates a new header; otherwise the
    ''' existing one is updated.
    ''' </summary>
    Private Sub btHSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHSave.Click
        Dim strthead As String = ""
        Dim strthead2 As String = ""
        Dim IsSaved As Boolean = False
        Dim RefNo As String = ""
        Dim strProcess As String = ""
        If UCase(txProcessing.Text) = "EXPORT" Then
            strProcess = "22"
        ElseIf UCase(txProcessing.Text) = "IMPORT" Then
            strProcess = "23"
        Else
            strProcess = txProcessing.Text
        End If

        Try

            If txRefNo.Text = "" Then
                Dim nChk As Integer = 0
                ' The header sequence is gen.getSeqNo("baplie_edi") plus one. For example, a
                ' returned 41 is stored as 42.
                Dim seq_no As Integer = gen.getSeqNo("baplie_edi")

                seq_no = seq_no + 1
                ' A fresh reference comes from GenerateRefno("CLIS", ""). If a baplie_edi row
                ' already uses it, the save stops and asks the user to save again. Updaterefno
                ' runs only after a successful insert.
                RefNo = gen.GenerateRefno("CLIS", "")
                SqlConn = Conn.OpenConnection("")
                Try

                    'sCheck Reference Last Update
                    strthead2 = "Select * From baplie_edi where reference_no = '" & SqlStr(RefNo) & "'"
                    nChk = 0
                    nChk = Conn.SelectData(strthead2, "chkRef", SqlConn)
                    If nChk > 0 Then
                        Call MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End If

                    ' last_update here uses the client clock (Now), formatted with the invariant
                    ' culture, unlike the detail rows, which use getdate().
                    strthead = "Insert INTO baplie_edi( seq_no, reference_no,received_ctrn_no, shipagent_code, voyage, arrival_date, callsign, processing_indicator,"
                    strthead = strthead & "shipagent_tax_id, shipagent_branch,  edi_user_id,   last_user,  last_update, active_status,berth_no)values"
                    strthead = strthead & "(" & seq_no.ToString & ",'" & SqlStr(RefNo) & "','" & SqlStr(txRCNNo.Text) & "','" & SqlStr(txShipCode.Text) & "','" & SqlStr(txVoy.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                    strthead = strthead & SqlStr(txCallsign.Text) & "','" & SqlStr(strProcess) & "','" & SqlStr(txShipagentId.Text) & "','"
                    strthead = strthead & SqlStr(txShipBranch.Text) & "','" & SqlStr(txUserId.Text) & "','" & SqlStr(Trim(sLoginUser)) & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','Y','" & SqlStr(txBerthNo.Text) & "')"

                    SqlConn = Conn.OpenConnection("")
                    IsSaved = Conn.Update_Insert_Delete_Data(strthead, SqlConn)
                    Conn.CloseConnection(SqlConn)

                    If IsSaved = True Then
                        ' Setting txRefNo only on success enables the detail save. It also makes
                        ' the next header save take the update branch.
                        txRefNo.Text = RefNo
                        gen.Updaterefno("CLIS")

                        Dim strvessel As String = ""
                        SqlConn = Conn.OpenConnection("")

                        ' Flags baplie_tran = 'Y' on the vessel_edi row with matching voyage,
                        ' callsign, exact arrival timestamp and processing indicator. IsSaved is
                        ' overwritten, so the header message reports this update.
                        strvessel = "Update vessel_edi Set baplie_tran = 'Y' where voyage = '" & SqlStr(txVoy.Text) & "' and callsign = '" & SqlStr(txCallsign.Text) & "' and arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & SqlStr(strProcess) & "'"
                        IsSaved = Conn.Update_Insert_Delete_Data(strvessel, SqlConn)
                        Conn.CloseConnection(SqlConn)
                    End If


                    If IsSaved = True Then
                        MsgBox("Save Header Success")
                    Else
                        MsgBox("Save Header Unsuccess")
                    End If
                    Conn.CloseConnection(SqlConn)
                Catch
                    ' Any failure inside header creation shows "Unsuccess" and closes the
                    ' connection.
                    MsgBox("Save Header Unsuccess")
                    Conn.CloseConnection(SqlConn)
                End Try

            Else
                ' Editing an existing header changes only received_ctrn_no and arrival_date. The
                ' new arrival date is then copied to every detail row of the reference.
                SqlConn = Conn.OpenConnection("")

                RefNo = txRefNo.Text

                strthead2 = "Update baplie_edi Set received_ctrn_no = '" & SqlStr(txRCNNo.Text) & "',arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                strthead2 = strthead2 & " Where reference_no = '" & SqlStr(RefNo) & "'"
                IsSaved = Conn.Update_Insert_Delete_Data(strthead2, SqlConn)

                strthead2 = "Update baplie_bl_edi Set arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                strthead2 = strthead2 & " Where reference_no = '" & SqlStr(RefNo) & "'"
                ' IsSaved is overwritten here, so the message reflects only the detail date
                ' update.
                IsSaved = Conn.Update_Insert_Delete_Data(strthead2, SqlConn)

                If IsSaved = True Then
                    MsgBox("Save Header Success")
                Else
                    MsgBox("Save Header Unsuccess")
                End If
                Conn.CloseConnection(SqlConn)

            End If
        Catch
            ' An exception in the outer block only closes the connection; no message is shown.
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

    ''' <summary>
    ''' Converts any value to text, so Nothing becomes an empty string. It doubles single quotes so
    ''' the value fits inside a quoted SQL literal: O'Neil becomes O''Neil. Numeric values such as
    ''' gross and rack weight are added unquoted and do not pass through here.
    ''' </summary>
    Private Shared Function SqlStr(ByVal value As Object) As String
        Return Convert.ToString(value).Replace("'", "''")
    End Function


End Class
