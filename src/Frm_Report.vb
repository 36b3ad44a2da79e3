' Builds a cargo manifest for the reference in sReferenceNo, either as a Crystal Reports view or
' as an exported Excel file. Button1_Click picks one filter (all, shed, BL, place of delivery or
' port of loading) from the check boxes and passes it to SetReport, which loads header, bill and
' container rows into lists and binds them to the report layout. btExcel_Click builds a CSV
' through HExcel (header block) and then DExcel (bill and container lines), and has Excel save it
' again as an .xls file. The drop-down handlers fill the filter combo boxes from values of the
' same reference. Cargo type and movement selections narrow the bill queries in both paths, and
' each data step opens the shared SqlConn, runs its queries and closes it again.
Imports System.Data.SqlClient
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class Frm_Report
    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String
    ''' <summary>
    ''' Conn is built from StrConn, and every query in this form goes through its OpenConnection,
    ''' SelectDataset, SelectData and CloseConnection calls.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate
    ''' <summary>
    ''' sSQLrec holds the last dataset fetched. Set_Dropdown, SetReport, SetCursorDDL, HExcel and
    ''' DExcel all overwrite it, so its tables are only current right after the call that filled it.
    ''' A combo box bound to one of its tables keeps that table object after the field is
    ''' reassigned.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Private sSQLda As New SqlClient.SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' dt and dr are class-level and are reused as loop variables by SetReport, HExcel and DExcel,
    ''' and dt also by SetCursorDDL. Each method reloads them before use, so no method may depend on
    ''' a value another one left behind.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    ''' <summary>
    ''' Path of the main layout file beside the executable. SetReport and DExcel switch it to
    ''' CargoManifest_del.rpt when filtering by place of delivery, and nothing in this class
    ''' switches it back, so later reports on the same form instance keep that layout.
    ''' </summary>
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\CargoManifest.rpt"
    Dim CurrentSubReports As String = My.Application.Info.DirectoryPath & "\SubCargoManifest.rpt"
    ''' <summary>
    ''' charcd is the double-quote character. The CSV writers wrap text fields in it, so commas and
    ''' CR LF breaks inside a field stay in one cell.
    ''' </summary>
    Dim charcd As String = Convert.ToChar(34)

    ''' <summary>
    ''' Doubles each single quote so a value can sit inside a quoted SQL literal; for example SHIP'S
    ''' becomes SHIP''S. The readers below undo the same doubling on stored text with Replace("''",
    ''' "'").
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Key codes below 32, such as Tab (9), Enter (13), Shift (16) and Escape (27), call DropList
    ''' with False. Space (32) and every higher code, including letters, digits and the arrow keys,
    ''' call it with True, but only when the list is not already down, after the list height is set
    ''' to 250 pixels. Returns no value, and callers ignore the result.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode >= 32 Then
                If Not .DroppedDown Then
                    .DropDownHeight = 250
                    DropList(cbo, True)
                End If
            Else
                DropList(cbo, False)
            End If
        End With
    End Function

    ''' <summary>
    ''' Runs str_sql and binds the resulting table to the combo box, which shows display_name and
    ''' returns value_name as SelectedValue. table_name only names the table inside the returned
    ''' dataset, so callers may pass any label as long as the lookup uses the same one. Any
    ''' exception is swallowed after the connection is closed, and no message reaches the user.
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
    ''' Writes each row's display_name value into the combo box text. With several rows the last one
    ''' wins, and with none the text is left alone. ValueMember is then set to the same column name,
    ''' and errors are swallowed after the connection is closed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)

        Try
            Dim dataTb As DataTable = New DataTable()
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dataTb = sSQLrec.Tables(table_name)

            With dataTb
                For Each dataro As DataRow In dataTb.Rows
                    cb_name.Text = dataro(display_name).ToString()
                Next
            End With

            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function

    ''' <summary>
    ''' Works like Set_Dropdown2 but also copies value_name from each row into txt_name, so both
    ''' controls end with the last row's values. No rows leaves both controls unchanged.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim dataTb As DataTable = New DataTable()
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dataTb = sSQLrec.Tables(table_name)

            With dataTb
                For Each dataro As DataRow In dataTb.Rows
                    cb_name.Text = dataro(display_name).ToString()
                    txt_name.Text = dataro(value_name).ToString()
                Next
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function
    ''' <summary>
    ''' Hides the viewer's built-in toolbar buttons because the form has its own paging, print,
    ''' refresh and zoom controls. Setting SelectedIndex to 2 on cboZoom raises
    ''' SelectedIndexChanged, so the viewer starts at 100%.
    ''' </summary>
    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        FocusOnDropDown(Me)
        With crvDisplay
            .ShowGroupTreeButton = False
            .ShowCloseButton = False
            .ShowExportButton = False
            .ShowGotoPageButton = False
            .ShowPageNavigateButtons = False
            .ShowPrintButton = False
            .ShowRefreshButton = False
            .ShowTextSearchButton = False
            .ShowZoomButton = False
        End With
        With cboZoom
            .Items.Add("50%")
            .Items.Add("75%")
            .Items.Add("100%")
            .Items.Add("200%")
            .Items.Add("300%")
            .SelectedIndex = 2
        End With
        txtPage.Text = "1"
        lblPage.Text = "หน้าที่ : 1"
    End Sub

    ''' <summary>
    ''' Each paging handler moves the viewer and then reads back the page number the viewer reports,
    ''' so the label shows the page actually reached, including when the viewer is already at the
    ''' first or last page.
    ''' </summary>
    Private Sub cmdMoveFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveFirst.Click
        With crvDisplay
            .ShowFirstPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub
    Private Sub cmdMovePrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMovePrevious.Click
        With crvDisplay
            .ShowPreviousPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub
    Private Sub cmdMoveNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveNext.Click
        With crvDisplay
            .ShowNextPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub
    Private Sub cmdMoveLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveLast.Click
        With crvDisplay
            .ShowLastPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub

    ''' <summary>
    ''' Empty text gets its own message first. Otherwise the text is passed to ShowNthPage and
    ''' converted to a number implicitly. Text that is not a number throws, and the Catch asks for a
    ''' numeric value and selects the text so it can be retyped.
    ''' </summary>
    Private Sub cmdGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoTo.Click
        Try
            If txtPage.Text <> "" Then
                crvDisplay.ShowNthPage(txtPage.Text)
                lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
            Else
                MessageBox.Show("กรุณาป้อนหมายเลขหน้าก่อน !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                txtPage.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("กรุณาป้อนหมายเลข เป็นตัวเลข !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPage.Focus()
            txtPage.SelectAll()
        End Try
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        crvDisplay.PrintReport()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ' The page label is read again after the refresh because the viewer may be on a different
        ' page afterwards.
        crvDisplay.RefreshReport()
        lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
    End Sub

    Private Sub cboZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboZoom.SelectedIndexChanged
        With crvDisplay
            ' Maps the list position to a zoom percent that matches the five items added in Load:
            ' 0 gives 50, 1 gives 75, 2 gives 100, 3 gives 200 and 4 gives 300. Any other index,
            ' such as -1 when nothing is selected, leaves the zoom unchanged.
            Select Case cboZoom.SelectedIndex
                Case 0
                    .Zoom(50)
                Case 1
                    .Zoom(75)
                Case 2
                    .Zoom(100)
                Case 3
                    .Zoom(200)
                Case 4
                    .Zoom(300)
            End Select
        End With
    End Sub

    ''' <summary>
    ''' Checking "all" clears the four filter texts but leaves their check boxes as they are.
    ''' Button1_Click and btExcel_Click test ckAll first, so it overrides any other filter that is
    ''' checked.
    ''' </summary>
    Private Sub ckAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckAll.CheckedChanged
        If ckAll.Checked = True Then
            cbPOL.Text = ""
            cbBl.Text = ""
            cbPOD.Text = ""
            cbShed.Text = ""
        End If
    End Sub

    Private Sub cbPOL_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPOL.DropDown
        Dim sSQL As String = ""
        ' The port-of-loading list is rebuilt from the distinct pol values of the current
        ' reference each time it opens, so it follows sReferenceNo as it is at that moment.
        sSQL = " Select distinct pol from hman_bl_edi " & _
               "where reference_no = '" & SqlText(sReferenceNo) & "'"
        Set_Dropdown(sSQL, "hman_bl_edi", cbPOL, "pol", "pol")
    End Sub
    Private Sub cbPOL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPOL.KeyDown
        DDLshowlist(cbPOL, e)
    End Sub

    Private Sub cbPOL_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPOL.SelectedValueChanged

    End Sub

    Private Sub cbPOL_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPOL.SelectionChangeCommitted

    End Sub

    ''' <summary>
    ''' Builds and shows the manifest report. Header rows from hman_edi go to dtA, bill rows from
    ''' hman_bl_edi go to dtB and container rows go to dtC, and these are bound to the report tables
    ''' and the subreport. Only one filter is applied, tested in the order pol, pod, BL, shed, and
    ''' the first non-empty one wins. Any exception closes the connection and shows its message, and
    ''' the previous report stays in the viewer.
    ''' </summary>
    Private Sub SetReport(Optional ByVal pol As String = "", Optional ByVal pod As String = "", Optional ByVal BL As String = "", Optional ByVal shed As String = "")
        Dim dtA As New List(Of hman_ediRow)
        Dim dtB As New List(Of hman_bl_ediRow)
        Dim dtC As New List(Of hman_cont_ediRow)
        Try
            Dim cnt_unit As Integer = 0
            Dim ref As String = ""

            SqlConn = Conn.OpenConnection("")

            Dim sstr As String = "Select * From hman_edi where reference_no = '" & SqlText(sReferenceNo) & "'"
            sSQLrec = Conn.SelectDataset(sstr, "hman_edi", SqlConn)
            dt = sSQLrec.Tables("hman_edi")
            Conn.CloseConnection(SqlConn)

            ' Each header row gets its agent names, vessel name and formatted arrival date from
            ' separate lookups. A lookup that returns several rows keeps the last one, and a
            ' lookup with no match leaves its field unassigned.
            For Each dr In dt.Rows

                Dim shp As New hman_ediRow

                Dim rTB_A As New DataSet
                Dim dataTb_A As New DataTable
                Dim dm As Date
                Dim f As String = ""
                shp.reference_no = sReferenceNo

                ref = dr("received_ctrn_no").ToString
                shp.callsign = dr("callsign").ToString
                shp.voyage = dr("voyage").ToString
                Dim sSQL_1 = " Select * from shipagent where company_tax_id = " & "'" & SqlText(dr("company_tax_no").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                rTB_A = Conn.SelectDataset(sSQL_1, "shipagent", SqlConn)
                dataTb_A = rTB_A.Tables("shipagent")
                For Each xrow As Object In dataTb_A.Rows
                    shp.company_tax_name = xrow("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
                shp.company_tax_no = dr("company_tax_no").ToString

                ' The container operator is looked up by tax_id, a different column from the
                ' company_tax_id used for the ship agent above.
                sSQL_1 = " Select * from shipagent where tax_id = " & "'" & SqlText(dr("container_opt_tax_id").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                rTB_A = Conn.SelectDataset(sSQL_1, "container_optnm", SqlConn)
                dataTb_A = rTB_A.Tables("container_optnm")
                For Each xrow As Object In dataTb_A.Rows
                    shp.agent_name = xrow("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)

                sSQL_1 = " Select * from callsign where callsign = " & "'" & SqlText(dr("callsign").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                rTB_A = Conn.SelectDataset(sSQL_1, "vessel", SqlConn)
                dataTb_A = rTB_A.Tables("vessel")
                For Each xrow As Object In dataTb_A.Rows
                    shp.vessel_name = xrow("vessel").ToString
                Next
                Conn.CloseConnection(SqlConn)
                ' CDate parses the stored text under the current culture. The result is always
                ' written as day, month and four-digit year separated by slashes.
                dm = CDate(dr("arrival_date").ToString)
                shp.arrival_date = dm.ToString("dd/MM/yyyy")
                Dim samp_pkg As String = ""
                ' Sums no_of_pkg over every bill of the reference, whatever filter is chosen, for
                ' comparison with the declared total below. This connection stays open and the
                ' next query reuses it.
                sSQL_1 = " Select sum(no_of_pkg) as s_pack from hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'"
                SqlConn = Conn.OpenConnection("")
                rTB_A = Conn.SelectDataset(sSQL_1, "s_package", SqlConn)
                dataTb_A = rTB_A.Tables("s_package")
                For Each xrow As Object In dataTb_A.Rows
                    samp_pkg = xrow("s_pack").ToString
                Next
                ' total_pkg comes from the mman tables, matched on the header's received_ctrn_no
                ' and the container operator tax id. With several rows only the last value is
                ' kept.
                sSQL_1 = " Select mi.total_pkg from mman_edi m,mman_bl_edi mi where m.reference_no = mi.reference_no and m.received_ctrn_no = '" & SqlText(ref) & "' and mi.container_opt_tax_id = '" & SqlText(dr("container_opt_tax_id").ToString) & "'"
                Dim samp_pkg_sao As String = ""
                rTB_A = Conn.SelectDataset(sSQL_1, "s_package_SAO", SqlConn)
                dataTb_A = rTB_A.Tables("s_package_SAO")
                For Each xrow As Object In dataTb_A.Rows
                    samp_pkg_sao = xrow("total_pkg").ToString
                Next
                Conn.CloseConnection(SqlConn)
                ' agent_code is "N" only when both totals exist and are equal as decimals, for
                ' example 120 and 120.00. It is "Y" when either total is blank or when they
                ' differ, as with 120 against 118. A non-numeric total throws from CDec and ends
                ' the report in the Catch.
                If Trim(samp_pkg_sao) = "" Then
                    shp.agent_code = "Y"
                ElseIf Trim(samp_pkg) = "" Then
                    shp.agent_code = "Y"
                ElseIf CDec(samp_pkg) = CDec(samp_pkg_sao) Then
                    shp.agent_code = "N"
                Else
                    shp.agent_code = "Y"
                End If

                dtA.Add(shp)
            Next

            SqlConn = Conn.OpenConnection("")
            cnt_unit = 0
            Dim str_sql As String

            Dim str_Where As String = ""
            ' Cargo type and movement selections become extra AND conditions appended to the bill
            ' queries below. ToString is called directly on SelectedValue, so non-empty text
            ' without a bound selection makes it Nothing, which throws and ends in the Catch.
            If cbCargo.Text <> "" Then
                If cbCargo.SelectedValue.ToString() <> "" Then
                    str_Where += " and cargo_type = '" & SqlText(cbCargo.SelectedValue.ToString()) & "'"
                End If
            End If

            If cbMove.Text <> "" Then
                If cbMove.SelectedValue.ToString() <> "" Then
                    str_Where += " and cargo_movment = '" & SqlText(cbMove.SelectedValue.ToString()) & "'"
                End If
            End If

            ' The nested checks give the filter priority pol, then pod, then BL, then shed, with
            ' no filter when all four are empty. Example: pol "" and pod "BKK" takes the
            ' delivery_place branch and the _del layout, and shed is ignored whenever BL is set.
            If pol = "" Then
                If pod = "" Then
                    If BL = "" Then
                        If shed = "" Then
                            str_sql = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'" & str_Where & " order by CAST(seq_no AS int)"
                            ' cnt_unit holds what Conn.SelectData returns for the distinct pkg_unit
                            ' query. Only this branch narrows that query by str_Where. The pol
                            ' branch narrows it by pol, and the other branches count over the
                            ' whole reference.
                            cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'" & str_Where + "", "cntunit", SqlConn)
                        Else
                            str_sql = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and shed_no = '" & SqlText(Trim(shed)) & "'" & str_Where & " order by CAST(seq_no AS int)"
                            cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'", "cntunit", SqlConn)
                        End If
                    Else
                        str_sql = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and bl_no = '" & SqlText(Trim(BL)) & "'" & str_Where & " order by CAST(seq_no AS int)"
                        cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'", "cntunit", SqlConn)
                    End If
                Else
                    ' Only the place-of-delivery branch switches the layout file, and the new path
                    ' stays in the field for later calls.
                    CurrentReports = My.Application.Info.DirectoryPath & "\CargoManifest_del.rpt"
                    str_sql = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and delivery_place = '" & SqlText(Trim(pod)) & "'" & str_Where & " order by CAST(seq_no AS int)"
                    cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'", "cntunit", SqlConn)
                End If
            Else
                str_sql = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and pol = '" & SqlText(Trim(pol)) & "'" & str_Where & " order by CAST(seq_no AS int)"
                cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and pol = '" & SqlText(Trim(pol)) & "'", "cntunit", SqlConn)
            End If


            ' Runs the bill query on the connection left open above and closes it straight after.
            ' Each later lookup opens its own connection.
            sSQLrec = Conn.SelectDataset(str_sql, "hman_bl_edi", SqlConn)
            dt = sSQLrec.Tables("hman_bl_edi")
            Conn.CloseConnection(SqlConn)
            ' With no matching bills the method exits before it builds a report, so the viewer
            ' keeps whatever it showed before.
            If dt.Rows.Count > 0 Then
                For Each dr In dt.Rows
                    Dim item As New hman_bl_ediRow
                    Dim str_cust As String = ""

                    Dim str_sql_cust As String = ""

                    Dim fx As String = ""

                    item.reference_no = sReferenceNo
                    item.BLNo = dr("bl_no").ToString
                    ' Stored text has its single quotes doubled. Replace turns each pair back into
                    ' one, so A''B reads A'B.
                    item.marks_no = dr("marks_no").ToString.Replace("''", "'")
                    item.goods_desc = dr("goods_desc").ToString.Replace("''", "'")
                    item.shipper_all_desc = dr("shipper_detail").ToString.Replace("''", "'")
                    item.cnt_pack = cnt_unit

                    Dim rTB As New DataSet
                    Dim dataTb As New DataTable

                    ' The consignee code is quoted here by hand with the same doubling that
                    ' SqlText applies.
                    str_cust = Replace(dr("consignee_code").ToString, "'", "''")
                    SqlConn = Conn.OpenConnection("")
                    str_sql_cust = "Select * From customer Where cust_code = '" & str_cust & "'"
                    rTB = Conn.SelectDataset(str_sql_cust, "consignee", SqlConn)
                    dataTb = rTB.Tables("consignee")
                    ' fx joins the customer's address, district, sub-province, province, post code
                    ' and country. Each part is trimmed, cut to 70, 35, 35, 35 or 9 characters,
                    ' passed through gen.FullSpace with the same width and trimmed again. The
                    ' country is not cut before FullSpace and gets width 2. When several customers
                    ' match, the last one's address is kept.
                    For Each row As Object In dataTb.Rows
                        fx = Trim(gen.FullSpace(Mid(Trim(row("cust_address").ToString), 1, 70), 70)) & _
                              "" & _
                              Trim(gen.FullSpace(Mid(Trim(row("district").ToString), 1, 35), 35)) & " " & _
                              Trim(gen.FullSpace(Mid(Trim(row("sub_province").ToString), 1, 35), 35)) & " " & _
                              Trim(gen.FullSpace(Mid(Trim(row("province").ToString), 1, 35), 35)) & " " & _
                              Trim(gen.FullSpace(Mid(Trim(row("post_code").ToString), 1, 9), 9)) & " " & _
                              Trim(gen.FullSpace(Trim(row("cust_country").ToString), 2))
                    Next
                    Conn.CloseConnection(SqlConn)

                    ' A blank consignee_all_desc is rebuilt as cnee_detail, a CR LF break, then
                    ' the customer address from fx. Otherwise the stored description is used as it
                    ' is. With no customer match fx is empty, and the text ends with the line
                    ' break.
                    If Trim(dr("consignee_all_desc").ToString) = "" Then
                        item.consignee_all_desc = dr("cnee_detail").ToString.Replace("''", "'") & Chr(13) & Chr(10) & fx.Replace("''", "'")
                    Else
                        item.consignee_all_desc = dr("consignee_all_desc").ToString.Replace("''", "'")
                    End If
                    item.notify_all_desc = dr("notify_detail").ToString.Replace("''", "'")
                    item.applicant_all_desc = dr("applicant_detail").ToString.Replace("''", "'")
                    item.gwt = dr("gwt").ToString()

                    ' Known weight codes are expanded to words: KGM, TNE, GRM, CTM and MTQ. Any
                    ' other code leaves wt_unit unassigned.
                    If dr("wt_unit").ToString = "KGM" Then
                        item.wt_unit = "KILOGRAM"
                    ElseIf dr("wt_unit").ToString = "TNE" Then
                        item.wt_unit = "METRIC TON"
                    ElseIf dr("wt_unit").ToString = "GRM" Then
                        item.wt_unit = "GRAM"
                    ElseIf dr("wt_unit").ToString = "CTM" Then
                        item.wt_unit = "CARAT"
                    ElseIf dr("wt_unit").ToString = "MTQ" Then
                        item.wt_unit = "CUBLIC METRE"
                    End If
                    ' CInt and CDec throw on blank or non-numeric values, and that stops the whole
                    ' report through the Catch.
                    item.no_of_pkg = CInt(dr("no_of_pkg").ToString())
                    item.pkg_unit = dr("pkg_unit").ToString
                    item.measurement = CDec(dr("measurement").ToString)
                    ' measurement_unit is first set to the raw code, so an unmapped code such as
                    ' LTR is shown as it is. wt_unit has no such first assignment.
                    item.measurement_unit = dr("measurement_unit").ToString
                    If dr("measurement_unit").ToString = "KGM" Then
                        item.measurement_unit = "KILOGRAM"
                    ElseIf dr("measurement_unit").ToString = "TNE" Then
                        item.measurement_unit = "METRIC TON"
                    ElseIf dr("measurement_unit").ToString = "GRM" Then
                        item.measurement_unit = "GRAM"
                    ElseIf dr("measurement_unit").ToString = "CTM" Then
                        item.measurement_unit = "CARAT"
                    ElseIf dr("measurement_unit").ToString = "MTQ" Then
                        item.measurement_unit = "CUBLIC METRE"
                    End If


                    Dim str_vessel As String
                    Dim rTB_A As New DataSet
                    Dim dataTb_A As New DataTable

                    ' The loading, discharge and delivery port codes are each replaced by
                    ' port_name from the port table. A code with no match leaves that field
                    ' unassigned.
                    str_vessel = " Select * from port where port_code = " & "'" & SqlText(dr("pol").ToString) & "'"
                    SqlConn = Conn.OpenConnection("")
                    rTB_A = Conn.SelectDataset(str_vessel, "pol", SqlConn)
                    dataTb_A = rTB_A.Tables("pol")
                    For Each xrow As Object In dataTb_A.Rows
                        item.pol = xrow("port_name").ToString
                    Next

                    Conn.CloseConnection(SqlConn)

                    str_vessel = " Select * from port where port_code = " & "'" & SqlText(dr("port_of_discharge").ToString) & "'"
                    SqlConn = Conn.OpenConnection("")
                    rTB_A = Conn.SelectDataset(str_vessel, "pod", SqlConn)
                    dataTb_A = rTB_A.Tables("pod")
                    For Each xrow As Object In dataTb_A.Rows
                        item.port_of_discharge = xrow("port_name").ToString
                    Next

                    Conn.CloseConnection(SqlConn)

                    str_vessel = " Select * from port where port_code = " & "'" & SqlText(dr("delivery_place").ToString) & "'"
                    SqlConn = Conn.OpenConnection("")
                    rTB_A = Conn.SelectDataset(str_vessel, "del", SqlConn)
                    dataTb_A = rTB_A.Tables("del")
                    For Each xrow As Object In dataTb_A.Rows
                        item.delivery_place = xrow("port_name").ToString
                    Next

                    Conn.CloseConnection(SqlConn)

                    dtB.Add(item)

                Next
                SqlConn = Conn.OpenConnection("")
                Dim str_sql_cont As String

                ' Both branches build the same query, so containers are loaded for the whole
                ' reference whatever filter was used, and the subreport receives all of them.
                If pol = "" Then
                    str_sql_cont = "Select * From hman_cont_det where reference_no = '" & SqlText(sReferenceNo) & "'"
                Else
                    str_sql_cont = "Select * From hman_cont_det where reference_no = '" & SqlText(sReferenceNo) & "'"
                End If

                sSQLrec = Conn.SelectDataset(str_sql_cont, "hman_cont_det", SqlConn)
                dt = sSQLrec.Tables("hman_cont_det")
                For Each dr In dt.Rows
                    Dim itema As New hman_cont_ediRow
                    Dim fy As String = ""

                    itema.reference_no = sReferenceNo
                    itema.BLNo = dr("bl_no").ToString
                    itema.container_no = dr("container_no").ToString
                    itema.un_no = dr("un_no").ToString
                    itema.imo_class = dr("imo_class").ToString

                    dtC.Add(itema)
                Next

            Else
                Exit Sub
            End If
            Conn.CloseConnection(SqlConn)

            ' Load reads CurrentReports, which is either the standard layout or the _del layout.
            ' The main source is set to dtA, the two named tables are bound to the header and bill
            ' lists, and the subreport named SubCargoManifest.rpt gets the containers.
            Dim rpt As New ReportDocument

            rpt.Load(CurrentReports)

            rpt.SetDataSource(dtA)
            rpt.Database.Tables("ZenneLin_hman_ediRow").SetDataSource(dtA)
            rpt.Database.Tables("ZenneLin_hman_bl_ediRow").SetDataSource(dtB)

            rpt.Subreports("SubCargoManifest.rpt").SetDataSource(dtC)

            ' The old document is taken before the new one is assigned and is closed and disposed
            ' only afterwards, so the viewer is never left pointing at a closed report.
            Dim oldRpt As ReportDocument = TryCast(crvDisplay.ReportSource, ReportDocument)
            crvDisplay.ReportSource = rpt
            If oldRpt IsNot Nothing Then
                oldRpt.Close()
                oldRpt.Dispose()
            End If
            crvDisplay.Show()

            Exit Sub
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message, "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Unchecking a filter disables its combo box and clears its text, so checking it again starts
    ''' with an empty choice.
    ''' </summary>
    Private Sub ckPOL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPOL.CheckedChanged
        If ckPOL.Checked = True Then
            cbPOL.Enabled = True
        Else
            cbPOL.Enabled = False
            cbPOL.Text = ""
        End If
    End Sub

    Private Sub cbPOL_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPOL.Validated

    End Sub

    Private Sub ckPOD_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckPOD.CheckedChanged
        If ckPOD.Checked = True Then
            cbPOD.Enabled = True
        Else
            cbPOD.Enabled = False
            cbPOD.Text = ""
        End If
    End Sub

    Private Sub cbPOD_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPOD.DropDown
        Dim sSQL As String = ""
        sSQL = " Select distinct delivery_place from hman_bl_edi " & _
               "where reference_no = '" & SqlText(sReferenceNo) & "'"
        Set_Dropdown(sSQL, "hman_bl_edi_", cbPOD, "delivery_place", "delivery_place")
    End Sub

    Private Sub cbPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPOD.KeyDown
        DDLshowlist(cbPOD, e)
    End Sub

    Private Sub cbPOD_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPOD.SelectedValueChanged

    End Sub

    Private Sub ckBL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckBL.CheckedChanged
        If ckBL.Checked = True Then
            cbBl.Enabled = True
        Else
            cbBl.Enabled = False
            cbBl.Text = ""
        End If
    End Sub

    Private Sub cbBl_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBl.DropDown
        Dim sSQL As String = ""
        sSQL = " Select distinct bl_no from hman_bl_edi " & _
               "where reference_no = '" & SqlText(sReferenceNo) & "'"
        Set_Dropdown(sSQL, "_hman_bl_edi_", cbBl, "bl_no", "bl_no")
    End Sub
    Private Sub cbBl_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbBl.KeyDown
        DDLshowlist(cbBl, e)
    End Sub

    Private Sub cbBl_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBl.SelectedValueChanged

    End Sub
    Private Sub cbShed_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.DropDown
        Dim sSQL As String = ""
        sSQL = " Select distinct Shed_no from hman_bl_edi " & _
               "where reference_no = '" & SqlText(sReferenceNo) & "'"
        Set_Dropdown(sSQL, "port_lodgement", cbShed, "Shed_no", "Shed_no")
    End Sub
    Private Sub cbShed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed.KeyDown
        DDLshowlist(cbShed, e)
    End Sub

    Private Sub cbShed_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.SelectedValueChanged

    End Sub
    Private Sub rbShed_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbShed.CheckedChanged
        If rbShed.Checked = True Then
            cbShed.Enabled = True
        Else
            cbShed.Enabled = False
            cbShed.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Appends strWhere to str_sql, runs the result and returns the "Show" column of the first row,
    ''' or "" when nothing matches. Unlike Set_Dropdown it has no Try, so a query error reaches the
    ''' caller. It also overwrites dt.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim res As String = ""
        Dim strs As String = str_sql & strWhere

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(strs, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            res = dt.Rows(0)("Show").ToString()
        End If
        Conn.CloseConnection(SqlConn)
        Return res
    End Function

    ''' <summary>
    ''' Opening the list rebinds it. When a value is already chosen, its description is looked up
    ''' first so that the same item can be found by exact text and selected again after the rebind.
    ''' </summary>
    Private Sub cbCargo_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCargo.DropDown
        Dim sSQL As String = ""

        If cbCargo.Text = "" Then
            sSQL = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            Set_Dropdown(sSQL, "cargo_type", cbCargo, "Show", "CARGOTYPE_CODE")
        Else
            sSQL = " Select CARGOTYPE_DESC as Show,CARGOTYPE_CODE  from cargo_type "
            Dim vShow As String = ""
            vShow = SetCursorDDL(sSQL, "cargotype", " Where CARGOTYPE_CODE = '" & SqlText(cbCargo.SelectedValue.ToString()) & "'")
            Set_Dropdown(sSQL, "cargo_type", cbCargo, "Show", "CARGOTYPE_CODE")
            ' The second argument of FindStringExact sets where the search begins: after index 1
            ' when there are more than two items, and from the top otherwise. Only an index above
            ' 0 is applied, so a match at position 0 keeps the selection the rebind left.
            Dim index As Integer = cbCargo.FindStringExact(vShow.ToString(), If(cbCargo.Items.Count > 2, 1, -1))
            If index > 0 Then
                cbCargo.SelectedIndex = index
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same look-up, rebind and reselect steps as cbCargo_DropDown, using
    ''' cargo_movement and its codes.
    ''' </summary>
    Private Sub cbMove_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbMove.DropDown
        Dim sSQL As String = ""
        If cbMove.Text = "" Then
            sSQL = " Select CARGOMOVE_DESC as Show,CARGOMOVE_CODE  from cargo_movement "
            Set_Dropdown(sSQL, "cargo_movement", cbMove, "Show", "CARGOMOVE_CODE")
        Else
            sSQL = " Select CARGOMOVE_DESC as Show,CARGOMOVE_CODE  from cargo_movement "
            Dim vShow As String = ""
            vShow = SetCursorDDL(sSQL, "cargomovement", " Where CARGOMOVE_CODE = '" & SqlText(cbMove.SelectedValue.ToString()) & "'")

            Set_Dropdown(sSQL, "cargo_movement", cbMove, "Show", "CARGOMOVE_CODE")

            Dim index As Integer = cbMove.FindStringExact(vShow.ToString(), If(cbMove.Items.Count > 2, 1, -1))
            If index > 0 Then
                cbMove.SelectedIndex = index
            End If
        End If



    End Sub


    Private Sub ckcargo_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ckcargo.CheckedChanged
        If ckcargo.Checked = True Then
            cbCargo.Enabled = True
        Else
            cbCargo.Text = ""
            cbCargo.Enabled = False
        End If
    End Sub

    Private Sub ckMove_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckMove.CheckedChanged
        If ckMove.Checked = True Then
            cbMove.Enabled = True
        Else
            cbMove.Text = ""
            cbMove.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Passes exactly one filter to SetReport, chosen in the order all, shed, BL, place of
    ''' delivery, port of loading. With none checked nothing happens. The other arguments stay empty
    ''' so that SetReport's nested checks reach the intended branch.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If ckAll.Checked = True Then
            SetReport("", "", "", "")

        ElseIf rbShed.Checked = True Then
            SetReport("", "", "", cbShed.Text)

        ElseIf ckBL.Checked Then
            SetReport("", "", cbBl.Text, "")

        ElseIf ckPOD.Checked Then
            SetReport("", cbPOD.Text, "", "")
        ElseIf ckPOL.Checked Then
            SetReport(cbPOL.Text, "", "", "")

        End If

    End Sub

    ''' <summary>
    ''' Builds the CSV in memory in this order: the header block from HExcel, one 19-column title
    ''' line, then bill and container lines from DExcel, using the same filter priority as
    ''' Button1_Click.
    ''' </summary>
    Private Sub btExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcel.Click
        Dim sb As New Text.StringBuilder
        sb = New Text.StringBuilder
        Dim xlsSaveFileName As String = ""
        Dim xlsCsvFile As String = ""
        HExcel(sb)

        sb.Append("BL No.,No.of Package,Package Unit,GOODS Description,Mark No.,Shipper ,Consignee,Notify Party,Transshipment Applicant,WEIGHT,WEIGHT UNIT,MEASUREMENT,MEASUREMENT UNIT,Port of Loading,Port of Discharge,Place of Delivery,CONTAINER NO.,IMO CLASS,UN No.")
        sb.AppendLine()

        If ckAll.Checked = True Then
            ' File names join sPathXLS, the reference and the filter text. For reference R1
            ' filtered by BL B9 they are sPathXLS & "R1_B9_CargoManifest.csv" and the matching
            ' ".xls" name. Existing files with these names are deleted before writing.
            xlsSaveFileName = sPathXLS + sReferenceNo + "_All_CargoManifest.xls"
            xlsCsvFile = sPathXLS + sReferenceNo + "_All_CargoManifest.csv"
            DExcel(sb)
        ElseIf rbShed.Checked Then
            xlsSaveFileName = sPathXLS + sReferenceNo + "_" & cbShed.Text & "_CargoManifest.xls"
            xlsCsvFile = sPathXLS + sReferenceNo + "_" & cbShed.Text & "_CargoManifest.csv"
            DExcel(sb, , , , cbShed.Text)
        ElseIf ckBL.Checked Then
            xlsSaveFileName = sPathXLS + sReferenceNo + "_" & cbBl.Text & "_CargoManifest.xls"
            xlsCsvFile = sPathXLS + sReferenceNo + "_" & cbBl.Text & "_CargoManifest.csv"
            DExcel(sb, , , cbBl.Text)

        ElseIf ckPOD.Checked Then
            xlsSaveFileName = sPathXLS + sReferenceNo + "_" & cbPOD.Text & "_CargoManifest.xls"
            xlsCsvFile = sPathXLS + sReferenceNo + "_" & cbPOD.Text & "_CargoManifest.csv"
            DExcel(sb, , cbPOD.Text)

        ElseIf ckPOL.Checked Then
            xlsSaveFileName = sPathXLS + sReferenceNo + "_" & cbPOL.Text & "_CargoManifest.xls"
            xlsCsvFile = sPathXLS + sReferenceNo + "_" & cbPOL.Text & "_CargoManifest.csv"
            DExcel(sb, cbPOL.Text)
        End If

        If System.IO.File.Exists(xlsSaveFileName) = True Then
            Kill(xlsSaveFileName)
        End If
        If System.IO.File.Exists(xlsCsvFile) = True Then
            Kill(xlsCsvFile)
        End If
        ' Encoding.Default writes the text in the machine's ANSI code page rather than UTF-8.
        System.IO.File.WriteAllText(xlsCsvFile, sb.ToString(), System.Text.Encoding.Default)
        Dim MyXLS As New Microsoft.Office.Interop.Excel.Application
        Dim MyWorkBook As Microsoft.Office.Interop.Excel.Workbook
        ' The thread culture is switched to en-US for the Excel calls and restored on both the
        ' success path and the failure path.
        Dim storeCulture As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Try
            MyXLS.Visible = False
            MyWorkBook = MyXLS.Workbooks.Open(xlsCsvFile)
            If System.IO.File.Exists(xlsSaveFileName) = True Then
                System.IO.File.Delete(xlsSaveFileName)
            End If
            ' xlWorkbookNormal saves in the binary workbook format that matches the .xls name. The
            ' workbook is then closed without saving again, with any error on close ignored.
            MyWorkBook.SaveAs(xlsSaveFileName, Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)
            Try : MyWorkBook.Close(False) : Catch ex As Exception : End Try
            MyXLS.Quit()
            ' Releasing the COM object and forcing a collection lets the hidden Excel instance
            ' end. The CSV is deleted only after Excel has been told to quit.
            System.Runtime.InteropServices.Marshal.ReleaseComObject(MyXLS)
            System.GC.SuppressFinalize(MyXLS)
            System.GC.Collect()
            MyWorkBook = Nothing
            MyXLS = Nothing
            System.IO.File.Delete(xlsCsvFile)
            System.Threading.Thread.CurrentThread.CurrentCulture = storeCulture
            MsgBox("Export Excel Report to Path : " & xlsSaveFileName & " Completed")
        Catch ex As Exception
            If MyXLS IsNot Nothing Then
                If MyWorkBook IsNot Nothing Then
                    Try : MyWorkBook.Close(False) : Catch exClose As Exception : End Try
                End If
                Try : MyXLS.Quit() : Catch exQuit As Exception : End Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(MyXLS)
                MyWorkBook = Nothing
                MyXLS = Nothing
            End If
            System.Threading.Thread.CurrentThread.CurrentCulture = storeCulture
            MsgBox("Export Excel Report to Path : " & xlsSaveFileName & " Failed")
        End Try

    End Sub
    ''' <summary>
    ''' Appends the CSV header block. For each hman_edi row of the reference it writes a title line,
    ''' the ship agent line, agent code with arrival date, vessel with callsign and port of loading,
    ''' and voyage with port of discharge. Columns are positioned with runs of commas. Returns no
    ''' value and writes only through the ByRef builder.
    ''' </summary>
    Private Function HExcel(ByRef sb As Text.StringBuilder)

        Dim ref As String = ""

        SqlConn = Conn.OpenConnection("")

        Dim sstr As String = "Select * From hman_edi where reference_no = '" & SqlText(sReferenceNo) & "'"
        sSQLrec = Conn.SelectDataset(sstr, "hman_edi", SqlConn)
        dt = sSQLrec.Tables("hman_edi")
        Conn.CloseConnection(SqlConn)

        For Each dr In dt.Rows

            Dim shp As New hman_ediRow

            Dim rTB_A As New DataSet
            Dim dataTb_A As New DataTable
            Dim dm As Date
            Dim f As String = ""
            shp.reference_no = sReferenceNo

            ref = dr("received_ctrn_no").ToString
            shp.callsign = dr("callsign").ToString
            shp.voyage = dr("voyage").ToString


            Dim sSQL_1 = " Select * from shipagent where company_tax_id = " & "'" & SqlText(dr("company_tax_no").ToString) & "'"
            SqlConn = Conn.OpenConnection("")
            rTB_A = Conn.SelectDataset(sSQL_1, "shipagent", SqlConn)
            dataTb_A = rTB_A.Tables("shipagent")
            For Each xrow As Object In dataTb_A.Rows
                shp.company_tax_name = xrow("shipagent_name").ToString
            Next
            Conn.CloseConnection(SqlConn)

            ' Seven commas come before the title, so it lands in the eighth column.
            sb.Append(",,,,,,,Cargo Manifest,,,,,,,")
            sb.AppendLine()
            ' The line labelled with the tax ID holds company_tax_name from the shipagent lookup,
            ' quoted as a single cell.
            sb.Append(charcd + "Ship Agent Tax ID : " & shp.company_tax_name + charcd)
            sb.AppendLine()
            shp.company_tax_no = dr("company_tax_no").ToString

            sSQL_1 = " Select * from shipagent where tax_id = " & "'" & SqlText(dr("container_opt_tax_id").ToString) & "'"
            SqlConn = Conn.OpenConnection("")
            rTB_A = Conn.SelectDataset(sSQL_1, "container_optnm", SqlConn)
            dataTb_A = rTB_A.Tables("container_optnm")
            For Each xrow As Object In dataTb_A.Rows
                shp.agent_name = xrow("shipagent_name").ToString
            Next
            Conn.CloseConnection(SqlConn)

            dm = CDate(dr("arrival_date").ToString)
            shp.arrival_date = dm.ToString("dd/MM/yyyy")

            sb.Append(charcd & "Agent Code :  " & shp.agent_name + charcd + ",,,,,,Arrival Date : " & shp.arrival_date + ",,,,,")
            sb.AppendLine()

            sSQL_1 = " Select * from callsign where callsign = " & "'" & SqlText(dr("callsign").ToString) & "'"
            SqlConn = Conn.OpenConnection("")
            rTB_A = Conn.SelectDataset(sSQL_1, "vessel", SqlConn)
            dataTb_A = rTB_A.Tables("vessel")

            For Each xrow As Object In dataTb_A.Rows
                shp.vessel_name = xrow("vessel").ToString
            Next
            Conn.CloseConnection(SqlConn)


            Dim spol As String = ""
            Dim spod As String = ""


            ' The header ports come from the first bill of the reference ordered by bl_no, not
            ' from the header row. With no bills, spol and spod stay empty.
            sSQL_1 = " Select Top 1 pol,port_of_discharge from hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' order by bl_no"
            SqlConn = Conn.OpenConnection("")
            rTB_A = Conn.SelectDataset(sSQL_1, "s_package", SqlConn)
            dataTb_A = rTB_A.Tables("s_package")
            Conn.CloseConnection(SqlConn)
            For Each xrow As Object In dataTb_A.Rows

                Dim rTB_B As New DataSet
                Dim dataTb_B As New DataTable

                Dim sSQL_B = " Select * from port where port_code = '" & SqlText(xrow("pol").ToString) & "'"

                SqlConn = Conn.OpenConnection("")

                rTB_B = Conn.SelectDataset(sSQL_B, "pol", SqlConn)

                dataTb_B = rTB_B.Tables("pol")


                For Each polrow As Object In dataTb_B.Rows
                    spol = polrow("port_name").ToString
                Next
                Conn.CloseConnection(SqlConn)

                sSQL_B = " Select * from port where port_code = '" & SqlText(xrow("port_of_discharge").ToString) & "'"

                SqlConn = Conn.OpenConnection("")

                rTB_B = Conn.SelectDataset(sSQL_B, "pod", SqlConn)

                dataTb_B = rTB_B.Tables("pod")

                For Each podrow As Object In dataTb_B.Rows
                    spod = podrow("port_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Next

            ' Each label is quoted together with its value, so text such as "Callsign : X" stays
            ' in one cell. The comma runs place the three groups three columns apart.
            sb.Append(charcd & "Vessel Name :   " & shp.vessel_name + charcd + ",,," + charcd + "Callsign : " & shp.callsign + charcd + ",,," + charcd + "Port of Loading : " & spol & charcd)
            sb.AppendLine()
            sb.Append(",,," + charcd + "Voyage : " & shp.voyage + charcd + ",,," + charcd + "Port of Discharge : " & spod & charcd)
            sb.AppendLine()
        Next

    End Function


    ''' <summary>
    ''' Appends one CSV line per bill, or per container of a bill, for the filtered bills. The query
    ''' building matches SetReport, including the switch to the _del layout. Each bill is filled in
    ''' the same way as in SetReport, then its containers are read by reference and bl_no. Returns
    ''' no value. With no bills it exits, and only the header block and title line reach the file.
    ''' </summary>
    Private Function DExcel(ByRef sb As Text.StringBuilder, Optional ByVal pol As String = "", Optional ByVal pod As String = "", Optional ByVal BL As String = "", Optional ByVal shed As String = "") As String

        SqlConn = Conn.OpenConnection("")
        Dim cnt_unit As Integer = 0
        Dim str_Where As String = ""
        If cbCargo.Text <> "" Then
            If cbCargo.SelectedValue.ToString() <> "" Then
                str_Where += " and cargo_type = '" & SqlText(cbCargo.SelectedValue.ToString()) & "'"
            End If
        End If

        If cbMove.Text <> "" Then
            If cbMove.SelectedValue.ToString() <> "" Then
                str_Where += " and cargo_movment = '" & SqlText(cbMove.SelectedValue.ToString()) & "'"
            End If
        End If

        Dim sql_str As String

        If pol = "" Then
            If pod = "" Then
                If BL = "" Then
                    If shed = "" Then
                        sql_str = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'" & str_Where & " order by CAST(seq_no AS int)"
                        cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'" & str_Where + "", "cntunit", SqlConn)
                    Else
                        sql_str = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and shed_no = '" & SqlText(Trim(shed)) & "'" & str_Where & " order by CAST(seq_no AS int)"
                        cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'", "cntunit", SqlConn)
                    End If
                Else
                    sql_str = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and bl_no = '" & SqlText(Trim(BL)) & "'" & str_Where & " order by CAST(seq_no AS int)"
                    cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'", "cntunit", SqlConn)
                End If
            Else
                CurrentReports = My.Application.Info.DirectoryPath & "\CargoManifest_del.rpt"
                sql_str = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and delivery_place = '" & SqlText(Trim(pod)) & "'" & str_Where & " order by CAST(seq_no AS int)"
                cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'", "cntunit", SqlConn)
            End If
        Else
            sql_str = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and pol = '" & SqlText(Trim(pol)) & "'" & str_Where & " order by CAST(seq_no AS int)"
            cnt_unit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and pol = '" & SqlText(Trim(pol)) & "'", "cntunit", SqlConn)
        End If

        sSQLrec = Conn.SelectDataset(sql_str, "hman_bl_edi", SqlConn)
        dt = sSQLrec.Tables("hman_bl_edi")
        Conn.CloseConnection(SqlConn)

        If dt.Rows.Count > 0 Then


            ' For Each reads dt.Rows once, so assigning the container table to dt inside the loop
            ' does not disturb the loop over bills.
            For Each dr In dt.Rows

                Dim item As New hman_bl_ediRow
                Dim str_cust As String = ""

                Dim str_sql_cust As String = ""

                Dim fx As String = ""

                item.reference_no = sReferenceNo
                item.BLNo = dr("bl_no").ToString
                item.marks_no = dr("marks_no").ToString.Replace("''", "'")
                item.goods_desc = dr("goods_desc").ToString.Replace("''", "'")
                item.shipper_all_desc = dr("shipper_detail").ToString.Replace("''", "'")
                item.cnt_pack = cnt_unit
                Dim rTB As New DataSet
                Dim dataTb As New DataTable

                str_cust = Replace(dr("consignee_code").ToString, "'", "''")
                SqlConn = Conn.OpenConnection("")
                str_sql_cust = "Select * From customer Where cust_code = '" & str_cust & "'"
                rTB = Conn.SelectDataset(str_sql_cust, "consignee", SqlConn)
                dataTb = rTB.Tables("consignee")

                For Each row As Object In dataTb.Rows

                    fx = Trim(gen.FullSpace(Mid(Trim(row("cust_address").ToString), 1, 70), 70)) & _
                         "" & _
                         Trim(gen.FullSpace(Mid(Trim(row("district").ToString), 1, 35), 35)) & " " & _
                         Trim(gen.FullSpace(Mid(Trim(row("sub_province").ToString), 1, 35), 35)) & " " & _
                         Trim(gen.FullSpace(Mid(Trim(row("province").ToString), 1, 35), 35)) & " " & _
                         Trim(gen.FullSpace(Mid(Trim(row("post_code").ToString), 1, 9), 9)) & " " & _
                         Trim(gen.FullSpace(Trim(row("cust_country").ToString), 2))

                Next
                Conn.CloseConnection(SqlConn)


                If Trim(dr("consignee_all_desc").ToString) = "" Then
                    item.consignee_all_desc = dr("cnee_detail").ToString.Replace("''", "'") & Chr(13) & Chr(10) & fx.Replace("''", "'")
                Else
                    item.consignee_all_desc = dr("consignee_all_desc").ToString.Replace("''", "'")
                End If
                item.notify_all_desc = dr("notify_detail").ToString.Replace("''", "'")
                item.applicant_all_desc = dr("applicant_detail").ToString.Replace("''", "'")

                item.gwt = dr("gwt").ToString()


                If dr("wt_unit").ToString = "KGM" Then
                    item.wt_unit = "KILOGRAM"
                ElseIf dr("wt_unit").ToString = "TNE" Then
                    item.wt_unit = "METRIC TON"
                ElseIf dr("wt_unit").ToString = "GRM" Then
                    item.wt_unit = "GRAM"
                ElseIf dr("wt_unit").ToString = "CTM" Then
                    item.wt_unit = "CARAT"
                ElseIf dr("wt_unit").ToString = "MTQ" Then
                    item.wt_unit = "CUBLIC METRE"
                End If
                item.no_of_pkg = CInt(dr("no_of_pkg").ToString())

                item.pkg_unit = dr("pkg_unit").ToString


                item.measurement = CDec(dr("measurement").ToString)

                item.measurement_unit = dr("measurement_unit").ToString


                If dr("measurement_unit").ToString = "KGM" Then
                    item.measurement_unit = "KILOGRAM"
                ElseIf dr("measurement_unit").ToString = "TNE" Then
                    item.measurement_unit = "METRIC TON"
                ElseIf dr("measurement_unit").ToString = "GRM" Then
                    item.measurement_unit = "GRAM"
                ElseIf dr("measurement_unit").ToString = "CTM" Then
                    item.measurement_unit = "CARAT"
                ElseIf dr("measurement_unit").ToString = "MTQ" Then
                    item.measurement_unit = "CUBLIC METRE"
                End If


                Dim str_vessel As String
                Dim rTB_A As New DataSet
                Dim dataTb_A As New DataTable

                str_vessel = " Select * from port where port_code = " & "'" & SqlText(dr("pol").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                rTB_A = Conn.SelectDataset(str_vessel, "pol", SqlConn)
                dataTb_A = rTB_A.Tables("pol")
                For Each xrow As Object In dataTb_A.Rows
                    item.pol = xrow("port_name").ToString
                Next

                Conn.CloseConnection(SqlConn)

                str_vessel = " Select * from port where port_code = " & "'" & SqlText(dr("port_of_discharge").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                rTB_A = Conn.SelectDataset(str_vessel, "pod", SqlConn)
                dataTb_A = rTB_A.Tables("pod")
                For Each xrow As Object In dataTb_A.Rows
                    item.port_of_discharge = xrow("port_name").ToString
                Next

                Conn.CloseConnection(SqlConn)

                str_vessel = " Select * from port where port_code = " & "'" & SqlText(dr("delivery_place").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                rTB_A = Conn.SelectDataset(str_vessel, "del", SqlConn)

                dataTb_A = rTB_A.Tables("del")


                For Each xrow As Object In dataTb_A.Rows
                    item.delivery_place = xrow("port_name").ToString
                Next

                Conn.CloseConnection(SqlConn)

                SqlConn = Conn.OpenConnection("")

                ' Unlike SetReport, this reads only the containers of the current bill.
                Dim str_sql_cont As String = "Select * From hman_cont_det where " & _
                "reference_no = '" & SqlText(sReferenceNo) & "' and bl_no = '" & SqlText(item.BLNo) & "'"

                sSQLrec = Conn.SelectDataset(str_sql_cont, "hman_cont_det", SqlConn)
                dt = sSQLrec.Tables("hman_cont_det")
                Conn.CloseConnection(SqlConn)
                Dim v_ro As Integer = 0
                If dt.Rows.Count > 0 Then
                    For Each controw As Object In dt.Rows
                        v_ro = v_ro + 1
                        Dim itema As New hman_cont_ediRow
                        itema.reference_no = sReferenceNo
                        itema.BLNo = controw("bl_no").ToString
                        itema.container_no = controw("container_no").ToString
                        itema.un_no = controw("un_no").ToString
                        itema.imo_class = controw("imo_class").ToString

                        ' v_ro counts the containers of this bill from 1. The first container
                        ' shares the line with the bill's 16 columns. Later containers start with
                        ' 16 commas, which leave columns 1 to 16 empty and put container_no in
                        ' column 17, IMO class in 18 and UN number in 19, matching the title line.
                        ' A bill with three containers gives one full line and two short ones.
                        If (v_ro = 1) Then
                            ' goods_desc and marks_no have their embedded double quotes doubled,
                            ' which is how CSV writes a quote inside a quoted field.
                            sb.Append(charcd + item.BLNo + charcd + "," & item.no_of_pkg.ToString & "," & item.pkg_unit & "," + charcd + item.goods_desc.Replace(charcd, charcd & charcd) + charcd + "," + charcd + item.marks_no.Replace(charcd, charcd & charcd) + charcd + "," + charcd + item.shipper_all_desc + charcd + "," + charcd + item.consignee_all_desc + charcd + "," + charcd + item.notify_all_desc + charcd + "," + charcd + item.applicant_all_desc + charcd + "," & item.gwt.ToString & "," & item.wt_unit & "," & item.measurement.ToString & "," & item.measurement_unit & "," + charcd + item.pol + charcd + "," + charcd + item.port_of_discharge + charcd + "," + charcd + item.delivery_place + charcd + "," + charcd + itema.container_no + charcd + "," & itema.imo_class & "," & itema.un_no)
                            sb.AppendLine()
                        Else
                            sb.Append(",,,,,,,,,,,,,,,," + charcd + itema.container_no + charcd + "," & itema.imo_class & "," & itema.un_no)
                            sb.AppendLine()
                        End If
                    Next
                Else
                    ' A bill with no containers still gets a full line. The three trailing commas
                    ' leave the container, IMO and UN columns empty.
                    sb.Append(charcd + item.BLNo + charcd + "," & item.no_of_pkg.ToString & "," & item.pkg_unit & "," + charcd + item.goods_desc.Replace(charcd, charcd & charcd) + charcd + "," + charcd + item.marks_no.Replace(charcd, charcd & charcd) + charcd + "," + charcd + item.shipper_all_desc + charcd + "," + charcd + item.consignee_all_desc + charcd + "," + charcd + item.notify_all_desc + charcd + "," + charcd + item.applicant_all_desc + charcd + "," & item.gwt.ToString & "," & item.wt_unit & "," & item.measurement.ToString & "," & item.measurement_unit & "," + charcd + item.pol + charcd + "," + charcd + item.port_of_discharge + charcd + "," + charcd + item.delivery_place + charcd + ",,,")
                    sb.AppendLine()
                End If

            Next
        Else
            Exit Function
        End If

        Conn.CloseConnection(SqlConn)

    End Function
End Class
