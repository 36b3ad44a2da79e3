' Loads one reference number's data from the database onto frmCLIS and runs the form's lookup
' combos. SetDataToUI fills the header boxes from baplie_edi and resolves the ship agent.
' Set_DataGrid lists the container rows of baplie_bl_edi in lsCLIS, turns their one-letter label
' statuses into words, clears the detail fields, and locks the RCN field once any status has moved
' past New. Each read opens the shared modGParam.SqlConn through Conn just before the query and
' closes it right after, and several methods reuse the form-level sSQLrec and dt fields, so each
' call overwrites what the last one left there. The DropDown handlers bind each combo to its
' lookup table and try to keep the current choice by finding its display text again, the KeyDown
' handlers open or close the list through DDLshowlist, and the operator combo also fills the
' operator name and branch from shipagent.
Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the header for refNo into the top text boxes. Single quotes are doubled so the value
    ''' fits inside the SQL literal; for example O'Neil becomes O''Neil. If several rows share the
    ''' reference, each pass overwrites the boxes and the last row wins; with no rows nothing on
    ''' screen changes.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String)
        Try


            modGParam.SqlConn = Conn.OpenConnection("")
            Dim SqlString As String = "Select * From baplie_edi where reference_no = '" & refNo.Replace("'", "''") & "'"

            sSQLrec = Conn.SelectDataset(SqlString, "baplie_edi", modGParam.SqlConn)
            ' The connection is closed as soon as the DataSet holds the rows, because the loop
            ' below opens it again for each ship agent lookup.
            Conn.CloseConnection(modGParam.SqlConn)

            dt = sSQLrec.Tables("baplie_edi")
            For Each dr In dt.Rows

                Dim shipagent_name As String = ""

                txRefNo.Text = refNo
                txRCNNo.Text = dr("received_ctrn_no").ToString
                txCallsign.Text = dr("callsign").ToString
                txProcessing.Text = dr("processing_indicator").ToString
                txVoy.Text = dr("voyage").ToString
                txShipagentId.Text = dr("shipagent_tax_id").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString

                Dim sSQLrec_Name As New DataSet
                Dim dt_Name As New DataTable
                ' The agent is looked up by tax id first; only when that returns no rows does the
                ' lookup fall back to shipagent_code from the same baplie_edi row.
                Dim SqlString_Name As String = " Select * from shipagent where tax_id = '" & dr("shipagent_tax_id").ToString.Replace("'", "''") & "'"
                modGParam.SqlConn = Conn.OpenConnection("")
                sSQLrec_Name = Conn.SelectDataset(SqlString_Name, "shipagent", modGParam.SqlConn)
                dt_Name = sSQLrec_Name.Tables("shipagent")
                If dt_Name.Rows.Count = 0 Then
                    SqlString_Name = " Select * from shipagent where shipagent_code = '" & dr("shipagent_code").ToString.Replace("'", "''") & "'"
                    ' The connection used by the tax id query is closed and a new one opened for
                    ' the fallback; whichever one is open is closed after the name loop.
                    Conn.CloseConnection(modGParam.SqlConn)
                    modGParam.SqlConn = Conn.OpenConnection("")
                    sSQLrec_Name = Conn.SelectDataset(SqlString_Name, "shipagent", modGParam.SqlConn)
                    dt_Name = sSQLrec_Name.Tables("shipagent")
                End If
                For Each dr_Name In dt_Name.Rows
                    txShipagentName.Text = dr_Name("shipagent_name").ToString()
                    ' The branch stored in baplie_edi takes priority; the agent's own branch fills
                    ' the box only when the header left it blank or all spaces.
                    If Trim(txShipBranch.Text) = "" Then
                        txShipBranch.Text = dr_Name("shipagent_branch").ToString()
                    End If
                Next
                Conn.CloseConnection(modGParam.SqlConn)

                txUserId.Text = dr("edi_user_id").ToString()
                ' CDate parses the stored text with the current culture. Text it cannot parse
                ' throws, the catch below ends the load, and txBerthNo keeps its previous value.
                dtpArrival.Value = CDate(dr("arrival_date").ToString)
                txBerthNo.Text = dr("Berth_no").ToString

            Next
        Catch ex As Exception
            ' Errors end the load without a message: the connection is closed, and boxes set
            ' before the failure keep their new values.
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Sub
    ''' <summary>
    ''' Fills lsCLIS with one line per container of refNo and decides whether the RCN number may
    ''' still be edited. delFlag ends True when any of the five label statuses on any row is A, E,
    ''' R, C or S; N, blank or any other code leave it False.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String)
        Dim SqlString As String

        Try
            modGParam.SqlConn = Conn.OpenConnection("")

            Dim seqNo As String = ""
            Dim ContainerNo As String = ""
            Dim container_status_seq As String = ""
            Dim container_status_code As String = ""
            Dim container_status_desc As String = ""
            Dim label_status As String = ""
            Dim label_status_bkk As String = ""
            Dim label_status_lcb As String = ""
            Dim label_status_md As String = ""
            Dim label_status_b2b As String = ""
            Dim response_status As String = ""
            Dim container_sizetype_code As String = ""
            Dim ctOpt As String = ""
            Dim pod As String = ""
            Dim pol As String = ""
            Dim shed As String = ""
            Dim del_place As String = ""
            Dim delFlag As Boolean = False

            ' CAST(seq_no AS int) sorts numerically, so 2 comes before 10. A seq_no the database
            ' cannot cast makes the query fail, and the catch below shows its message.
            SqlString = "Select * From baplie_bl_edi where reference_no = '" & refNo.Replace("'", "''") & "' order by CAST(seq_no AS int)"

            sSQLrec = Conn.SelectDataset(SqlString, "baplie_bl_edi", modGParam.SqlConn)
            Conn.CloseConnection(modGParam.SqlConn)

            dt = sSQLrec.Tables("baplie_bl_edi")
            ' The list is cleared only after the read succeeds, so a failed query leaves the old
            ' lines on screen.
            lsCLIS.Items.Clear()
            delFlag = False

            For Each dr In dt.Rows


                seqNo = dr("seq_no").ToString
                ContainerNo = dr("container_no").ToString
                ctOpt = dr("container_opt_tax_id").ToString
                pod = dr("pod").ToString
                pol = dr("pol").ToString
                shed = dr("shed_number").ToString
                del_place = dr("delivery_place").ToString
                container_status_code = dr("status").ToString
                container_status_seq = dr("container_status_seq").ToString
                container_sizetype_code = dr("container_sizetype").ToString

                Dim sSQLrec_cts As New DataSet
                Dim dt_cts As New DataTable
                ' One status lookup per container. The description is reset first, so no match
                ' leaves the column blank; with several matches the last one is used.
                Dim SqlString0 As String = " Select * from container_status where seq_no = '" & container_status_seq.Replace("'", "''") & "'"
                modGParam.SqlConn = Conn.OpenConnection("")
                sSQLrec_cts = Conn.SelectDataset(SqlString0, "container_status", modGParam.SqlConn)
                dt_cts = sSQLrec_cts.Tables("container_status")
                container_status_desc = ""
                For Each dr0 In dt_cts.Rows
                    container_status_desc = dr0("STATUS_DESC").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)

                ' Codes map to words as A Accept, E Error, R Resend, N New, C Cancel and S Send.
                ' Every known code except N also sets delFlag. An unknown code is shown exactly as
                ' stored.
                label_status = dr("label_status").ToString
                If label_status = "A" Then
                    label_status = "Accept"
                    delFlag = True
                ElseIf label_status = "E" Then
                    label_status = "Error"
                    delFlag = True
                ElseIf label_status = "R" Then
                    label_status = "Resend"
                    delFlag = True
                ElseIf label_status = "N" Then
                    label_status = "New"
                ElseIf label_status = "C" Then
                    label_status = "Cancel"
                    delFlag = True
                ElseIf label_status = "S" Then
                    label_status = "Send"
                    delFlag = True
                End If

                ' The bkk, lcb, md and b2b statuses use the same mapping and also feed delFlag, so
                ' a single non-New status in any of the five columns locks the RCN.
                label_status_bkk = dr("label_status_bkk").ToString
                If label_status_bkk = "A" Then
                    label_status_bkk = "Accept"
                    delFlag = True
                ElseIf label_status_bkk = "E" Then
                    label_status_bkk = "Error"
                    delFlag = True
                ElseIf label_status_bkk = "R" Then
                    label_status_bkk = "Resend"
                    delFlag = True
                ElseIf label_status_bkk = "N" Then
                    label_status_bkk = "New"
                ElseIf label_status_bkk = "C" Then
                    label_status_bkk = "Cancel"
                    delFlag = True
                ElseIf label_status_bkk = "S" Then
                    label_status_bkk = "Send"
                    delFlag = True
                End If

                label_status_lcb = dr("label_status_lcb").ToString
                If label_status_lcb = "A" Then
                    label_status_lcb = "Accept"
                    delFlag = True
                ElseIf label_status_lcb = "E" Then
                    label_status_lcb = "Error"
                    delFlag = True
                ElseIf label_status_lcb = "R" Then
                    label_status_lcb = "Resend"
                    delFlag = True
                ElseIf label_status_lcb = "N" Then
                    label_status_lcb = "New"
                ElseIf label_status_lcb = "C" Then
                    label_status_lcb = "Cancel"
                    delFlag = True
                ElseIf label_status_lcb = "S" Then
                    label_status_lcb = "Send"
                    delFlag = True
                End If

                label_status_md = dr("label_status_md").ToString
                If label_status_md = "A" Then
                    label_status_md = "Accept"
                    delFlag = True
                ElseIf label_status_md = "E" Then
                    label_status_md = "Error"
                    delFlag = True
                ElseIf label_status_md = "R" Then
                    label_status_md = "Resend"
                    delFlag = True
                ElseIf label_status_md = "N" Then
                    label_status_md = "New"
                ElseIf label_status_md = "C" Then
                    label_status_md = "Cancel"
                    delFlag = True
                ElseIf label_status_md = "S" Then
                    label_status_md = "Send"
                    delFlag = True
                End If

                label_status_b2b = dr("label_status_b2b").ToString
                If label_status_b2b = "A" Then
                    label_status_b2b = "Accept"
                    delFlag = True
                ElseIf label_status_b2b = "E" Then
                    label_status_b2b = "Error"
                    delFlag = True
                ElseIf label_status_b2b = "R" Then
                    label_status_b2b = "Resend"
                    delFlag = True
                ElseIf label_status_b2b = "N" Then
                    label_status_b2b = "New"
                ElseIf label_status_b2b = "C" Then
                    label_status_b2b = "Cancel"
                    delFlag = True
                ElseIf label_status_b2b = "S" Then
                    label_status_b2b = "Send"
                    delFlag = True
                End If
                ' The array order decides which column shows each value, so it must match the
                ' columns of lsCLIS. The order is seq, container, container operator tax id, POD,
                ' POL, shed, delivery place, status description, size type, then the five label
                ' statuses.
                Me.AnyData = New String() {seqNo, ContainerNo, ctOpt, pod, pol, shed, del_place, container_status_desc, container_sizetype_code, label_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b}
                wItem = New ListViewItem(AnyData)
                lsCLIS.Items.Add(wItem)

            Next
            ' The detail fields are cleared after the reload so they do not keep showing a
            ' container chosen before it.
            Call EmptyField()
            Call emptySDetail()

            ' Worked case: if every status on every row is N, delFlag stays False and the RCN box
            ' and its button stay usable. If one row has label_status_md S, delFlag becomes True
            ' and both are locked. delFlag is never reset inside the loop, so a later all-N row
            ' cannot unlock them.
            If delFlag = True Then
                Me.txRCNNo.ReadOnly = True
                Me.btSRcn.Enabled = False
            Else
                Me.txRCNNo.ReadOnly = False
                Me.btSRcn.Enabled = True
            End If

            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            ' Unlike SetDataToUI, failures here are shown to the user.
            Conn.CloseConnection(modGParam.SqlConn)
            MessageBox.Show(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Blanks the container detail controls and leaves the header boxes and the list alone.
    ''' Set_DataGrid calls it after each reload. The combos keep their bound data sources; only
    ''' their text is emptied.
    ''' </summary>
    Private Sub EmptyField()
        cbOperator.Text = ""
        txOptName.Text = ""
        txOptBranch.Text = ""
        txGross.Text = ""
        cbGUnit.Text = ""
        txContainerNo.Text = ""
        txContainerNo_old.Text = ""
        txRemark.Text = ""
        txEseal.Text = ""
        cbLen.Text = ""
        cbHigh.Text = ""
        cbTemper.Text = ""
        txW.Text = ""
        cbISOType.Text = ""

        cbISOType.Text = ""
        cbContAction.Text = ""
        cbContMeter.Text = ""
        cbContSizeType.Text = ""
        cbContStatus.Text = ""
        cbContType.Text = ""
        cbUNNo.Text = ""
        cbIMOClass.Text = ""
        txTemperature.Text = ""
        txCommodity.Text = ""

        txOverAfter.Text = ""
        txOverFore.Text = ""
        txOverHeight.Text = ""
        txOverLeft.Text = ""
        txOverRight.Text = ""
        txStowage.Text = ""
        txStatus.Text = ""
        txStatus_bkk.Text = ""
        txStatus_lcb.Text = ""
        txStatus_md.Text = ""
        txStatus_b2b.Text = ""

        tx2Vessel.Text = ""
        tx2Voy.Text = ""
        txISOType.Text = ""
        txCnee.Text = ""
        txResponse.Text = ""
    End Sub

    ''' <summary>
    ''' Shared KeyDown helper for the combos. A key code below 32, such as Tab (9), Enter (13) or
    ''' Escape (27), calls DropList with False. Any other key calls it with True only while the list
    ''' is closed, so typing opens the list once rather than on every keystroke.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode < 32 Then
                DropList(cbo, False)
            ElseIf .DroppedDown = False Then
                DropList(cbo, True)
            End If
        End With
    End Function
    ''' <summary>
    ''' Returns the Show column of the first row of str_sql with strWhere appended, or an empty
    ''' string when nothing matches. The DropDown handlers use it to keep the current display text
    ''' before they rebind. There is no Try here, so query errors reach the caller. It also
    ''' overwrites the shared sSQLrec and dt fields.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim str_return As String = ""
        Dim str As String
        str = str_sql & strWhere
        modGParam.SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(str, table_name, modGParam.SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            str_return = dt.Rows(0).Item("Show").ToString()
        End If
        Conn.CloseConnection(modGParam.SqlConn)
        SetCursorDDL = str_return
    End Function
    ''' <summary>
    ''' Binds a combo to the whole result of str_sql, showing display_name and storing value_name.
    ''' Setting DataSource replaces the item list, which can change the selection and raise the
    ''' combo's value events. On any error the connection is closed and the combo keeps its previous
    ''' binding.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            Conn.CloseConnection(modGParam.SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                ' Setting 300 pixels widens only the open list, so long descriptions fit without
                ' widening the control itself.
                .DropDownWidth = 300
            End With
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try

    End Function
    ''' <summary>
    ''' Sets the combo text to the display_name column of the result, with the last row winning, and
    ''' sets ValueMember to that same column. cbOperator_Leave uses it to replace the shown text
    ''' with the matching tax id. With no rows the text stays as it was.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Dim dr As DataRow
        Dim dt As DataTable

        Try
            dt = New DataTable
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr In dt.Rows
                cb_name.Text = dr(display_name).ToString()
            Next
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try

    End Function
    ''' <summary>
    ''' Works like Set_Dropdown2 but writes two columns: display_name into the combo text and
    ''' value_name into the text box, again taken from the last row. With no rows both controls stay
    ''' unchanged.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Dim dr As DataRow
        Dim dt As DataTable

        Try
            dt = New DataTable
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr In dt.Rows
                cb_name.Text = dr(display_name).ToString()
                txt_name.Text = dr(value_name).ToString()
            Next
            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try

    End Function

#Region "Sub"
    ''' <summary>
    ''' Shows the rack detail group box; btCloseSub_Click hides it again.
    ''' </summary>
    Private Sub btRackDetail_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btRackDetail.Click
        gbRack.Visible = True
    End Sub

    Private Sub btCloseSub_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btCloseSub.Click
        gbRack.Visible = False
    End Sub
#End Region
#Region "Dropdown List"

    ''' <summary>
    ''' With no text, the full action list is bound. Otherwise the description of the current code
    ''' is looked up first, the list is rebound, and that description is searched for again so the
    ''' rebind does not lose the choice. The "tbl_Port" passed to SetCursorDDL only names the
    ''' DataSet table.
    ''' </summary>
    Private Sub cbContAction_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContAction.DropDown
        Dim strSQL As String = ""
        If cbContAction.Text = "" Then
            strSQL = " Select CONTAINER_ACTION_DESC as Show,CONTAINER_ACTION_CODE  from container_action "
            Set_Dropdown(strSQL, "container_action", cbContAction, "Show", "CONTAINER_ACTION_CODE")
        Else
            Dim intTmp As Integer
            Dim strTmp As String
            Dim strSQL1 As String

            strSQL = " Select CONTAINER_ACTION_DESC as Show,CONTAINER_ACTION_CODE  from container_action "
            ' SelectedValue holds the CONTAINER_ACTION_CODE of the current item. Convert.ToString
            ' turns Nothing or DBNull into an empty string, so with no selection the lookup finds
            ' no row and strTmp stays blank.
            strSQL1 = " Where CONTAINER_ACTION_CODE = '" & Convert.ToString(cbContAction.SelectedValue).Replace("'", "''") & "'"

            strTmp = ""
            strTmp = SetCursorDDL(strSQL, "tbl_Port", strSQL1)
            Set_Dropdown(strSQL, "container_action", cbContAction, "Show", "CONTAINER_ACTION_CODE")
            ' When the list has more than two items, the exact-text search starts after index 1;
            ' otherwise it starts from the beginning. Only a positive index is applied, so -1 (no
            ' match) leaves whatever selection the binding produced.
            intTmp = cbContAction.FindStringExact(strTmp, If(cbContAction.Items.Count > 2, 1, -1))
            If intTmp > 0 Then
                cbContAction.SelectedIndex = intTmp
            End If

        End If

    End Sub

    Private Sub cbContAction_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContAction.KeyDown
        DDLshowlist(cbContAction, e)
    End Sub

    ''' <summary>
    ''' Follows the same pattern as the action combo, over container_material keyed by
    ''' material_code.
    ''' </summary>
    Private Sub cbContMeter_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContMeter.DropDown
        Dim strSQL As String = ""
        If cbContMeter.Text = "" Then
            strSQL = " Select material_name as Show,material_code  from container_material "
            Set_Dropdown(strSQL, "container_material", cbContMeter, "Show", "material_code")
        Else
            Dim intTmp As Integer
            Dim strTmp As String
            Dim strSQL1 As String

            strSQL = " Select material_name as Show,material_code  from container_material "
            strSQL1 = " Where material_code = '" & Convert.ToString(cbContMeter.SelectedValue).Replace("'", "''") & "'"

            strTmp = ""
            strTmp = SetCursorDDL(strSQL, "tbl_Port", strSQL1)
            Set_Dropdown(strSQL, "container_material", cbContMeter, "Show", "material_code")
            intTmp = cbContMeter.FindStringExact(strTmp, If(cbContMeter.Items.Count > 2, 1, -1))
            If intTmp > 0 Then
                cbContMeter.SelectedIndex = intTmp
            End If

        End If
    End Sub

    Private Sub cbContMeter_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContMeter.KeyDown
        DDLshowlist(cbContMeter, e)
    End Sub

    ''' <summary>
    ''' Follows the same pattern over container_status. The stored value here is seq_no, the same
    ''' key Set_DataGrid uses to look up STATUS_DESC.
    ''' </summary>
    Private Sub cbContStatus_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.DropDown
        Dim strSQL As String = ""
        If cbContStatus.Text = "" Then
            strSQL = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
            Set_Dropdown(strSQL, "container_status", cbContStatus, "Show", "seq_no")
        Else
            Dim intTmp As Integer
            Dim strTmp As String
            Dim strSQL1 As String

            strSQL = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
            strSQL1 = " Where seq_no = '" & Convert.ToString(cbContStatus.SelectedValue).Replace("'", "''") & "'"

            strTmp = ""
            strTmp = SetCursorDDL(strSQL, "tbl_Port", strSQL1)
            Set_Dropdown(strSQL, "container_status", cbContStatus, "Show", "seq_no")
            intTmp = cbContStatus.FindStringExact(strTmp, If(cbContStatus.Items.Count > 2, 1, -1))
            If intTmp > 0 Then
                cbContStatus.SelectedIndex = intTmp
            End If

        End If
    End Sub

    Private Sub cbContStatus_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContStatus.KeyDown
        DDLshowlist(cbContStatus, e)
    End Sub

    ''' <summary>
    ''' Follows the same pattern over container_type, keyed by CONTAINER_TYPE_CODE.
    ''' </summary>
    Private Sub cbContType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContType.DropDown
        Dim strSQL As String = ""
        If cbContType.Text = "" Then
            strSQL = " Select CONTAINER_TYPE_DESC as Show ,CONTAINER_TYPE_CODE  from container_type "
            Set_Dropdown(strSQL, "container_type", cbContType, "Show", "CONTAINER_TYPE_CODE")
        Else
            Dim intTmp As Integer
            Dim strTmp As String
            Dim strSQL1 As String

            strSQL = " Select CONTAINER_TYPE_DESC as Show ,CONTAINER_TYPE_CODE  from container_type "
            strSQL1 = " Where CONTAINER_TYPE_CODE = '" & Convert.ToString(cbContType.SelectedValue).Replace("'", "''") & "'"

            strTmp = ""
            strTmp = SetCursorDDL(strSQL, "tbl_Port", strSQL1)
            Set_Dropdown(strSQL, "container_type", cbContType, "Show", "CONTAINER_TYPE_CODE")
            intTmp = cbContType.FindStringExact(strTmp, If(cbContType.Items.Count > 2, 1, -1))
            If intTmp > 0 Then
                cbContType.SelectedIndex = intTmp
            End If

        End If
    End Sub

    Private Sub cbContType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbContType.KeyDown
        DDLshowlist(cbContType, e)
    End Sub

    Private Sub cbGUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit.KeyDown
        DDLshowlist(cbGUnit, e)
    End Sub

    ''' <summary>
    ''' The operator list holds agents that have a tax id, shown by name and valued by tax id.
    ''' Unlike the other combos, the current tax id is read from Text, which cbOperator_Leave
    ''' replaces with the tax id itself. If Text still holds a name, the lookup finds nothing and no
    ''' selection is restored.
    ''' </summary>
    Private Sub cbOperator_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.DropDown
        Dim strSQL As String = ""
        If cbOperator.Text = "" Then
            strSQL = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(strSQL, "shipagent", cbOperator, "Show", "tax_id")
        Else
            Dim intTmp As Integer
            Dim strTmp As String
            Dim strSQL1 As String

            strSQL = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            strSQL1 = " and tax_id = '" & cbOperator.Text.Replace("'", "''") & "'"
            strTmp = ""
            strTmp = SetCursorDDL(strSQL, "tbl_Port", strSQL1)
            Set_Dropdown(strSQL, "shipagent", cbOperator, "Show", "tax_id")
            intTmp = cbOperator.FindStringExact(strTmp, If(cbOperator.Items.Count > 2, 1, -1))
            If intTmp > 0 Then
                cbOperator.SelectedIndex = intTmp
            End If

        End If
    End Sub


    Private Sub cbOperator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOperator.KeyDown
        DDLshowlist(cbOperator, e)
    End Sub

    ''' <summary>
    ''' Leaving with text and a real value rewrites the text to the selected agent's tax id through
    ''' Set_Dropdown2. Leaving with empty text clears the operator name only; the branch box keeps
    ''' its text.
    ''' </summary>
    Private Sub cbOperator_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.Leave
        If cbOperator.Text <> "" Then
            If IsDBNull(cbOperator.SelectedValue) Or cbOperator.SelectedValue = Nothing Then
                Exit Sub
            End If
            Dim strSQL As String = ""
            strSQL = " Select tax_id from shipagent where tax_id = '" & cbOperator.SelectedValue.ToString.Replace("'", "''") & "'"
            Set_Dropdown2(strSQL, "shipagent", cbOperator, "tax_id")
        Else
            txOptName.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Fills the operator name and branch whenever the value changes, including changes caused by
    ''' rebinding the list. The guard exits on Nothing, DBNull or an empty value, because in VB an
    ''' empty string compared with Nothing is equal. The local sSQLrec and dt hide the form fields,
    ''' so a call fired during a rebind leaves the shared ones alone.
    ''' </summary>
    Private Sub cbOperator_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectedValueChanged
        Dim sSQL As String = ""
        Dim sSQLrec As New DataSet
        Dim dt As New DataTable
        If cbOperator.Text <> "" Then
            If cbOperator.SelectedValue Is Nothing OrElse IsDBNull(cbOperator.SelectedValue) OrElse cbOperator.SelectedValue.ToString = Nothing Then
                Exit Sub
            End If
            sSQL = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & cbOperator.SelectedValue.ToString.Replace("'", "''") & "'"
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(sSQL, "Type", modGParam.SqlConn)
            dt = sSQLrec.Tables("Type")

            ' When several agents share one tax id, the name and branch of the last row remain.
            For Each dr1 In dt.Rows
                txOptName.Text = dr1("shipagent_name").ToString
                txOptBranch.Text = dr1("shipagent_branch").ToString
            Next
            Conn.CloseConnection(modGParam.SqlConn)
        End If
    End Sub
    ''' <summary>
    ''' Repeats the same lookup when the user commits a choice from the list. This event is raised
    ''' by user selection and not by rebinding.
    ''' </summary>
    Private Sub cbOperator_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectionChangeCommitted
        Dim sSQL As String = ""
        Dim sSQLrec As New DataSet
        Dim dt As New DataTable
        If IsDBNull(cbOperator.SelectedValue) Or cbOperator.SelectedValue.ToString = Nothing Then
            Exit Sub
        End If
        sSQL = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & cbOperator.SelectedValue.ToString.Replace("'", "''") & "'"
        modGParam.SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sSQL, "Type", modGParam.SqlConn)
        dt = sSQLrec.Tables("Type")

        For Each dr1 In dt.Rows
            txOptName.Text = dr1("shipagent_name").ToString
            txOptBranch.Text = dr1("shipagent_branch").ToString
        Next
        Conn.CloseConnection(modGParam.SqlConn)
    End Sub


#End Region


End Class
