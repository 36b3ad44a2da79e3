' Fills the manifest list for one reference number and drives the operator and unit combo boxes of
' the detail panel. Set_DataGrid reads hman_bl_edi rows, turns the one-letter status codes into
' labels, colours the rows and locks the received-number entry once any row has moved past New.
' The combo helpers each open a connection through Conn, query into the shared sSQLrec
' (SetCursorDDL also fills dt) and close it again. btVessel_Click depends on frmSelectVessel
' leaving a seq number in sSeq and clears it afterwards.
Imports ZenneLin.modGParam
Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds lsMMAN from scratch: each row becomes 13 columns, and vs latches True as soon as
    ''' any of the five status columns of any row holds A, E, R, C or S. For example, two rows whose
    ''' statuses are all N or blank leave vs False, but one label_status_bkk of "E" makes it True.
    ''' With no rows vs stays False and the entry stays open.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String)
        Try
            Dim seq_No As String = ""
            Dim blNo As String = ""
            Dim pod As String = ""
            Dim pol As String = ""
            Dim depot As String = ""
            Dim delv As String = ""
            Dim cargo As String = ""
            Dim movem As String = ""
            Dim lb_st As String = ""
            Dim lb_stb As String = ""
            Dim lb_stl As String = ""
            Dim lb_std As String = ""
            Dim lb_stm As String = ""
            Dim RedStatus As String = ""

            modGParam.SqlConn = Conn.OpenConnection()
            ' seq_no is cast to int so that "10" sorts after "9", and single quotes in refNo are
            ' doubled, so AB'1 is sent as 'AB''1'.
            Dim sSQL As String = "Select * From hman_bl_edi where reference_no = '" & Replace(refNo, "'", "''") & "' order by CAST(seq_no AS int)"
            sSQLrec = Conn.SelectDataset(sSQL, "hman_bl_edi", SqlConn)
            dt = sSQLrec.Tables("hman_bl_edi")
            lsMMAN.Items.Clear()
            Dim vs As Boolean = False
            Dim i As Integer = 0
            For Each dr In dt.Rows
                i = i + 1
                seq_No = dr("seq_no").ToString
                blNo = dr("bl_no").ToString
                pod = dr("port_of_discharge").ToString
                pol = dr("pol").ToString
                depot = dr("shed_no").ToString
                delv = dr("delivery_place").ToString
                cargo = dr("cargo_type").ToString
                ' Only codes 1, 2 and 7 are translated, code 7 to a Thai label; any other code is
                ' shown as stored.
                If cargo = "1" Then
                    cargo = "Genaral"
                ElseIf cargo = "2" Then
                    cargo = "Dangerous"
                ElseIf cargo = "7" Then
                    cargo = "ของสดของเสียง่าย"
                End If
                ' Only movement code "3" gets a label; other values appear raw in the list.
                movem = dr("cargo_movment").ToString
                If movem = "3" Then
                    movem = "Transhipment"
                End If
                RedStatus = dr("RedStatus").ToString

                ' Only this column has the Accept(Red) variant, chosen when RedStatus is "1"; N
                ' gives New without setting vs, and unknown codes pass through unchanged.
                lb_st = dr("label_status").ToString
                If lb_st = "A" Then
                    If RedStatus = "1" Then
                        lb_st = "Accept(Red)"
                    Else
                        lb_st = "Accept"
                    End If

                    vs = True
                ElseIf lb_st = "E" Then
                    lb_st = "Error"
                    vs = True
                ElseIf lb_st = "R" Then
                    lb_st = "Resend"
                    vs = True
                ElseIf lb_st = "N" Then
                    lb_st = "New"
                ElseIf lb_st = "C" Then
                    lb_st = "Cancel"
                    vs = True
                ElseIf lb_st = "S" Then
                    lb_st = "Send"
                    vs = True
                End If
                ' The bkk, lcb, md and b2b status columns use the same mapping and the same vs
                ' rule, but have no red variant.
                lb_stb = dr("label_status_bkk").ToString
                If lb_stb = "A" Then
                    lb_stb = "Accept"
                    vs = True
                ElseIf lb_stb = "E" Then
                    lb_stb = "Error"
                    vs = True
                ElseIf lb_stb = "R" Then
                    lb_stb = "Resend"
                    vs = True
                ElseIf lb_stb = "N" Then
                    lb_stb = "New"
                ElseIf lb_stb = "C" Then
                    lb_stb = "Cancel"
                    vs = True
                ElseIf lb_stb = "S" Then
                    lb_stb = "Send"
                    vs = True
                End If

                lb_stl = dr("label_status_lcb").ToString
                If lb_stl = "A" Then
                    lb_stl = "Accept"
                    vs = True
                ElseIf lb_stl = "E" Then
                    lb_stl = "Error"
                    vs = True
                ElseIf lb_stl = "R" Then
                    lb_stl = "Resend"
                    vs = True
                ElseIf lb_stl = "N" Then
                    lb_stl = "New"
                ElseIf lb_stl = "C" Then
                    lb_stl = "Cancel"
                    vs = True
                ElseIf lb_stl = "S" Then
                    lb_stl = "Send"
                    vs = True
                End If

                lb_std = dr("label_status_md").ToString
                If lb_std = "A" Then
                    lb_std = "Accept"
                    vs = True
                ElseIf lb_std = "E" Then
                    lb_std = "Error"
                    vs = True
                ElseIf lb_std = "R" Then
                    lb_std = "Resend"
                    vs = True
                ElseIf lb_std = "N" Then
                    lb_std = "New"
                ElseIf lb_std = "C" Then
                    lb_std = "Cancel"
                    vs = True
                ElseIf lb_std = "S" Then
                    lb_std = "Send"
                    vs = True
                End If

                lb_stm = dr("label_status_b2b").ToString
                If lb_stm = "A" Then
                    lb_stm = "Accept"
                    vs = True
                ElseIf lb_stm = "E" Then
                    lb_stm = "Error"
                    vs = True
                ElseIf lb_stm = "R" Then
                    lb_stm = "Resend"
                    vs = True
                ElseIf lb_stm = "N" Then
                    lb_stm = "New"
                ElseIf lb_stm = "C" Then
                    lb_stm = "Cancel"
                    vs = True
                ElseIf lb_stm = "S" Then
                    lb_stm = "Send"
                    vs = True
                End If


                ' The order of this array fixes the column order in lsMMAN, starting with seq_No,
                ' then B/L number, ports, depot and delivery, and ending with the five status
                ' labels.
                AnyData = New String() {seq_No, blNo, pod, pol, depot,  _
                delv, cargo, movem, lb_st, lb_stb, lb_stl, lb_std, lb_stm}
                wItem = New ListViewItem(AnyData)
                lsMMAN.Items.Add(wItem)
                ' "Accept(Red)" upper-cases to "ACCEPT(RED)" and does not match, so only a plain
                ' Accept row turns green here.
                If UCase(lb_st) = "ACCEPT" Then

                    ' Red is applied after green, so a row that is accepted and also has RedStatus
                    ' "1" always shows red. wItem is the item just added, wherever a sorter places
                    ' it in the list.
                    wItem.BackColor = Color.LimeGreen
                End If
                If RedStatus = "1" Then

                    wItem.BackColor = Color.Red
                End If


            Next
            ' One progressed row anywhere in the reference is enough to make txRCVNo read-only and
            ' disable btRcv.
            If vs = True Then
                txRCVNo.ReadOnly = True
                btRcv.Enabled = False
            Else
                txRCVNo.ReadOnly = False
                btRcv.Enabled = True
            End If
            ' emptyDetail and emptySDetail run only after a complete load; the Catch path skips
            ' them.
            Conn.CloseConnection(SqlConn)
            emptyDetail()
            emptySDetail()

        Catch ex As Exception
            ' lsMMAN was cleared before the loop, so an exception can leave it holding only the
            ' rows added so far.
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "Warning!!")

        End Try
    End Sub

    ''' <summary>
    ''' Resets every detail input. For cbUNNo and cbIMOClass both the selected value and the typed
    ''' text are cleared, while the four *Cn combos only have their Text reset.
    ''' </summary>
    Private Sub EmptyField()
        txGross.Text = ""
        cbGUnit.SelectedValue = ""

        txPackage.Text = ""
        cbPUnit.SelectedValue = ""
        txMeasure.Text = ""
        cbMUnit.SelectedValue = ""

        txBLNo.Text = ""

        txPOD.Text = ""
        txPOL.Text = ""
        cbShed.SelectedValue = ""
        cbCargoType.SelectedValue = ""
        cbUNNo.SelectedValue = ""
        cbIMOClass.SelectedValue = ""
        cbUNNo.Text = ""
        cbIMOClass.Text = ""
        cbMovement.SelectedValue = ""
        txDel.Text = ""
        txShipper.Text = ""
        txConsignee.Text = ""
        txNotify.Text = ""
        txApplicant.Text = ""
        cbAppCn.Text = ""
        cbShpCn.Text = ""
        cbCneeCn.Text = ""
        cbNotiCn.Text = ""

    End Sub

    ''' <summary>
    ''' Keys with codes below Space, such as Back 8, Tab 9, Enter 13 and Escape 27, close the list
    ''' through DropList. Any other key, arrows (37 and up) included, opens it if it is closed.
    ''' Nothing is returned; the KeyDown handlers call it only for this effect.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            ElseIf .DroppedDown = False Then
                DropList(cbo, True)
            End If
        End With
    End Function

    ''' <summary>
    ''' Appends strWhere to the query and returns the Show column of the first row, or "" when
    ''' nothing matches. The caller must alias a column as Show and supply the right joining word:
    ''' cbOperator passes " and ..." because its base query already has a WHERE, and cbPUnit passes
    ''' " Where ...". There is no Try here, so errors reach the calling handler.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim vShow As String = ""
        Dim vCriteria As String = str_sql & strWhere

        modGParam.SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(vCriteria, table_name, modGParam.SqlConn)
        dt = sSQLrec.Tables(table_name)

        If dt.Rows.Count > 0 Then
            vShow = dt.Rows(0)("Show").ToString
        Else
        End If
        Conn.CloseConnection(modGParam.SqlConn)
        Return vShow
    End Function


    ''' <summary>
    ''' The DataSet is already filled, so the connection is closed before binding. Any failure is
    ''' swallowed and leaves the combo as it was. Binding cbOperator can raise its
    ''' SelectedValueChanged handler, which then runs the shipagent lookup.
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
                .DropDownWidth = 350
            End With
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Does not bind. It writes display_name from each row into Text, so the last row wins and an
    ''' empty result leaves Text untouched. The LostFocus and Leave handlers use it to replace a
    ''' picked "name" or "CODE | NAME" entry with the bare code.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt_cb As New DataTable
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            dt_cb = sSQLrec.Tables(table_name)
            For Each r As DataRow In dt_cb.Rows
                cb_name.Text = r(display_name).ToString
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
    ''' Like Set_Dropdown2, but also copies value_name into txt_name, and again the last row wins.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dt_cb As New DataTable
            modGParam.SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, modGParam.SqlConn)
            dt_cb = sSQLrec.Tables(table_name)
            For Each r As DataRow In dt_cb.Rows
                cb_name.Text = r(display_name).ToString
                txt_name.Text = r(value_name).ToString
            Next

            Conn.CloseConnection(modGParam.SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(modGParam.SqlConn)
        End Try

    End Function
    ''' <summary>
    ''' sCaseSelectVSL is set before the modal dialog opens. A non-empty sSeq afterwards means a
    ''' vessel was chosen, and sSeq is cleared at the end so the next click does not reuse it.
    ''' </summary>
    Private Sub btVessel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVessel.Click
        sCaseSelectVSL = "MMAN"
        frmSelectVessel.ShowDialog()

        If sSeq <> "" Then
            Dim dtService As New DataSet
            Dim dtTable As New DataTable
            ' seq_no is compared without quotes, so the stored seq text is placed into the SQL as
            ' a bare value.
            Dim sSQL3 As String = " Select * from vessel_edi Where seq_no = " & Replace(sSeq, "'", "''")
            SqlConn = Conn.OpenConnection()
            dtService = Conn.SelectDataset(sSQL3, "vessel_edi", SqlConn)
            dtTable = dtService.Tables("vessel_edi")
            Conn.CloseConnection(SqlConn)
            For Each dr As Object In dtTable.Rows
                Dim str As String = ""
                txCallsign.Text = dr("callsign").ToString
                Dim pcs As String = ""
                ' "22" maps to EXPORT; every other value, blank included, shows IMPORT.
                If dr("processing_indicator").ToString = "22" Then
                    pcs = "EXPORT"
                Else
                    pcs = "IMPORT"
                End If
                txProcess.Text = pcs
                txShipCode.Text = dr("shipagent_code").ToString

                Dim dtService1 As New DataSet
                Dim dtTable1 As New DataTable
                ' If no shipagent row matches, txShipName keeps whatever it held before.
                Dim sSQL As String = " Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dtService1 = Conn.SelectDataset(sSQL, "shipagent", SqlConn)
                dtTable1 = dtService1.Tables("shipagent")
                For Each dr1 In dtTable1.Rows
                    txShipName.Text = dr1("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)


                txShipId.Text = dr("shipagent_tax_id").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString
                str = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
                ' Here the list shows tax ids (DisplayMember tax_id), while cbOperator_DropDown
                ' rebinds it to show names. The vessel's tax id is then selected as the value.
                Set_Dropdown(str, "shipagent", cbOperator, "tax_id", "tax_id")

                cbOperator.SelectedValue = dr("shipagent_tax_id").ToString
                txOptBranch.Text = dr("shipagent_branch").ToString
                ' Copies the name found by the shipagent lookup above rather than querying again.
                txOptName.Text = txShipName.Text
                txUserId.Text = dr("user_id").ToString
                txVoy.Text = dr("voyage").ToString
                ' The string is converted to a Date on assignment, so an arrival_date that cannot
                ' be converted throws out of this handler.
                dtpArrival.Value = dr("arrival_date").ToString
                txRCVNo.Text = dr("received_ctrn_no").ToString
                txBerthNo.Text = dr("berth_no").ToString


            Next
            Conn.CloseConnection(SqlConn)


        End If
        sSeq = ""

    End Sub

    ''' <summary>
    ''' With empty text, all shipagents with a tax id are listed by name. Otherwise the text is
    ''' taken as a tax id: SetCursorDDL fetches that agent's name, the list is rebound and the same
    ''' name is found again. For example, text T1 gives Value = the name for T1, and the row showing
    ''' that name is selected.
    ''' </summary>
    Private Sub cbOperator_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.DropDown
        Dim str_sql As String = ""
        Dim index As Integer
        Dim Value As String
        If cbOperator.Text = "" Then
            str_sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(str_sql, "shipagent", cbOperator, "Show", "tax_id")
        Else
            str_sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Value = ""
            Value = SetCursorDDL(str_sql, "shipagent_", " and tax_id = '" & Replace(cbOperator.Text, "'", "''") & "'")
            Set_Dropdown(str_sql, "shipagent", cbOperator, "Show", "tax_id")
            ' FindStringExact begins after startIndex and wraps around. A match at index 0 or no
            ' match (-1) fails the index > 0 test and keeps the selection that binding produced.
            index = cbOperator.FindStringExact(Value, If(cbOperator.Items.Count > 2, 1, -1))
            If index > 0 Then
                cbOperator.SelectedIndex = index
            End If
        End If

    End Sub

    ''' <summary>
    ''' Shares the open/close-on-key behaviour of DDLshowlist, as do the unit combos below.
    ''' </summary>
    Private Sub cbOperator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOperator.KeyDown
        DDLshowlist(cbOperator, e)
    End Sub

    ''' <summary>
    ''' When the text is non-empty and a value is selected, the text is replaced by that tax id. In
    ''' VB, comparing a string = Nothing is also True for "", so an empty SelectedValue counts as no
    ''' selection. Clearing the text clears txOptName.
    ''' </summary>
    Private Sub cbOperator_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.LostFocus
        Dim str_sql As String = ""
        If cbOperator.Text <> "" Then
            If IsDBNull(cbOperator.SelectedValue) = True OrElse cbOperator.SelectedValue Is Nothing OrElse cbOperator.SelectedValue.ToString = Nothing Then
            Else

                str_sql = " Select tax_id from shipagent where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
                Set_Dropdown2(str_sql, "shipagent", cbOperator, "tax_id")
            End If
        Else
            txOptName.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' This event also fires on programmatic changes, such as binding or setting SelectedValue in
    ''' btVessel_Click, so operator name and branch follow those too. If no row matches, the last
    ''' row's values stay; with none, the boxes keep their old text.
    ''' </summary>
    Private Sub cbOperator_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectedValueChanged
        Dim sql As String = ""
        Dim dataSev As New DataSet
        Dim dtSev As New DataTable
        If cbOperator.Text <> "" Then
            If IsDBNull(cbOperator.SelectedValue) = True OrElse cbOperator.SelectedValue Is Nothing OrElse cbOperator.SelectedValue.ToString = Nothing Then
            Else


                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"

                modGParam.SqlConn = Conn.OpenConnection("")
                dataSev = Conn.SelectDataset(sql, "Type", modGParam.SqlConn)
                dtSev = dataSev.Tables("Type")
                For Each dr3 In dtSev.Rows
                    txOptName.Text = dr3("shipagent_name").ToString
                    txOptBranch.Text = dr3("shipagent_branch").ToString
                Next
                Conn.CloseConnection(modGParam.SqlConn)

            End If
        End If

    End Sub

    ''' <summary>
    ''' Fires only when the user commits a pick from the list, and unlike SelectedValueChanged it
    ''' does not check Text first.
    ''' </summary>
    Private Sub cbOperator_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectionChangeCommitted
        Dim sql As String = ""
        Dim dataSev As New DataSet
        Dim dtSev As New DataTable
        If IsDBNull(cbOperator.SelectedValue) = True OrElse cbOperator.SelectedValue Is Nothing OrElse cbOperator.SelectedValue.ToString = Nothing Then
        Else
            sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"

            modGParam.SqlConn = Conn.OpenConnection("")
            dataSev = Conn.SelectDataset(sql, "Type", modGParam.SqlConn)
            dtSev = dataSev.Tables("Type")
            For Each dr3 In dtSev.Rows
                txOptName.Text = dr3("shipagent_name").ToString
                txOptBranch.Text = dr3("shipagent_branch").ToString
            Next
            Conn.CloseConnection(modGParam.SqlConn)
        End If
    End Sub

    Private Sub cbGUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.DropDown

    End Sub

    ''' <summary>
    ''' Items read "CODE | NAME". The typed text, normally a bare code left by cbPUnit_Leave, is
    ''' matched to its Show string so that entry is reselected. For example, BG gives "BG | "
    ''' followed by that unit's name.
    ''' </summary>
    Private Sub cbPUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.DropDown
        Dim str_sql As String = ""
        Dim index As Integer
        Dim Value As String
        If cbPUnit.Text = "" Then
            str_sql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Set_Dropdown(str_sql, "unit", cbPUnit, "Show", "G_UNITC")
        Else
            str_sql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Value = ""
            Value = SetCursorDDL(str_sql, "tbl_Port", " Where G_UNITC = '" & Replace(cbPUnit.Text, "'", "''") & "'")
            Set_Dropdown(str_sql, "unit", cbPUnit, "Show", "G_UNITC")
            index = cbPUnit.FindStringExact(Value, If(cbPUnit.Items.Count > 2, 1, -1))
            If index > 0 Then
                cbPUnit.SelectedIndex = index
            End If
        End If

    End Sub
    Private Sub cbMUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMUnit.DropDown

    End Sub

    Private Sub cbGUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit.KeyDown
        DDLshowlist(cbGUnit, e)
    End Sub

    Private Sub cbPUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPUnit.KeyDown
        DDLshowlist(cbPUnit, e)
    End Sub

    Private Sub cbMUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbMUnit.KeyDown
        DDLshowlist(cbMUnit, e)
    End Sub

    ''' <summary>
    ''' No empty-text check is made, so a blank weight unit is also passed to ValidateWT. When it
    ''' fails, a Thai warning is shown and SelectAgain is called.
    ''' </summary>
    Private Sub cbGUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.Leave
        If ValidateWT(cbGUnit.Text) = False Then

            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(cbGUnit)
        End If

    End Sub

    Private Sub cbGUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.LostFocus

    End Sub


    ''' <summary>
    ''' Split keeps the text before the first bar, including its trailing space, so "BG | BAG"
    ''' yields "BG ". A found row rewrites Text to the stored code, and an unmatched entry keeps the
    ''' typed text for ValidatePack to judge. Blank text skips every check.
    ''' </summary>
    Private Sub cbPUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.Leave
        Dim str_sql As String = ""
        Dim str_cb() As String
        If cbPUnit.Text <> "" Then
            str_cb = Split(cbPUnit.Text, "|")

            str_sql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(str_cb(0), "'", "''") & "'"
            Set_Dropdown2(str_sql, "unit", cbPUnit, "G_UNITC")
            If ValidatePack(cbPUnit.Text) = True Then

            Else
                MessageBox.Show("ไม่พบ Package Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                ' The text is cleared before SelectAgain so the rejected entry does not remain in
                ' the box.
                cbPUnit.Text = ""
                SelectAgain(cbPUnit)
            End If
        Else

        End If

    End Sub

End Class
