Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the bill-of-lading detail on the form. It validates the input, then either inserts a
    ''' new hman_bl_edi row or updates the row found under the old B/L number. In both cases it
    ''' rewrites the bill's hman_cont_det container rows from lsSubDet. Each statement opens and
    ''' closes its own connection through Conn, so statements are not grouped and any row written
    ''' before a later failure stays written. Unless a validation check exits first, it finishes by
    ''' reloading the grid and reselecting the bill.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click

        Dim sBLNo As String
        Dim added As Boolean = False
        Dim sRefNo As String = ""
        Dim ser_no As Integer
        Dim sSQL As String = ""
        Dim sSQLSub As String = ""
        Dim sCargoType As String = ""
        Dim sMovement As String = ""
        Dim sShipper, sConsignee, sNotify, sApplicant As String
        Dim sUpdate, sDetUpdate As String
        ' Captured before any defaults or database work, so goBLno at the end reselects the bill
        ' number the user typed after the grid is reloaded.
        sBLNo = txBLNo.Text
        Try

            ' A blank B/L number stops the save before anything is written, and focus goes back to
            ' that field.
            If txBLNo.Text = "" Then
                MsgBox("กรุณาใส่ค่า BL No. ก่อน Save ")
                txBLNo.Select()
                Exit Sub
            End If

            ' Blank quantities are written back into the text boxes as zero so gen.FormatNumber
            ' always gets a number to format. These defaults stay visible on the form even if a
            ' later check aborts the save.
            If txGross.Text = "" Then
                txGross.Text = "0.000"
            End If
            If txMeasure.Text = "" Then
                txMeasure.Text = "0.000"
            End If
            If txPackage.Text = "" Then
                txPackage.Text = "0"
            End If


            ' The stored code comes from SelectedValue, not the displayed text. Convert.ToString
            ' turns a Nothing SelectedValue into an empty string, so a missing selection yields ""
            ' rather than an exception.
            If cbMovement.Text = "" Then
                sMovement = ""
            Else
                If Convert.ToString(cbMovement.SelectedValue) = "" Then
                    sMovement = ""
                Else
                    sMovement = cbMovement.SelectedValue.ToString
                End If
            End If
            ' Same rule as movement: empty text or no selected value gives an empty cargo type.
            If cbCargoType.Text = "" Then
                sCargoType = ""
            Else
                If Convert.ToString(cbCargoType.SelectedValue) = "" Then
                    sCargoType = ""
                Else
                    sCargoType = cbCargoType.SelectedValue.ToString
                End If
            End If

            ' Cargo type value "2" is the only one that makes UN No. and IMO Class mandatory.
            ' Other types save with whatever those combos hold, including empty text.
            If sCargoType = "2" Then
                If cbUNNo.Text = "" Then
                    MsgBox("กรุณาใส่ค่า UN No. ก่อน Save ")
                    cbUNNo.Select()
                    Exit Sub
                End If
                If cbIMOClass.Text = "" Then
                    MsgBox("กรุณาใส่ค่า IMO Class ก่อน Save ")
                    cbIMOClass.Select()
                    Exit Sub
                End If
            End If


            ' The header reference number must exist first, because every row written here is
            ' keyed by reference_no. Exiting here also skips the grid refresh at the end.
            If txRefno.Text = "" Then
                MsgBox("กรุณาบันทึก Hearder ก่อนทำการบันทึกข้อมูล BL No.")
                Exit Sub
            Else
                Dim count As Integer
                Dim found_special_char_p As String
                Dim found_special_char_str As String
                count = 0
                found_special_char_p = ""
                found_special_char_str = ""

                ' An empty old-B/L box marks a bill not yet saved, so this branch inserts.
                ' Otherwise the bill already exists and is updated under its old number.
                If txBLNo_old.Text = "" Then
                    sRefNo = txRefno.Text

                    ' Duplicates are only looked for within the same reference_no, so the same B/L
                    ' number under another reference is accepted. Any count above zero blocks the
                    ' insert.
                    count = Conn.SelectData("Select * From hman_bl_edi Where reference_no = '" & SqlStr(sRefNo) & "' and bl_no = '" & SqlStr(txBLNo.Text) & "' ", "cnt", SqlConn)

                    If count > 0 Then
                        MessageBox.Show("BL No : " & txBLNo.Text & " Duplicate In Data Please Check !!!!", "Warning !!!")
                        txBLNo.Select()
                        Exit Sub
                    End If

                    ' The next sequence number is gen.getSeqNoDetail plus one, but only when the
                    ' on-screen list lsMMAN already has rows; an empty list starts at 1 without
                    ' asking the database. For example, a return of 3 gives 4, which is stored as
                    ' both seq_no and priority_no.
                    If lsMMAN.Items.Count > 0 Then
                        ser_no = gen.getSeqNoDetail("hman_bl_edi", txRefno.Text) + 1
                    Else
                        ser_no = 1
                    End If

                    sShipper = ""
                    sConsignee = ""
                    sNotify = ""
                    sApplicant = ""
                    Dim sShipper_all As String = ""
                    Dim sConsignee_all As String = ""
                    Dim sNotify_all As String = ""
                    Dim sApplicant_all As String = ""

                    ' Party texts are written as typed, with single quotes doubled for the SQL
                    ' literal. A value that is empty or only spaces is stored as an empty string,
                    ' while non-blank text keeps its leading and trailing spaces.
                    If Trim(txShipper.Text) <> "" Then
                        sShipper = Replace(txShipper.Text, "'", "''")
                    End If
                    If Trim(txConsignee.Text) <> "" Then
                        sConsignee = Replace(txConsignee.Text, "'", "''")
                    End If
                    If Trim(txNotify.Text) <> "" Then
                        sNotify = Replace(txNotify.Text, "'", "''")
                    End If
                    If Trim(txApplicant.Text) <> "" Then
                        sApplicant = Replace(txApplicant.Text, "'", "''")
                    End If

                    If Trim(txShipper_all.Text) <> "" Then
                        sShipper_all = Replace(txShipper_all.Text, "'", "''")
                    End If
                    If Trim(txCnee_all.Text) <> "" Then
                        sConsignee_all = Replace(txCnee_all.Text, "'", "''")
                    End If
                    If Trim(txNotify_all.Text) <> "" Then
                        sNotify_all = Replace(txNotify_all.Text, "'", "''")
                    End If
                    If Trim(txApplicant_all.Text) <> "" Then
                        sApplicant_all = Replace(txApplicant_all.Text, "'", "''")
                    End If

                    ' Fields are checked in a fixed order: full shipper, consignee and notify
                    ' texts, then goods, then marks. The first field that returns a non-blank
                    ' result names the error. Applicant text and the short detail fields are never
                    ' passed to FindSpecialChars, and the full-text fields are checked after their
                    ' quotes were doubled.
                    found_special_char_p = FindSpecialChars(sShipper_all)
                    If Trim(found_special_char_p) = "" Then
                        found_special_char_p = FindSpecialChars(sConsignee_all)
                        If Trim(found_special_char_p) = "" Then
                            found_special_char_p = FindSpecialChars(sNotify_all)
                            If Trim(found_special_char_p) = "" Then
                                found_special_char_p = FindSpecialChars(txGoods.Text)
                                If Trim(found_special_char_p) = "" Then
                                    found_special_char_p = FindSpecialChars(txMarkNo.Text)
                                    If Trim(found_special_char_p) = "" Then

                                    Else
                                        found_special_char_str = "Mark No."
                                    End If
                                Else
                                    found_special_char_str = "Goods Description"
                                End If
                            Else
                                found_special_char_str = "Notify Party"
                            End If
                        Else
                            found_special_char_str = "Consignee"
                        End If
                    Else
                        found_special_char_str = "Shipper"
                    End If

                    ' Only a clean check reaches the insert. Otherwise the message names the
                    ' offending field and added stays False.
                    If Trim(found_special_char_p) = "" Then
                        sSQL = "Insert INTO hman_bl_edi(seq_no, priority_no, reference_no, bl_no, callsign, voyage, arrival_date, "
                        sSQL = sSQL & "gwt, wt_unit, measurement, measurement_unit, no_of_pkg, pkg_unit, UCR, "
                        sSQL = sSQL & "port_of_discharge, shed_no, pol, delivery_place, cargo_type, imo_class, un_number, cargo_movment,"
                        sSQL = sSQL & "goods_desc, marks_no, shipping_code, consignee_code, notify_code, applicant_code,shipper_detail, cnee_detail, notify_detail, applicant_detail,shipper_all_desc, consignee_all_desc, notify_all_desc, applicant_all_desc, "
                        sSQL = sSQL & "last_user, last_update, last_entry, label_status, active_status, label_status_bkk, label_status_lcb, label_status_md,label_status_b2b,shipper_country,cnee_country,notify_country,container_opt_branch)values"
                        ' The arrival date is formatted with the invariant culture, so the literal
                        ' keeps the same yyyy-MM-dd HH:mm:ss shape whatever the client's regional
                        ' settings are.
                        sSQL = sSQL & "(" & ser_no.ToString & "," & ser_no.ToString & ",'" & SqlStr(sRefNo) & "','" & SqlStr(txBLNo.Text) & "','" & SqlStr(txCallsign.Text) & "','" & SqlStr(txVoy.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                        ' The three quantity columns are unquoted numeric literals that
                        ' gen.FormatNumber produces from the text boxes defaulted above.
                        sSQL = sSQL & gen.FormatNumber(txGross.Text, "2") & ",'" & SqlStr(cbGUnit.Text) & "'," & gen.FormatNumber(txMeasure.Text, "2") & ",'" & SqlStr(cbMUnit.Text) & "'," & gen.FormatNumber(txPackage.Text, "2") & ",'" & SqlStr(cbPUnit.Text) & "','" & SqlStr(txUCR.Text) & "','"
                        sSQL = sSQL & SqlStr(txPOD.Text) & "','" & SqlStr(cbShed.Text) & "','" & SqlStr(txPOL.Text) & "','" & SqlStr(txDel.Text) & "','" & SqlStr(sCargoType) & "','" & SqlStr(cbIMOClass.Text) & "','" & SqlStr(cbUNNo.Text) & "','" & SqlStr(sMovement) & "','"

                        sSQL = sSQL & Replace(txGoods.Text, "'", "''") & "','" & Replace(txMarkNo.Text, "'", "''") & "','" & Replace(txShipperCode.Text, "'", "''") & "','" & Replace(txConsigneeCode.Text, "'", "''") & "','" & Replace(txNotifyCode.Text, "'", "''") & "','" & Replace(txApplicantCode.Text, "'", "''") & "','" & sShipper & "','" & sConsignee & "','" & sNotify & "','" & sApplicant & "','" & sShipper_all & "','" & sConsignee_all & "','" & sNotify_all & "','" & sApplicant_all & "','"
                        ' The fixed literals fill, in column order, last_entry 'N', label_status
                        ' 'N', active_status 'Y' and the four branch label statuses 'N'. cbAppCn's
                        ' text goes to container_opt_branch, matching the update path.
                        sSQL = sSQL & SqlStr(sLoginUser) & "',getdate(),'N','N','Y','N','N','N','N','" & SqlStr(cbShpCn.Text) & "','" & SqlStr(cbCneeCn.Text) & "','" & SqlStr(cbNotiCn.Text) & "','" & SqlStr(cbAppCn.Text) & "')"
                        SqlConn = Conn.OpenConnection("")
                        added = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)
                        Conn.CloseConnection(SqlConn)
                        ' Container rows are only rewritten when the header insert reported
                        ' success.
                        If added = True Then
                            ' On insert, old container rows are deleted only when the list has
                            ' rows; with an empty list nothing in hman_cont_det is touched.
                            ' Deleting first stops a repeated save of the same reference and B/L
                            ' from doubling the rows.
                            If lsSubDet.Items.Count > 0 Then
                                sSQLSub = "Delete From hman_cont_det where reference_no = '" & SqlStr(sRefNo) & "' and bl_no = '" & SqlStr(txBLNo.Text) & "'"
                                SqlConn = Conn.OpenConnection("")
                                Conn.Update_Insert_Delete_Data(sSQLSub, SqlConn)
                                Conn.CloseConnection(SqlConn)

                                ' Columns read from each list row are 1 item number, 4 container
                                ' number, 5 status, 6 rack indicator, 7 cargo type, 8 IMO class
                                ' and 9 UN number. Each row needs at least ten subitems, or the
                                ' index throws and the catch block reports it.
                                For sub_s As Integer = 0 To lsSubDet.Items.Count - 1

                                    Dim ItemNo As String = ""
                                    Dim Container_No As String = ""
                                    Dim cont_stat As String = ""
                                    Dim rck_ind As String = ""
                                    Dim cargotype As String = ""
                                    Dim imoclass As String = ""
                                    Dim unno As String = ""
                                    Dim Active_St As String = ""

                                    With lsSubDet
                                        Container_No = .Items(sub_s).SubItems(4).Text
                                        cont_stat = .Items(sub_s).SubItems(5).Text
                                        rck_ind = .Items(sub_s).SubItems(6).Text
                                        cargotype = .Items(sub_s).SubItems(7).Text
                                        imoclass = .Items(sub_s).SubItems(8).Text
                                        unno = .Items(sub_s).SubItems(9).Text
                                        ItemNo = .Items(sub_s).SubItems(1).Text
                                    End With

                                    ' Only the last row gets last_entry 'Y'. With three rows the
                                    ' values are N, N, Y.
                                    If sub_s = lsSubDet.Items.Count - 1 Then
                                        Active_St = "Y"
                                    Else
                                        Active_St = "N"
                                    End If

                                    sSQLSub = "Insert INTO hman_cont_det( reference_no,shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                                    sSQLSub = sSQLSub & "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, last_user, last_update, last_entry, active_status)values"
                                    ' ItemNo is placed unquoted three times, as item_no, seq_no
                                    ' and priority_no, so the list text must be numeric for the
                                    ' statement to run.
                                    sSQLSub = sSQLSub & "('" & SqlStr(sRefNo) & "','" & SqlStr(txShipCode.Text) & "','" & SqlStr(txVoy.Text) & "','" & SqlStr(txCallsign.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," & ItemNo & "," & ItemNo & "," & ItemNo & ",'" & SqlStr(txBLNo.Text) & "','"
                                    sSQLSub = sSQLSub & SqlStr(Container_No) & "','" & SqlStr(cont_stat) & "','" & SqlStr(rck_ind) & "','" & SqlStr(cargotype) & "','" & SqlStr(imoclass) & "','" & SqlStr(unno) & "','"
                                    sSQLSub = sSQLSub & SqlStr(sLoginUser) & "',getdate(),'" & Active_St & "','Y')"
                                    SqlConn = Conn.OpenConnection("")
                                    ' added is overwritten by each container insert, so the final
                                    ' message reflects the last container statement, not the
                                    ' header. A successful header followed by a failed last insert
                                    ' shows the failure message.
                                    added = Conn.Update_Insert_Delete_Data(sSQLSub, SqlConn)
                                    Conn.CloseConnection(SqlConn)
                                Next
                            End If
                        End If
                    Else
                        added = False
                        MsgBox("Find is Special Character In Field : " & found_special_char_str)
                    End If

                Else
                    ' Same quote doubling and special-character check as the insert branch. Only
                    ' the error message at the end differs.
                    sShipper = ""
                    sConsignee = ""
                    sNotify = ""
                    sApplicant = ""
                    Dim sShipper_all As String = ""
                    Dim sConsignee_all As String = ""
                    Dim sNotify_all As String = ""
                    Dim sApplicant_all As String = ""

                    If Trim(txShipper.Text) <> "" Then
                        sShipper = Replace(txShipper.Text, "'", "''")
                    End If
                    If Trim(txConsignee.Text) <> "" Then
                        sConsignee = Replace(txConsignee.Text, "'", "''")
                    End If
                    If Trim(txNotify.Text) <> "" Then
                        sNotify = Replace(txNotify.Text, "'", "''")
                    End If
                    If Trim(txApplicant.Text) <> "" Then
                        sApplicant = Replace(txApplicant.Text, "'", "''")
                    End If

                    If Trim(txShipper_all.Text) <> "" Then
                        sShipper_all = Replace(txShipper_all.Text, "'", "''")
                    End If
                    If Trim(txCnee_all.Text) <> "" Then
                        sConsignee_all = Replace(txCnee_all.Text, "'", "''")
                    End If
                    If Trim(txNotify_all.Text) <> "" Then
                        sNotify_all = Replace(txNotify_all.Text, "'", "''")
                    End If
                    If Trim(txApplicant_all.Text) <> "" Then
                        sApplicant_all = Replace(txApplicant_all.Text, "'", "''")
                    End If

                    found_special_char_p = FindSpecialChars(sShipper_all)
                    If Trim(found_special_char_p) = "" Then
                        found_special_char_p = FindSpecialChars(sConsignee_all)
                        If Trim(found_special_char_p) = "" Then
                            found_special_char_p = FindSpecialChars(sNotify_all)
                            If Trim(found_special_char_p) = "" Then
                                found_special_char_p = FindSpecialChars(txGoods.Text)
                                If Trim(found_special_char_p) = "" Then
                                    found_special_char_p = FindSpecialChars(txMarkNo.Text)
                                    If Trim(found_special_char_p) = "" Then

                                    Else
                                        found_special_char_str = "Mark No."
                                    End If
                                Else
                                    found_special_char_str = "Goods Description"
                                End If
                            Else
                                found_special_char_str = "Notify Party"
                            End If
                        Else
                            found_special_char_str = "Consignee"
                        End If
                    Else
                        found_special_char_str = "Shipper"
                    End If

                    If Trim(found_special_char_p) = "" Then
                        ' The WHERE clause uses txBLNo_old, so this statement can rename the bill:
                        ' bl_no is set to the new number on the row found under the old one.
                        ' seq_no, priority_no and the flag columns set on insert are left
                        ' unchanged.
                        sUpdate = "Update hman_bl_edi Set bl_no = '" & SqlStr(txBLNo.Text) & "',gwt = " & gen.FormatNumber(txGross.Text, "2") & ", wt_unit = '" & SqlStr(cbGUnit.Text) & "', measurement = " & gen.FormatNumber(txMeasure.Text, "2") & ", measurement_unit = '" & SqlStr(cbMUnit.Text) & "', no_of_pkg = " & gen.FormatNumber(txPackage.Text, "2") & ", pkg_unit = '" & SqlStr(cbPUnit.Text) & "', UCR = '" & SqlStr(txUCR.Text) & "', "
                        sUpdate = sUpdate & "port_of_discharge = '" & SqlStr(txPOD.Text) & "', shed_no = '" & SqlStr(cbShed.Text) & "', pol = '" & SqlStr(txPOL.Text) & "', delivery_place = '" & SqlStr(txDel.Text) & "', cargo_type = '" & SqlStr(sCargoType) & "', imo_class = '" & SqlStr(cbIMOClass.Text) & "', un_number = '" & SqlStr(cbUNNo.Text) & "', cargo_movment = '" & SqlStr(sMovement) & "',"
                        sUpdate = sUpdate & "goods_desc = '" & Replace(txGoods.Text, "'", "''") & "', marks_no = '" & Replace(txMarkNo.Text, "'", "''") & "', shipping_code = '" & Replace(txShipperCode.Text, "'", "''") & "', consignee_code = '" & Replace(txConsigneeCode.Text, "'", "''") & "', notify_code = '" & Replace(txNotifyCode.Text, "'", "''") & "', applicant_code = '" & Replace(txApplicantCode.Text, "'", "''") & "',"
                        sUpdate = sUpdate & "shipper_detail = '" & sShipper & "', cnee_detail = '" & sConsignee & "', notify_detail = '" & sNotify & "', applicant_detail = '" & sApplicant & "',"
                        sUpdate = sUpdate & "shipper_all_desc = '" & sShipper_all & "', consignee_all_desc = '" & sConsignee_all & "', notify_all_desc = '" & sNotify_all & "', applicant_all_desc = '" & sApplicant_all & "',"
                        sUpdate = sUpdate & "shipper_country = '" & SqlStr(cbShpCn.Text) & "',cnee_country = '" & SqlStr(cbCneeCn.Text) & "',notify_country = '" & SqlStr(cbNotiCn.Text) & "',container_opt_branch = '" & SqlStr(cbAppCn.Text) & "',"

                        sUpdate = sUpdate & "last_user = '" & SqlStr(sLoginUser) & "', last_update = getdate()"

                        sUpdate = sUpdate & " where reference_no = '" & SqlStr(txRefno.Text) & "' and bl_no = '" & SqlStr(txBLNo_old.Text) & "'"
                        SqlConn = Conn.OpenConnection("")
                        added = Conn.Update_Insert_Delete_Data(sUpdate, SqlConn)
                        Conn.CloseConnection(SqlConn)

                        If added = True Then
                            ' Unlike the insert path, old container rows are always deleted here,
                            ' keyed by the old B/L number. An empty list therefore leaves the bill
                            ' with no container rows.
                            sDetUpdate = "Delete From hman_cont_det where reference_no = '" & SqlStr(txRefno.Text) & "' and bl_no = '" & SqlStr(txBLNo_old.Text) & "'"
                            SqlConn = Conn.OpenConnection("")
                            Conn.Update_Insert_Delete_Data(sDetUpdate, SqlConn)
                            ' The bill's freight lines follow a changed B/L number.
                            Dim cmdF As New System.Data.SqlClient.SqlCommand("Update hman_freight_det Set bl_no = @bl_no where reference_no = @reference_no and bl_no = @bl_no_old", SqlConn)
                            ' The command runs on the connection opened for the delete, so it must
                            ' execute before the CloseConnection call below.
                            cmdF.Parameters.AddWithValue("@bl_no", txBLNo.Text)
                            cmdF.Parameters.AddWithValue("@reference_no", txRefno.Text)
                            cmdF.Parameters.AddWithValue("@bl_no_old", txBLNo_old.Text)
                            cmdF.ExecuteNonQuery()
                            Conn.CloseConnection(SqlConn)

                            ' Rows are reinserted under the new number from txBLNo, with the same
                            ' column mapping and last-row flag as the insert path.
                            For sub_s As Integer = 0 To lsSubDet.Items.Count - 1

                                Dim ItemNo As String = ""
                                Dim Container_No As String = ""
                                Dim cont_stat As String = ""
                                Dim rck_ind As String = ""
                                Dim cargotype As String = ""
                                Dim imoclass As String = ""
                                Dim unno As String = ""
                                Dim Active_St As String = ""

                                With lsSubDet
                                    Container_No = .Items(sub_s).SubItems(4).Text
                                    cont_stat = .Items(sub_s).SubItems(5).Text
                                    rck_ind = .Items(sub_s).SubItems(6).Text
                                    cargotype = .Items(sub_s).SubItems(7).Text
                                    imoclass = .Items(sub_s).SubItems(8).Text
                                    unno = .Items(sub_s).SubItems(9).Text
                                    ItemNo = .Items(sub_s).SubItems(1).Text
                                End With

                                If sub_s = lsSubDet.Items.Count - 1 Then
                                    Active_St = "Y"
                                Else
                                    Active_St = "N"
                                End If

                                sSQLSub = "Insert INTO hman_cont_det( reference_no,shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                                sSQLSub = sSQLSub & "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, last_user, last_update, last_entry, active_status)values"
                                sSQLSub = sSQLSub & "('" & SqlStr(txRefno.Text) & "','" & SqlStr(txShipCode.Text) & "','" & SqlStr(txVoy.Text) & "','" & SqlStr(txCallsign.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," & ItemNo & "," & ItemNo & "," & ItemNo & ",'" & SqlStr(txBLNo.Text) & "','"
                                sSQLSub = sSQLSub & SqlStr(Container_No) & "','" & SqlStr(cont_stat) & "','" & SqlStr(rck_ind) & "','" & SqlStr(cargotype) & "','" & SqlStr(imoclass) & "','" & SqlStr(unno) & "','"
                                sSQLSub = sSQLSub & SqlStr(sLoginUser) & "',getdate(),'" & Active_St & "','Y')"
                                SqlConn = Conn.OpenConnection("")
                                added = Conn.Update_Insert_Delete_Data(sSQLSub, SqlConn)
                                Conn.CloseConnection(SqlConn)
                            Next

                        End If
                    Else
                        added = False
                        ' On this path the message also shows the characters that were found, not
                        ' only the field name.
                        MsgBox("Find is Special Character In Field : " & found_special_char_str & " Special Characrer is : ( " & found_special_char_p & " )")
                    End If


                End If

                ' added is False both when the special-character check failed and when the last
                ' database statement reported failure.
                If added = True Then
                    MsgBox("Save Detail Success")
                Else
                    MsgBox("Save Detail Unsuccess")
                End If
                ' The grid is reloaded from the reference number, and the bill is reselected by
                ' the number captured at the start, whether or not the save succeeded.
                Call Set_DataGrid(txRefno.Text)
                Call goBLno(sBLNo)
                Conn.CloseConnection(SqlConn)
            End If
        Catch ex As Exception
            ' Any exception, including a bad subitem index or a failed freight update, is shown in
            ' full. The connection last assigned to SqlConn is then closed, and the grid is not
            ' reloaded.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try


    End Sub

End Class
