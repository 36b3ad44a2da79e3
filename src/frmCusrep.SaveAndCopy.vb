Imports CrystalDecisions.CrystalReports.Engine
Imports System.Data
Imports System.Data.SqlClient
Imports System.IO.Path
Imports System.Math
Imports Microsoft.Office.Interop


Partial Public Class frmCusrep
    Inherits System.Windows.Forms.Form

#Region "Save Data"
    ''' <summary>
    ''' Validates the form, then either inserts a new header and detail or updates the existing
    ''' ones, chosen by whether txRefno is empty. Each failed required-field check shows a message,
    ''' focuses that control and jumps to exitsub, so nothing is written.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Dim strSQL As String = ""
        Dim strdetSQL As String = ""
        Dim strRefno As String = ""
        Dim Success As Boolean = False
        Dim complete As Boolean = False
        Dim strReference_no As String = ""
        Dim strVoyage As String = ""


        With Me
            Try
                Dim maxseq As Integer
                Dim strchk As String
                Dim chk As Integer
                Dim cSelect As String
                Dim cMan_tran As String
                Dim cHman_tran As String
                Dim strbapa As String
                Dim strmsg As String

                ' Required fields are checked in this order, and only the first empty one is
                ' reported. Later checks run only after every earlier one passes.
                If .cbCallsign.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Callsign ก่อนทำการบันทึก ")
                    .cbCallsign.Select()
                    GoTo exitsub
                ElseIf .cbModTran.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Mode of Transport ก่อนทำการบันทึก")
                    .cbModTran.Select()
                    GoTo exitsub
                ElseIf .cbProcess.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Processing Indicator ก่อนทำการบันทึก ")
                    .cbProcess.Select()
                    GoTo exitsub
                ElseIf .cbTypeTran.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Type of Transport ก่อนทำการบันทึก")
                    .cbTypeTran.Select()
                    GoTo exitsub
                ElseIf .txMaster.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Master Name ก่อนทำการบันทึก")
                    .txMaster.Select()
                    GoTo exitsub
                ElseIf .txVessel.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Vessel Name ก่อนทำการบันทึก")
                    .txVessel.Select()
                    GoTo exitsub
                ElseIf .cbMessage.Text = "" Then
                    ' An empty Message Function text fails only when SelectedValue is also DBNull
                    ' or Nothing. A combo that still holds a selected value passes even with blank
                    ' text.
                    If IsDBNull(.cbMessage.SelectedValue) OrElse .cbMessage.SelectedValue Is Nothing Then
                        MsgBox("กรุณาใส่ค่า Message Function ก่อนทำการบันทึก ")
                        .cbMessage.Select()
                        GoTo exitsub
                    End If
                End If
                ' Berth No. is required only when the selected transport mode value is "1". For
                ' any other mode, an empty berth is allowed and saved as an empty string.
                If .cbModTran.SelectedValue.ToString = "1" Then
                    If .txBerthNo.Text = "" Then
                        MsgBox("กรุณาใส่ค่า Berth No. ก่อนทำการบันทึก")
                        .txBerthNo.Select()
                        GoTo exitsub
                    End If
                End If
                ' Next Port and Last Port are required for every save, unlike the berth.
                If .txNextport.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Next Port ก่อนทำการบันทึก ")
                    .txNextport.Select()
                    GoTo exitsub
                ElseIf .txLastport.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Last Port ก่อนทำการบันทึก ")
                    .txLastport.Select()
                    GoTo exitsub
                End If
                ' Blank optional fields get defaults written back into the controls, so the user
                ' sees "N/A" or "0" even when a later check stops the save.
                If .txShipIMO.Text = "" Then
                    .txShipIMO.Text = "N/A"
                End If
                If .txNet.Text = "" Then
                    .txNet.Text = "0"
                End If
                If .txGross.Text = "" Then
                    .txGross.Text = "0"
                End If
                If .txDead.Text = "" Then
                    .txDead.Text = "0"
                End If
               
                ' The bill of lading and container counts default to "0" so the unquoted numeric
                ' parts of the SQL below never end up empty.
                If .txMBLNo.Text = "" Then
                    .txMBLNo.Text = "0"
                End If
                If .txHBLNo.Text = "" Then
                    .txHBLNo.Text = "0"
                End If
                If .txContNo.Text = "" Then
                    .txContNo.Text = "0"
                End If

                ' Gross weight and its unit are required. Because the earlier branches jump away,
                ' the branch default below is reached only when both are filled.
                If .txGWeight.Text = "" Then
                    MsgBox("กรุณาใส่ค่า Gross Weight ก่อนทำการบันทึก ")
                    .txGWeight.Select()
                    GoTo exitsub
                ElseIf .cbUnit.Text = "" Then
                    MsgBox("กรุณาใส่ค่าหน่วย Gross Weight ก่อนทำการบันทึก ")
                    .cbUnit.Select()
                    GoTo exitsub
                ElseIf Trim(.txShipBranch.Text) = "" Then
                    ' A blank or space-only branch is saved as "000000".
                    .txShipBranch.Text = "000000"
                End If

                ' An empty reference means the record has never been saved, so a new one is
                ' inserted. Otherwise the loaded reference is updated in place.
                If .txRefno.Text = "" Then
                    'gen reference number
                    maxseq = 0
                    ' maxseq is only used to number the single detail row written below.
                    strRefno = gen.GenerateRefno("CUSREP", "")
                    'Insert to Table Cusrep
                    SqlConn = Conn.OpenConnection("")
                    ' The generated number is checked against cusrep_edi before use. If a row
                    ' already has it, the save stops with a warning, and the counter is not
                    ' advanced.
                    strchk = "Select * From cusrep_edi where reference_no = '" & strRefno & "'"
                    chk = 0
                    chk = Conn.SelectData(strchk, "chkRef", SqlConn)
                    If chk > 0 Then
                        MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End If

                    ' The header insert takes its process and mode codes from SelectedValue, but
                    ' type_of_transport from the combo text, which SetDataToUI fills with the code
                    ' itself.
                    strSQL = "Insert INTO cusrep_edi(reference_no,voyage, callsign, arrival_date, processing_indicator, vessel, transport_mode, master_name, user_id, "
                    strSQL &= " nationality, nrt, grt, dwt, shipIMO_no, port_of_discharge, type_of_transport, "
                    strSQL &= "shipagent_tax_id,shipagent_branch,last_user, last_update, active_status,shipagent_code)values"
                    ' Dates are formatted with the invariant culture as yyyy-MM-dd HH:mm:ss, so
                    ' the SQL literal does not depend on the machine's regional settings.
                    strSQL += "('" & strRefno & "','" & .txVoy.Text.Replace("'", "''") & "','" & .cbCallsign.Text.Replace("'", "''") & "','" & .dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                    strSQL += .cbProcess.SelectedValue.ToString.Replace("'", "''") & "','" & .txVessel.Text.Replace("'", "''") & "','" & .cbModTran.SelectedValue.ToString.Replace("'", "''") & "','" & .txMaster.Text.Replace("'", "''") & "','"
                    ' gen.FormatNumber with "2" supplies the tonnage values, which are written
                    ' without quotes as numeric SQL values.
                    strSQL += .txUserid.Text.Replace("'", "''") & "','" & .txNational.Text.Replace("'", "''") & "'," & gen.FormatNumber(.txNet.Text, "2") & "," & gen.FormatNumber(.txGross.Text, "2") & "," & gen.FormatNumber(.txDead.Text, "2") & ",'" & .txShipIMO.Text.Replace("'", "''") & "','"
                    strSQL += .txPOD.Text.Replace("'", "''") & "','" & .cbTypeTran.Text.Replace("'", "''") & "','"
                    ' shipagent_code receives the tax id text, the same value as shipagent_tax_id.
                    strSQL += .txShipId.Text.Replace("'", "''") & "','" & .txShipBranch.Text.Replace("'", "''") & "','" & Trim(sLoginUser).Replace("'", "''") & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & "Y" & "','" & .txShipId.Text.Replace("'", "''") & "')"
                    Success = Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                    ' The reference counter is advanced only after the header insert reports
                    ' success.
                    If Success = True Then
                        gen.Updaterefno("CUSREP")
                    End If
                    'Insert Detail
                    SqlConn = Conn.OpenConnection("")
                    ' The detail insert runs whatever the header result was, and Success is then
                    ' overwritten by its result.
                    strdetSQL = ""
                    ' maxseq goes from 0 to 1, so the new detail row always has seq_no 1.
                    maxseq = maxseq + 1
                    strdetSQL = "Insert INTO cusrep_det_edi(seq_no,reference_no,port_of_discharge, last_port, no_mbl, no_hbl, no_container, gwt, unit_of_wt, "
                    strdetSQL &= "message_function, voyage, arrival_date, ad_date, ad_no, next_port,"
                    strdetSQL &= "update_by, update_date, flag_accept, last_entry, active_status, flag_accept_bkk, flag_accept_lcb, flag_accept_md, flag_accept_b2b)values"
                    strdetSQL += "(" & maxseq.ToString & ",'" & strRefno & "','" & .txPOD.Text.Replace("'", "''") & "','" & .txLastport.Text.Replace("'", "''") & "'," & gen.FormatNumber(.txMBLNo.Text, "2") & "," & gen.FormatNumber(.txHBLNo.Text, "2") & "," & gen.FormatNumber(.txContNo.Text, "2") & ","
                    strdetSQL += gen.FormatNumber(.txGWeight.Text, "2") & ",'" & .cbUnit.Text.Replace("'", "''") & "','" & .cbMessage.SelectedValue.ToString.Replace("'", "''") & "','" & .txVoy.Text.Replace("'", "''") & "','" & .dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                    ' A new detail row starts with flag_accept and the four office flags set to
                    ' "N", and last_entry and active_status set to "Y". SetDataToUI shows any flag
                    ' other than A, O, S, E, C or R as "New".
                    strdetSQL += .dtpBerth.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & .txBerthNo.Text.Replace("'", "''") & "','" & .txNextport.Text.Replace("'", "''") & "','" & sLoginUser.Replace("'", "''") & "',getdate(),'" & "N" & "','" & "Y" & "','" & "Y" & "','" & "N" & "','" & "N" & "','" & "N" & "','" & "N" & "')"
                    ' Only after the detail insert succeeds does the form take the new reference
                    ' and show every status as "New".
                    Success = Conn.Update_Insert_Delete_Data(strdetSQL, SqlConn)
                    If Success = True Then
                        .txRefno.Text = strRefno
                        .txStatus.Text = "New"
                        .txStatus_bkk.Text = "New"
                        .txStatus_lcb.Text = "New"
                        .txStatus_md.Text = "New"
                        .txStatus_b2b.Text = "New"
                        strSQL = ""
                        SqlConn = Conn.OpenConnection("")
                        ' The matching vessel_edi row is marked with c_select = 'Y'. It is matched
                        ' on the exact arrival timestamp, not just the day.
                        strSQL = "Update vessel_edi Set c_select = 'Y' where voyage = '" & .txVoy.Text.Replace("'", "''") & "' and callsign = '" & .cbCallsign.Text.Replace("'", "''") & "' and arrival_date = '" & .dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & .cbProcess.SelectedValue.ToString.Replace("'", "''") & "'"
                        ' Success now holds this update's result, so the final message reflects
                        ' the vessel_edi update rather than the inserts.
                        Success = Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                        Conn.CloseConnection(SqlConn)
                    End If
                Else
                    SqlConn = Conn.OpenConnection("")

                    ' Only transport type and mode, IMO number, master name and arrival date are
                    ' rewritten in the header. Vessel, callsign, voyage, nationality and tonnage
                    ' keep their stored values.
                    strSQL = "Update cusrep_edi Set type_of_transport = '" & .cbTypeTran.Text.Replace("'", "''") & "',transport_mode = '" & .cbModTran.SelectedValue.ToString.Replace("'", "''") & "',shipIMO_no = '" & .txShipIMO.Text.Replace("'", "''") & "'"
                    strSQL &= ",master_name = '" & .txMaster.Text.Replace("'", "''") & "',arrival_date = '" & .dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                    strSQL &= ",last_user = '" & Trim(sLoginUser).Replace("'", "''") & "'"
                    strSQL &= ",last_update = getdate() "
                    strSQL &= " Where reference_no = '" & .txRefno.Text.Replace("'", "''") & "'"
                    Success = Conn.Update_Insert_Delete_Data(strSQL, SqlConn)

                    ' The detail update has no seq_no condition, so it rewrites every
                    ' cusrep_det_edi row of this reference with the same values.
                    strdetSQL = "Update cusrep_det_edi Set voyage = '" & .txVoy.Text.Replace("'", "''") & "',arrival_date = '" & .dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',next_port = '" & .txNextport.Text.Replace("'", "''") & "'"
                    strdetSQL &= ",ad_date = '" & .dtpBerth.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',last_port = '" & .txLastport.Text.Replace("'", "''") & "',no_mbl = " & gen.FormatNumber(.txMBLNo.Text, "2") & ",no_hbl = " & gen.FormatNumber(.txHBLNo.Text, "2") & ",no_container = " & gen.FormatNumber(.txContNo.Text, "2") & ""
                    strdetSQL &= ",gwt = '" & gen.FormatNumber(.txGWeight.Text, "2") & "', unit_of_wt = '" & .cbUnit.Text.Replace("'", "''") & "',message_function = " & .cbMessage.SelectedValue.ToString & ",ad_no = '" & .txBerthNo.Text.Replace("'", "''") & "'"
                    strdetSQL &= ",update_by = '" & Trim(sLoginUser).Replace("'", "''") & "'"
                    strdetSQL &= ",update_date = getdate() "
                    strdetSQL &= " Where reference_no = '" & .txRefno.Text.Replace("'", "''") & "'"
                    ' Success is overwritten here, so the follow-up berth propagation and the
                    ' final message depend only on the detail update.
                    Success = Conn.Update_Insert_Delete_Data(strdetSQL, SqlConn)

                    If Success = True Then
                        Dim dSet As New DataSet
                        Dim tmpDt As New DataTable
                        cSelect = ""
                        cMan_tran = ""
                        cHman_tran = ""
                        strbapa = ""
                        strmsg = ""

                        ' The berth number is copied to vessel_edi. The result of this update is
                        ' not checked.
                        strSQL = "Update vessel_edi set berth_no = '" & .txBerthNo.Text.Replace("'", "''") & "'"
                        strSQL &= " where callsign = '" & .cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & .txVoy.Text.Replace("'", "''") & "'"
                        ' Arrival is compared by year, month and day, so a different time of day
                        ' on the same date still matches. For example, an arrival of 2020-03-05
                        ' 14:30 matches rows on 2020-03-05 at any hour.
                        strSQL &= " and processing_indicator = '" & .cbProcess.SelectedValue.ToString.Replace("'", "''") & "' and port_of_discharge = '" & .txPOD.Text.Replace("'", "''") & "' and ( year(arrival_date) = " & .dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & .dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & .dtpArrival.Value.ToString("dd") & " )"
                        Conn.Update_Insert_Delete_Data(strSQL, SqlConn)

                        ' The same vessel_edi filter is read back to learn which related manifest
                        ' tables exist for this voyage.
                        modGParam.strsql = " Select * from vessel_edi where callsign = '" & .cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & .txVoy.Text.Replace("'", "''") & "'"
                        modGParam.strsql &= " and processing_indicator = '" & .cbProcess.SelectedValue.ToString.Replace("'", "''") & "' and port_of_discharge = '" & .txPOD.Text.Replace("'", "''") & "' and ( year(arrival_date) = " & .dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & .dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & .dtpArrival.Value.ToString("dd") & " )"

                        dSet = Conn.SelectDataset(modGParam.strsql, "vessel_edi1", SqlConn)
                        tmpDt = dSet.Tables("vessel_edi1")
                        ' Only the first matching vessel_edi row is used. If none match, no
                        ' related table is updated.
                        If tmpDt.Rows.Count > 0 Then
                            cSelect = tmpDt.Rows(0).Item("c_select").ToString
                            cMan_tran = tmpDt.Rows(0).Item("mman_tran").ToString
                            cHman_tran = tmpDt.Rows(0).Item("hman_tran").ToString
                            strbapa = tmpDt.Rows(0).Item("baplie_tran").ToString
                            strmsg = ""
                            ' Each transfer flag is trimmed and upper-cased, so " y" counts as
                            ' "Y". Only flagged tables get the new berth, and their results go to
                            ' complete, which does not affect the final message.
                            If UCase(Trim(cMan_tran)) = "Y" Then
                                ' mman_edi is matched on port_of_discharge as well, while the
                                ' hman_edi and baplie_edi updates below use only callsign, voyage
                                ' and arrival day.
                                strSQL = "Update mman_edi set berth_no = '" & .txBerthNo.Text.Replace("'", "''") & "'"
                                strSQL &= " where callsign = '" & .cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & .txVoy.Text.Replace("'", "''") & "'"
                                strSQL &= " and port_of_discharge = '" & .txPOD.Text.Replace("'", "''") & "' "
                                strSQL &= " and ( year(arrival_date) = " & .dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & .dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & .dtpArrival.Value.ToString("dd") & " )"
                                complete = Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                            End If
                            strmsg = ""
                            If UCase(Trim(cHman_tran)) = "Y" Then
                                strSQL = "Update hman_edi set berth_no = '" & .txBerthNo.Text.Replace("'", "''") & "'"
                                strSQL &= " where callsign = '" & .cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & .txVoy.Text.Replace("'", "''") & "'"
                                strSQL &= " and ( year(arrival_date) = " & .dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & .dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & .dtpArrival.Value.ToString("dd") & " )"
                                complete = Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                            End If
                            strmsg = ""
                            If UCase(Trim(strbapa)) = "Y" Then
                                strSQL = "Update baplie_edi set berth_no = '" & .txBerthNo.Text.Replace("'", "''") & "'"
                                strSQL &= " where callsign = '" & .cbCallsign.Text.Replace("'", "''") & "' and voyage = '" & .txVoy.Text.Replace("'", "''") & "' "
                                strSQL &= " and ( year(arrival_date) = " & .dtpArrival.Value.ToString("yyyy", System.Globalization.CultureInfo.InvariantCulture) & " and month(arrival_date) = " & .dtpArrival.Value.ToString("MM") & " and day(arrival_date) = " & .dtpArrival.Value.ToString("dd") & " )"
                                complete = Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
                            End If
                        End If
                    End If
                End If
                ' The message reflects only the last value of Success described above, not every
                ' statement that ran.
                If Success = True Then
                    MsgBox("Update Success")
                Else
                    MsgBox("Update Unsuccess")
                End If
                Conn.CloseConnection(SqlConn)
                ' Exit Sub keeps a normal save from falling through to the exitsub label.
                Exit Sub
