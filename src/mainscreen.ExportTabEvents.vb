' Lists processed records and their response messages on the main form. btn_list builds a filtered
' query for the document type chosen in cbDoctype and fills the header list. Clicking a header row
' queries response_msg for that reference and fills one detail list per department through
' SetdataDetail. Double-clicking a row stores the reference in shared variables and opens the
' matching child form under MainMenu. Column clicks on the header, the four type lists and the
' five detail lists all sort through the single lvwColumnSorter, so its column and order carry
' over from one list to the next.
Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' One sorter is shared by every ColumnClick handler below. Each handler attaches it to its own
    ''' list before sorting, so the column and direction last set on any list become the starting
    ''' point for the next click on another list.
    ''' </summary>
    Dim lvwColumnSorter As ListViewColumnSorter

    Friend WithEvents txt_edate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txt_sdate As System.Windows.Forms.DateTimePicker
    Friend WithEvents txCallsign As System.Windows.Forms.TextBox
    ''' <summary>
    ''' The five detail lists are filled per department by lst_header_Click: lst_detail gets
    ''' DepartID TCD, lst_detail_bkk BKK, lst_detail_lcb LCB, lst_detail_md MD, and lst_detail_ops
    ''' B2B.
    ''' </summary>
    Friend WithEvents lst_detail As System.Windows.Forms.ListView
    Friend WithEvents lst_detail_bkk As System.Windows.Forms.ListView
    Friend WithEvents lst_detail_lcb As System.Windows.Forms.ListView
    Friend WithEvents lst_detail_md As System.Windows.Forms.ListView
    Friend WithEvents lst_detail_ops As System.Windows.Forms.ListView
    Friend WithEvents cbVessel As System.Windows.Forms.ComboBox

    Private Sub lst_header_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_header.Click
        ' A click that leaves no row selected does nothing. The raw reference goes to
        ' Setdata_Detail; only the SQL copy below has its quotes doubled.
        If lst_header.SelectedItems.Count = 0 Then Exit Sub
        ' The third column of the header row holds the reference number. It is kept in the shared
        ' sReferenceNo so the double-click handler and the child forms can read it.
        sReferenceNo = lst_header.SelectedItems(0).SubItems(2).Text
        Call Setdata_Detail(sReferenceNo, cbDoctype.Text)
        Dim DepartID As String
        Dim sQl As String = ""
        Dim Ref As String = ""
        Ref = lst_header.SelectedItems(0).SubItems(2).Text.Replace("'", "''")
        DepartID = ""
        ' Each document type maps to a response_msg doc_type: CUSREP to VSL, SAOPER to CTL, MMAN
        ' to MBL, CLIS to CLS and CANCEL to CCL. Within a type, the five queries differ only in
        ' DepartID and target list.
        If cbDoctype.Text = "CUSREP" Then
            ' The extra column s is a 14-character slice of file_name starting at position 41.
            ' Results are ordered by it descending, and distinct applies to the full row including
            ' that slice.
            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'VSL' and a.reference_no = '" & Ref & "' and DepartID = 'TCD'"
            sQl = sQl & " Order By s desc"
            ' SetdataDetail clears the target list before filling it. A department with no
            ' messages for this reference therefore ends up with an empty list rather than stale
            ' rows.
            Call SetdataDetail(sQl, lst_detail)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'VSL' and a.reference_no = '" & Ref & "' and DepartID = 'BKK'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_bkk)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'VSL' and a.reference_no = '" & Ref & "' and DepartID = 'LCB'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_lcb)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'VSL' and a.reference_no = '" & Ref & "' and DepartID = 'MD'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_md)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'VSL' and a.reference_no = '" & Ref & "' and DepartID = 'B2B'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_ops)
        ElseIf cbDoctype.Text = "SAOPER" Then
            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CTL' and a.reference_no = '" & Ref & "' and DepartID = 'TCD'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CTL' and a.reference_no = '" & Ref & "' and DepartID = 'BKK'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_bkk)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CTL' and a.reference_no = '" & Ref & "' and DepartID = 'LCB'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_lcb)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CTL' and a.reference_no = '" & Ref & "' and DepartID = 'MD'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_md)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CTL' and a.reference_no = '" & Ref & "' and DepartID = 'B2B'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_ops)
        ElseIf cbDoctype.Text = "MMAN" Then
            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'MBL' and a.reference_no = '" & Ref & "' and DepartID = 'TCD'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'MBL' and a.reference_no = '" & Ref & "' and DepartID = 'BKK'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_bkk)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'MBL' and a.reference_no = '" & Ref & "' and DepartID = 'LCB'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_lcb)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'MBL' and a.reference_no = '" & Ref & "' and DepartID = 'MD'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_md)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'MBL' and a.reference_no = '" & Ref & "' and DepartID = 'B2B'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_ops)
        ElseIf cbDoctype.Text = "CLIS" Then
            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CLS' and a.reference_no = '" & Ref & "' and DepartID = 'TCD'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CLS' and a.reference_no = '" & Ref & "' and DepartID = 'BKK'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_bkk)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CLS' and a.reference_no = '" & Ref & "' and DepartID = 'LCB'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_lcb)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CLS' and a.reference_no = '" & Ref & "' and DepartID = 'MD'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_md)

            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CLS' and a.reference_no = '" & Ref & "' and DepartID = 'B2B'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail_ops)
        ElseIf cbDoctype.Text = "CANCEL" Then
            sQl = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            sQl = sQl & " from response_msg a "
            sQl = sQl & " where a.doc_type = 'CCL' and a.reference_no = '" & Ref & "' and DepartID = '" & DepartID & "'"
            sQl = sQl & " Order By s desc"
            Call SetdataDetail(sQl, lst_detail)
        End If
    End Sub

    ''' <summary>
    ''' Runs the given query on a fresh connection and rebuilds the list, one item per row. Item
    ''' columns are: blank, 1-based row number, doc_no, msg_desc, msg_status, formatted date and
    ''' port_code. Nothing is returned; all output goes into the list. Any exception closes the
    ''' connection and shows its message, leaving the rows added so far in place.
    ''' </summary>
    Private Function SetdataDetail(ByVal StrSqlControl As String, ByVal lst_detail As ListView)
        Dim vType, Format, AnyData() As String, X, DocNo, T, M, rtDay, vFileOrg, vFileNew As String
        Dim I As Integer
        Try
            SqlConn = Conn.OpenConnection("")

            DocNo = ""
            Format = ""
            X = ""
            rtDay = ""
            T = ""
            M = ""
            vFileOrg = ""
            vType = ""
            vFileNew = ""

            I = 0

            ' sSQLrec and dt are form-level fields shared with other routines, so they hold this
            ' query's results until the next call replaces them.
            sSQLrec = Conn.SelectDataset(StrSqlControl, "tblDetail", SqlConn)
            dt = sSQLrec.Tables("tblDetail")

            ' The list is cleared before the row-count check, so an empty result leaves an empty
            ' list.
            lst_detail.Items.Clear()
            If dt.Rows.Count <= 0 Then
            Else
                For Each dr In dt.Rows
                    I = I + 1

                    DocNo = dr("doc_no").ToString
                    Format = dr("port_code").ToString

                    vType = dr("msg_code").ToString
                    vFileOrg = dr("msg_status").ToString
                    vFileNew = dr("msg_desc").ToString

                    ' file_name must have at least seven parts separated by underscores, with the
                    ' seventh in YYYYMMDDhhmmss form. Mid picks 2 characters at 7, 2 at 5, 4 at 1,
                    ' then 2 each at 9, 11 and 13, producing DD/MM/YYYY hh:mm:ss. With fewer
                    ' parts, AnyData(6) throws, and the Catch ends the loop for all remaining
                    ' rows.
                    AnyData = Split(dr("file_name").ToString, "_", -1, vbBinaryCompare)
                    rtDay = Mid(AnyData(6), 7, 2) & "/" & Mid(AnyData(6), 5, 2) & "/" & Mid(AnyData(6), 1, 4) & " " & Mid(AnyData(6), 9, 2) & ":" & Mid(AnyData(6), 11, 2) & ":" & Mid(AnyData(6), 13, 2)

                    ' Me.AnyData is the form-level array. The local AnyData declared above holds
                    ' the split file name and shadows it, so the Me qualifier is what writes the
                    ' item columns to the field.
                    Me.AnyData = {"", I, DocNo, vFileNew, vFileOrg, rtDay, Format}
                    wItem = New ListViewItem(Me.AnyData)
                    lst_detail.Items.Add(wItem)
                    ' The colour checks run in order, so the later ones win. Status A or U gives
                    ' green and E or R gives yellow. A msg_code of RED, in any letter case,
                    ' overrides both with red.
                    If vFileOrg = "A" Or vFileOrg = "U" Then
                        wItem.BackColor = Color.LimeGreen 'A,U LimeGreen
                    End If
                    If vFileOrg = "E" Or vFileOrg = "R" Then
                        wItem.BackColor = Color.Yellow 'E,R Yellow
                    End If
                    If (UCase(vType) = "RED") Then
                        wItem.BackColor = Color.Red
                    End If
                Next
            End If

            ' The connection is closed on both the normal and the exception path.
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' Clicking the column already sorted flips the direction; any other column starts ascending.
    ''' For example, clicking column 3 three times gives ascending, descending, then ascending
    ''' again. The same logic is repeated in each ColumnClick handler below.
    ''' </summary>
    Private Sub lst_header_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_header.ColumnClick
        lst_header.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lst_header.Sort()
    End Sub
    ''' <summary>
    ''' Requires a selected row, because SelectedItems(0) is read directly. sProcessing "22" matches
    ''' the processing_indicator value that btn_list filters on.
    ''' </summary>
    Private Sub lst_header_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lst_header.DoubleClick
        sProcessing = "22"
        sReferenceNo = lst_header.SelectedItems(0).SubItems(2).Text
        If cbDoctype.Text = "CUSREP" Then
            Dim Form1 As New frmCusrep_ex
            Try
                ' All existing MDI children are closed before the new form is attached. This
                ' leaves the new form as the only child under MainMenu. A failure while closing or
                ' showing the form is reported in a message box. CANCEL has no branch, so a
                ' double-click in that mode only sets the shared variables.
                MainMenu.CloseAllChildForm()
                Form1.MdiParent = MainMenu
                Form1.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf cbDoctype.Text = "SAOPER" Then
            Dim Form1 As New frmSOAMAN_ex
            Try
                MainMenu.CloseAllChildForm()
                Form1.MdiParent = MainMenu
                Form1.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf cbDoctype.Text = "MMAN" Then
            Dim Form1 As New frmMMAN_ex
            Try
                MainMenu.CloseAllChildForm()
                Form1.MdiParent = MainMenu
                Form1.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf cbDoctype.Text = "CLIS" Then
            Dim Form1 As New frmCLIS_ex
            Try
                MainMenu.CloseAllChildForm()
                Form1.MdiParent = MainMenu
                Form1.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If
    End Sub
    Private Sub btn_list_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_list.Click
        ' The header list and all five detail lists are cleared first, so an error in the query
        ' step leaves empty lists rather than results from the previous search.
        lst_header.Items.Clear()
        lst_detail.Items.Clear()
        lst_detail_bkk.Items.Clear()
        lst_detail_lcb.Items.Clear()
        lst_detail_md.Items.Clear()
        lst_detail_ops.Items.Clear()

        Dim sWhere As String

        ' Every filter starts from processing_indicator 22. The date and callsign conditions are
        ' appended to it with "and".
        sWhere = " where processing_indicator = '22'"

        ' The date range applies only when both date texts are non-empty. If just one is filled, a
        ' message asks for the other and the search runs without a date condition.
        If txt_sdate.Text <> "" Then
            If txt_edate.Text = "" Then
                MsgBox("กรุณา ป้อนข้อมูล End date")
            Else
                If sWhere = "" Then
                    ' The invariant culture keeps the yyyy-MM-dd text on the Gregorian calendar
                    ' with plain digits whatever the user's locale. The range runs from 00:00:00
                    ' on the start day to 23:59:59 on the end day, so the whole end day is
                    ' included.
                    sWhere = " where arrival_date >= '" & txt_sdate.Value.Date.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00' and arrival_date <= '" & txt_edate.Value.Date.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59'"
                Else
                    sWhere = sWhere & " and arrival_date >= '" & txt_sdate.Value.Date.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 00:00:00' and arrival_date <= '" & txt_edate.Value.Date.ToString("yyyy-MM-dd", System.Globalization.CultureInfo.InvariantCulture) & " 23:59:59'"
                End If
            End If
        Else
            If txt_edate.Text = "" Then
            Else
                MsgBox("กรุณา ป้อนข้อมูล Start date")
            End If
        End If

        If txCallsign.Text <> "" Then
            If sWhere = "" Then
                ' Single quotes in the callsign are doubled so the value stays inside its SQL
                ' string literal.
                sWhere = " where callsign = '" & txCallsign.Text.Replace("'", "''") & "'"
            Else
                sWhere = sWhere & " and callsign = '" & txCallsign.Text.Replace("'", "''") & "'"
            End If
        End If

        ' Each document type reads its own table. CANCEL reads cancel_edi without sWhere, so the
        ' processing, date and callsign filters do not apply to it.
        If cbDoctype.Text = "CUSREP" Then
            StrSqlControl = "Select * from cusrep_edi " & sWhere
        ElseIf cbDoctype.Text = "SAOPER" Then
            StrSqlControl = "Select * from mman_edi " & sWhere
        ElseIf cbDoctype.Text = "MMAN" Then
            StrSqlControl = "Select * from hman_edi " & sWhere
        ElseIf cbDoctype.Text = "CLIS" Then
            StrSqlControl = "Select * from baplie_edi " & sWhere
        ElseIf cbDoctype.Text = "CANCEL" Then
            StrSqlControl = "Select * from cancel_edi "
        End If

        ' Results are always ordered newest reference first, for whichever table was chosen.
        StrSqlControl = StrSqlControl & " Order By reference_no desc"

        ' CANCEL results go to lsCancelEx, which is shown in place of lst_header. All other types
        ' go through Setdata_byRef into the header list.
        If cbDoctype.Text = "CANCEL" Then
            lsCancelEx.Visible = True
            lst_header.Visible = False
            Call Setdata_byRefCancel(StrSqlControl, "2", lsCancelEx)
        Else
            lsCancelEx.Visible = False
            lst_header.Visible = True
            Call Setdata_byRef(StrSqlControl, cbDoctype.Text)
        End If

    End Sub

    ''' <summary>
    ''' Shows only the list that matches the chosen type. For CANCEL or any other text, the current
    ''' visibility is left unchanged.
    ''' </summary>
    Private Sub cbDoctype_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDoctype.SelectedIndexChanged
        If cbDoctype.Text = "CUSREP" Then
            lsCUSREP.Visible = True
            lsSAOPER.Visible = False
            lsMMAN.Visible = False
            lsCLIS.Visible = False
        ElseIf cbDoctype.Text = "SAOPER" Then
            lsCUSREP.Visible = False
            lsSAOPER.Visible = True
            lsMMAN.Visible = False
            lsCLIS.Visible = False
        ElseIf cbDoctype.Text = "MMAN" Then
            lsCUSREP.Visible = False
            lsSAOPER.Visible = False
            lsMMAN.Visible = True
            lsCLIS.Visible = False
        ElseIf cbDoctype.Text = "CLIS" Then
            lsCUSREP.Visible = False
            lsSAOPER.Visible = False
            lsMMAN.Visible = False
            lsCLIS.Visible = True
        End If
    End Sub
    ''' <summary>
    ''' Same toggle logic as lst_header_ColumnClick, applied to lsMMAN through the shared sorter.
    ''' </summary>
    Private Sub lsMMAN_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsMMAN.ColumnClick
        lsMMAN.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lsMMAN.Sort()
    End Sub
    Private Sub lsSAOPER_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsSAOPER.ColumnClick
        lsSAOPER.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lsSAOPER.Sort()
    End Sub
    Private Sub lsCLIS_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsCLIS.ColumnClick
        lsCLIS.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lsCLIS.Sort()
    End Sub
    Private Sub lsCUSREP_ColumnClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsCUSREP.ColumnClick
        lsCUSREP.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lsCUSREP.Sort()
    End Sub
    ''' <summary>
    ''' Detail-list sorting uses the same shared sorter. A direction set on one department's list
    ''' therefore carries over when a column of the same index is clicked on another.
    ''' </summary>
    Private Sub lst_detail_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail.ColumnClick
        lst_detail.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lst_detail.Sort()
    End Sub
    Private Sub lst_detail_bkk_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail_bkk.ColumnClick
        lst_detail_bkk.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lst_detail_bkk.Sort()
    End Sub
    Private Sub lst_detail_lcb_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail_lcb.ColumnClick
        lst_detail_lcb.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lst_detail_lcb.Sort()
    End Sub
    Private Sub lst_detail_md_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail_md.ColumnClick
        lst_detail_md.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lst_detail_md.Sort()
    End Sub
    Private Sub lst_detail_ops_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail_ops.ColumnClick
        lst_detail_ops.ListViewItemSorter = lvwColumnSorter

        If (e.Column = lvwColumnSorter.SortColumn) Then
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        lst_detail_ops.Sort()
    End Sub
