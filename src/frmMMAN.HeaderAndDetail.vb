' Maintains a manifest header and its bill-of-lading detail on this form: the save button inserts
' a new header row or updates an existing one, and clicking a BL in lsMMAN loads that BL's fields,
' its container rows and its freight figures from the database. Picking a record goes through
' frmSelectdata, which reads sCaseSelectVSL (set before ShowDialog) and hands back sReferenceNo
' (read afterwards, then cleared). Container sub-detail rows are edited in lsSubDet, where txSDSeq
' and indexUpdate decide whether Add appends a new row or overwrites the row last clicked. Every
' SQL text built here passes user values through SqlStr and formats dates with the invariant
' culture as yyyy-MM-dd HH:mm:ss.
Imports System.Data.SqlClient
Imports System.Object
Imports System.Net.Mail
Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form
#Region "EventClick"

    ''' <summary>
    ''' An empty txRefno means the header has not been saved yet, so this inserts a new hman_edi
    ''' row; otherwise it updates the existing header and its BL rows. The outer Try catches
    ''' failures in either branch and shows the same failure message.
    ''' </summary>
    Private Sub btHSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHSave.Click
        Dim wsql As String = ""
        Dim wisOK As Boolean = False
        Dim wRef As String = ""
        Try
            'Check case Header edit 
            If txRefno.Text = "" Then
                Dim wseqno As Integer = 0


                ' The new header's seq_no is one past the value gen.getSeqNo returns for hman_edi.
                ' The reference number is generated before the insert and checked for existing
                ' use.
                wseqno = gen.getSeqNo("hman_edi")
                wseqno = wseqno + 1
                wRef = gen.GenerateRefno("MMAN", "")
                SqlConn = Conn.OpenConnection("")
                Try
                    ' If another user has already saved a header with the generated reference, the
                    ' save stops here and nothing is inserted, so the user has to save again.
                    Dim wsqlchk As String = "Select * From hman_edi where reference_no = '" & SqlStr(wRef) & "'"
                    Dim wResult As Integer = 0
                    wResult = Conn.SelectData(wsqlchk, "chkRef", SqlConn)
                    If wResult > 0 Then
                        MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End If

                    wsql = "Insert INTO hman_edi(seq_no,reference_no,voyage, callsign, arrival_date, berth_date, shipagent_code, container_opt_tax_id, company_tax_no,processing_indicator,  "
                    wsql &= "user_id, last_user, last_update, active_status,received_ctrn_no,container_opt_branch,company_branch,berth_no)values"
                    wsql &= "(" & wseqno.ToString & ",'" & SqlStr(wRef) & "','" & SqlStr(txVoy.Text) & "','" & SqlStr(txCallsign.Text) & "','"
                    ' The arrival picker supplies both arrival_date and berth_date, and the same
                    ' format string is used so the later vessel_edi match on arrival_date compares
                    ' identical text.
                    wsql &= dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                    wsql &= SqlStr(txShipCode.Text) & "','" & SqlStr(cbOperator.Text) & "','" & SqlStr(txShipId.Text) & "','" & SqlStr(txProcess.Text) & "','"
                    wsql &= SqlStr(txUserId.Text) & "','" & SqlStr(Trim(sLoginUser)) & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                    wsql &= "Y','" & SqlStr(txRCVNo.Text) & "','" & SqlStr(txOptBranch.Text) & "','" & SqlStr(txShipBranch.Text) & "','" & SqlStr(txBerthNo.Text) & "')"

                    ' txRefno is filled only after a successful insert. Because of this, a failed
                    ' insert leaves the form in "new header" mode and the next click tries another
                    ' insert.
                    wisOK = Conn.Update_Insert_Delete_Data(wsql, SqlConn)
                    If wisOK = True Then
                        txRefno.Text = wRef
                        'Updating refno table 
                        gen.Updaterefno("MMAN")


                        Dim wUPsql As String = ""
                        Conn.CloseConnection(SqlConn)
                        SqlConn = Conn.OpenConnection("")
                        ' The vessel schedule row is found by voyage, callsign, arrival date and
                        ' processing indicator, and is marked with hman_tran = 'Y'. Its result
                        ' replaces wisOK, so the success message below reports this update rather
                        ' than the insert.
                        wUPsql = "Update vessel_edi Set hman_tran = 'Y' where voyage = '" & SqlStr(txVoy.Text) & "' and callsign = '" & SqlStr(txCallsign.Text) & "' and arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & SqlStr(txProcess.Text) & "'"
                        Conn.CloseConnection(SqlConn)
                        SqlConn = Conn.OpenConnection("")
                        wisOK = Conn.Update_Insert_Delete_Data(wUPsql, SqlConn)
                        Conn.CloseConnection(SqlConn)


                    End If

                    If wisOK = True Then
                        MsgBox("Save Header Success")
                    Else
                        MsgBox("Save Header Unsuccess")
                    End If

                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    MsgBox("Save Header Unsuccess")
                    Conn.CloseConnection(SqlConn)
                End Try
            Else
                'case update 
                Dim wUdblsql As String = ""
                Dim wUhsql As String = ""


                SqlConn = Conn.OpenConnection("")
                ' Only the received control number, the operator tax id and branch, and the
                ' arrival date can change on an existing header. The voyage, callsign and the
                ' other key fields stay as they were first saved.
                wUhsql = "Update hman_edi Set received_ctrn_no = '" & SqlStr(txRCVNo.Text) & "',container_opt_tax_id = '" & SqlStr(cbOperator.Text) & "',container_opt_branch = '" & SqlStr(txOptBranch.Text) & "',arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                wUhsql &= " Where reference_no = '" & SqlStr(txRefno.Text) & "'"
                wisOK = Conn.Update_Insert_Delete_Data(wUhsql, SqlConn)

                ' The BL rows under the same reference get the new arrival date, so they stay in
                ' step with the header.
                wUdblsql = "Update hman_bl_edi Set arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                wUdblsql &= " Where reference_no = '" & SqlStr(txRefno.Text) & "'"
                ' wisOK now combines the header and BL update outcomes, and both decide the
                ' message shown.
                wisOK = wisOK And Conn.Update_Insert_Delete_Data(wUdblsql, SqlConn)

                If wisOK = True Then
                    MsgBox("Save Header Success")
                Else
                    MsgBox("Save Header Unsuccess")
                End If


                Conn.CloseConnection(SqlConn)
            End If

        Catch ex As Exception
            ' Errors reaching this outer handler close the connection and show the failure message.
            MsgBox("Save Header Unsuccess")
            Conn.CloseConnection(SqlConn)

        End Try
    End Sub

    ''' <summary>
    ''' Opens the record picker in MMAN mode. When a reference is chosen, it fills the header fields
    ''' and the BL grid for it and enables header editing. Freight is always disabled again until a
    ''' BL is clicked in lsMMAN.
    ''' </summary>
    Private Sub btEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdit.Click
        sCaseSelectVSL = "MMAN"

        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)
            btEditH.Enabled = True


        End If
        btFreight.Enabled = False
        ' sReferenceNo is cleared so that a later ShowDialog that returns without a choice is not
        ' read as the previous pick.
        sReferenceNo = ""
    End Sub

    Private Sub btRcv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRcv.Click
        ' "...." takes the received control number of a vessel schedule (CUSREP) picked from the list.
        sCaseSelectVSL = "VSED"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            Try
                SqlConn = Conn.OpenConnection("")
                ' The pick is looked up in cusrep_edi with a parameterised query. ExecuteScalar
                ' gives Nothing when no row matches, and Convert.ToString turns that, or a DBNull,
                ' into an empty box.
                Dim cmd As New System.Data.SqlClient.SqlCommand("Select received_ctrn_no From cusrep_edi Where reference_no = @reference_no", SqlConn)
                cmd.Parameters.AddWithValue("@reference_no", sReferenceNo)
                txRCVNo.Text = Convert.ToString(cmd.ExecuteScalar())
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                MsgBox(ex.ToString)
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        ' The value is cleared whether or not the lookup ran, so the next picker use starts empty.
        sReferenceNo = ""
    End Sub

    ''' <summary>
    ''' Clears the container editor boxes. Emptying txSDSeq is what makes the next Add append a new
    ''' row instead of overwriting the row at indexUpdate.
    ''' </summary>
    Private Sub emptySDetail()
        txContainerNo.Text = ""
        cbConStatus.Text = ""
        txRackInd.Text = ""
        cbSCargoType.Text = ""
        cbSIMOClass.Text = ""
        cbSUNNo.Text = ""
        txSDSeq.Text = ""

    End Sub
    ''' <summary>
    ''' Resets every BL detail field, the container list and the last response text. For the bound
    ''' combo boxes both SelectedValue and Text are blanked, so neither an old selection nor typed
    ''' text stays behind.
    ''' </summary>
    Private Sub emptyDetail()
        txBLNo.Text = ""
        txBLNo_old.Text = ""
        txPOD.Text = ""
        txPOL.Text = ""
        txDel.Text = ""
        txGross.Text = ""
        txMeasure.Text = ""
        txPackage.Text = ""
        txShipper.Text = ""
        txShipperCode.Text = ""
        txConsignee.Text = ""
        txConsigneeCode.Text = ""
        txNotify.Text = ""
        txNotifyCode.Text = ""
        txApplicant.Text = ""
        txApplicantCode.Text = ""
        txGoods.Text = ""
        txMarkNo.Text = ""
        txUCR.Text = ""
        txStatus.Text = ""
        txStatus_bkk.Text = ""
        txStatus_lcb.Text = ""
        txStatus_md.Text = ""
        cbCargoType.SelectedValue = ""
        cbCargoType.Text = ""
        cbMovement.SelectedValue = ""
        cbMovement.Text = ""
        cbUNNo.SelectedValue = ""
        cbUNNo.Text = ""
        cbIMOClass.SelectedValue = ""
        cbIMOClass.Text = ""
        cbGUnit.SelectedValue = ""
        cbGUnit.Text = ""
        cbMUnit.SelectedValue = ""
        cbMUnit.Text = ""
        cbPUnit.SelectedValue = ""
        cbPUnit.Text = ""
        cbShed.SelectedValue = ""
        cbShed.Text = ""

        lsSubDet.Items.Clear()
        txResponse.Text = ""

        cbShpCn.Text = ""
        txShipper_all.Text = ""

        cbCneeCn.Text = ""
        txCnee_all.Text = ""

        cbNotiCn.Text = ""
        txNotify_all.Text = ""

        cbAppCn.Text = ""
        txApplicant_all.Text = ""

    End Sub
#End Region

    ''' <summary>
    ''' Container rows need both a BL number and a container number first, and the BL number is
    ''' checked first. lsSubDet columns are: 0 blank, 1 seq, 2 reference, 3 BL, 4 container, 5
    ''' status, 6 rack indicator, 7 cargo type code, 8 IMO class, 9 UN number.
    ''' </summary>
    Private Sub btnAddSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddSub.Click


        If txBLNo.Text = "" Then
            MsgBox("กรุณาบันทึกค่า BL No. ก่อน Add Container List ")
            txBLNo.Select()
        Else
            If txContainerNo.Text = "" Then
                MsgBox("กรุณาบันทึกค่า Container No. ก่อน Add Container List ")
                txContainerNo.Select()
            Else
                ' An empty txSDSeq means a new row, numbered one past the highest sequence in the
                ' list. For example, a highest of 3 gives "4".
                If txSDSeq.Text = "" Then
                    txSDSeq.Text = CStr(NextSubSeq())


                    ' Column 7 stores the cargo type's SelectedValue (its code), not the shown
                    ' description. lsSubDet_Click later puts it back through SelectedValue, and
                    ' the cargo type "2" check reads it.
                    AnyData = New String() {"", txSDSeq.Text, txRefno.Text, _
                                txBLNo.Text, txContainerNo.Text, cbConStatus.Text, txRackInd.Text, _
                                Convert.ToString(cbSCargoType.SelectedValue), cbSIMOClass.Text, _
                                cbSUNNo.Text}

                    wItem = New ListViewItem(AnyData)
                    Me.lsSubDet.Items.Add(wItem)
                Else


                    ' A filled txSDSeq means the editor holds a row picked in lsSubDet_Click, and
                    ' indexUpdate is that row's list index. The row is overwritten in place and
                    ' keeps its position.
                    lsSubDet.Items(CInt(indexUpdate)).SubItems(1).Text = txSDSeq.Text
                    lsSubDet.Items(CInt(indexUpdate)).SubItems(2).Text = txRefno.Text
                    lsSubDet.Items(CInt(indexUpdate)).SubItems(3).Text = txBLNo.Text
                    lsSubDet.Items(CInt(indexUpdate)).SubItems(4).Text = txContainerNo.Text
                    lsSubDet.Items(CInt(indexUpdate)).SubItems(5).Text = cbConStatus.Text
                    lsSubDet.Items(CInt(indexUpdate)).SubItems(6).Text = txRackInd.Text
                    lsSubDet.Items(CInt(indexUpdate)).SubItems(7).Text = Convert.ToString(cbSCargoType.SelectedValue)


                    lsSubDet.Items(CInt(indexUpdate)).SubItems(8).Text = cbSIMOClass.Text
                    lsSubDet.Items(CInt(indexUpdate)).SubItems(9).Text = cbSUNNo.Text

                End If
                ' Clearing the editor after either path means the next Add starts a new row unless
                ' another row is clicked first.
                emptySDetail()
            End If
        End If

    End Sub
    ''' <summary>
    ''' Copies the clicked container row into the editor and remembers its index in indexUpdate
    ''' (kept as a string) so the next Add overwrites that row.
    ''' </summary>
    Private Sub lsSubDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsSubDet.Click
        If lsSubDet.SelectedItems.Count > 0 Then

            With lsSubDet


                txContainerNo.Text = .SelectedItems(0).SubItems(4).Text
                cbConStatus.SelectedValue = .SelectedItems(0).SubItems(5).Text
                cbConStatus.Text = .SelectedItems(0).SubItems(5).Text
                txRackInd.Text = .SelectedItems(0).SubItems(6).Text

                Dim wString As String = " Select CARGOTYPE_CODE,CARGOTYPE_DESC from cargo_type "

                ' The cargo type list is loaded again before SelectedValue is set, so the stored
                ' code finds a matching item. Cargo type "2" is the only value that enables the UN
                ' number and IMO class boxes.
                Set_Dropdown(wString, "cargo_type", cbSCargoType, "CARGOTYPE_DESC", "CARGOTYPE_CODE")
                cbSCargoType.SelectedValue = (.SelectedItems(0).SubItems(7).Text)
                If .SelectedItems(0).SubItems(7).Text = "2" Then
                    cbSUNNo.Enabled = True
                    cbSIMOClass.Enabled = True
                Else
                    cbSUNNo.Enabled = False
                    cbSIMOClass.Enabled = False
                End If
                cbSIMOClass.Text = .SelectedItems(0).SubItems(8).Text
                cbSUNNo.Text = .SelectedItems(0).SubItems(9).Text
                txSDSeq.Text = .SelectedItems(0).SubItems(1).Text
                indexUpdate = CStr(.SelectedItems(0).Index)

            End With
        End If

    End Sub


    ''' <summary>
    ''' Removes the first selected row. Clearing the editor also empties txSDSeq, so the now
    ''' out-of-date indexUpdate is not used by the next Add. Other rows keep their numbers, and
    ''' NextSubSeq still continues after the highest one; for example, after deleting 2 from 1,2,3
    ''' the next row is 4.
    ''' </summary>
    Private Sub btnDelSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSub.Click
        If lsSubDet.Items.Count > 0 AndAlso lsSubDet.SelectedItems.Count > 0 Then
            lsSubDet.SelectedItems(0).Remove()
            emptySDetail()
        End If
    End Sub

    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the BL picked in lsMMAN (its BL number is column 1) under the current reference. It
    ''' fills the BL fields, the latest TCD response message, the container list and the freight
    ''' boxes, then enables the freight button.
    ''' </summary>
    Private Sub lsMMAN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsMMAN.Click
        Dim wSql As String = ""
        Dim wBl As String = ""
        If lsMMAN.SelectedItems.Count > 0 Then

            SqlConn = Conn.OpenConnection("")
            wBl = lsMMAN.SelectedItems(0).SubItems(1).Text
            wSql = "Select * from hman_bl_edi where reference_no = '" & SqlStr(txRefno.Text) & "' and bl_no = '" & SqlStr(wBl) & "'"

            ds = Conn.SelectDataset(wSql, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")

            EmptyField()

            For Each dr In dt.Rows
                Dim wdsShp As New DataSet
                Dim wdtShp As New DataTable
                Dim wsqlShp As String = ""
                Dim wdsResp As New DataSet
                Dim wdtResp As New DataTable

                ' Only the newest MBL response from TCD for this BL is taken, by created_date
                ' descending. When there is none, txResponse stays empty.
                Dim wStringResp As String = " Select top 1 msg_desc from response_msg Where reference_no = '" & SqlStr(txRefno.Text) & "' and doc_type = 'MBL' and DepartID = 'TCD' and doc_no = '" & SqlStr(dr("bl_no").ToString()) & "' " & _
                                            " order by created_date desc"
                wdsResp = Conn.SelectDataset(wStringResp, "response_msg", SqlConn)
                wdtResp = wdsResp.Tables("response_msg")
                Conn.CloseConnection(SqlConn)
                txResponse.Text = ""

                For Each drresp As Object In wdtResp.Rows
                    txResponse.Text = drresp("msg_desc").ToString()
                Next
                txResponse.ForeColor = Color.Black
                ' A RedStatus of "1" on the BL row shows the response text in red; any other value
                ' leaves it black.
                If dr("RedStatus").ToString() = "1" Then
                    txResponse.ForeColor = Color.Red
                End If


                txBLNo.Text = dr("bl_no").ToString()
                txBLNo_old.Text = dr("bl_no").ToString()
                txPOD.Text = dr("port_of_discharge").ToString()
                txPOL.Text = dr("pol").ToString()
                txDel.Text = dr("delivery_place").ToString()
                ' Weight, measurement and package count are shown through gen.FormatNumber, with
                ' "1" for the first two and "3" for the package count.
                txGross.Text = gen.FormatNumber(dr("gwt").ToString(), "1")
                txMeasure.Text = gen.FormatNumber(dr("measurement").ToString(), "1")
                txPackage.Text = gen.FormatNumber(dr("no_of_pkg").ToString(), "3")
                txShipper.Text = dr("shipper_detail").ToString()
                txShipper_all.Text = dr("shipper_all_desc").ToString()
                txShipperCode.Text = dr("shipping_code").ToString()
                txConsignee.Text = dr("cnee_detail").ToString()
                txCnee_all.Text = dr("consignee_all_desc").ToString()
                txConsigneeCode.Text = dr("consignee_code").ToString()
                txNotify.Text = dr("notify_detail").ToString()
                txNotify_all.Text = dr("notify_all_desc").ToString()
                txNotifyCode.Text = dr("notify_code").ToString()
                ' If reading applicant_detail throws, for example when the row has no such column,
                ' the box falls back to applicant_all_desc.
                Try
                    txApplicant.Text = dr("applicant_detail").ToString()
                Catch ex As Exception
                    txApplicant.Text = dr("applicant_all_desc").ToString()
                End Try

                txApplicant_all.Text = dr("applicant_all_desc").ToString()

                txApplicantCode.Text = dr("applicant_code").ToString()

                ' When the BL row has no country of its own, the country is taken from the
                ' customer master by the party's code. If no customer matches, the box is left
                ' blank. The consignee and notify parties below follow the same pattern.
                If dr("shipper_country").ToString = "" Then
                    wsqlShp = "Select * from customer Where cust_code = '" & SqlStr(txShipperCode.Text) & "'"
                    wdsShp = Conn.SelectDataset(wsqlShp, "shpcn", SqlConn)
                    wdtShp = wdsShp.Tables("shpcn")
                    If wdtShp.Rows.Count > 0 Then
                        cbShpCn.Text = wdtShp.Rows(0)("cust_country").ToString()
                    Else
                        cbShpCn.Text = ""
                    End If

                Else
                    cbShpCn.Text = dr("shipper_country").ToString()
                End If

                If dr("cnee_country").ToString = "" Then
                    wsqlShp = "Select * from customer Where cust_code = '" & SqlStr(txConsigneeCode.Text) & "'"
                    wdsShp = Conn.SelectDataset(wsqlShp, "cneecn", SqlConn)
                    wdtShp = wdsShp.Tables("cneecn")
                    If wdtShp.Rows.Count > 0 Then
                        cbCneeCn.Text = wdtShp.Rows(0)("cust_country").ToString()
                    Else
                        cbCneeCn.Text = ""
                    End If

                Else
                    cbCneeCn.Text = dr("cnee_country").ToString()
                End If

                If dr("notify_country").ToString = "" Then
                    wsqlShp = "Select * from customer Where cust_code = '" & SqlStr(txNotifyCode.Text) & "'"
                    wdsShp = Conn.SelectDataset(wsqlShp, "noticn", SqlConn)
                    wdtShp = wdsShp.Tables("noticn")
                    If wdtShp.Rows.Count > 0 Then
                        cbNotiCn.Text = wdtShp.Rows(0)("cust_country").ToString()
                    Else
                        cbNotiCn.Text = ""
                    End If

                Else
                    cbNotiCn.Text = dr("notify_country").ToString()
                End If

                ' The applicant country box is filled from the row's container_opt_branch value,
                ' or, when that is empty, from the customer master by applicant code.
                If dr("container_opt_branch").ToString = "" Then
                    wsqlShp = "Select * from customer Where cust_code = '" & SqlStr(txApplicantCode.Text) & "'"
                    wdsShp = Conn.SelectDataset(wsqlShp, "appcn", SqlConn)
                    wdtShp = wdsShp.Tables("appcn")
                    If wdtShp.Rows.Count > 0 Then
                        cbAppCn.Text = wdtShp.Rows(0)("cust_country").ToString()
                    Else
                        cbAppCn.Text = ""
                    End If

                Else
                    cbAppCn.Text = dr("container_opt_branch").ToString()
                End If

                txGoods.Text = dr("goods_desc").ToString()
                txMarkNo.Text = dr("marks_no").ToString()
                txUCR.Text = dr("UCR").ToString()
                ' The send statuses come from columns 8 to 12 of the clicked lsMMAN row, not from
                ' the BL database row.
                txStatus.Text = lsMMAN.SelectedItems(0).SubItems(8).Text 'sent_cms
                txStatus_bkk.Text = lsMMAN.SelectedItems(0).SubItems(9).Text
                txStatus_lcb.Text = lsMMAN.SelectedItems(0).SubItems(10).Text
                txStatus_md.Text = lsMMAN.SelectedItems(0).SubItems(11).Text

                txStatus_b2b.Text = lsMMAN.SelectedItems(0).SubItems(12).Text

                Dim wString As String = ""

                wString = " Select CARGOTYPE_CODE,CARGOTYPE_DESC from cargo_type "
                Set_Dropdown(wString, "cargo_type", cbCargoType, "CARGOTYPE_DESC", "CARGOTYPE_CODE")
                cbCargoType.SelectedValue = dr("cargo_type").ToString()

                If dr("cargo_type").ToString = "2" Then
                    cbUNNo.Enabled = True
                    cbIMOClass.Enabled = True
                Else
                    cbUNNo.Enabled = False
                    cbIMOClass.Enabled = False
                End If

                wString = " Select CARGOMOVE_CODE,CARGOMOVE_DESC from cargo_movement "
                Set_Dropdown(wString, "cargo_movement", cbMovement, "CARGOMOVE_DESC", "CARGOMOVE_CODE")
                cbMovement.SelectedValue = dr("cargo_movment").ToString()

                ' The shed, UN number and IMO class lists are loaded filtered to this row's own
                ' code, so each list holds at most that one entry.
                wString = " Select lodgement_code from port_lodgement where lodgement_code = '" & SqlStr(dr("shed_no").ToString()) & "'"

                Set_Dropdown(wString, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")

                cbShed.SelectedValue = dr("shed_no").ToString()


                wString = " Select un_code from unclass where un_code = '" & SqlStr(dr("un_number").ToString()) & "'"
                Set_Dropdown(wString, "unclass", cbUNNo, "un_code", "un_code")
                cbUNNo.Text = dr("un_number").ToString()

                wString = " Select imo_code from imoclass where imo_code = '" & SqlStr(dr("imo_class").ToString()) & "'"
                Set_Dropdown(wString, "imoclass", cbIMOClass, "imo_code", "imo_code")
                cbIMOClass.Text = dr("imo_class").ToString()

                cbGUnit.Text = dr("wt_unit").ToString()
                cbMUnit.Text = dr("measurement_unit").ToString()
                cbPUnit.Text = dr("pkg_unit").ToString()
            Next

            emptySDetail()

            ' The container list is rebuilt from hman_cont_det for this BL, so rows added locally
            ' but not saved are dropped.
            wSql = "Select * from hman_cont_det where reference_no = '" & SqlStr(txRefno.Text) & "' and bl_no = '" & SqlStr(wBl) & "'"
            ds = Conn.SelectDataset(wSql, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            lsSubDet.Items.Clear()

            For Each dr In dt.Rows
                AnyData = New String() {"", dr("seq_no").ToString(), dr("reference_no").ToString(), _
                        dr("bl_no").ToString(), dr("container_no").ToString(), dr("container_status").ToString(), dr("rack_indicator").ToString(), _
                        dr("cargo_type").ToString(), dr("imo_class").ToString(), dr("un_no").ToString()}

                wItem = New ListViewItem(AnyData)
                Me.lsSubDet.Items.Add(wItem)
            Next
            emptyFgroup()


            ' Freight comes from hman_freight_det for this BL. If more than one row matches, the
            ' last row read is what stays in the boxes, and txFSeq keeps its seq_no.
            wSql = "Select * from hman_freight_det where reference_no = '" & SqlStr(txRefno.Text) & "' and bl_no = '" & SqlStr(wBl) & "'"
            ds = Conn.SelectDataset(wSql, "SelF", SqlConn)
            dt = ds.Tables("SelF")


            For Each dr In dt.Rows


                txFrieght.Text = gen.FormatNumber(dr("total_freight").ToString(), "1")
                txBasic.Text = gen.FormatNumber(dr("basic_freight").ToString(), "1")
                txBAF.Text = gen.FormatNumber(dr("baf").ToString(), "1")
                txCAF.Text = gen.FormatNumber(dr("caf").ToString(), "1")
                txTHC.Text = gen.FormatNumber(dr("thc_charge").ToString(), "1")
                txCY.Text = gen.FormatNumber(dr("cy_charge").ToString(), "1")
                txCFS.Text = gen.FormatNumber(dr("cfs_charge").ToString(), "1")
                cbCurrFrieght.Text = dr("currency_total_freight").ToString()
                cbCurrBasic.Text = dr("currency_basic_freight").ToString()
                cbCurrBAF.Text = dr("currency_baf").ToString()
                cbCurrCAF.Text = dr("currency_caf").ToString()
                cbCurrTHC.Text = dr("currency_thc").ToString()
                cbCurrCY.Text = dr("currency_cy").ToString()
                cbCurrCFS.Text = dr("currency_cfs").ToString()
                txFSeq.Text = dr("seq_no").ToString()

            Next

            Conn.CloseConnection(SqlConn)



            btFreight.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Needs a BL to be selected in lsMMAN. It keeps every loaded BL field but blanks the BL
    ''' number, its old copy and the send statuses, so the user can enter a new BL number over a
    ''' copy of the current one.
    ''' </summary>
    Private Sub btCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCopy.Click
        If lsMMAN.SelectedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก BL Record ก่อนทำการ Copy")
        Else
            txBLNo.Text = ""
            txBLNo_old.Text = ""
            txStatus.Text = ""
            txStatus_bkk.Text = ""
            txStatus_lcb.Text = ""
            txStatus_md.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Gives one past the highest numeric sequence in column 1 of lsSubDet. Text that is not a
    ''' number is skipped, and an empty list gives 1. Using the maximum rather than the count avoids
    ''' reusing a number after a delete.
    ''' </summary>
    Private Function NextSubSeq() As Integer
        Dim wMax As Integer = 0
        Dim wSeq As Integer = 0
        For Each wRow As ListViewItem In lsSubDet.Items
            If Integer.TryParse(wRow.SubItems(1).Text, wSeq) AndAlso wSeq > wMax Then wMax = wSeq
        Next
        Return wMax + 1
    End Function

    'Doubles single quotes so a value can be placed inside a SQL string literal
    Private Function SqlStr(ByVal value As String) As String
        ' Nothing becomes an empty string so callers can concatenate without checking. For
        ' example, O'Neil becomes O''Neil.
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Class
