' Maintains a manifest header and its bill-of-lading detail screen. The save handler inserts a new
' hman_edi header when txRefno is blank and then flags the matching vessel_edi row. Otherwise it
' updates the existing header and copies its arrival date to every hman_bl_edi row of that
' reference. The edit and receive buttons open frmSelectdata with a selector in sCaseSelectVSL,
' read back the shared sReferenceNo and then reset it to "". Clicking a BL row in lsMMAN fills the
' detail fields, the lsSubDet container list and the freight fields from the database. Container
' rows are then edited only in memory, with txSDSeq and indexUpdate choosing between adding and
' updating a row.
Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form


#Region "Handles"

    ''' <summary>
    ''' The branch depends on txRefno: blank runs the duplicate-checked insert plus the vessel_edi
    ''' flag, and any other value updates that reference. An exception reaching the outer Catch
    ''' closes the connection without showing a message.
    ''' </summary>
    Private Sub btHSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHSave.Click
        Dim nRtn As Boolean
        Dim sSql As String = ""
        Dim nCount As Integer
        Dim nSeq As Integer
        Dim sRefNo As String = ""
        Dim sBL As String = ""
        nRtn = False
        sbl = ""

        ' The comparison ignores case, so "export" or "Export" both give "22". Any other text is
        ' stored exactly as typed. The same sBL value is written as processing_indicator and is
        ' also used to match the vessel_edi row.
        If UCase(txProcess.Text) = "EXPORT" Then
            sBL = "22"
        ElseIf UCase(txProcess.Text) = "IMPORT" Then
            sBL = "23"
        Else
            sBL = txProcess.Text
        End If

        Try

            If txRefno.Text = "" Then

                nCount = 0

                ' The value from gen.getSeqNo for hman_edi is incremented by one to give the
                ' seq_no written by the insert.
                nSeq = gen.getSeqNo("hman_edi")

                'Get Seq
                nSeq = nSeq + 1

                ' gen.Updaterefno("MMAN") is called further down, and only after the insert
                ' succeeds.
                sRefNo = gen.GenerateRefno("MMAN", "")

                SqlConn = Conn.OpenConnection("")

                Try
                    Dim strSQLCheckRef As String
                    Dim iRecordCount As Integer
                    ' If any hman_edi row already has the generated reference, the user is warned
                    ' and the handler exits before writing anything. The user then has to press
                    ' Save again to get a new reference.
                    strSQLCheckRef = "Select * From hman_edi where reference_no = '" & Replace(sRefNo, "'", "''") & "'"
                    iRecordCount = 0
                    iRecordCount = Conn.SelectData(strSQLCheckRef, "chkRef", SqlConn)

                    If iRecordCount > 0 Then
                        MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End If

                    ' The column list must stay in the same order as the values appended below: 18
                    ' columns and 18 values. The blank " " piece only adds whitespace and is not a
                    ' column.
                    sSql = "Insert INTO hman_edi(" & _
                           "seq_no," & _
                           "reference_no," & _
                           "voyage, " & _
                           "callsign, " & _
                           "arrival_date, " & _
                           "berth_date, " & _
                           "shipagent_code, " & _
                           "container_opt_tax_id, " & _
                           "company_tax_no," & _
                           "processing_indicator, " & _
                           " " & _
                           "user_id, " & _
                           "last_user, " & _
                           "last_update, " & _
                           "active_status," & _
                           "received_ctrn_no," & _
                           "container_opt_branch," & _
                           "company_branch," & _
                           "berth_no" & _
                           ")values"


                    ' Dates are formatted with the invariant culture as yyyy-MM-dd HH:mm:ss, so
                    ' the SQL text does not depend on the workstation's regional settings. Both
                    ' arrival_date and berth_date receive dtpArrival's value. Every text value has
                    ' its single quotes doubled before it is embedded.
                    sSql = sSql & "(" & nSeq.ToString & ",'" & Replace(sRefNo, "'", "''") & "','" & Replace(txVoy.Text, "'", "''") & "','" & Replace(txCallsign.Text, "'", "''") & "','" & String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm:ss}", dtpArrival.Value) & "','" & String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm:ss}", dtpArrival.Value) & "','"
                    sSql = sSql & Replace(txShipCode.Text, "'", "''") & "','" & Replace(cbOperator.Text, "'", "''") & "','" & Replace(txShipId.Text, "'", "''") & "','" & Replace(sBL, "'", "''") & "','"
                    ' last_user is the trimmed login name, last_update is the workstation clock at
                    ' save time, and active_status is always 'Y' for a new header.
                    sSql = sSql & Replace(txUserId.Text, "'", "''") & "','" & Replace(Trim(sLoginUser), "'", "''") & "','" & String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm:ss}", Now()) & "','Y','" & Replace(txRCVNo.Text, "'", "''") & "','" & Replace(txOptBranch.Text, "'", "''") & "','" & Replace(txShipBranch.Text, "'", "''") & "','" & Replace(txBerthNo.Text, "'", "''") & "')"


                    nRtn = Conn.Update_Insert_Delete_Data(sSql, SqlConn)

                    ' After a successful insert, the new reference is put into txRefno, so the
                    ' next Save on this form takes the update branch instead of inserting again.
                    If nRtn = True Then
                        txRefno.Text = sRefNo
                        gen.Updaterefno("MMAN")

                        Dim IStrSQL As String = ""

                        SqlConn = Conn.OpenConnection("")

                        ' The vessel_edi row is matched on voyage, callsign, the arrival timestamp
                        ' down to the second, and the processing indicator. All four must equal
                        ' what was just inserted into hman_edi.
                        IStrSQL = "Update vessel_edi Set hman_tran = 'Y' where voyage = '" + Replace(txVoy.Text, "'", "''") + "' and callsign = '" + Replace(txCallsign.Text, "'", "''") + "' and arrival_date = '" + String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm:ss}", dtpArrival.Value) + "' and processing_indicator = '" & Replace(sBL, "'", "''") & "'"
                        SqlConn = Conn.OpenConnection("")
                        nRtn = Conn.Update_Insert_Delete_Data(IStrSQL, SqlConn)

                        Conn.CloseConnection(SqlConn)

                    End If


                    ' When the insert succeeded, nRtn now holds the vessel_edi update result
                    ' rather than the insert result. This decides which message is shown.
                    If nRtn = True Then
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

                SqlConn = Conn.OpenConnection("")

                ' Only four header columns change on an existing reference: received control
                ' number, operator tax id, operator branch and arrival date. Voyage, callsign and
                ' the other insert-time values stay as first saved.
                sSql = "Update hman_edi Set received_ctrn_no = '" + Replace(txRCVNo.Text, "'", "''") + "',container_opt_tax_id = '" + Replace(cbOperator.Text, "'", "''") + "',container_opt_branch = '" + Replace(txOptBranch.Text, "'", "''") + "',arrival_date = '" + String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm:ss}", dtpArrival.Value) + "'"
                sSql = sSql & " Where reference_no = '" + Replace(txRefno.Text, "'", "''") + "'"

                nRtn = Conn.Update_Insert_Delete_Data(sSql, SqlConn)


                ' The new arrival date is copied to every BL row of this reference so they match
                ' the header. nRtn is replaced by this second statement's result, so the message
                ' reports the hman_bl_edi update.
                sbl = "Update hman_bl_edi Set arrival_date = '" + String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:yyyy-MM-dd HH:mm:ss}", dtpArrival.Value) + "'"
                sbl = sbl & " Where reference_no = '" + Replace(txRefno.Text, "'", "''") + "'"
                nRtn = Conn.Update_Insert_Delete_Data(sbl, SqlConn)

                If nRtn = True Then
                    MsgBox("Save Header Success")
                Else
                    MsgBox("Save Header Unsuccess")
                End If

                Conn.CloseConnection(SqlConn)

            End If
        Catch ex As Exception

            Conn.CloseConnection(SqlConn)

        End Try

    End Sub
    ''' <summary>
    ''' sCaseSelectVSL tells frmSelectdata which list to show. sReferenceNo is read after the modal
    ''' dialog closes, and a non-empty value loads the header and grid. It is then reset to "" so a
    ''' later cancel does not reload a stale reference. btFreight stays disabled until a BL row is
    ''' clicked in lsMMAN.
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
        sReferenceNo = ""
    End Sub

    Private Sub btRcv_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btRcv.Click
        ' "...." takes the received control number of a vessel schedule (CUSREP) picked from the list.
        sCaseSelectVSL = "VSED"
        frmSelectdata.ShowDialog()
        If sReferenceNo <> "" Then
            Try
                ' The parameterised query returns the first column of the first row. If no row is
                ' found, ExecuteScalar gives Nothing, and Convert.ToString turns that (or DBNull)
                ' into "", which clears txRCVNo.
                SqlConn = Conn.OpenConnection("")
                Dim cmd As New System.Data.SqlClient.SqlCommand("Select received_ctrn_no From cusrep_edi Where reference_no = @reference_no", SqlConn)
                cmd.Parameters.AddWithValue("@reference_no", sReferenceNo)
                txRCVNo.Text = Convert.ToString(cmd.ExecuteScalar())
                Conn.CloseConnection(SqlConn)
            Catch ex As Exception
                ' Any failure shows the full exception text and then closes the connection.
                MsgBox(ex.ToString)
                Conn.CloseConnection(SqlConn)
            End Try
        End If
        ' The reference is cleared on every path, including when the dialog returned nothing.
        sReferenceNo = ""
    End Sub


    ''' <summary>
    ''' Clearing txSDSeq puts btnAddSub back into add mode. Every path that ends an edit therefore
    ''' calls this method.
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
    ''' For data-bound combos, both SelectedValue and Text are cleared so neither the selection nor
    ''' typed text remains. The container list is emptied too, so a BL's containers never carry over
    ''' to another BL.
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

    ''' <summary>
    ''' Checks for a BL number, then a container number, focusing the first empty one. A blank
    ''' txSDSeq adds a row, otherwise the row at indexUpdate is overwritten. Only lsSubDet changes
    ''' here; nothing is written to the database.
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

                If txSDSeq.Text = "" Then
                    ' New rows are numbered one past the highest sequence listed, e.g. rows 1 and 3
                    ' give "4".
                    txSDSeq.Text = NextSubSeq()
                    'Add
                    AnyData = {"", txSDSeq.Text, txRefno.Text, txBLNo.Text, txContainerNo.Text, cbConStatus.Text, txRackInd.Text, CStr(cbSCargoType.SelectedValue), cbSIMOClass.Text, cbSUNNo.Text}
                    ' The columns are: 0 blank, 1 sequence, 2 reference, 3 BL, 4 container, 5
                    ' status text, 6 rack, 7 cargo type code, 8 IMO, 9 UN. Rows loaded by
                    ' lsMMAN_Click hold a label in column 7 and a status word in column 5 instead.
                    wItem = New ListViewItem(AnyData)
                    lsSubDet.Items.Add(wItem)
                Else
                    'update
                    lsSubDet.Items(indexUpdate).SubItems(1).Text = txSDSeq.Text
                    ' indexUpdate is the position recorded by the last lsSubDet_Click, so the row
                    ' is replaced in place and keeps its place in the list.
                    lsSubDet.Items(indexUpdate).SubItems(2).Text = txRefno.Text
                    lsSubDet.Items(indexUpdate).SubItems(3).Text = txBLNo.Text
                    lsSubDet.Items(indexUpdate).SubItems(4).Text = txContainerNo.Text
                    lsSubDet.Items(indexUpdate).SubItems(5).Text = cbConStatus.Text
                    lsSubDet.Items(indexUpdate).SubItems(6).Text = txRackInd.Text
                    lsSubDet.Items(indexUpdate).SubItems(7).Text = CStr(cbSCargoType.SelectedValue)
                    lsSubDet.Items(indexUpdate).SubItems(8).Text = cbSIMOClass.Text
                    lsSubDet.Items(indexUpdate).SubItems(9).Text = cbSUNNo.Text

                End If

                ' Resetting the editor also blanks txSDSeq, so the next click adds a new row
                ' unless another row is selected first.
                emptySDetail()

            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the first selected container row into the editor and remembers its index, which
    ''' switches btnAddSub to update mode. The cargo-type dropdown is reloaded from cargo_type on
    ''' every click before a value is chosen.
    ''' </summary>
    Private Sub lsSubDet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsSubDet.Click
        If lsSubDet.SelectedItems.Count > 0 Then

            Dim sSql As String
            With lsSubDet
                txContainerNo.Text = .SelectedItems(0).SubItems(4).Text
                ' Both SelectedValue and Text are set from the same list text. A loaded row holds
                ' words such as "FCL", while a row added on screen holds whatever the combo's text
                ' was.
                cbConStatus.SelectedValue = .SelectedItems(0).SubItems(5).Text
                cbConStatus.Text = .SelectedItems(0).SubItems(5).Text
                txRackInd.Text = .SelectedItems(0).SubItems(6).Text

                sSql = " Select CARGOTYPE_CODE,CARGOTYPE_DESC from cargo_type "
                Set_Dropdown(sSql, "cargo_type", cbSCargoType, "CARGOTYPE_DESC", "CARGOTYPE_CODE")
                ' Column 7 holds the display label written by lsMMAN_Click, or the code of a row added
                ' on screen, so it is mapped back here: "General" or 1 to 1, "Dangerous" or 2 to 2,
                ' anything else, blank included, to 7. Only General disables the UN and IMO boxes.
                If UCase(.SelectedItems(0).SubItems(7).Text) = "GENERAL" Or .SelectedItems(0).SubItems(7).Text = "1" Then
                    cbSCargoType.SelectedValue = "1"
                    cbSUNNo.Enabled = False
                    cbSIMOClass.Enabled = False

                ElseIf UCase(.SelectedItems(0).SubItems(7).Text) = "DANGEROUS" Or .SelectedItems(0).SubItems(7).Text = "2" Then
                    cbSCargoType.SelectedValue = "2"
                    cbSUNNo.Enabled = True
                    cbSIMOClass.Enabled = True
                Else
                    cbSCargoType.SelectedValue = "7"
                    cbSUNNo.Enabled = True
                    cbSIMOClass.Enabled = True
                End If

                cbSIMOClass.Text = .SelectedItems(0).SubItems(8).Text
                cbSUNNo.Text = .SelectedItems(0).SubItems(9).Text

                ' A non-blank sequence here is what makes btnAddSub overwrite this row instead of
                ' appending one.
                txSDSeq.Text = .SelectedItems(0).SubItems(1).Text

                indexUpdate = .SelectedItems(0).Index

            End With
        End If
    End Sub

    ''' <summary>
    ''' Scans column 1 of every row and skips values that do not parse as whole numbers. An empty
    ''' list gives 1. Rows "2", "x" and "5" give 6. The Integer is assigned to txSDSeq.Text by
    ''' implicit conversion.
    ''' </summary>
    Private Function NextSubSeq() As Integer
        Dim wMax As Integer = 0
        Dim wSeq As Integer = 0
        For Each wRow As ListViewItem In lsSubDet.Items
            If Integer.TryParse(wRow.SubItems(1).Text, wSeq) AndAlso wSeq > wMax Then wMax = wSeq
        Next
        Return wMax + 1
    End Function

    ''' <summary>
    ''' Removes only the first selected row from the list, not from the database. Clearing the
    ''' editor ends update mode, so a later Add cannot use an indexUpdate taken before the removal.
    ''' </summary>
    Private Sub btnDelSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSub.Click
        If lsSubDet.SelectedItems.Count > 0 Then
            lsSubDet.SelectedItems(0).Remove()
            emptySDetail()
        End If
    End Sub


    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Loads the BL named in column 1 of the selected lsMMAN row under the current txRefno. If
    ''' several hman_bl_edi rows match, the fields end up showing the last one. The container list
    ''' and freight fields are then reloaded for the same reference and BL.
    ''' </summary>
    Private Sub lsMMAN_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsMMAN.Click
        Dim sbl As String = ""
        Dim sSql As String = ""
        Dim ds2 As DataSet
        Dim dt2 As DataTable
        Dim strSQL As String
        Dim strSQLResponse As String
        Dim dsSearch As DataSet
        Dim dtSearch As DataTable
        Dim sContFlag As String
        Dim sCargoDesc As String

        If lsMMAN.SelectedItems.Count > 0 Then

            SqlConn = Conn.OpenConnection("")

            sbl = lsMMAN.SelectedItems(0).SubItems(1).Text

            sSql = "Select * from hman_bl_edi where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(sbl, "'", "''") & "'"
            ds = Conn.SelectDataset(sSql, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            Call EmptyField()
            For Each dr In dt.Rows


                dsSearch = New DataSet
                dtSearch = New DataTable
                strSQL = ""

                ds2 = New DataSet
                dt2 = New DataTable
                ' Takes the most recent response message (newest created_date) for this BL with
                ' doc_type MBL and DepartID TCD. With no rows, the loop below leaves txResponse
                ' blank.
                strSQLResponse = " Select top 1 msg_desc from response_msg Where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and doc_type = 'MBL' and DepartID = 'TCD' and doc_no = '" & Replace(dr("bl_no").ToString, "'", "''") & "'  order by created_date desc"
                ds2 = Conn.SelectDataset(strSQLResponse, "response_msg", SqlConn)
                dt2 = ds2.Tables("response_msg")

                Conn.CloseConnection(SqlConn)

                txResponse.Text = ""
                For Each dr2 In dt2.Rows
                    txResponse.Text = dr2("msg_desc").ToString
                Next

                txResponse.ForeColor = Color.Black
                ' The colour is reset to black for each BL and turns red only when RedStatus is
                ' exactly "1".
                If dr("RedStatus").ToString = "1" Then
                    txResponse.ForeColor = Color.Red
                End If

                txBLNo.Text = dr("bl_no").ToString
                txBLNo_old.Text = dr("bl_no").ToString
                txPOD.Text = dr("port_of_discharge").ToString
                txPOL.Text = dr("pol").ToString
                txDel.Text = dr("delivery_place").ToString
                txGross.Text = gen.FormatNumber(dr("gwt").ToString, "1")
                txMeasure.Text = gen.FormatNumber(dr("measurement").ToString, "1")
                txPackage.Text = gen.FormatNumber(dr("no_of_pkg").ToString, "3")
                txShipper.Text = dr("shipper_detail").ToString
                txShipper_all.Text = dr("shipper_all_desc").ToString
                txShipperCode.Text = dr("shipping_code").ToString
                txConsignee.Text = dr("cnee_detail").ToString
                txCnee_all.Text = dr("consignee_all_desc").ToString
                txConsigneeCode.Text = dr("consignee_code").ToString
                txNotify.Text = dr("notify_detail").ToString
                txNotify_all.Text = dr("notify_all_desc").ToString
                txNotifyCode.Text = dr("notify_code").ToString
                ' If the row has no applicant_detail column, reading it throws and the
                ' applicant_all_desc text is shown instead.
                Try
                    txApplicant.Text = dr("applicant_detail").ToString
                Catch ex As Exception
                    txApplicant.Text = dr("applicant_all_desc").ToString
                End Try

                txApplicant_all.Text = dr("applicant_all_desc").ToString
                txApplicantCode.Text = dr("applicant_code").ToString

                ' A blank stored country falls back to the customer table, looked up by the code
                ' just shown. An unknown code leaves the country blank. The same pattern repeats
                ' for consignee and notify.
                If dr("shipper_country").ToString = "" Then
                    'Go to find detail 
                    strSQL = "Select * from customer Where cust_code = '" & Replace(txShipperCode.Text, "'", "''") & "'"
                    dsSearch = Conn.SelectDataset(strSQL, "shpcn", SqlConn)
                    dtSearch = dsSearch.Tables("shpcn")
                    If dtSearch.Rows.Count > 0 Then
                        cbShpCn.Text = dtSearch.Rows(0)("cust_country").ToString
                    Else

                        cbShpCn.Text = ""
                    End If

                Else
                    cbShpCn.Text = dr("shipper_country").ToString
                End If


                If dr("cnee_country").ToString = "" Then
                    'Go to find detail 
                    strSQL = "Select * from customer Where cust_code = '" & Replace(txConsigneeCode.Text, "'", "''") & "'"
                    dsSearch = Conn.SelectDataset(strSQL, "cneecn", SqlConn)
                    dtSearch = dsSearch.Tables("cneecn")
                    If dtSearch.Rows.Count > 0 Then
                        cbCneeCn.Text = dtSearch.Rows(0)("cust_country").ToString
                    Else

                        cbCneeCn.Text = ""
                    End If

                Else
                    cbCneeCn.Text = dr("cnee_country").ToString
                End If


                If dr("notify_country").ToString = "" Then
                    'Go to find detail 
                    strSQL = "Select * from customer Where cust_code = '" & Replace(txNotifyCode.Text, "'", "''") & "'"
                    dsSearch = Conn.SelectDataset(strSQL, "noticn", SqlConn)
                    dtSearch = dsSearch.Tables("noticn")
                    If dtSearch.Rows.Count > 0 Then
                        cbNotiCn.Text = dtSearch.Rows(0)("cust_country").ToString
                    Else

                        cbNotiCn.Text = ""
                    End If

                Else
                    cbNotiCn.Text = dr("notify_country").ToString
                End If


                ' Unlike the other parties, the applicant country is taken from the
                ' container_opt_branch column when that is non-empty. Otherwise it is looked up
                ' from the customer table by applicant code.
                If dr("container_opt_branch").ToString = "" Then
                    'Go to find detail 
                    strSQL = "Select * from customer Where cust_code = '" & Replace(txApplicantCode.Text, "'", "''") & "'"
                    dsSearch = Conn.SelectDataset(strSQL, "appcn", SqlConn)
                    dtSearch = dsSearch.Tables("appcn")
                    If dtSearch.Rows.Count > 0 Then
                        cbAppCn.Text = dtSearch.Rows(0)("cust_country").ToString
                    Else

                        cbAppCn.Text = ""
                    End If

                Else
                    cbAppCn.Text = dr("container_opt_branch").ToString

                End If

                txGoods.Text = dr("goods_desc").ToString
                txMarkNo.Text = dr("marks_no").ToString
                txUCR.Text = dr("UCR").ToString
                ' These status boxes come from columns 8 to 12 of the clicked list row, not from
                ' the database row.
                txStatus.Text = lsMMAN.SelectedItems(0).SubItems(8).Text
                txStatus_bkk.Text = lsMMAN.SelectedItems(0).SubItems(9).Text
                txStatus_lcb.Text = lsMMAN.SelectedItems(0).SubItems(10).Text
                txStatus_md.Text = lsMMAN.SelectedItems(0).SubItems(11).Text
                txStatus_b2b.Text = lsMMAN.SelectedItems(0).SubItems(12).Text

                strSQL = ""

                strSQL = " Select CARGOTYPE_CODE,CARGOTYPE_DESC from cargo_type "
                Set_Dropdown(strSQL, "cargo_type", cbCargoType, "CARGOTYPE_DESC", "CARGOTYPE_CODE")

                cbCargoType.SelectedValue = dr("cargo_type").ToString
                ' Here only cargo type "2" enables UN and IMO entry. In the container editor,
                ' every type except General enables them.
                If dr("cargo_type").ToString = "2" Then
                    cbUNNo.Enabled = True
                    cbIMOClass.Enabled = True

                Else
                    cbUNNo.Enabled = False
                    cbIMOClass.Enabled = False
                End If


                strSQL = " Select CARGOMOVE_CODE,CARGOMOVE_DESC from cargo_movement "
                Set_Dropdown(strSQL, "cargo_movement", cbMovement, "CARGOMOVE_DESC", "CARGOMOVE_CODE")

                cbMovement.SelectedValue = dr("cargo_movment").ToString

                ' The shed list is filled with just the stored code when it exists in
                ' port_lodgement, so the dropdown holds at most the matching entries. The UN and
                ' IMO lists below are built the same way.
                strSQL = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(dr("shed_no").ToString, "'", "''") & "'"
                Set_Dropdown(strSQL, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")

                cbShed.SelectedValue = dr("shed_no").ToString

                strSQL = " Select un_code from unclass where un_code = '" & Replace(dr("un_number").ToString, "'", "''") & "'"
                Set_Dropdown(strSQL, "unclass", cbUNNo, "un_code", "un_code")

                ' The UN and IMO values are set through Text, so the stored value is shown even
                ' when the lookup found no matching code. The shed, by contrast, is chosen by
                ' SelectedValue.
                cbUNNo.Text = dr("un_number").ToString

                strSQL = " Select imo_code from imoclass where imo_code = '" & Replace(dr("imo_class").ToString, "'", "''") & "'"
                Set_Dropdown(strSQL, "imoclass", cbIMOClass, "imo_code", "imo_code")

                cbIMOClass.Text = dr("imo_class").ToString

                cbGUnit.Text = dr("wt_unit").ToString

                cbMUnit.Text = dr("measurement_unit").ToString

                cbPUnit.Text = dr("pkg_unit").ToString

            Next
            'Container List


            Call emptySDetail()

            ' The container query uses the BL number from the clicked list row, so it runs even
            ' when no hman_bl_edi row was found.
            sSql = "Select * from hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(sbl, "'", "''") & "'"
            ds = Conn.SelectDataset(sSql, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")

            lsSubDet.Items.Clear()
            For Each dr In dt.Rows

                sContFlag = ""
                sCargoDesc = ""
                ' Status codes become list words: "8" FCL, "7" LCL, "4" MTY, "9" LCL(CFS), and any
                ' other code is left blank. Cargo types "1", "2" and "7" become labels.
                ' lsSubDet_Click maps General to 1, Dangerous to 2, and anything else, including
                ' the third label, to 7.
                If Trim(dr("container_status").ToString) = "8" Then
                    sContFlag = "FCL"
                ElseIf Trim(dr("container_status").ToString) = "7" Then
                    sContFlag = "LCL"
                ElseIf Trim(dr("container_status").ToString) = "4" Then
                    sContFlag = "MTY"
                ElseIf Trim(dr("container_status").ToString) = "9" Then
                    sContFlag = "LCL(CFS)"
                End If

                If Trim(dr("cargo_type").ToString) = "1" Then
                    sCargoDesc = "General"
                ElseIf Trim(dr("cargo_type").ToString) = "2" Then
                    sCargoDesc = "Dangerous"
                ElseIf Trim(dr("cargo_type").ToString) = "7" Then
                    sCargoDesc = "ของสดของเสียง่าย"
                End If

                AnyData = {"", dr("seq_no").ToString, dr("reference_no").ToString, dr("bl_no").ToString, dr("container_no").ToString, sContFlag, dr("rack_indicator").ToString, sCargoDesc, dr("imo_class").ToString, dr("un_no").ToString}
                wItem = New ListViewItem(AnyData)
                lsSubDet.Items.Add(wItem)
            Next

            Call emptyFgroup()

            ' The freight fields were cleared by emptyFgroup just before. If several freight rows
            ' match, the last one fills the boxes. txFSeq keeps that row's seq_no.
            sSql = "Select * from hman_freight_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(sbl, "'", "''") & "'"
            ds = Conn.SelectDataset(sSql, "SelF", SqlConn)
            dt = ds.Tables("SelF")

            For Each dr In dt.Rows
                txFrieght.Text = gen.FormatNumber(dr("total_freight").ToString, "1")

                txBasic.Text = gen.FormatNumber(dr("basic_freight").ToString, "1")
                txBAF.Text = gen.FormatNumber(dr("baf").ToString, "1")
                txCAF.Text = gen.FormatNumber(dr("caf").ToString, "1")
                txTHC.Text = gen.FormatNumber(dr("thc_charge").ToString, "1")
                txCY.Text = gen.FormatNumber(dr("cy_charge").ToString, "1")
                txCFS.Text = gen.FormatNumber(dr("cfs_charge").ToString, "1")

                cbCurrFrieght.Text = dr("currency_total_freight").ToString
                cbCurrBasic.Text = dr("currency_basic_freight").ToString
                cbCurrBAF.Text = dr("currency_baf").ToString
                cbCurrCAF.Text = dr("currency_caf").ToString
                cbCurrTHC.Text = dr("currency_thc").ToString
                cbCurrCY.Text = dr("currency_cy").ToString
                cbCurrCFS.Text = dr("currency_cfs").ToString

                txFSeq.Text = dr("seq_no").ToString
            Next

            Call Conn.CloseConnection(SqlConn)
            ' The freight button is enabled only once a BL has been loaded; btEdit disables it
            ' again.
            btFreight.Enabled = True


        End If

    End Sub
#End Region


End Class
