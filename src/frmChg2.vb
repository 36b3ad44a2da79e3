' Lists header rows filtered by reference number, call sign, voyage and arrival date range, lets
' the user pick one to see its bill (bl_no) rows with their container numbers, and copies the
' checked bills and their container rows under the reference held in sReferenceNo. Load fixes
' sCaseSelect and the base query in sStr, and btList_Click extends that query with a WHERE clause.
' Clicking a listed row passes its reference number to SetGrid, which fills lsUpdate.
' Button1_Click reads the reference and bill number back from lsUpdate's columns 1 and 2. Handlers
' open SqlConn through Conn and close it when their queries finish.
Imports System.Data.SqlClient

Public Class frmChg2
    ''' <summary>
    ''' Shared database helper; handlers get SqlConn from it and hand it back through
    ''' CloseConnection.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim generat As New cls_generate
    ''' <summary>
    ''' sSQLrec, dt and dr are reused by the dropdown loaders, btList_Click and SetGrid, so each
    ''' call overwrites whatever the previous one left.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    ''' <summary>
    ''' AnyData and wItem hold the column values and list item being built for lsSelect or lsUpdate;
    ''' the array order decides which SubItems index later handlers read.
    ''' </summary>
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' sCaseSelect picks the source table family (VSED, SAOPER, MMAN, CLIS) and also names the
    ''' result table in btList_Click; sStr holds the matching base SELECT that the filters are
    ''' appended to.
    ''' </summary>
    Dim sCaseSelect As String = ""
    Dim sStr As String = ""
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function
    ''' <summary>
    ''' Runs str_sql, binds the resulting table to the combo box with the given display and value
    ''' columns, and widens the dropdown to 300 pixels; an exception is swallowed after closing the
    ''' connection, leaving the combo box bound as it was.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, _
                                    ByVal table_name As String, _
                                    ByVal cb_name As ComboBox, _
                                    ByVal display_name As String, _
                                    ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)

            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Sets the combo box text from display_name; since each row overwrites the text, the last row
    ''' returned wins and an empty result leaves the text unchanged. Errors are swallowed after the
    ''' connection is closed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, _
                              ByVal table_name As String, _
                              ByVal cb_name As ComboBox, _
                              ByVal display_name As String)

        Try
            Dim myRow As DataRow
            Dim MyTable As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            MyTable = sSQLrec.Tables(table_name)

            For Each myRow In MyTable.Rows
                cb_name.Text = myRow(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Copies each checked bill into the reference in sReferenceNo, then closes the form whether or
    ''' not anything was checked or copied.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If lsUpdate.CheckedItems.Count > 0 Then
            Dim i As Integer = 0
            For i = 0 To lsUpdate.Items.Count - 1
                Dim rFlage As Boolean
                If lsUpdate.Items(i).Checked = True Then
                    Dim sBLRef, sSqlchk, sSQL, sBLNo, sCont, sRefno As String
                    Dim ichk, iSeq As Integer
                    sBLRef = ""
                    sSqlchk = ""
                    rFlage = False
                    sRefno = ""
                    sBLNo = ""
                    iSeq = 0
                    sSQL = ""
                    ichk = 0
                    ' Column 1 holds the reference number and column 2 the bill number, as placed
                    ' by SetGrid.
                    sRefno = lsUpdate.Items.Item(i).SubItems(1).Text
                    sBLNo = lsUpdate.Items.Item(i).SubItems(2).Text

                    SqlConn = Conn.OpenConnection("")

                    ' A positive result means the bill already exists under sReferenceNo, so it is
                    ' skipped rather than copied a second time.
                    ichk = Conn.SelectData("Select * From hman_bl_edi Where reference_no = '" & SqlText(sReferenceNo) & "' and bl_no = '" & SqlText(sBLNo) & "' ", "cnt", SqlConn)
                    If ichk > 0 Then
                        Conn.CloseConnection(SqlConn)
                    Else
                        ' The next sequence is the highest existing seq_no plus one; MAX over no
                        ' rows gives NULL, whose empty text makes CInt throw, so the Catch falls
                        ' back to 1. Example: a max of 7 gives 8.
                        sSqlchk = "Select max(seq_no) as maxs From hman_bl_edi Where reference_no = '" & SqlText(sReferenceNo) & "' "
                        Dim Data As New DataSet
                        Dim ds As New DataTable
                        Data = Conn.SelectDataset(sSqlchk, "max", SqlConn)
                        ds = Data.Tables("max")
                        If ds.Rows.Count > 0 Then
                            For Each myrow In ds.Rows
                                Try
                                    iSeq = CInt(myrow("maxs").ToString) + 1
                                Catch ex As Exception
                                    iSeq = 1
                                End Try
                            Next
                        Else
                            iSeq = 1
                        End If
                        ' Copies the source row (sRefno, sBLNo) into sReferenceNo with seq_no and
                        ' priority_no both set to iSeq; the source port_of_discharge goes into
                        ' pol, port_of_discharge becomes empty, and the status flags are reset
                        ' with active_status 'Y' and the others 'N'.
                        sBLRef = "Insert INTO hman_bl_edi(seq_no, priority_no, reference_no, bl_no, callsign, voyage, arrival_date, "
                        sBLRef += "gwt, wt_unit, measurement, measurement_unit, no_of_pkg, pkg_unit, UCR, "
                        sBLRef += "port_of_discharge, shed_no, pol, delivery_place, cargo_type, imo_class, un_number, cargo_movment,"
                        sBLRef += "goods_desc, marks_no, shipping_code, consignee_code, notify_code, applicant_code,shipper_detail, cnee_detail, notify_detail, applicant_detail,shipper_all_desc, consignee_all_desc, notify_all_desc, applicant_all_desc, "
                        sBLRef += "last_user, last_update, last_entry, label_status, active_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b,shipper_country,cnee_country,notify_country,container_opt_branch) "
                        sBLRef += " Select " & iSeq.ToString & ", " & iSeq.ToString & ", '" & SqlText(sReferenceNo) & "', bl_no, callsign, voyage, arrival_date,  "
                        sBLRef += "gwt, wt_unit, measurement, measurement_unit, no_of_pkg, pkg_unit, UCR, "
                        sBLRef += "'', shed_no, port_of_discharge, delivery_place, cargo_type, imo_class, un_number, cargo_movment,"
                        sBLRef += "goods_desc, marks_no, shipping_code, consignee_code, notify_code, applicant_code,shipper_detail, cnee_detail, notify_detail, applicant_detail,shipper_all_desc, consignee_all_desc, notify_all_desc, applicant_all_desc, "
                        sBLRef += "'" & SqlText(sLoginUser) & "',getdate(),'N','N','Y','N','N','N','N',shipper_country,cnee_country,notify_country,container_opt_branch "
                        sBLRef += "from hman_bl_edi Where reference_no = '" & SqlText(sRefno) & "' and bl_no = '" & SqlText(sBLNo) & "' "
                        rFlage = Conn.Update_Insert_Delete_Data(sBLRef, SqlConn)

                        sCont = ""
                        ' Container rows are copied only when the bill insert reports success;
                        ' their seq_no and priority_no are taken from the source container rows as
                        ' they are.
                        If rFlage = True Then
                            sCont = "Insert INTO hman_cont_det( reference_no,shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                            sCont += "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, last_user, last_update, last_entry, active_status) "
                            sCont += " Select '" & SqlText(sReferenceNo) & "',shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, "
                            sCont += "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, '" & SqlText(sLoginUser) & "',getdate(),last_entry,'Y' "
                            sCont += "from hman_cont_det Where reference_no = '" & SqlText(sRefno) & "' and bl_no = '" & SqlText(sBLNo) & "' "
                            rFlage = Conn.Update_Insert_Delete_Data(sCont, SqlConn)
                        End If

                        Conn.CloseConnection(SqlConn)
                    End If

                End If
            Next
        End If

        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds a WHERE clause from the filled-in filters, appends it to sStr and lists the matching
    ''' header rows in lsSelect.
    ''' </summary>
    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim sWhere As String = ""
        Dim sSql, sSeq, sRefno, svoyage, sVesle, sArrDate, sProcessIndicator, sAgent, sPortOfDischarge As String
        sSql = ""
        sSeq = ""
        sRefno = ""
        svoyage = ""
        sVesle = ""
        sArrDate = ""
        sProcessIndicator = ""
        sAgent = ""
        sPortOfDischarge = ""
        ' For VSED the base query already has a WHERE join, so every filter starts with and;
        ' otherwise the first filter opens the WHERE. Example with reference R1 and voyage V2:
        ' Where reference_no = 'R1' and voyage = 'V2' and (arrival_date ...) and
        ' processing_indicator = '23'.
        If cbRefno.Text <> "" Then
            If sCaseSelect = "VSED" Then
                sWhere += " and cusrep_edi.reference_no = '" & SqlText(cbRefno.Text) & "'"
            Else
                If sWhere = "" Then
                    sWhere += " Where reference_no = '" & SqlText(cbRefno.Text) & "'"
                Else
                    sWhere += " and reference_no = '" & SqlText(cbRefno.Text) & "'"
                End If
            End If
        End If
        If cbCallsign.Text <> "" Then
            If sCaseSelect = "VSED" Then
                ' Uses SelectedValue, the bare call sign, not the shown text; with nothing
                ' selected Convert.ToString of Nothing gives an empty string, so the filter
                ' becomes Callsign = ''.
                sWhere += " and cusrep_edi.Callsign = '" & SqlText(Convert.ToString(cbCallsign.SelectedValue)) & "'"
            Else
                If sWhere = "" Then
                    sWhere += " Where Callsign = '" & SqlText(Convert.ToString(cbCallsign.SelectedValue)) & "'"
                Else
                    sWhere += " and Callsign = '" & SqlText(Convert.ToString(cbCallsign.SelectedValue)) & "'"
                End If
            End If
        End If
        If txVoy.Text <> "" Then
            If sCaseSelect = "VSED" Then
                sWhere += " and cusrep_det_edi.voyage = '" & SqlText(txVoy.Text) & "'"
            Else
                If sWhere = "" Then
                    sWhere = " Where voyage = '" & SqlText(txVoy.Text) & "'"
                Else
                    sWhere += " and voyage = '" & SqlText(txVoy.Text) & "'"
                End If
            End If
        End If
        ' The date range is always applied, from midnight of dtpArrival to 23:59:59 of dtpTo,
        ' formatted with the invariant culture so the digits do not depend on the user's locale.
        If sCaseSelect = "VSED" Then
            sWhere += " and (cusrep_det_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and cusrep_det_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"

        Else
            If sWhere = "" Then
                sWhere = " Where (arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"

            Else
                sWhere += " and (arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"

            End If
        End If
        ' Only indicator 23 rows are selected, so every listed row is shown as Import by the
        ' mapping below.
        If sWhere = "" Then
            sWhere = " Where processing_indicator = '23'"
        Else
            sWhere += " and processing_indicator = '23'"
        End If

        sSql = sStr & sWhere
        SqlConn = Conn.OpenConnection("")
        ' Finally closes the connection even when a query or a row conversion throws.
        Try
        sSQLrec = Conn.SelectDataset(sSql, sCaseSelect, SqlConn)
        dt = sSQLrec.Tables(sCaseSelect)
        lsSelect.Items.Clear()
        For Each dr In dt.Rows
            sSeq = dr("seq_no").ToString
            sRefno = dr("reference_no").ToString
            svoyage = dr("voyage").ToString
            Dim Data As New DataSet
            Dim ds As New DataTable
            Dim sSqlc As String
            ' The vessel name comes from the callsign table; the last matching row wins and no
            ' match leaves it empty.
            sSqlc = " Select * from callsign where callsign = '" & SqlText(dr("callsign").ToString) & "'"
            Data = Conn.SelectDataset(sSqlc, "Callsign", SqlConn)
            ds = Data.Tables("Callsign")
            sVesle = ""
            For Each myrow In ds.Rows
                sVesle = myrow("vessel").ToString
            Next
            ' CDate parses the stored value's text with the current culture, which is then shown
            ' as day/month/year with a 24-hour time.
            sArrDate = CDate(dr("arrival_date").ToString).ToString("dd/MM/yyyy HH:mm:ss")
            sProcessIndicator = dr("processing_indicator").ToString
            If sProcessIndicator = "22" Then
                sProcessIndicator = "Export"
            ElseIf sProcessIndicator = "23" Then
                sProcessIndicator = "Import"
            ElseIf sProcessIndicator = "24" Then
                sProcessIndicator = "Transit"
            ElseIf sProcessIndicator = "28" Then
                sProcessIndicator = "Transhiment"
            End If
            ' sPortOfDischarge carries port_of_discharge for the POD column.
            sPortOfDischarge = dr("port_of_discharge").ToString
            ' The tax id column differs by source: the MMAN query selects company_tax_no, the
            ' others shipagent_tax_id.
            If sCaseSelect = "MMAN" Then
                sAgent = dr("company_tax_no").ToString
            Else
                sAgent = dr("shipagent_tax_id").ToString
            End If
            Dim sSqly As String
            ' If a ship agent matches company_tax_no its name replaces the tax id; otherwise the
            ' tax id stays in the agent column.
            sSqly = " Select * from shipagent where tax_id = '" & SqlText(dr("company_tax_no").ToString) & "'"
            Data = Conn.SelectDataset(sSqly, "shipagent", SqlConn)
            ds = Data.Tables("shipagent")
            For Each myrow In ds.Rows
                sAgent = myrow("shipagent_name").ToString
            Next
            ' Column order matters: lsSelect_Click reads the reference number from index 1.
            AnyData = New String() {sSeq, sRefno, svoyage, sVesle, sProcessIndicator, sArrDate, sPortOfDischarge, sAgent}
            wItem = New ListViewItem(AnyData)
            lsSelect.Items.Add(wItem)
        Next
        Finally
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' Resets both lists and fixes sCaseSelect to MMAN, so the hman_edi query is chosen and the
    ''' other branches do not run here.
    ''' </summary>
    Private Sub frmChg1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()
        cbRefno.SelectedValue = ""

        sCaseSelect = "MMAN"
        If sCaseSelect = "VSED" Then
            sStr = "Select cusrep_edi.seq_no,cusrep_edi.reference_no,cusrep_det_edi.voyage, cusrep_edi.callsign, cusrep_det_edi.arrival_date, cusrep_edi.processing_indicator, cusrep_det_edi.port_of_discharge, cusrep_edi.shipagent_tax_id From cusrep_edi,cusrep_det_edi Where cusrep_edi.reference_no = cusrep_det_edi.reference_no "
        ElseIf sCaseSelect = "SAOPER" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_tax_id From mman_edi "
        ElseIf sCaseSelect = "MMAN" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, company_tax_no From hman_edi "
        ElseIf sCaseSelect = "CLIS" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_tax_id From baplie_edi "
        End If
    End Sub
    ''' <summary>
    ''' Loads the reference numbers of the current source table in order; if sCaseSelect matched no
    ''' branch, sSql stays empty and Set_Dropdown swallows the failed query.
    ''' </summary>
    Private Sub cbRefno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefno.DropDown
        Dim sSql As String = ""
        If sCaseSelect = "VSED" Then
            sSql = "Select reference_no From cusrep_edi order by reference_no"
        ElseIf sCaseSelect = "SAOPER" Then
            sSql = "Select reference_no From mman_edi order by reference_no"
        ElseIf sCaseSelect = "MMAN" Then
            sSql = "Select reference_no From hman_edi order by reference_no"
        ElseIf sCaseSelect = "CLIS" Then
            sSql = "Select reference_no From baplie_edi order by reference_no"
        End If
        Set_Dropdown(sSql, "reference_no", cbRefno, "reference_no", "reference_no")
    End Sub
    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim sSql As String = ""
        ' Shows call sign and vessel joined by ' | ' while keeping the bare call sign as the
        ' value.
        sSql = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(sSql, "tblPort", cbCallsign, "Show", "callsign")
    End Sub
    ''' <summary>
    ''' Splits the shown text at the bar and rebinds the combo box to just that call sign, so
    ''' SelectedValue holds it for btList_Click. Ary(0) keeps the space before the bar, which SQL
    ''' Server ignores in string equality; an unknown call sign leaves an empty list.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim sSql As String = ""
        Dim Ary() As String
        Ary = Split(cbCallsign.Text, "|")
        sSql = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(Ary(0)) & "'"
        Set_Dropdown(sSql, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    ''' <summary>
    ''' Same rebinding as cbCallsign_Leave, so leaving the combo box runs the lookup twice.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim sSql As String = ""
        Dim Ary() As String
        Ary = Split(cbCallsign.Text, "|")
        sSql = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(Ary(0)) & "'"
        Set_Dropdown(sSql, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    ''' <summary>
    ''' Shows the bills of the clicked header row, taking its reference number from column 1.
    ''' </summary>
    Private Sub lsSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsSelect.Click
        Dim sRefno As String
        If lsSelect.SelectedItems.Count > 0 Then
            sRefno = lsSelect.SelectedItems.Item(0).SubItems(1).Text
            SetGrid(sRefno)
        End If
    End Sub
    ''' <summary>
    ''' Fills lsUpdate with the bill rows of ReferenceNo whose cargo_movment is 3, 7 or L and whose
    ''' label_status is A, each with its container numbers.
    ''' </summary>
    Private Sub SetGrid(ByVal ReferenceNo As String)
        Dim sSql, sCneeCountry, sContNo, sBLno, sPol, sConsignee As String
        sSql = ""
        ' CAST orders seq_no numerically, so 10 follows 9 rather than 1.
        sSql = "Select * from hman_bl_edi where reference_no = '" & SqlText(ReferenceNo) & "' and cargo_movment in ('3','7','L') and label_status = 'A' order by CAST(seq_no AS int)"
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sSql, "t", SqlConn)
        dt = sSQLrec.Tables("t")
        lsUpdate.Items.Clear()
        For Each dr In dt.Rows
            sBLno = ""
            sPol = ""
            sConsignee = ""
            sCneeCountry = ""
            sContNo = ""
            sBLno = dr("bl_no").ToString
            sPol = dr("pol").ToString
            sConsignee = dr("cnee_detail").ToString
            sCneeCountry = dr("cnee_country").ToString
            Dim Data As New DataSet
            Dim ds As New DataTable
            Dim sSqlc As String = ""
            sSqlc = "Select * from hman_cont_det where reference_no = '" & SqlText(ReferenceNo) & "' and bl_no = '" & SqlText(sBLno) & "'"
            Data = Conn.SelectDataset(sSqlc, "Callsign", SqlConn)
            ds = Data.Tables("Callsign")
            ' Joins container numbers with commas, e.g. C1 then C2 gives C1,C2; a bill with no
            ' containers gets an empty column.
            For Each myrow In ds.Rows
                If sContNo = "" Then
                    sContNo = myrow("container_no").ToString
                Else
                    sContNo += "," & myrow("container_no").ToString
                End If
            Next
            ' The first column is left blank; Button1_Click reads the reference from index 1 and
            ' the bill number from index 2.
            AnyData = New String() {"", ReferenceNo, sBLno, sPol, sConsignee, sCneeCountry, sContNo}
            wItem = New ListViewItem(AnyData)
            lsUpdate.Items.Add(wItem)
        Next
        Conn.CloseConnection(SqlConn)
    End Sub
    ''' <summary>
    ''' Checks every row so Button1_Click copies them all.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        Dim i As Integer
        For i = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items.Item(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Clears both lists and the reference text; call sign, voyage and dates keep their values.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()
        cbRefno.Text = ""
    End Sub

    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        Dim i As Integer
        For i = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items.Item(i).Checked = False
        Next
    End Sub
End Class
