' Builds, previews and exports a container list for the reference number in sReferenceNo. On load,
' sCaseCLIS picks one of two Crystal Reports layouts, and the form's own buttons drive paging and
' zoom in the viewer. The check boxes choose one filter (all, delivery place, shed or status), and
' btPrev turns it into arguments for SetReport. SetReport reads the baplie_edi header rows and the
' baplie_bl_edi detail rows, fills each row in from lookup tables and binds both lists to the
' report. btExcel runs SetReportExcel to refill the form-level list and header, writes a CSV line
' by line, then has Excel save it as an .xls file and deletes the CSV.
Imports eman.AutoCompleteComboBox
Imports CrystalDecisions.CrystalReports.Engine


Public Class Frm_ReportCLIS
    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String

    ''' <summary>
    ''' Every query goes through this one helper. Each query opens its own connection into SqlConn
    ''' and closes it again, so no connection is held between event handlers.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate

    ''' <summary>
    ''' Every query in the form replaces this shared DataSet. Callers take the table they need out
    ''' of it right away, before the next query runs.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim changes As DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' The form-level dt and dr are the outer table and row in SetReport and SetReportExcel.
    ''' Block-local variables inside those loops hide them, so the lookups never replace the table
    ''' being iterated.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow

    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    Dim CurrentReports As String = ""
    ''' <summary>
    ''' A one-character string holding a double quote. The CSV writers wrap fields in it and double
    ''' it inside the remark.
    ''' </summary>
    Dim charcd As String = Convert.ToChar(34)
    ''' <summary>
    ''' SetReportExcel replaces both on every call. The two CSV writers then read them, so each
    ''' export reflects the filter in effect when it started, not the last preview.
    ''' </summary>
    Dim listbaplie_bl_edi As New List(Of baplie_bl_ediRow)
    Dim baplie_edi As New baplie_ediRow


    ''' <summary>
    ''' A key code above 31 (for example the letter A, 65) opens the list at 250 pixels high if it
    ''' is not already open. Control keys such as Backspace (8), Enter (13) or Escape (27) close it.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode > 31 Then     'กดปุ่มอื่นๆ
                'ถ้า drop ไม่อยู่
                If Not .DroppedDown Then
                    .DropDownHeight = 250
                    DropList(cbo, True)
                End If
            Else  'ปุ่มลบ
                DropList(cbo, False)
            End If
        End With
    End Function
    'กำหนดค่าให้ drop down
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        ' Binds the query's result table to the combo box as its DataSource, with the given
        ' display and value columns. On any exception the connection is closed and nothing is
        ' shown; the combo box keeps whatever source it had before.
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
    ''' Rather than binding, this writes each row's display column into the combo box Text in turn.
    ''' The last row's value is what remains, and the text is unchanged when there are no rows. Only
    ''' after that is ValueMember set.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim drw As DataRow
            Dim dtDropB As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtDropB = sSQLrec.Tables(table_name)

            For Each drw In dtDropB.Rows
                cb_name.Text = drw(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Like Set_Dropdown2, but the matching text box also receives the value column. Both end up
    ''' holding the last row's values, and both keep their old text when the query returns no rows.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim drw As DataRow
            Dim dtDropB As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dtDropB = sSQLrec.Tables(table_name)

            For Each drw In dtDropB.Rows
                cb_name.Text = drw(display_name).ToString
                txt_name.Text = drw(value_name).ToString
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    'ใส่ค่าลงใน SQL แบบปลอดภัย
    Private Function SqlQuote(ByVal value As String) As String
        ' Doubles every single quote so the value can sit inside a '...' SQL literal; for example
        ' PORT'A becomes PORT''A. Every query in this form that embeds a value passes it through
        ' here.
        Return Replace(value, "'", "''")
    End Function

    Private Sub Frm_ReportCLIS_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        ' Clearing the case marker means a later Load that finds it unset matches neither branch.
        ' CurrentReports then stays empty and no report path is chosen.
        sCaseCLIS = ""
    End Sub

    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        ' "1" selects ContainerList.rpt and "2" selects InwardContainerList.rpt from the
        ' application folder. btExcel_Click reads the same marker to choose between ExcelExport
        ' and ExcelExportInward.
        If sCaseCLIS = "1" Then
            CurrentReports = My.Application.Info.DirectoryPath & "\ContainerList.rpt"
        ElseIf sCaseCLIS = "2" Then
            CurrentReports = My.Application.Info.DirectoryPath & "\InwardContainerList.rpt"
        End If

        'Don't fuss about this, just don't touch the CrystalReportViewer properties
        ' Browser-related properties
        With Me.crvDisplay
            ' The viewer's built-in toolbar is hidden. The form's own cmdMove*, cmdGoTo, cmdPrint,
            ' cmdRefresh and cboZoom controls call the viewer directly instead.
            .ShowGroupTreeButton = False
            .ShowCloseButton = False    'Do not display the standard Close, Export and Print buttons
            .ShowExportButton = False   '
            .ShowGotoPageButton = False 'Hide the standard Goto page button
            .ShowPageNavigateButtons = False
            .ShowPrintButton = False    'Hide the standard Print button
            .ShowRefreshButton = False
            .ShowTextSearchButton = False
            .ShowZoomButton = False
        End With

        ' Add the available % zoom options to the combo box
        With cboZoom
            ' The order of these items has to match the Select Case indexes in
            ' cboZoom_SelectedIndexChanged: 0 is 50, 1 is 75, 2 is 100, 3 is 200, 4 is 300. The
            ' SelectedIndex assignment below raises that handler, so the viewer starts at 100
            ' percent.
            .Items.Add("50%")
            .Items.Add("75%")
            .Items.Add("100%")
            .Items.Add("200%")
            .Items.Add("300%")

            ' Select a default zoom to apply, either through code or via the cboZoom_SelectedIndexChanged method
            .SelectedIndex = 2
        End With

        ' Display the First page count as 1
        Me.txtPage.Text = "1"
        Me.lblPage.Text = "หน้าที่ : 1"
        ' Export stays off until btPrev has been clicked once. The export does not reuse the
        ' preview data; it queries again with the current filter controls.
        btExcel.Enabled = False

        ' Export file names are joined straight onto sPathXLS, so the folder has to exist before
        ' the first export and any path separator must already be part of sPathXLS.
        If Not System.IO.Directory.Exists(sPathXLS) Then
            MkDir(sPathXLS)
        End If
    End Sub

    ''' <summary>
    ''' Each navigation handler moves the viewer first and then reads GetCurrentPageNumber back. The
    ''' label therefore shows the page the viewer reports, not a count kept by the form.
    ''' </summary>
    Private Sub cmdMoveFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveFirst.Click
        With Me.crvDisplay
            ' Move to the first page
            .ShowFirstPage()

            ' Display the current page number
            Me.lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub

    Private Sub cmdMovePrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMovePrevious.Click
        With Me.crvDisplay
            ' Move to the previous page
            .ShowPreviousPage()

            ' Display the current page number
            Me.lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub

    Private Sub cmdMoveNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveNext.Click
        With Me.crvDisplay
            ' Move to the next page
            .ShowNextPage()

            ' Display the current page number
            Me.lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub

    Private Sub cmdMoveLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveLast.Click
        With Me.crvDisplay
            ' Move to the last page
            .ShowLastPage()

            ' Display the current page number
            Me.lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber.ToString
        End With
    End Sub

    Private Sub cmdGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoTo.Click
        ' Display report page based on user input
        Try
            If Me.txtPage.Text <> "" Then
                ' CInt rounds numeric text and uses banker's rounding at .5: "2.6" goes to page 3
                ' and "2.5" to page 2. Text such as "abc" throws, and the Catch below shows the
                ' numeric-input warning and selects the text for retyping.
                Me.crvDisplay.ShowNthPage(CInt(Me.txtPage.Text))

                ' Display the current page number
                Me.lblPage.Text = "หน้าที่ : " & Me.crvDisplay.GetCurrentPageNumber.ToString
            Else
                MessageBox.Show("กรุณาป้อนหมายเลขหน้าก่อน !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtPage.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("กรุณาป้อนหมายเลข เป็นตัวเลข !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.txtPage.Focus()
            Me.txtPage.SelectAll()
            Exit Sub
        End Try
    End Sub

    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        Me.crvDisplay.PrintReport()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ' After the refresh the label is read back from the viewer, the same way the navigation
        ' buttons do it.
        Me.crvDisplay.RefreshReport()

        ' Display the current page number
        Me.lblPage.Text = "หน้าที่ : " & Me.crvDisplay.GetCurrentPageNumber.ToString
    End Sub

    Private Sub cboZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboZoom.SelectedIndexChanged
        With Me.crvDisplay
            'Perform a zoom given the ZoomFactor of the % items
            Select Case Me.cboZoom.SelectedIndex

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
    ''' Runs when ckAll is checked and when it is unchecked. When checked it only clears the two
    ''' combo texts; enabling and disabling is left to the other check handlers. When unchecked, it
    ''' enables and clears the combo of the first of ckPOL or ckShed found checked.
    ''' </summary>
    Private Sub ckAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckAll.CheckedChanged
        If ckAll.Checked Then
            cbPOL.Text = ""
            cbShed.Text = ""
        ElseIf ckPOL.Checked Then
            cbPOL.Enabled = True
            cbPOL.Text = ""
        ElseIf ckShed.Checked Then
            cbShed.Enabled = True
            cbShed.Text = ""
        End If



    End Sub

    ''' <summary>
    ''' The list is queried again every time it opens, so it always shows the distinct
    ''' delivery_place codes for the current reference. The raw code serves as both display and
    ''' value, and btPrev passes that text to SetReport as its pol argument.
    ''' </summary>
    Private Sub cbPOL_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPOL.DropDown

        Dim sql As String = ""
        sql = " Select distinct delivery_place  from baplie_bl_edi " & _
                              "where reference_no = '" & SqlQuote(sReferenceNo) & "'"

        Set_Dropdown(sql, "baplie_bl_edi", cbPOL, "delivery_place", "delivery_place")
    End Sub

    Private Sub cbPOL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbPOL.KeyDown
        DDLshowlist(cbPOL, e)
    End Sub
    Private Sub cbPOL_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbPOL.SelectedValueChanged
    End Sub
    ''' <summary>
    ''' Collects one header object per baplie_edi row and one detail object per matching
    ''' baplie_bl_edi row, then binds both lists to the report chosen in Load. Only one filter is
    ''' applied, with pol taking precedence over shed and shed over status; for example
    ''' SetReport("", "A1") filters on shed_number only.
    ''' </summary>
    Private Sub SetReport(Optional ByVal pol As String = "", Optional ByVal shed As String = "", Optional ByVal status As String = "")
        Dim bapliehead As New List(Of baplie_ediRow)
        Dim baplieBL As New List(Of baplie_bl_ediRow)
        Dim processing As String = ""

        ' Any exception ends the data gathering with a message. The report below is still
        ' loaded with the rows collected up to that point.
        Try
            SqlConn = Conn.OpenConnection("")
            ' Header query; the local bapliehead list gets one entry for each matching baplie_edi
            ' row.
            Dim sSql As String = "Select * From baplie_edi where reference_no = '" & SqlQuote(sReferenceNo) & "'"
            sSQLrec = Conn.SelectDataset(sSql, "baplie_edi", SqlConn)
            dt = sSQLrec.Tables("baplie_edi")
            Conn.CloseConnection(SqlConn)

            For Each dr In dt.Rows
                Dim bap_h As New baplie_ediRow
                Dim port As String = ""

                bap_h.reference_no = sReferenceNo
                bap_h.callsign = dr.Item("callsign").ToString
                bap_h.voyage = dr.Item("voyage").ToString
                ' "23" maps to IM, "22" to EX and anything else to IM. The method-level processing
                ' variable keeps the value from the last header row, and it decides which port
                ' codes the detail loop looks up.
                If dr("processing_indicator").ToString = "23" Then 'InWard
                    bap_h.processing = "IM"
                    processing = "IM"
                ElseIf dr("processing_indicator").ToString = "22" Then 'OutWard
                    bap_h.processing = "EX"
                    processing = "EX"
                Else  'InWard
                    bap_h.processing = "IM"
                    processing = "IM"
                End If

                ' These block-local ds and dt hide the form fields. The lookups below therefore
                ' cannot replace the header table the enclosing For Each is walking.
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim sql As String
                ' Looks up the agent by company_tax_id. When several rows match, the last one's
                ' name wins; when none match, shipagent_name keeps its default.
                sql = " Select * from shipagent where company_tax_id = '" & SqlQuote(dr.Item("shipagent_tax_id").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "shipagent", SqlConn)

                dt = ds.Tables("shipagent")
                For Each d In dt.Rows
                    bap_h.shipagent_name = d("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)


                ' The profile table is read with no filter, so the address from its last row
                ' becomes shipagent_addr on every header.
                sql = " Select * from profile "
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "profile", SqlConn)

                dt = ds.Tables("profile")
                For Each d In dt.Rows
                    bap_h.shipagent_addr = d("shipagent_address").ToString
                Next
                Conn.CloseConnection(SqlConn)

                sql = " Select * from callsign where callsign = '" & SqlQuote(dr.Item("callsign").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "vessel", SqlConn)

                dt = ds.Tables("vessel")
                For Each d In dt.Rows
                    bap_h.vessel_name = d("vessel").ToString
                Next
                Conn.CloseConnection(SqlConn)
                ' CDate parses the stored text under the current culture and the result is
                ' rewritten as dd/MM/yyyy. Text it cannot parse throws, which ends data gathering
                ' through the outer Catch.
                bap_h.arrival_date = CDate(dr.Item("arrival_date").ToString).ToString("dd/MM/yyyy")

                bapliehead.Add(bap_h)
            Next
            SqlConn = Conn.OpenConnection("")

            Dim sSql_bldetail As String = ""
            ' Picks one WHERE clause. A non-empty pol filters on delivery_place, otherwise a
            ' non-empty shed filters on shed_number, otherwise a non-empty status filters on
            ' status, and with all three empty every row of the reference is taken.
            If pol = "" Then
                If shed = "" Then
                    If status = "" Then
                        ' Casting seq_no to int sorts numerically, so "10" comes after "9" rather
                        ' than between "1" and "2". A seq_no that is not an integer makes the
                        ' database reject the query.
                        sSql_bldetail = "Select * From baplie_bl_edi where reference_no = '" & SqlQuote(sReferenceNo) & "' order by CAST(seq_no AS int)"
                    Else
                        ' The status argument is the code btPrev derives from the combo text (MTY
                        ' to "4", LCL to "7", FCL to "8", LCL(CFS) to "9"), compared as text with
                        ' the status column.
                        sSql_bldetail = "Select * From baplie_bl_edi where reference_no = '" & SqlQuote(sReferenceNo) & "' and status = '" & SqlQuote(Trim(status)) & "' order by CAST(seq_no AS int)"
                    End If
                Else
                    sSql_bldetail = "Select * From baplie_bl_edi where reference_no = '" & SqlQuote(sReferenceNo) & "' and shed_number = '" & SqlQuote(Trim(shed)) & "' order by CAST(seq_no AS int)"
                End If
            Else
                sSql_bldetail = "Select * From baplie_bl_edi where reference_no = '" & SqlQuote(sReferenceNo) & "' and delivery_place = '" & SqlQuote(Trim(pol)) & "' order by CAST(seq_no AS int)"
            End If

            sSQLrec = Conn.SelectDataset(sSql_bldetail, "baplie_bl_edi", SqlConn)

            dt = sSQLrec.Tables("baplie_bl_edi")
            Conn.CloseConnection(SqlConn)
            ' Builds one detail object per container row. Every lookup below opens and closes its
            ' own connection and keeps the last matching row's value.
            For Each dr In dt.Rows
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim sql As String = ""
                Dim data As New baplie_bl_ediRow
                Dim cnee As String = ""
                data.reference_no = sReferenceNo
                data.container_no = dr("container_no").ToString
                data.bl_no = dr("bl_no").ToString
                data.stowage_position = dr("stowage_position").ToString

                ' The operator is matched on tax_id here, while the header used company_tax_id.
                ' Replace turns a stored doubled quote back into a single one, so A''B is shown as
                ' A'B.
                sql = " Select * from shipagent where tax_id = '" & SqlQuote(dr("container_opt_tax_id").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "shipagent", SqlConn)

                dt = ds.Tables("shipagent")
                For Each d In dt.Rows
                    data.cnee_name = d("shipagent_name").ToString.Replace("''", "'")
                Next
                Conn.CloseConnection(SqlConn)

                ' cnee_fg follows whichever radio button is checked; with neither checked it keeps
                ' the object's default.
                If rbFull.Checked Then
                    data.cnee_fg = "F"
                ElseIf rbCut.Checked Then
                    data.cnee_fg = "C"
                End If
                ' CDec uses the current culture. An empty or non-numeric gwt throws, which ends
                ' the loop; rows added before that still reach the report.
                data.gwt = CDec(dr("gwt").ToString)
                ' Maps the length code to feet: "2" to 20, "4" to 40, "L" to 45. Any other code is
                ' stored unchanged (for example "B" stays "B"), and such a row then matches none
                ' of the 20/40/45 counters below.
                If dr("container_length").ToString = "2" Then
                    data.container_length = "20"
                ElseIf dr("container_length").ToString = "4" Then
                    data.container_length = "40"
                ElseIf dr("container_length").ToString = "L" Then
                    data.container_length = "45"
                Else
                    data.container_length = dr("container_length").ToString
                End If

                ' This column fills the W slot of the LxWxH size text and is passed as W to
                ' conHighToCode. That function only treats the value "8" specially.
                data.container_weight = dr("container_weight").ToString
                ' Height code to text, for example "5" or "E" gives 9'6''. Codes "0", "8" and "9"
                ' only translate when the width is "8"; otherwise the function returns Nothing,
                ' which concatenates as an empty height.
                data.container_height = conHighToCode(dr("container_height").ToString, dr("container_weight").ToString, "2")

                sql = " Select * from container_material where material_code = '" & SqlQuote(dr("container_material").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "container_material", SqlConn)

                dt = ds.Tables("container_material")
                For Each d In dt.Rows
                    data.container_material = Trim(d("material_name").ToString)
                Next
                Conn.CloseConnection(SqlConn)

                ' Reset before the lookup so that a type code with no match in container_type
                ' shows as blank.
                data.container_type = ""
                sql = " Select * from container_type where CONTAINER_TYPE_CODE = '" & SqlQuote(dr("container_type").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "container_type", SqlConn)

                dt = ds.Tables("container_type")
                For Each d In dt.Rows
                    data.container_type = Trim(d("CONTAINER_TYPE_DESC").ToString)
                Next
                Conn.CloseConnection(SqlConn)

                ' STATUS_DESC (for example MTY) becomes data.status, and the empty-versus-loaded
                ' counters below test it.
                sql = " Select * from container_status where seq_no = '" & SqlQuote(dr("container_status_seq").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "container_status", SqlConn)

                dt = ds.Tables("container_status")
                For Each d In dt.Rows
                    data.status = Trim(d("STATUS_DESC").ToString)
                Next
                Conn.CloseConnection(SqlConn)

                data.container_status_seq = dr("container_status_seq").ToString
                data.un_number = dr("un_number").ToString
                data.imo_class = dr("imo_class").ToString

                ' For IM, delivery_place gets the name of the row's delivery_place code. For EX it
                ' gets the name of the pod code. A code with no match in port leaves the field at
                ' its default.
                If processing = "IM" Then
                    sql = " Select * from port where port_code = '" & SqlQuote(dr("delivery_place").ToString) & "'"
                ElseIf processing = "EX" Then
                    sql = " Select * from port where port_code = '" & SqlQuote(dr("pod").ToString) & "'"
                End If
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "pol", SqlConn)

                dt = ds.Tables("pol")
                For Each d In dt.Rows
                    data.delivery_place = d("port_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
                ' pol keeps the raw code from the row; only delivery_place and pod are turned into
                ' port names.
                data.pol = dr("pol").ToString

                ' The second lookup mirrors the first. For IM the pod field gets the pod code's
                ' name; for EX it gets the pol code's name.
                If processing = "IM" Then
                    sql = " Select * from port where port_code = '" & SqlQuote(dr("pod").ToString) & "'"
                ElseIf processing = "EX" Then
                    sql = " Select * from port where port_code = '" & SqlQuote(dr("pol").ToString) & "'"
                End If
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(sql, "pod", SqlConn)

                dt = ds.Tables("pod")
                For Each d In dt.Rows
                    data.pod = d("port_name").ToString
                Next
                Conn.CloseConnection(SqlConn)

                ' Sets exactly one of the six flags to 1 for lengths 20, 40 and 45, choosing the
                ' empty flag when status is MTY. For example a 40 with status FCL gets Con40 = 1.
                ' Other lengths leave all six at their defaults, so the report totals skip them.
                If Trim(data.container_length) = "20" Then
                    If Trim(data.status) = "MTY" Then
                        data.Con20_emtry = 1
                        data.Con20 = 0
                        data.Con40_emtry = 0
                        data.Con40 = 0
                        data.Con45_emtry = 0
                        data.Con45 = 0
                    Else
                        data.Con20_emtry = 0
                        data.Con20 = 1
                        data.Con40_emtry = 0
                        data.Con40 = 0
                        data.Con45_emtry = 0
                        data.Con45 = 0
                    End If

                ElseIf Trim(data.container_length) = "40" Then
                    If Trim(data.status) = "MTY" Then
                        data.Con20_emtry = 0
                        data.Con20 = 0
                        data.Con40_emtry = 1
                        data.Con40 = 0
                        data.Con45_emtry = 0
                        data.Con45 = 0
                    Else
                        data.Con20_emtry = 0
                        data.Con20 = 0
                        data.Con40_emtry = 0
                        data.Con40 = 1
                        data.Con45_emtry = 0
                        data.Con45 = 0
                    End If

                ElseIf Trim(data.container_length) = "45" Then
                    If Trim(data.status) = "MTY" Then
                        data.Con20_emtry = 0
                        data.Con20 = 0
                        data.Con40_emtry = 0
                        data.Con40 = 0
                        data.Con45_emtry = 1
                        data.Con45 = 0
                    Else
                        data.Con20_emtry = 0
                        data.Con20 = 0
                        data.Con40_emtry = 0
                        data.Con40 = 0
                        data.Con45_emtry = 0
                        data.Con45 = 1
                    End If
                End If

                ' A blank temperature stays blank. Otherwise msg_status is appended after a space,
                ' so -18 and X become "-18 X".
                If dr("reefer_temperature").ToString = "" Then
                    data.reefer_temperature = ""
                Else
                    data.reefer_temperature = dr("reefer_temperature").ToString & " " & dr("msg_status").ToString
                End If

                ' Stored doubled quotes are undone, as for the operator name. ExcelExport relies
                ' on the remark holding single quote characters only, apart from the double quotes
                ' it escapes itself.
                data.freetext_remark = dr("freetext_remark").ToString.Replace("''", "'")

                baplieBL.Add(data)

            Next
        Catch ex As Exception
            ' The message is shown, and execution then continues below, so the report is bound to
            ' whatever header and detail rows were collected before the failure.
            Conn.CloseConnection(SqlConn)
            MsgBox("Report Error : " & ex.Message)
        End Try
        Dim rptDoc As New ReportDocument
        ' CurrentReports was set in Load. The table names passed to Database.Tables must match the
        ' tables defined in the loaded .rpt file, or the lookup by name fails.
        rptDoc.Load(CurrentReports)
        rptDoc.SetDataSource(bapliehead)

        rptDoc.Database.Tables("ZenneLin_baplie_ediRow").SetDataSource(bapliehead)
        rptDoc.Database.Tables("ZenneLin_baplie_bl_ediRow").SetDataSource(baplieBL)

        ' Assigning ReportSource replaces any earlier preview, so each btPrev click shows only the
        ' latest query.
        Me.crvDisplay.ReportSource = rptDoc
        Me.crvDisplay.Show()

    End Sub

    ''' <summary>
    ''' Runs on check and uncheck. The first checked box among ckPOL, ckShed and ckAll decides which
    ''' combo is enabled; the ckAll branch also clears both texts.
    ''' </summary>
    Private Sub ckPOL_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckPOL.CheckedChanged
        If ckPOL.Checked = True Then
            cbPOL.Enabled = True
            cbShed.Enabled = False
        ElseIf ckShed.Checked = True Then
            cbPOL.Enabled = False

            cbShed.Enabled = True
        ElseIf ckAll.Checked = True Then
            cbPOL.Enabled = False
            cbPOL.Text = ""
            cbShed.Enabled = False
            cbShed.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Two-way length table: scase "1" maps text such as 24'6'' to the code C, any other scase maps
    ''' C back to 24'6''. Input not in the table returns Nothing.
    ''' </summary>
    Private Function conLenToCode(ByVal len As String, ByVal scase As String) As String
        Dim lencode As String
        '1 = Text to Code
        If scase = "1" Then
            Select Case len
                Case "10'"
                    lencode = "1"
                Case "20'"
                    lencode = "2"
                Case "30'"
                    lencode = "3"
                Case "40'"
                    lencode = "4"
                Case "24'"
                    lencode = "B"
                Case "24'6''"
                    lencode = "C"
                Case "41'"
                    lencode = "G"
                Case "43'"
                    lencode = "H"
                Case "45'"
                    lencode = "L"
                Case "48'"
                    lencode = "M"
                Case "49'"
                    lencode = "N"

            End Select
        Else 'code to Text
            Select Case len
                Case "1"
                    lencode = "10'"
                Case "2"
                    lencode = "20'"
                Case "3"
                    lencode = "30'"
                Case "4"
                    lencode = "40'"
                Case "B"
                    lencode = "24'"
                Case "C"
                    lencode = "24'6''"
                Case "G"
                    lencode = "41'"
                Case "H"
                    lencode = "43'"
                Case "L"
                    lencode = "45'"
                Case "M"
                    lencode = "48'"
                Case "N"
                    lencode = "49'"
            End Select

        End If

        Return lencode
    End Function
    ''' <summary>
    ''' Two-way height table. With scase "1", a width of "8" selects digit codes and any other width
    ''' selects letter codes: 9'6'' becomes 5 or E. In reverse, 5 and E both give 9'6''. Heights 8',
    ''' 4'3'' and &lt;=4' have codes only for width "8", and other inputs return Nothing.
    ''' </summary>
    Private Function conHighToCode(ByVal H As String, ByVal W As String, ByVal scase As String) As String
        Dim Hcode As String
        '1 = Text to Code
        If scase = "1" Then
            Select Case H
                Case "8'"
                    If W = "8" Then
                        Hcode = "0"
                    End If
                Case "8'6''"
                    If W = "8" Then
                        Hcode = "2"
                    Else
                        Hcode = "C"
                    End If
                Case "9'"
                    If W = "8" Then
                        Hcode = "4"
                    Else
                        Hcode = "D"
                    End If
                Case "9'6''"
                    If W = "8" Then
                        Hcode = "5"
                    Else
                        Hcode = "E"
                    End If
                Case ">9'6''"
                    If W = "8" Then
                        Hcode = "6"
                    Else
                        Hcode = "F"
                    End If
                Case "4'3''"
                    If W = "8" Then
                        Hcode = "8"
                    End If
                Case "<=4'"
                    If W = "8" Then
                        Hcode = "9"
                    End If

            End Select
        Else 'code to Text
            Select Case H
                Case "0"
                    If W = "8" Then
                        Hcode = "8'"
                    End If
                Case "2", "C"
                    Hcode = "8'6''"
                Case "4", "D"
                    Hcode = "9'"
                Case "5", "E"
                    Hcode = "9'6''"
                Case "6", "F"
                    Hcode = ">9'6''"
                Case "8"
                    If W = "8" Then
                        Hcode = "4'3''"
                    End If
                Case "9"
                    If W = "8" Then
                        Hcode = "<=4'"
                    End If


            End Select

        End If

        Return Hcode
    End Function
    ''' <summary>
    ''' Same pattern as cbPOL_DropDown. It lists the distinct shed_number values of the reference,
    ''' which btPrev passes as the shed argument.
    ''' </summary>
    Private Sub cbShed_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.DropDown

        Dim sql As String = ""
        sql = " Select distinct shed_number  from baplie_bl_edi " & _
                              "where reference_no = '" & SqlQuote(sReferenceNo) & "'"

        Set_Dropdown(sql, "shed_number", cbShed, "shed_number", "shed_number")
    End Sub

    Private Sub cbShed_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShed.KeyDown
        DDLshowlist(cbShed, e)
    End Sub

    ''' <summary>
    ''' Checks the boxes in a fixed order (shed, POL, status, all) and acts on the first one that is
    ''' checked. It enables only that box's combo and disables and clears the others, except the POL
    ''' branch, which leaves cbPOL's text as it is.
    ''' </summary>
    Private Sub ckShed_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckShed.CheckedChanged
        If ckShed.Checked = True Then
            cbPOL.Enabled = False
            cbPOL.Text = ""
            cbContStatus.Enabled = False
            cbContStatus.Text = ""
            cbShed.Enabled = True
        ElseIf ckPOL.Checked = True Then
            cbPOL.Enabled = True
            cbShed.Enabled = False
            cbShed.Text = ""
            cbContStatus.Enabled = False
            cbContStatus.Text = ""

        ElseIf ckStatus.Checked = True Then
            cbPOL.Enabled = False
            cbPOL.Text = ""
            cbShed.Enabled = False
            cbShed.Text = ""
            cbContStatus.Enabled = True


        ElseIf ckAll.Checked = True Then
            cbPOL.Enabled = False
            cbPOL.Text = ""
            cbShed.Enabled = False
            cbShed.Text = ""
            cbContStatus.Enabled = False
            cbContStatus.Text = ""
        End If
    End Sub

    Private Sub cbShed_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShed.SelectedValueChanged
    End Sub

    ''' <summary>
    ''' Shows STATUS_DESC under the alias Show, with seq_no as the value. btPrev ignores the value
    ''' and maps the displayed text to its own status codes.
    ''' </summary>
    Private Sub cbContStatus_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.DropDown
        Dim sql As String = ""
        sql = " Select STATUS_DESC as Show,STATUS,seq_no  from container_status "
        Set_Dropdown(sql, "container_status", cbContStatus, "Show", "seq_no")
    End Sub

    ''' <summary>
    ''' Same body as ckShed_CheckedChanged, so toggling either box gives the same enabled state for
    ''' a given set of checked boxes.
    ''' </summary>
    Private Sub ckStatus_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckStatus.CheckedChanged
        If ckShed.Checked = True Then
            cbPOL.Enabled = False
            cbPOL.Text = ""
            cbContStatus.Enabled = False
            cbContStatus.Text = ""
            cbShed.Enabled = True
        ElseIf ckPOL.Checked = True Then
            cbPOL.Enabled = True
            cbShed.Enabled = False
            cbShed.Text = ""
            cbContStatus.Enabled = False
            cbContStatus.Text = ""

        ElseIf ckStatus.Checked = True Then
            cbPOL.Enabled = False
            cbPOL.Text = ""
            cbShed.Enabled = False
            cbShed.Text = ""
            cbContStatus.Enabled = True


        ElseIf ckAll.Checked = True Then
            cbPOL.Enabled = False
            cbPOL.Text = ""
            cbShed.Enabled = False
            cbShed.Text = ""
            cbContStatus.Enabled = False
            cbContStatus.Text = ""
        End If
    End Sub

    Private Sub cbContStatus_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbContStatus.SelectedValueChanged
        Dim sta As String = ""
        If cbContStatus.Text = "MTY" Then
            sta = "4"
        ElseIf cbContStatus.Text = "LCL" Then
            sta = "7"
        ElseIf cbContStatus.Text = "FCL" Then
            sta = "8"
        ElseIf cbContStatus.Text = "LCL(CFS)" Then
            sta = "9"

        End If

    End Sub

    ''' <summary>
    ''' Checks ckAll, ckPOL, ckShed and ckStatus in that order and uses the first one checked.
    ''' Status text outside the four known values leaves sta empty, which makes SetReport take every
    ''' row. btExcel is enabled after any click.
    ''' </summary>
    Private Sub btPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrev.Click


        If ckAll.Checked Then
            SetReport()
        ElseIf ckPOL.Checked Then
            SetReport(cbPOL.Text)
        ElseIf ckShed.Checked Then
            SetReport("", cbShed.Text)
        ElseIf ckStatus.Checked Then
            Dim sta As String = ""
            If cbContStatus.Text = "MTY" Then
                sta = "4"
            ElseIf cbContStatus.Text = "LCL" Then
                sta = "7"
            ElseIf cbContStatus.Text = "FCL" Then
                sta = "8"
            ElseIf cbContStatus.Text = "LCL(CFS)" Then
                sta = "9"
            End If
            SetReport("", "", sta)
        End If
        btExcel.Enabled = True
    End Sub

    ''' <summary>
    ''' File names join the reference, the filter and the layout. For example reference R1 filtered
    ''' on delivery place THBKK in case "1" gives R1_THBKK_ContainerList.xls and a matching .csv in
    ''' sPathXLS. Any exception from the export, including ones rethrown from the writers, is shown
    ''' here with its full ToString text.
    ''' </summary>
    Private Sub btExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExcel.Click
        Try
            Dim rptDoc As New ReportDocument
            Dim sRefText As String = ""
            Dim sRefCsv As String = ""

            If sCaseCLIS = "1" Then

                If ckAll.Checked Then
                    sRefText = sReferenceNo & "_All_ContainerList.xls"
                    sRefCsv = sReferenceNo & "_All_ContainerList.csv"
                ElseIf ckPOL.Checked Then
                    sRefText = sReferenceNo & "_" & cbPOL.Text & "_ContainerList.xls"
                    sRefCsv = sReferenceNo & "_" & cbPOL.Text & "_ContainerList.csv"
                ElseIf ckShed.Checked Then
                    sRefText = sReferenceNo & "_" & cbShed.Text & "_ContainerList.xls"
                    sRefCsv = sReferenceNo & "_" & cbShed.Text & "_ContainerList.csv"
                ElseIf ckStatus.Checked Then
                    sRefText = sReferenceNo & "_Status_" & cbContStatus.Text & "_ContainerList.xls"
                    sRefCsv = sReferenceNo & "_Status_" & cbContStatus.Text & "_ContainerList.csv"
                End If
                ExcelExport(sPathXLS & sRefCsv, sPathXLS & sRefText)
            ElseIf sCaseCLIS = "2" Then
                If ckAll.Checked Then
                    sRefText = sReferenceNo & "_All_InwardContainerList.xls"
                    sRefCsv = sReferenceNo & "_All_InwardContainerList.csv"
                ElseIf ckPOL.Checked Then
                    sRefText = sReferenceNo & "_" & cbPOL.Text & "_InwardContainerList.xls"
                    sRefCsv = sReferenceNo & "_" & cbPOL.Text & "_InwardContainerList.csv"
                ElseIf ckShed.Checked Then
                    sRefText = sReferenceNo & "_" & cbShed.Text & "_InwardContainerList.xls"
                    sRefCsv = sReferenceNo & "_" & cbShed.Text & "_InwardContainerList.csv"
                ElseIf ckStatus.Checked Then
                    sRefText = sReferenceNo & "_Status_" & cbContStatus.Text & "_InwardContainerList.xls"
                    sRefCsv = sReferenceNo & "_Status_" & cbContStatus.Text & "_InwardContainerList.csv"
                End If
                ExcelExportInward(sPathXLS & sRefCsv, sPathXLS & sRefText)
            End If

            MsgBox("Export Excel Completed In Path : " & sPathXLS & sRefText)
        Catch ex As Exception
            MsgBox("Export Excel Error : " & ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Queries again through SetReportExcel with the same filter mapping as btPrev, writes the CSV,
    ''' then converts it. Heading lines are written only when the first row is reached, so an empty
    ''' result gives a CSV holding just the total line.
    ''' </summary>
    Private Sub ExcelExport(ByVal CSVPath As String, ByVal TextPath As String)
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim pol As String = ""
        Dim det As String = ""
        Dim data As String = ""
        Dim sql As String = ""
        Dim bldet As String
        ' Both files are removed first because each line is appended whenever the CSV already
        ' exists; a leftover file would otherwise get the new rows added after its old content.
        If System.IO.File.Exists(CSVPath) Then
            System.IO.File.Delete(CSVPath)
        End If

        If System.IO.File.Exists(TextPath) Then
            System.IO.File.Delete(TextPath)
        End If

        If ckAll.Checked Then
            SetReportExcel()
        ElseIf ckPOL.Checked Then
            SetReportExcel(cbPOL.Text)
        ElseIf ckShed.Checked Then
            SetReportExcel("", cbShed.Text)
        ElseIf ckStatus.Checked Then
            Dim sta As String = ""
            If cbContStatus.Text = "MTY" Then
                sta = "4"
            ElseIf cbContStatus.Text = "LCL" Then
                sta = "7"
            ElseIf cbContStatus.Text = "FCL" Then
                sta = "8"
            ElseIf cbContStatus.Text = "LCL(CFS)" Then
                sta = "9"
            End If
            SetReportExcel("", "", sta)
        End If

        bldet = ""


        'ลงรายละเอียด
        Dim port As baplie_bl_ediRow
        port = New baplie_bl_ediRow

        Dim Con20_emtry As Integer = 0
        Dim Con20 As Integer = 0

        Dim Con40_emtry As Integer = 0
        Dim Con40 As Integer = 0
        Dim Con45_emtry As Integer = 0
        Dim Con45 As Integer = 0
        Dim CntBL As Integer = 0

        ' port is reassigned to each list entry; the object created above is never written out.
        For Each port In listbaplie_bl_edi
            Dim detail As String = ""
            Dim size As String = ""

            ' The header block uses baplie_edi, which SetReportExcel left holding the last header
            ' row. The discharge port and delivery place come from the first detail row only.
            If CntBL = 0 Then
                bldet = ",,,,,Outward Container List"
                ' WriteLog is used only while the file does not exist, so the first line creates
                ' it and every later line is appended. The same check guards every write in this
                ' method.
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If
                bldet = ",,," & Trim(baplie_edi.shipagent_name) & ",,,,,,Arrival Date : " & baplie_edi.arrival_date
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If

                bldet = "Vessel : " & baplie_edi.vessel_name & ",, Callsign : " & baplie_edi.callsign & ",, Port of Discharge : " & port.pod
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If

                bldet = ",, Voyage : " & baplie_edi.voyage & ",,Delivery : " & port.delivery_place & ""
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If

                ' Thirteen columns. The detail line below writes its values in this same order, so
                ' a change to one needs the same change to the other.
                bldet = "Seq,CONTAINER NO., CONTAINER SIZE (LxWxH), STATUS,MATERIAL, CONTAINER TYPE,WEIGHT (KGS),CONTAINER OPERATOR, IMO, UN NO.,TEMP, REMARK,POL"
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If

            End If


            ' The counter is raised before the line is written, so the Seq column starts at 1.
            CntBL = CntBL + 1
            If port.container_length = "" Then
                size = ""
            Else
                ' For example length 20, width 8 and height 8'6'' give 20x8x8'6''. A row with a
                ' blank length gets an empty size, whatever its other parts.
                size = port.container_length & "x" & port.container_weight & "x" & port.container_height
            End If

            ' The operator name and the remark are wrapped in double quotes so that a comma inside
            ' them stays in one cell; quotes inside the remark are doubled. The other fields are
            ' written as they are. The column order must stay in step
            ' with the heading line written above.
            detail = CntBL.ToString & "," & port.container_no & "," & size & "," & port.status & "," & port.container_material & "," & _
                 port.container_type & "," & port.gwt.ToString & "," & charcd & port.cnee_name & charcd + "," & port.imo_class & "," & _
                  port.un_number & "," & port.reefer_temperature & "," & charcd & port.freetext_remark.Replace(charcd, charcd & charcd) & charcd & "," & port.pol


            If System.IO.File.Exists(CSVPath) Then
                Wlog.AppendLog(CSVPath, detail)
            Else
                Wlog.WriteLog(CSVPath, detail)
            End If


            ' Running totals from the per-row flags set in SetReportExcel; rows whose length is
            ' not 20, 40 or 45 add nothing.
            Con20_emtry += port.Con20_emtry
            Con20 += port.Con20
            Con40_emtry += port.Con40_emtry
            Con40 += port.Con40
            Con45_emtry += port.Con45_emtry
            Con45 += port.Con45

        Next
        ' The + operator binds tighter than &, so the six counts are summed before concatenation.
        ' For two full 20' and one empty 40' the line starts "Total CONTAINER = 3,  20' = 2, 40' =
        ' 0".
        bldet = "Total CONTAINER = " & Con20_emtry + Con20 + Con40_emtry + Con40 + Con45_emtry + Con45 & ", " & _
                " 20' = " & Con20 & _
                ", 40' = " & Con40 & _
                ", 45' = " & Con45 & _
                ", 20 emtry = " & Con20_emtry & _
                ",40 emtry = " & Con40_emtry & _
                ",45 emtry = " & Con45_emtry

        If System.IO.File.Exists(CSVPath) Then
            Wlog.AppendLog(CSVPath, bldet)
        Else
            Wlog.WriteLog(CSVPath, bldet)
        End If

        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        ' The thread culture is switched to en-US only for the Excel calls. Both the success path
        ' and the Catch restore the saved culture.
        Dim oldCI As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Try
            app = New Microsoft.Office.Interop.Excel.Application

            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            app.Visible = False

            ' Opening the .csv makes Excel split each line on commas into cells; a quoted field
            ' stays in one cell.
            Dim book As Microsoft.Office.Interop.Excel.Workbook = app.Workbooks.Open(CSVPath)

            If System.IO.File.Exists(TextPath) Then
                System.IO.File.Delete(TextPath)
            End If
            ' xlWorkbookNormal saves in the binary .xls format that matches the extension chosen
            ' in btExcel_Click.
            book.SaveAs(TextPath, Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)

            ' The workbook is closed without saving again, and an error from Close is ignored so
            ' that Quit and the COM release below still run.
            Try
                book.Close(False)
            Catch ex As Exception
            End Try
            ' Quit plus ReleaseComObject and a forced collection drop this process's reference to
            ' the Excel instance. The CSV is deleted only after the .xls has been saved.
            app.Quit()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(app)
            System.GC.SuppressFinalize(app)
            System.GC.Collect()
            book = Nothing
            app = Nothing
            System.IO.File.Delete(CSVPath)
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCI

        Catch ex As Exception
            ' On failure the culture is restored, Excel is shut down if it started, and the
            ' exception goes on to btExcel_Click. The CSV stays on disk in that case.
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
            If app IsNot Nothing Then
                Try
                    app.Quit()
                Catch
                End Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(app)
            End If
            Throw
        End Try


    End Sub
    ''' <summary>
    ''' Same flow as ExcelExport with the inward layout. The header block adds the agent address and
    ''' a near-empty line, and the detail line puts CONTAINER NO. first and ITEM second.
    ''' </summary>
    Private Sub ExcelExportInward(ByVal CSVPath As String, ByVal TextPath As String)
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim pol As String = ""
        Dim det As String = ""
        Dim data As String = ""
        Dim sql As String = ""
        Dim bldet As String
        ' Removed first for the same reason as in ExcelExport: every line is appended whenever the
        ' CSV already exists.
        If System.IO.File.Exists(CSVPath) Then
            System.IO.File.Delete(CSVPath)
        End If

        If System.IO.File.Exists(TextPath) Then
            System.IO.File.Delete(TextPath)
        End If

        If ckAll.Checked Then
            SetReportExcel()
        ElseIf ckPOL.Checked Then
            SetReportExcel(cbPOL.Text)
        ElseIf ckShed.Checked Then
            SetReportExcel("", cbShed.Text)
        ElseIf ckStatus.Checked Then
            Dim sta As String = ""
            If cbContStatus.Text = "MTY" Then
                sta = "4"
            ElseIf cbContStatus.Text = "LCL" Then
                sta = "7"
            ElseIf cbContStatus.Text = "FCL" Then
                sta = "8"
            ElseIf cbContStatus.Text = "LCL(CFS)" Then
                sta = "9"
            End If
            SetReportExcel("", "", sta)
        End If

        bldet = ""


        'ลงรายละเอียด
        Dim port As baplie_bl_ediRow
        port = New baplie_bl_ediRow

        Dim Con20_emtry As Integer = 0
        Dim Con20 As Integer = 0

        Dim Con40_emtry As Integer = 0
        Dim Con40 As Integer = 0
        Dim Con45_emtry As Integer = 0
        Dim Con45 As Integer = 0
        Dim CntBL As Integer = 0

        For Each port In listbaplie_bl_edi
            Dim detail As String = ""
            Dim size As String = ""

            If CntBL = 0 Then
                bldet = ",,,,,Inward Container List"
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If
                ' The agent name and address come from baplie_edi, so they reflect the last header
                ' row SetReportExcel read; the address is the last row of the profile table.
                bldet = ",,," & Trim(baplie_edi.shipagent_name)
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If

                bldet = ",," & Trim(baplie_edi.shipagent_addr)
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If

                bldet = ",,"
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If

                ' A single line carries vessel, voyage and arrival date from the header, and the
                ' discharge port and delivery place from the first detail row.
                bldet = "Vessel : " & baplie_edi.vessel_name & ",, Voyage : " & baplie_edi.voyage & ", Arrival Date : " & baplie_edi.arrival_date & ",, POD : " & port.pod & ",,Delivery : " & port.delivery_place & ""
                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If


                ' The detail line below must keep this order: container, item, material, size,
                ' operator, weight, status, type, temperature, IMO, UN number, stowage position,
                ' remark.
                bldet = "CONTAINER NO., ITEM,CONTAINER MATERIAL, CONTAINER SIZE (LxWxH), CONTAINER OPERATOR, WEIGHT, STATUS, CONTAINER TYPE, TEMP, IMO, UN NO.,STOWAGE POSITION,REMARK"

                If System.IO.File.Exists(CSVPath) Then
                    Wlog.AppendLog(CSVPath, bldet)
                Else
                    Wlog.WriteLog(CSVPath, bldet)
                End If

            End If


            CntBL = CntBL + 1
            If port.container_length = "" Then
                size = ""
            Else
                size = port.container_length & "x" & port.container_weight & "x" & port.container_height
            End If

            ' Only the operator name is wrapped in double quotes here. The running count is
            ' written as the second column, after the container number.
            detail = port.container_no & "," & CntBL.ToString & "," & port.container_material & "," & size & "," & charcd & port.cnee_name & charcd + "," & port.gwt.ToString & "," & port.status & "," & port.container_type & "," & _
                 port.reefer_temperature & "," & port.imo_class & "," & port.un_number & "," & port.stowage_position & "," & port.freetext_remark


            If System.IO.File.Exists(CSVPath) Then
                Wlog.AppendLog(CSVPath, detail)
            Else
                Wlog.WriteLog(CSVPath, detail)
            End If


            Con20_emtry += port.Con20_emtry
            Con20 += port.Con20
            Con40_emtry += port.Con40_emtry
            Con40 += port.Con40
            Con45_emtry += port.Con45_emtry
            Con45 += port.Con45

        Next
        ' Built the same way as the total line in ExcelExport: the six counts are summed before
        ' concatenation.
        bldet = "Total CONTAINER = " & Con20_emtry + Con20 + Con40_emtry + Con40 + Con45_emtry + Con45 & ", " & _
                " 20' = " & Con20 & _
                ", 40' = " & Con40 & _
                ", 45' = " & Con45 & _
                ", 20 emtry = " & Con20_emtry & _
                ",40 emtry = " & Con40_emtry & _
                ",45 emtry = " & Con45_emtry

        If System.IO.File.Exists(CSVPath) Then
            Wlog.AppendLog(CSVPath, bldet)
        Else
            Wlog.WriteLog(CSVPath, bldet)
        End If

        Dim app As Microsoft.Office.Interop.Excel.Application = Nothing
        ' Culture handling, COM cleanup and rethrow follow the same pattern as in ExcelExport.
        Dim oldCI As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Try
            app = New Microsoft.Office.Interop.Excel.Application

            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            app.Visible = False

            Dim book As Microsoft.Office.Interop.Excel.Workbook = app.Workbooks.Open(CSVPath)

            If System.IO.File.Exists(TextPath) Then
                System.IO.File.Delete(TextPath)
            End If
            book.SaveAs(TextPath, Microsoft.Office.Interop.Excel.XlFileFormat.xlWorkbookNormal)

            Try
                book.Close(False)
            Catch ex As Exception
            End Try
            app.Quit()
            System.Runtime.InteropServices.Marshal.ReleaseComObject(app)
            System.GC.SuppressFinalize(app)
            System.GC.Collect()
            book = Nothing
            app = Nothing
            System.IO.File.Delete(CSVPath)
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCI

        Catch ex As Exception
            System.Threading.Thread.CurrentThread.CurrentCulture = oldCI
            If app IsNot Nothing Then
                Try
                    app.Quit()
                Catch
                End Try
                System.Runtime.InteropServices.Marshal.ReleaseComObject(app)
            End If
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Refills listbaplie_bl_edi and baplie_edi for the CSV writers. Unlike SetReport it keeps a
    ''' single header object, so each baplie_edi row overwrites the previous one's fields. Errors in
    ''' the header part are not caught here and go straight to the caller.
    ''' </summary>
    Private Sub SetReportExcel(Optional ByVal pol As String = "", Optional ByVal shed As String = "", Optional ByVal status As String = "")
        listbaplie_bl_edi = New List(Of baplie_bl_ediRow)


        baplie_edi = New baplie_ediRow

        SqlConn = Conn.OpenConnection("")
        Dim sSql As String = "Select * From baplie_edi where reference_no = '" & SqlQuote(sReferenceNo) & "'"
        sSQLrec = Conn.SelectDataset(sSql, "baplie_edi", SqlConn)
        dt = sSQLrec.Tables("baplie_edi")
        Conn.CloseConnection(SqlConn)

        ' For each header row, every lookup overwrites the same header object; with no matching
        ' lookup row, a field keeps the value from the previous header row or its default.
        For Each dr In dt.Rows

            Dim port As String = ""
            baplie_edi.reference_no = sReferenceNo
            baplie_edi.callsign = dr.Item("callsign").ToString
            baplie_edi.voyage = dr.Item("voyage").ToString


            Dim ds_h As New DataSet
            Dim dt_h As New DataTable
            Dim sql_h As String
            sql_h = " Select * from shipagent where company_tax_id = '" & SqlQuote(dr.Item("shipagent_tax_id").ToString) & "'"
            SqlConn = Conn.OpenConnection("")
            ds_h = Conn.SelectDataset(sql_h, "shipagent", SqlConn)

            dt_h = ds_h.Tables("shipagent")
            For Each d In dt_h.Rows
                baplie_edi.shipagent_name = d("shipagent_name").ToString
            Next
            Conn.CloseConnection(SqlConn)


            sql_h = " Select * from profile "
            SqlConn = Conn.OpenConnection("")
            ds_h = Conn.SelectDataset(sql_h, "profile", SqlConn)

            dt_h = ds_h.Tables("profile")
            For Each d In dt_h.Rows
                baplie_edi.shipagent_addr = d("shipagent_address").ToString
            Next
            Conn.CloseConnection(SqlConn)

            sql_h = " Select * from callsign where callsign = '" & SqlQuote(dr.Item("callsign").ToString) & "'"
            SqlConn = Conn.OpenConnection("")
            ds_h = Conn.SelectDataset(sql_h, "vessel", SqlConn)

            dt_h = ds_h.Tables("vessel")
            For Each d In dt_h.Rows
                baplie_edi.vessel_name = d("vessel").ToString
            Next
            Conn.CloseConnection(SqlConn)
            ' Same parsing as in SetReport: CDate under the current culture, then rewritten as
            ' dd/MM/yyyy. A value that cannot be parsed throws out of this method.
            baplie_edi.arrival_date = CDate(dr.Item("arrival_date").ToString).ToString("dd/MM/yyyy")
        Next

        Dim sSql_bldetail As String = ""

        Try
            SqlConn = Conn.OpenConnection("")
            ' Same precedence as SetReport: pol first, then shed, then status, and no filter when
            ' all three are empty. Numeric seq_no ordering decides the Seq numbers in the CSV.
            If pol = "" Then
                If shed = "" Then
                    If status = "" Then
                        sSql_bldetail = "Select * From baplie_bl_edi where reference_no = '" & SqlQuote(sReferenceNo) & "' order by CAST(seq_no AS int)"
                    Else
                        sSql_bldetail = "Select * From baplie_bl_edi where reference_no = '" & SqlQuote(sReferenceNo) & "' and status = '" & SqlQuote(Trim(status)) & "' order by CAST(seq_no AS int)"
                    End If
                Else
                    sSql_bldetail = "Select * From baplie_bl_edi where reference_no = '" & SqlQuote(sReferenceNo) & "' and shed_number = '" & SqlQuote(Trim(shed)) & "' order by CAST(seq_no AS int)"
                End If

            Else
                sSql_bldetail = "Select * From baplie_bl_edi where reference_no = '" & SqlQuote(sReferenceNo) & "' and delivery_place = '" & SqlQuote(Trim(pol)) & "' order by CAST(seq_no AS int)"
            End If

            sSQLrec = Conn.SelectDataset(sSql_bldetail, "baplie_bl_edi", SqlConn)

            dt = sSQLrec.Tables("baplie_bl_edi")
            Conn.CloseConnection(SqlConn)
            ' An exception in this loop, for example from CDec on a non-numeric gwt, ends it.
            ' The connection is closed and the exception is passed on, so the export stops
            ' with an error.
            For Each dr In dt.Rows
                ' Separate names keep these lookup tables apart from the dt whose rows the loop is
                ' walking.
                Dim ds_bl As New DataSet
                Dim dt_bl As New DataTable
                Dim sql_bl As String = ""

                Dim cnee As String = ""

                Dim bap_det As New baplie_bl_ediRow

                bap_det.reference_no = sReferenceNo
                bap_det.container_no = dr("container_no").ToString
                bap_det.bl_no = dr("bl_no").ToString
                bap_det.stowage_position = dr("stowage_position").ToString

                ' Operator name by tax_id with doubled quotes undone, as in SetReport. ExcelExport
                ' wraps this value in double quotes when writing it.
                sql_bl = " Select * from shipagent where tax_id = '" & SqlQuote(dr("container_opt_tax_id").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds_bl = Conn.SelectDataset(sql_bl, "shipagent", SqlConn)

                dt_bl = ds_bl.Tables("shipagent")
                For Each d In dt_bl.Rows
                    bap_det.cnee_name = d("shipagent_name").ToString.Replace("''", "'")
                Next
                Conn.CloseConnection(SqlConn)

                If rbFull.Checked Then
                    bap_det.cnee_fg = "F"
                ElseIf rbCut.Checked Then
                    bap_det.cnee_fg = "C"
                End If
                ' A blank or non-numeric gwt throws here and, through the Catch below, stops the
                ' whole export.
                bap_det.gwt = CDec(dr("gwt").ToString)
                If dr("container_length").ToString = "2" Then
                    bap_det.container_length = "20"
                ElseIf dr("container_length").ToString = "4" Then
                    bap_det.container_length = "40"
                ElseIf dr("container_length").ToString = "L" Then
                    bap_det.container_length = "45"
                Else
                    bap_det.container_length = dr("container_length").ToString
                End If

                bap_det.container_weight = dr("container_weight").ToString
                bap_det.container_height = conHighToCode(dr("container_height").ToString, dr("container_weight").ToString, "2")

                sql_bl = " Select * from container_material where material_code = '" & SqlQuote(dr("container_material").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds_bl = Conn.SelectDataset(sql_bl, "container_material", SqlConn)

                dt_bl = ds_bl.Tables("container_material")
                For Each d In dt_bl.Rows
                    bap_det.container_material = Trim(d("material_name").ToString)
                Next
                Conn.CloseConnection(SqlConn)

                bap_det.container_type = ""
                sql_bl = " Select * from container_type where CONTAINER_TYPE_CODE = '" & SqlQuote(dr("container_type").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds_bl = Conn.SelectDataset(sql_bl, "container_type", SqlConn)

                dt_bl = ds_bl.Tables("container_type")
                For Each d In dt_bl.Rows
                    bap_det.container_type = Trim(d("CONTAINER_TYPE_DESC").ToString)
                Next
                Conn.CloseConnection(SqlConn)

                sql_bl = " Select * from container_status where seq_no = '" & SqlQuote(dr("container_status_seq").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds_bl = Conn.SelectDataset(sql_bl, "container_status", SqlConn)

                dt_bl = ds_bl.Tables("container_status")
                For Each d In dt_bl.Rows
                    bap_det.status = Trim(d("STATUS_DESC").ToString)
                Next
                Conn.CloseConnection(SqlConn)

                bap_det.container_status_seq = dr("container_status_seq").ToString
                bap_det.un_number = dr("un_number").ToString
                bap_det.imo_class = dr("imo_class").ToString

                ' No IM/EX switch here. delivery_place always gets the name of the row's
                ' delivery_place code and pod the name of its pod code, which the CSV headers then
                ' print.
                sql_bl = " Select * from port where port_code = '" & SqlQuote(dr("delivery_place").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds_bl = Conn.SelectDataset(sql_bl, "pol", SqlConn)

                dt_bl = ds_bl.Tables("pol")
                For Each d In dt_bl.Rows
                    bap_det.delivery_place = d("port_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
                bap_det.pol = dr("pol").ToString


                sql_bl = " Select * from port where port_code = '" & SqlQuote(dr("pod").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds_bl = Conn.SelectDataset(sql_bl, "pod", SqlConn)

                dt_bl = ds_bl.Tables("pod")
                For Each d In dt_bl.Rows
                    bap_det.pod = d("port_name").ToString
                Next
                Conn.CloseConnection(SqlConn)

                ' Exactly one flag is set for lengths 20, 40 and 45, as in SetReport; the CSV
                ' writers total these flags.
                If Trim(bap_det.container_length) = "20" Then
                    If Trim(bap_det.status) = "MTY" Then
                        bap_det.Con20_emtry = 1
                        bap_det.Con20 = 0
                        bap_det.Con40_emtry = 0
                        bap_det.Con40 = 0
                        bap_det.Con45_emtry = 0
                        bap_det.Con45 = 0
                    Else
                        bap_det.Con20_emtry = 0
                        bap_det.Con20 = 1
                        bap_det.Con40_emtry = 0
                        bap_det.Con40 = 0
                        bap_det.Con45_emtry = 0
                        bap_det.Con45 = 0
                    End If

                ElseIf Trim(bap_det.container_length) = "40" Then
                    If Trim(bap_det.status) = "MTY" Then
                        bap_det.Con20_emtry = 0
                        bap_det.Con20 = 0
                        bap_det.Con40_emtry = 1
                        bap_det.Con40 = 0
                        bap_det.Con45_emtry = 0
                        bap_det.Con45 = 0
                    Else
                        bap_det.Con20_emtry = 0
                        bap_det.Con20 = 0
                        bap_det.Con40_emtry = 0
                        bap_det.Con40 = 1
                        bap_det.Con45_emtry = 0
                        bap_det.Con45 = 0
                    End If

                ElseIf Trim(bap_det.container_length) = "45" Then
                    If Trim(bap_det.status) = "MTY" Then
                        bap_det.Con20_emtry = 0
                        bap_det.Con20 = 0
                        bap_det.Con40_emtry = 0
                        bap_det.Con40 = 0
                        bap_det.Con45_emtry = 1
                        bap_det.Con45 = 0
                    Else
                        bap_det.Con20_emtry = 0
                        bap_det.Con20 = 0
                        bap_det.Con40_emtry = 0
                        bap_det.Con40 = 0
                        bap_det.Con45_emtry = 0
                        bap_det.Con45 = 1
                    End If
                End If
                If dr("reefer_temperature").ToString = "" Then
                    bap_det.reefer_temperature = ""
                Else
                    bap_det.reefer_temperature = dr("reefer_temperature").ToString & " " & dr("msg_status").ToString
                End If
                ' The remark gets the same quote un-doubling as in SetReport before it is written
                ' to the CSV.
                bap_det.freetext_remark = dr("freetext_remark").ToString.Replace("''", "'")
                listbaplie_bl_edi.Add(bap_det)

            Next
        Catch ex As Exception
            ' The connection is closed before the rethrow. The list keeps the rows added so far,
            ' but the caller does not get to use them because the exception stops the export.
            Conn.CloseConnection(SqlConn)
            Throw
        End Try

    End Sub
End Class
