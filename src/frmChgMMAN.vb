''' <summary>
''' Picks bills of lading from a manifest and records them under a header in rmman_edi, with detail
''' rows in rmman_edi_det. Load fixes sCaseSelect to "MMAN" and sets the base query sStr. btList
''' applies the reference filter, or the callsign, voyage and arrival-date filters, and fills
''' lsSelect. Clicking a row there loads that manifest's bills and containers into lsUpdate through
''' SetGrid. Button1 then writes the header once, keeps its number in the shared sReferenceNo, and
''' adds one detail row per ticked bill, with each database step opening and closing the shared
''' SqlConn through Conn.
''' </summary>
Public Class frmChgMMAN

    ''' <summary>
    ''' Conn runs every query over the shared SqlConn, while gen issues and advances the "RMMAN"
    ''' reference numbers.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    Dim gen As New cls_generate
    ''' <summary>
    ''' Set_Dropdown, btList and SetGrid each reassign this, so it holds only the latest query
    ''' result.
    ''' </summary>
    Private sSQLrec As New DataSet
    Dim ds As New DataSet
    Private dt As DataTable
    Private dr As DataRow
    Dim AnyData() As String
    Private wItem As ListViewItem
    ''' <summary>
    ''' Chooses the source table for sStr, for cbRefno's list and for btList's criteria; Load sets
    ''' it to "MMAN" and Button1 clears it before closing.
    ''' </summary>
    Dim sCaseSelect As String = ""
    ''' <summary>
    ''' Base SELECT to which btList appends its Where or "and" criteria; it is set once in Load.
    ''' </summary>
    Dim sStr As String = ""

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. it's becomes
    ''' it''s.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Binds the combo to the named table of the query result, showing display_name and returning
    ''' value_name as SelectedValue; any error is swallowed after the connection is closed.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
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
    ''' Writes each row's display_name value into the combo text in turn, so the last row wins; with
    ''' no rows the text is left as it was, and errors are swallowed after closing the connection.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt As New DataTable
            Dim dr As DataRow
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr In dt.Rows
                cb_name.Text = dr.Item(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Nothing happens unless at least one bill is ticked; with none ticked the form stays
        ' open.
        If Me.lsUpdate.CheckedItems.Count > 0 Then
            Dim sType As String = "MMAN"
            Dim sRefNo As String = ""
            Dim bCorrect As Boolean = False
            ' A blank sReferenceNo means no header exists yet, so one is built from the manifest;
            ' once the number is set, later clicks reuse it and only add details.
            If Trim(sReferenceNo) = "" Then
                Dim arr_date, sql, sql2 As String
                Dim agent_branch, agent_taxid, sReceivedCtrnNo, sRefno_Edi, callsign, vessel, voyage, operator_branch, processing_indicator, operator_taxid, xml_user_id, pod_pol As String
                Dim mod_of_transport As String
                arr_date = ""
                sql2 = ""

                agent_branch = ""
                agent_taxid = ""
                sReceivedCtrnNo = ""
                sRefno_Edi = ""
                callsign = ""
                vessel = ""
                voyage = ""
                operator_branch = ""
                processing_indicator = ""
                operator_taxid = ""
                xml_user_id = ""
                pod_pol = ""
                mod_of_transport = ""
                ' The manifest is the one the ticked bills were listed from, which stays set when
                ' List has cleared the selection in lsSelect. It must exist in hman_edi, or
                ' arr_date stays empty for CDate in the insert.
                sql = "Select * from hman_edi " & _
                    "Where reference_no = '" & SqlText(lsUpdate.CheckedItems(0).SubItems(1).Text) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")
                ' Every value below is overwritten for each manifest row, so with duplicate
                ' reference rows the last one wins; with no rows all fields stay empty.
                For Each dr In dt.Rows
                    sReceivedCtrnNo = dr("received_ctrn_no").ToString
                    sRefno_Edi = dr("reference_no").ToString
                    Dim ds1 As New DataSet
                    Dim dt1 As New DataTable
                    Dim ds2 As New DataSet
                    Dim dt2 As New DataTable
                    Dim sql1 As String = " Select * from profile "
                    ' The connection is closed and reopened before the profile queries and is then
                    ' reused for the lookups below.
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    ds1 = Conn.SelectDataset(sql1, "profile", SqlConn)
                    dt1 = ds1.Tables("profile")

                    ' The tax number and user id come from the last profile row. The shipagent
                    ' with that tax id supplies the branch, which defaults to "000000" when blank,
                    ' but if no shipagent matches, the branch stays empty.
                    For Each dr1 In dt1.Rows 'Principal operator

                        agent_taxid = dr1.Item("company_tax_no").ToString
                        sql2 = " Select * from shipagent where tax_id = '" & SqlText(dr1.Item("company_tax_no").ToString) & "'"
                        ds2 = Conn.SelectDataset(sql2, "shipagent_tax", SqlConn)
                        dt2 = ds2.Tables("shipagent_tax")
                        For Each dr2 In dt2.Rows 'Shipagent Agent
                            agent_branch = dr2.Item("shipagent_branch").ToString
                            If agent_branch = "" Then
                                agent_branch = "000000"
                            End If
                        Next
                        xml_user_id = dr1.Item("xml_user_id").ToString 'username

                    Next
                    processing_indicator = dr("processing_indicator").ToString
                    callsign = dr("callsign").ToString
                    ' The vessel name comes from the callsign table and stays empty when the
                    ' callsign is unknown.
                    sql2 = " Select * from callsign where callsign = '" & SqlText(callsign) & "'"
                    ds2 = Conn.SelectDataset(sql2, "callsign", SqlConn)
                    dt2 = ds2.Tables("callsign")
                    For Each dr2 In dt2.Rows
                        vessel = dr2.Item("vessel").ToString
                    Next
                    voyage = dr("voyage").ToString

                    arr_date = dr("arrival_date").ToString
                    operator_taxid = dr("company_tax_no").ToString
                    operator_branch = dr("company_branch").ToString
                    If operator_branch = "" Then
                        operator_branch = "000000"
                    End If

                    ' Only the first bill of the manifest decides the port: pol for indicator "22"
                    ' and port_of_discharge for "23"; any other indicator, or no bill at all,
                    ' leaves pod_pol empty.
                    sql2 = " Select top 1 * from hman_bl_edi " & _
                    "Where reference_no = '" & SqlText(lsUpdate.CheckedItems(0).SubItems(1).Text) & "'"
                    ds2 = Conn.SelectDataset(sql2, "detail", SqlConn)
                    dt2 = ds2.Tables("detail")
                    For Each dr2 In dt2.Rows
                        If processing_indicator = "22" Then ' Export
                            pod_pol = dr2.Item("pol").ToString
                        ElseIf processing_indicator = "23" Then ' Import
                            pod_pol = dr2.Item("port_of_discharge").ToString
                        End If
                    Next
                    mod_of_transport = "1"
                Next

                ' The number is taken before the insert, but Updaterefno is called only after the
                ' insert succeeds.
                sRefNo = gen.GenerateRefno("RMMAN", "")

                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                Dim sqlcmd As String = ""
                ' The profile's tax number and branch go to company_tax_no and company_branch, and
                ' the manifest's company_tax_no and branch go to shipagent_tax_no and
                ' shipagent_branch; status starts as 'N', and refer_referenceno links back to the
                ' manifest.
                sqlcmd = "Insert INTO rmman_edi(reference_no, doctype, received_ctrn_no, company_tax_no, company_branch, shipagent_tax_no, shipagent_branch, callsign, vessel, voyage, arrival_date, " & _
                "pod_pol, processing_indicator, mod_of_transport, xml_user_id, status, last_user, last_update, refer_referenceno)values"
                ' CDate parses arr_date using the current culture; it is then written with the
                ' invariant culture as yyyy-MM-dd HH:mm:ss, so the SQL text does not depend on
                ' regional settings.
                sqlcmd = sqlcmd + "('" & SqlText(sRefNo) & "','" & sType & "','" & SqlText(sReceivedCtrnNo) & "','" & SqlText(agent_taxid) & "','" & SqlText(agent_branch) & "','" & SqlText(operator_taxid) & "','" & SqlText(operator_branch) & "','" & SqlText(callsign) & "','" & SqlText(vessel) & "','" & SqlText(voyage) & "','" & CDate(arr_date).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" + SqlText(pod_pol) & "','" + SqlText(processing_indicator) + "','" & mod_of_transport & "','" & SqlText(xml_user_id) & "','N','" & SqlText(sLoginUser) & "',getdate(),'" + SqlText(sRefno_Edi) + "')"
                bCorrect = Conn.Update_Insert_Delete_Data(sqlcmd, SqlConn)
                If bCorrect = True Then
                    ' Only a successful insert publishes the new number to sReferenceNo, which the
                    ' detail loop below and later clicks depend on.
                    sReferenceNo = sRefNo
                    gen.Updaterefno("RMMAN")
                End If
                Conn.CloseConnection(SqlConn)
            Else
                ' With an existing header nothing is queried here, and the connection is only
                ' closed.
                Conn.CloseConnection(SqlConn)
            End If
            ' If the header insert failed the reference is still blank, so no detail rows are
            ' written and the form stays open.
            If Trim(sReferenceNo) = "" Then Exit Sub

            ' Walks all items rather than CheckedItems and acts on the ticked ones; each bill's
            ' own manifest supplies the container operator tax id and branch, with the last row
            ' winning.
            For i As Integer = 0 To Me.lsUpdate.Items.Count - 1

                If Me.lsUpdate.Items(i).Checked Then
                    Dim sql, sqlcmd As String
                    Dim operator_taxid, operator_branch, bl_no As String
                    Dim count_in_db As Integer
                    sqlcmd = ""
                    sql = ""
                    operator_taxid = ""
                    operator_branch = ""
                    bl_no = ""
                    Dim seq As Integer = 0
                    SqlConn = Conn.OpenConnection("")
                    count_in_db = 0
                    Dim ds As New DataSet
                    Dim dt As New DataTable
                    sql = " Select  * from hman_edi " & _
                    "Where reference_no = '" & SqlText(lsUpdate.Items(i).SubItems(1).Text) & "'"
                    ds = Conn.SelectDataset(sql, "detail", SqlConn)
                    dt = ds.Tables("detail")
                    For Each drh In dt.Rows
                        operator_taxid = drh.Item("container_opt_tax_id").ToString
                        operator_branch = drh.Item("container_opt_branch").ToString
                    Next
                    sRefNo = lsUpdate.Items(i).SubItems(1).Text
                    bl_no = lsUpdate.Items(i).SubItems(2).Text
                    ' A bill already listed under this header is skipped, so ticking it again adds
                    ' no duplicate detail.
                    count_in_db = Conn.SelectData("Select * From rmman_edi_det Where reference_no = '" & SqlText(sReferenceNo) & "' and bl_no = '" & SqlText(bl_no) & "' ", "cnt", SqlConn)
                    If count_in_db > 0 Then ' Exist in DB

                    Else
                        ' seq_no continues from the highest existing one for this header, so with
                        ' a max of 3 the new row gets 4. With no rows yet, max returns NULL, its
                        ' empty string fails CInt, and the catch sets 1.
                        Dim sqlb As String = "Select max(seq_no) as maxs From rmman_edi_det Where reference_no = '" + SqlText(sReferenceNo) + "' "
                        Dim dsb As New DataSet
                        Dim dtb As New DataTable
                        dsb = Conn.SelectDataset(sqlb, "max", SqlConn)
                        dtb = dsb.Tables("max")
                        If dtb.Rows.Count > 0 Then
                            For Each drb In dtb.Rows
                                Try
                                    seq = CInt(drb.Item("maxs").ToString) + 1
                                Catch ex As Exception
                                    seq = 1
                                End Try
                            Next
                        Else
                            seq = 1
                        End If
                        ' A blank operator branch defaults to "000000", as the header branches do.
                        If operator_branch = "" Then
                            operator_branch = "000000"
                        End If
                        Conn.CloseConnection(SqlConn)
                        SqlConn = Conn.OpenConnection("")
                        ' Detail rows start with last_entry and label_status both 'N' and carry
                        ' the header's doctype.
                        sqlcmd = "Insert INTO rmman_edi_det(reference_no,seq_no,doctype,operator_tax_no,operator_branch,bl_no,last_entry,last_user,last_update,label_status)values"
                        sqlcmd = sqlcmd + "('" & SqlText(sReferenceNo) & "'," & seq.ToString & ",'" & sType & "','" & SqlText(operator_taxid) & "','" & SqlText(operator_branch) & "','" & SqlText(bl_no) & "','N','" & SqlText(sLoginUser) & "',getdate(),'N')"
                        bCorrect = Conn.Update_Insert_Delete_Data(sqlcmd, SqlConn)
                    End If
                    ' Runs once per ticked bill, whether it was inserted or skipped, since each
                    ' pass opens its own connection.
                    Conn.CloseConnection(SqlConn)

                End If

            Next
            ' sCaseSelect is cleared before closing, while sReferenceNo keeps the header number.
            sCaseSelect = ""
            Me.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the filter appended to sStr. A reference number alone decides the filter; otherwise
    ''' callsign and voyage are optional and the arrival range is always applied.
    ''' </summary>
    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim strCriteria As String = ""
        Dim xSQL As String = ""
        If cbRefno.Text <> "" Then


            ' The VSED query already ends in a Where join, so its criteria begin with "and"; other
            ' sources start a new Where.
            If sCaseSelect = "VSED" Then
                strCriteria = strCriteria + " and cusrep_edi.reference_no = '" & SqlText(cbRefno.Text) & "'"
            Else
                If strCriteria = "" Then
                    strCriteria = strCriteria + " Where reference_no = '" & SqlText(cbRefno.Text) & "'"
                Else
                    strCriteria = strCriteria + " and reference_no = '" & SqlText(cbRefno.Text) & "'"
                End If
            End If
        Else
            If cbCallsign.Text <> "" Then

                If sCaseSelect = "VSED" Then
                    ' Uses SelectedValue rather than the text, which relies on cbCallsign_Leave
                    ' having bound the combo to the bare callsign.
                    strCriteria = strCriteria + " and cusrep_edi.Callsign = '" & SqlText(Convert.ToString(cbCallsign.SelectedValue)) & "'"
                Else
                    If strCriteria = "" Then
                        strCriteria = strCriteria + " Where Callsign = '" & SqlText(Convert.ToString(cbCallsign.SelectedValue)) & "'"
                    Else
                        strCriteria = strCriteria + " and Callsign = '" & SqlText(Convert.ToString(cbCallsign.SelectedValue)) & "'"
                    End If
                End If

            End If
            If txVoy.Text <> "" Then

                If sCaseSelect = "VSED" Then
                    strCriteria = strCriteria + " and cusrep_det_edi.voyage = '" & SqlText(txVoy.Text) & "'"
                Else
                    If strCriteria = "" Then
                        strCriteria = " Where voyage = '" & SqlText(txVoy.Text) & "'"
                    Else
                        strCriteria = strCriteria + " and voyage = '" & SqlText(txVoy.Text) & "'"
                    End If
                End If

            End If

            ' The range runs from midnight of dtpArrival's day to 23:59:59 of dtpTo's day,
            ' formatted with the invariant culture; if dtpTo falls before dtpArrival, nothing
            ' matches.
            If sCaseSelect = "VSED" Then
                strCriteria = strCriteria + " and (cusrep_det_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and cusrep_det_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
            Else
                If strCriteria = "" Then
                    strCriteria = " Where (arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
                Else
                    strCriteria = strCriteria + " and (arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
                End If
            End If
        End If


        xSQL = sStr & strCriteria


        SqlConn = Conn.OpenConnection("")
        ' The result table is named after sCaseSelect.
        sSQLrec = Conn.SelectDataset(xSQL, sCaseSelect, SqlConn)
        dt = sSQLrec.Tables(sCaseSelect)

        Dim seq_no As String = ""
        Dim ref_no As String = ""
        Dim voyage As String = ""
        Dim vessel As String = ""
        Dim pi As String = ""
        Dim ad As String = ""
        Dim pod As String = ""
        Dim shiptaxid As String = ""

        ' Any earlier list is replaced, while lsUpdate keeps its bills until another manifest is
        ' clicked.
        lsSelect.Items.Clear()

        ' Each manifest row costs two extra queries: the vessel by callsign, and the ship agent
        ' name by company_tax_no.
        For Each dr In dt.Rows
            seq_no = dr.Item("seq_no").ToString
            ref_no = dr.Item("reference_no").ToString
            voyage = dr.Item("voyage").ToString

            Dim ds_c As New DataSet
            Dim dt_c As New DataTable
            Dim sql_c As String = " Select * from callsign where callsign = '" & SqlText(dr.Item("callsign").ToString) & "'"
            ds_c = Conn.SelectDataset(sql_c, "Callsign", SqlConn)
            dt_c = ds_c.Tables("Callsign")
            vessel = ""
            For Each dr_c In dt_c.Rows
                vessel = dr_c.Item("vessel").ToString
            Next

            ' CDate parses the stored arrival date using the current culture, and the result is
            ' shown as day/month/year.
            ad = CDate(dr.Item("arrival_date").ToString).ToString("dd/MM/yyyy HH:mm:ss")
            pi = dr.Item("processing_indicator").ToString
            ' Known codes become labels, and any other code is shown as stored.
            If pi = "22" Then
                pi = "Export"
            ElseIf pi = "23" Then
                pi = "Import"
            ElseIf pi = "24" Then
                pi = "Transit"
            ElseIf pi = "28" Then
                pi = "Transhiment"
            End If
            pod = dr.Item("port_of_discharge").ToString
            ' The last column starts as the tax number and is replaced by the shipagent name when
            ' a shipagent's tax_id equals company_tax_no.
            If sCaseSelect = "MMAN" Then
                shiptaxid = dr.Item("company_tax_no").ToString
            Else
                shiptaxid = dr.Item("shipagent_tax_id").ToString
            End If

            Dim sql_s As String = " Select * from shipagent where tax_id = '" & SqlText(dr.Item("company_tax_no").ToString) & "'"
            ds_c = Conn.SelectDataset(sql_s, "shipagent", SqlConn)
            dt_c = ds_c.Tables("shipagent")
            For Each dr_c In dt_c.Rows
                shiptaxid = dr_c.Item("shipagent_name").ToString
            Next

            ' Column order matters, because lsSelect_Click reads the reference from index 1.
            AnyData = New String() {seq_no, ref_no, voyage, vessel, pi, ad, pod, shiptaxid}
            wItem = New ListViewItem(AnyData)
            lsSelect.Items.Add(wItem)

        Next
        Conn.CloseConnection(SqlConn)
    End Sub
    ''' <summary>
    ''' Runs when the form opens and fixes the source to MMAN, so sStr reads hman_edi; if
    ''' sDocReferenceNo is set, it fills cbRefno and lists that manifest at once.
    ''' </summary>
    Private Sub frmChg1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)

        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()
        cbRefno.SelectedValue = ""
        sCaseSelect = "MMAN"

        ' Only the MMAN branch runs here, since sCaseSelect was just set; the other branches hold
        ' queries for the other sources.
        If sCaseSelect = "VSED" Then
            sStr = "Select cusrep_edi.seq_no,cusrep_edi.reference_no,cusrep_det_edi.voyage, cusrep_edi.callsign, cusrep_det_edi.arrival_date, cusrep_edi.processing_indicator, cusrep_det_edi.port_of_discharge, cusrep_edi.shipagent_tax_id From cusrep_edi,cusrep_det_edi Where cusrep_edi.reference_no = cusrep_det_edi.reference_no "
        ElseIf sCaseSelect = "SAOPER" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_tax_id From mman_edi "
        ElseIf sCaseSelect = "MMAN" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, company_tax_no From hman_edi "
        ElseIf sCaseSelect = "CLIS" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_tax_id From baplie_edi "
        End If


        If Trim(sDocReferenceNo) <> "" Then
            cbRefno.Text = sDocReferenceNo
            btList_Click(sender, e)
        End If


    End Sub
    ''' <summary>
    ''' Rebuilds the reference list from the current source, sorted by reference number, each time
    ''' the list opens.
    ''' </summary>
    Private Sub cbRefno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefno.DropDown
        Dim xSQL As String = ""
        If sCaseSelect = "VSED" Then
            xSQL = "Select reference_no From cusrep_edi order by reference_no"
        ElseIf sCaseSelect = "SAOPER" Then
            xSQL = "Select reference_no From mman_edi order by reference_no"
        ElseIf sCaseSelect = "MMAN" Then
            xSQL = "Select reference_no From hman_edi order by reference_no"
        ElseIf sCaseSelect = "CLIS" Then
            xSQL = "Select reference_no From baplie_edi order by reference_no"
        End If
        Set_Dropdown(xSQL, "reference_no", cbRefno, "reference_no", "reference_no")


    End Sub

    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim xSQL As String = ""

        ' Shows "callsign | vessel" but returns the bare callsign as the value.
        xSQL = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(xSQL, "tblPort", cbCallsign, "Show", "callsign")


    End Sub

    ''' <summary>
    ''' Takes the text before the first "|" and rebinds the combo to that callsign alone, so a
    ''' picked "callsign | vessel" entry collapses to the callsign and becomes SelectedValue; an
    ''' unknown callsign binds an empty table.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim explode As String() = Split(cbCallsign.Text, "|")
        Dim xCallsign As String = ""
        xCallsign = explode(0)
        Dim xSQL As String = ""
        xSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(xCallsign) & "'"
        Set_Dropdown(xSQL, "callsign", cbCallsign, "callsign", "callsign")


    End Sub

    ''' <summary>
    ''' Runs the same rebinding as cbCallsign_Leave again when focus is lost.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim explode As String() = Split(cbCallsign.Text, "|")
        Dim xCallsign As String = ""
        xCallsign = explode(0)
        Dim xSQL As String = ""
        xSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(xCallsign) & "'"
        Set_Dropdown(xSQL, "callsign", cbCallsign, "callsign", "callsign")

    End Sub

    Private Sub lsSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsSelect.Click
        If lsSelect.SelectedItems.Count > 0 Then
            ' This local variable shadows the shared sReferenceNo, so clicking a manifest never
            ' changes the header Button1 writes to.
            Dim sReferenceNo As String = lsSelect.SelectedItems(0).SubItems(1).Text

            SetGrid(sReferenceNo)
        End If

    End Sub
    ''' <summary>
    ''' Lists every bill of the manifest in lsUpdate, replacing earlier ones; each bill's containers
    ''' from hman_cont_det are joined with commas, so containers A and B show as "A,B".
    ''' </summary>
    Private Sub SetGrid(ByVal ReferenceNo As String)


        Dim strSql As String = ""
        strSql = "Select * from hman_bl_edi where reference_no = '" & SqlText(ReferenceNo) & "' "

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(strSql, "t", SqlConn)
        dt = sSQLrec.Tables("t")

        Dim bl_no As String
        Dim pol As String
        Dim consignee As String
        Dim cnee_ctry As String
        Dim container_no As String
        Dim arr_date As String

        lsUpdate.Items.Clear()


        For Each dr In dt.Rows

            bl_no = ""
            pol = ""
            consignee = ""
            cnee_ctry = ""
            container_no = ""
            arr_date = ""

            bl_no = dr.Item("bl_no").ToString
            pol = dr.Item("pol").ToString
            consignee = dr.Item("cnee_detail").ToString
            cnee_ctry = dr.Item("cnee_country").ToString

            Dim ds1 As New DataSet
            Dim dt1 As New DataTable
            Dim sql1 As String = ""
            sql1 = "Select * from hman_cont_det where reference_no = '" & SqlText(ReferenceNo) & "' and bl_no = '" & SqlText(bl_no) & "'"
            ds1 = Conn.SelectDataset(sql1, "Callsign", SqlConn)
            dt1 = ds1.Tables("Callsign")

            For Each dr1 In dt1.Rows
                If container_no = "" Then
                    container_no = dr1.Item("container_no").ToString
                Else
                    container_no = container_no & "," & dr1.Item("container_no").ToString
                End If

            Next

            ' The first column is left blank; index 1 holds the manifest reference and index 2 the
            ' bill number, both of which Button1 reads.
            AnyData = New String() {"", ReferenceNo, bl_no, pol, consignee, cnee_ctry, container_no}
            wItem = New ListViewItem(AnyData)
            lsUpdate.Items.Add(wItem)

        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Clears the lists and the reference, as Clear does in the other pickers.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        ' Callsign, voyage, dates and sReferenceNo keep their values, so a header already made is
        ' still reused by Button1.
        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()
        cbRefno.Text = ""
    End Sub

    ''' <summary>
    ''' Ticks every bill in lsUpdate, so Button1 will process all of them.
    ''' </summary>
    Private Sub btSelect_Click(sender As System.Object, e As System.EventArgs) Handles btSelect.Click
        For i = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unticks every bill, after which Button1 does nothing.
    ''' </summary>
    Private Sub btDesel_Click(sender As System.Object, e As System.EventArgs) Handles btDesel.Click
        For i = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(i).Checked = False
        Next
    End Sub

End Class