' A failed required-field check jumps here, at the end of the Try. The method then ends without a
' result message.
exitsub:
            Catch ex As Exception
                ' Any exception shows its full text to the user.
                MsgBox(ex.ToString)
                Conn.CloseConnection(SqlConn)
            End Try
        End With
    End Sub
#End Region

#Region "Copy Reference"
    ''' <summary>
    ''' Duplicates the loaded reference's header and all its detail rows under a newly generated
    ''' reference number, using INSERT ... SELECT so the values come straight from the stored rows.
    ''' </summary>
    Private Sub btCopyRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopyRef.Click
        Dim strSQL As String = ""
        Dim strdetSQL As String = ""
        Dim Success As Boolean = False
        Dim newReference_no As String = ""
        Dim i As Integer = 0

        ' The new number is generated before the existence check. The counter is advanced only
        ' after a successful copy.
        newReference_no = gen.GenerateRefno("CUSREP", "")
        SqlConn = Conn.OpenConnection("")
        Try
            'Insert to Table Cusrep
            SqlConn = Conn.OpenConnection("")
            ' If the generated number is already taken, the copy stops with a warning, before
            ' anything is inserted.
            Dim strchk As String = "Select * From cusrep_edi where reference_no = '" & newReference_no & "'"
            Dim chk As Integer = 0
            chk = Conn.SelectData(strchk, "chkRef", SqlConn)
            If chk > 0 Then
                MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                Conn.CloseConnection(SqlConn)
                Exit Sub
            End If
            With Me

                strSQL = "Insert INTO cusrep_edi(reference_no,voyage, callsign, arrival_date, processing_indicator, vessel, transport_mode, master_name, user_id, "
                strSQL &= " nationality, nrt, grt, dwt, shipIMO_no, port_of_discharge, type_of_transport, "
                strSQL &= "shipagent_tax_id,shipagent_branch,last_user, last_update, active_status,shipagent_code) "
                ' The copied header keeps every stored column except reference_no, last_user,
                ' last_update and active_status, which get the new number, the current login, the
                ' current time and "Y".
                strSQL &= "Select '" & newReference_no & "',voyage, callsign, arrival_date, processing_indicator, vessel, transport_mode, master_name, user_id, "
                strSQL &= "nationality, nrt, grt, dwt, shipIMO_no, port_of_discharge, type_of_transport, "
                strSQL &= "shipagent_tax_id,shipagent_branch,'" & Trim(sLoginUser).Replace("'", "''") & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & "Y" & "', shipagent_code "
                strSQL &= "from cusrep_edi Where reference_no = '" & .txRefno.Text.Replace("'", "''") & "'"
                Success = Conn.Update_Insert_Delete_Data(strSQL, SqlConn)

                ' Detail rows are copied only when the header insert succeeded.
                If Success = True Then
                    'Insert Detail
                    strdetSQL = ""
                    strdetSQL = "Insert INTO cusrep_det_edi(seq_no,reference_no,port_of_discharge, last_port, no_mbl, no_hbl, no_container, gwt, unit_of_wt, "
                    strdetSQL &= "message_function, voyage, arrival_date, ad_date, ad_no, next_port,"
                    strdetSQL &= "update_by, update_date, flag_accept, last_entry, active_status, flag_accept_bkk, flag_accept_lcb, flag_accept_md, flag_accept_b2b) "
                    ' seq_no is copied unchanged, so the new reference keeps the same detail
                    ' numbering as the source.
                    strdetSQL &= "Select seq_no,'" & newReference_no & "',port_of_discharge, last_port, no_mbl, no_hbl, no_container, gwt, unit_of_wt, "
                    strdetSQL &= "message_function, voyage, arrival_date, ad_date, ad_no, next_port, "
                    ' As with a new save, the copied details get flag_accept and the office flags
                    ' set to "N", so the copy shows as "New" in every office.
                    strdetSQL &= "'" & sLoginUser.Replace("'", "''") & "',getdate(),'" & "N" & "','" & "Y" & "','" & "Y" & "','" & "N" & "','" & "N" & "','" & "N" & "','" & "N" & "' "
                    strdetSQL &= "from cusrep_det_edi Where reference_no = '" & .txRefno.Text.Replace("'", "''") & "'"
                    Success = Conn.Update_Insert_Delete_Data(strdetSQL, SqlConn)
                    Conn.CloseConnection(SqlConn)
                    ' The completion message is shown whether or not the detail insert succeeded.
                    MsgBox("Copy Reference : " & .txRefno.Text & " To Reference : " & newReference_no & " Completed")
                    gen.Updaterefno("CUSREP")
                    ' The form is reloaded from sReferenceNo, not from the new reference.
                    SetDataToUI(sReferenceNo)
                End If

            End With
        Catch ex As Exception
            Dim strDelDet As String
            Dim strDelHead As String
            ' On any exception, rows already inserted under the new reference are deleted, header
            ' first and then details, so a partial copy is removed. The counter is not advanced on
            ' this path.
            strDelHead = "Delete From cusrep_edi where reference_no = '" & newReference_no & "' "
            Conn.Update_Insert_Delete_Data(strDelHead, SqlConn)
            strDelDet = "Delete From cusrep_det_edi where reference_no = '" & newReference_no & "' "
            Conn.Update_Insert_Delete_Data(strDelDet, SqlConn)
            Conn.CloseConnection(SqlConn)
            MsgBox("Copy Reference : " & txRefno.Text & " Failed ")
        End Try
    End Sub
