Imports System.io
Imports System.Data
Imports System.Data.OleDb
Imports System.Windows.Forms

Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves one container detail row under the header shown in txRefNo, then rewrites that
    ''' container's rack lines from lsSubDet. An empty txContainerNo_old means a new container, so
    ''' the row is inserted. Otherwise txContainerNo_old holds the number being edited, and the row
    ''' is updated by that old number. vInterim carries the success of the last statement run. It
    ''' decides the final message and whether the grid is reloaded.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        Dim vContainerNo As String
        Dim vInterim As Boolean
        Dim vRefno As String
        Dim vSeq As Integer

        Dim vInputValue As String
        Dim vQueryValue As String
        Dim vLabelStat As String

        vInputValue = ""
        vLabelStat = ""
        vInterim = False
        vRefno = ""
        vInputValue = ""
        vQueryValue = ""
        vContainerNo = ""
        Try

            ' A container number is required before any database work starts.
            If txContainerNo.Text = "" Then
                MsgBox("กรุณาใส่ค่า Container No. ก่อน Save ")
                txContainerNo.Select()
                Exit Sub
            End If

            ' UN No. and IMO class must be both filled or both blank. Trim makes a value of only
            ' spaces count as blank.
            If Trim(cbUNNo.Text) <> "" Then

                If Trim(cbIMOClass.Text) = "" Then
                    MsgBox("มีค่า UN No. ต้องป้อนค่า IMO Class ก่อน Save ")
                    cbIMOClass.Select()
                    Exit Sub
                End If
            Else
                If Trim(cbIMOClass.Text) <> "" Then
                    MsgBox("มีค่า IMO Class ต้องป้อนค่า UN No. ก่อน Save ")
                    cbIMOClass.Select()
                    Exit Sub
                End If

            End If

            ' txRefNo is filled only by btHSave_Click after a header insert succeeds, so an empty
            ' box means no header exists yet to attach the detail to.
            If txRefNo.Text = "" Then
                MsgBox("กรุณาบันทึก Hearder ก่อนทำการบันทึกข้อมูล Container List Detail")
            Else
                Dim vSize As String
                Dim vCType As String
                Dim vMaterial As String
                Dim vAction As String
                Dim vCstatus As String
                Dim vUNNo As String
                Dim vUNText As String
                Dim vIMOclass As String

                ' This connection serves the duplicate check below. The insert path opens it again
                ' before running its own command.
                SqlConn = Conn.OpenConnection("")

                Dim cng As Integer
                cng = 0

                ' txContainerNo_old empty means new container. When it is filled, the Update below
                ' matches the row by that old number, which allows the container number itself to
                ' be changed.
                If txContainerNo_old.Text = "" Then

                    vRefno = txRefNo.Text
                    vContainerNo = txContainerNo.Text

                    ' Any positive result from SelectData blocks the insert. The check is limited
                    ' to this reference, so the same container number under a different reference
                    ' is still accepted.
                    cng = Conn.SelectData("Select * From baplie_bl_edi Where reference_no = '" & vRefno & "' and container_no = '" & vContainerNo & "' ", "cnt", SqlConn)

                    If cng > 0 Then
                        MessageBox.Show("Container No : " & vContainerNo & " Duplicate In Data Please Check !!!!", "Warning !!!")
                        txContainerNo.Select()
                        Exit Sub
                    End If

                    ' The sequence comes from the rows shown in lsCLIS, not from the database. For
                    ' example, 5 listed rows give seq 6, and an empty list gives 1. The same value
                    ' is also written as priority_no.
                    If lsCLIS.Items.Count > 0 Then
                        vSeq = lsCLIS.Items.Count + 1

                    Else
                        vSeq = 1
                    End If

                    ' Each field starts as an empty string, so a blank combo or box is written as
                    ' "" rather than Nothing.
                    vSize = "" : vAction = "" : vCstatus = "" : vCType = "" : vMaterial = "" : vUNNo = "" : vIMOclass = ""

                    If cbContSizeType.Text <> "" Then vSize = cbContSizeType.Text
                    ' For lookup combos the code is taken from SelectedValue while Text shows the
                    ' description. A non-empty Text must therefore correspond to a loaded item.
                    If cbContAction.Text <> "" Then vAction = cbContAction.SelectedValue.ToString
                    If txCon_status.Text <> "" Then vCstatus = txCon_status.Text
                    If cbContType.Text <> "" Then vCType = cbContType.SelectedValue.ToString
                    If cbContMeter.Text <> "" Then vMaterial = cbContMeter.SelectedValue.ToString
                    ' On insert the UN and IMO values come from SelectedValue. The update path
                    ' below uses the combo Text instead.
                    If Trim(cbUNNo.Text) <> "" Then vUNNo = cbUNNo.SelectedValue.ToString
                    If Trim(cbIMOClass.Text) <> "" Then vIMOclass = cbIMOClass.SelectedValue.ToString

                    ' Besides the parameters, the statement fixes bl_no to '1', last_update to the
                    ' server's getdate(), and last_entry and label_status to 'N'. It also sets
                    ' active_status to 'Y' and all four label_status_bkk, lcb, md and b2b columns
                    ' to 'N'.
                    vInputValue = "Insert INTO baplie_bl_edi(seq_no, priority_no, reference_no, voyage, callsign, arrival_date, " _
                                        & " bl_no, container_no, container_opt_tax_id, conrtainer_opt_branch,pol,original_pol, pod, delivery_place," _
                                        & "shed_number, transit_pod, final_port, stowage_position, second_vessel_callsign, second_voyage_no, container_sizetype, container_action, status, container_type," _
                                        & "container_material, reefer_temperature, msg_status, overheight, overlength_fore, overlength_after, overwidth_right, overwidth_left, seal_no, un_number, imo_class, commodity_name, " _
                                        & "gwt, wt_unit, freetext_remark, last_user, last_update, last_entry, label_status, active_status,container_length,container_height,container_weight,container_size, label_status_bkk, label_status_lcb, label_status_md,label_status_b2b,container_status_seq,cnee_name" _
                                        & ")values" _
                                        & "(@seq_no,@priority_no,@reference_no,@voyage,@callsign," _
                                        & "@arrival_date,'1'," _
                                        & "@container_no,@container_opt_tax_id,@conrtainer_opt_branch,@pol,@original_pol,@pod,@delivery_place," _
                                        & "@shed_number,@transit_pod,@final_port,@stowage_position,@second_vessel_callsign,@second_voyage_no,@container_sizetype,@container_action," _
                                        & "@status,@container_type,@container_material,@reefer_temperature,@msg_status,@overheight,@overlength_fore,@overlength_after," _
                                        & "@overwidth_right,@overwidth_left,@seal_no,@un_number,@imo_class,@commodity_name," _
                                        & "@gwt,@wt_unit,@freetext_remark,@last_user,getdate(),'N','N','Y'," _
                                        & "@container_length,@container_height,@container_weight,@container_size,'N','N','N','N',@container_status_seq,@cnee_name)"

                    SqlConn = Conn.OpenConnection("")

                    ' AddWithValue infers each parameter type from the .NET value. seq_no and
                    ' priority_no go as Integer, gwt as Decimal, and everything else as String.
                    Dim cmdInsert As New System.Data.SqlClient.SqlCommand(vInputValue, SqlConn)
                    With cmdInsert.Parameters
                        .AddWithValue("@seq_no", vSeq) : .AddWithValue("@priority_no", vSeq) : .AddWithValue("@reference_no", vRefno) : .AddWithValue("@voyage", txVoy.Text) : .AddWithValue("@callsign", txCallsign.Text)
                        ' The arrival date is sent as text in a fixed invariant pattern:
                        ' four-digit year, zero-padded month and day, 24-hour time. The result
                        ' does not depend on the PC's regional settings.
                        .AddWithValue("@arrival_date", dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
                        .AddWithValue("@container_no", txContainerNo.Text) : .AddWithValue("@container_opt_tax_id", cbOperator.Text) : .AddWithValue("@conrtainer_opt_branch", txOptBranch.Text) : .AddWithValue("@pol", txPOL.Text) : .AddWithValue("@original_pol", txOrigin.Text) : .AddWithValue("@pod", txPOD.Text) : .AddWithValue("@delivery_place", txDel.Text)
                        .AddWithValue("@shed_number", cbShed.Text) : .AddWithValue("@transit_pod", txTransit.Text) : .AddWithValue("@final_port", txFinal.Text) : .AddWithValue("@stowage_position", txStowage.Text) : .AddWithValue("@second_vessel_callsign", tx2Vessel.Text) : .AddWithValue("@second_voyage_no", tx2Voy.Text) : .AddWithValue("@container_sizetype", vSize) : .AddWithValue("@container_action", vAction)
                        .AddWithValue("@status", vCstatus) : .AddWithValue("@container_type", vCType) : .AddWithValue("@container_material", vMaterial) : .AddWithValue("@reefer_temperature", txTemperature.Text) : .AddWithValue("@msg_status", cbTemper.Text) : .AddWithValue("@overheight", txOverHeight.Text) : .AddWithValue("@overlength_fore", txOverFore.Text) : .AddWithValue("@overlength_after", txOverAfter.Text)
                        .AddWithValue("@overwidth_right", txOverRight.Text) : .AddWithValue("@overwidth_left", txOverLeft.Text) : .AddWithValue("@seal_no", txEseal.Text) : .AddWithValue("@un_number", vUNNo) : .AddWithValue("@imo_class", vIMOclass) : .AddWithValue("@commodity_name", txCommodity.Text)
                        ' CDec converts whatever gen.FormatNumber returns, so that text must parse
                        ' as a number under the current culture. Otherwise the outer Catch shows
                        ' the conversion error.
                        .AddWithValue("@gwt", CDec(gen.FormatNumber(txGross.Text, "2"))) : .AddWithValue("@wt_unit", cbGUnit.Text) : .AddWithValue("@freetext_remark", txRemark.Text) : .AddWithValue("@last_user", "" & sLoginUser)
                        ' Length and height go through conLenToCode and conHighToCode with mode 1
                        ' here. getDataBlno passes mode 2 when it loads the same columns back into
                        ' cbLen and cbHigh.
                        .AddWithValue("@container_length", "" & conLenToCode(cbLen.Text, 1)) : .AddWithValue("@container_height", "" & conHighToCode(cbHigh.Text, txW.Text, 1)) : .AddWithValue("@container_weight", txW.Text) : .AddWithValue("@container_size", cbISOType.Text) : .AddWithValue("@container_status_seq", txStatus_seq.Text) : .AddWithValue("@cnee_name", txCnee.Text)
                    End With
                    ' True only when the insert affected at least one row. The rack lines are
                    ' rewritten only in that case.
                    vInterim = cmdInsert.ExecuteNonQuery() > 0
                    Conn.CloseConnection(SqlConn)

                    ' The five status boxes are set to "New" before the insert result is checked.
                    txStatus.Text = "New"
                    txStatus_bkk.Text = "New"
                    txStatus_lcb.Text = "New"
                    txStatus_md.Text = "New"
                    txStatus_b2b.Text = "New"

                    If vInterim = True Then
                        ' Existing rack lines for this reference and container are deleted first,
                        ' then every line in lsSubDet is inserted. baplie_rack_det ends up
                        ' mirroring the list, so saving twice does not duplicate lines.
                        vQueryValue = "Delete From baplie_rack_det where reference_no = '" & vRefno & "' and container_no = '" & txContainerNo.Text & "'"
                        SqlConn = Conn.OpenConnection("")
                        Conn.Update_Insert_Delete_Data(vQueryValue, SqlConn)
                        Conn.CloseConnection(SqlConn)
                        Dim L As Integer

                        ' The sub-item positions follow the layout getDataBlno builds: 3 is the
                        ' rack number, 4 the weight, 5 the description and 6 the sequence. If
                        ' lsSubDet is empty the loop does nothing, and vInterim keeps the insert's
                        ' result.
                        For L = 0 To lsSubDet.Items.Count - 1
                            Dim vRackNo As String = ""
                            Dim vRackDesc As String = ""
                            Dim vContWt As String = ""
                            Dim vRackSeq As String = ""
                            Dim vEntry As String = ""

                            With lsSubDet

                                vRackNo = .Items(L).SubItems(3).Text
                                vRackDesc = .Items(L).SubItems(5).Text
                                vContWt = gen.FormatNumber(.Items(L).SubItems(4).Text, "2")

                                ' The insert path keeps the sequence already stored in column 6.
                                ' The update path renumbers the lines instead.
                                vRackSeq = .Items(L).SubItems(6).Text

                                ' Only the final line is flagged last_entry 'Y'. For example,
                                ' three rack lines are written N, N, Y.
                                If L = lsSubDet.Items.Count - 1 Then
                                    vEntry = "Y"
                                Else
                                    vEntry = "N"
                                End If

                            End With

                            ' container_wt goes into the statement without quotes, so vContWt must
                            ' be numeric text. bl_no is '1' to match the detail row inserted
                            ' above.
                            vQueryValue = "Insert INTO baplie_rack_det(reference_no,seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry)values" _
                                        & "('" & vRefno & "','" & vRackSeq & "','1','" & txContainerNo.Text & "','" & vRackNo & "','" & vRackDesc & "'," & vContWt & ",'" & vEntry & "')"

                            SqlConn = Conn.OpenConnection("")

                            ' vInterim is overwritten on each pass, so the closing message
                            ' reflects the last rack insert rather than the detail insert.
                            vInterim = Conn.Update_Insert_Delete_Data(vQueryValue, SqlConn)
                            Conn.CloseConnection(SqlConn)

                        Next L

                    End If


                Else

                    ' Update path for an existing container. vContainerNo takes the current
                    ' number, possibly changed, so goContno can reselect it afterwards.
                    vContainerNo = txContainerNo.Text

                    vSize = "" : vAction = "" : vCstatus = "" : vCType = "" : vMaterial = "" : vUNText = "" : vIMOclass = ""

                    If cbContSizeType.Text <> "" Then vSize = cbContSizeType.Text
                    If cbContAction.Text <> "" Then vAction = cbContAction.SelectedValue.ToString
                    If txCon_status.Text <> "" Then vCstatus = txCon_status.Text
                    If cbContType.Text <> "" Then vCType = cbContType.SelectedValue.ToString
                    If cbContMeter.Text <> "" Then vMaterial = cbContMeter.SelectedValue.ToString
                    ' Here the combo Text is stored directly. getDataBlno loads cbUNNo and
                    ' cbIMOClass with the code as both display and value and sets Text to the
                    ' stored code, so Text normally holds the code.
                    If cbUNNo.Text <> "" Then vUNText = cbUNNo.Text
                    If cbIMOClass.Text <> "" Then vIMOclass = cbIMOClass.Text

                    ' seq_no, priority_no, voyage, callsign, arrival_date, bl_no, the label flags,
                    ' active_status and last_entry are absent from the SET list. They keep their
                    ' stored values.
                    vInputValue = "Update baplie_bl_edi Set container_no = @container_no,container_opt_tax_id = @container_opt_tax_id, conrtainer_opt_branch = @conrtainer_opt_branch" _
                                        & " ,pol = @pol ,original_pol = @original_pol , pod = @pod, delivery_place = @delivery_place,container_status_seq = @container_status_seq,"

                    vInputValue = vInputValue _
                                        & "shed_number = @shed_number, transit_pod = @transit_pod" _
                                        & ", final_port = @final_port, stowage_position = @stowage_position" _
                                        & ", second_vessel_callsign = @second_vessel_callsign, second_voyage_no = @second_voyage_no" _
                                        & ", container_sizetype = @container_sizetype, container_action = @container_action" _
                                        & ", status = @status, container_type = @container_type,"

                    vInputValue = vInputValue _
                                        & "container_material = @container_material, reefer_temperature = @reefer_temperature" _
                                        & ",msg_status = @msg_status, overheight = @overheight" _
                                        & ", overlength_fore = @overlength_fore, overlength_after = @overlength_after" _
                                        & ", overwidth_right = @overwidth_right, overwidth_left = @overwidth_left" _
                                        & ", seal_no = @seal_no, un_number = @un_number, imo_class = @imo_class" _
                                        & ", commodity_name = @commodity_name, "

                    vInputValue = vInputValue _
                                        & "gwt = @gwt, wt_unit = @wt_unit" _
                                        & ", freetext_remark = @freetext_remark, last_user = @last_user" _
                                        & ", last_update = getdate(), container_length = @container_length, container_height = @container_height, container_weight = @container_weight, container_size = @container_size" _
                                        & ",cnee_name = @cnee_name"

                    ' The row is found by reference and old container number, while SET writes
                    ' @container_no. Renaming a container therefore updates the same row.
                    vInputValue = vInputValue _
                                        & " where reference_no = @reference_no and container_no = @container_no_old"


                    ' One connection is used for the update, the rack delete and all the rack
                    ' inserts. It is closed after the loop.
                    SqlConn = Conn.OpenConnection("")

                    Dim cmdUpdate As New System.Data.SqlClient.SqlCommand(vInputValue, SqlConn)
                    With cmdUpdate.Parameters
                        .AddWithValue("@container_no", txContainerNo.Text) : .AddWithValue("@container_opt_tax_id", cbOperator.Text) : .AddWithValue("@conrtainer_opt_branch", txOptBranch.Text)
                        .AddWithValue("@pol", txPOL.Text) : .AddWithValue("@original_pol", txOrigin.Text) : .AddWithValue("@pod", txPOD.Text) : .AddWithValue("@delivery_place", txDel.Text) : .AddWithValue("@container_status_seq", txStatus_seq.Text)
                        .AddWithValue("@shed_number", cbShed.Text) : .AddWithValue("@transit_pod", txTransit.Text) : .AddWithValue("@final_port", txFinal.Text) : .AddWithValue("@stowage_position", txStowage.Text)
                        .AddWithValue("@second_vessel_callsign", tx2Vessel.Text) : .AddWithValue("@second_voyage_no", tx2Voy.Text) : .AddWithValue("@container_sizetype", vSize) : .AddWithValue("@container_action", vAction)
                        .AddWithValue("@status", vCstatus) : .AddWithValue("@container_type", vCType) : .AddWithValue("@container_material", vMaterial) : .AddWithValue("@reefer_temperature", txTemperature.Text)
                        .AddWithValue("@msg_status", cbTemper.Text) : .AddWithValue("@overheight", txOverHeight.Text) : .AddWithValue("@overlength_fore", txOverFore.Text) : .AddWithValue("@overlength_after", txOverAfter.Text)
                        .AddWithValue("@overwidth_right", txOverRight.Text) : .AddWithValue("@overwidth_left", txOverLeft.Text) : .AddWithValue("@seal_no", txEseal.Text) : .AddWithValue("@un_number", vUNText) : .AddWithValue("@imo_class", vIMOclass)
                        .AddWithValue("@commodity_name", txCommodity.Text) : .AddWithValue("@gwt", CDec(gen.FormatNumber(txGross.Text, "2"))) : .AddWithValue("@wt_unit", cbGUnit.Text)
                        .AddWithValue("@freetext_remark", txRemark.Text) : .AddWithValue("@last_user", "" & sLoginUser) : .AddWithValue("@container_length", "" & conLenToCode(cbLen.Text, 1))
                        .AddWithValue("@container_height", "" & conHighToCode(cbHigh.Text, txW.Text, 1)) : .AddWithValue("@container_weight", txW.Text) : .AddWithValue("@container_size", cbISOType.Text) : .AddWithValue("@cnee_name", txCnee.Text)
                        .AddWithValue("@reference_no", txRefNo.Text) : .AddWithValue("@container_no_old", txContainerNo_old.Text)
                    End With
                    ' Zero affected rows, for example when the old number no longer exists under
                    ' this reference, leaves the rack lines untouched and leads to the Unsuccess
                    ' message.
                    vInterim = cmdUpdate.ExecuteNonQuery() > 0


                    If vInterim = True Then
                        ' The delete uses the old number, but the inserts below use txContainerNo.
                        ' After a rename, the rack lines move from the old number to the new one.
                        vQueryValue = "Delete From baplie_rack_det where reference_no = '" & txRefNo.Text & "' and container_no = '" & txContainerNo_old.Text & "'"

                        Conn.Update_Insert_Delete_Data(vQueryValue, SqlConn)

                        Dim I As Integer

                        For I = 0 To lsSubDet.Items.Count - 1
                            Dim vRackNo As String = ""
                            Dim vRackDesc As String = ""
                            Dim vContWt As String = ""
                            Dim vRackSeq As String = ""
                            Dim vEntry As String = ""

                            With lsSubDet
                                vRackNo = .Items(I).SubItems(3).Text
                                vRackDesc = .Items(I).SubItems(5).Text
                                vContWt = gen.FormatNumber(.Items(I).SubItems(4).Text, "2")

                                ' Lines are renumbered 1 to n in list order. The Integer is
                                ' converted to String on assignment.
                                vRackSeq = I + 1

                                If I = lsSubDet.Items.Count - 1 Then
                                    vEntry = "Y"
                                Else
                                    vEntry = "N"
                                End If

                            End With

                            vQueryValue = "Insert INTO baplie_rack_det(reference_no,seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry)values" _
                                        & "('" & txRefNo.Text & "','" & vRackSeq & "','1','" & txContainerNo.Text & "','" & vRackNo & "','" & vRackDesc & "'," & vContWt & ",'" & vEntry & "')"

                            ' As in the insert path, each rack insert replaces vInterim, so the
                            ' last one decides the final message.
                            vInterim = Conn.Update_Insert_Delete_Data(vQueryValue, SqlConn)

                        Next I
                        Conn.CloseConnection(SqlConn)

                    End If

                End If

                ' On success the grid is reloaded for this reference, and goContno reselects the
                ' container. goContno in turn calls getDataBlno to refill the fields and the rack
                ' list from the database.
                If vInterim = True Then
                    MsgBox("Save Detail Success")
                    Set_DataGrid(txRefNo.Text)
                    goContno(vContainerNo)

                    gbRack.Visible = False

                Else
                    MsgBox("Save Detail Unsuccess")
                End If

                Conn.CloseConnection(SqlConn)

            End If

        Catch ex As Exception
            ' Any error in the detail save is shown in full through ex.ToString, which includes
            ' the stack trace.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

    End Sub

    ''' <summary>
    ''' Saves the CLIS header. With no reference yet, it creates a new baplie_edi row with a
    ''' generated reference and marks the matching vessel_edi row as transferred. With a reference,
    ''' it updates only received_ctrn_no and arrival_date, and copies the arrival date to every
    ''' detail row of that reference.
    ''' </summary>
    Private Sub btHSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHSave.Click
        Dim vQuery, vHeadInsert As String
        Dim vSeq As Integer
        Dim vRefNo As String
        Dim vInterim As Boolean
        Dim vQueryValue, vQueryValue1 As String

        vQuery = "" : vHeadInsert = ""
        vInterim = False
        vRefNo = ""

        Try

            If txRefNo.Text = "" Then
                vSeq = 0

                ' The new header's seq_no is one more than gen.getSeqNo returns for baplie_edi.
                ' For example, 41 gives 42.
                vSeq = gen.getSeqNo("baplie_edi")
                vSeq = vSeq + 1

                ' The reference is generated before the insert. gen.Updaterefno is called only
                ' after the insert succeeds.
                vRefNo = gen.GenerateRefno("CLIS", "")

                SqlConn = Conn.OpenConnection("")

                Try
                    Dim vRef As String
                    Dim vcheckRef As Integer

                    vRef = "Select * From baplie_edi where reference_no = '" & vRefNo & "'"
                    vcheckRef = 0
                    ' A positive count means the generated reference is already taken by another
                    ' user's header. The user is asked to save again and nothing is inserted.
                    vcheckRef = Conn.SelectData(vRef, "chkRef", SqlConn)
                    If vcheckRef > 0 Then
                        MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End If


                    ' Values are concatenated into the statement. last_update uses the client
                    ' clock through Now, whereas detail rows use the server's getdate().
                    ' active_status starts as 'Y'.
                    vHeadInsert = "Insert INTO baplie_edi( seq_no, reference_no,received_ctrn_no, shipagent_code, voyage, arrival_date, callsign, processing_indicator," _
                                           & "shipagent_tax_id, shipagent_branch,  edi_user_id,   last_user,  last_update, active_status,berth_no)values" _
                                           & "(" & vSeq.ToString & ",'" & vRefNo & "','" & txRCNNo.Text & "','" & txShipCode.Text & "','" & txVoy.Text & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & txCallsign.Text & "','" & txProcessing.Text & "','" & txShipagentId.Text & "','" & txShipBranch.Text & "','" & txUserId.Text & "','" & Trim(sLoginUser) & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','Y','" & txBerthNo.Text & "')"

                    SqlConn = Conn.OpenConnection("")
                    vInterim = Conn.Update_Insert_Delete_Data(vHeadInsert, SqlConn)
                    Conn.CloseConnection(SqlConn)

                    If vInterim = True Then
                        ' Filling txRefNo here is what lets btSave_Click accept detail rows for
                        ' this header.
                        txRefNo.Text = vRefNo
                        gen.Updaterefno("CLIS")
                        Dim vUpVessel As String
                        vUpVessel = ""

                        SqlConn = Conn.OpenConnection("")
                        ' The vessel_edi row is matched on voyage, callsign, arrival date text and
                        ' processing indicator, and its baplie_tran is set to 'Y'. vInterim is
                        ' reassigned, so the message below reflects this update rather than the
                        ' header insert.
                        vUpVessel = "Update vessel_edi Set baplie_tran = 'Y' where voyage = '" & txVoy.Text & "' and callsign = '" & txCallsign.Text & "' and arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & txProcessing.Text & "'"

                        vInterim = Conn.Update_Insert_Delete_Data(vUpVessel, SqlConn)

                        Conn.CloseConnection(SqlConn)

                    End If

                    If vInterim = True Then
                        MsgBox("Save Header Success")
                    Else
                        MsgBox("Save Header Unsuccess")
                    End If

                    Conn.CloseConnection(SqlConn)
                Catch ex As Exception
                    ' A failure anywhere in the new-header path shows a generic Unsuccess message
                    ' without the error detail.
                    MsgBox("Save Header Unsuccess")
                    Conn.CloseConnection(SqlConn)
                    Exit Sub
                End Try


            Else
                ' Existing header: only the CTRN number and arrival date are editable here.
                SqlConn = Conn.OpenConnection("")
                vRefNo = txRefNo.Text

                vQueryValue = "Update baplie_edi Set received_ctrn_no = '" & txRCNNo.Text _
                                    & "',arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' " _
                                        & " Where reference_no = '" & vRefNo & "'"

                ' The new arrival date is also written to every baplie_bl_edi row under this
                ' reference, so the detail rows keep the header's date.
                vQueryValue1 = "Update baplie_bl_edi Set arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'" _
                                    & " Where reference_no = '" & vRefNo & "'"
                vInterim = Conn.Update_Insert_Delete_Data(vQueryValue, SqlConn)
                ' vInterim is replaced by the second statement's result, so the message reflects
                ' the detail update, not the header update.
                vInterim = Conn.Update_Insert_Delete_Data(vQueryValue1, SqlConn)

                If vInterim = True Then
                    MsgBox("Save Header Success")
                Else
                    MsgBox("Save Header Unsuccess")
                End If
                Conn.CloseConnection(SqlConn)
            End If

        Catch
            ' Errors in the existing-header path are caught without any message. Only the
            ' connection is closed.
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub
End Class
