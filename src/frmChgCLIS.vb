''' <summary>
''' A form that picks cargo manifests from baplie_edi and copies chosen containers into
''' rmman_edi_det, creating an rmman_edi header when none exists. Load fixes sCaseSelect to "CLIS"
''' and builds the base query sStr. btList appends filters to sStr and fills lsSelect with one row
''' per manifest. Clicking a row runs SetGrid, which fills lsUpdate with that manifest's containers
''' from baplie_bl_edi. Button1 writes the checked ones. Load must run before btList, because the
''' base query and the table name both come from state that Load sets.
''' </summary>
Public Class frmChgCLIS
    ''' <summary>
    ''' Shared by every method; each database step opens the shared SqlConn through it and closes it
    ''' again.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim gen As New cls_generate
    ''' <summary>
    ''' Reused as the last result set by Set_Dropdown, btList and SetGrid; nothing in it is kept
    ''' between calls.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Selects which source tables the queries use and names the DataTable btList reads back; Load
    ''' sets it to "CLIS" and Button1 clears it just before closing.
    ''' </summary>
    Dim sCaseSelect As String = ""
    ''' <summary>
    ''' Base SELECT built in Load; in the CLIS case it already has a WHERE clause, so btList only
    ''' appends " and ..." conditions.
    ''' </summary>
    Dim sStr As String = ""

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal, e.g. A'B becomes
    ''' A''B; every value placed into SQL text in this form goes through it except fixed codes and
    ''' formatted dates.
    ''' </summary>
    Private Function SqlText(ByVal sValue As String) As String
        Return Replace(sValue, "'", "''")
    End Function

    ''' <summary>
    ''' Binds the combo to the named table of the query result and picks the display and value
    ''' columns. Any exception is swallowed after closing the connection, which leaves the combo as
    ''' it was. It returns no value.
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
    ''' Sets the combo's text from the display column of each row in turn, so the last row wins;
    ''' with no rows the text is left unchanged. Errors are swallowed as in Set_Dropdown.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim row As DataRow
            Dim oData As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            oData = sSQLrec.Tables(table_name)

            For Each row In oData.Rows
                cb_name.Text = row(display_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Imports the checked containers. If sReferenceNo is blank, it first creates an rmman_edi
    ''' header from the manifest of the checked containers. Containers are then added to
    ''' rmman_edi_det under sReferenceNo. Nothing happens when no container is checked.
    ''' </summary>
    Private Sub Button1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim bComplete As Boolean
        Dim sDoc As String
        Dim sReference_no As String
        Dim sCompany_tax_no As String
        Dim sCompany_branch As String

        ' With nothing checked the whole handler does nothing and the form stays open.
        If lsUpdate.CheckedItems.Count > 0 Then
            sDoc = "CLIS"
            sReference_no = ""

            bComplete = False
            If Trim(sReferenceNo) = "" Then
                Dim sSQL As String
                Dim standMessRefno As String = ""
                Dim xml_user_id As String = ""
                Dim processing_indicator As String = ""
                Dim callsign As String = ""
                Dim vessel As String = ""
                Dim voyage As String = ""
                Dim arrival_date As String = ""
                Dim shipagent_tax_id As String = ""
                Dim shipagent_branch As String = ""
                Dim pod_pol As String = ""
                Dim mod_of_transport As String = ""
                Dim refer_referenceno As String = ""

                ' SubItems(1) of a checked container is the manifest it was listed from, which
                ' stays set when List has cleared the selection in lsSelect.
                sSQL = "Select * from baplie_edi Where reference_no = '" & SqlText(lsUpdate.CheckedItems(0).SubItems(1).Text) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sSQL, "Cusrep", SqlConn)
                dt = ds.Tables("Cusrep")
                ' When several manifest rows match, each pass overwrites the header values, so the
                ' values from the last row are the ones inserted.
                For Each dr In dt.Rows
                    standMessRefno = dr("received_ctrn_no").ToString
                    refer_referenceno = dr("reference_no").ToString
                    Dim dsTax As New DataSet
                    Dim dtTax As New DataTable
                    Dim dsTax2 As New DataSet
                    Dim dtTax2 As New DataTable
                    Dim sSQLrec As String = ""

                    sSQLrec = " Select * from profile "
                    ' The connection is closed and reopened here, then stays open for the profile,
                    ' shipagent, callsign and bl lookups below.
                    Conn.CloseConnection(SqlConn)
                    SqlConn = Conn.OpenConnection("")
                    dsTax = Conn.SelectDataset(sSQLrec, "profile", SqlConn)
                    dtTax = dsTax.Tables("profile")
                    ' The company tax number and xml user come from the last profile row. The
                    ' branch comes from the last matching shipagent row, and a blank branch
                    ' becomes "000000".
                    For Each rowTax In dtTax.Rows
                        sCompany_tax_no = rowTax("company_tax_no").ToString

                        sSQLrec = " Select * from shipagent where tax_id = '" & SqlText(rowTax("company_tax_no").ToString) & "'"
                        dsTax2 = Conn.SelectDataset(sSQLrec, "shipagent_tax", SqlConn)
                        dtTax2 = dsTax2.Tables("shipagent_tax")
                        For Each rowTax2 In dtTax2.Rows
                            sCompany_branch = rowTax2("shipagent_branch").ToString
                            If sCompany_branch = "" Then
                                sCompany_branch = "000000"
                            End If
                        Next
                        xml_user_id = rowTax("xml_user_id").ToString
                    Next

                    processing_indicator = dr("processing_indicator").ToString
                    callsign = dr("callsign").ToString

                    sSQLrec = " Select * from callsign where callsign = '" & SqlText(callsign) & "'"
                    dsTax2 = Conn.SelectDataset(sSQLrec, "callsign", SqlConn)
                    dtTax2 = dsTax2.Tables("callsign")
                    For Each rowTax2 In dtTax2.Rows
                        vessel = rowTax2("vessel").ToString
                    Next

                    voyage = dr("voyage").ToString
                    arrival_date = dr("arrival_date").ToString
                    shipagent_tax_id = dr("shipagent_tax_id").ToString
                    shipagent_branch = dr("shipagent_branch").ToString

                    If shipagent_branch = "" Then
                        shipagent_branch = "000000"
                    End If

                    ' Only the first container row of the manifest is read. Indicator "22" takes
                    ' its pol and "23" takes its pod; any other indicator leaves pod_pol blank.
                    sSQLrec = " Select top 1 * from baplie_bl_edi Where reference_no = '" & SqlText(lsUpdate.CheckedItems(0).SubItems(1).Text) & "'"
                    dsTax2 = Conn.SelectDataset(sSQLrec, "detail", SqlConn)
                    dtTax2 = dsTax2.Tables("detail")
                    For Each rowTax2 In dtTax2.Rows
                        If processing_indicator = "22" Then
                            pod_pol = rowTax2("pol").ToString
                        ElseIf processing_indicator = "23" Then
                            pod_pol = rowTax2("pod").ToString
                        End If
                    Next

                    mod_of_transport = "1"
                Next

                ' The new RMMAN number is used as the header key. Updaterefno runs only once the
                ' header insert reports success.
                sReference_no = gen.GenerateRefno("RMMAN", "")

                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                sSQL = ""
                sSQL = "Insert INTO rmman_edi(reference_no, doctype, received_ctrn_no, company_tax_no, company_branch, shipagent_tax_no, shipagent_branch, callsign, vessel, voyage, arrival_date, "
                sSQL = sSQL + "pod_pol, processing_indicator, mod_of_transport, xml_user_id, status, last_user, last_update, refer_referenceno)values"
                sSQL = sSQL + "('" & SqlText(sReference_no) & "','" & sDoc & "','" & SqlText(standMessRefno) & "','" & SqlText(sCompany_tax_no) & "','" & SqlText(sCompany_branch) & "','"
                ' CDate needs arrival_date to hold a parseable date. The result is written in a
                ' fixed invariant format, so the SQL text does not depend on the machine's
                ' culture.
                sSQL = sSQL + SqlText(shipagent_tax_id) & "','" & SqlText(shipagent_branch) & "','" & SqlText(callsign) & "','" & SqlText(vessel) & "','" & SqlText(voyage) & "','" & CDate(arrival_date).ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','"
                sSQL = sSQL + SqlText(pod_pol) & "','" & SqlText(processing_indicator) & "','" & mod_of_transport & "','" & SqlText(xml_user_id) & "','N','" & SqlText(sLoginUser) & "',getdate(),'" & SqlText(refer_referenceno) & "')"
                bComplete = Conn.Update_Insert_Delete_Data(sSQL, SqlConn)

                If bComplete = True Then
                    ' Storing the new number in sReferenceNo makes the detail loop below file the
                    ' containers under it, and later imports reuse the same header.
                    sReferenceNo = sReference_no
                    gen.Updaterefno("RMMAN")
                End If
                Conn.CloseConnection(SqlConn)
                ' If the header insert failed, no container is written and the form stays open.
                If bComplete = False Then Exit Sub
            Else
                Conn.CloseConnection(SqlConn)
            End If

            ' Each checked row carries the layout SetGrid gives it: SubItems(1) is the manifest
            ' reference, (2) the container number, (7) the operator tax id and (8) the operator
            ' branch.
            For x As Integer = 0 To lsUpdate.Items.Count - 1
                If lsUpdate.Items(x).Checked Then
                    Dim sSQLdet As String = ""
                    Dim sConRefecode As String = ""
                    Dim sConOper As String = ""
                    Dim sConOperB As String = ""
                    Dim sConNo As String = ""
                    Dim iSeq As Integer = 0

                    SqlConn = Conn.OpenConnection("")
                    Dim ix_Data As Integer = 0

                    sReference_no = lsUpdate.Items(x).SubItems(1).Text
                    sConOper = lsUpdate.Items(x).SubItems(7).Text
                    sConOperB = lsUpdate.Items(x).SubItems(8).Text
                    sConNo = lsUpdate.Items(x).SubItems(2).Text

                    ' A container already present under sReferenceNo is skipped, so checking the
                    ' same container twice or importing again adds no duplicate.
                    ix_Data = Conn.SelectData("Select * From rmman_edi_det Where reference_no = '" & SqlText(sReferenceNo) & "' and container_no = '" & SqlText(sConNo) & "' ", "cnt", SqlConn)

                    If ix_Data > 0 Then

                    Else

                        Dim sSQL As String

                        ' The next sequence number is the current maximum plus one. For example,
                        ' existing seq_no 1, 2 and 3 give 4. With no rows yet, MAX returns NULL,
                        ' its text is empty, CInt throws, and the catch starts at 1.
                        sSQL = "Select max(seq_no) as maxs From rmman_edi_det Where reference_no = '" & SqlText(sReferenceNo) & "' "

                        Dim dsO As New DataSet
                        Dim dtO As New DataTable
                        dsO = Conn.SelectDataset(sSQL, "max", SqlConn)
                        dtO = dsO.Tables("max")
                        If dtO.Rows.Count > 0 Then
                            For Each rowO In dtO.Rows
                                Try
                                    iSeq = CInt(rowO("maxs").ToString) + 1
                                Catch ex As Exception
                                    iSeq = 1
                                End Try
                            Next
                        Else
                            iSeq = 1
                        End If

                        ' A blank operator branch is stored as "000000", the same default the
                        ' header uses.
                        If sConOperB = "" Then
                            sConOperB = "000000"
                        End If

                        Conn.CloseConnection(SqlConn)
                        SqlConn = Conn.OpenConnection("")
                        sSQLdet = "Insert INTO rmman_edi_det(reference_no,seq_no,doctype,operator_tax_no,operator_branch,container_no,last_entry,last_user,last_update,label_status)values"
                        sSQLdet = sSQLdet + "('" & SqlText(sReferenceNo) & "'," & iSeq.ToString & ",'" & sDoc & "','" & SqlText(sConOper) & "','" & SqlText(sConOperB) & "','" & SqlText(sConNo) & "','N','" & SqlText(sLoginUser) & "',getdate(),'N')"
                        bComplete = Conn.Update_Insert_Delete_Data(sSQLdet, SqlConn)
                    End If
                    Conn.CloseConnection(SqlConn)

                End If
            Next
            sCaseSelect = ""

            Me.Close()
        End If

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

    Private Sub btList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btList.Click
        Dim sQr As String = ""
        Dim sQ As String = ""
        ' A reference number alone decides the filter; the callsign, voyage and date pickers are
        ' ignored when it is filled.
        If cbRefno.Text <> "" Then
            If sCaseSelect = "VSED" Then
                sQr = sQr + " and cusrep_edi.reference_no = '" & SqlText(cbRefno.Text) & "'"
            Else
                If sQr = "" Then
                    sQr = sQr + " and baplie_edi.reference_no = '" & SqlText(cbRefno.Text) & "'"
                Else
                    sQr = sQr + " and baplie_edi.reference_no = '" & SqlText(cbRefno.Text) & "'"
                End If
            End If
        Else
            If cbCallsign.Text <> "" Then
                ' The typed text may be "callsign | vessel". The part before "|", trimmed, is used
                ' unless a bound value is selected, in which case that value is used.
                Dim sCallsign As String = Trim(Split(cbCallsign.Text, "|")(0))
                If cbCallsign.SelectedValue IsNot Nothing Then sCallsign = cbCallsign.SelectedValue.ToString
                If sQr = "" Then
                    sQr = sQr + " and baplie_edi.callsign = '" & SqlText(sCallsign) & "'"
                Else
                    sQr = sQr + " and baplie_edi.callsign = '" & SqlText(sCallsign) & "'"
                End If
            End If
            If txVoy.Text <> "" Then
                If sQr = "" Then
                    sQr = " and baplie_edi.voyage = '" & SqlText(txVoy.Text) & "'"
                Else
                    sQr = sQr + " and baplie_edi.voyage = '" & SqlText(txVoy.Text) & "'"
                End If
            End If

            ' The date range covers whole days inclusive: from midnight of dtpArrival to 23:59:59
            ' of dtpTo, formatted invariantly. When no reference is given, this filter is always
            ' applied.
            If sCaseSelect = "VSED" Then
                sQr = sQr + " and (cusrep_det_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and cusrep_det_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
            Else
                If sQr = "" Then
                    sQr = " and (baplie_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and baplie_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
                Else
                    sQr = sQr + " and (baplie_edi.arrival_date >= '" & dtpArrival.Value.ToString("yyyy-MM-dd 00:00:00", System.Globalization.CultureInfo.InvariantCulture) & "' and baplie_edi.arrival_date <= '" & dtpTo.Value.ToString("yyyy-MM-dd 23:59:59", System.Globalization.CultureInfo.InvariantCulture) & "')"
                End If
            End If
        End If
        sQ = sStr & sQr
        SqlConn = Conn.OpenConnection("")
        ' The result table is named by sCaseSelect, so the name used here must match the one read
        ' back on the next line.
        sSQLrec = Conn.SelectDataset(sQ, sCaseSelect, SqlConn)
        dt = sSQLrec.Tables(sCaseSelect)

        Dim seq_no As String = ""
        Dim refno As String = ""
        Dim voyage As String = ""
        Dim vessel As String = ""
        Dim proc As String = ""
        Dim ata As String = ""
        Dim pod As String = ""
        Dim agent As String = ""

        lsSelect.Items.Clear()
        ' The connection stays open through the loop for the per-row callsign and shipagent
        ' lookups and is closed after the last row.
        For Each dr In dt.Rows
            seq_no = dr("seq_no").ToString
            refno = dr("reference_no").ToString
            voyage = dr("voyage").ToString

            Dim dsVessel As New DataSet
            Dim dtVessel As New DataTable
            Dim sSQLrecVessel As String

            sSQLrecVessel = " Select * from callsign where callsign = '" & SqlText(dr("callsign").ToString) & "'"
            dsVessel = Conn.SelectDataset(sSQLrecVessel, "Callsign", SqlConn)
            dtVessel = dsVessel.Tables("Callsign")

            ' Reset for each manifest, so one with no callsign row shows a blank vessel rather
            ' than the previous row's vessel.
            vessel = ""
            For Each rowvessel In dtVessel.Rows
                vessel = rowvessel("vessel").ToString
            Next

            ' The display format uses "/" as a custom-format date separator, so the shown
            ' separator follows the current culture.
            ata = CDate(dr("arrival_date").ToString).ToString("dd/MM/yyyy HH:mm:ss")

            proc = dr("processing_indicator").ToString

            ' Known indicator codes get a readable label; any other code is shown as stored.
            If proc = "22" Then
                proc = "Export"
            ElseIf proc = "23" Then
                proc = "Import"
            ElseIf proc = "24" Then
                proc = "Transit"
            ElseIf proc = "28" Then
                proc = "Transhiment"
            End If

            pod = dr("port_of_discharge").ToString

            ' The agent starts as a tax number and is replaced by the shipagent name when a
            ' shipagent row with that tax id exists; otherwise the tax number is shown.
            If sCaseSelect = "MMAN" Then
                agent = dr("company_tax_no").ToString
            Else
                agent = dr("shipagent_tax_id").ToString
            End If

            Dim sSQLrecVessel2 As String

            sSQLrecVessel2 = " Select * from shipagent where tax_id = '" & SqlText(dr("shipagent_tax_id").ToString) & "'"
            dsVessel = Conn.SelectDataset(sSQLrecVessel2, "shipagent", SqlConn)
            dtVessel = dsVessel.Tables("shipagent")

            For Each rowvessel In dtVessel.Rows
                agent = rowvessel("shipagent_name").ToString
            Next

            ' The column order must match lsSelect's columns; lsSelect_Click reads the reference
            ' from index 1.
            AnyData = New String() {seq_no, refno, voyage, vessel, proc, ata, pod, agent}
            wItem = New ListViewItem(AnyData)
            lsSelect.Items.Add(wItem)

        Next
        Conn.CloseConnection(SqlConn)

    End Sub

    Private Sub frmChg1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()
        cbRefno.SelectedValue = ""
        Dim sSQL As String = ""

        ' The callsign combo starts bound to just the callsign passed in through sCallsignEx, and
        ' the voyage box starts from sVoyEx.
        sSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(sCallsignEx) & "'"
        Set_Dropdown(sSQL, "callsign", cbCallsign, "callsign", "callsign")
        txVoy.Text = sVoyEx

        ' Because this value is fixed, only the CLIS branch below builds sStr and cbRefno_DropDown
        ' lists only baplie_edi references.
        sCaseSelect = "CLIS"

        If sCaseSelect = "VSED" Then
            sStr = "Select cusrep_edi.seq_no,cusrep_edi.reference_no,cusrep_det_edi.voyage, cusrep_edi.callsign, cusrep_det_edi.arrival_date, cusrep_edi.processing_indicator, cusrep_det_edi.port_of_discharge, cusrep_edi.shipagent_tax_id "
            sStr = sStr + "From cusrep_edi,cusrep_det_edi Where cusrep_edi.reference_no = cusrep_det_edi.reference_no "
        ElseIf sCaseSelect = "SAOPER" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, shipagent_tax_id From mman_edi "
        ElseIf sCaseSelect = "MMAN" Then
            sStr = "Select seq_no,reference_no,voyage, callsign, arrival_date, processing_indicator, port_of_discharge, company_tax_no From hman_edi "
        ElseIf sCaseSelect = "CLIS" Then
            ' The join with baplie_bl_edi means only manifests that have container rows are
            ' listed, and DISTINCT lists each such manifest once.
            sStr = "Select distinct baplie_edi.seq_no,baplie_edi.reference_no,baplie_edi.voyage, baplie_edi.callsign, baplie_edi.arrival_date, baplie_edi.processing_indicator, baplie_edi.port_of_discharge, baplie_edi.shipagent_tax_id From baplie_edi,baplie_bl_edi Where baplie_edi.reference_no = baplie_bl_edi.reference_no"
        End If

        ' When a document reference was passed in, the form lists it straight away, as if List had
        ' been clicked.
        If Trim(sDocReferenceNo) <> "" Then
            cbRefno.Text = sDocReferenceNo
            btList_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The reference list is requeried each time the dropdown opens, so newly added manifests
    ''' appear without reopening the form.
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
        Set_Dropdown(sSQL, "reference_no", cbRefno, "reference_no", "reference_no")
    End Sub

    Private Sub cbCallsign_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.DropDown
        Dim sSQL As String = ""
        ' The list shows "callsign | vessel" but keeps the bare callsign as the value that btList
        ' prefers.
        sSQL = " Select callsign+' | '+vessel as Show,callsign  from callsign "
        Set_Dropdown(sSQL, "tblPort", cbCallsign, "Show", "callsign")
    End Sub

    ''' <summary>
    ''' Leaving the combo rebinds it to the one callsign before "|", so the shown text collapses to
    ''' the callsign itself. Split leaves the space that stood before "|".
    ''' </summary>
    Private Sub cbCallsign_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.Leave
        Dim sSQL As String = ""
        Dim sReturnValues() As String
        sReturnValues = Split(cbCallsign.Text, "|")
        sSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(sReturnValues(0)) & "'"
        Set_Dropdown(sSQL, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    ''' <summary>
    ''' Repeats the Leave rebinding when focus is lost.
    ''' </summary>
    Private Sub cbCallsign_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCallsign.LostFocus
        Dim sSQL As String = ""
        Dim sReturnValues() As String
        sReturnValues = Split(cbCallsign.Text, "|")
        sSQL = " Select callsign as Show,callsign  from callsign Where callsign = '" & SqlText(sReturnValues(0)) & "'"
        Set_Dropdown(sSQL, "callsign", cbCallsign, "callsign", "callsign")
    End Sub

    Private Sub lsSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsSelect.Click
        ' Only the first selected manifest is shown; its reference is in column 1.
        If lsSelect.SelectedItems.Count > 0 Then
            Dim refno As String = lsSelect.SelectedItems(0).SubItems(1).Text
            SetGrid(refno)
        End If
    End Sub
    ''' <summary>
    ''' Replaces the container list, so any earlier checks are lost. The first column is left blank,
    ''' and the other columns keep the indexes that Button1 reads.
    ''' </summary>
    Private Sub SetGrid(ByVal ReferenceNo As String)
        Dim sSQL As String = ""
        ' The connection is closed before the rows are copied, because the loop below needs no
        ' further queries.
        sSQL = "Select * from baplie_bl_edi where reference_no = '" & SqlText(ReferenceNo) & "' "
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sSQL, "t", SqlConn)
        dt = sSQLrec.Tables("t")
        Conn.CloseConnection(SqlConn)

        Dim con_no As String = ""
        Dim pol As String = ""
        Dim shed_no As String = ""
        Dim final_port As String = ""
        Dim con_code As String = ""
        Dim con_name As String = ""
        Dim conOper As String = ""
        Dim ConOperB As String = ""

        lsUpdate.Items.Clear()
        For Each dr In dt.Rows
            con_no = dr("container_no").ToString
            pol = dr("pol").ToString
            shed_no = dr("shed_number").ToString
            final_port = dr("final_port").ToString
            con_code = dr("container_sizetype").ToString
            conOper = dr("container_opt_tax_id").ToString
            ConOperB = dr("conrtainer_opt_branch").ToString

            AnyData = New String() {"", ReferenceNo, con_no, pol, shed_no, final_port, con_code, conOper, ConOperB}
            wItem = New ListViewItem(AnyData)
            lsUpdate.Items.Add(wItem)
        Next
    End Sub

    ''' <summary>
    ''' Clears only the lists and the reference; the callsign, voyage and dates stay as they were
    ''' for the next List.
    ''' </summary>
    Private Sub btClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClear.Click
        lsSelect.Items.Clear()
        lsUpdate.Items.Clear()
        cbRefno.Text = ""
    End Sub

    ''' <summary>
    ''' Checks every container row, so the next import takes the whole manifest.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        For x As Integer = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(x).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every container row, which turns the import button into a no-op until rows are
    ''' checked again.
    ''' </summary>
    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        For x As Integer = 0 To lsUpdate.Items.Count - 1
            lsUpdate.Items(x).Checked = False
        Next
    End Sub
End Class
