' Fills and manages the form's list view and lookup combo boxes from SQL Server tables through the
' shared Conn helper. Set_DataGrid rebuilds lsMMAN from the hman_bl_edi rows of one reference
' number. It turns one-letter status codes into words and row colours, and locks txRCVNo and btRcv
' once any row has a status other than New. btVessel_Click copies the chosen vessel_edi record
' into the header fields and binds cbOperator. The combo handlers share one pattern: DropDown
' rebinds the list with Set_Dropdown and reselects the typed code with SetCursorDDL, KeyDown opens
' or closes the list, and Leave or LostFocus resolve or validate the typed text. Every query goes
' through the form fields SqlConn, sSQLrec and dt, so each call overwrites the previous call's
' connection and results.
Imports System.Data.SqlClient
Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

#Region "Function"
    ''' <summary>
    ''' Rebuilds lsMMAN with one item per hman_bl_edi row for refNo. As a side effect it sets the
    ''' read-only state of txRCVNo and the enabled state of btRcv from the statuses it finds.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String)
        Try
            SqlConn = Conn.OpenConnection("")
            Dim seqno As String = ""
            Dim blNo As String = ""
            Dim POD As String = ""
            Dim POL As String = ""
            Dim shedNo As String = ""
            Dim pDel As String = ""
            Dim [cType] As String = ""
            Dim CMovement As String = ""
            Dim labelStatus As String = ""
            Dim labelStatusBKK As String = ""
            Dim labelStatusLCB As String = ""
            Dim labelStatusMD As String = ""
            Dim labelStatusB2B As String = ""

            ' Doubled single quotes keep refNo inside the string literal. Casting seq_no to int
            ' sorts numerically, so "10" comes after "9" instead of after "1".
            Dim sql As String = "Select * From hman_bl_edi where reference_no = '" & Replace(refNo, "'", "''") & "' order by CAST(seq_no AS int)"
            sSQLrec = Conn.SelectDataset(sql, "hman_bl_edi", SqlConn)
            dt = sSQLrec.Tables("hman_bl_edi")
            lsMMAN.Items.Clear()
            ' chk turns True if any status on any row is a known code other than N. It is never
            ' reset inside the loop, so one such row is enough to lock the field after the loop.
            Dim chk As Boolean = False
            Dim countReord As Integer = 0
            For Each dr In dt.Rows
                countReord += 1
                seqno = dr("seq_no").ToString
                blNo = dr("bl_no").ToString
                POD = dr("port_of_discharge").ToString
                POL = dr("pol").ToString
                shedNo = dr("shed_no").ToString
                pDel = dr("delivery_place").ToString
                [cType] = dr("cargo_type").ToString
                CMovement = dr("cargo_movment").ToString
                Dim RedStatus As String = dr("RedStatus").ToString

                labelStatus = dr("label_status").ToString
                ' The same six-code mapping is repeated for the five status columns. A, E, R, C
                ' and S set chk. N does not set chk, and any other value, including an empty
                ' string, is shown unchanged and leaves chk alone. Only this first column has the
                ' Red variant of Accept.
                If labelStatus = "A" Then
                    If RedStatus = "1" Then
                        labelStatus = "Accept(Red)"
                    Else
                        labelStatus = "Accept"
                    End If
                    chk = True
                ElseIf labelStatus = "E" Then
                    labelStatus = "Error"
                    chk = True
                ElseIf labelStatus = "R" Then
                    labelStatus = "Resend"
                    chk = True
                ElseIf labelStatus = "N" Then
                    labelStatus = "New"
                ElseIf labelStatus = "C" Then
                    labelStatus = "Cancel"
                    chk = True
                ElseIf labelStatus = "S" Then
                    labelStatus = "Send"
                    chk = True
                End If

                labelStatusBKK = dr("label_status_bkk").ToString
                If labelStatusBKK = "A" Then
                    labelStatusBKK = "Accept"
                    chk = True
                ElseIf labelStatusBKK = "E" Then
                    labelStatusBKK = "Error"
                    chk = True
                ElseIf labelStatusBKK = "R" Then
                    labelStatusBKK = "Resend"
                    chk = True
                ElseIf labelStatusBKK = "N" Then
                    labelStatusBKK = "New"
                ElseIf labelStatusBKK = "C" Then
                    labelStatusBKK = "Cancel"
                    chk = True
                ElseIf labelStatusBKK = "S" Then
                    labelStatusBKK = "Send"
                    chk = True
                End If

                labelStatusLCB = dr("label_status_lcb").ToString
                If labelStatusLCB = "A" Then
                    labelStatusLCB = "Accept"
                    chk = True
                ElseIf labelStatusLCB = "E" Then
                    labelStatusLCB = "Error"
                    chk = True
                ElseIf labelStatusLCB = "R" Then
                    labelStatusLCB = "Resend"
                    chk = True
                ElseIf labelStatusLCB = "N" Then
                    labelStatusLCB = "New"
                ElseIf labelStatusLCB = "C" Then
                    labelStatusLCB = "Cancel"
                    chk = True
                ElseIf labelStatusLCB = "S" Then
                    labelStatusLCB = "Send"
                    chk = True
                End If

                labelStatusMD = dr("label_status_md").ToString
                If labelStatusMD = "A" Then
                    labelStatusMD = "Accept"
                    chk = True
                ElseIf labelStatusMD = "E" Then
                    labelStatusMD = "Error"
                    chk = True
                ElseIf labelStatusMD = "R" Then
                    labelStatusMD = "Resend"
                    chk = True
                ElseIf labelStatusMD = "N" Then
                    labelStatusMD = "New"
                ElseIf labelStatusMD = "C" Then
                    labelStatusMD = "Cancel"
                    chk = True
                ElseIf labelStatusMD = "S" Then
                    labelStatusMD = "Send"
                    chk = True
                End If

                labelStatusB2B = dr("label_status_b2b").ToString
                If labelStatusB2B = "A" Then
                    labelStatusB2B = "Accept"
                    chk = True
                ElseIf labelStatusB2B = "E" Then
                    labelStatusB2B = "Error"
                    chk = True
                ElseIf labelStatusB2B = "R" Then
                    labelStatusB2B = "Resend"
                    chk = True
                ElseIf labelStatusB2B = "N" Then
                    labelStatusB2B = "New"
                ElseIf labelStatusB2B = "C" Then
                    labelStatusB2B = "Cancel"
                    chk = True
                ElseIf labelStatusB2B = "S" Then
                    labelStatusB2B = "Send"
                    chk = True
                End If

                ' The array order fixes the column order: seqno becomes the item text and the
                ' other twelve become sub-items, in the order the list's columns expect.
                AnyData = New String() {seqno, blNo, POD, POL, shedNo, pDel, [cType], CMovement, labelStatus, labelStatusBKK, labelStatusLCB, labelStatusMD, labelStatusB2B}
                wItem = New ListViewItem(AnyData)
                lsMMAN.Items.Add(wItem)

                ' Only the plain "Accept" text matches here, because "Accept(Red)" upper-cases to
                ' "ACCEPT(RED)". The red check below runs afterwards, so RedStatus "1" turns the
                ' row red whatever its status.
                If UCase(labelStatus) = "ACCEPT" Then
                    ' wItem is the item just added, wherever a sorter places it in the list.
                    wItem.BackColor = Color.LimeGreen
                End If

                If RedStatus = "1" Then
                    wItem.BackColor = Color.Red
                End If
            Next
            ' For example, if every row has label_status "N" and blank values in the other four
            ' columns, chk stays False and txRCVNo remains editable. Zero rows gives the same
            ' result.
            If chk = True Then
                txRCVNo.ReadOnly = True
                btRcv.Enabled = False
            Else
                txRCVNo.ReadOnly = False
                btRcv.Enabled = True
            End If
            ' The detail panes are cleared only after a successful rebuild. On an exception the
            ' connection is closed and a message shown, but the details keep their old contents.
            Call Conn.CloseConnection(SqlConn)
            Call emptyDetail()
            Call emptySDetail()

        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "Warning!!")
        End Try
    End Sub

    ''' <summary>
    ''' Resets the entry fields. Bound combos are reset by SelectedValue, and cbUNNo and cbIMOClass
    ''' are also cleared by Text. The four *Cn combos are cleared by Text only.
    ''' </summary>
    Private Sub EmptyField()
        Me.txGross.Text = ""
        Me.cbGUnit.SelectedValue = ""
        Me.txPackage.Text = ""
        Me.cbPUnit.SelectedValue = ""
        Me.txMeasure.Text = ""
        Me.cbMUnit.SelectedValue = ""
        Me.txBLNo.Text = ""
        Me.txPOD.Text = ""
        Me.txPOL.Text = ""
        Me.cbShed.SelectedValue = ""
        Me.cbCargoType.SelectedValue = ""
        Me.cbUNNo.SelectedValue = ""
        Me.cbIMOClass.SelectedValue = ""
        Me.cbUNNo.Text = ""
        Me.cbIMOClass.Text = ""
        Me.cbMovement.SelectedValue = ""
        Me.txDel.Text = ""
        Me.txShipper.Text = ""
        Me.txConsignee.Text = ""
        Me.txNotify.Text = ""
        Me.txApplicant.Text = ""
        Me.cbAppCn.Text = ""
        Me.cbShpCn.Text = ""
        Me.cbCneeCn.Text = ""
        Me.cbNotiCn.Text = ""
    End Sub
    ''' <summary>
    ''' Called from the KeyDown handlers. Keys with a code below Keys.Space (32), such as Back (8),
    ''' Tab (9), Enter (13) and Escape (27), close the list. Any other key, including the arrow keys
    ''' (37 to 40) and letters, opens it if it is not already dropped down.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As COMBOBOX, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            Else
                If .DroppedDown = False Then
                    DropList(cbo, True)
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' Runs str_sql with strWhere appended and returns the "Show" column of the first row, or ""
    ''' when nothing matches. The query must therefore alias a column as Show. strWhere starts with
    ''' " Where" or " and" depending on whether str_sql already has a WHERE clause.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim show As String = ""
        Dim sql As String = str_sql & strWhere
        ' The connection is opened outside the Try, so an open failure propagates to the caller.
        ' Any failure after it still closes the connection through Finally. No message box is
        ' shown here.
        SqlConn = Conn.OpenConnection("")
        Try
            sSQLrec = Conn.SelectDataset(sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            If dt.Rows.Count > 0 Then
                show = dt.Rows(0)("Show").ToString
            Else
            End If
        Finally
            Call Conn.CloseConnection(SqlConn)
        End Try
        Return show
    End Function
    ''' <summary>
    ''' Binds cb_name to the query result. display_name is the text shown and value_name feeds
    ''' SelectedValue. The connection is closed before binding because the DataSet holds the rows on
    ''' its own. DropDownWidth is fixed at 350 pixels so long "code | name" entries fit.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Call Conn.CloseConnection(SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 350
            End With
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "Warning!!")
        End Try
    End Function
    ''' <summary>
    ''' Sets cb_name.Text to display_name from each row in turn, so the last row wins. With zero
    ''' rows the Text is left as it was. It then sets ValueMember to the same column.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dtb As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtb = sSQLrec.Tables(table_name)
            For Each r As DataRow In dtb.Rows
                cb_name.Text = r(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name
            End With
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "Warning!!")
        End Try
    End Function
    ''' <summary>
    ''' Works like Set_Dropdown2, but also copies value_name from each row into txt_name, and the
    ''' last row wins for both. Errors close the connection without showing a message.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dtb As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtb = sSQLrec.Tables(table_name)
            For Each r As DataRow In dtb.Rows
                cb_name.Text = r(display_name).ToString
                txt_name.Text = r(value_name).ToString
            Next
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try
    End Function
#End Region
#Region "btVessel_Click"
    Private Sub btVessel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVessel.Click
        ' sCaseSelectVSL is set before the dialog opens, and sSeq is read after the dialog
        ' returns. An empty sSeq means no vessel was chosen, and the fields are left untouched.
        sCaseSelectVSL = "MMAN"
        frmSelectVessel.ShowDialog()
        If sSeq <> "" Then
            Dim dtSet As New DataSet
            Dim dttb As New DataTable
            Dim vsql As String = " Select * from vessel_edi Where seq_no = " & sSeq

            SqlConn = Conn.OpenConnection("")
            dtSet = Conn.SelectDataset(vsql, "vessel_edi", SqlConn)
            dttb = dtSet.Tables("vessel_edi")
            Call Conn.CloseConnection(SqlConn)

            ' Each vessel_edi row with this seq_no overwrites the same header fields, so with
            ' several rows the last one wins.
            For Each r In dttb.Rows 'Set Dropdown
                Dim sql As String = ""
                Me.txCallsign.Text = r("callsign").ToString
                Me.txProcess.Text = r("processing_indicator").ToString
                Me.txShipCode.Text = r("shipagent_code").ToString
                Dim dtSets As New DataSet
                Dim dttables As New DataTable
                ' The agent name is looked up by shipagent_code and copied into txShipName; with
                ' several matches the last one wins. This connection is closed before Set_Dropdown
                ' opens its own through the shared SqlConn.
                Dim sSQL As String = " Select * from shipagent where shipagent_code = '" & Replace(r("shipagent_code").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dtSets = Conn.SelectDataset(sSQL, "shipagent", SqlConn)
                dttables = dtSets.Tables("shipagent")
                For Each r1 In dttables.Rows
                    Me.txShipName.Text = r1("shipagent_name").ToString
                Next
                Call Conn.CloseConnection(SqlConn)

                Me.txShipId.Text = r("shipagent_tax_id").ToString
                Me.txShipBranch.Text = r("shipagent_branch").ToString
                sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
                ' This binding shows tax_id as the display text, while cbOperator_DropDown later
                ' rebinds with the "Show" name column. Setting SelectedValue just after the
                ' binding raises SelectedValueChanged, which also refills txOptName and
                ' txOptBranch from shipagent.
                Call Set_Dropdown(sql, "shipagent", cbOperator, "tax_id", "tax_id")
                Me.cbOperator.SelectedValue = r("shipagent_tax_id").ToString
                Me.txOptBranch.Text = r("shipagent_branch").ToString
                Me.txOptName.Text = Me.txShipName.Text
                Me.txUserId.Text = r("user_id").ToString
                Me.txVoy.Text = r("voyage").ToString
                ' CDate parses the arrival_date text using the current culture's date format.
                Me.dtpArrival.Value = CDate(r("arrival_date").ToString)
                Me.txRCVNo.Text = r("received_ctrn_no").ToString
                Me.txBerthNo.Text = r("berth_no").ToString
            Next
            Call Conn.CloseConnection(SqlConn)
        End If
        ' Cleared on every exit so a later click does not reload the previous vessel.
        sSeq = ""
    End Sub
#End Region
#Region "cbOperator"
    ''' <summary>
    ''' With no text, the whole agent list is bound. Otherwise the typed text is treated as a
    ''' tax_id, and its Show name is fetched before rebinding so the matching entry can be
    ''' reselected.
    ''' </summary>
    Private Sub cbOperator_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.DropDown
        Dim sql As String = ""
        If cbOperator.Text = "" Then
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Call Set_Dropdown(sql, "shipagent", cbOperator, "Show", "tax_id")
        Else
            sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "

            Dim CodeNew As String = ""
            ' "shipagent_" is only the DataSet table name, chosen so it differs from the
            ' "shipagent" table that Set_Dropdown loads next.
            CodeNew = SetCursorDDL(sql, "shipagent_", " and tax_id = '" & Replace(cbOperator.Text, "'", "''") & "'")
            Call Set_Dropdown(sql, "shipagent", cbOperator, "Show", "tax_id")
            ' With more than two items the search begins after item 1; otherwise it starts from
            ' the top. Only index > 0 is applied, so a match on item 0, or no match (-1), leaves
            ' the selection as the rebinding set it.
            Dim index As Integer = cbOperator.FindStringExact(CodeNew, If(cbOperator.Items.Count > 2, 1, -1))
            If index > 0 Then
                cbOperator.SelectedIndex = index
            End If
        End If
    End Sub
    Private Sub cbOperator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOperator.KeyDown
        DDLshowlist(cbOperator, e)
    End Sub
    ''' <summary>
    ''' On leaving with a resolved value, Set_Dropdown2 replaces the Text with the tax_id read back
    ''' from shipagent. Leaving with empty text clears only txOptName; txOptBranch keeps its value.
    ''' </summary>
    Private Sub cbOperator_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.LostFocus
        Dim sql As String = ""
        If cbOperator.Text <> "" Then
            If cbOperator.SelectedValue Is Nothing OrElse IsDBNull(cbOperator.SelectedValue) OrElse cbOperator.SelectedValue.ToString = Nothing Then
            Else
                sql = " Select tax_id from shipagent where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
                Call Set_Dropdown2(sql, "shipagent", cbOperator, "tax_id")
            End If
        Else
            txOptName.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' SelectedValueChanged also fires on programmatic changes, such as binding or setting
    ''' SelectedValue in btVessel_Click. Both operator fields then follow the selected tax_id,
    ''' taking the last matching shipagent row.
    ''' </summary>
    Private Sub cbOperator_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbOperator.SelectedValueChanged
        Dim sql As String = ""
        Dim ds As New DataSet
        Dim tb As New DataTable

        If cbOperator.Text <> "" Then
            If cbOperator.SelectedValue Is Nothing OrElse IsDBNull(cbOperator.SelectedValue) OrElse cbOperator.SelectedValue.ToString = Nothing Then
            Else
                sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "Type", SqlConn)
                tb = ds.Tables("Type")
                For Each r In tb.Rows
                    txOptName.Text = r("shipagent_name").ToString
                    txOptBranch.Text = r("shipagent_branch").ToString
                Next
                Call Conn.CloseConnection(SqlConn)
            End If
        End If

    End Sub
    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user picks an item. It repeats the
    ''' SelectedValueChanged lookup without the empty-text check.
    ''' </summary>
    Private Sub cbOperator_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectionChangeCommitted
        Dim sql As String = ""
        Dim ds As New DataSet
        Dim tb As New DataTable
        If cbOperator.SelectedValue Is Nothing OrElse IsDBNull(cbOperator.SelectedValue) OrElse cbOperator.SelectedValue.ToString = Nothing Then
            Exit Sub
        End If
        sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
        SqlConn = Conn.OpenConnection("")
        ds = Conn.SelectDataset(sql, "Type", SqlConn)
        tb = ds.Tables("Type")
        For Each r In tb.Rows
            txOptName.Text = r("shipagent_name").ToString
            txOptBranch.Text = r("shipagent_branch").ToString
        Next
        Call Conn.CloseConnection(SqlConn)
    End Sub
#End Region
#Region "cbGUnit"
    ''' <summary>
    ''' Left empty, so opening this list shows whatever the combo is already bound to.
    ''' </summary>
    Private Sub cbGUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.DropDown
    End Sub
