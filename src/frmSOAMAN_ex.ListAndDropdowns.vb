' Fills the B/L EDI list for one reference number, fills combo boxes and text boxes from SQL
' lookups, and loads vessel and company details after a vessel is chosen in a dialog. The form
' fields SqlConn, sSQLrec and dt are shared by every helper here, so each query overwrites what
' the last one left in them. Each lookup opens a connection through Conn, reads into a DataSet and
' closes it again. For cbOperator, the DropDown handler binds the list with tax_id as its value.
' SelectedValueChanged then copies name, branch and agent code into text boxes, and LostFocus
' replaces the combo text with the selected tax_id.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmSOAMAN_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds lsSAOMAN from every mman_bl_edi row for refNo, one list row per EDI row. ck_resend
    ''' becomes True if any status column of any row holds A, E, R, C or S. When that happens, the
    ''' received-control number box is locked and its button disabled. For example, one row with all
    ''' five statuses "N" leaves ck_resend False and the box editable, while a second row whose
    ''' label_status_md is "E" locks it. Any exception also locks the box and shows the message.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String)

        Try

            SqlConn = Conn.OpenConnection("")

            Dim seq_no As String = ""
            Dim ship_name As String = ""
            Dim ship_tax As String = ""
            Dim ship_branch As String = ""
            Dim no_hbl As String = ""
            Dim no_container As String = ""
            Dim gwt As String = ""
            Dim wt_unit As String = ""
            Dim pkg As String = ""
            Dim pkg_unit As String = ""
            Dim agent_code As String = ""
            Dim label_status As String = ""
            Dim label_status_bkk As String = ""
            Dim label_status_lcb As String = ""
            Dim label_status_md As String = ""
            Dim label_status_b2b As String = ""
            Dim ck_resend As Boolean


            ' Doubling each apostrophe keeps refNo inside the quoted literal; every other
            ' string-built query in this file does the same.
            Dim SQL As String = "Select * From mman_bl_edi where reference_no = '" & refNo.Replace("'", "''") & "'"
            sSQLrec = Conn.SelectDataset(SQL, "mman_bl_edi", SqlConn)
            dt = sSQLrec.Tables("mman_bl_edi")

            ' The list is cleared and ck_resend reset before the loop so that rows or status flags
            ' from a previous reference number do not carry over.
            lsSAOMAN.Items.Clear()
            ck_resend = False

            ' Variables are declared outside the loop; ship_name is cleared for each row, so it is
            ' left empty when no shipagent row is found for this one.
            For Each dr In dt.Rows
                seq_no = dr("seq_no").ToString
                ship_tax = dr("container_opt_tax_id").ToString
                ship_branch = dr("container_opt_branch").ToString
                no_hbl = dr("no_hbl").ToString
                no_container = dr("no_container").ToString
                ' gen.FormatNumber is given 1 for the weight and 3 for the package total; the
                ' values are kept as display strings.
                gwt = gen.FormatNumber(dr("gwt").ToString, 1)
                wt_unit = dr("wt_unit").ToString
                pkg = gen.FormatNumber(dr("total_pkg").ToString, 3)
                pkg_unit = dr("pkg_unit").ToString
                agent_code = dr("agent_code").ToString

                '----------- Up Date Ship Name -------------
                Dim dsShip As New DataSet
                Dim dtShip As New DataTable
                ' The ship name is looked up first by the row's container_opt_tax_id; the
                ' agent_code lookup below runs only when that finds no shipagent row.
                SQL = " Select * from shipagent where tax_id = '" & ship_tax.Replace("'", "''") & "'"

                ' This lookup opens its own connection into SqlConn and closes it at the end of
                ' the block, so every row costs one or two extra round trips.
                SqlConn = Conn.OpenConnection("")
                dsShip = Conn.SelectDataset(SQL, "shipagent", SqlConn)
                dtShip = dsShip.Tables("shipagent")
                If dtShip.Rows.Count <= 0 Then
                    SQL = " Select * from shipagent where shipagent_code = '" & agent_code.Replace("'", "''") & "'"
                    SqlConn = Conn.OpenConnection("")
                    dsShip = Conn.SelectDataset(SQL, "shipagent", SqlConn)
                    dtShip = dsShip.Tables("shipagent")
                End If
                ship_name = ""
                ' If several shipagent rows match, the name from the last one is what shows in the
                ' list.
                For Each objshipagent In dtShip.Rows
                    ship_name = objshipagent("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
                '----------- End Up Date Ship Name -------------

                label_status = dr("label_status").ToString
                ' Each of the five status columns is decoded the same way; a letter outside A, E,
                ' R, N, C, S is shown unchanged. "N" is the only known code that does not set
                ' ck_resend.
                If label_status = "A" Then
                    label_status = "Accept"
                    ck_resend = True
                ElseIf label_status = "E" Then
                    label_status = "Error"
                    ck_resend = True
                ElseIf label_status = "R" Then
                    label_status = "Resend"
                    ck_resend = True
                ElseIf label_status = "N" Then
                    label_status = "New"
                ElseIf label_status = "C" Then
                    label_status = "Cancel"
                    ck_resend = True
                ElseIf label_status = "S" Then
                    label_status = "Send"
                    ck_resend = True
                End If

                label_status_bkk = dr("label_status_bkk").ToString
                If label_status_bkk = "A" Then
                    label_status_bkk = "Accept"
                    ck_resend = True
                ElseIf label_status_bkk = "E" Then
                    label_status_bkk = "Error"
                    ck_resend = True
                ElseIf label_status_bkk = "R" Then
                    label_status_bkk = "Resend"
                    ck_resend = True
                ElseIf label_status_bkk = "N" Then
                    label_status_bkk = "New"
                ElseIf label_status_bkk = "C" Then
                    label_status_bkk = "Cancel"
                    ck_resend = True
                ElseIf label_status_bkk = "S" Then
                    label_status_bkk = "Send"
                    ck_resend = True
                End If

                label_status_lcb = dr("label_status_lcb").ToString
                If label_status_lcb = "A" Then
                    label_status_lcb = "Accept"
                    ck_resend = True
                ElseIf label_status_lcb = "E" Then
                    label_status_lcb = "Error"
                    ck_resend = True
                ElseIf label_status_lcb = "R" Then
                    label_status_lcb = "Resend"
                    ck_resend = True
                ElseIf label_status_lcb = "N" Then
                    label_status_lcb = "New"
                ElseIf label_status_lcb = "C" Then
                    label_status_lcb = "Cancel"
                    ck_resend = True
                ElseIf label_status_lcb = "S" Then
                    label_status_lcb = "Send"
                    ck_resend = True
                End If

                label_status_md = dr("label_status_md").ToString
                If label_status_md = "A" Then
                    label_status_md = "Accept"
                    ck_resend = True
                ElseIf label_status_md = "E" Then
                    label_status_md = "Error"
                    ck_resend = True
                ElseIf label_status_md = "R" Then
                    label_status_md = "Resend"
                    ck_resend = True
                ElseIf label_status_md = "N" Then
                    label_status_md = "New"
                ElseIf label_status_md = "C" Then
                    label_status_md = "Cancel"
                    ck_resend = True
                ElseIf label_status_md = "S" Then
                    label_status_md = "Send"
                    ck_resend = True
                End If

                label_status_b2b = dr("label_status_b2b").ToString
                If label_status_b2b = "A" Then
                    label_status_b2b = "Accept"
                    ck_resend = True
                ElseIf label_status_b2b = "E" Then
                    label_status_b2b = "Error"
                    ck_resend = True
                ElseIf label_status_b2b = "R" Then
                    label_status_b2b = "Resend"
                    ck_resend = True
                ElseIf label_status_b2b = "N" Then
                    label_status_b2b = "New"
                ElseIf label_status_b2b = "C" Then
                    label_status_b2b = "Cancel"
                    ck_resend = True
                ElseIf label_status_b2b = "S" Then
                    label_status_b2b = "Send"
                    ck_resend = True
                End If

                ' The empty first element fills the list's first column; the remaining seventeen
                ' values must stay in the same order as the lsSAOMAN columns.
                AnyData = New String() {"", refNo, seq_no, ship_name, ship_tax, ship_branch, no_hbl, no_container, gwt, wt_unit, pkg, pkg_unit, agent_code, label_status, _
                                         label_status_bkk, label_status_lcb, _
                                         label_status_md, label_status_b2b}
                wItem = New ListViewItem(AnyData)
                lsSAOMAN.Items.Add(wItem)
            Next

            ' ck_resend has accumulated over all rows, so a single sent or answered status
            ' anywhere blocks editing of the received number.
            If ck_resend Then
                txRCVNo.ReadOnly = True
                btRCV.Enabled = False
            Else
                txRCVNo.ReadOnly = False
                btRCV.Enabled = True
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' The error path locks the received number, the same as when a resend is detected, so
            ' a failed load never leaves it editable.
            Conn.CloseConnection(SqlConn)
            txRCVNo.ReadOnly = True
            btRCV.Enabled = False
            MessageBox.Show(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Resets the operator, cargo, status and response inputs to empty text; combo boxes only lose
    ''' their text, not their bound items.
    ''' </summary>
    Private Sub EmptyField()

        cbOperator.Text = ""
        cbOperator_old.Text = ""
        cbGUnit.Text = ""
        cbPUnit.Text = ""
        txOpBranch.Text = ""
        txOpname.Text = ""
        txNOHbl.Text = ""
        txNOCont.Text = ""
        txGross.Text = ""
        txPackage.Text = ""
        txAgent.Text = ""
        txStatus.Text = ""
        txStatus_bkk.Text = ""
        txStatus_lcb.Text = ""
        txStatus_md.Text = ""
        cbPUnit.Text = ""
        txResponse.Text = ""

    End Sub

    ''' <summary>
    ''' Key codes below Space (Tab, Enter, Escape, Backspace and similar) close the list through
    ''' DropList. Any other key opens the list, but only if it is not already dropped down. Declared
    ''' as a Function but returns nothing.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            ElseIf Not (.DroppedDown) Then
                DropList(cbo, True)
            End If

        End With
    End Function

    ''' <summary>
    ''' Runs str_sql with strWhere appended and returns the "Show" column of the first row, or an
    ''' empty string when no row matches. table_name only names the DataSet table. Leaves sSQLrec
    ''' and dt holding this result.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim chkCursor As String = ""
        Dim sqlStr1 As String = str_sql & strWhere

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sqlStr1, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            chkCursor = dt.Rows(0).Item("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        Return chkCursor

    End Function

    ''' <summary>
    ''' Binds cb_name to the whole query result, with display_name shown and value_name as
    ''' SelectedValue. The connection is closed before binding because the rows are already in the
    ''' DataSet. An error closes the connection and is otherwise ignored, so the combo keeps its
    ''' earlier binding.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)

        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            Conn.CloseConnection(SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 350
            End With
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function

    ''' <summary>
    ''' Sets cb_name.Text to the display_name column of the last returned row. No rows, or an error,
    ''' leaves the text as it was.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)

        Try
            Dim dt_ As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt_ = sSQLrec.Tables(table_name)
            For Each dr_ As DataRow In dt_.Rows
                cb_name.Text = dr_.Item(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function

    ''' <summary>
    ''' Like Set_Dropdown2, but also copies the value_name column of the last row into txt_name.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dt_ As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt_ = sSQLrec.Tables(table_name)
            For Each dr_ As DataRow In dt_.Rows
                cb_name.Text = dr_.Item(display_name).ToString
                txt_name.Text = dr_.Item(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Sets sCaseSelectVSL to "SAOPER" and shows frmSelectVessel modally. It expects sSeq to hold
    ''' the chosen vessel_edi seq_no when the dialog closes; an empty sSeq means nothing was chosen
    ''' and no field changes.
    ''' </summary>
    Private Sub btVessel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btVessel.Click

        sCaseSelectVSL = "SAOPER"
        frmSelectVessel.ShowDialog()

        If sSeq <> "" Then
            Dim ds As New DataSet
            Dim dt As New DataTable
            Dim SQL As String

            ' Val turns sSeq into a number, so the seq_no comparison is numeric and needs no
            ' quoting; text that does not start with digits gives 0.
            SQL = " Select * from vessel_edi Where seq_no = " & Val(sSeq)
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(SQL, "vessel_edi", SqlConn)
            dt = ds.Tables("vessel_edi")
            Conn.CloseConnection(SqlConn)

            Dim Process As String

            For Each dr As Object In dt.Rows
                txCallsign.Text = dr("callsign").ToString
                Process = ""

                ' A processing_indicator of "22" shows EXPORT; every other value, including empty,
                ' shows IMPORT.
                If dr("processing_indicator").ToString = "22" Then
                    Process = "EXPORT"
                Else
                    Process = "IMPORT"
                End If
                txProcess.Text = Process

                txShipCode.Text = dr("shipagent_code").ToString
                Dim ds_ShipName As New DataSet
                Dim dt_ShipName As New DataTable
                SQL = " Select * from shipagent where shipagent_code = '" & dr("shipagent_code").ToString.Replace("'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds_ShipName = Conn.SelectDataset(SQL, "shipagent", SqlConn)
                dt_ShipName = ds_ShipName.Tables("shipagent")

                For Each dr_shipName In dt_ShipName.Rows
                    txShipName.Text = dr_shipName("shipagent_name").ToString
                Next

                Conn.CloseConnection(SqlConn)

                txShipId.Text = dr("shipagent_tax_id").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString
                txUserId.Text = dr("user_id").ToString

                txVoy.Text = dr("voyage").ToString
                txPOD.Text = dr("port_of_discharge").ToString
                ' The string is converted implicitly to a Date for the DateTimePicker.
                dtpArrival.Value = dr("arrival_date").ToString
                txRCVNo.Text = dr("received_ctrn_no").ToString
                txBerthNo.Text = dr("berth_no").ToString

                '-----------Find Begin Company Shipagent Code------------
                Dim ds_profile As New DataSet
                Dim dt_profile As New DataTable
                Dim dsShipName As New DataSet
                Dim dtShipName As New DataTable

                ' The company fields come from every profile row, with the last row winning. They
                ' reuse the connection opened here for both shipagent queries and are closed after
                ' the loop.
                SQL = " Select * from profile "
                SqlConn = Conn.OpenConnection("")
                ds_profile = Conn.SelectDataset(SQL, "profile", SqlConn)
                dt_profile = ds_profile.Tables("profile")

                For Each dr_profile In dt_profile.Rows
                    ' With no company_tax_no in the profile, the company is found by the profile's
                    ' shipagent_code and its tax number comes from shipagent.company_tax_id.
                    ' Otherwise it is found by tax_id, and the profile's own tax number is shown.
                    If dr_profile("company_tax_no").ToString = "" Then
                        '------------Find From shipagent ship------------
                        SQL = " Select * from shipagent where shipagent_code = '" & dr_profile("shipagent_code").ToString.Replace("'", "''") & "'"
                        dsShipName = Conn.SelectDataset(SQL, "shipagent_code", SqlConn)
                        dtShipName = dsShipName.Tables("shipagent_code")

                        For Each dr_shipName In dtShipName.Rows
                            txComName.Text = dr_shipName("shipagent_name").ToString
                            txComTaxNo.Text = dr_shipName("company_tax_id").ToString
                            txComBranch.Text = dr_shipName("shipagent_branch").ToString
                        Next
                        '------------------------------------------------
                    Else
                        SQL = " Select * from shipagent where tax_id = '" & dr_profile("company_tax_no").ToString.Replace("'", "''") & "'"
                        dsShipName = Conn.SelectDataset(SQL, "shipagent", SqlConn)
                        dtShipName = dsShipName.Tables("shipagent")

                        For Each dr_shipName In dtShipName.Rows
                            txComName.Text = dr_shipName("shipagent_name").ToString
                            txComTaxNo.Text = dr_profile("company_tax_no").ToString
                            txComBranch.Text = dr_shipName("shipagent_branch").ToString
                        Next
                    End If

                Next
                Conn.CloseConnection(SqlConn)
                '-----------Find End Company Shipagent Code------------
            Next
            Conn.CloseConnection(SqlConn)
        End If

        ' Cleared so the next dialog opens with no leftover selection and an unchanged cancel
        ' test.
        sSeq = ""

    End Sub

    ''' <summary>
    ''' With empty text, binds the full operator list. Otherwise the text is treated as a tax_id
    ''' (LostFocus leaves it that way): its name is fetched, the list is rebound and that name is
    ''' selected.
    ''' </summary>
    Private Sub cbOperator_DropDown(ByVal sender As Object, ByVal e As EventArgs) Handles cbOperator.DropDown

        Dim ddl_sql As String = ""
        Dim cX As Integer
        Dim chk_cursor As String
        If cbOperator.Text = "" Then
            ddl_sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(ddl_sql, "shipagent", cbOperator, "Show", "tax_id")
        Else
            '------------------ Add Set DDL Cursor -------------

            ddl_sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            chk_cursor = ""
            ' The tax_id filter is appended to the same base query, so only a shipagent with a
            ' non-null tax_id can supply the name.
            chk_cursor = SetCursorDDL(ddl_sql, "tbl_Port", " and tax_id = '" & Me.cbOperator.Text.Replace("'", "''") & "'")
            Set_Dropdown(ddl_sql, "shipagent", cbOperator, "Show", "tax_id")
            ' The search starts after index 1 when there are more than two items, otherwise from
            ' the beginning. Because the test is cX > 0, a match at index 0 or no match (-1)
            ' leaves the selection as it is. For example, a name found at index 3 selects item 3.
            cX = cbOperator.FindStringExact(chk_cursor, If(cbOperator.Items.Count > 2, 1, -1))
            If cX > 0 Then
                cbOperator.SelectedIndex = cX
            End If
        End If

    End Sub

    Private Sub cbOperator_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles cbOperator.KeyDown
        DDLshowlist(cbOperator, e)
    End Sub

    ''' <summary>
    ''' When text is present and a non-null value is selected, the combo text is replaced with that
    ''' tax_id read back from shipagent. Empty text clears the operator name instead.
    ''' </summary>
    Private Sub cbOperator_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles cbOperator.LostFocus

        If Me.cbOperator.Text <> "" Then
            If IsDBNull(Me.cbOperator.SelectedValue) = True OrElse Me.cbOperator.SelectedValue Is Nothing OrElse Me.cbOperator.SelectedValue.ToString = Nothing Then
                Exit Sub
            Else
                Dim SQL As String = ""

                SQL = " Select tax_id from shipagent where tax_id = '" & Me.cbOperator.SelectedValue.ToString.Replace("'", "''") & "'"
                Set_Dropdown2(SQL, "shipagent", cbOperator, "tax_id")
            End If
        Else
            Me.txOpname.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Fills the operator name, branch and agent code from the shipagent rows with the selected
    ''' tax_id, the last row winning. Nothing happens while the text is empty or SelectedValue is
    ''' null, DBNull or empty.
    ''' </summary>
    Private Sub cbOperator_SelectedValueChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbOperator.SelectedValueChanged

        Dim SQL As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable

        If cbOperator.Text <> "" Then
            If IsDBNull(cbOperator.SelectedValue) = True OrElse cbOperator.SelectedValue Is Nothing OrElse cbOperator.SelectedValue.ToString = Nothing Then
            Else
                SQL = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & cbOperator.SelectedValue.ToString.Replace("'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(SQL, "Type", SqlConn)
                dt = ds.Tables("Type")
                For Each dr As Object In dt.Rows
                    Me.txOpname.Text = dr("shipagent_name").ToString
                    Me.txOpBranch.Text = dr("shipagent_branch").ToString
                    Me.txAgent.Text = dr("shipagent_code").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If
    End Sub
End Class
