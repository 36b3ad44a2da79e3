''' <summary>
''' Lists EDI response records by document type and department, then shows the response messages for
''' whichever record the user clicks. btn_list_Click builds a SQL query from the combo boxes and
''' date pickers and hands it to SetdataHeader. SetdataHeader fills either lst_header (vessel-style
''' types) or lst_headerT (TSHIP/TGDS) and hides the other. Clicking a row in either list builds a
''' response_msg query from that row's reference number and passes it to SetdataDetail, which fills
''' and colours lst_detail. Both Setdata methods share the Conn, sSQLrec, dt and dr fields, and each
''' call overwrites them.
''' </summary>
Public Class tracking
    Dim DateIndex As Integer
    ''' <summary>
    ''' One connection helper serves every query on the form; each Setdata method opens a connection
    ''' at its start and closes it before returning.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    ''' <summary>
    ''' The result holder for the latest query; SetdataHeader and SetdataDetail both replace it, so
    ''' its contents belong only to the most recent call.
    ''' </summary>
    Dim sSQLrec As DataSet = New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim dt2 As DataTable
    Dim dr2 As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    ''' <summary>
    ''' Each list view has its own sorter, so the header, detail (D) and transshipment header (T)
    ''' lists each keep their own sort column and direction between clicks.
    ''' </summary>
    Dim lvwColumnSorter As ListViewColumnSorter = New ListViewColumnSorter()
    Dim lvwColumnSorterD As ListViewColumnSorter = New ListViewColumnSorter()
    Dim lvwColumnSorterT As ListViewColumnSorter = New ListViewColumnSorter()


    ''' <summary>
    ''' Runs the given query into table "tblControl" and fills one of two header lists, picked by
    ''' cbDoctype: TSHIP and TGDS fill lst_headerT, and every other type fills lst_header. Any old
    ''' detail rows are cleared, because they belonged to a previously selected record.
    ''' </summary>
    Private Function SetdataHeader(ByVal StrSqlControl As String)
        Try
            SqlConn = Conn.OpenConnection("")
            Dim vReference_No As String = ""
            Dim vTraNo As String = ""
            Dim vDate As String = ""
            Dim vCallsign As String = ""
            Dim Applicant As String = ""
            Dim Processing As String = ""
            Dim Dec_No As String = ""
            Dim vVoyage As String = ""
            Dim vTranshipType As String = ""
            Dim ConNo As String = ""
            Dim PDate As String = ""
            sSQLrec = Conn.SelectDataset(StrSqlControl, "tblControl", SqlConn)
            dt = sSQLrec.Tables("tblControl")

            ' The transshipment branch expects the columns reference_no, tship_dec_no,
            ' ProcessingIndicator, TranshipmentType and ApplicantNameEN; a missing column throws
            ' and lands in the Catch.
            If cbDoctype.Text = "TSHIP" Or cbDoctype.Text = "TGDS" Then
                lst_headerT.Visible = True
                lst_header.Visible = False
                lst_headerT.Items.Clear()
                lst_detail.Items.Clear()
                For Each dr In dt.Rows
                    vReference_No = dr("reference_no").ToString
                    Dec_No = dr("tship_dec_no").ToString
                    Processing = dr("ProcessingIndicator").ToString
                    vTranshipType = dr("TranshipmentType").ToString
                    Applicant = dr("ApplicantNameEN").ToString

                    ' Only the codes "24" and "28" are turned into words; any other indicator
                    ' value is shown as it arrives.
                    If Processing = "24" Then
                        Processing = "Transit"
                    ElseIf Processing = "28" Then
                        Processing = "Transshipment"
                    End If

                    ' Types 1 to 3 are replaced by Thai descriptions; any other value, including
                    ' empty, is shown unchanged.
                    If vTranshipType = "1" Then
                        vTranshipType = "การถ่ายลำในด่านศุลกากรเดียวกัน"
                    ElseIf vTranshipType = "2" Then
                        vTranshipType = "การผ่านแดนต่างเขตศุลกากร"
                    ElseIf vTranshipType = "3" Then
                        vTranshipType = "การผ่านแดนต่างรูปแบบการขนส่ง"
                    End If
                    ' The first cell is left empty, so the reference number sits at SubItems(1).
                    ' Both header click handlers read it from that position.
                    AnyData = {"", vReference_No, Dec_No, Processing, vTranshipType, Applicant}
                    wItem = New ListViewItem(AnyData)
                    lst_headerT.Items.Add(wItem)
                Next
                Conn.CloseConnection(SqlConn)
            Else
                ' The non-transshipment branch expects reference_no, received_ctrn_no,
                ' arrival_date, voyage and callsign, which is why the CUSREP query supplies an
                ' empty voyage column.
                lst_headerT.Visible = False
                lst_header.Visible = True
                lst_header.Items.Clear()
                lst_detail.Items.Clear()
                For Each dr In dt.Rows
                    vReference_No = dr("reference_no").ToString
                    vTraNo = dr("received_ctrn_no").ToString
                    ' CDate throws on an empty or unparsable arrival_date. The Catch then stops
                    ' the loop, leaving the rows added so far and showing the error message.
                    vDate = CDate(dr("arrival_date").ToString).ToString("dd/MM/yyyy HH:mm:ss")
                    vVoyage = dr("voyage").ToString
                    vCallsign = dr("callsign").ToString
                    ' Columns are empty, reference, received number, voyage, callsign, then
                    ' arrival date; a sort on column 5 therefore compares the dd/MM/yyyy text, not
                    ' the date value.
                    AnyData = {"", vReference_No, vTraNo, vVoyage, vCallsign, vDate}
                    wItem = New ListViewItem(AnyData)
                    lst_header.Items.Add(wItem)
                Next
                Conn.CloseConnection(SqlConn)
            End If
        Catch ex As Exception
            ' The error path closes the connection as well, so a failed read does not leave it
            ' open before the message box appears.
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Runs the given response_msg query into table "tblDetail" and lists one row per message in
    ''' lst_detail. A running sequence number is added, the 14-character column s is reformatted as
    ''' a date, and each row is coloured by its status and code.
    ''' </summary>
    Private Function SetdataDetail(ByVal StrSqlControl As String)
        Try
            SqlConn = Conn.OpenConnection("")
            Dim vDocNo As String = ""
            Dim vPort_Code As String = ""
            Dim vGroup As String = ""
            Dim vDate As String = ""
            Dim vMsg_status As String = ""
            Dim vMeg_Code As String = ""
            Dim vMeg_desc As String = ""
            Dim vFileName() As String
            Dim vSeq As Integer = 0
            sSQLrec = Conn.SelectDataset(StrSqlControl, "tblDetail", SqlConn)
            dt = sSQLrec.Tables("tblDetail")
            ' The list is cleared before the empty check, so a record with no messages shows an
            ' empty list plus the "Response Not Found" box.
            lst_detail.Items.Clear()
            If dt.Rows.Count <= 0 Then
                MsgBox("Response Not Found")
            Else
                For Each dr In dt.Rows
                    vSeq += 1
                    vDocNo = dr("doc_no").ToString
                    vPort_Code = dr("port_code").ToString
                    vMeg_Code = dr("msg_code").ToString
                    vMsg_status = dr("msg_status").ToString
                    vMeg_desc = dr("msg_desc").ToString
                    vFileName = Split(dr("file_name").ToString, "_")
                    ' Column s is read as digits laid out year(1-4), month(5-6), day(7-8),
                    ' hour(9-10), minute(11-12), second(13-14), and rebuilt as dd/MM/yyyy
                    ' HH:mm:ss. Mid returns whatever characters sit at those positions, so a
                    ' shorter or differently laid-out s gives a garbled date rather than an error.
                    vDate = Mid(dr("s").ToString, 7, 2) & "/" & Mid(dr("s").ToString, 5, 2) & "/" & Mid(dr("s").ToString, 1, 4) & " " & Mid(dr("s").ToString, 9, 2) & ":" & Mid(dr("s").ToString, 11, 2) & ":" & Mid(dr("s").ToString, 13, 2)

                    ' vSeq is stored as the Seq. column text. Item colours below are applied to
                    ' the item just added, not by this value.
                    AnyData = {"", vSeq, vDocNo, vMeg_desc, vMsg_status, vDate, vPort_Code}
                    wItem = New ListViewItem(AnyData)
                    lst_detail.Items.Add(wItem)
                    ' The three colour checks run in order, and a later match overwrites an
                    ' earlier one. For example, status "A" with msg_code "red" first turns green
                    ' and then ends red.
                    If vMsg_status = "A" Then
                        ' wItem is the item just added, wherever a sorter places it in the list.
                        wItem.BackColor = Color.LimeGreen
                    End If
                    If vMsg_status = "E" Or vMsg_status = "R" Then
                        wItem.BackColor = Color.Yellow
                    End If
                    ' UCase makes the code match case-insensitive, so "red", "Red" and "RED" all
                    ' give a red row, which overrides any status colour.
                    If UCase(vMeg_Code) = "RED" Then
                        wItem.BackColor = Color.Red
                    End If
                Next
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Checks that a document type and department are chosen, turns the department label into a
    ''' DepartID code, adds an optional arrival-date range, and picks one query per document type.
    ''' Each query joins response_file to a type-specific table by reference number and a doc_type
    ''' code.
    ''' </summary>
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click

        Dim StrSqlControl As String = ""
        Dim wCondtion As String = ""

        ' lst_headerT is not cleared here; SetdataHeader clears whichever header list it fills.
        lst_header.Items.Clear()
        lst_detail.Items.Clear()

        ' Either empty combo stops the listing before any query runs.
        If cbDoctype.Text = "" Then
            MsgBox("Please Choose Document Type Before List Data")
            Exit Sub
        End If
        If cbDepart.Text = "" Then
            MsgBox("Please Choose Department Before List Data")
            Exit Sub
        End If
        Dim DepartID As String

        ' The five labels map to five codes. If the text matches none of them, DepartID stays
        ' Nothing, which concatenates as an empty string in the condition below.
        If cbDepart.Text = "กรมศุลกากร(Customs)" Then
            DepartID = "TCD"
        ElseIf cbDepart.Text = "การท่าเรือกรุงเทพ(THBKK)" Then
            DepartID = "BKK"
        ElseIf cbDepart.Text = "การท่าเรือแหลมฉบัง(THLCH)" Then
            DepartID = "LCB"
        ElseIf cbDepart.Text = "กรมเจ้าท่า(MD)" Then
            DepartID = "MD"
        ElseIf cbDepart.Text = "ท่าเรือเอกชน(B2B)" Then
            DepartID = "B2B"
        End If

        ' wCondtion is appended only to the five vessel-style queries; the TSHIP and TGDS queries
        ' below do not use it.
        wCondtion &= " and a.DepartID = '" & DepartID & "'"

        ' A start date needs an end date. If the end is empty, the message shows but the listing
        ' still runs without a date range.
        If dtp_sDate.Text <> "" Then
            If dtp_eDate.Text = "" Then
                MsgBox("Please Input End date")
            Else
                ' CUSREP takes arrival_date from its detail table (alias c); the other types take
                ' it from their main table (alias b). The bounds cover whole days, from 00:00:00
                ' on the start date to 23:59:59 on the end date, and InvariantCulture keeps the
                ' yyyy-MM-dd digits fixed whatever the user's culture.
                If cbDoctype.Text = "CUSREP" Then
                    wCondtion &= " and c.arrival_date >= '" & dtp_sDate.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00' and c.arrival_date <= '" & dtp_eDate.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59'"
                Else
                    wCondtion &= " and b.arrival_date >= '" & dtp_sDate.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00' and b.arrival_date <= '" & dtp_eDate.Value.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59'"
                End If
            End If
        Else
            ' With no start date and no end date, no date filter is added; an end date alone only
            ' shows a message.
            If dtp_eDate.Text = "" Then
            Else
                MsgBox("Please Input Start date")
            End If
        End If

        If cbDoctype.Text = "CUSREP" Then
            ' An empty string is selected as voyage so the result has the same columns that
            ' SetdataHeader reads for every non-transshipment type.
            StrSqlControl = "select distinct a.reference_no,b.received_ctrn_no,b.callsign,'' as voyage,c.arrival_date"
            StrSqlControl &= " from response_file a ,cusrep_edi b ,cusrep_det_edi c"

            StrSqlControl &= " where a.reference_no = b.reference_no and a.reference_no = c.reference_no and b.reference_no = c.reference_no and a.doc_type = 'VSL' " & wCondtion
            ' Every header query sorts by reference number descending, and distinct removes
            ' repeated rows produced by the joins.
            StrSqlControl &= " Order By a.reference_no desc"
            SetdataHeader(StrSqlControl)
        ElseIf cbDoctype.Text = "SAOPER" Then

            StrSqlControl = "select distinct a.reference_no,b.received_ctrn_no,b.callsign,b.voyage,b.arrival_date"
            StrSqlControl &= " from response_file a ,mman_edi b "
            StrSqlControl &= " where a.reference_no = b.reference_no and a.doc_type = 'CTL' " & wCondtion
            StrSqlControl &= " Order By a.reference_no desc"
            SetdataHeader(StrSqlControl)

        ElseIf cbDoctype.Text = "MMAN" Then

            StrSqlControl = "select distinct a.reference_no,b.received_ctrn_no,b.callsign,b.voyage,b.arrival_date"
            StrSqlControl &= " from response_file a ,hman_edi b "
            StrSqlControl &= " where a.reference_no = b.reference_no and a.doc_type = 'MBL' " & wCondtion
            StrSqlControl &= " Order By a.reference_no desc"
            SetdataHeader(StrSqlControl)

        ElseIf cbDoctype.Text = "CLIS" Then

            StrSqlControl = "select distinct a.reference_no,b.received_ctrn_no,b.callsign,b.voyage,b.arrival_date"
            StrSqlControl &= " from response_file a ,baplie_edi b "
            StrSqlControl &= " where a.reference_no = b.reference_no and a.doc_type = 'CLS' " & wCondtion
            StrSqlControl &= " Order By a.reference_no desc"
            SetdataHeader(StrSqlControl)

        ElseIf cbDoctype.Text = "CANCEL" Then

            StrSqlControl = "select distinct a.reference_no,b.received_ctrn_no,b.callsign,b.voyage,b.arrival_date"
            StrSqlControl &= " from response_file a ,cancel_edi b "
            StrSqlControl &= " where a.reference_no = b.reference_no and a.doc_type = 'CCL' " & wCondtion
            StrSqlControl &= " Order By a.reference_no desc"
            SetdataHeader(StrSqlControl)

        ElseIf cbDoctype.Text = "TSHIP" Then

            ' The TSHIP and TGDS queries join on the table's own Referenceno/ReferenceNo column
            ' and add neither the department nor the date condition.
            StrSqlControl = "select distinct a.reference_no,b.tship_dec_no,b.ProcessingIndicator,b.TranshipmentType,b.ApplicantNameEN"
            StrSqlControl &= " from response_file a ,tship_edi b "
            StrSqlControl &= " where a.reference_no = b.Referenceno and a.doc_type = 'TSH' "
            StrSqlControl &= " Order By a.reference_no desc"
            SetdataHeader(StrSqlControl)
        ElseIf cbDoctype.Text = "TGDS" Then

            ' TGDS_NO is renamed tship_dec_no so SetdataHeader can read both transshipment types
            ' through one column name.
            StrSqlControl = "select distinct a.reference_no,b.TGDS_NO as tship_dec_no,b.ProcessingIndicator,b.TranshipmentType,b.ApplicantNameEN"
            StrSqlControl &= " from response_file a ,tgds_edi b "
            StrSqlControl &= " where a.reference_no = b.ReferenceNo and a.doc_type = 'TGD' "
            StrSqlControl &= " Order By a.reference_no desc"
            SetdataHeader(StrSqlControl)

        End If

    End Sub

    ''' <summary>
    ''' Loads the messages for the clicked lst_header row. It takes the reference number from the
    ''' row and the department from cbDepart, then builds a response_msg query for the current
    ''' document type.
    ''' </summary>
    Private Sub lst_header_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_header.Click
        Dim StrSqlControl As String = ""
        Dim wCondtion As String = ""
        Dim ReferenceNo As String = ""

        If lst_header.SelectedItems.Count = 0 Then Exit Sub
        ' SubItems(1) holds the reference number, because SetdataHeader puts an empty string in
        ' the first cell.
        ReferenceNo = lst_header.SelectedItems(0).SubItems(1).Text
        ' Doubling single quotes keeps a quote inside the reference number within the SQL string
        ' literal.
        ReferenceNo = ReferenceNo.Replace("'", "''")
        Dim DepartID As String = ""
        ' This mapping matches the one in btn_list_Click; an unmatched label leaves DepartID
        ' empty.
        Select Case cbDepart.Text
            Case "กรมศุลกากร(Customs)"
                DepartID = "TCD"
            Case "การท่าเรือกรุงเทพ(THBKK)"
                DepartID = "BKK"
            Case "การท่าเรือแหลมฉบัง(THLCH)"
                DepartID = "LCB"
            Case "กรมเจ้าท่า(MD)"
                DepartID = "MD"
            Case "ท่าเรือเอกชน(B2B)"
                DepartID = "B2B"
        End Select

        If cbDoctype.Text = "CUSREP" Then
            ' Column s is 14 characters taken from position 41 of file_name, which SetdataDetail
            ' reads as a timestamp. When s has that digit layout, the descending text order puts
            ' the latest message first.
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl &= " from response_msg a "
            StrSqlControl &= " where a.doc_type = 'VSL' and a.reference_no = '" & ReferenceNo & "' and DepartID = '" & DepartID & "'"
            StrSqlControl &= " Order By s desc"
            SetdataDetail(StrSqlControl)

        ElseIf cbDoctype.Text = "SAOPER" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl &= " from response_msg a "
            StrSqlControl &= " where a.doc_type = 'CTL' and a.reference_no = '" & ReferenceNo & "' and DepartID = '" & DepartID & "'"
            StrSqlControl &= " Order By s desc"
            SetdataDetail(StrSqlControl)

        ElseIf cbDoctype.Text = "MMAN" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl &= " from response_msg a "
            StrSqlControl &= " where a.doc_type = 'MBL' and a.reference_no = '" & ReferenceNo & "' and DepartID = '" & DepartID & "'"
            StrSqlControl &= " Order By s desc"
            SetdataDetail(StrSqlControl)

        ElseIf cbDoctype.Text = "CLIS" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl &= " from response_msg a "
            StrSqlControl &= " where a.doc_type = 'CLS' and a.reference_no = '" & ReferenceNo & "' and DepartID = '" & DepartID & "'"
            StrSqlControl &= " Order By s desc"
            SetdataDetail(StrSqlControl)

        ElseIf cbDoctype.Text = "CANCEL" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl &= " from response_msg a "
            StrSqlControl &= " where a.doc_type = 'CCL' and a.reference_no = '" & ReferenceNo & "' and DepartID = '" & DepartID & "'"
            StrSqlControl &= " Order By s desc"
            SetdataDetail(StrSqlControl)

        ElseIf cbDoctype.Text = "TSHIP" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl &= " from response_msg a "
            ' TSHIP and TGDS messages are always looked up under DepartID 'TCD', whatever
            ' department is selected.
            StrSqlControl &= " where a.doc_type = 'TSH' and a.reference_no = '" & ReferenceNo & "' and DepartID = 'TCD'"
            StrSqlControl &= " Order By s desc"
            SetdataDetail(StrSqlControl)
        ElseIf cbDoctype.Text = "TGDS" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl &= " from response_msg a "
            StrSqlControl &= " where a.doc_type = 'TGD' and a.reference_no = '" & ReferenceNo & "' and DepartID = 'TCD'"
            StrSqlControl &= " Order By s desc"
            SetdataDetail(StrSqlControl)
        End If


    End Sub

    ''' <summary>
    ''' Starting both pickers at today means a listing made without changing them filters arrivals
    ''' to today only.
    ''' </summary>
    Private Sub tracking_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dtp_sDate.Value = Today
        dtp_eDate.Value = Today

    End Sub

    ''' <summary>
    ''' Sorts the detail list by the clicked column. A second click on the same column reverses the
    ''' direction, and clicking a new column starts ascending.
    ''' </summary>
    Private Sub lst_detail_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail.ColumnClick
        ' The sorter object is assigned again on every click; its column and direction live in
        ' lvwColumnSorterD, so they carry over from one click to the next.
        lst_detail.ListViewItemSorter = lvwColumnSorterD

        ' Determine whether the column is the same as the last column clicked.
        If e.Column = lvwColumnSorterD.SortColumn Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorterD.Order = SortOrder.Ascending) Then
                lvwColumnSorterD.Order = SortOrder.Descending
            Else
                lvwColumnSorterD.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorterD.SortColumn = e.Column
            lvwColumnSorterD.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        lst_detail.Sort()
    End Sub

    ''' <summary>
    ''' Works like the detail handler but uses its own sorter, so sorting the header list does not
    ''' change the detail list's order settings.
    ''' </summary>
    Private Sub lst_header_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_header.ColumnClick
        lst_header.ListViewItemSorter = lvwColumnSorter

        ' Determine whether the column is the same as the last column clicked.
        If e.Column = lvwColumnSorter.SortColumn Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        lst_header.Sort()
    End Sub

    ''' <summary>
    ''' Loads messages for the clicked transshipment row. Only TSHIP and TGDS build a query here, so
    ''' any other document type leaves lst_detail unchanged. DepartID is worked out but the queries
    ''' use the fixed 'TCD'.
    ''' </summary>
    Private Sub lst_headerT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_headerT.Click
        Dim StrSqlControl As String = ""
        Dim wCondtion As String = ""
        Dim ReferenceNo As String = ""

        If lst_headerT.SelectedItems.Count = 0 Then Exit Sub
        ReferenceNo = lst_headerT.SelectedItems(0).SubItems(1).Text
        ReferenceNo = ReferenceNo.Replace("'", "''")
        Dim DepartID As String = ""
        Select Case cbDepart.Text
            Case "กรมศุลกากร(Customs)"
                DepartID = "TCD"
            Case "การท่าเรือกรุงเทพ(THBKK)"
                DepartID = "BKK"
            Case "การท่าเรือแหลมฉบัง(THLCH)"
                DepartID = "LCB"
            Case "กรมเจ้าท่า(MD)"
                DepartID = "MD"
            Case "ท่าเรือเอกชน(B2B)"
                DepartID = "B2B"
        End Select


        If cbDoctype.Text = "TSHIP" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl &= " from response_msg a "
            StrSqlControl &= " where a.doc_type = 'TSH' and a.reference_no = '" & ReferenceNo & "' and DepartID = 'TCD'"
            StrSqlControl &= " Order By s desc"
            SetdataDetail(StrSqlControl)
        ElseIf cbDoctype.Text = "TGDS" Then
            StrSqlControl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            StrSqlControl &= " from response_msg a "
            StrSqlControl &= " where a.doc_type = 'TGD' and a.reference_no = '" & ReferenceNo & "' and DepartID = 'TCD'"
            StrSqlControl &= " Order By s desc"
            SetdataDetail(StrSqlControl)
        End If


    End Sub

    ''' <summary>
    ''' Toggles and applies the sort for lst_headerT through lvwColumnSorterT, using the same
    ''' same-column/new-column rule as the other two lists.
    ''' </summary>
    Private Sub lst_headerT_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_headerT.ColumnClick
        lst_headerT.ListViewItemSorter = lvwColumnSorterT

        ' Determine whether the column is the same as the last column clicked.
        If e.Column = lvwColumnSorterT.SortColumn Then
            ' Reverse the current sort direction for this column.
            If (lvwColumnSorterT.Order = SortOrder.Ascending) Then
                lvwColumnSorterT.Order = SortOrder.Descending
            Else
                lvwColumnSorterT.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorterT.SortColumn = e.Column
            lvwColumnSorterT.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        lst_headerT.Sort()

    End Sub

    ''' <summary>
    ''' Compares two list items by the text of one column, chosen when the comparer is built (column
    ''' 0 by default). It has no numeric handling and no direction setting.
    ''' </summary>
    Class ListViewItemComparer

        Implements IComparer

        Private col As Integer

        Public Sub New()
            col = 0
        End Sub

        Public Sub New(ByVal column As Integer)
            col = column
        End Sub

        ''' <summary>
        ''' String.Compare is culture-aware and case-sensitive here; the initial -1 is always
        ''' replaced before the return.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim returnVal As Integer = -1
            returnVal = String.Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)
            Return returnVal
        End Function

    End Class

    ''' <summary>
    ''' Sorts a ListView by one column. It compares as Decimal when both values parse, puts numbers
    ''' before text, otherwise compares as case-insensitive text, and can be flipped by Order.
    ''' </summary>
    Class ListViewColumnSorter

        Implements IComparer

        ''' <summary>
        ''' The column index and direction are changed only through SortColumn and Order; the
        ''' comparer object is created once and reused.
        ''' </summary>
        Private ColumnToSort As Integer
        Private OrderOfSort As SortOrder
        Private ObjectCompare As CaseInsensitiveComparer

        Public Sub New()
            ColumnToSort = 0
            ' The order starts as None, and Compare returns 0 in that state, so every item
            ' compares equal until a column click sets a direction.
            OrderOfSort = SortOrder.None
            ObjectCompare = New CaseInsensitiveComparer()
        End Sub

        ''' <summary>
        ''' Parses both cells as Decimal so numbers sort by value: "10" against "9" gives a positive
        ''' result, whereas a text comparison would put "10" first. A number against text, such as
        ''' "5" against "abc", puts the number first. If the column index is beyond an item's cells,
        ''' the exception is swallowed and compareResult stays 0, so the pair counts as equal.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            Dim compareResult As Int32
            Dim listviewX As ListViewItem = CType(x, ListViewItem)
            Dim listviewY As ListViewItem = CType(y, ListViewItem)
            Dim xx As Decimal = 0
            Dim yy As Decimal = 0

            Try
                ' Two numeric values compare as numbers, a numeric value sorts before a
                ' non-numeric one, and two non-numeric values compare as text.
                Dim xIsNum As Boolean = Decimal.TryParse(listviewX.SubItems(ColumnToSort).Text, xx)
                Dim yIsNum As Boolean = Decimal.TryParse(listviewY.SubItems(ColumnToSort).Text, yy)
                If xIsNum And yIsNum Then
                    compareResult = Decimal.Compare(xx, yy)
                ElseIf xIsNum Then
                    compareResult = -1
                ElseIf yIsNum Then
                    compareResult = 1
                Else
                    compareResult = ObjectCompare.Compare(listviewX.SubItems(ColumnToSort).Text, listviewY.SubItems(ColumnToSort).Text)
                End If
            Catch ex As Exception
            End Try

            ' Descending negates the ascending result, so one comparison serves both directions.
            If (OrderOfSort = SortOrder.Ascending) Then
                Return compareResult
            ElseIf (OrderOfSort = SortOrder.Descending) Then
                Return (-compareResult)
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' The column index is used by Compare as given, with no range check.
        ''' </summary>
        Public Property SortColumn() As Integer
            Set(ByVal Value As Integer)
                ColumnToSort = Value
            End Set
            Get
                Return ColumnToSort
            End Get
        End Property

        ''' <summary>
        ''' Setting Ascending or Descending turns sorting on; None makes every pair compare equal.
        ''' </summary>
        Public Property Order() As SortOrder
            Set(ByVal Value As SortOrder)
                OrderOfSort = Value
            End Set
            Get
                Return OrderOfSort
            End Get
        End Property

    End Class

End Class
