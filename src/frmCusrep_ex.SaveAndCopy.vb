' Saves and copies records held in two tables, a header row in cusrep_edi and a detail row in
' cusrep_det_edi linked by reference_no, and handles the close button and a few combo-box key and
' leave events. Saving checks required fields and fills defaults into optional ones. It then
' either inserts a new header and detail under a freshly generated reference, when txRefno is
' empty, or updates both rows for the shown reference and pushes the berth number to related
' vessel and manifest tables. Copying duplicates the stored rows of the shown reference under a
' new reference, and deletes the new rows if an exception occurs. All database work goes through
' Conn with the form-level SqlConn, using SQL text built with single quotes in control values
' doubled.
Imports eman.ChkConn
Imports eman.genEDI
Partial Public Class frmCusrep_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validation runs in a fixed order and stops at the first missing required field, showing a
    ''' message and moving focus to that control, so nothing is written until every check passes.
    ''' Blank optional fields get their defaults written into the controls themselves, so the user
    ''' sees the values that were stored.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strdetSQL As String = ""

        Dim sHead_sSQL As String = ""
        Dim sHead_Reference As String = ""
        Dim bSSQL As Boolean = False
        Dim bChk As Boolean = False
        Dim tmpselPort As String = ""
        Dim tmpselLastPort As String = ""
        Dim iNum As Integer
        Dim tmpDt As DataTable
        Dim tmpDs As DataSet

        Try
            If cbCallsign.Text = "" Then
                MsgBox("กรุณาใส่ค่า Callsign ก่อนทำการบันทึก ")
                cbCallsign.Select()
                Exit Sub
            End If
            If cbModTran.Text = "" Then
                MsgBox("กรุณาใส่ค่า Mode of Transport ก่อนทำการบันทึก")
                cbModTran.Select()
                Exit Sub
            End If

            If cbProcess.Text = "" Then
                MsgBox("กรุณาใส่ค่า Processing Indicator ก่อนทำการบันทึก ")
                cbProcess.Select()
                Exit Sub
            End If

            If cbTypeTran.Text = "" Then
                MsgBox("กรุณาใส่ค่า Type of Transport ก่อนทำการบันทึก")
                cbTypeTran.Select()
                Exit Sub
            End If
            If txMaster.Text = "" Then
                MsgBox("กรุณาใส่ค่า Master Name ก่อนทำการบันทึก")
                txMaster.Select()
                Exit Sub
            End If
            If txVessel.Text = "" Then
                MsgBox("กรุณาใส่ค่า Vessel Name ก่อนทำการบันทึก")
                txVessel.Select()
                Exit Sub
            End If
            If cbMessage.Text = "" Then
                ' Empty text alone doesn't block the save. The save is refused only when the
                ' selected value is also DBNull or Nothing, so a bound selection with no displayed
                ' text still passes.
                If IsDBNull(cbMessage.SelectedValue) OrElse cbMessage.SelectedValue Is Nothing Then
                    MsgBox("กรุณาใส่ค่า Message Function ก่อนทำการบันทึก ")
                    cbMessage.Select()
                    Exit Sub
                End If

            End If
            ' Berth number is required only when the mode of transport's selected value is "1";
            ' for any other value an empty berth number is saved as it is. If SelectedValue is
            ' Nothing, ToString throws and the Catch below shows the exception text.
            If cbModTran.SelectedValue.ToString() = "1" Then
                If txBerthNo.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Berth No. ก่อนทำการบันทึก")
                    txBerthNo.Select()
                    Exit Sub
                End If
            End If
            If txNextport.Text = "" Then
                MsgBox("กรุณาใส่ค่า Next Port ก่อนทำการบันทึก ")
                txNextport.Select()
                Exit Sub
            End If
            If txLastport.Text = "" Then
                MsgBox("กรุณาใส่ค่า Last Port ก่อนทำการบันทึก ")
                txLastport.Select()
                Exit Sub
            End If
            ' Blank optional fields get defaults before any SQL is built: "N/A" for the IMO number
            ' and "0" for the tonnage and count fields, so those columns never receive empty text
            ' from this method.
            If txShipIMO.Text = "" Then
                txShipIMO.Text = "N/A"
            End If
            If txNet.Text = "" Then
                txNet.Text = "0"
            End If
            If txGross.Text = "" Then
                txGross.Text = "0"
            End If
            If txDead.Text = "" Then
                txDead.Text = "0"
            End If
            If txMBLNo.Text = "" Then
                txMBLNo.Text = "0"
            End If
            If txHBLNo.Text = "" Then
                txHBLNo.Text = "0"
            End If
            If txContNo.Text = "" Then
                txContNo.Text = "0"
            End If
            ' Gross weight and its unit stay required, unlike the neighbouring count fields that
            ' silently default to 0.
            If txGWeight.Text = "" Then
                MsgBox("กรุณาใส่ค่า Gross Weight ก่อนทำการบันทึก ")
                txGWeight.Select()
                Exit Sub
            End If
            If cbUnit.Text = "" Then
                MsgBox("กรุณาใส่ค่าหน่วย Gross Weight ก่อนทำการบันทึก ")
                cbUnit.Select()
                Exit Sub
            End If

            ' Trim makes a branch made only of spaces count as blank, so it is replaced as well.
            If Trim(txShipBranch.Text) = "" Then
                txShipBranch.Text = "000000"
            End If
            ' An empty reference box means a new record; a filled one means the shown reference is
            ' updated in place.
            If txRefno.Text = "" Then '///ถ้าเป็นการเพิ่มข้อมูลต้อง Gen อัตโนมัติ

                iNum = 0
                ' The duplicate check that follows covers the case where a row already exists
                ' under the reference just generated; the save is then abandoned and the user must
                ' save again. Validation exits above return before any connection is opened.
                sHead_Reference = gen.GenerateRefno("CUSREP", "")
                '*** Check Reference ซ้ำ **
                SqlConn = Conn.OpenConnection("")
                Dim sChkRef As String
                Dim iCntRef As Integer
                sChkRef = "Select * From cusrep_edi where reference_no = '" & sHead_Reference & "'"
                iCntRef = 0
                iCntRef = Conn.SelectData(sChkRef, "chkRef", SqlConn)
                If iCntRef > 0 Then
                    MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                End If


                ' The header stores arrival_date and last_update as invariant "yyyy-MM-dd
                ' HH:mm:ss" text, so the format does not depend on the PC's regional settings.
                ' Both shipagent_tax_id and shipagent_code take txShipId, and active_status starts
                ' as 'Y'.
                sHead_sSQL = "Insert INTO cusrep_edi(reference_no,voyage, callsign, arrival_date, processing_indicator, vessel, transport_mode, master_name, user_id, "
                sHead_sSQL = sHead_sSQL & " nationality, nrt, grt, dwt, shipIMO_no, port_of_discharge, type_of_transport, "
                sHead_sSQL = sHead_sSQL & "shipagent_tax_id,shipagent_branch,last_user, last_update, active_status,shipagent_code)values"
                sHead_sSQL = sHead_sSQL & "('" & sHead_Reference & "','" & txVoy.Text.Replace("'", "''") & "','" & cbCallsign.Text.Replace("'", "''") & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                sHead_sSQL = sHead_sSQL & cbProcess.SelectedValue.ToString().Replace("'", "''") & "','" & txVessel.Text.Replace("'", "''") & "','" & cbModTran.SelectedValue.ToString().Replace("'", "''") & "','" & txMaster.Text.Replace("'", "''") & "','"
                sHead_sSQL = sHead_sSQL & txUserid.Text.Replace("'", "''") & "','" & txNational.Text.Replace("'", "''") & "','" & gen.FormatNumber(txNet.Text, "2").Replace("'", "''") & "','" & gen.FormatNumber(txGross.Text, "2").Replace("'", "''") & "','" & gen.FormatNumber(txDead.Text, "2").Replace("'", "''") & "','" & txShipIMO.Text.Replace("'", "''") & "','" & txPOD.Text.Replace("'", "''") & "','" & cbTypeTran.Text.Replace("'", "''") & "','"
                sHead_sSQL = sHead_sSQL & txShipId.Text.Replace("'", "''") & "','" & txShipBranch.Text.Replace("'", "''") & "','" & Trim(sLoginUser).Replace("'", "''") & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','Y','" & txShipId.Text.Replace("'", "''") & "')"
                bSSQL = Conn.Update_Insert_Delete_Data(sHead_sSQL, SqlConn)

                If bSSQL = True Then
                    gen.Updaterefno("CUSREP")
                End If

                SqlConn = Conn.OpenConnection("")

                strdetSQL = ""
                ' iNum goes from 0 to 1, so the single detail row of a new record gets seq_no 1.
                iNum = iNum + 1

                ' The new detail row starts with flag_accept 'N', last_entry 'Y', active_status
                ' 'Y' and the four site accept flags 'N', which matches the "New" text put into
                ' the five status boxes after success. update_date comes from the server's
                ' getdate(), not the client clock.
                strdetSQL = "Insert INTO cusrep_det_edi(seq_no,reference_no,port_of_discharge, last_port, no_mbl, no_hbl, no_container, gwt, unit_of_wt, "
                strdetSQL = strdetSQL & "message_function, voyage, arrival_date, ad_date, ad_no, next_port,"
                strdetSQL = strdetSQL & "update_by, update_date, flag_accept, last_entry, active_status, flag_accept_bkk, flag_accept_lcb, flag_accept_md, flag_accept_b2b)values"
                strdetSQL = strdetSQL & "(" & iNum.ToString & ",'" & sHead_Reference & "','" & txPOD.Text.Replace("'", "''") & "','" & txLastport.Text.Replace("'", "''") & "','"
                strdetSQL = strdetSQL & gen.FormatNumber(txMBLNo.Text, "2").Replace("'", "''") & "','" & gen.FormatNumber(txHBLNo.Text, "2").Replace("'", "''") & "','" & gen.FormatNumber(txContNo.Text, "2").Replace("'", "''") & "','"
                strdetSQL = strdetSQL & gen.FormatNumber(txGWeight.Text, "2").Replace("'", "''") & "','" & cbUnit.Text.Replace("'", "''") & "','" & cbMessage.SelectedValue.ToString.Replace("'", "''") & "','" & txVoy.Text.Replace("'", "''") & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                strdetSQL = strdetSQL & dtpBerth.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & txBerthNo.Text.Replace("'", "''") & "','" & txNextport.Text.Replace("'", "''") & "','" & sLoginUser.Replace("'", "''") & "',getdate(),'N','Y','Y','N','N','N','N')"

                bSSQL = Conn.Update_Insert_Delete_Data(strdetSQL, SqlConn)

                ' The form adopts the new reference only after the detail insert succeeds. From
                ' then on txRefno is filled, so pressing Save again takes the update branch
                ' instead of inserting a second record.
                If bSSQL = True Then ' inser data success


                    txRefno.Text = sHead_Reference
                    txStatus.Text = "New"
                    txStatus_bkk.Text = "New"
                    txStatus_lcb.Text = "New"
                    txStatus_md.Text = "New"
                    txStatus_b2b.Text = "New"
                    Dim sUpdateVessel As String = ""
                    SqlConn = Conn.OpenConnection("")

                    ' Marks the matching vessel_edi row as selected (c_select = 'Y'). The match
                    ' uses the arrival date and time to the second, whereas the edit branch
                    ' compares only year, month and day.
                    sUpdateVessel = "Update vessel_edi Set c_select = 'Y' where voyage = '" & txVoy.Text.Replace("'", "''") & "' and callsign = '" & cbCallsign.Text.Replace("'", "''") & "' and arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & cbProcess.SelectedValue.ToString().Replace("'", "''") & "'"

                    ' This result becomes bSSQL, so the final success message on the new path
                    ' reflects this vessel_edi update, not the detail insert alone.
                    bSSQL = Conn.Update_Insert_Delete_Data(sUpdateVessel, SqlConn)

                    Conn.CloseConnection(SqlConn)

                End If



            Else '///แก้ไขข้อมูลใน ลายการ Global Vessel Module
                ' Edit path. The header keeps its stored voyage, callsign, vessel and processing
                ' indicator, while the detail row's voyage is overwritten with the form value.
                SqlConn = Conn.OpenConnection("")


                '*** Update Header TB ***

                sHead_sSQL = "Update cusrep_edi Set type_of_transport = '" & cbTypeTran.Text.Replace("'", "''") & "',transport_mode = '" & cbModTran.SelectedValue.ToString().Replace("'", "''") & "',shipIMO_no = '" & txShipIMO.Text.Replace("'", "''") & "'"
                sHead_sSQL = sHead_sSQL & ",master_name = '" & txMaster.Text.Replace("'", "''") & "',arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                sHead_sSQL = sHead_sSQL & ",last_user = '" & Trim(sLoginUser).Replace("'", "''") & "'"
                sHead_sSQL = sHead_sSQL & ",last_update = getdate() "
                sHead_sSQL = sHead_sSQL & " Where reference_no = '" & txRefno.Text.Replace("'", "''") & "'"
                bSSQL = Conn.Update_Insert_Delete_Data(sHead_sSQL, SqlConn)

                '*** Update Detail TB ***

                strdetSQL = "Update cusrep_det_edi Set voyage = '" & txVoy.Text.Replace("'", "''") & "',arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',next_port = '" & txNextport.Text.Replace("'", "''") & "'"
                strdetSQL = strdetSQL & ",ad_date = '" & dtpBerth.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',last_port = '" & txLastport.Text.Replace("'", "''") & "',no_mbl = '" & gen.FormatNumber(txMBLNo.Text, "2").Replace("'", "''") & "',no_hbl = '" & gen.FormatNumber(txHBLNo.Text, "2").Replace("'", "''") & "',no_container = '" & gen.FormatNumber(txContNo.Text, "2").Replace("'", "''") & "'"
                strdetSQL = strdetSQL & ",gwt = '" & gen.FormatNumber(txGWeight.Text, "2").Replace("'", "''") & "', unit_of_wt = '" & cbUnit.Text.Replace("'", "''") & "',message_function = '" & cbMessage.SelectedValue.ToString().Replace("'", "''") & "',ad_no = '" & txBerthNo.Text.Replace("'", "''") & "'"
                strdetSQL = strdetSQL & ",update_by = '" & Trim(sLoginUser).Replace("'", "''") & "'"
                strdetSQL = strdetSQL & ",update_date = getdate() "
                strdetSQL = strdetSQL & " Where reference_no = '" & txRefno.Text.Replace("'", "''") & "'"
                bSSQL = Conn.Update_Insert_Delete_Data(strdetSQL, SqlConn)


                ' The berth number is pushed to the related tables only when the detail update
                ' succeeded.
                If bSSQL = True Then ' inser data success

                    tmpDs = New DataSet
                    tmpDt = New DataTable

                    Dim cSelect As String = ""
                    Dim cMan_tran As String = ""
                    Dim cHman_tran As String = ""
                    Dim cBaplie_tran As String = ""



                    ' vessel_edi rows are matched by callsign, voyage, processing indicator, port
                    ' of discharge and calendar day of arrival. Comparing year, month and day
                    ' separately ignores the time, so a row stored at 08:00 still matches a form
                    ' value of 14:30 on the same day.
                    sHead_sSQL = "Update vessel_edi set berth_no = '" & txBerthNo.Text.Replace("'", "''") & "'"
                    sHead_sSQL = sHead_sSQL & " where callsign = '" & cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & txVoy.Text.Replace("'", "''") & "'"
                    sHead_sSQL = sHead_sSQL & " and processing_indicator = '" & cbProcess.SelectedValue.ToString().Replace("'", "''") & "' and port_of_discharge = '" & txPOD.Text.Replace("'", "''") & "' and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"

                    bSSQL = Conn.Update_Insert_Delete_Data(sHead_sSQL, SqlConn)

                    ' Re-reads the matched vessel row to learn which related tables carry the
                    ' record; when several rows match, only the first row's flags are used.
                    strsql = " Select * from vessel_edi where callsign = '" & cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & txVoy.Text.Replace("'", "''") & "'"
                    strsql = strsql & " and processing_indicator = '" & cbProcess.SelectedValue.ToString().Replace("'", "''") & "' and port_of_discharge = '" & txPOD.Text.Replace("'", "''") & "' and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"

                    tmpDs = Conn.SelectDataset(strsql, "vessel_edi1", SqlConn)
                    tmpDt = tmpDs.Tables("vessel_edi1")

                    If tmpDt.Rows.Count > 0 Then
                        cSelect = tmpDt.Rows(0)("c_select").ToString()
                        cMan_tran = tmpDt.Rows(0)("mman_tran").ToString()
                        cHman_tran = tmpDt.Rows(0)("hman_tran").ToString()
                        cBaplie_tran = tmpDt.Rows(0)("baplie_tran").ToString()


                        ' Each flag is trimmed and upper-cased, so " y" counts as set. mman_edi is
                        ' matched including port of discharge, while hman_edi and baplie_edi below
                        ' are matched without it. These updates write to bChk, so their results
                        ' never affect the success message.
                        If UCase(Trim(cMan_tran)) = "Y" Then
                            sHead_sSQL = "Update mman_edi set berth_no = '" & txBerthNo.Text.Replace("'", "''") & "'"
                            sHead_sSQL = sHead_sSQL & " where callsign = '" & cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & txVoy.Text.Replace("'", "''") & "' and port_of_discharge = '" & txPOD.Text.Replace("'", "''") & "'  and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"

                            bChk = Conn.Update_Insert_Delete_Data(sHead_sSQL, SqlConn)
                        End If

                        If UCase(Trim(cHman_tran)) = "Y" Then

                            sHead_sSQL = "Update hman_edi set berth_no = '" & txBerthNo.Text.Replace("'", "''") & "'"
                            sHead_sSQL = sHead_sSQL & " where callsign = '" & cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & txVoy.Text.Replace("'", "''") & "' and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"

                            bChk = Conn.Update_Insert_Delete_Data(sHead_sSQL, SqlConn)
                        End If

                        If UCase(Trim(cBaplie_tran)) = "Y" Then

                            sHead_sSQL = "Update baplie_edi set berth_no = '" & txBerthNo.Text.Replace("'", "''") & "'"
                            sHead_sSQL = sHead_sSQL & " where callsign = '" & cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & txVoy.Text.Replace("'", "''") & "'  and ( year(arrival_date) = " & dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & dtpArrival.Value.ToString("dd") & " )"

                            bChk = Conn.Update_Insert_Delete_Data(sHead_sSQL, SqlConn)
                        End If


                    End If

                End If


            End If

            ' bSSQL holds the result of the last statement that assigned it. On the edit path that
            ' is the vessel_edi berth update when the detail update succeeded, or the failed
            ' detail update otherwise.
            If bSSQL = True Then
                MsgBox("Update Success")
            Else
                MsgBox("Update Unsuccess")
            End If

            ' Closed here on normal completion, and in the Catch when an exception escapes any
            ' step above.
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' ex.ToString shows the exception type, message and stack trace.
            MsgBox(ex.ToString())
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub


    ''' <summary>
    ''' Copies the shown record to a newly generated reference with INSERT ... SELECT, so the
    ''' database copies the stored values rather than what is currently on screen.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        Dim sSQL_head As String
        Dim sSQL_detail As String
        Dim bSSQL As Boolean = False
        Dim sReference As String = ""
        Dim iNum As Integer
        Dim sNSQL_lastport As String = ""
        iNum = 0

        ' The reference is generated and the connection opened before the Try, so an exception
        ' from either is not handled by this method's Catch.
        sReference = gen.GenerateRefno("CUSREP", "")
        SqlConn = Conn.OpenConnection("")

        Try

            '*** Check Reference ซ้ำ **
            SqlConn = Conn.OpenConnection("")
            Dim sChkRef As String
            Dim iCntRef As Integer
            ' Same duplicate-reference guard as in the save path.
            sChkRef = "Select * From cusrep_edi where reference_no = '" & sReference & "'"
            iCntRef = 0
            iCntRef = Conn.SelectData(sChkRef, "chkRef", SqlConn)
            If iCntRef > 0 Then
                MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If


            sSQL_head = "Insert INTO cusrep_edi(reference_no,voyage, callsign, arrival_date, processing_indicator, vessel, transport_mode, master_name, user_id, "
            sSQL_head = sSQL_head & " nationality, nrt, grt, dwt, shipIMO_no, port_of_discharge, type_of_transport, "
            sSQL_head = sSQL_head & "shipagent_tax_id,shipagent_branch,last_user, last_update, active_status,shipagent_code) "
            ' Only last_user, last_update and active_status take new values; every other header
            ' column comes from the source reference. If txRefno matches no stored row, the SELECT
            ' yields nothing and no header row is inserted.
            sSQL_head = sSQL_head & "Select '" & sReference & "',voyage, callsign, arrival_date, processing_indicator, vessel, transport_mode, master_name, user_id, "
            sSQL_head = sSQL_head & "nationality, nrt, grt, dwt, shipIMO_no, port_of_discharge, type_of_transport, "
            sSQL_head = sSQL_head & "shipagent_tax_id,shipagent_branch,'" & Trim(sLoginUser).Replace("'", "''") & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','Y', shipagent_code "
            sSQL_head = sSQL_head & "from cusrep_edi Where reference_no = '" & txRefno.Text.Replace("'", "''") & "'"


            bSSQL = Conn.Update_Insert_Delete_Data(sSQL_head, SqlConn)

            If bSSQL = True Then ' Insert Detail

                sSQL_detail = ""

                sSQL_detail = "Insert INTO cusrep_det_edi(seq_no,reference_no,port_of_discharge, last_port, no_mbl, no_hbl, no_container, gwt, unit_of_wt, "
                sSQL_detail = sSQL_detail & "message_function, voyage, arrival_date, ad_date, ad_no, next_port,"
                sSQL_detail = sSQL_detail & "update_by, update_date, flag_accept, last_entry, active_status, flag_accept_bkk, flag_accept_lcb, flag_accept_md, flag_accept_b2b) "
                ' Detail rows keep their seq_no, so a source with several detail rows is copied
                ' row for row. The accept and status flags are reset to the same starting values a
                ' new save uses.
                sSQL_detail = sSQL_detail & "Select seq_no,'" & sReference & "',port_of_discharge, last_port, no_mbl, no_hbl, no_container, gwt, unit_of_wt, "
                sSQL_detail = sSQL_detail & "message_function, voyage, arrival_date, ad_date, ad_no, next_port, "
                sSQL_detail = sSQL_detail & "'" & sLoginUser.Replace("'", "''") & "',getdate(),'N','Y','Y','N','N','N','N' "
                sSQL_detail = sSQL_detail & "from cusrep_det_edi Where reference_no = '" & txRefno.Text.Replace("'", "''") & "'"

                bSSQL = Conn.Update_Insert_Delete_Data(sSQL_detail, SqlConn)

                Conn.CloseConnection(SqlConn)

                ' The message names the source reference from txRefno next to the new one.
                MsgBox("Copy Reference : " & txRefno.Text & " To Reference : " & sReference & " Completed")

                ' Updaterefno runs only after the header insert succeeded and the detail insert
                ' was attempted.
                gen.Updaterefno("CUSREP")
                SetDataToUI(sReferenceNo)
            End If

        Catch ex As Exception
            ' On any exception, rows already written under the new reference are deleted from both
            ' tables, header first, so a half-finished copy is removed before the failure message.
            Dim sSqlDet As String
            Dim sDelHead As String

            sDelHead = "Delete From cusrep_edi where reference_no = '" & sReference & "' "
            Conn.Update_Insert_Delete_Data(sDelHead, SqlConn)

            sSqlDet = "Delete From cusrep_det_edi where reference_no = '" & sReference & "' "
            Conn.Update_Insert_Delete_Data(sSqlDet, SqlConn)

            Conn.CloseConnection(SqlConn)

            MsgBox("Copy Reference : " & txRefno.Text & " Failed ")

        End Try

    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub cbUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbUnit.KeyDown
        DDLshowlist(cbUnit, e)
    End Sub
    Private Sub cbUnit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbUnit.KeyUp
        ' FindStringExact returns -1 when the typed text matches no item exactly, which clears the
        ' selection; an exact match selects that item while the user types.
        cbUnit.SelectedIndex = cbUnit.FindStringExact(cbUnit.Text)
    End Sub
    Private Sub cbUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnit.Leave
        ' Leaving the unit box with text that ValidateWT rejects shows a warning and hands the box
        ' to SelectAgain.
        If ValidateWT(cbUnit.Text) Then
        Else
            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(cbUnit)
        End If
    End Sub


    Private Sub cbUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnit.LostFocus
    End Sub

    Private Sub cbCallsign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCallsign.KeyDown
        DDLshowlist(cbCallsign, e)
    End Sub

    Private Sub cbMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbMessage.KeyDown
        DDLshowlist(cbMessage, e)
    End Sub

    Private Sub cbMessage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMessage.Leave
        Dim txtSelect As String = ""
        Dim arrCheck As String()
        ' Text of the form "code|description" splits into two or more parts, so UBound is above 0.
        ' For example "A|desc" gives arrCheck(0) = "A", and Set_Dropdown refills the box from
        ' message_function rows whose code is "A". Text without "|" leaves the list as it was.
        arrCheck = Split(cbMessage.Text, "|")
        If UBound(arrCheck) > 0 Then
            txtSelect = " Select message_desc ,message_function  from message_function where  message_function = '" & arrCheck(0).Replace("'", "''") & "'"
            Set_Dropdown(txtSelect, "message_function", cbMessage, "message_desc", "message_function")
        End If
    End Sub


End Class
