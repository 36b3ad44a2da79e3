' Searches cusrep_edi header and cusrep_det_edi detail records and lists them. It then creates an
' rmman_edi change document (doctype VSED) from the chosen record. btList_Click adds filters to
' the base query in sStr, which frmChg1_Load builds after setting sCaseSelect to "VSED", and fills
' lsSelect. Button1_Click_1 reads the reference number in column 1 of the selected row. It
' collects company data from profile, branch data from shipagent and the vessel name from
' callsign, then inserts one header row and one detail row. Each step opens SqlConn through Conn
' and closes it when done, and the global sReferenceNo decides whether Button1 creates anything.
Imports eman.BizObj
Public Class frmChgVSED
    ''' <summary>
    ''' Conn is the only route to the database here. Every handler opens SqlConn through it and
    ''' closes it again, including in the dropdown helpers' Catch blocks.
    ''' </summary>
    Private Conn As New Cls_connection(StrConn)
    Private Wlog As New Cls_WriteFile()
    Private gen As New cls_generate

    ''' <summary>
    ''' sSQLrec is replaced on every query. The dropdown helpers bind a ComboBox DataSource to one
    ''' of its tables, so the bound data is whatever the latest Set_Dropdown call loaded.
    ''' </summary>
    Private sSQLrec As New DataSet
    Private ds As New DataSet
    Private dt As DataTable
    Private dr As DataRow

    Private AnyData() As String
    Private wItem As ListViewItem

    ''' <summary>
    ''' sCaseSelect picks which table set the base query, the reference dropdown and the tax column
    ''' use. btList also uses it as the DataSet table name. Load sets it to "VSED", and both close
    ''' paths clear it.
    ''' </summary>
    Private sCaseSelect As String = ""
    ''' <summary>
    ''' sStr ends with a WHERE join condition, so btList can add its filters as plain " and ..."
    ''' clauses.
    ''' </summary>
    Private sStr As String = ""

    ''' <summary>
    ''' SqlText doubles single quotes for SQL string literals and turns Nothing into an empty
    ''' string, e.g. O'Neil becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

    ''' <summary>
    ''' Set_Dropdown runs the query and binds the ComboBox to the result, using display_name for the
    ''' text and value_name for SelectedValue. Any exception is swallowed after the connection is
    ''' closed, which leaves the box with its earlier binding.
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
    ''' Set_Dropdown2 writes each row's display_name value into the ComboBox text, so the last row
    ''' wins. An empty result leaves the text unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim dt As New DataTable
            Dim dr As DataRow
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt = sSQLrec.Tables(table_name)
            For Each dr In dt.Rows
                cb_name.Text = dr(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Builds a new rmman_edi change document from the selected cusrep reference. It needs a
    ''' selected list row and a blank sReferenceNo; if sReferenceNo is already set, the form closes
    ''' without inserting.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If lsSelect.SelectedItems.Count > 0 Then
            Dim sSql As String
            Dim sSql2 As String
            Dim sSql3 As String
            Dim vSql As String
            Dim bExValue As Boolean

            Dim CTRNrefno As String
            Dim DoctypeEx As String
            Dim ComTaxnoEx As String
            Dim ComBranchEx As String
            Dim ShipTaxnoEx As String
            Dim ShipBranchEx As String
            Dim CallsignEx As String
            Dim VesselEx As String
            Dim VoyEx As String
            Dim ArrivalEx As String
            Dim PODEx As String
            Dim ProcessInd As String
            Dim TransMode As String
            Dim ReferRef As String

            Dim Refno2 As String
            Dim XmlUserEx As String

            ' Every field starts as an empty string, so a lookup that finds no row leaves "" in
            ' the insert rather than an unset variable.
            If Trim(sReferenceNo) = "" Then
                Refno2 = ""
                CTRNrefno = ""
                ProcessInd = ""
                TransMode = ""
                ComTaxnoEx = ""
                ComBranchEx = ""
                XmlUserEx = ""
                ShipTaxnoEx = ""
                ShipBranchEx = ""
                PODEx = ""
                VoyEx = ""
                VesselEx = ""
                CallsignEx = ""
                DoctypeEx = ""
                sSql3 = ""
                ArrivalEx = ""
                ReferRef = ""
                ' Joins header to detail on reference_no for the reference in column 1 of the
                ' selected row. If the reference has several detail rows, the loop runs once for
                ' each, and the last row's voyage, arrival and port are kept.
                sSql2 = "Select h.received_ctrn_no,h.reference_no,d.arrival_date,h.processing_indicator,h.transport_mode,h.callsign,d.voyage,d.port_of_discharge,h.shipagent_tax_id,h.shipagent_branch  "
                sSql2 += " from cusrep_edi h,cusrep_det_edi d Where h.reference_no = d.reference_no and h.reference_no = '" & SqlText(lsSelect.SelectedItems(0).SubItems(1).Text) & "'"

                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sSql2, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")
                For Each dr In dt.Rows
                    CTRNrefno = dr("received_ctrn_no").ToString
                    ReferRef = dr("reference_no").ToString

                    Dim ds3 As New DataSet
                    Dim dt3 As New DataTable
                    Dim ds4 As New DataSet
                    Dim dt4 As New DataTable
                    Dim dr4 As Object
                    Dim dr5 As Object
                    Dim dr6 As Object
                    vSql = " Select * from profile "
                    ' The connection is closed and reopened before the profile query. The
                    ' shipagent and callsign lookups below then reuse this same open connection.
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    ds3 = Conn.SelectDataset(vSql, "profile", SqlConn)
                    dt3 = ds3.Tables("profile")
                    ' If profile holds more than one row, the last row's company tax number and
                    ' xml_user_id are used. The branch comes from a shipagent whose tax_id equals
                    ' that tax number, and a blank branch becomes "000000". With no matching
                    ' shipagent, ComBranchEx keeps its earlier value, "" on the first pass.
                    For Each dr4 In dt3.Rows
                        ComTaxnoEx = dr4("company_tax_no").ToString
                        sSql3 = " Select * from shipagent where tax_id = '" & SqlText(dr4("company_tax_no").ToString) & "'"
                        ds4 = Conn.SelectDataset(sSql3, "shipagent_tax", SqlConn)
                        dt4 = ds4.Tables("shipagent_tax")
                        For Each dr5 In dt4.Rows
                            ComBranchEx = dr5("shipagent_branch").ToString
                            If ComBranchEx = "" Then
                                ComBranchEx = "000000"
                            End If
                        Next
                        XmlUserEx = dr4("xml_user_id").ToString
                    Next

                    ProcessInd = dr("processing_indicator").ToString
                    TransMode = dr("transport_mode").ToString
                    CallsignEx = dr("callsign").ToString
                    ' The vessel name is looked up by callsign, and the last matching row wins;
                    ' with no match, VesselEx keeps its earlier value.
                    sSql3 = " Select * from callsign where callsign = '" & SqlText(CallsignEx) & "'"
                    ds4 = Conn.SelectDataset(sSql3, "callsign", SqlConn)
                    dt4 = ds4.Tables("callsign")
                    For Each dr6 In dt4.Rows
                        VesselEx = dr6("vessel").ToString
                    Next
                    VoyEx = dr("voyage").ToString
                    ArrivalEx = dr("arrival_date").ToString
                    PODEx = dr("port_of_discharge").ToString
                    ShipTaxnoEx = dr("shipagent_tax_id").ToString
                    ShipBranchEx = dr("shipagent_branch").ToString
                    ' A blank ship agent branch is stored as "000000", the same default used for
                    ' the company branch.
                    If ShipBranchEx = "" Then
                        ShipBranchEx = "000000"
                    End If
                    DoctypeEx = "VSED"
                Next
                ' The new reference number is taken before the insert, but gen.Updaterefno
                ' advances the RMMAN counter only after the header insert succeeds.
                Refno2 = gen.GenerateRefno("RMMAN", "")

                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                sSql = ""
                bExValue = False
                sSql = "Insert INTO rmman_edi(reference_no, doctype, received_ctrn_no, company_tax_no, company_branch, shipagent_tax_no, shipagent_branch, callsign, vessel, voyage, arrival_date, "
                sSql += "pod_pol, processing_indicator, mod_of_transport, xml_user_id, status, last_user, last_update, refer_referenceno)values"
                ' The arrival value is parsed with CDate under the current culture and written in
                ' the fixed invariant pattern yyyy-MM-dd HH:mm:ss, so the SQL literal does not
                ' depend on regional settings.
                sSql += "('" & SqlText(Refno2) & "','" & DoctypeEx & "','" & SqlText(CTRNrefno) & "','" & SqlText(ComTaxnoEx) & "','" & SqlText(ComBranchEx) & "','" & SqlText(ShipTaxnoEx) & "','" & SqlText(ShipBranchEx) & "','" & SqlText(CallsignEx) & "','" & SqlText(VesselEx) & "','" & SqlText(VoyEx) & "','" & CDate(ArrivalEx).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                ' The new header starts with status 'N', and last_update comes from the database
                ' server's getdate().
                sSql += SqlText(PODEx) & "','" & SqlText(ProcessInd) & "','" & SqlText(TransMode) & "','" & SqlText(XmlUserEx) & "','N','" & SqlText(sLoginUser) & "',getdate(),'" & SqlText(ReferRef) & "')"

                bExValue = Conn.Update_Insert_Delete_Data(sSql, SqlConn)
                ' After a successful header insert, sReferenceNo takes the new number, so a later
                ' pass through this handler skips creation. A single detail row is then added with
                ' seq_no 1, last_entry 'N' and label_status 'N'.
                If bExValue Then
                    sReferenceNo = Refno2
                    gen.Updaterefno("RMMAN")
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    sSql = "Insert INTO rmman_edi_det(reference_no,seq_no,doctype,last_entry,last_user,last_update,label_status)values"
                    sSql += "('" & SqlText(Refno2) & "',1,'" & DoctypeEx & "','N','" & SqlText(sLoginUser) & "',getdate(),'N')"
                    bExValue = Conn.Update_Insert_Delete_Data(sSql, SqlConn)

                End If
                Conn.CloseConnection(SqlConn)
            Else
                Conn.CloseConnection(SqlConn)
            End If
            sCaseSelect = ""
            Me.Close()
        Else
            ' Shown when no list row is selected; the form stays open.
            MsgBox("กรุณาเลือก Reference ที่ต้องการทำเอกสาร Change Manifest ก่อน")
        End If
    End Sub

    ''' <summary>
    ''' Closes without creating anything and clears sCaseSelect like the create path does.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        sCaseSelect = ""
        Me.Close()
    End Sub

    ''' <summary>
    ''' Builds the filter. A reference number in cbRefno overrides every other filter, including the
    ''' date range. The callsign filter uses SelectedValue, the bare callsign, not the "callsign |
    ''' vessel" display text. Both branches of each sql = "" test append the same clause.
    ''' </summary>
    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim sql As String = ""
        Dim sStr1 As String = ""

        If Not cbRefno.Text = "" Then
            sql &= " and cusrep_edi.reference_no = '" & SqlText(cbRefno.Text) & "'"
        Else
            If Not cbCallsign.Text = "" Then
                If sql = "" Then
                    sql &= " and cusrep_det_edi.callsign = '" & SqlText(Convert.ToString(cbCallsign.SelectedValue)) & "'"
                Else
                    sql &= " and cusrep_det_edi.callsign = '" & SqlText(Convert.ToString(cbCallsign.SelectedValue)) & "'"
                End If
            End If
            If Not txVoy.Text = "" Then
                If sql = "" Then
                    sql = " and cusrep_det_edi.voyage = '" & SqlText(txVoy.Text) & "'"
                Else
                    sql &= " and cusrep_det_edi.voyage = '" & SqlText(txVoy.Text) & "'"
                End If
            End If
            If sCaseSelect = "VSED" Then
                ' The VSED date range covers whole days, from 00:00:00 on the dtpArrival date to
                ' 23:59:59 on the dtpTo date, with invariant formatting.
                sql &= " and (cusrep_det_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and cusrep_det_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
            End If
        End If

        ' The result table is named after sCaseSelect, so dt is read back under that same name.
        sStr1 = sStr & sql
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sStr1, sCaseSelect, SqlConn)
        dt = sSQLrec.Tables(sCaseSelect)
        Dim SeqnoEx As String = ""
        Dim RefnoEx As String = ""
        Dim VoyEx As String = ""
        Dim Vessel As String = ""
        Dim ProcessInd As String = ""
        Dim ArrivalEx As String = ""
        Dim PODEx As String = ""
        Dim STaxnoEx As String = ""

        lsSelect.Items.Clear()
        ' For each result row, the vessel name is looked up by callsign on the still-open
        ' connection. It is reset to "" first, so a missing callsign shows a blank rather than the
        ' previous row's vessel.
        For Each dr In dt.Rows
            SeqnoEx = dr("seq_no").ToString
            RefnoEx = dr("reference_no").ToString
            VoyEx = dr("voyage").ToString

            Dim sSql As String
            Dim dsSql As New DataSet
            Dim dtSql As New DataTable

            sSql = " Select * from callsign where callsign = '" & SqlText(dr("callsign").ToString) & "'"
            dsSql = Conn.SelectDataset(sSql, "Callsign", SqlConn)
            dtSql = dsSql.Tables("Callsign")

            Dim drSql As Object

            Vessel = ""
            For Each drSql In dtSql.Rows
                Vessel = drSql("vessel").ToString
            Next

            ' The arrival date is parsed with CDate and shown as dd/MM/yyyy HH:mm:ss; the slashes
            ' and colons follow the current culture's separators.
            ArrivalEx = CDate(dr("arrival_date").ToString).ToString("dd/MM/yyyy HH:mm:ss")
            ProcessInd = dr("processing_indicator").ToString
            ' Known processing codes are shown as words, e.g. "23" shows as Import. Any other code
            ' is shown as stored.
            If ProcessInd = "22" Then
                ProcessInd = "Export"
            ElseIf ProcessInd = "23" Then
                ProcessInd = "Import"
            ElseIf ProcessInd = "24" Then
                ProcessInd = "Transit"
            ElseIf ProcessInd = "28" Then
                ProcessInd = "Transhiment"
            End If
            PODEx = dr("port_of_discharge").ToString
            ' The tax number column depends on the mode, but a shipagent found by shipagent_tax_id
            ' replaces it with the agent name, the last match winning.
            If sCaseSelect = "MMAN" Then
                STaxnoEx = dr("company_tax_no").ToString
            Else
                STaxnoEx = dr("shipagent_tax_id").ToString
            End If

            Dim sSql3 As String = " Select * from shipagent where tax_id = '" & SqlText(dr("shipagent_tax_id").ToString) & "'"
            dsSql = Conn.SelectDataset(sSql3, "shipagent", SqlConn)
            dtSql = dsSql.Tables("shipagent")
            For Each dr5 As Object In dtSql.Rows
                STaxnoEx = dr5("shipagent_name").ToString
            Next
            ' Column order is seq, reference, vessel, voyage, processing, port, arrival, agent.
            ' Button1_Click_1 reads the reference from SubItems(1).
            AnyData = New String() {SeqnoEx, RefnoEx, Vessel, VoyEx, ProcessInd, PODEx, ArrivalEx, STaxnoEx}
            wItem = New ListViewItem(AnyData)
            lsSelect.Items.Add(wItem)
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Pre-fills the callsign box with just the global sCallsignEx and the voyage with sVoyEx.
    ''' sCaseSelect is set to "VSED" right before the branch, so only the cusrep query is built on
    ''' load.
    ''' </summary>
    Private Sub frmChg1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        lsSelect.Items.Clear()
        cbRefno.SelectedValue = ""

        Dim str3 As String = ""
        str3 = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(sCallsignEx) & "'"
        Set_Dropdown(str3, "callsign", cbCallsign, "callsign", "callsign")
        txVoy.Text = sVoyEx

        sCaseSelect = "VSED"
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
    ''' Reloads the reference list from the table for the current mode each time the box opens. If
    ''' sCaseSelect matches no mode, str stays empty, and any exception from the query is swallowed
    ''' in Set_Dropdown.
    ''' </summary>
    Private Sub cbRefno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefno.DropDown
        Dim str As String = ""
        If sCaseSelect = "VSED" Then
            str = "Select reference_no From cusrep_edi order by reference_no"
        ElseIf sCaseSelect = "SAOPER" Then
            str = "Select reference_no From mman_edi order by reference_no"
        ElseIf sCaseSelect = "MMAN" Then
            str = "Select reference_no From hman_edi order by reference_no"
        ElseIf sCaseSelect = "CLIS" Then
            str = "Select reference_no From baplie_edi order by reference_no"
        End If
        Set_Dropdown(str, "reference_no", cbRefno, "reference_no", "reference_no")
    End Sub

    ''' <summary>
    ''' Lists every callsign as "callsign | vessel" for display, with the bare callsign as the
    ''' value.
    ''' </summary>
    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim str As String = ""
        str = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(str, "tblPort", cbCallsign, "Show", "callsign")
    End Sub

    ''' <summary>
    ''' Keeps the text before "|" and rebinds the box to that single callsign, so "ABC1 | SEA STAR"
    ''' is reduced to the part before the bar. The space before the bar stays in the string sent to
    ''' the query.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim str3 As String = ""
        Dim strAry() As String = Split(cbCallsign.Text, "|")
        str3 = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(strAry(0)) & "'"
        Set_Dropdown(str3, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    ''' <summary>
    ''' Repeats the Leave handling when focus is lost, running the same single-callsign rebind.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim str3 As String = ""
        Dim strAry() As String = Split(cbCallsign.Text, "|")
        str3 = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(strAry(0)) & "'"
        Set_Dropdown(str3, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    Private Sub lsSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsSelect.Click
        If lsSelect.SelectedItems.Count > 0 Then
            Dim sRefno As String = lsSelect.SelectedItems.Item(0).SubItems(1).Text
        End If
    End Sub

    ''' <summary>
    ''' Clears only the list and the reference text; callsign, voyage and dates keep their values
    ''' for the next search.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btClear.Click
        lsSelect.Items.Clear()
        cbRefno.Text = ""
    End Sub

End Class