#End Region
#Region "cbPUnit"
    ''' <summary>
    ''' Show joins code and name as "code | name". For example, G_UNITC "ABC" and G_UNITN "XYZ" give
    ''' "ABC | XYZ".
    ''' </summary>
    Private Sub cbPUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.DropDown
        Dim sql As String = ""
        If cbPUnit.Text = "" Then
            sql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Call Set_Dropdown(sql, "unit", cbPUnit, "Show", "G_UNITC")
        Else
            sql = " Select G_UNITC+' | '+G_UNITN as Show,G_UNITC  from RFPKG "
            Dim CodeNew As String = ""
            ' "tbl_Port" is only the DataSet table name for this lookup. The WHERE clause matches
            ' the typed text against the code column G_UNITC.
            CodeNew = SetCursorDDL(sql, "tbl_Port", " Where G_UNITC = '" & Replace(cbPUnit.Text, "'", "''") & "'")
            Call Set_Dropdown(sql, "unit", cbPUnit, "Show", "G_UNITC")
            ' Uses the same reselect rule as cbOperator: a match at index 0 is not applied.
            Dim index As Integer = cbPUnit.FindStringExact(CodeNew, If(cbPUnit.Items.Count > 2, 1, -1))
            If index > 0 Then
                cbPUnit.SelectedIndex = index
            End If
        End If
    End Sub
