' Saves a sea-manifest entry from the form's fields and marks lines for resend, writing through
' the shared `SqlConn` with `Conn` helpers and values quoted by `SqlQuote`. When `txRefNo` is
' empty, Save creates a new reference. It inserts an `mman_edi` header, flags the matching
' `vessel_edi` row, then inserts the first `mman_bl_edi` detail line. When `txRefNo` holds a
' reference, Save updates that header and then either adds a detail line or rewrites the one found
' by the previous operator tax ID in `cbOperator_old`. Each path opens and closes the connection
' itself, then refreshes the grid and clears the inputs. Resend sets `label_status` to 'R' on the
' current reference's lines for the shown agent.
Partial Public Class frmSOAMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a single-quoted SQL literal, e.g.
    ''' O'Neil becomes O''Neil; only string columns pass through it, while numeric values are
    ''' spliced in bare.
    ''' </summary>
    Private Function SqlQuote(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

#Region "click"
    ''' <summary>
    ''' Checks seven required inputs in order, stops at the first empty one with a message and puts
    ''' focus on it, then branches on whether a reference already exists; `rs` carries the outcome
    ''' shown to the user at the end.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click

        Dim rs As Boolean
        Dim sSqlN9, sSql As String
        sSqlN9 = ""
        sSql = ""
        rs = False
        Dim sRefno As String
        sRefno = ""
        ' These checks test only for empty text, so non-numeric weight or count text gets past
        ' them and reaches `gen.FormatNumber` below.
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

        Try
            ' An empty reference box means nothing has been saved yet for this manifest, so a
            ' header row and its first detail line are created.
            If txRefNo.Text = "" Then
                Dim Count As Integer
                Count = 0
                Dim inSeq As Integer
                Dim No_Hbl, No_Container, Tot_Pkg, Gross, Wt_Unit, Pkg_Unit As String
                Dim idNo, strSel, Op_Tax_id, Op_Branch As String
                ' The header key is one more than what `gen.getSeqNo` reports for `mman_edi`, e.g.
                ' 41 gives seq_no 42.
                inSeq = gen.getSeqNo("mman_edi")
                inSeq = inSeq + 1

                ' The reference counter is only advanced by `gen.Updaterefno` after the header
                ' insert succeeds, so a failed insert leaves the counter unchanged.
                sRefno = gen.GenerateRefno("SAOPER", "")

                SqlConn = Conn.OpenConnection("")
                Try

                    ' Guards against the generated reference already being in `mman_edi`; if any
                    ' row matches, the save stops with a warning and the form keeps an empty
                    ' reference.
                    strSel = "Select * From mman_edi where reference_no = '" & SqlQuote(sRefno) & "'"
                    Dim iCountR As Integer
                    iCountR = 0
                    iCountR = Conn.SelectData(strSel, "chkRef", SqlConn)
                    If iCountR > 0 Then
                        MessageBox.Show("Reference ถูกใช้งานโดย ผู้ใช้ระบบท่่านอื่นแล้ว กรุณาบันทึกใหม่", "Warning!!!")
                        Conn.CloseConnection(SqlConn)
                        Exit Sub
                    End If


                    ' Dates are written as yyyy-MM-dd HH:mm:ss with the invariant culture, so the
                    ' text is Gregorian whatever the machine's current culture, and the same text
                    ' is reused in the `vessel_edi` match below.
                    sSqlN9 = "Insert INTO mman_edi(seq_no,reference_no,voyage, callsign, arrival_date, shipagent_code, company_tax_no, shipagent_tax_id, port_of_discharge, "
                    sSqlN9 = sSqlN9 & "edi_user_id, last_user, last_update, active_status,received_ctrn_no,processing_indicator,berth_no)" _
                     & "values" _
                     & "(" & inSeq.ToString & ",'" & SqlQuote(sRefno) & "','" & SqlQuote(txVoy.Text) & "','" & SqlQuote(txCallsign.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" _
                     & SqlQuote(txShipCode.Text) & "','" & SqlQuote(txComTaxNo.Text) & "','" & SqlQuote(txShipId.Text) & "','" & SqlQuote(txPOD.Text) & "','" _
                     & SqlQuote(txUserId.Text) & "','" & SqlQuote(Trim(sLoginUser)) & "','" & Now.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','Y','" & SqlQuote(txRCVNo.Text) & "','" & SqlQuote(txProcess.Text) & "','" & SqlQuote(txBerthNo.Text) & "')"


                    ' On success the new reference goes into `txRefNo`, so the next Save takes the
                    ' update branch, and the counter is advanced.
                    rs = Conn.Update_Insert_Delete_Data(sSqlN9, SqlConn)
                    If rs = True Then
                        txRefNo.Text = sRefno
                        gen.Updaterefno("SAOPER")
                        Dim sUStr As String
                        sUStr = ""
                        ' The connection is closed and reopened between statements, and the same
                        ' pattern is used before the detail insert.
                        Conn.CloseConnection(SqlConn)
                        SqlConn = Conn.OpenConnection("")
                        ' Flags the vessel record that this header was built from, matched on the
                        ' same voyage, callsign, arrival date, processing indicator and port of
                        ' discharge that were just inserted.
                        sUStr = "Update vessel_edi Set mman_tran = 'Y' where voyage = '" & SqlQuote(txVoy.Text) & "' and callsign = '" & SqlQuote(txCallsign.Text) & "' and arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "' and processing_indicator = '" & SqlQuote(txProcess.Text) & "' and port_of_discharge = '" & SqlQuote(txPOD.Text) & "'"
                        rs = Conn.Update_Insert_Delete_Data(sUStr, SqlConn)
                        Conn.CloseConnection(SqlConn)
                    Else
                        Conn.CloseConnection(SqlConn)
                        ' A failed header insert skips the detail insert; `rs` stays False, so
                        ' "Update Unsuccess" is shown afterwards.
                        Exit Try
                    End If

                    SqlConn = Conn.OpenConnection("")
                    '' Update Detail :Insert MBL
                    Dim sUpdSql, Last_entry, Last_ud As String
                    Dim Labels_r, Label_b, Labels_l, Labels_m As String
                    sUpdSql = ""
                    Last_ud = ""
                    Op_Tax_id = ""
                    Op_Branch = ""
                    No_Hbl = ""
                    No_Container = ""
                    Gross = ""
                    Wt_Unit = ""
                    Tot_Pkg = ""
                    Pkg_Unit = ""
                    idNo = ""
                    Labels_r = ""
                    Label_b = ""
                    Labels_l = ""
                    Labels_m = ""
                    Last_entry = ""

                    Op_Tax_id = cbOperator.Text
                    Op_Branch = txOpBranch.Text
                    ' The formatted numbers are placed unquoted in the SQL, so whatever
                    ' `gen.FormatNumber` returns must read as a numeric literal.
                    No_Hbl = gen.FormatNumber(txNOHbl.Text, "2")
                    No_Container = gen.FormatNumber(txNOCont.Text, "2")
                    Gross = gen.FormatNumber(txGross.Text, "2")
                    Wt_Unit = cbGUnit.Text
                    Tot_Pkg = gen.FormatNumber(txPackage.Text, "2")
                    Pkg_Unit = cbPUnit.Text
                    idNo = txAgent.Text
                    Labels_r = txStatus.Text
                    Label_b = txStatus_bkk.Text
                    Labels_l = txStatus_lcb.Text
                    Labels_m = txStatus_md.Text
                    ' Display text Accept, Error, Resend, New or Cancel becomes A, E, R, N or C;
                    ' any other text, including empty, is kept unchanged.
                    If Labels_r = "Accept" Then
                        Labels_r = "A"
                    ElseIf Labels_r = "Error" Then
                        Labels_r = "E"
                    ElseIf Labels_r = "Resend" Then
                        Labels_r = "R"
                    ElseIf Labels_r = "New" Then
                        Labels_r = "N"
                    ElseIf Labels_r = "Cancel" Then
                        Labels_r = "C"
                    End If
                    If Label_b = "Accept" Then
                        Label_b = "A"
                    ElseIf Label_b = "Error" Then
                        Label_b = "E"
                    ElseIf Label_b = "Resend" Then
                        Label_b = "R"
                    ElseIf Label_b = "New" Then
                        Label_b = "N"
                    ElseIf Label_b = "Cancel" Then
                        Label_b = "C"
                    End If
                    If Labels_l = "Accept" Then
                        Labels_l = "A"
                    ElseIf Labels_l = "Error" Then
                        Labels_l = "E"
                    ElseIf Labels_l = "Resend" Then
                        Labels_l = "R"
                    ElseIf Labels_l = "New" Then
                        Labels_l = "N"
                    ElseIf Labels_l = "Cancel" Then
                        Labels_l = "C"
                    End If
                    If Labels_m = "Accept" Then
                        Labels_m = "A"
                    ElseIf Labels_m = "Error" Then
                        Labels_m = "E"
                    ElseIf Labels_m = "Resend" Then
                        Labels_m = "R"
                    ElseIf Labels_m = "New" Then
                        Labels_m = "N"
                    ElseIf Labels_m = "Cancel" Then
                        Labels_m = "C"
                    End If
                    Last_entry = "N"
                    ' `Count` starts at 0, so this first detail line gets seq_no and priority_no
                    ' 1.
                    Count += 1
                    ' New detail lines start with every label status 'N', `last_entry` 'N' and
                    ' `active_status` 'Y', and `last_update` comes from the server's getdate().
                    sUpdSql = "Insert INTO mman_bl_edi(seq_no,reference_no,voyage,callsign,arrival_date,priority_no, " _
                                & "gwt,wt_unit ,total_pkg , pkg_unit, no_hbl, no_container,agent_code, container_opt_tax_id, container_opt_branch," _
                                & " last_user, last_update, label_status, last_entry, active_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b)" _
                                & "values" _
                                & "(" & Count.ToString & ",'" & SqlQuote(sRefno) & "','" & SqlQuote(txVoy.Text) & "','" & SqlQuote(txCallsign.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," & Count.ToString & "," _
                                & Gross & ",'" & SqlQuote(Wt_Unit) & "'," & Tot_Pkg & ",'" & SqlQuote(Pkg_Unit) & "'," & No_Hbl & "," & No_Container & ",'" _
                                & SqlQuote(idNo) & "','" & SqlQuote(Op_Tax_id) & "','" & SqlQuote(Op_Branch) & "','" & SqlQuote(sLoginUser) & "'," _
                                & "getdate(),'N','" & Last_entry & "','Y','N','N','N','N')"

                    rs = Conn.Update_Insert_Delete_Data(sUpdSql, SqlConn)
                    Conn.CloseConnection(SqlConn)

                Catch ex As Exception
                    ' An error here is shown in full, and the connection is closed; control then
                    ' falls through to the outer result message using whatever `rs` last held.
                    MsgBox(ex.ToString)
                    Conn.CloseConnection(SqlConn)
                End Try

            Else
                ' With an existing reference, the header's received control number and arrival
                ' date are updated first. Then a detail line is either added or rewritten,
                ' depending on whether an earlier operator was loaded into `cbOperator_old`.
                Dim inSeq As Integer
                Dim No_Hbl, No_Container, Tot_Pkg, Gross, Wt_Unit, Pkg_Unit As String
                Dim idNo, Op_Tax_id, Op_Branch, Op_Tax_idOld As String
                inSeq = 0
                SqlConn = Conn.OpenConnection("")
                sRefno = txRefNo.Text
                Dim sSql_e As String
                sSql_e = "Update mman_edi Set received_ctrn_no = '" & SqlQuote(txRCVNo.Text) & "' ,arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                sSql_e = sSql_e & " Where reference_no = '" & SqlQuote(sRefno) & "'"
                rs = Conn.Update_Insert_Delete_Data(sSql_e, SqlConn)

                Dim sUpdSql, Last_entry, Last_ud As String
                Dim Labels_r, Label_b, Labels_l, Labels_m As String
                sUpdSql = ""
                Last_ud = ""
                Op_Tax_id = ""
                Op_Tax_idOld = ""
                Op_Branch = ""
                No_Hbl = ""
                No_Container = ""
                Gross = ""
                Wt_Unit = ""
                Tot_Pkg = ""
                Pkg_Unit = ""
                idNo = ""
                Labels_r = ""
                Last_entry = ""
                Label_b = ""
                Labels_l = ""
                Labels_m = ""

                Op_Tax_id = cbOperator.Text
                Try
                    ' If reading the old operator fails, it is treated as empty, which sends the
                    ' save down the add-line path.
                    Op_Tax_idOld = cbOperator_old.Text

                Catch ex As Exception
                    Op_Tax_idOld = ""
                End Try

                Op_Branch = txOpBranch.Text
                No_Hbl = gen.FormatNumber(txNOHbl.Text, "2")
                No_Container = gen.FormatNumber(txNOCont.Text, "2")
                Gross = gen.FormatNumber(txGross.Text, "2")
                Wt_Unit = cbGUnit.Text
                Tot_Pkg = gen.FormatNumber(txPackage.Text, "2")
                Pkg_Unit = cbPUnit.Text
                idNo = txAgent.Text
                Labels_r = txStatus.Text
                Label_b = txStatus_bkk.Text
                Labels_l = txStatus_lcb.Text
                Labels_m = txStatus_md.Text

                If Labels_r = "Accept" Then
                    Labels_r = "A"
                ElseIf Labels_r = "Error" Then
                    Labels_r = "E"
                ElseIf Labels_r = "Resend" Then
                    Labels_r = "R"
                ElseIf Labels_r = "New" Then
                    Labels_r = "N"
                ElseIf Labels_r = "Cancel" Then
                    Labels_r = "C"
                End If
                If Label_b = "Accept" Then
                    Label_b = "A"
                ElseIf Label_b = "Error" Then
                    Label_b = "E"
                ElseIf Label_b = "Resend" Then
                    Label_b = "R"
                ElseIf Label_b = "New" Then
                    Label_b = "N"
                ElseIf Label_b = "Cancel" Then
                    Label_b = "C"
                End If
                If Labels_l = "Accept" Then
                    Labels_l = "A"
                ElseIf Labels_l = "Error" Then
                    Labels_l = "E"
                ElseIf Labels_l = "Resend" Then
                    Labels_l = "R"
                ElseIf Labels_l = "New" Then
                    Labels_l = "N"
                ElseIf Labels_l = "Cancel" Then
                    Labels_l = "C"
                End If
                If Labels_m = "Accept" Then
                    Labels_m = "A"
                ElseIf Labels_m = "Error" Then
                    Labels_m = "E"
                ElseIf Labels_m = "Resend" Then
                    Labels_m = "R"
                ElseIf Labels_m = "New" Then
                    Labels_m = "N"
                ElseIf Labels_m = "Cancel" Then
                    Labels_m = "C"
                End If
                Last_entry = "N"
                ' No previous operator means the user is adding a line; its sequence follows the
                ' listed rows, e.g. 3 items in `lsSAOMAN` give 4, and an empty list gives 1.
                If cbOperator_old.Text = "" Then
                    If lsSAOMAN.Items.Count > 0 Then
                        inSeq = lsSAOMAN.Items.Count + 1
                    Else
                        inSeq = 1
                    End If
                    Dim strSe As String
                    Dim Icount As Integer
                    Icount = 0
                    ' One detail line per operator tax ID is allowed within a reference. A match
                    ' stops the save before any detail write, but the header update above has
                    ' already run.
                    strSe = "Select * from mman_bl_edi Where reference_no = '" & SqlQuote(sRefno) & "' and container_opt_tax_id = '" & SqlQuote(Op_Tax_id) & "'"

                    Icount = Conn.SelectData(strSe, "CNT_sel", SqlConn)

                    If Icount > 0 Then
                        MsgBox("Container Operator Tax ID ซ้ำ กรุณาป้อนใหม่")
                        Conn.CloseConnection(SqlConn)
                        cbOperator.Select()
                        Exit Sub
                    End If

                    ' Same column layout and defaults as the first-line insert in the
                    ' new-reference branch, with the list-based sequence used for both seq_no and
                    ' priority_no.
                    sUpdSql = "Insert INTO mman_bl_edi(seq_no,reference_no,voyage,callsign,arrival_date,priority_no, " _
                                & "gwt,wt_unit ,total_pkg , pkg_unit, no_hbl, no_container,agent_code, container_opt_tax_id, container_opt_branch," _
                                & " last_user, last_update, label_status, last_entry, active_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b)" _
                                & "values" _
                                & "(" & inSeq.ToString & ",'" & SqlQuote(sRefno) & "','" & SqlQuote(txVoy.Text) & "','" & SqlQuote(txCallsign.Text) & "','" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'," & inSeq.ToString & "," _
                                & Gross & ",'" & SqlQuote(Wt_Unit) & "'," & Tot_Pkg & ",'" & SqlQuote(Pkg_Unit) & "'," & No_Hbl & "," & No_Container & ",'" _
                                & SqlQuote(idNo) & "','" & SqlQuote(Op_Tax_id) & "','" & SqlQuote(Op_Branch) & "','" & SqlQuote(sLoginUser) & "'," _
                                & "getdate(),'N','" & Last_entry & "','Y','N','N','N','N')"


                Else
                    ' The row is found by the old tax ID so the operator itself can be changed.
                    ' Only the listed columns change; the agent code keeps its stored value. The
                    ' duplicate check above runs only when adding a line.
                    sUpdSql = "Update mman_bl_edi Set container_opt_tax_id = '" & SqlQuote(Op_Tax_id) & "',container_opt_branch = '" & SqlQuote(Op_Branch) & "',gwt = " & Gross & ",wt_unit = '" & SqlQuote(Wt_Unit) & "',total_pkg = " & Tot_Pkg & ",pkg_unit = '" & SqlQuote(Pkg_Unit) & "',no_hbl = " & No_Hbl & ",no_container = " & No_Container & ",arrival_date = '" & dtpArrival.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                    sUpdSql = sUpdSql & " Where reference_no = '" & SqlQuote(sRefno) & "' and container_opt_tax_id = '" & SqlQuote(Op_Tax_idOld) & "'"

                End If
                ' `rs` now holds the result of this detail statement alone, which decides the
                ' message below.
                rs = Conn.Update_Insert_Delete_Data(sUpdSql, SqlConn)
                Conn.CloseConnection(SqlConn)


            End If

            ' The message reflects only the last statement run, not every statement in the save.
            If rs = True Then
                MsgBox("Update Success")
            Else
                MsgBox("Update Unsuccess")
            End If
            Conn.CloseConnection(SqlConn)

            ' Reloads the grid for the reference now in the box, which after a successful creation
            ' is the newly generated one.
            Set_DataGrid(txRefNo.Text)
        Catch ex As Exception
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
        End Try

        ' Inputs are cleared and Add is re-enabled after any path that reaches here, including
        ' failures; the early Exit Sub returns skip this.
        EmptyField()
        btAdd.Enabled = True

    End Sub
    ''' <summary>
    ''' Marks the current reference's detail lines for resend. It acts only when an agent code is
    ''' shown and the status text is Cancel or Send, and every line of that reference with the same
    ''' agent code gets `label_status` 'R'. The statement's result is not checked or reported.
    ''' </summary>
    Private Sub btResend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btResend.Click
        Dim sSql_c As String
        If txAgent.Text = "" Then
            Exit Sub
        End If

        If txStatus.Text = "Cancel" Or txStatus.Text = "Send" Then
            SqlConn = Conn.OpenConnection("")
            sSql_c = "Update mman_bl_edi set label_status = 'R' where reference_no = '" & SqlQuote(txRefNo.Text) & "' and agent_code = '" & SqlQuote(txAgent.Text) & "'"
            Conn.Update_Insert_Delete_Data(sSql_c, SqlConn)
            Conn.CloseConnection(SqlConn)
        End If
    End Sub
#End Region


End Class