#Region "Set Combobox"
    ''' <summary>
    ''' Reloads the callsign list every time the drop-down opens. Each entry shows the vessel, a
    ''' separator and the callsign, and uses the callsign as its value.
    ''' </summary>
    Private Sub cbVessel_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel.DropDown
        Dim Qu As String = ""
        Dim nIndex As Integer
        Dim Text_H As String
        ' With no text entered, the full list is loaded ordered by callsign and nothing is
        ' preselected.
        If cbVessel.Text = "" Then
            Qu = " Select vessel+'       | '+callsign as Show,callsign  from callsign order by callsign"
            Call Set_Dropdown(Qu, "tblPort", cbVessel, "Show", "callsign")
        Else
            Qu = " Select vessel+'       | '+callsign as Show,callsign  from callsign "
            Text_H = ""
            ' Uses the selected value, or the typed text when text was typed without picking an
            ' item.
            Text_H = SetCursorDDL(Qu, "tbl_Port", " Where callsign = '" & If(cbVessel.SelectedValue Is Nothing, cbVessel.Text, cbVessel.SelectedValue.ToString).Replace("'", "''") & "'")
            Call Set_Dropdown(Qu, "tblPort", cbVessel, "Show", "callsign")
            ' The search start index is 1 when the list has more than two items and -1 otherwise.
            ' Only an index above 0 is applied, so a match at index 0 leaves the selection as
            ' Set_Dropdown set it.
            nIndex = cbVessel.FindStringExact(Text_H, If(cbVessel.Items.Count > 2, 1, -1))
            If nIndex > 0 Then cbVessel.SelectedIndex = nIndex
        End If
    End Sub
#End Region
End Class
