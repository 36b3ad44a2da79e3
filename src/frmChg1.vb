''' <summary>
''' Lets the user find shipping references that have container rows with action '6' or '7', pick
''' one, tick some of its containers, and copy those container rows into the reference held in
''' sReferenceNo. The load handler fixes the mode in sCaseSelect and builds the base SELECT in sStr.
''' btList_Click appends filters to sStr and fills lsSelect, and clicking a row there calls SetGrid,
''' which fills lsUpdate with that reference's containers. Button1_Click_1 walks the ticked lsUpdate
''' rows, skips containers already under sReferenceNo, and inserts copies into baplie_bl_edi and
''' baplie_rack_det. The shared SqlConn is opened and closed inside each handler.
''' </summary>
Public Class frmChg1
    Dim Conn As New Cls_connection(StrConn)
    Dim generat As New cls_generate

    ''' <summary>
    ''' Shared result holder that every query helper here overwrites, so its tables are only valid
    ''' until the next database call.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow

    Dim AnyData() As String
    Dim wItem As ListViewItem

    ''' <summary>
    ''' Mode key set in the load handler; it picks which tables the base query and the reference
    ''' dropdown use, and btList_Click also uses it as the result table name.
    ''' </summary>
    Dim sCaseSelect As String = ""
    ''' <summary>
    ''' Base SELECT that btList_Click extends with " and ..." conditions, so each variant must
    ''' already end inside a WHERE clause; the CLIS text ends with its join condition for this
    ''' reason.
    ''' </summary>
    Dim sStr As String = ""
    ''' <summary>
    ''' Binds the combo box to the named table of the query result and sets its display and value
    ''' columns; any error is swallowed after closing the connection, leaving the combo as it was.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            cb_name.DataSource = sSQLrec.Tables(table_name)
            cb_name.DisplayMember = display_name
            cb_name.ValueMember = value_name
            cb_name.DropDownWidth = 300

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function

    ''' <summary>
    ''' Sets the combo's text from the display column of each returned row in turn, so the last row
    ''' wins; an empty result leaves the text unchanged and errors are swallowed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)

            Dim r As DataRow
            For Each r In dt.Rows
                cb_name.Text = r(display_name).ToString()
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function

    ''' <summary>
    ''' Copies each ticked container from its source reference into sReferenceNo, first the
    ''' baplie_bl_edi row, then its rack rows, and finally closes the form whether or not anything
    ''' was ticked.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If lsUpdate.CheckedItems.Count > 0 Then
            Dim i As Integer
            Dim ichk As Integer
            Dim nQuery, sContNo, Qstr As String
            Dim flag As Boolean
            Dim Qstr2 As String
            Dim n As Integer
            Dim ref As String
            Dim Ds As DataSet
            Dim Dt As DataTable

            ' Every item is scanned and only ticked ones are handled, so each container gets its
            ' own connection open and close.
            For i = 0 To lsUpdate.Items.Count - 1

                If lsUpdate.Items.Item(i).Checked Then

                    Qstr = ""
                    Qstr2 = ""
                    flag = False
                    sContNo = ""
                    n = 0
                    ref = ""
                    SqlConn = Conn.OpenConnection("")

                    ichk = 0

                    ' Column 1 holds the source reference and column 2 the container number, as
                    ' laid out by SetGrid.
                    ref = lsUpdate.Items(i).SubItems(1).Text
                    sContNo = lsUpdate.Items(i).SubItems(2).Text

                    ' Duplicate guard: a positive result means the container already exists under
                    ' the target reference, so it is skipped and nothing is inserted.
                    ichk = Conn.SelectData("Select * From baplie_bl_edi Where reference_no = '" & Replace(sReferenceNo, "'", "''") & "' and container_no = '" & Replace(sContNo, "'", "''") & "' ", "cnt", SqlConn)

                    If ichk > 0 Then
                        Conn.CloseConnection(SqlConn)
                    Else

                        ' New sequence number is the target's current maximum plus one, for
                        ' example a maximum of 12 gives 13. With no rows yet the maximum comes
                        ' back as null, its empty text makes CInt throw, and the catch sets 1.
                        ' Because each insert raises the maximum, later ticked containers get 14,
                        ' 15 and so on.
                        nQuery = "Select max(seq_no) as maxs From baplie_bl_edi Where reference_no = '" & Replace(sReferenceNo, "'", "''") & "' "
                        Ds = New DataSet
                        Dt = New DataTable
                        Ds = Conn.SelectDataset(nQuery, "max", SqlConn)
                        Dt = Ds.Tables("max")
                        If Dt.Rows.Count > 0 Then
                            For Each r In Dt.Rows
                                Try
                                    n = CInt(r("maxs").ToString()) + 1
                                Catch ex As Exception
                                    n = 1
                                End Try
                            Next
                        Else
                            n = 1
                        End If

                        ' Insert-select that copies the source row into the target reference.
                        ' seq_no and priority_no both take n, pol takes the source pod, and pod,
                        ' stowage_position and the second vessel callsign and voyage are blanked.
                        ' label_status and the four regional label flags are reset to 'N', and the
                        ' user and time are stamped.
                        Qstr = "Insert INTO baplie_bl_edi(seq_no, priority_no, reference_no, voyage, callsign, arrival_date,  bl_no, container_no, container_opt_tax_id, conrtainer_opt_branch,pol,original_pol, pod, delivery_place,"
                        Qstr = Qstr & "shed_number, transit_pod, final_port, stowage_position, second_vessel_callsign, second_voyage_no, container_sizetype, container_action, status, container_type,"
                        Qstr = Qstr & "container_material, reefer_temperature, msg_status, overheight, overlength_fore, overlength_after, overwidth_right, overwidth_left, seal_no, un_number, imo_class, commodity_name, "
                        Qstr = Qstr & "gwt, wt_unit, freetext_remark, last_user, last_update, last_entry, label_status, active_status,container_length,container_height,container_weight,container_size, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b,container_status_seq,cnee_name) "
                        Qstr = Qstr & "Select " & n.ToString() & "," & n.ToString() & ",'" & Replace(sReferenceNo, "'", "''") & "',voyage, callsign, arrival_date,  bl_no, container_no, container_opt_tax_id, conrtainer_opt_branch,pod,original_pol, '', delivery_place,"
                        Qstr = Qstr & "shed_number, transit_pod, final_port,'', '', '', container_sizetype, container_action, status, container_type,"
                        Qstr = Qstr & "container_material, reefer_temperature, msg_status, overheight, overlength_fore, overlength_after, overwidth_right, overwidth_left, seal_no, un_number, imo_class, commodity_name, "
                        Qstr = Qstr & "gwt, wt_unit, freetext_remark, '" & Replace(sLoginUser, "'", "''") & "', getdate(), last_entry, 'N', active_status,container_length,container_height,container_weight,container_size, 'N', 'N', 'N','N',container_status_seq,cnee_name "
                        Qstr = Qstr & " From baplie_bl_edi Where reference_no = '" & Replace(ref, "'", "''") & "' and container_no = '" & Replace(sContNo, "'", "''") & "' "

                        ' The rack rows are copied only when this insert reports success; the
                        ' connection is closed here and reopened for the second insert.
                        flag = Conn.Update_Insert_Delete_Data(Qstr, SqlConn)
                        Conn.CloseConnection(SqlConn)
                        If flag = True Then
                            ' Rack rows keep their source seq_no and are only re-keyed to the
                            ' target reference, so they are not renumbered to n.
                            Qstr2 = "Insert INTO baplie_rack_det(reference_no,seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry) "
                            Qstr2 = Qstr2 & " Select '" & Replace(sReferenceNo, "'", "''") & "',seq_no,bl_no,container_no, rack_no, rack_description, container_wt, last_entry "
                            Qstr2 = Qstr2 & " From baplie_rack_det Where reference_no = '" & Replace(ref, "'", "''") & "' and container_no = '" & Replace(sContNo, "'", "''") & "' "

                            SqlConn = Conn.OpenConnection("")
                            flag = Conn.Update_Insert_Delete_Data(Qstr2, SqlConn)
                            Conn.CloseConnection(SqlConn)
                        End If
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
    ''' Builds the filter from the reference, the callsign and the voyage, always adds a date range
    ''' and the container-action condition, then lists the matching headers in lsSelect.
    ''' </summary>
    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim sWhere As String = ""
        Dim sQStr As String = ""
        ' Which table's reference_no is filtered depends on the mode; both branches of the inner
        ' check append the same text.
        If cbRefno.Text <> "" Then
            If sCaseSelect = "VSED" Then
                sWhere = sWhere & " and cusrep_edi.reference_no = '" & Replace(cbRefno.Text, "'", "''") & "'"
            Else
                If sWhere = "" Then
                    sWhere = sWhere & " and baplie_edi.reference_no = '" & Replace(cbRefno.Text, "'", "''") & "'"
                Else
                    sWhere = sWhere & " and baplie_edi.reference_no = '" & Replace(cbRefno.Text, "'", "''") & "'"
                End If
            End If
        End If

        ' Matches on the combo's SelectedValue, not its text, so the callsign code is compared
        ' even when the visible text is "callsign | vessel".
        If cbCallsign.Text <> "" Then
            If sWhere = "" Then
                sWhere = sWhere & " and baplie_bl_edi.second_vessel_callsign = '" & Replace(Convert.ToString(cbCallsign.SelectedValue), "'", "''") & "'"
            Else
                sWhere = sWhere & " and baplie_bl_edi.second_vessel_callsign = '" & Replace(Convert.ToString(cbCallsign.SelectedValue), "'", "''") & "'"

            End If
        End If
        If txVoy.Text <> "" Then
            If sWhere = "" Then
                sWhere = " and baplie_bl_edi.second_voyage_no = '" & Replace(txVoy.Text, "'", "''") & "'"
            Else
                sWhere = sWhere & " and baplie_bl_edi.second_voyage_no = '" & Replace(txVoy.Text, "'", "''") & "'"
            End If
        End If

        ' Covers whole days: the start picker is formatted with time 00:00:00 and the end picker
        ' with 23:59:59, both in yyyy-MM-dd with invariant culture, so the compared strings do not
        ' depend on the machine's regional settings.
        If sCaseSelect = "VSED" Then
            sWhere = sWhere & " and (cusrep_det_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and cusrep_det_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
        Else
            If sWhere = "" Then
                sWhere = " and (baplie_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and baplie_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"

            Else
                sWhere = sWhere & " and (baplie_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and baplie_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
            End If
        End If

        ' Only container actions '6' and '7' are listed; SetGrid applies the same condition.
        If sWhere = "" Then
            sWhere = " and baplie_bl_edi.container_action in ('6','7') "

        Else
            sWhere = sWhere & " and baplie_bl_edi.container_action in ('6','7') "

        End If

        sQStr = sStr & sWhere

        SqlConn = Conn.OpenConnection("")
        ' The result table is named after the mode string, so the same key is used to read it
        ' back.
        sSQLrec = Conn.SelectDataset(sQStr, sCaseSelect, SqlConn)
        dt = sSQLrec.Tables(sCaseSelect)

        Dim no As String = ""
        Dim ref As String = ""
        Dim voyage As String = ""
        Dim vessel As String = ""
        Dim pIndicator As String = ""
        Dim arr_date As String = ""
        Dim pod As String = ""
        Dim Agent As String = ""
        lsSelect.Items.Clear()

        ' For each header row, the vessel name and agent name are looked up with extra queries on
        ' the still-open connection before the row is added to the list.
        For Each dr In dt.Rows
            no = dr("seq_no").ToString()
            ref = dr("reference_no").ToString()
            voyage = dr("voyage").ToString()

            Dim Ds As DataSet
            Dim Dt As DataTable
            Dim S As String
            Dim S2 As String
            Ds = New DataSet
            Dt = New DataTable
            S = " Select * from callsign where callsign = '" & Replace(dr("callsign").ToString(), "'", "''") & "'"
            Ds = Conn.SelectDataset(S, "Callsign", SqlConn)
            Dt = Ds.Tables("Callsign")
            vessel = ""

            ' If the callsign has several rows the last one wins; if it has none, the vessel stays
            ' blank.
            For Each r In Dt.Rows
                vessel = r("vessel").ToString()
            Next

            ' The stored date is turned to text, parsed back with the current culture, and shown
            ' as dd/MM/yyyy HH:mm:ss; text that cannot be parsed throws here.
            arr_date = CType(dr("arrival_date").ToString(), Date).ToString("dd/MM/yyyy HH:mm:ss")

            ' Codes 22, 23, 24 and 28 are shown as words; any other code is shown as it is.
            pIndicator = dr("processing_indicator").ToString()
            If pIndicator = "22" Then
                pIndicator = "Export"
            ElseIf pIndicator = "23" Then
                pIndicator = "Import"
            ElseIf pIndicator = "24" Then
                pIndicator = "Transit"
            ElseIf pIndicator = "28" Then
                pIndicator = "Transhiment"
            End If

            pod = dr("port_of_discharge").ToString()

            ' The agent starts as a tax id and is replaced by the matching shipagent_name when one
            ' is found. The lookup always uses shipagent_tax_id, so if no name is found the tax id
            ' stays.
            If sCaseSelect = "MMAN" Then
                Agent = dr("company_tax_no").ToString()
            Else
                Agent = dr("shipagent_tax_id").ToString()
            End If
            S2 = " Select * from shipagent where tax_id = '" & Replace(dr("shipagent_tax_id").ToString(), "'", "''") & "'"
            Ds = Conn.SelectDataset(S2, "shipagent", SqlConn)
            Dt = Ds.Tables("shipagent")

            For Each r In Dt.Rows
                Agent = r("shipagent_name").ToString()
            Next

            ' Eight columns; column 1, the reference number, is what lsSelect_Click reads.
            AnyData = New String(7) {no, ref, voyage, vessel, pIndicator, arr_date, pod, Agent}

            wItem = New ListViewItem(AnyData)
            lsSelect.Items.Add(wItem)
        Next
        Conn.CloseConnection(SqlConn)

    End Sub

    ''' <summary>
    ''' Preloads the callsign combo with only sCallsignEx and the voyage box with sVoyEx, then fixes
    ''' the mode and builds the matching base query.
    ''' </summary>
    Private Sub frmChg1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()
        cbRefno.SelectedValue = ""

        Dim S As String = ""
        S = " Select callsign as Show,callsign  from callsign Where callsign = '" & Replace(sCallsignEx, "'", "''") & "'"
        Set_Dropdown(S, "callsign", cbCallsign, "callsign", "callsign")
        txVoy.Text = sVoyEx

        sCaseSelect = "CLIS"

        If sCaseSelect = "VSED" Then
            sStr = "Select cusrep_edi.seq_no,cusrep_edi.reference_no,cusrep_det_edi.voyage, cusrep_edi.callsign, cusrep_det_edi.arrival_date, cusrep_edi.processing_indicator, cusrep_det_edi.port_of_discharge, cusrep_edi.shipagent_tax_id From cusrep_edi,cusrep_det_edi Where cusrep_edi.reference_no = cusrep_det_edi.reference_no "
        ElseIf sCaseSelect = "SAOPER" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_tax_id From mman_edi "
        ElseIf sCaseSelect = "MMAN" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, company_tax_no From hman_edi "
        ElseIf sCaseSelect = "CLIS" Then
            sStr = "Select distinct baplie_edi.seq_no,baplie_edi.reference_no,baplie_edi.voyage, baplie_edi.callsign, baplie_edi.arrival_date, baplie_edi.processing_indicator, baplie_edi.port_of_discharge, baplie_edi.shipagent_tax_id From baplie_edi,baplie_bl_edi Where baplie_edi.reference_no = baplie_bl_edi.reference_no"
        End If
    End Sub

    ''' <summary>
    ''' Rebinds the reference list from the mode's header table each time the list opens, so it
    ''' reflects current data.
    ''' </summary>
    Private Sub cbRefno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefno.DropDown
        Dim S As String = ""

        If sCaseSelect = "VSED" Then
            S = "Select reference_no From cusrep_edi order by reference_no"
        ElseIf sCaseSelect = "SAOPER" Then
            S = "Select reference_no From mman_edi order by reference_no"
        ElseIf sCaseSelect = "MMAN" Then
            S = "Select reference_no From hman_edi order by reference_no"
        ElseIf sCaseSelect = "CLIS" Then
            S = "Select reference_no From baplie_edi order by reference_no"
        End If

        Set_Dropdown(S, "reference_no", cbRefno, "reference_no", "reference_no")
    End Sub

    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim S As String = ""
        ' Dropdown shows "callsign | vessel" while the value stays the bare callsign.
        S = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(S, "tblPort", cbCallsign, "Show", "callsign")
    End Sub

    ''' <summary>
    ''' Takes the text before "|" and rebinds the combo to that single callsign, so SelectedValue,
    ''' used by btList_Click, holds the code after the user picks or types.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim S As String = ""

        Dim Ary As String()
        Ary = Split(cbCallsign.Text, "|")
        S = " Select callsign as Show,callsign  from callsign Where callsign = '" & Replace(Ary(0), "'", "''") & "'"

        Set_Dropdown(S, "callsign", cbCallsign, "callsign", "callsign")

    End Sub

    ''' <summary>
    ''' Runs the same rebinding as the Leave handler, so leaving the combo performs the lookup
    ''' twice.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim S As String = ""

        Dim Ary As String()
        Ary = Split(cbCallsign.Text, "|")
        S = " Select callsign as Show,callsign  from callsign Where callsign = '" & Replace(Ary(0), "'", "''") & "'"
        Set_Dropdown(S, "callsign", cbCallsign, "callsign", "callsign")

    End Sub

    Private Sub lsSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsSelect.Click
        If lsSelect.SelectedItems.Count > 0 Then
            ' Column 1 of lsSelect holds the reference number.
            Dim ReferenceNo As String = lsSelect.SelectedItems(0).SubItems(1).Text

            SetGrid(ReferenceNo)

        End If
    End Sub

    ''' <summary>
    ''' Lists the reference's containers with action '6' or '7' and label_status 'A'. The CAST sorts
    ''' seq_no numerically, so 2 comes before 10.
    ''' </summary>
    Private Sub SetGrid(ByVal ReferenceNo As String)
        Dim str_sql, sContNo, pol, shed_no, fport, sizetype As String

        str_sql = ""
        str_sql = "Select * from baplie_bl_edi where reference_no = '" & Replace(ReferenceNo, "'", "''") & "' and baplie_bl_edi.container_action in ('6','7') and label_status = 'A' order by CAST(seq_no AS int)"
        SqlConn = Conn.OpenConnection("")

        sSQLrec = Conn.SelectDataset(str_sql, "t", SqlConn)
        dt = sSQLrec.Tables("t")
        Conn.CloseConnection(SqlConn)

        sContNo = ""
        pol = ""
        shed_no = ""
        fport = ""
        sizetype = ""

        Dim sCallsign As String = ""
        Dim sVoyage As String = ""

        lsUpdate.Items.Clear()
        For Each dr In dt.Rows
            sContNo = dr("container_no").ToString()
            pol = dr("pol").ToString()
            shed_no = dr("shed_number").ToString()
            fport = dr("final_port").ToString()
            sizetype = dr("container_sizetype").ToString()
            sCallsign = dr("second_vessel_callsign").ToString()
            sVoyage = dr("second_voyage_no").ToString()

            ' Column 0 is left empty for the check box; columns 1 and 2 carry the reference and
            ' container number that Button1_Click_1 reads.
            AnyData = New String(6) {"", ReferenceNo, sContNo, pol, shed_no, fport, sizetype}
            wItem = New ListViewItem(AnyData)
            lsUpdate.Items.Add(wItem)

        Next

    End Sub

    ''' <summary>
    ''' Clears both lists and the reference text; the other filters keep their values.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()
        cbRefno.Text = ""
    End Sub

    ''' <summary>
    ''' Ticks every container row, so the copy button handles them all.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        For r = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(r).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unticks every row, so the copy button copies nothing and only closes the form.
    ''' </summary>
    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        For r = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(r).Checked = False
        Next
    End Sub

End Class
