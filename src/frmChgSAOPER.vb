' Lets the user find manifest headers in mman_edi, view the active container operators of one, and
' copy the checked operators into an rmman_edi record with doctype SAOPER. Load fixes sCaseSelect
' and the base query sStr, and List and the reference dropdown read both of them. List fills
' lsSelect, clicking a row calls SetGrid to fill lsUpdate, and the confirm button reads the
' checked lsUpdate rows. The confirm button creates one rmman_edi header from the first checked
' operator's manifest when sReferenceNo is blank, then adds detail rows under sReferenceNo. Each
' database step opens and closes the shared SqlConn through Conn and builds SQL by concatenation,
' with quoted text passed through SqlQuote.
Imports System.Data.SqlClient

Public Class frmChgSAOPER

    ''' <summary>
    ''' Wrapper used for every open, select, execute and close call; methods reopen SqlConn per step
    ''' instead of keeping one connection alive.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim gen As New cls_generate
    ''' <summary>
    ''' Form-level result holders that each query overwrites, so only the latest result set is kept.
    ''' </summary>
    Dim sSQLrec As New DataSet, ds As New DataSet
    Dim dt As DataTable, dr As DataRow
    ''' <summary>
    ''' Scratch values reused to build each ListView row in List and SetGrid.
    ''' </summary>
    Dim AnyData() As String, wItem As ListViewItem
    ''' <summary>
    ''' Chooses the base query, the reference dropdown source and the result table name; Load sets
    ''' it to SAOPER and the confirm button blanks it before closing.
    ''' </summary>
    Dim sCaseSelect As String = ""
    ''' <summary>
    ''' Base SELECT chosen in Load; List appends its WHERE or AND clauses to it.
    ''' </summary>
    Dim sStr As String = ""

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlQuote(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function

    ''' <summary>
    ''' Binds the combo to the whole result table, so the list shows display_name while
    ''' SelectedValue returns value_name. Any exception is swallowed after closing the connection,
    ''' leaving the combo bound as before.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, _
                                   ByVal cb_name As ComboBox, ByVal display_name As String, _
                                   ByVal value_name As String)
        Try
            ' Stores the fresh connection in the shared SqlConn, which the catch block closes as
            ' well.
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
    ''' Sets the combo text to display_name of each row in turn, so the last row's value is what
    ''' remains; no rows leaves the text unchanged.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, _
                                  ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim t As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            t = sSQLrec.Tables(table_name)
            For Each dr As DataRow In t.Rows
                cb_name.Text = dr(display_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' With no operator checked nothing happens and the form stays open. Otherwise it ensures a
    ''' header exists under sReferenceNo, adds detail rows for the checked operators and closes the
    ''' form.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If lsUpdate.CheckedItems.Count > 0 Then
            Dim sRefno As String = ""
            Dim sDoctype As String = ""
            Dim bResult As Boolean = False
            'Insert Record into Rmman_edi_det Table
            '================================================================================================================
            sDoctype = "SAOPER"

            ' When sReferenceNo already holds a value, header creation is skipped and the details
            ' are added under that reference.
            If Trim(sReferenceNo) = "" Then

                Dim strsql As String = ""
                Dim sReceiveCtrn As String = ""
                Dim sCompanyTaxNo As String = ""
                Dim sCompanyBranch As String = ""
                Dim sShipAgentTaxNo As String = ""
                Dim sShipAgentBranch As String = ""
                Dim sCallsign As String = ""
                Dim sVessel As String = ""
                Dim sVoyage As String = ""
                Dim sArrivalDate As String = ""
                Dim sPodPol As String = ""
                Dim sProcessIndicator As String = ""
                Dim sModTrans As String = ""
                Dim sXMLUserID As String = ""
                Dim sReferNo As String = ""
                Dim ms_sql2 As String = ""
                ' SubItems(1) of a checked operator is the manifest it was listed from, which
                ' stays set when List has cleared the selection in lsSelect.
                Dim sSQL As String = "Select * from mman_edi Where reference_no = '" & SqlQuote(lsUpdate.CheckedItems(0).SubItems(1).Text) & "'"
                SqlConn = Conn.OpenConnection("")

                ' Source manifest data for the new header is read from mman_edi by the reference
                ' of the first checked row.
                ds = Conn.SelectDataset(sSQL, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")


                ' Each matching row overwrites the values, so the last one wins. With no row,
                ' sArrivalDate stays empty and the CDate call in the insert raises an exception
                ' that nothing here catches.
                For Each dr In dt.Rows
                    sReceiveCtrn = dr("received_ctrn_no").ToString
                    sReferNo = dr("reference_no").ToString
                    Dim sds As DataSet = New DataSet
                    Dim sdt As DataTable = New DataTable
                    Dim sRds As DataSet = New DataSet
                    Dim sRdt As DataTable = New DataTable
                    Dim ms_sql As String = ""

                    ms_sql = " Select * from profile "
                    ' The connection is closed and reopened before the profile read; the shipagent
                    ' and callsign queries that follow reuse this connection.
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    sds = Conn.SelectDataset(ms_sql, "profile", SqlConn)
                    sdt = sds.Tables("profile")

                    ' Company tax number and XML user ID come from profile; if it holds several
                    ' rows, the last row's values are used.
                    For Each r In sdt.Rows
                        sCompanyTaxNo = r("company_tax_no").ToString


                        ' Company branch is taken from the shipagent row whose tax_id equals the
                        ' company tax number; with no match it keeps its previous value, which is
                        ' empty on the first pass.
                        ms_sql2 = " Select * from shipagent where tax_id = '" & SqlQuote(r("company_tax_no").ToString) & "'"
                        sRds = Conn.SelectDataset(ms_sql2, "shipagent_tax", SqlConn)
                        sRdt = sRds.Tables("shipagent_tax")
                        For Each rt In sRdt.Rows
                            sCompanyBranch = rt("shipagent_branch").ToString
                            ' A blank branch is written as 000000.
                            If sCompanyBranch = "" Then
                                sCompanyBranch = "000000"
                            End If
                        Next
                        sXMLUserID = r("xml_user_id").ToString
                    Next

                    sProcessIndicator = dr("processing_indicator").ToString
                    sCallsign = dr("callsign").ToString
                    '------------
                    ms_sql2 = " Select * from callsign where callsign = '" & SqlQuote(sCallsign) & "'"
                    ' Vessel name comes from the callsign table and stays empty when the callsign
                    ' is not found.
                    sRds = Conn.SelectDataset(ms_sql2, "callsign", SqlConn)
                    sRdt = sRds.Tables("callsign")
                    For Each rt In sRdt.Rows
                        sVessel = rt("vessel").ToString
                    Next
                    '--------------
                    sVoyage = dr("voyage").ToString
                    sArrivalDate = dr("arrival_date").ToString
                    sPodPol = dr("port_of_discharge").ToString
                    sShipAgentTaxNo = dr("shipagent_tax_id").ToString
                    sShipAgentBranch = dr("shipagent_branch").ToString
                    ' A blank ship agent branch is stored as 000000, the same default used for the
                    ' company and operator branches.
                    If sShipAgentBranch = "" Then
                        sShipAgentBranch = "000000"
                    End If
                    ' Mode of transport is fixed at 1 for every header.
                    sModTrans = "1"
                Next

                ' A new RMMAN reference is generated here, and the counter is advanced through
                ' Updaterefno only after the insert succeeds.
                sRefno = gen.GenerateRefno("RMMAN", "")

                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                strsql = ""
                strsql = "Insert INTO rmman_edi(reference_no, doctype, received_ctrn_no, company_tax_no, company_branch, shipagent_tax_no, shipagent_branch, callsign, vessel, voyage, arrival_date, "
                strsql = strsql & "pod_pol, processing_indicator, mod_of_transport, xml_user_id, status, last_user, last_update, refer_referenceno)values"
                ' Arrival date is parsed with CDate under the current culture, then written in
                ' invariant yyyy-MM-dd HH:mm:ss form so the text does not depend on the machine's
                ' locale.
                strsql = strsql & "('" & SqlQuote(sRefno) & "','" & SqlQuote(sDoctype) & "','" & SqlQuote(sReceiveCtrn) & "','" & SqlQuote(sCompanyTaxNo) & "','" & SqlQuote(sCompanyBranch) & "','" & SqlQuote(sShipAgentTaxNo) & "','" & SqlQuote(sShipAgentBranch) & "','" & SqlQuote(sCallsign) & "','" & SqlQuote(sVessel) & "','" & SqlQuote(sVoyage) & "','" & CDate(sArrivalDate).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                ' The header starts with status N and takes last_update from the server clock
                ' through getdate(). refer_referenceno keeps the source manifest reference.
                strsql = strsql & SqlQuote(sPodPol) & "','" & SqlQuote(sProcessIndicator) & "','" & SqlQuote(sModTrans) & "','" & SqlQuote(sXMLUserID) & "','N','" & SqlQuote(sLoginUser) & "',getdate(),'" & SqlQuote(sReferNo) & "')"

                bResult = Conn.Update_Insert_Delete_Data(strsql, SqlConn)
                If bResult = True Then
                    ' Storing the new reference in the shared sReferenceNo is what makes the
                    ' detail loop below insert under this header.
                    sReferenceNo = sRefno
                    gen.Updaterefno("RMMAN")
                End If
                Conn.CloseConnection(SqlConn)
                ' If the header insert fails, no detail rows are written.
                If bResult = False Then Exit Sub
            Else
                ' Closes the shared connection before the detail loop, which opens its own
                ' connection for each row.
                Conn.CloseConnection(SqlConn)
            End If
            '========================================================================================================================

            For iCtr As Integer = 0 To lsUpdate.Items.Count - 1
                ' Only checked rows are written; their columns follow the order built in SetGrid:
                ' reference, operator tax no, branch, no_hbl.
                If lsUpdate.Items(iCtr).Checked = True Then
                    Dim strsql As String = ""
                    Dim strsql2 As String = ""
                    Dim sOperatorTaxNO As String = ""
                    Dim sOperatorBranch As String = ""
                    Dim sRefnum As String = ""
                    Dim iSeqNo As Integer = 0
                    SqlConn = Conn.OpenConnection("")
                    Dim ichk As Integer = 0
                    sRefno = lsUpdate.Items(iCtr).SubItems(1).Text
                    sOperatorTaxNO = lsUpdate.Items(iCtr).SubItems(2).Text
                    sOperatorBranch = lsUpdate.Items(iCtr).SubItems(3).Text
                    ' no_hbl is inserted below without quotes, so it has to be numeric text for
                    ' the statement to run.
                    sRefnum = lsUpdate.Items(iCtr).SubItems(4).Text

                    ' An operator whose tax number is already under this header is skipped, so
                    ' repeating the action adds no duplicates; the branch is not part of the
                    ' check.
                    ichk = Conn.SelectData("Select * From rmman_edi_det Where reference_no = '" & SqlQuote(sReferenceNo) & "' and operator_tax_no = '" & SqlQuote(sOperatorTaxNO) & "' ", "cnt", SqlConn)
                    If ichk > 0 Then
                    Else

                        Dim strsqlc As String = ""
                        ' The next sequence number is the header's highest seq_no plus one, e.g.
                        ' max 3 gives 4. With no details, MAX returns NULL, its text is empty,
                        ' CInt throws and the catch sets 1.
                        strsqlc = "Select max(seq_no) as maxs From rmman_edi_det Where reference_no = '" & SqlQuote(sReferenceNo) & "' "
                        Dim ds As DataSet = New DataSet
                        Dim dta As DataTable = New DataTable
                        ds = Conn.SelectDataset(strsqlc, "max", SqlConn)
                        dta = ds.Tables("max")

                        If dta.Rows.Count > 0 Then
                            For Each r In dta.Rows
                                Try
                                    iSeqNo = CInt(r("maxs").ToString) + 1
                                Catch ex As Exception
                                    iSeqNo = 1
                                End Try
                            Next
                        Else
                            iSeqNo = 1
                        End If

                        ' Blank operator branch is stored as 000000.
                        If sOperatorBranch = "" Then sOperatorBranch = "000000"

                        Conn.CloseConnection(SqlConn)
                        SqlConn = Conn.OpenConnection("")
                        strsql = "Insert INTO rmman_edi_det(reference_no,seq_no,doctype,operator_tax_no,operator_branch,NOHBL,last_entry,last_user,last_update,label_status)values"
                        strsql = strsql & "('" & SqlQuote(sReferenceNo) & "'," & iSeqNo.ToString & ",'" & SqlQuote(sDoctype) & "','" & SqlQuote(sOperatorTaxNO) & "','" & SqlQuote(sOperatorBranch) & "'," & sRefnum & ",'N','" & SqlQuote(sLoginUser) & "',getdate(),'N')"
                        ' The result of each detail insert is not checked; the loop goes on to the
                        ' next checked row either way.
                        bResult = Conn.Update_Insert_Delete_Data(strsql, SqlConn)

                    End If
                    Conn.CloseConnection(SqlConn)
                End If
            Next
            ' The form closes after processing, whatever the outcome of the individual inserts.
            sCaseSelect = ""
            Me.Close()
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A reference number, when given, is the only filter. Otherwise the callsign and voyage
    ''' filters are ANDed with an arrival range that always applies, from the From day at 00:00:00
    ''' to the To day at 23:59:59, so both whole days are included.
    ''' </summary>
    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim sSearch As String = ""
        Dim sQuery As String = ""
        Dim sSeq As String = ""
        Dim sRefno As String = ""
        Dim sVessel As String = ""
        Dim sVoyage As String = ""
        Dim sProcessIndicator As String = ""
        Dim sETA As String = ""
        Dim spod As String = ""
        Dim sShipAgent As String = ""
        Dim sRcvNo As String = ""

        If cbRefno.Text <> "" Then
            If sCaseSelect = "VSED" Then
                ' The VSED base query already has a Where clause, so its filters begin with "and".
                sSearch = sSearch & " and cusrep_edi.reference_no = '" & SqlQuote(cbRefno.Text) & "'"
            Else
                If sSearch = "" Then
                    sSearch = sSearch & " Where mman_edi.reference_no = '" & SqlQuote(cbRefno.Text) & "'"
                Else
                    sSearch = sSearch & " and mman_edi.reference_no = '" & SqlQuote(cbRefno.Text) & "'"
                End If
            End If
        Else

            If cbCallsign.Text <> "" Then
                If sSearch = "" Then
                    ' Filters on SelectedValue, the bare callsign code, and not on the "callsign |
                    ' vessel" display text.
                    sSearch = sSearch & " Where mman_edi.callsign = '" & SqlQuote(Convert.ToString(cbCallsign.SelectedValue)) & "'"
                Else
                    sSearch = sSearch & " and mman_edi.callsign = '" & SqlQuote(Convert.ToString(cbCallsign.SelectedValue)) & "'"
                End If
            End If

            If txVoy.Text <> "" Then
                If sSearch = "" Then
                    sSearch = " Where mman_edi.voyage = '" & SqlQuote(txVoy.Text) & "'"
                Else
                    sSearch = sSearch & " and mman_edi.voyage = '" & SqlQuote(txVoy.Text) & "'"
                End If
            End If


            If sCaseSelect = "VSED" Then
                sSearch = sSearch & " and (cusrep_det_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and cusrep_det_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
            Else
                If sSearch = "" Then
                    sSearch = " Where (mman_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and mman_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
                Else
                    sSearch = sSearch & " and (mman_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and mman_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
                End If
            End If

        End If

        sQuery = sStr & sSearch

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sQuery, sCaseSelect, SqlConn)
        ' The result table is named after sCaseSelect, matching the name passed to SelectDataset
        ' just above.
        dt = sSQLrec.Tables(sCaseSelect)
        sSeq = "" : sRefno = "" : sVessel = "" : sVoyage = "" : sProcessIndicator = "" : sETA = "" : sShipAgent = "" : sRcvNo = "" : spod = ""
        lsSelect.Items.Clear()
        For Each dr In dt.Rows
            ' The base query must return seq_no, reference_no, voyage, received_ctrn_no, callsign,
            ' arrival_date, processing_indicator, port_of_discharge and shipagent_tax_id.
            sSeq = dr("seq_no").ToString : sRefno = dr("reference_no").ToString : sVoyage = dr("voyage").ToString : sRcvNo = dr("received_ctrn_no").ToString
            Dim cds As DataSet = New DataSet : Dim cdt As DataTable = New DataTable
            Dim sql As String = " Select * from callsign where callsign = '" & SqlQuote(dr("callsign").ToString) & "'"
            cds = Conn.SelectDataset(sql, "Callsign", SqlConn)
            cdt = cds.Tables("Callsign")
            ' The vessel is reset for each row so that a missing callsign shows a blank vessel and
            ' not the previous row's name.
            sVessel = ""
            For Each r In cdt.Rows
                sVessel = r("vessel").ToString
            Next
            ' ETA is shown as dd/MM/yyyy HH:mm:ss after parsing the stored value with CDate.
            sETA = CDate(dr("arrival_date").ToString).ToString("dd/MM/yyyy HH:mm:ss")
            sProcessIndicator = dr("processing_indicator").ToString
            ' Processing indicator codes 22, 23, 24 and 28 are shown as labels; any other code is
            ' shown as stored.
            If sProcessIndicator = "22" Then
                sProcessIndicator = "Export"
            ElseIf sProcessIndicator = "23" Then
                sProcessIndicator = "Import"
            ElseIf sProcessIndicator = "24" Then
                sProcessIndicator = "Transit"
            ElseIf sProcessIndicator = "28" Then
                sProcessIndicator = "Transhiment"
            End If
            spod = dr("port_of_discharge").ToString
            ' Ship agent starts as a tax number and is replaced by shipagent_name when a shipagent
            ' row matches shipagent_tax_id; with no match the tax number is shown.
            If sCaseSelect = "MMAN" Then
                sShipAgent = dr("company_tax_no").ToString
            Else
                sShipAgent = dr("shipagent_tax_id").ToString
            End If
            sql = " Select * from shipagent where tax_id = '" & SqlQuote(dr("shipagent_tax_id").ToString) & "'"
            cds = Conn.SelectDataset(sql, "shipagent", SqlConn)
            cdt = cds.Tables("shipagent")
            For Each r In cdt.Rows
                sShipAgent = r("shipagent_name").ToString
            Next
            ' Column order of lsSelect; SubItems(1) is the reference that lsSelect_Click and the
            ' confirm button rely on.
            AnyData = New String() {sSeq, sRefno, sVoyage, sVessel, sProcessIndicator, sETA, spod, sShipAgent, sRcvNo}
            wItem = New ListViewItem(AnyData)
            lsSelect.Items.Add(wItem)
        Next
        Conn.CloseConnection(SqlConn)
    End Sub

    Private Sub frmChg1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FocusOnDropDown(Me)
        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()

        ' Clears any selection in the reference combo before the form is used.
        cbRefno.SelectedValue = ""
        'Search Callsign
        Dim sSQL As String = ""
        ' The callsign combo is preloaded with just the sCallsignEx entry, so its SelectedValue is
        ' already set for List, and the voyage box is filled from sVoyEx.
        sSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlQuote(sCallsignEx) & "'"
        Set_Dropdown(sSQL, "callsign", Me.cbCallsign, "callsign", "callsign")
        txVoy.Text = sVoyEx

        ' Fixed to SAOPER, so only the mman_edi base query and dropdown branches take effect here.
        sCaseSelect = "SAOPER"
        If sCaseSelect = "VSED" Then
            sStr = "Select cusrep_edi.seq_no,cusrep_edi.reference_no,cusrep_det_edi.voyage, cusrep_edi.callsign, cusrep_det_edi.arrival_date, cusrep_edi.processing_indicator, cusrep_det_edi.port_of_discharge, cusrep_edi.shipagent_tax_id From cusrep_edi,cusrep_det_edi Where cusrep_edi.reference_no = cusrep_det_edi.reference_no "
        ElseIf sCaseSelect = "SAOPER" Then
            sStr = "Select * From mman_edi "
        ElseIf sCaseSelect = "MMAN" Then
            sStr = "Select * From hman_edi "
        ElseIf sCaseSelect = "CLIS" Then
            sStr = "Select distinct baplie_edi.seq_no,baplie_edi.reference_no,baplie_edi.voyage, baplie_edi.callsign, baplie_edi.arrival_date, baplie_edi.processing_indicator, baplie_edi.port_of_discharge, baplie_edi.shipagent_tax_id, baplie_edi.received_ctrn_no From baplie_edi,baplie_bl_edi Where baplie_edi.reference_no = baplie_bl_edi.reference_no"
        End If

        ' When a document reference is passed in, the list runs straight away filtered by that
        ' reference.
        If Trim(sDocReferenceNo) <> "" Then
            Me.cbRefno.Text = sDocReferenceNo
            btList_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Reloads all references of the current header table each time the list opens.
    ''' </summary>
    Private Sub cbRefno_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRefno.DropDown
        Dim sSQL As String = ""
        If sCaseSelect = "VSED" Then
            sSQL = "Select reference_no From cusrep_edi order by reference_no"
        ElseIf sCaseSelect = "SAOPER" Then
            sSQL = "Select reference_no From mman_edi order by reference_no"
        ElseIf sCaseSelect = "MMAN" Then
            sSQL = "Select reference_no From hman_edi order by reference_no"
        ElseIf sCaseSelect = "CLIS" Then
            sSQL = "Select reference_no From baplie_edi order by reference_no"
        End If
        Set_Dropdown(sSQL, "reference_no", Me.cbRefno, "reference_no", "reference_no")
    End Sub

    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim sSQL As String = ""
        ' Shows "callsign | vessel" in the list while SelectedValue stays the bare callsign code.
        sSQL = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(sSQL, "tblPort", Me.cbCallsign, "Show", "callsign")
    End Sub

    ''' <summary>
    ''' Takes the text before the first '|' (the whole text if there is none) and rebinds the combo
    ''' to that one callsign, so a chosen "code | vessel" entry becomes just the code; an unknown
    ''' code leaves the list empty.
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim sSQL As String = ""
        Dim sText() As String
        sText = Split(cbCallsign.Text, "|")
        sSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlQuote(sText(0)) & "'"
        Set_Dropdown(sSQL, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    ''' <summary>
    ''' Does the same rebinding as Leave, so it runs again when the combo loses focus.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim sSQL As String = ""
        Dim sText() As String
        sText = Split(cbCallsign.Text, "|")
        sSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlQuote(sText(0)) & "'"
        Set_Dropdown(sSQL, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    Private Sub lsSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsSelect.Click
        ' The local sReferenceNo hides the shared one, so clicking a row never changes the header
        ' target used by the confirm button.
        If lsSelect.SelectedItems.Count > 0 Then
            Dim sReferenceNo As String = ""
            sReferenceNo = lsSelect.SelectedItems(0).SubItems(1).Text
            SetGrid(sReferenceNo)
        End If
    End Sub

    Private Sub SetGrid(ByVal ReferenceNo As String)
        ' Only operator rows with label_status A are listed, ordered by seq_no converted to int so
        ' that 10 sorts after 9.
        Dim sGridSQL As String = "Select * from mman_bl_edi where reference_no = '" & SqlQuote(ReferenceNo) & "' and label_status = 'A' order by CAST(seq_no AS int)"

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sGridSQL, "t", SqlConn)
        dt = sSQLrec.Tables("t")
        Conn.CloseConnection(SqlConn)

        Dim sSeq As String = ""
        Dim sRefNo As String = ""
        Dim sOperatorTaxNo As String = ""
        Dim sOperatorBranch As String = ""
        Dim sNoHbl As String = ""
        Dim sNoContainer As String = ""
        Dim sTotalPackage As String = ""
        Dim sGrosswt As String = ""
        lsUpdate.Items.Clear()
        For Each dr In dt.Rows

            ' The first column is left blank, and every row carries the selected manifest
            ' reference in SubItems(1).
            sSeq = ""
            sRefNo = ReferenceNo
            sOperatorTaxNo = dr("container_opt_tax_id").ToString
            sOperatorBranch = dr("container_opt_branch").ToString : sNoHbl = dr("no_hbl").ToString : sNoContainer = dr("no_container").ToString
            sTotalPackage = dr("total_pkg").ToString : sGrosswt = dr("gwt").ToString
            AnyData = New String() {sSeq, sRefNo, sOperatorTaxNo, sOperatorBranch, sNoHbl, sNoContainer, sTotalPackage, sGrosswt}
            wItem = New ListViewItem(AnyData)
            lsUpdate.Items.Add(wItem)

        Next

    End Sub

    ''' <summary>
    ''' Clears both lists and the reference text; the callsign, voyage and date filters keep their
    ''' values.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()
        cbRefno.Text = ""
    End Sub

    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        Dim iCtr As Integer = 0

        ' Checks every operator row so that all of them are written on confirm.
        For iCtr = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(iCtr).Checked = True
        Next

    End Sub

    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        Dim iCtr As Integer = 0

        ' Unchecks every operator row, which makes the confirm button do nothing until a row is
        ' checked again.
        For iCtr = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(iCtr).Checked = False
        Next


    End Sub
End Class
