Imports System.Data.SqlClient

Partial Public Class frmImportData
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stores the imported grids as a new document of the chosen type, in the tables its entry form writes
    ''' (CUSREP: cusrep_edi, cusrep_det_edi; SAOPER: mman_edi, mman_bl_edi; MMAN: hman_edi, hman_bl_edi,
    ''' hman_cont_det, hman_freight_det; CLIS: baplie_edi, baplie_bl_edi, baplie_rack_det), under a new
    ''' reference number, which is shown in lbRefno and kept in sReferenceNo. The grids are read through the
    ''' tables they are bound to, by column position (col1 = 0), so edits made in the grid are stored too.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        ' TryCast leaves each table as Nothing when its grid is not bound to a DataTable; only
        ' tHead and tSub are checked for that below.
        Dim tHead As DataTable = TryCast(dghead.DataSource, DataTable)
        Dim tDet As DataTable = TryCast(dgdetail.DataSource, DataTable)
        Dim tSub As DataTable = TryCast(dgsdetail.DataSource, DataTable)
        Dim strDoc As String = cbDoctype.Text
        ' strRefno stays empty until a case generates a number, so the clean-up in Catch runs only
        ' for an error raised after a reference was taken.
        Dim strRefno As String = ""
        ' Success is set only from the header insert, so the message after End Select reports the
        ' header row alone.
        Dim Success As Boolean = False
        Dim iSeq As Integer = 0
        ' i numbers the detail rows from 1 and becomes their seq_no, and for some tables their
        ' priority_no as well.
        Dim i As Integer = 0

        If tHead Is Nothing OrElse tHead.Rows.Count = 0 Then
            MsgBox("No Data Import For Save")
            Exit Sub
        End If
        ' Only the first header row is read; any further header rows are ignored.
        Dim h As DataRow = tHead.Rows(0)

        Try
            Select Case strDoc
                Case "CUSREP"
                    ' The reference is generated before any insert, but gen.Updaterefno is called
                    ' only after Success, so a failed save does not reach that call.
                    strRefno = gen.GenerateRefno("CUSREP", "")
                    ' The header takes voyage, arrival date and port from the first port row, as the entry form
                    ' takes them from its one port.
                    Dim d0 As DataRow = tDet.Rows(0)
                    ' SaveData and AgentCode both run on SqlConn, so it must be open before the
                    ' first SaveData argument list is evaluated.
                    SqlConn = Conn.OpenConnection("")
                    ' SaveData appends "(@p0,...,@p21)" for these 22 values, so the value order
                    ' must match the column list exactly; shipagent_tax_id and shipagent_code both
                    ' take header column 2.
                    Success = SaveData("Insert INTO cusrep_edi(reference_no,voyage, callsign, arrival_date, processing_indicator, vessel, transport_mode, master_name, user_id, " _
                        & "nationality, nrt, grt, dwt, shipIMO_no, port_of_discharge, type_of_transport, shipagent_tax_id,shipagent_branch,last_user, last_update, active_status,shipagent_code)values",
                        strRefno, GridText(d0, 0), GridText(h, 0), DateParam(GridText(d0, 2)), GridText(h, 1), GridText(h, 6), GridText(h, 4), GridText(h, 7), GridText(h, 13),
                        GridText(h, 8), NumParam(GridText(h, 10)), NumParam(GridText(h, 11)), NumParam(GridText(h, 9)), GridText(h, 12), GridText(d0, 1), GridText(h, 5), GridText(h, 2), GridText(h, 3), Trim(sLoginUser), Now, "Y", GridText(h, 2))
                    For Each d As DataRow In tDet.Rows
                        i = i + 1
                        ' arrival_date and ad_date both come from detail column 2, and every port
                        ' row starts with all acceptance flags at "N".
                        SaveData("Insert INTO cusrep_det_edi(seq_no,reference_no,port_of_discharge, last_port, no_mbl, no_hbl, no_container, gwt, unit_of_wt, " _
                            & "message_function, voyage, arrival_date, ad_date, ad_no, next_port,update_by, update_date, flag_accept, last_entry, active_status, flag_accept_bkk, flag_accept_lcb, flag_accept_md, flag_accept_b2b)values",
                            i, strRefno, GridText(d, 1), GridText(d, 4), NumParam(GridText(d, 6)), NumParam(GridText(d, 7)), NumParam(GridText(d, 8)), NumParam(GridText(d, 9)), GridText(d, 10),
                            GridText(d, 11), GridText(d, 0), DateParam(GridText(d, 2)), DateParam(GridText(d, 2)), GridText(d, 3), GridText(d, 5), Trim(sLoginUser), Now, "N", GridText(d, 12), "Y", "N", "N", "N", "N")
                    Next

                Case "SAOPER"
                    ' The header seq_no is one more than gen.getSeqNo returns for mman_edi; for
                    ' example, a result of 41 stores 42.
                    iSeq = gen.getSeqNo("mman_edi") + 1
                    strRefno = gen.GenerateRefno("SAOPER", "")
                    SqlConn = Conn.OpenConnection("")
                    ' shipagent_code is looked up from the tax id in header column 6, while
                    ' shipagent_tax_id keeps that tax id as it is; with no matching agent both
                    ' hold the same text.
                    Success = SaveData("Insert INTO mman_edi(seq_no,reference_no,voyage, callsign, arrival_date, shipagent_code, company_tax_no, shipagent_tax_id, port_of_discharge, " _
                        & "edi_user_id, last_user, last_update, active_status,received_ctrn_no,processing_indicator,berth_no,company_branch,shipagent_branch)values",
                        iSeq, strRefno, GridText(h, 0), GridText(h, 1), DateParam(GridText(h, 8)), AgentCode(GridText(h, 6)), GridText(h, 4), GridText(h, 6), GridText(h, 9),
                        GridText(h, 10), Trim(sLoginUser), Now, "Y", GridText(h, 2), GridText(h, 3), "", GridText(h, 5), GridText(h, 7))
                    For Each d As DataRow In tDet.Rows
                        i = i + 1
                        ' Each bill row repeats the header's voyage, callsign and arrival date,
                        ' and uses i for both seq_no and priority_no. agent_code is resolved from
                        ' detail column 0, and that column is also stored raw as the operator tax
                        ' id.
                        SaveData("Insert INTO mman_bl_edi(seq_no,reference_no,voyage,callsign,arrival_date,priority_no, gwt,wt_unit ,total_pkg , pkg_unit, no_hbl, no_container,agent_code, container_opt_tax_id, container_opt_branch," _
                            & " last_user, last_update, label_status, last_entry, active_status, label_status_bkk, label_status_lcb, label_status_md, label_status_b2b)values",
                            i, strRefno, GridText(h, 0), GridText(h, 1), DateParam(GridText(h, 8)), i, NumParam(GridText(d, 4)), GridText(d, 5), NumParam(GridText(d, 6)), GridText(d, 7), NumParam(GridText(d, 2)), NumParam(GridText(d, 3)),
                            AgentCode(GridText(d, 0)), GridText(d, 0), GridText(d, 1), Trim(sLoginUser), Now, "N", GridText(d, 8), "Y", "N", "N", "N", "N")
                    Next

                Case "MMAN"
                    ' As for SAOPER, the header seq_no is gen.getSeqNo's result for hman_edi plus
                    ' one.
                    iSeq = gen.getSeqNo("hman_edi") + 1
                    strRefno = gen.GenerateRefno("MMAN", "")
                    SqlConn = Conn.OpenConnection("")
                    ' arrival_date and berth_date both come from header column 8, and the agent
                    ' code is resolved from the tax id in header column 11.
                    Success = SaveData("Insert INTO hman_edi(seq_no,reference_no,voyage, callsign, arrival_date, berth_date, shipagent_code, container_opt_tax_id, company_tax_no,processing_indicator,  " _
                        & "user_id, last_user, last_update, active_status,received_ctrn_no,container_opt_branch,company_branch,berth_no)values",
                        iSeq, strRefno, GridText(h, 0), GridText(h, 1), DateParam(GridText(h, 8)), DateParam(GridText(h, 8)), AgentCode(GridText(h, 11)), GridText(h, 6), GridText(h, 4), GridText(h, 3),
                        GridText(h, 9), Trim(sLoginUser), Now, "Y", GridText(h, 2), GridText(h, 7), GridText(h, 5), "")
                    For Each d As DataRow In tDet.Rows
                        i = i + 1
                        ' Columns 12-20, 21-29, 30-38 and 39-47 are the shipper, consignee, notify party and
                        ' transhipment applicant (name, tax, branch, address parts, country); 70-73 their full texts.
                        SaveData("Insert INTO hman_bl_edi(seq_no, priority_no, reference_no, bl_no, callsign, voyage, arrival_date, " _
                            & "gwt, wt_unit, measurement, measurement_unit, no_of_pkg, pkg_unit, UCR, " _
                            & "port_of_discharge, shed_no, pol, delivery_place, cargo_type, imo_class, un_number, cargo_movment," _
                            & "goods_desc, marks_no, shipping_code, consignee_code, notify_code, applicant_code,shipper_detail, cnee_detail, notify_detail, applicant_detail,shipper_all_desc, consignee_all_desc, notify_all_desc, applicant_all_desc, " _
                            & "last_user, last_update, last_entry, label_status, active_status, label_status_bkk, label_status_lcb, label_status_md,label_status_b2b,shipper_country,cnee_country,notify_country,container_opt_branch)values",
                            i, i, strRefno, GridText(d, 0), GridText(h, 1), GridText(h, 0), DateParam(GridText(h, 8)),
                            NumParam(GridText(d, 1)), GridText(d, 2), NumParam(GridText(d, 3)), GridText(d, 4), NumParam(GridText(d, 5)), GridText(d, 6), GridText(d, 47),
                            GridText(d, 8), GridText(d, 10), GridText(d, 7), GridText(d, 9), GridText(d, 51), GridText(d, 53), GridText(d, 52), GridText(d, 50),
                            GridText(d, 49), GridText(d, 48), "", "", "", "", GridText(d, 11), GridText(d, 20), GridText(d, 29), GridText(d, 38), GridText(d, 69), GridText(d, 70), GridText(d, 71), GridText(d, 72),
                            Trim(sLoginUser), Now, GridText(d, 68), "N", "Y", "N", "N", "N", "N", GridText(d, 19), GridText(d, 28), GridText(d, 37), GridText(d, 46))
                        ' Columns 55-68 hold the seven charges and their currencies, which the entry form keeps in
                        ' hman_freight_det; a bill with no charge has no freight row.
                        Dim aCharge As Object() = {NumParam(GridText(d, 54)), NumParam(GridText(d, 56)), NumParam(GridText(d, 58)), NumParam(GridText(d, 60)), NumParam(GridText(d, 62)), NumParam(GridText(d, 64)), NumParam(GridText(d, 66))}
                        ' A charge counts as missing only when NumParam returns DBNull, which
                        ' happens for blank or "." text. A bill whose seven charges are all blank
                        ' gets no row, but a single "0" charge still writes one.
                        If Not aCharge.All(Function(o) IsDBNull(o)) Then
                            ' seq_no and item_no are fixed at 1, so each bill has at most one
                            ' freight row, linked to it by bl_no from detail column 0.
                            SaveData("Insert INTO hman_freight_det(reference_no, voyage, callsign, arrival_date, bl_no, seq_no, item_no, total_freight, currency_total_freight, basic_freight, currency_basic_freight, baf, " _
                                & " currency_baf, caf, currency_caf, thc_charge, currency_thc, cy_charge, currency_cy, cfs_charge, currency_cfs, last_user, last_update, active_status)values",
                                strRefno, GridText(h, 0), GridText(h, 1), DateParam(GridText(h, 8)), GridText(d, 0), 1, 1, aCharge(0), GridText(d, 55), aCharge(1), GridText(d, 57), aCharge(2),
                                GridText(d, 59), aCharge(3), GridText(d, 61), aCharge(4), GridText(d, 63), aCharge(5), GridText(d, 65), aCharge(6), GridText(d, 67), Trim(sLoginUser), Now, "Y")
                        End If
                    Next
                    ' The container grid is optional; when it is not bound to a DataTable, no
                    ' container rows are written.
                    If tSub IsNot Nothing Then
                        For Each s As DataRow In tSub.Rows
                            ' item_no, seq_no and priority_no all take column 8 of the container
                            ' row, and bl_no in column 7 links the container to its bill.
                            ' AgentCode runs one lookup per container.
                            SaveData("Insert INTO hman_cont_det( reference_no,shipagent_code, voyage, callsign, arrival_date, item_no, seq_no, priority_no, bl_no, " _
                                & "container_no, container_status, rack_indicator, cargo_type,  imo_class, un_no, last_user, last_update, last_entry, active_status)values",
                                strRefno, AgentCode(GridText(h, 11)), GridText(h, 0), GridText(h, 1), DateParam(GridText(h, 8)), NumParam(GridText(s, 8)), NumParam(GridText(s, 8)), NumParam(GridText(s, 8)), GridText(s, 7),
                                GridText(s, 0), GridText(s, 1), GridText(s, 2), GridText(s, 3), GridText(s, 5), GridText(s, 4), Trim(sLoginUser), Now, GridText(s, 6), "Y")
                        Next
                    End If

                Case "CLIS"
                    iSeq = gen.getSeqNo("baplie_edi") + 1
                    strRefno = gen.GenerateRefno("CLIS", "")
                    SqlConn = Conn.OpenConnection("")
                    ' Unlike SAOPER and MMAN, shipagent_code is taken as it is from header column
                    ' 9, with no tax-id lookup.
                    Success = SaveData("Insert INTO baplie_edi( seq_no, reference_no,received_ctrn_no, shipagent_code, voyage, arrival_date, callsign, processing_indicator," _
                        & "shipagent_tax_id, shipagent_branch,  edi_user_id,   last_user,  last_update, active_status,berth_no)values",
                        iSeq, strRefno, GridText(h, 2), GridText(h, 9), GridText(h, 0), DateParam(GridText(h, 6)), GridText(h, 1), GridText(h, 3),
                        GridText(h, 4), GridText(h, 5), GridText(h, 7), Trim(sLoginUser), Now, "Y", "")
                    For Each d As DataRow In tDet.Rows
                        i = i + 1
                        ' The entry form files every container under bill "1".
                        SaveData("Insert INTO baplie_bl_edi(seq_no, priority_no, reference_no, voyage, callsign, arrival_date, " _
                            & " bl_no, container_no, container_opt_tax_id, conrtainer_opt_branch,pol,original_pol, pod, delivery_place," _
                            & "shed_number, transit_pod, final_port, stowage_position, second_vessel_callsign, second_voyage_no, container_sizetype, container_action, status, container_type," _
                            & "container_material, reefer_temperature, msg_status, overheight, overlength_fore, overlength_after, overwidth_right, overwidth_left, seal_no, un_number, imo_class, commodity_name, " _
                            & "gwt, wt_unit, freetext_remark, last_user, last_update, last_entry, label_status, active_status,container_length,container_height,container_weight,container_size, label_status_bkk, label_status_lcb, label_status_md,label_status_b2b,container_status_seq,cnee_name" _
                            & ")values",
                            i, i, strRefno, GridText(h, 0), GridText(h, 1), DateParam(GridText(h, 6)),
                            "1", GridText(d, 0), GridText(d, 1), GridText(d, 2), GridText(d, 3), GridText(d, 4), GridText(d, 5), GridText(d, 6),
                            GridText(d, 7), GridText(d, 8), GridText(d, 9), GridText(d, 10), GridText(d, 11), GridText(d, 12), GridText(d, 13), GridText(d, 14), GridText(d, 15), GridText(d, 16),
                            GridText(d, 17), GridText(d, 18), "", GridText(d, 19), GridText(d, 20), GridText(d, 21), GridText(d, 22), GridText(d, 23), GridText(d, 24), GridText(d, 25), GridText(d, 26), GridText(d, 27),
                            NumParam(GridText(d, 28)), GridText(d, 29), GridText(d, 30), Trim(sLoginUser), Now, GridText(d, 31), "N", "Y", "", "", "", "", "N", "N", "N", "N", "", "")
                    Next
                    ' Racks: number, description, container weight, last entry, container, sequence.
                    If tSub IsNot Nothing Then
                        For Each s As DataRow In tSub.Rows
                            ' Every rack row is filed under bill "1", matching the container rows
                            ' above; seq_no comes from column 5 of the rack grid.
                            SaveData("Insert INTO baplie_rack_det(reference_no,seq_no, bl_no, container_no, rack_no, rack_description, container_wt, last_entry)values",
                                strRefno, NumParam(GridText(s, 5)), "1", GridText(s, 4), GridText(s, 0), GridText(s, 1), NumParam(GridText(s, 2)), GridText(s, 3))
                        Next
                    End If

                ' An unknown document type leaves before any reference is generated or connection
                ' opened, so there is nothing to close or remove.
                Case Else
                    MsgBox("Please Choose Document Type Before Save")
                    Exit Sub
            End Select
            ' One connection carries every insert of the document and is closed only after the
            ' last one.
            Conn.CloseConnection(SqlConn)

            ' When the header insert affected no rows, the reference is neither recorded nor
            ' shown, and gen.Updaterefno is not called.
            If Success = True Then
                gen.Updaterefno(strDoc)
                sReferenceNo = strRefno
                lbRefno.Text = strRefno
                MsgBox("Data Save To Reference No. : " & strRefno)
            Else
                MsgBox("Save Data Unsuccess")
            End If
        Catch ex As Exception
            ' This catches failures from reference generation, from CDec or CDate on bad grid
            ' text, and from any SQL statement, and shows the full exception text.
            MsgBox(ex.ToString)
            Conn.CloseConnection(SqlConn)
            ' Nothing of a document that failed part way is kept.
            If strRefno <> "" Then
                ' Rows are removed from all eleven tables by reference_no, whichever document type
                ' was being saved. The delete text does not end with "values", so SaveData adds no
                ' list and binds only @p0.
                SqlConn = Conn.OpenConnection("")
                For Each strTable As String In New String() {"cusrep_edi", "cusrep_det_edi", "mman_edi", "mman_bl_edi", "hman_edi", "hman_bl_edi", "hman_cont_det", "hman_freight_det", "baplie_edi", "baplie_bl_edi", "baplie_rack_det"}
                    SaveData("Delete From " & strTable & " Where reference_no = @p0", strRefno)
                Next
                Conn.CloseConnection(SqlConn)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs one statement on SqlConn with the values as its parameters @p0, @p1, ... in order. An INSERT
    ''' given up to its "values" gets the list of those parameters.
    ''' </summary>
    Private Function SaveData(ByVal strSQL As String, ByVal ParamArray aValue() As Object) As Boolean
        ' EndsWith is case-sensitive, so each insert here ends its text in lowercase "values"; for
        ' example, three values add "(@p0,@p1,@p2)".
        If strSQL.EndsWith("values") Then strSQL = strSQL & SaveParams(aValue.Length)
        Dim cmd As New SqlCommand(strSQL, SqlConn)
        For i As Integer = 0 To aValue.Length - 1
            ' Parameter names follow argument positions. AddWithValue takes the SQL type from each
            ' value's .NET type, and DBNull.Value is sent as NULL.
            cmd.Parameters.AddWithValue("@p" & i.ToString, aValue(i))
        Next
        ' The result is True when at least one row is affected; exceptions are not caught here and
        ' reach the caller's Catch.
        Return cmd.ExecuteNonQuery() > 0
    End Function

    ''' <summary>
    ''' The VALUES list "(@p0,@p1,...)" of n parameters.
    ''' </summary>
    Private Function SaveParams(ByVal n As Integer) As String
        ' For n = 3, the loop builds "@p0,@p1,@p2", with a comma before every name but the first;
        ' n = 0 gives "()".
        Dim s As String = ""
        For i As Integer = 0 To n - 1
            If i > 0 Then s = s & ","
            s = s & "@p" & i.ToString
        Next
        Return "(" & s & ")"
    End Function

    Private Function GridText(ByVal r As DataRow, ByVal i As Integer) As String
        ' Columns are read by position, so reordering the bound table's columns changes every
        ' value saved. DBNull turns into "", and surrounding spaces are trimmed.
        Return Trim(r(i).ToString)
    End Function

    ''' <summary>
    ''' A grid number such as "1,500.500" as a decimal; blank is stored as NULL.
    ''' </summary>
    Private Function NumParam(ByVal s As String) As Object
        ' A lone "." is treated as blank as well, so it is stored as NULL rather than passed to
        ' gen.FormatNumber.
        If s = "" Or s = "." Then Return DBNull.Value
        ' The text gen.FormatNumber returns is converted by CDec. Non-numeric text throws, and
        ' btSave_Click's Catch removes the partly saved document.
        Return CDec(gen.FormatNumber(s, "2"))
    End Function

    ''' <summary>
    ''' A grid date such as "2025-01-15 08:00:00"; blank is stored as NULL.
    ''' </summary>
    Private Function DateParam(ByVal s As String) As Object
        If s = "" Then Return DBNull.Value
        ' CDate parses with the current culture and throws on text it cannot read, which ends the
        ' save through the caller's Catch.
        Return CDate(s)
    End Function

    ''' <summary>
    ''' The shipagent_code of the agent with this tax id (the import registers unknown agents under their tax
    ''' id), or the tax id itself when none is found.
    ''' </summary>
    Private Function AgentCode(ByVal strTax As String) As String
        ' The query runs on SqlConn, so this must be called only while btSave_Click has that
        ' connection open.
        Dim cmd As New SqlCommand("Select shipagent_code From shipagent Where tax_id = @p0", SqlConn)
        cmd.Parameters.AddWithValue("@p0", strTax)
        ' ExecuteScalar returns the first column of the first row, or Nothing when no row matches.
        ' If several agents share the tax id, whichever row the server returns first is used.
        Dim o As Object = cmd.ExecuteScalar()
        If o Is Nothing OrElse IsDBNull(o) Then Return strTax
        Return o.ToString
    End Function

End Class
