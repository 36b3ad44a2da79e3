' Saves one bill-of-lading detail from the form under a header reference number, then rewrites
' that bill's container rows in hman_cont_det from the lsSubDet list view. A blank txBLNo_old
' means a new bill, so a new hman_bl_edi row is inserted; otherwise the existing row keyed by the
' old BL number is updated, and its container and freight rows are carried over to the new number.
' Every statement runs through the Conn helper on the shared sqlConn field, which is opened and
' closed around each write. The header reference must already exist in txRefno, and container rows
' are only written after the bill row succeeds. The outcome is shown in a message box, then the
' grid is reloaded and the saved bill is reselected.
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Runtime.InteropServices
Imports eman

Partial Public Class frmMMAN_ex
    Inherits Form

    ''' <summary>
    ''' Handles the Save button. The save is stopped early, with a message box, when the BL number
    ''' is blank, when cargo type "2" lacks a UN No. or IMO Class, when the header reference is
    ''' blank, when a new BL number already exists, or when a scanned text field holds a special
    ''' character. sResult carries the outcome of the most recent write and decides the final
    ''' success or failure message.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim strInsert, strDetailSub As String
        Dim strSQLSubDeleteAll As String
        Dim strUpdate, strRefNo As String
        Dim strShipperALL, strCneeALL, strNotifyALL, strApplicantALL As String
        Dim BlNO As String
        Dim seq_no As Integer
        Dim sResult As Boolean
        Dim container_no, cont_stat, rck_ind, item_no, cargotype, imoclass, unno, labStatus As String
        Dim specialFieldName As String
        Dim strSpecial As String

        ' These "_all" variables are only filled in the update branch. The insert branch uses the
        ' unsuffixed names declared above instead.
        Dim seq_no_all, container_no_all, cont_stat_all, rck_ind_all, cargotype_all, imoclass_all, unno_all As String
        Dim labStatus_all As String

        Dim strShipperName, strConsignName, strNotifyName, strApplicantName As String
        Dim cargo_type, strMovement As String

        ' sResult starts False so that any path reaching the final message without a successful
        ' write reports failure. The early Exit Sub paths skip that message entirely.
        sResult = False
        strRefNo = ""
        strInsert = ""
        strDetailSub = ""
        cargo_type = ""
        strMovement = ""

        ' The BL number is captured at click time so that goBLno can reselect that bill once the
        ' grid has been reloaded.
        BlNO = txBLNo.Text

        Try
            ' A blank BL number is the only check made before the Else block. No other field is
            ' examined or defaulted when it is blank.
            If txBLNo.Text = "" Then
                MsgBox("กรุณาใส่ค่า BL No. ก่อน Save ")
                txBLNo.Select()
            Else

                ' Blank numeric boxes are given zero text because their values go into the SQL
                ' unquoted, through gen.FormatNumber. An empty string would leave a gap in the
                ' statement.
                If txGross.Text = "" Then
                    txGross.Text = "0.000"
                End If

                If txMeasure.Text = "" Then
                    txMeasure.Text = "0.000"
                End If


                If txPackage.Text = "" Then
                    txPackage.Text = "0"
                End If

                ' The movement code comes from the bound SelectedValue, not from the displayed
                ' text. Convert.ToString turns a Nothing value into "", so an unbound or blank
                ' selection saves an empty code rather than throwing.
                If cbMovement.Text = "" Then
                    strMovement = ""
                Else
                    If Convert.ToString(cbMovement.SelectedValue) = "" Then
                        strMovement = ""
                    Else
                        strMovement = cbMovement.SelectedValue.ToString
                    End If
                End If


                ' Cargo type is resolved the same way as movement. Its value "2" is the case that
                ' triggers the extra checks below.
                If cbCargoType.Text = "" Then
                    cargo_type = ""
                Else
                    If Convert.ToString(cbCargoType.SelectedValue) = "" Then
                        cargo_type = ""
                    Else
                        cargo_type = cbCargoType.SelectedValue.ToString
                    End If
                End If

                ' For cargo type "2", UN No. and IMO Class are both required. The check tests only
                ' that the combo text is non-blank and exits before any database work is done.
                If cargo_type = "2" Then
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


                ' A blank reference number means there is no header row to attach to, so nothing
                ' is written. Execution then falls through to the final result message with
                ' sResult still False.
                If txRefno.Text = "" Then
                    MsgBox("กรุณาบันทึก Hearder ก่อนทำการบันทึกข้อมูล BL No.")
                Else

                    Dim count As Integer = 0

                    strSpecial = ""
                    specialFieldName = ""

                    ' An empty txBLNo_old marks a bill not yet stored, which selects the insert
                    ' branch. A filled one selects the update branch, which locates the row by
                    ' that old number.
                    If txBLNo_old.Text = "" Then

                        ' check dup Bl no in one Refno
                        strRefNo = txRefno.Text
                        ' Quotes are doubled in both values because they are embedded in the SQL
                        ' text. Any row already found for this reference and BL number rejects the
                        ' new bill. This duplicate check runs only on the insert path.
                        count = Conn.SelectData("Select * From hman_bl_edi Where reference_no = '" & Replace(strRefNo, "'", "''") & "' and bl_no = '" & Replace(txBLNo.Text, "'", "''") & "' ", "cnt", sqlConn)
                        If count > 0 Then
                            MessageBox.Show("BL No : " & txBLNo.Text & " Duplicate In Data Please Check !!!!", "Warning !!!")
                            txBLNo.Select()
                            Exit Sub
                        End If


                        If lsMMAN.Items.Count > 0 Then
                            ' The helper's returned number plus one becomes both seq_no and
                            ' priority_no of the new row; for example, a return of 3 gives 4. An
                            ' empty lsMMAN list skips the lookup and starts at 1.
                            seq_no = gen.getSeqNoDetail("hman_bl_edi", txRefno.Text) + 1
                        Else
                            seq_no = 1
                        End If


                        ' Each party text stays "" when it is blank or whitespace only. Otherwise
                        ' it is stored untrimmed with its quotes already doubled, and these
                        ' strings are later concatenated into the SQL without a second Replace.
                        strShipperName = ""
                        strConsignName = ""
                        strNotifyName = ""
                        strApplicantName = ""
                        strShipperALL = ""
                        strCneeALL = ""
                        strNotifyALL = ""
                        strApplicantALL = ""

                        If Trim(txShipper.Text) <> "" Then
                            strShipperName = Replace(txShipper.Text, "'", "''")
                        End If
                        If Trim(txConsignee.Text) <> "" Then
                            strConsignName = Replace(txConsignee.Text, "'", "''")
                        End If

                        If Trim(txNotify.Text) <> "" Then
                            strNotifyName = Replace(txNotify.Text, "'", "''")
                        End If

                        If Trim(txApplicant.Text) <> "" Then
                            strApplicantName = Replace(txApplicant.Text, "'", "''")
                        End If

                        If Trim(txShipper_all.Text) <> "" Then
                            strShipperALL = Replace(txShipper_all.Text, "'", "''")
                        End If
                        If Trim(txCnee_all.Text) <> "" Then
                            strCneeALL = Replace(txCnee_all.Text, "'", "''")
                        End If

                        If Trim(txNotify_all.Text) <> "" Then
                            strNotifyALL = Replace(txNotify_all.Text, "'", "''")
                        End If

                        If Trim(txApplicant_all.Text) <> "" Then
                            strApplicantALL = Replace(txApplicant_all.Text, "'", "''")
                        End If


                        ' Fields are scanned in a fixed order: shipper, consignee and notify full
                        ' descriptions, then goods and marks. The first hit names the field and
                        ' stops the scan; for example, a hit in the consignee text leaves notify,
                        ' goods and marks unchecked and sets "Consignee". The applicant
                        ' description and the short names are never scanned. The three description
                        ' strings are scanned after their quotes have been doubled.
                        strSpecial = FindSpecialChars(strShipperALL)
                        If Trim(strSpecial) = "" Then
                            strSpecial = FindSpecialChars(strCneeALL)
                            If Trim(strSpecial) = "" Then
                                strSpecial = FindSpecialChars(strNotifyALL)
                                If Trim(strSpecial) = "" Then
                                    strSpecial = FindSpecialChars(txGoods.Text)
                                    If Trim(strSpecial) = "" Then
                                        strSpecial = FindSpecialChars(txMarkNo.Text)
                                        If Trim(strSpecial) = "" Then
                                        Else
                                            specialFieldName = "Mark No."
                                        End If
                                    Else
                                        specialFieldName = "Goods Description"
                                    End If
                                Else
                                    specialFieldName = "Notify Party"
                                End If
                            Else
                                specialFieldName = "Consignee"
                            End If
                        Else
                            specialFieldName = "Shipper"
                        End If

                        ' The bill row is inserted only when every scanned field came back blank.
                        If Trim(strSpecial) = "" Then
                            ' The column list and the value list must stay in the same order.
                            ' There are 49 columns, and shipper_country through
                            ' container_opt_branch take the four country combos, the last of which
                            ' is cbAppCn.
                            strInsert = "Insert INTO hman_bl_edi(seq_no, priority_no, reference_no, bl_no, callsign, voyage, arrival_date, "
                            strInsert = strInsert & "gwt, wt_unit, measurement, measurement_unit, no_of_pkg, pkg_unit, UCR, "
                            strInsert = strInsert & "port_of_discharge, shed_no, pol, delivery_place, cargo_type, imo_class, un_number, cargo_movment,"
                            strInsert = strInsert & "goods_desc, marks_no, shipping_code, consignee_code, notify_code, applicant_code,shipper_detail, cnee_detail, notify_detail, applicant_detail,shipper_all_desc, consignee_all_desc, notify_all_desc, applicant_all_desc, "
                            strInsert = strInsert & "last_user, last_update, last_entry, label_status, active_status, label_status_bkk, label_status_lcb, label_status_md,label_status_b2b,shipper_country,cnee_country,notify_country,container_opt_branch)values"
                            strInsert = strInsert & "(" & seq_no.ToString & "," & seq_no.ToString & ",'" & Replace(strRefNo, "'", "''") & "','" & Replace(txBLNo.Text, "'", "''") & "','"
                            ' The invariant culture with an explicit pattern keeps the date
                            ' literal independent of the machine's culture settings.
                            strInsert = strInsert & Replace(txCallsign.Text, "'", "''") & "','" & Replace(txVoy.Text, "'", "''") & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "',"
                            ' Gross, measurement and package counts pass through gen.FormatNumber
                            ' with "2" and go in unquoted, so the returned text has to be valid
                            ' numeric SQL.
                            strInsert = strInsert & gen.FormatNumber(txGross.Text, "2") & ",'" & Replace(cbGUnit.Text, "'", "''") & "'," & gen.FormatNumber(txMeasure.Text, "2") & ",'" & Replace(cbMUnit.Text, "'", "''") & "',"
                            strInsert = strInsert & gen.FormatNumber(txPackage.Text, "2") & ",'" & Replace(cbPUnit.Text, "'", "''") & "','" & Replace(txUCR.Text, "'", "''") & "','"
                            strInsert = strInsert & Replace(txPOD.Text, "'", "''") & "','" & Replace(cbShed.Text, "'", "''") & "','" & Replace(txPOL.Text, "'", "''") & "','" & Replace(txDel.Text, "'", "''") & "','" & Replace(cargo_type, "'", "''") & "','" & Replace(cbIMOClass.Text, "'", "''") & "','" & Replace(cbUNNo.Text, "'", "''") & "','" & Replace(strMovement, "'", "''") & "','"
                            strInsert = strInsert & Replace(txGoods.Text, "'", "''") & "','" & Replace(txMarkNo.Text, "'", "''") & "','" & Replace(txShipperCode.Text, "'", "''") & "','" & Replace(txConsigneeCode.Text, "'", "''") & "','" & Replace(txNotifyCode.Text, "'", "''") & "','" & Replace(txApplicantCode.Text, "'", "''") & "','" & strShipperName & "','" & strConsignName & "','" & strNotifyName & "','" & strApplicantName & "','" & strShipperALL & "','" & strCneeALL & "','" & strNotifyALL & "','" & strApplicantALL & "','"
                            ' The new row gets the login user and the server time, last_entry 'N',
                            ' label_status 'N', active_status 'Y', and 'N' for all four branch
                            ' label statuses.
                            strInsert = strInsert & Replace(modGParam.sLoginUser, "'", "''") & "',getdate(),'N','N','Y','N','N','N','N','" & Replace(cbShpCn.Text, "'", "''") & "','" & Replace(cbCneeCn.Text, "'", "''") & "','" & Replace(cbNotiCn.Text, "'", "''") & "','" & Replace(cbAppCn.Text, "'", "''") & "')"
                            ' Each statement opens its own connection through Conn and closes it
                            ' straight afterwards, reusing the sqlConn field.
                            sqlConn = Conn.OpenConnection("")
                            sResult = Conn.Update_Insert_Delete_Data(strInsert, sqlConn)
                            Conn.CloseConnection(sqlConn)

                            ' Container rows are written only if the bill row insert reported
                            ' success.
                            If sResult = True Then

                                'insert subdetail here

                                If lsSubDet.Items.Count > 0 Then
                                    ' Existing container rows for this reference and BL number are
                                    ' deleted before the list is reinserted, so saving twice does
                                    ' not double them. The result of the delete is not checked. On
                                    ' this path the delete runs only when the list has rows.
                                    strSQLSubDeleteAll = "Delete From hman_cont_det where reference_no = '" & Replace(strRefNo, "'", "''") & "' and bl_no = '" & Replace(txBLNo.Text, "'", "''") & "'"
                                    sqlConn = Conn.OpenConnection("")
                                    Conn.Update_Insert_Delete_Data(strSQLSubDeleteAll, sqlConn)
                                    Conn.CloseConnection(sqlConn)

                                    ' Each list row becomes one hman_cont_det insert.
                                    For k As Integer = 0 To lsSubDet.Items.Count - 1

                                        item_no = ""
                                        container_no = ""
                                        cont_stat = ""
                                        rck_ind = ""
                                        cargotype = ""
                                        imoclass = ""
                                        unno = ""
                                        labStatus = ""


                                        With lsSubDet
                                            ' Only these list columns are read: 1 item number, 4
                                            ' container number, 5 status, 6 rack indicator, 7
                                            ' cargo type, 8 IMO class and 9 UN number.
                                            container_no = .Items(k).SubItems(4).Text
                                            ' Status text is matched case-insensitively through
                                            ' UCase. FCL becomes 8, LCL becomes 7, MTY becomes 4,
                                            ' and LCL(CFS) or CFS becomes 9; any other text is
                                            ' saved as it stands, so "fcl" saves "8" and an
                                            ' existing code such as "8" passes through.
                                            If UCase(.Items(k).SubItems(5).Text) = "FCL" Then
                                                cont_stat = "8"
                                            ElseIf UCase(.Items(k).SubItems(5).Text) = "LCL" Then
                                                cont_stat = "7"
                                            ElseIf UCase(.Items(k).SubItems(5).Text) = "MTY" Then
                                                cont_stat = "4"
                                            ElseIf UCase(.Items(k).SubItems(5).Text) = "LCL(CFS)" Or UCase(.Items(k).SubItems(5).Text) = "CFS" Then
                                                cont_stat = "9"
                                            Else
                                                cont_stat = .Items(k).SubItems(5).Text
                                            End If

                                            rck_ind = .Items(k).SubItems(6).Text

                                            ' GENERAL becomes 1, DANGEROUS becomes 2 and the Thai
                                            ' label becomes 7. Any other text, including a code
                                            ' already in numeric form, is kept unchanged.
                                            If UCase(.Items(k).SubItems(7).Text) = "GENERAL" Then
                                                cargotype = "1"
                                            ElseIf UCase(.Items(k).SubItems(7).Text) = "DANGEROUS" Then
                                                cargotype = "2"
                                            ElseIf UCase(.Items(k).SubItems(7).Text) = "ของสดของเสียง่าย" Then
                                                cargotype = "7"
                                            Else
                                                cargotype = .Items(k).SubItems(7).Text
                                            End If

                                            imoclass = .Items(k).SubItems(8).Text
                                            unno = .Items(k).SubItems(9).Text
                                            item_no = .Items(k).SubItems(1).Text

                                        End With


                                        ' Only the final list row is saved with last_entry 'Y'.
                                        ' With three rows, the flags come out as N, N and Y.
                                        If k = lsSubDet.Items.Count - 1 Then
                                            labStatus = "Y"
                                        Else
                                            labStatus = "N"
                                        End If

                                        ' item_no is placed unquoted into item_no, seq_no and
                                        ' priority_no, so column 1 of the list must hold numeric
                                        ' text.
                                        strDetailSub = "Insert INTO hman_cont_det( reference_no,shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                                        strDetailSub = strDetailSub & "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, last_user, last_update, last_entry, active_status)values"
                                        strDetailSub = strDetailSub & "('" & Replace(strRefNo, "'", "''") & "','" & Replace(txShipCode.Text, "'", "''") & "','" & Replace(txVoy.Text, "'", "''") & "','" & Replace(txCallsign.Text, "'", "''") & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," & item_no & "," & item_no & "," & item_no & ",'" & Replace(txBLNo.Text, "'", "''") & "','"
                                        strDetailSub = strDetailSub & Replace(container_no, "'", "''") & "','" & Replace(cont_stat, "'", "''") & "','" & Replace(rck_ind, "'", "''") & "','" & Replace(cargotype, "'", "''") & "','" & Replace(imoclass, "'", "''") & "','" & Replace(unno, "'", "''") & "','"
                                        strDetailSub = strDetailSub & Replace(sLoginUser, "'", "''") & "',getdate(),'" & labStatus & "','Y')"
                                        sqlConn = Conn.OpenConnection("")
                                        ' sResult is overwritten by each row, so after the loop it
                                        ' reflects the last container insert rather than the bill
                                        ' insert.
                                        sResult = Conn.Update_Insert_Delete_Data(strDetailSub, sqlConn)
                                        Conn.CloseConnection(sqlConn)

                                    Next
                                End If

                            End If

                        Else
                            ' A special character cancels the insert. This message names only the
                            ' field, while the update branch also shows the character found.
                            sResult = False
                            MsgBox("Find is Special Character In Field : " & specialFieldName)
                        End If

                    Else

                        ' The update branch repeats the same blank-to-empty handling and quote
                        ' doubling as the insert branch.
                        strShipperName = ""
                        strConsignName = ""
                        strNotifyName = ""
                        strApplicantName = ""
                        strShipperALL = ""
                        strCneeALL = ""
                        strNotifyALL = ""
                        strApplicantALL = ""

                        If Trim(txShipper.Text) <> "" Then
                            strShipperName = Replace(txShipper.Text, "'", "''")
                        End If
                        If Trim(txConsignee.Text) <> "" Then
                            strConsignName = Replace(txConsignee.Text, "'", "''")
                        End If

                        If Trim(txNotify.Text) <> "" Then
                            strNotifyName = Replace(txNotify.Text, "'", "''")
                        End If

                        If Trim(txApplicant.Text) <> "" Then
                            strApplicantName = Replace(txApplicant.Text, "'", "''")
                        End If


                        If Trim(txShipper_all.Text) <> "" Then
                            strShipperALL = Replace(txShipper_all.Text, "'", "''")
                        End If
                        If Trim(txCnee_all.Text) <> "" Then
                            strCneeALL = Replace(txCnee_all.Text, "'", "''")
                        End If

                        If Trim(txNotify_all.Text) <> "" Then
                            strNotifyALL = Replace(txNotify_all.Text, "'", "''")
                        End If

                        If Trim(txApplicant_all.Text) <> "" Then
                            strApplicantALL = Replace(txApplicant_all.Text, "'", "''")
                        End If

                        ' The same scan order and first-hit rule apply as in the insert branch.
                        strSpecial = FindSpecialChars(strShipperALL)
                        If Trim(strSpecial) = "" Then
                            strSpecial = FindSpecialChars(strCneeALL)
                            If Trim(strSpecial) = "" Then
                                strSpecial = FindSpecialChars(strNotifyALL)
                                If Trim(strSpecial) = "" Then
                                    strSpecial = FindSpecialChars(txGoods.Text)
                                    If Trim(strSpecial) = "" Then
                                        strSpecial = FindSpecialChars(txMarkNo.Text)
                                        If Trim(strSpecial) = "" Then
                                        Else
                                            specialFieldName = "Mark No."
                                        End If
                                    Else
                                        specialFieldName = "Goods Description"
                                    End If
                                Else
                                    specialFieldName = "Notify Party"
                                End If
                            Else
                                specialFieldName = "Consignee"
                            End If
                        Else
                            specialFieldName = "Shipper"
                        End If

                        If Trim(strSpecial) = "" Then
                            ' The row is found by reference and the old BL number, and bl_no is
                            ' set to the current text, so the bill can be renumbered. seq_no,
                            ' priority_no, callsign, voyage, arrival date, the label statuses,
                            ' last_entry and active_status are left as stored.
                            strUpdate = "Update hman_bl_edi Set bl_no = '" & Replace(txBLNo.Text, "'", "''") & "',gwt = " & gen.FormatNumber(txGross.Text, "2") & ", wt_unit = '" & Replace(cbGUnit.Text, "'", "''") & "', measurement = " & gen.FormatNumber(txMeasure.Text, "2") & ", measurement_unit = '" & Replace(cbMUnit.Text, "'", "''") & "', no_of_pkg = " & gen.FormatNumber(txPackage.Text, "2") & ", pkg_unit = '" & Replace(cbPUnit.Text, "'", "''") & "', UCR = '" & Replace(txUCR.Text, "'", "''") & "', "
                            strUpdate = strUpdate & "port_of_discharge = '" & Replace(txPOD.Text, "'", "''") & "', shed_no = '" & Replace(cbShed.Text, "'", "''") & "', pol = '" & Replace(txPOL.Text, "'", "''") & "', delivery_place = '" & Replace(txDel.Text, "'", "''") & "', cargo_type = '" & Replace(cargo_type, "'", "''") & "', imo_class = '" & Replace(cbIMOClass.Text, "'", "''") & "', un_number = '" & Replace(cbUNNo.Text, "'", "''") & "', cargo_movment = '" & Replace(strMovement, "'", "''") & "',"
                            strUpdate = strUpdate & "goods_desc = '" & Replace(txGoods.Text, "'", "''") & "', marks_no = '" & Replace(txMarkNo.Text, "'", "''") & "', shipping_code = '" & Replace(txShipperCode.Text, "'", "''") & "', consignee_code = '" & Replace(txConsigneeCode.Text, "'", "''") & "', notify_code = '" & Replace(txNotifyCode.Text, "'", "''") & "', applicant_code = '" & Replace(txApplicantCode.Text, "'", "''") & "',"
                            strUpdate = strUpdate & "shipper_detail = '" & strShipperName & "', cnee_detail = '" & strConsignName & "', notify_detail = '" & strNotifyName & "', applicant_detail = '" & strApplicantName & "',shipper_all_desc = '" & strShipperALL & "', consignee_all_desc = '" & strCneeALL & "', notify_all_desc = '" & strNotifyALL & "', applicant_all_desc = '" & strApplicantALL & "',shipper_country = '" & Replace(cbShpCn.Text, "'", "''") & "',cnee_country = '" & Replace(cbCneeCn.Text, "'", "''") & "',notify_country = '" & Replace(cbNotiCn.Text, "'", "''") & "',container_opt_branch = '" & Replace(cbAppCn.Text, "'", "''") & "',"
                            strUpdate = strUpdate & "last_user = '" & Replace(sLoginUser, "'", "''") & "', last_update = getdate()"
                            strUpdate = strUpdate & " where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(txBLNo_old.Text, "'", "''") & "'"
                            ' The update runs on its own connection, opened and closed around the
                            ' single statement.
                            sqlConn = Conn.OpenConnection("")
                            sResult = Conn.Update_Insert_Delete_Data(strUpdate, sqlConn)
                            Conn.CloseConnection(sqlConn)

                            ' On success, the container rows are found under the old BL number and
                            ' then rebuilt under the new one. Unlike the insert branch, the delete
                            ' runs even when the list is empty, so an empty list clears every
                            ' container row for the bill.
                            If sResult = True Then

                                strSQLSubDeleteAll = "Delete From hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(txBLNo_old.Text, "'", "''") & "'"
                                sqlConn = Conn.OpenConnection("")
                                ' The delete and the freight update share this one opened
                                ' connection. The parameterised command can only run because
                                ' OpenConnection has returned sqlConn in an open state.
                                Conn.Update_Insert_Delete_Data(strSQLSubDeleteAll, sqlConn)
                                ' The bill's freight lines follow a changed B/L number.
                                Dim cmdF As New System.Data.SqlClient.SqlCommand("Update hman_freight_det Set bl_no = @bl_no where reference_no = @reference_no and bl_no = @bl_no_old", sqlConn)
                                ' Parameter values are passed as they are, so no quote doubling is
                                ' needed here. The affected row count is ignored, and any failure
                                ' is handled by the Catch block.
                                cmdF.Parameters.AddWithValue("@bl_no", txBLNo.Text)
                                cmdF.Parameters.AddWithValue("@reference_no", txRefno.Text)
                                cmdF.Parameters.AddWithValue("@bl_no_old", txBLNo_old.Text)
                                cmdF.ExecuteNonQuery()
                                Conn.CloseConnection(sqlConn)

                                ' Rows are mapped exactly as in the insert branch, into the "_all"
                                ' variables.
                                For k As Integer = 0 To lsSubDet.Items.Count - 1

                                    seq_no_all = ""
                                    container_no_all = ""
                                    cont_stat_all = ""
                                    rck_ind_all = ""
                                    cargotype_all = ""
                                    imoclass_all = ""
                                    unno_all = ""
                                    labStatus_all = ""

                                    With lsSubDet
                                        container_no_all = .Items(k).SubItems(4).Text
                                        If UCase(.Items(k).SubItems(5).Text) = "FCL" Then
                                            cont_stat_all = "8"
                                        ElseIf UCase(.Items(k).SubItems(5).Text) = "LCL" Then
                                            cont_stat_all = "7"
                                        ElseIf UCase(.Items(k).SubItems(5).Text) = "MTY" Then
                                            cont_stat_all = "4"
                                        ElseIf UCase(.Items(k).SubItems(5).Text) = "LCL(CFS)" Or UCase(.Items(k).SubItems(5).Text) = "CFS" Then
                                            cont_stat_all = "9"
                                        Else
                                            cont_stat_all = .Items(k).SubItems(5).Text
                                        End If
                                        rck_ind_all = .Items(k).SubItems(6).Text

                                        If UCase(.Items(k).SubItems(7).Text) = "GENERAL" Then
                                            cargotype_all = "1"
                                        ElseIf UCase(.Items(k).SubItems(7).Text) = "DANGEROUS" Then
                                            cargotype_all = "2"
                                        ElseIf UCase(.Items(k).SubItems(7).Text) = "ของสดของเสียง่าย" Then
                                            cargotype_all = "7"
                                        Else
                                            cargotype_all = .Items(k).SubItems(7).Text
                                        End If

                                        imoclass_all = .Items(k).SubItems(8).Text
                                        unno_all = .Items(k).SubItems(9).Text
                                        ' Column 1 supplies item_no, seq_no and priority_no, just
                                        ' as item_no does in the insert branch.
                                        seq_no_all = .Items(k).SubItems(1).Text
                                    End With

                                    ' As before, only the last list row gets last_entry 'Y'.
                                    If k = lsSubDet.Items.Count - 1 Then
                                        labStatus_all = "Y"
                                    Else
                                        labStatus_all = "N"
                                    End If

                                    strDetailSub = "Insert INTO hman_cont_det( reference_no,shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                                    strDetailSub = strDetailSub & "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, last_user, last_update, last_entry, active_status)values"
                                    ' txRefno.Text is used directly here because strRefNo is set
                                    ' only in the insert branch. Each row is written under the new
                                    ' BL number.
                                    strDetailSub = strDetailSub & "('" & Replace(txRefno.Text, "'", "''") & "','" & Replace(txShipCode.Text, "'", "''") & "','" & Replace(txVoy.Text, "'", "''") & "','" & Replace(txCallsign.Text, "'", "''") & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," & seq_no_all & "," & seq_no_all & "," & seq_no_all & ",'" & Replace(txBLNo.Text, "'", "''") & "','"
                                    strDetailSub = strDetailSub & Replace(container_no_all, "'", "''") & "','" & Replace(cont_stat_all, "'", "''") & "','" & Replace(rck_ind_all, "'", "''") & "','" & Replace(cargotype_all, "'", "''") & "','" & Replace(imoclass_all, "'", "''") & "','" & Replace(unno_all, "'", "''") & "','"
                                    strDetailSub = strDetailSub & Replace(sLoginUser, "'", "''") & "',getdate(),'" & labStatus_all & "','Y')"
                                    sqlConn = Conn.OpenConnection("")
                                    ' The final sResult is the result of the last container
                                    ' insert. When the list is empty, it stays the result of the
                                    ' bill update.
                                    sResult = Conn.Update_Insert_Delete_Data(strDetailSub, sqlConn)
                                    Conn.CloseConnection(sqlConn)

                                Next

                            End If

                        Else
                            sResult = False
                            ' Unlike the insert branch, this message also shows the special
                            ' character that was found.
                            MsgBox("Find is Special Character In Field : " & specialFieldName & " Special Characrer is : ( " & strSpecial & " )")
                        End If


                    End If

                    ' A single message reports the outcome held in sResult, which is the most
                    ' recent write's result, not a combined result of all writes.
                    If sResult = True Then

                        MsgBox("Save Detail Success")

                    Else

                        MsgBox("Save Detail Unsuccess")

                    End If

                    ' The grid is reloaded for the reference, then the BL number captured at click
                    ' time is reselected. This runs even after a failed or rejected save.
                    Set_DataGrid(txRefno.Text)
                    goBLno(BlNO)

                    ' The shared connection field is closed once more after the refresh calls.
                    Conn.CloseConnection(sqlConn)

                End If

            End If

        Catch ex As Exception
            ' Any exception shows its full text and closes the shared connection. Statements that
            ' already ran on their own connections are not undone here.
            MsgBox(ex.ToString)
            Conn.CloseConnection(sqlConn)
        End Try
    End Sub

End Class