#End Region

#Region "Close Form"
    ''' <summary>
    ''' Closes the form without saving.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
#End Region

#Region "Weight Unit"
    ''' <summary>
    ''' Shares the keyboard behaviour of the other combos: printable keys open the list and control
    ''' keys close it.
    ''' </summary>
    Private Sub cbUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbUnit.KeyDown
        DDLshowlist(cbUnit, e)
    End Sub

    Private Sub cbUnit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbUnit.KeyUp
        ' FindStringExact returns -1 when no item matches the typed text exactly, which leaves no
        ' item selected.
        cbUnit.SelectedIndex = cbUnit.FindStringExact(cbUnit.Text)
    End Sub

    Private Sub cbUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbUnit.Leave
        ' ValidateWT accepts an empty unit or one of its five unit codes. Any other text shows a
        ' warning, and SelectAgain is called on the combo.
        If ValidateWT(cbUnit.Text) = True Then
        Else
            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(cbUnit)
        End If
    End Sub
    Private Sub cbUnit_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbUnit.LostFocus
    End Sub
#End Region

#Region "Callsign Keydown"
    ''' <summary>
    ''' The callsign combo opens and closes its list with the same key rule as the other combos.
    ''' </summary>
    Private Sub cbCallsign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCallsign.KeyDown
        DDLshowlist(cbCallsign, e)
    End Sub
#End Region

#Region "Message KeyDown"
    ''' <summary>
    ''' The Message Function combo uses the same open and close key rule.
    ''' </summary>
    Private Sub cbMessage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbMessage.KeyDown
        DDLshowlist(cbMessage, e)
    End Sub
#End Region

#Region "Message Leave"
    ''' <summary>
    ''' Text typed in "code|description" form is turned back into a bound selection when focus
    ''' leaves the combo.
    ''' </summary>
    Private Sub cbMessage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMessage.Leave
        Dim strSQL As String = ""
        ' Split on "|" gives one element for text with no bar and two or more otherwise.
        Dim arr() As String = Split(cbMessage.Text, "|")
        ' UBound above 0 means at least one "|" was found. For example, "9|Original" gives arr(0)
        ' = "9", and the combo is rebound to the message_function row with code "9". Text without
        ' a bar leaves the combo as it is.
        If UBound(arr, 1) > 0 Then
            strSQL = " Select message_desc ,message_function  from message_function where  message_function = '" & arr(0).Replace("'", "''") & "'"
            Set_Dropdown(strSQL, "message_function", cbMessage, "message_desc", "message_function")
        End If
    End Sub
#End Region

End Class
