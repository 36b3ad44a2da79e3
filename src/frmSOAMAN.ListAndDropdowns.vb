' Fills the form's operator list view and its combo boxes and text boxes from database queries.
' Set_DataGrid loads every mman_bl_edi row for one reference number into lsSAOMAN, resolves each
' operator name from shipagent, turns one-letter status codes into words, and then locks or
' unlocks txRCVNo and btRCV. The helpers and handlers share the form-level SqlConn, sSQLrec and dt
' fields, so each query overwrites what the previous one left there. The cbOperator handlers chain
' the helpers: DropDown binds the list and reselects the current entry, KeyDown opens it,
' LostFocus rewrites the text, and SelectedValueChanged copies the agent's details. btVessel_Click
' fills the vessel header and company fields from the row picked in frmSelectVessel.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class frmSOAMAN
    Inherits System.Windows.Forms.Form
#Region "Reference SOAMAN"
    ''' <summary>
    ''' Rebuilds lsSAOMAN from the mman_bl_edi rows whose reference_no equals refNo, one list item
    ''' per row. Doubling apostrophes keeps a quote inside refNo from ending the SQL literal.
    ''' ck_resend is shared by all rows and all five status columns, so a single recognised non-N
    ''' status anywhere locks the received number. For example, if one row has every status N and
    ''' another has label_status_md = S, the field ends up read-only.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String)
        Try
            SqlConn = Conn.OpenConnection("")
            Dim seq_no, opt_name, op_code, op_branch, label_sta, label_sta_bkk, label_sta_lcb, label_sta_md, label_sta_b2b As String
            Dim ck_resend As Boolean
            Dim no_hbl, no_cont, gwt, wt_unit, tpkg, pkg_unit As String
            Dim agent_code As String
            Dim str_Sql As String
            opt_name = ""
            gwt = ""
            wt_unit = ""
            tpkg = ""
            pkg_unit = ""
            op_code = ""
            label_sta = ""
            op_branch = ""
            seq_no = ""
            agent_code = ""
            no_hbl = ""
            no_cont = ""
            label_sta_bkk = ""
            label_sta_lcb = ""
            label_sta_md = ""
            label_sta_b2b = ""

            str_Sql = "Select * From mman_bl_edi where reference_no = '" & Replace(refNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(str_Sql, "mman_bl_edi", SqlConn)
            dt = sSQLrec.Tables("mman_bl_edi")
            ' The list is cleared before loading so that a reload does not append duplicates. When
            ' no rows match, the list stays empty and ck_resend stays False, which leaves txRCVNo
            ' editable.
            lsSAOMAN.Items.Clear()
            ck_resend = False
            For Each dr In dt.Rows
                seq_no = dr("seq_no").ToString()
                op_code = dr("container_opt_tax_id").ToString()
                op_branch = dr("container_opt_branch").ToString()
                no_hbl = dr("no_hbl").ToString()
                no_cont = dr("no_container").ToString()
                ' Gross weight and total packages both go through gen.FormatNumber but with
                ' different second arguments ("1" and "3"), so the two columns are formatted
                ' differently.
                gwt = gen.FormatNumber(dr("gwt").ToString(), "1")
                wt_unit = dr("wt_unit").ToString()
                tpkg = gen.FormatNumber(dr("total_pkg").ToString(), "3")
                pkg_unit = dr("pkg_unit").ToString()
                agent_code = dr("agent_code").ToString
                Dim dsGetName As New DataSet()
                Dim dtGetName As New DataTable()
                Dim str_SqlGetName As String
                ' The operator name is looked up by the row's tax id first. Only when that finds
                ' no shipagent row does the code fall back to the row's agent_code.
                str_SqlGetName = " Select * from shipagent where tax_id = '" & Replace(op_code, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dsGetName = Conn.SelectDataset(str_SqlGetName, "shipagent", SqlConn)
                dtGetName = dsGetName.Tables("shipagent")
                If dtGetName.Rows.Count <= 0 Then
                    str_SqlGetName = " Select * from shipagent where shipagent_code = '" & Replace(agent_code, "'", "''") & "'"
                    SqlConn = Conn.OpenConnection("")
                    dsGetName = Conn.SelectDataset(str_SqlGetName, "shipagent", SqlConn)
                    dtGetName = dsGetName.Tables("shipagent")
                End If
                ' The name is reset for each row so that a row with no matching agent shows a
                ' blank name instead of the previous row's name. When several agents match, the
                ' last one read wins.
                opt_name = ""
                For Each dr1 In dtGetName.Rows
                    opt_name = dr1("shipagent_name").ToString()
                Next
                Conn.CloseConnection(SqlConn)
                ' Maps the status code to a word: A, E, R, C and S also set ck_resend, while N
                ' gives "New" without setting it. Any other value, including an empty string from
                ' a null column, is shown unchanged and does not affect ck_resend.
                label_sta = dr("label_status").ToString()
                If label_sta = "A" Then
                    label_sta = "Accept"
                    ck_resend = True
                ElseIf label_sta = "E" Then
                    label_sta = "Error"
                    ck_resend = True
                ElseIf label_sta = "R" Then
                    label_sta = "Resend"
                    ck_resend = True
                ElseIf label_sta = "N" Then
                    label_sta = "New"
                ElseIf label_sta = "C" Then
                    label_sta = "Cancel"
                    ck_resend = True
                ElseIf label_sta = "S" Then
                    label_sta = "Send"
                    ck_resend = True
                End If
                ' The same mapping and the same shared ck_resend rule apply to label_status_bkk.
                label_sta_bkk = dr("label_status_bkk").ToString()
                If label_sta_bkk = "A" Then
                    label_sta_bkk = "Accept"
                    ck_resend = True
                ElseIf label_sta_bkk = "E" Then
                    label_sta_bkk = "Error"
                    ck_resend = True
                ElseIf label_sta_bkk = "R" Then
                    label_sta_bkk = "Resend"
                    ck_resend = True
                ElseIf label_sta_bkk = "N" Then
                    label_sta_bkk = "New"
                ElseIf label_sta_bkk = "C" Then
                    label_sta_bkk = "Cancel"
                    ck_resend = True
                ElseIf label_sta_bkk = "S" Then
                    label_sta_bkk = "Send"
                    ck_resend = True
                End If
                ' The same mapping applies to label_status_lcb.
                label_sta_lcb = dr("label_status_lcb").ToString()
                If label_sta_lcb = "A" Then
                    label_sta_lcb = "Accept"
                    ck_resend = True
                ElseIf label_sta_lcb = "E" Then
                    label_sta_lcb = "Error"
                    ck_resend = True
                ElseIf label_sta_lcb = "R" Then
                    label_sta_lcb = "Resend"
                    ck_resend = True
                ElseIf label_sta_lcb = "N" Then
                    label_sta_lcb = "New"
                ElseIf label_sta_lcb = "C" Then
                    label_sta_lcb = "Cancel"
                    ck_resend = True
                ElseIf label_sta_lcb = "S" Then
                    label_sta_lcb = "Send"
                    ck_resend = True
                End If
                ' The same mapping applies to label_status_md.
                label_sta_md = dr("label_status_md").ToString()
                If label_sta_md = "A" Then
                    label_sta_md = "Accept"
                    ck_resend = True
                ElseIf label_sta_md = "E" Then
                    label_sta_md = "Error"
                    ck_resend = True
                ElseIf label_sta_md = "R" Then
                    label_sta_md = "Resend"
                    ck_resend = True
                ElseIf label_sta_md = "N" Then
                    label_sta_md = "New"
                ElseIf label_sta_md = "C" Then
                    label_sta_md = "Cancel"
                    ck_resend = True
                ElseIf label_sta_md = "S" Then
                    label_sta_md = "Send"
                    ck_resend = True
                End If

                ' The same mapping applies to label_status_b2b.
                label_sta_b2b = dr("label_status_b2b").ToString()
                If label_sta_b2b = "A" Then
                    label_sta_b2b = "Accept"
                    ck_resend = True
                ElseIf label_sta_b2b = "E" Then
                    label_sta_b2b = "Error"
                    ck_resend = True
                ElseIf label_sta_b2b = "R" Then
                    label_sta_b2b = "Resend"
                    ck_resend = True
                ElseIf label_sta_b2b = "N" Then
                    label_sta_b2b = "New"
                ElseIf label_sta_b2b = "C" Then
                    label_sta_b2b = "Cancel"
                    ck_resend = True
                ElseIf label_sta_b2b = "S" Then
                    label_sta_b2b = "Send"
                    ck_resend = True
                End If
                ' The first element is an empty string, so the list's first column stays blank.
                ' The order of the remaining values must match lsSAOMAN's column order, because
                ' ListViewItem fills its columns by position.
                AnyData = New String() {"", refNo, seq_no, opt_name, op_code, op_branch, no_hbl, no_cont, gwt, wt_unit, tpkg, pkg_unit, agent_code, label_sta, label_sta_bkk, label_sta_lcb, label_sta_md, label_sta_b2b}
                wItem = New ListViewItem(AnyData)
                lsSAOMAN.Items.Add(wItem)
            Next

            ' This runs after all rows have been read, so the decision covers the whole reference
            ' number and not just the last row.
            If ck_resend Then
                txRCVNo.ReadOnly = True
                btRCV.Enabled = False
            Else
                txRCVNo.ReadOnly = False
                btRCV.Enabled = True
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ' Any failure leaves txRCVNo read-only and btRCV disabled, the same state as when a
            ' sent status is found, and then shows the exception text.
            Conn.CloseConnection(SqlConn)
            txRCVNo.ReadOnly = True
            btRCV.Enabled = False
            MessageBox.Show(ex.Message)
        End Try
    End Sub
#End Region
#Region "EmptyField"
    ''' <summary>
    ''' Blanks the operator combo boxes and the detail and status text boxes. It leaves lsSAOMAN,
    ''' txRCVNo and btRCV as they are.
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
#End Region
#Region "DDL Keydown"
    ''' <summary>
    ''' Key codes below Keys.Space, such as Enter, Tab, Escape, Backspace, Shift and Control, pass
    ''' False to DropList. Every other key passes True, but only while the list is not already
    ''' dropped down, so repeated typing does not call DropList again.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            Else
                If Not .DroppedDown Then
                    DropList(cbo, True)
                End If
            End If
        End With
    End Function
#End Region
#Region "SetCursorDDL"
    ''' <summary>
    ''' Runs str_sql with strWhere appended and returns the "Show" column of the first row, or an
    ''' empty string when there are no rows. The query must therefore alias a column as Show. The
    ''' call replaces the shared sSQLrec and dt.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim result As String = ""

        Dim sqlStr1 As String = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sqlStr1, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)

        If dt.Rows.Count > 0 Then
            result = dt.Rows(0).Item("Show").ToString
        Else
        End If
        Conn.CloseConnection(SqlConn)
        Return result
    End Function
#End Region
#Region "Set_Dropdown"
    ''' <summary>
    ''' Binds the query's table to the combo box, with display_name as the visible text and
    ''' value_name as SelectedValue. The connection can be closed before binding because the DataSet
    ''' holds the rows in memory. Exceptions are swallowed, so on failure the combo keeps its
    ''' previous binding.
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
    ''' Writes the display_name column into the combo's Text for each row, so with several rows the
    ''' last one wins. With no rows the text is left unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt_ As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt_ = sSQLrec.Tables(table_name)
            For Each dr As DataRow In dt_.Rows
                cb_name.Text = dr(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Works like Set_Dropdown2 but also copies the value_name column of each row into txt_name.
    ''' When several rows match, the last row wins for both controls.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dt_ As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt_ = sSQLrec.Tables(table_name)
            For Each dr As DataRow In dt_.Rows
                cb_name.Text = dr(display_name).ToString
                txt_name.Text = dr(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' sCaseSelectVSL is set before the modal dialog opens so the dialog knows its caller. The
    ''' dialog is expected to leave the chosen seq_no in sSeq, and an empty sSeq means nothing was
    ''' chosen. sSeq is cleared at the end so that a later click does not reuse an old selection.
    ''' </summary>
    Private Sub btVessel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btVessel.Click
        sCaseSelectVSL = "SAOPER"
        frmSelectVessel.ShowDialog()
        If Not sSeq = "" Then
            Dim ds As New DataSet
            Dim dt As New DataTable
            Dim str_Sql As String
            ' sSeq goes into the SQL without quotes, so it must be a numeric seq_no.
            str_Sql = " Select * from vessel_edi Where seq_no = " & sSeq
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(str_Sql, "vessel_edi", SqlConn)
            dt = ds.Tables("vessel_edi")
            Conn.CloseConnection(SqlConn)
            For Each dr As Object In dt.Rows
                txCallsign.Text = dr("callsign").ToString
                txProcess.Text = dr("processing_indicator").ToString
                txShipCode.Text = dr("shipagent_code").ToString

                Dim ds7 As New DataSet
                Dim dt7 As New DataTable
                Dim str_Sql7 As String

                Dim str_Sql6 As String
                ' The ship agent name comes from shipagent by the vessel's shipagent_code. When
                ' nothing matches, txShipName keeps its earlier text.
                str_Sql7 = " Select * from shipagent where shipagent_code = '" & Replace(dr("shipagent_code").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds7 = Conn.SelectDataset(str_Sql7, "shipagent", SqlConn)
                dt7 = ds7.Tables("shipagent")
                For Each dr7 In dt7.Rows
                    txShipName.Text = dr7("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
                txShipId.Text = dr("shipagent_tax_id").ToString
                txShipBranch.Text = dr("shipagent_branch").ToString
                txUserId.Text = dr("user_id").ToString
                txVoy.Text = dr("voyage").ToString
                txPOD.Text = dr("port_of_discharge").ToString
                dtpArrival.Value = CDate(dr("arrival_date").ToString)
                txRCVNo.Text = dr("received_ctrn_no").ToString
                txBerthNo.Text = dr("berth_no").ToString
                Dim ds6_ As New DataSet
                Dim dt6_ As New DataTable
                Dim ds2 As New DataSet
                Dim dt2 As New DataTable

                ' Fills the company block from each profile row. If company_tax_no is empty, the
                ' company is found by the profile's shipagent_code and the tax number is taken
                ' from shipagent.company_tax_id. Otherwise the company is found by tax_id and the
                ' profile's own tax number is shown. When there are several rows, the last match
                ' wins.
                str_Sql6 = " Select * from profile "
                SqlConn = Conn.OpenConnection("")
                ds6_ = Conn.SelectDataset(str_Sql6, "profile", SqlConn)
                dt6_ = ds6_.Tables("profile")
                For Each dr2 In dt6_.Rows
                    If dr2("company_tax_no").ToString = "" Then
                        str_Sql7 = " Select * from shipagent where shipagent_code = '" & Replace(dr2("shipagent_code").ToString, "'", "''") & "'"
                        ' Both lookups reuse the SqlConn opened for the profile query, which is
                        ' closed only after the profile loop ends.
                        ds2 = Conn.SelectDataset(str_Sql7, "shipagent_code", SqlConn)
                        dt2 = ds2.Tables("shipagent_code")
                        For Each dr3 In dt2.Rows
                            txComName.Text = dr3("shipagent_name").ToString
                            txComTaxNo.Text = dr3("company_tax_id").ToString
                            txComBranch.Text = dr3("shipagent_branch").ToString
                        Next
                    Else
                        str_Sql7 = " Select * from shipagent where tax_id = '" & Replace(dr2("company_tax_no").ToString, "'", "''") & "'"
                        ds2 = Conn.SelectDataset(str_Sql7, "shipagent", SqlConn)
                        dt2 = ds2.Tables("shipagent")
                        For Each dr3 In dt2.Rows
                            txComName.Text = dr3("shipagent_name").ToString
                            txComTaxNo.Text = dr2("company_tax_no").ToString
                            txComBranch.Text = dr3("shipagent_branch").ToString
                        Next
                    End If
                Next
                Conn.CloseConnection(SqlConn)
            Next
            Conn.CloseConnection(SqlConn)
        End If
        sSeq = ""
    End Sub


    ''' <summary>
    ''' With empty text, this only binds every agent that has a tax_id, showing the name and using
    ''' the tax id as the value. Otherwise the current text is treated as a tax id: its name is
    ''' fetched first, then the list is rebound, and then the matching name is reselected.
    ''' "tbl_Port" is only the name of the DataSet table used for that lookup.
    ''' </summary>
    Private Sub cbOperator_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.DropDown
        Dim str_Sql As String = ""
        If cbOperator.Text = "" Then
            str_Sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Set_Dropdown(str_Sql, "shipagent", cbOperator, "Show", "tax_id")
        Else
            str_Sql = " Select shipagent_name as Show,tax_id  from shipagent where tax_id is not null  "
            Dim sqlStr2 As String = ""
            sqlStr2 = SetCursorDDL(str_Sql, "tbl_Port", " and tax_id = '" & Replace(cbOperator.Text, "'", "''") & "'")

            Set_Dropdown(str_Sql, "shipagent", cbOperator, "Show", "tax_id")

            Dim x As Integer
            ' When there are more than two items, the search starts after index 1 and wraps
            ' around; otherwise it starts from the top. Because the test is x > 0, a match at
            ' index 0 is never applied.
            x = cbOperator.FindStringExact(sqlStr2, If(cbOperator.Items.Count > 2, 1, -1))
            If x > 0 Then

                Me.cbOperator.SelectedIndex = x
            End If
        End If
    End Sub

    Private Sub cbOperator_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbOperator.KeyDown
        DDLshowlist(cbOperator, e)
    End Sub

    ''' <summary>
    ''' When a value is selected, the tax_id is re-read for it and written into cbOperator.Text
    ''' through Set_Dropdown2, so the box shows the tax id instead of the name. Clearing the text
    ''' also clears txOpname.
    ''' </summary>
    Private Sub cbOperator_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.LostFocus
        If cbOperator.Text <> "" Then
            If cbOperator.SelectedValue Is Nothing OrElse IsDBNull(cbOperator.SelectedValue) OrElse cbOperator.SelectedValue.ToString = Nothing Then
            Else
                Dim str_Sql As String = ""
                str_Sql = " Select tax_id from shipagent where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
                Set_Dropdown2(str_Sql, "shipagent", cbOperator, "tax_id")
            End If
        Else
            txOpname.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Copies the name, branch and code of the agent whose tax_id equals the selected value into
    ''' the text boxes; if several rows match, the last one wins. This event can also fire while
    ''' Set_Dropdown rebinds the list, and in that case empty text or a missing value skips the
    ''' lookup.
    ''' </summary>
    Private Sub cbOperator_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbOperator.SelectedValueChanged
        Dim str_Sql As String = ""
        Dim ds As New DataSet
        Dim dt As New DataTable
        If cbOperator.Text = "" Then
        Else
            If cbOperator.SelectedValue Is Nothing OrElse IsDBNull(cbOperator.SelectedValue) OrElse cbOperator.SelectedValue.ToString = Nothing Then


            Else
                str_Sql = " Select shipagent_code,shipagent_name ,shipagent_branch  from shipagent Where tax_id = '" & Replace(cbOperator.SelectedValue.ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(str_Sql, "Type", SqlConn)
                dt = ds.Tables("Type")
                For Each dr As Object In dt.Rows
                    txOpname.Text = dr("shipagent_name").ToString
                    txOpBranch.Text = dr("shipagent_branch").ToString
                    txAgent.Text = dr("shipagent_code").ToString
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End If


    End Sub


End Class