#End Region
#Region "cbMUnit"
    Private Sub cbMUnit_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMUnit.DropDown

    End Sub
#End Region
#Region "cbGUnit"
    Private Sub cbGUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit.KeyDown
        DDLshowlist(cbGUnit, e)
    End Sub
    ''' <summary>
    ''' Validates the typed weight unit through ValidateWT. On failure it shows the warning and
    ''' calls SelectAgain, but unlike cbPUnit it keeps the text.
    ''' </summary>
    Private Sub cbGUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.Leave
        If ValidateWT(cbGUnit.Text) = True Then
        Else
            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(cbGUnit)
        End If
    End Sub
    Private Sub cbGUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbGUnit.LostFocus
    End Sub
#End Region
#Region "cbPUnit"
    Private Sub cbPUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPUnit.KeyDown
        DDLshowlist(cbPUnit, e)
    End Sub
    ''' <summary>
    ''' Leave fires before LostFocus, so this lookup runs first and LostFocus then repeats it.
    ''' Splitting "ABC | XYZ" on "|" gives "ABC " with a trailing blank. SQL Server ignores trailing
    ''' blanks in = comparisons, so the code still matches.
    ''' </summary>
    Private Sub cbPUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.Leave
        Dim sql As String = ""

        If cbPUnit.Text <> "" Then
            Dim str() As String = Split(cbPUnit.Text, "|")
            sql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(str(0), "'", "''") & "'"
            ' After this call the Text holds the bare code, such as "ABC", when a row matched.
            ' ValidatePack therefore checks the code rather than the "code | name" text. An
            ' unmatched entry keeps the typed text.
            Call Set_Dropdown2(sql, "unit", cbPUnit, "G_UNITC")
            If ValidatePack(cbPUnit.Text) = True Then
            Else
                MessageBox.Show("ไม่พบ Package Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
                ' The text is cleared before SelectAgain, so LostFocus, which fires next, sees
                ' empty text and skips its lookup.
                cbPUnit.Text = ""
                SelectAgain(cbPUnit)
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' Resolves "code | name" text to the bare code when focus moves away by any route, not only
    ''' through Leave.
    ''' </summary>
    Private Sub cbPUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPUnit.LostFocus
        Dim sql As String = ""

        If cbPUnit.Text <> "" Then
            Dim str() As String = Split(cbPUnit.Text, "|")
            sql = " Select G_UNITC from RFPKG where G_UNITC = '" & Replace(str(0), "'", "''") & "'"
            Call Set_Dropdown2(sql, "unit", cbPUnit, "G_UNITC")
        Else
        End If
    End Sub
#End Region
#Region "cbMUnit"
    Private Sub cbMUnit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbMUnit.KeyDown
        DDLshowlist(cbMUnit, e)
    End Sub
    ''' <summary>
    ''' The measure unit box is checked with ValidateWT, the same check used for cbGUnit, and its
    ''' failure message is the weight-unit warning.
    ''' </summary>
    Private Sub cbMUnit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMUnit.Leave
        If ValidateWT(cbMUnit.Text) = True Then
        Else
            MessageBox.Show("ไม่พบ Weight Unit นี้ในระบบกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(cbMUnit)
        End If
    End Sub
    Private Sub cbMUnit_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMUnit.LostFocus
    End Sub
#End Region

End Class
