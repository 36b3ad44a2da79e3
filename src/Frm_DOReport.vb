' Loads connection settings from an INI file, fills two combo boxes with bill-of-lading numbers
' and delivery places for the chosen reference number, and builds a Crystal Reports document that
' it shows in the viewer crvDisplay. Button1 picks the .rpt layout and its subreport from
' doCompany and from whether rbForm is checked, then calls SetReport with a filter mode taken from
' the radio buttons. SetReport reads header rows from hman_edi, detail rows from hman_bl_edi and
' container rows from hman_cont_det, turning codes into names with one lookup query per code, and
' binds the three lists to the report, its detail table and its subreport. The navigation, zoom,
' print and refresh buttons act only on the viewer and then update the page label. The header,
' detail, container and dropdown queries all filter on the shared sReferenceNo, which btEdit_Click
' sets through frmSelectdata, and every helper reopens the shared SqlConn for each query.
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient

Public Class Frm_DOReport

    Public FormSel1, FormSel2, FormSel3 As String
    Private Conn As New Cls_connection(StrConn)
    Private Wlog As New Cls_WriteFile
    Private gen As New cls_generate
    ''' <summary>
    ''' Every query helper overwrites this field. A combo box bound by Set_Dropdown stays bound to
    ''' the DataTable object it was given, not to whatever this field holds later.
    ''' </summary>
    Private sSQLrec As New DataSet
    Private sSQLda As New Data.SqlClient.SqlDataAdapter
    Private changes As DataSet
    Private ds As New DataSet
    ''' <summary>
    ''' dt and dr are shared by SetReport and SetCursorDDL, so their values never carry meaning from
    ''' one call to the next.
    ''' </summary>
    Private dt As DataTable
    Private dr As DataRow
    Private AnyData() As String
    Private wItem As ListViewItem
    Private indexUpdate As String = ""
    ''' <summary>
    ''' This is the default layout until Button1 runs. Button1 overwrites both paths before each
    ''' SetReport call, except for company codes it does not list.
    ''' </summary>
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\DOFormHA.rpt"
    ''' <summary>
    ''' This is the name of a subreport inside the loaded main .rpt, not a file path. SetReport
    ''' looks it up in Rpt.Subreports, so the name must exist in whichever layout CurrentReports
    ''' points to.
    ''' </summary>
    Dim CurrentSubReports As String = "SubDOManifest.rpt"

    ''' <summary>
    ''' Reads DOINI line by line as key=value pairs and keeps the text after the first '='. Keys are
    ''' matched without regard to case through UCase, and a key that appears twice ends with its
    ''' last value. For example, "server = local" gives sEntry "SERVER" and doServer "(local)". A
    ''' missing file stops the whole application.
    ''' </summary>
    Sub get_INIfile() 'get SERVER and DB from INIfile
        If System.IO.File.Exists(DOINI) Then
            Dim fileNumber As Short = CShort(FreeFile())
            Dim sEntry As String
            Dim sLine As String
            Dim aFileNumber() As Integer
            FileOpen(fileNumber, DOINI, OpenMode.Input, OpenAccess.Read)
            Do While Not EOF(fileNumber)
                sLine = LineInput(fileNumber)

                If Len(Trim(sLine)) > 0 Then
                    ' InStr returns 1 when '=' is the first character, so a line such as "=abc"
                    ' gives an empty key and matches no setting. A line with no '=' at all is
                    ' skipped the same way.
                    If InStr(1, Trim(sLine), "=") >= 2 Then
                        sEntry = Trim(Mid$(Trim(sLine), 1, InStr(1, Trim(sLine), "=") - 1))
                    Else
                        sEntry = ""
                    End If

                    If StrComp(UCase(sEntry), "SERVER") = 0 Then
                        ' The length Len - pos takes everything after the '='. For "DB=ship"
                        ' (length 7, '=' at 3), Mid(s, 4, 4) returns "ship".
                        doServer = Trim(Mid$(Trim(sLine), InStr(1, Trim(sLine), "=") + 1, Len(Trim(sLine)) - InStr(1, Trim(sLine), "=")))
                        ' StrComp with no compare argument is binary here, so only the exact
                        ' lowercase "local" gets wrapped in parentheses. "LOCAL" is kept as
                        ' written.
                        If StrComp(doServer, "local") = 0 Then
                            doServer = "(" + doServer + ")"
                        End If
                    ElseIf StrComp(UCase(sEntry), "DB") = 0 Then
                        doDB = Trim(Mid$(Trim(sLine), InStr(1, Trim(sLine), "=") + 1, Len(Trim(sLine)) - InStr(1, Trim(sLine), "=")))
                    ElseIf StrComp(UCase(sEntry), "USER") = 0 Then
                        doUser = Trim(Mid$(Trim(sLine), InStr(1, Trim(sLine), "=") + 1, Len(Trim(sLine)) - InStr(1, Trim(sLine), "=")))
                    ElseIf StrComp(UCase(sEntry), "PW") = 0 Then
                        doPassword = Trim(Mid$(Trim(sLine), InStr(1, Trim(sLine), "=") + 1, Len(Trim(sLine)) - InStr(1, Trim(sLine), "=")))
                    ElseIf StrComp(UCase(sEntry), "COMPANY") = 0 Then
                        doCompany = Trim(Mid$(Trim(sLine), InStr(1, Trim(sLine), "=") + 1, Len(Trim(sLine)) - InStr(1, Trim(sLine), "=")))
                    End If

                End If
            Loop
            ' FileClose takes a ParamArray of file numbers, so the single number is passed as a
            ' one-element array.
            ReDim aFileNumber(0)
            aFileNumber(0) = fileNumber
            FileClose(aFileNumber)
        Else
            ' End terminates the process at once. The form's Closing and Closed events do not run.
            MsgBox("Can't find file DOReport.ini please restore it")
            End
        End If
    End Sub
    ''' <summary>
    ''' Key codes below Space, such as Back (8), Tab (9), Enter (13) and Escape (27), call DropList
    ''' with False. Any other key calls it with True, but only while the list is not already dropped
    ''' down. The function returns no value.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            If e.KeyCode < Keys.Space Then DropList(cbo, False) _
            Else If .DroppedDown = False Then DropList(cbo, True)
        End With
    End Function
    ''' <summary>
    ''' Binds the whole result table to the combo box, with DisplayMember and ValueMember naming
    ''' columns of the query. Any exception is caught and only the connection is closed, so the box
    ''' keeps its previous data and the user sees no error.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String, ByVal value_name As String)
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
    ''' The loop sets Text once per row, so the box ends up showing the last row's value. With no
    ''' rows, Text is left unchanged. No DataSource is assigned, only ValueMember.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String)
        Try
            Dim myrowView As DataRow
            Dim myTable As DataTable = New DataTable

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            myTable = sSQLrec.Tables(table_name)
            For Each myrowView In myTable.Rows
                cb_name.Text = myrowView(display_name).ToString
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
    ''' Like Set_Dropdown2, but it also copies value_name into the text box. The last row wins, and
    ''' with no rows both controls keep their old text.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String, ByVal txt_name As System.Windows.Forms.TextBox, ByVal value_name As String)
        Try
            Dim myrowView As DataRow
            Dim myTable As DataTable = New DataTable

            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            myTable = sSQLrec.Tables(table_name)
            For Each myrowView In myTable.Rows
                cb_name.Text = myrowView(display_name).ToString
                txt_name.Text = myrowView(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try

    End Function
    ''' <summary>
    ''' Hides the viewer's built-in toolbar so that the form's own buttons drive navigation, zoom,
    ''' print and refresh. They keep the page label in step only because they are the only way left
    ''' to move.
    ''' </summary>
    Private Sub Frm_Report_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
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
            ' Setting SelectedIndex raises cboZoom_SelectedIndexChanged while the form loads, so
            ' the viewer starts at Zoom(100).
            .SelectedIndex = 2 '100%
        End With

        txtPage.Text = "1"
        lblPage.Text = "หน้าที่ : 1"

    End Sub
    ''' <summary>
    ''' After each move the page number is read back from the viewer, not counted locally, so the
    ''' label shows where the viewer really is. For example, pressing Next on the last page shows
    ''' the same number again.
    ''' </summary>
    Private Sub cmdMoveFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveFirst.Click
        With crvDisplay
            .ShowFirstPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber().ToString
        End With
    End Sub

    Private Sub cmdMovePrevious_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMovePrevious.Click
        With crvDisplay
            .ShowPreviousPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber().ToString
        End With
    End Sub

    Private Sub cmdMoveNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveNext.Click
        With crvDisplay
            .ShowNextPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber().ToString
        End With
    End Sub


    Private Sub cmdMoveLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMoveLast.Click
        With crvDisplay
            .ShowLastPage()
            lblPage.Text = "หน้าที่ : " & .GetCurrentPageNumber().ToString
        End With
    End Sub


    ''' <summary>
    ''' CInt throws on text that is not numeric, and the Catch turns that into the numeric-input
    ''' warning with the text selected for retyping. CInt rounds decimals, so "3.6" goes to page 4.
    ''' </summary>
    Private Sub cmdGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoTo.Click
        Try
            If txtPage.Text <> "" Then  'Make sure we have something to go to
                crvDisplay.ShowNthPage(CInt(txtPage.Text))
                lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber().ToString
            Else
                MessageBox.Show("กรุณาป้อนหมายเลขหน้าก่อน !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPage.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("กรุณาป้อนหมายเลข เป็นตัวเลข !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtPage.Focus()
            txtPage.SelectAll()
        End Try
    End Sub


    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        crvDisplay.PrintReport()
    End Sub


    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        ' A refresh can change the page count, so the label is read back from the viewer
        ' afterwards.
        crvDisplay.RefreshReport()
        lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber().ToString
    End Sub


    Private Sub cboZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboZoom.SelectedIndexChanged
        With crvDisplay
            ' The case indexes must follow the order in which Frm_Report_Load adds the items: 0 is
            ' 50% through 4 is 300%. Adding a zoom item means changing both places.
            Select Case cboZoom.SelectedIndex
                Case 0 : .Zoom(50)
                Case 1 : .Zoom(75)
                Case 2 : .Zoom(100)
                Case 3 : .Zoom(200)
                Case 4 : .Zoom(300)
            End Select
        End With
    End Sub

    Private Sub rbnon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnon.CheckedChanged

    End Sub


    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a '...' SQL literal. For example,
    ''' O'Neil becomes O''Neil.
    ''' </summary>
    Private Function QuoteText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' With sCase 0 the report covers every bill of lading of sReferenceNo. With 1, pol is matched
    ''' against bl_no, and with 2 against delivery_place. One hman_ediRow is built per header row,
    ''' one hman_bl_ediRow per detail row and one hman_cont_ediRow per container row, and the three
    ''' lists feed the main report, its detail table and the subreport.
    ''' </summary>
    Private Sub SetReport(Optional ByVal pol As String = "", Optional ByVal sCase As Integer = 0)
        Dim sSQL As String
        Dim list As New List(Of hman_ediRow)
        Dim lbl As New List(Of hman_bl_ediRow)
        Dim cont As New List(Of hman_cont_ediRow)
        ' pol is escaped once here, so the filter queries below wrap it only in Trim. Running it
        ' through QuoteText again would double each quote a second time.
        pol = Replace(pol, "'", "''")
        Try

            SqlConn = Conn.OpenConnection("")
            ' For each header row, the company name comes from shipagent by company_tax_id, the
            ' agent name from shipagent by tax_id, and the vessel from callsign. In each lookup
            ' the last matching row wins, and a code with no match leaves that field unset.
            sSQL = "Select * From hman_edi where reference_no = '" & QuoteText(sReferenceNo) & "'"
            sSQLrec = Conn.SelectDataset(sSQL, "hman_edi", SqlConn)
            dt = sSQLrec.Tables("hman_edi")
            For Each dr In dt.Rows
                Dim hrow As New hman_ediRow
                Dim cm As String = ""
                hrow.reference_no = sReferenceNo
                hrow.callsign = dr("callsign").ToString
                hrow.voyage = dr("voyage").ToString
                Dim sSql1 As String
                Dim ds1 As New DataSet
                Dim dt1 As New DataTable
                sSql1 = " Select * from shipagent where company_tax_id = '" & QuoteText(dr("company_tax_no").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds1 = Conn.SelectDataset(sSql1, "shipagent", SqlConn)
                dt1 = ds1.Tables("shipagent")
                For Each dr1 As Object In dt1.Rows
                    ' Stored names hold doubled quotes, and Replace turns them back into single
                    ' quotes for display.
                    hrow.company_tax_name = dr1("shipagent_name").ToString.Replace("''", "'")
                Next
                Conn.CloseConnection(SqlConn)
                hrow.company_tax_no = dr("company_tax_no").ToString
                sSql1 = " Select * from shipagent where tax_id = '" & QuoteText(dr("container_opt_tax_id").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds1 = Conn.SelectDataset(sSql1, "container_optnm", SqlConn)
                dt1 = ds1.Tables("container_optnm")
                For Each dr1 As Object In dt1.Rows
                    hrow.agent_name = dr1("shipagent_name").ToString.Replace("''", "'")
                Next
                Conn.CloseConnection(SqlConn)
                sSql1 = " Select * from callsign where callsign = '" & QuoteText(dr("callsign").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds1 = Conn.SelectDataset(sSql1, "vessel", SqlConn)
                dt1 = ds1.Tables("vessel")
                For Each dr1 As Object In dt1.Rows
                    hrow.vessel_name = dr1("vessel").ToString
                Next
                Conn.CloseConnection(SqlConn)
                ' The date goes through its string form and CDate. A value CDate cannot parse
                ' throws, which ends the row collection in the Catch. The result is printed as
                ' two-digit day, two-digit month and four-digit year.
                hrow.arrival_date = CDate(dr("arrival_date").ToString).ToString("dd/MM/yyyy")
                list.Add(hrow)
            Next
            SqlConn = Conn.OpenConnection("")
            ' Whatever SelectData returns for the distinct pkg_unit query is copied unchanged into
            ' cnt_pack of every detail row.
            Dim cntunit As Integer = 0
            Dim sSQLbl As String
            Select Case sCase
                Case 0
                    ' Casting seq_no to int sorts the rows by number, so "10" follows "9". A text
                    ' sort would put "10" before "2".
                    sSQLbl = "Select * From hman_bl_edi where reference_no = '" & QuoteText(sReferenceNo) & "' order by CAST(seq_no AS int)"
                    cntunit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & QuoteText(sReferenceNo) & "'", "cntunit", SqlConn)
                Case 1
                    sSQLbl = "Select * From hman_bl_edi where reference_no = '" & QuoteText(sReferenceNo) & "' and bl_no = '" & Trim(pol) & "' order by CAST(seq_no AS int)"
                    cntunit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & QuoteText(sReferenceNo) & "' and bl_no = '" & Trim(pol) & "'", "cntunit", SqlConn)
                Case 2
                    sSQLbl = "Select * From hman_bl_edi where reference_no = '" & QuoteText(sReferenceNo) & "' and delivery_place = '" & Trim(pol) & "' order by CAST(seq_no AS int)"
                    cntunit = Conn.SelectData("Select distinct pkg_unit From hman_bl_edi where reference_no = '" & QuoteText(sReferenceNo) & "' and delivery_place = '" & Trim(pol) & "'", "cntunit", SqlConn)
            End Select
            sSQLrec = Conn.SelectDataset(sSQLbl, "hman_bl_edi", SqlConn)
            dt = sSQLrec.Tables("hman_bl_edi")
            For Each dr In dt.Rows
                Dim hrow As New hman_bl_ediRow
                Dim cm As String = ""
                hrow.reference_no = sReferenceNo
                hrow.BLNo = dr("bl_no").ToString
                hrow.marks_no = dr("marks_no").ToString.Replace("''", "'")
                hrow.goods_desc = dr("goods_desc").ToString.Replace("''", "'")
                hrow.shipper_all_desc = dr("shipper_all_desc").ToString.Replace("''", "'")
                hrow.cnt_pack = cntunit
                Dim sSql1, sSql2 As String
                Dim ds1 As New DataSet
                Dim dt1 As New DataTable
                Dim CsgADD As String = ""
                Dim str_cust As String
                ' The consignee code is escaped the same way QuoteText would do it.
                str_cust = Replace(dr("consignee_code").ToString, "'", "''")
                SqlConn = Conn.OpenConnection("")
                sSql1 = "Select * From customer Where cust_code = '" & str_cust & "'"
                ds1 = Conn.SelectDataset(sSql1, "consignee", SqlConn)
                dt1 = ds1.Tables("consignee")
                For Each dr1 As Object In dt1.Rows


                    ' Each address part is trimmed, cut to its length limit (70 for the address,
                    ' 35 for district, sub-province and province, 9 for the post code), passed
                    ' through gen.FullSpace and trimmed again. The address takes the first line,
                    ' and the other parts share a second line separated by spaces. If more than
                    ' one customer row matches, the last one wins.
                    CsgADD = Trim(gen.FullSpace(Mid(Trim(dr1("cust_address").ToString), 1, 70), 70)) & Chr(13) & Chr(10) & _
                    Trim(gen.FullSpace(Mid(Trim(dr1("district").ToString), 1, 35), 35)) & " " & _
                    Trim(gen.FullSpace(Mid(Trim(dr1("sub_province").ToString), 1, 35), 35)) & " " & _
                    Trim(gen.FullSpace(Mid(Trim(dr1("province").ToString), 1, 35), 35)) & " " & _
                    Trim(gen.FullSpace(Mid(Trim(dr1("post_code").ToString), 1, 9), 9)) & " " & _
                    Trim(gen.FullSpace(Trim(dr1("cust_country").ToString), 2))

                Next
                Conn.CloseConnection(SqlConn)
                ' When no customer row matches, CsgADD stays empty, so the consignee text ends
                ' with a bare line break.
                hrow.consignee_all_desc = dr("consignee_all_desc").ToString.Replace("''", "'") & Chr(13) & Chr(10) & _
                                                    CsgADD.Replace("''", "'")
                hrow.notify_all_desc = dr("notify_all_desc").ToString.Replace("''", "'")
                hrow.applicant_all_desc = dr("applicant_all_desc").ToString.Replace("''", "'")
                hrow.gwt = (dr("gwt").ToString)
                hrow.wt_unit = dr("wt_unit").ToString
                hrow.no_of_pkg = (dr("no_of_pkg").ToString)
                SqlConn = Conn.OpenConnection("")
                ' RFPKG maps the unit code G_UNITC to its name G_UNITN. With no match, pkg_unit
                ' stays unset even though the detail row has a code.
                sSql2 = "Select * From RFPKG Where G_UNITC = '" & QuoteText(dr("pkg_unit").ToString) & "'"
                ds1 = Conn.SelectDataset(sSql2, "unit", SqlConn)
                dt1 = ds1.Tables("unit")
                For Each dr1 As Object In dt1.Rows
                    hrow.pkg_unit = dr1("G_UNITN").ToString
                Next
                Conn.CloseConnection(SqlConn)
                hrow.measurement = (dr("measurement").ToString)
                hrow.measurement_unit = dr("measurement_unit").ToString
                hrow.Shed = dr("shed_no").ToString
                Dim sSql5 As String
                Dim ds2 As New DataSet
                Dim dt2 As New DataTable
                ' These three port lookups replace the loading, discharge and delivery codes with
                ' port names. A code with no port row leaves that field unset, not holding the
                ' code.
                sSql5 = " Select * from port where port_code = '" & QuoteText(dr("pol").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds2 = Conn.SelectDataset(sSql5, "pol", SqlConn)
                dt2 = ds2.Tables("pol")
                For Each dr2 As Object In dt2.Rows
                    hrow.pol = dr2("port_name").ToString
                Next
                Conn.CloseConnection(SqlConn)

                sSql5 = " Select * from port where port_code = '" & QuoteText(dr("port_of_discharge").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds2 = Conn.SelectDataset(sSql5, "pod", SqlConn)
                dt2 = ds2.Tables("pod")
                For Each dr2 As Object In dt2.Rows
                    hrow.port_of_discharge = dr2("port_name").ToString
                Next
                Conn.CloseConnection(SqlConn)

                sSql5 = " Select * from port where port_code = '" & QuoteText(dr("delivery_place").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                ds2 = Conn.SelectDataset(sSql5, "del", SqlConn)
                dt2 = ds2.Tables("del")
                For Each dr2 As Object In dt2.Rows
                    hrow.delivery_place = dr2("port_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")

                Dim sSQLcont As String
                ' Both branches build the same query, so container rows are always selected by the
                ' reference and this row's bl_no, whatever pol holds.
                If pol = "" Then
                    sSQLcont = "Select * From hman_cont_det where reference_no = '" & QuoteText(sReferenceNo) & "' and bl_no = '" & QuoteText(dr("bl_no").ToString) & "'"
                Else
                    sSQLcont = "Select * From hman_cont_det where reference_no = '" & QuoteText(sReferenceNo) & "' and bl_no = '" & QuoteText(dr("bl_no").ToString) & "'"
                End If
                ' The counters restart for each bill of lading but add up across all of its
                ' containers. c20feet and c40feet are rewritten after each container that has
                ' baplie rows, so they end holding the totals for the bill of lading. For example,
                ' one baplie row with length "2" and one with "4" give "1" and "1". Other length
                ' values count toward neither.
                Dim chk20 As Integer = 0
                Dim chk40 As Integer = 0
                sSQLrec = Conn.SelectDataset(sSQLcont, "hman_cont_det", SqlConn)
                ' Reassigning dt does not change the rows the outer For Each walks, because the
                ' enumerator over the detail rows was taken once when that loop began.
                dt = sSQLrec.Tables("hman_cont_det")
                For Each dr11 As Object In dt.Rows
                    Dim sSQLbaplie As String
                    Dim dsbaplie As New DataSet
                    Dim dtbaplie As New DataTable
                    Dim hcont As New hman_cont_ediRow
                    Dim cntr_no As String = ""
                    hcont.reference_no = sReferenceNo
                    hcont.BLNo = dr11("bl_no").ToString
                    hcont.container_no = dr11("container_no").ToString
                    cntr_no = dr11("container_no").ToString
                    hcont.un_no = dr11("un_no").ToString
                    hcont.imo_class = dr11("imo_class").ToString
                    hcont.size = ""
                    sSQLbaplie = "Select * from baplie_bl_edi where container_no = '" & QuoteText(cntr_no) & "'"
                    dsbaplie = Conn.SelectDataset(sSQLbaplie, "baplie_bl_edi", SqlConn)
                    dtbaplie = dsbaplie.Tables("baplie_bl_edi")
                    If dtbaplie.Rows.Count > 0 Then
                        ' receipt_place takes the first baplie row's code and is then swapped for
                        ' the port name when one is found. If several containers have baplie rows,
                        ' the last of them sets it.
                        hrow.receipt_place = dtbaplie.Rows(0)("receipt_place").ToString
                        If hrow.receipt_place <> "" Then

                            sSql5 = " Select * from port where port_code = '" & QuoteText(hrow.receipt_place) & "'"
                            SqlConn = Conn.OpenConnection("")
                            ds2 = Conn.SelectDataset(sSql5, "recp", SqlConn)
                            dt2 = ds2.Tables("recp")
                            For Each dr12 As Object In dt2.Rows
                                hrow.receipt_place = dr12("port_name").ToString
                            Next
                            Conn.CloseConnection(SqlConn)

                        End If
                        For Each dr2 As Object In dtbaplie.Rows
                            If Trim(dr2("container_length").ToString) = "2" Then
                                chk20 = chk20 + 1
                            ElseIf Trim(dr2("container_length").ToString) = "4" Then
                                chk40 = chk40 + 1
                            End If
                        Next
                        hrow.c20feet = CStr(chk20)
                        hrow.c40feet = CStr(chk40)

                    End If
                    ' Every container row is added, even one with no baplie row, and size is
                    ' always left empty.
                    cont.Add(hcont)
                    Conn.CloseConnection(SqlConn)
                Next
                lbl.Add(hrow)
            Next
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
        ' This block runs even when a query above failed. The Catch closes the connection and shows
        ' the error, so the report is built from whatever rows were added to list, lbl and cont
        ' before the error, and may be built from empty lists.
        Dim Rpt As New ReportDocument
        ' Load reads the layout file from the application folder. A missing file throws here,
        ' outside the Try above, so SetReport passes the exception to its caller.
        Rpt.Load(CurrentReports)
        Rpt.SetDataSource(list)
        ' These table names combine the namespace with the row class name. Renaming ZenneLin or
        ' hman_ediRow or hman_bl_ediRow means the names inside every .rpt layout must change to
        ' match.
        Rpt.Database.Tables("ZenneLin_hman_ediRow").SetDataSource(list)
        ' The detail list feeds its own table, and the subreport below gets only the container
        ' list.
        Rpt.Database.Tables("ZenneLin_hman_bl_ediRow").SetDataSource(lbl)
        Rpt.Subreports(CurrentSubReports).SetDataSource(cont)

        ' Assigning ReportSource replaces any report shown earlier, so every Button1 run shows a
        ' fresh document.
        crvDisplay.ReportSource = Rpt
        crvDisplay.Show()
    End Sub
    ''' <summary>
    ''' strWhere is appended straight after str_sql, so str_sql must end inside a WHERE clause with
    ''' no ORDER BY. The query must also return a column aliased Show. With no rows, an empty
    ''' string is returned.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        ' This function overwrites the shared sSQLrec and dt and does not catch errors, so a
        ' failing query reaches the DropDown handler that called it.
        Dim Value As String = ""
        Dim str_sql1 As String
        str_sql1 = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(str_sql1, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            Value = dt.Rows(0)("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        Return Value
    End Function
    ''' <summary>
    ''' Rebuilds the list each time it opens. txRefno must be filled, but the query uses
    ''' sReferenceNo, which btEdit_Click copies into txRefno, so the two stay in step. SetCursorDDL
    ''' reuses sSQL with an extra bl_no condition, which works because sSQL ends inside its WHERE
    ''' clause and returns a column aliased Show. The matching entry is then looked up again after
    ''' rebinding.
    ''' </summary>
    Private Sub cbBL_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBL.DropDown
        Dim sSQL As String = ""
        If txRefno.Text <> "" Then
            sSQL = " Select distinct bl_no as Show,bl_no from hman_bl_edi where reference_no = '" & QuoteText(sReferenceNo) & "'"
            Call Set_Dropdown(sSQL, "hman_bl_edi", Me.cbBL, "bl_no", "bl_no")
            Dim index As Integer
            Dim sresult As String = ""
            sresult = SetCursorDDL(sSQL, "hman_bl_edi_", " and  bl_no = '" & Replace(cbBL.Text, "'", "''") & "'")
            Call Set_Dropdown(sSQL, "hman_bl_edi", Me.cbBL, "bl_no", "bl_no")
            index = cbBL.FindStringExact(sresult, 0)
            If index > 0 Then
                cbBL.SelectedIndex = index
            End If
        Else
            MsgBox("Please Choose Reference No Before Choose BL No.")
        End If
    End Sub

    ''' <summary>
    ''' KeyDown passes every key to DDLshowlist, so typing a character opens the list.
    ''' </summary>
    Private Sub cbBL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbBL.KeyDown
        Call DDLshowlist(cbBL, e)
    End Sub

    Private Sub cbBL_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBL.SelectedValueChanged

    End Sub

    Private Sub cbBL_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBL.SelectionChangeCommitted

    End Sub

    ''' <summary>
    ''' The layout depends on doCompany and on rbForm: the checked branch uses the form layouts, the
    ''' other branch the "Non" layouts. A code not listed keeps the previous paths, which start as
    ''' the HA layout. With rbBl or rbDel checked and a blank combo box, or with no radio button
    ''' checked, nothing is built and the viewer keeps its current report.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If rbForm.Checked Then
            Select Case doCompany
                Case "HA"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormHA.rpt"
                    CurrentSubReports = "SubDOManifest.rpt"
                Case "MCC"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormMCC.rpt"
                    CurrentSubReports = "SubDOManifestMCC.rpt"
                Case "MAE"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormMAE.rpt"
                    CurrentSubReports = "SubDOManifestMCC.rpt"
                Case "SUM"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormSUM.rpt"
                    CurrentSubReports = "SubDOManifestMCC.rpt"
                Case "WIN"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormWIN.rpt"
                    CurrentSubReports = "SubDOManifest.rpt"
                Case "ASL"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormASL.rpt"
                    CurrentSubReports = "SubDOManifest.rpt"
            End Select
            If rbAll.Checked Then
                SetReport()
            ElseIf rbBl.Checked Then
                If Trim(cbBL.Text) <> "" Then
                    SetReport(cbBL.Text, 1)
                End If
            ElseIf rbDel.Checked Then
                If Trim(cbDel.Text) <> "" Then
                    SetReport(cbDel.Text, 2)
                End If
            End If

        Else
            Select Case doCompany
                Case "HA"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormHANon.rpt"
                    CurrentSubReports = "SubDOManifest.rpt"
                Case "MCC"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormMCCNon.rpt"
                    CurrentSubReports = "SubDOManifestMCC.rpt"
                Case "MAE"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormMAENon.rpt"
                    CurrentSubReports = "SubDOManifestMCC.rpt"
                Case "SUM"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormSUMNon.rpt"
                    CurrentSubReports = "SubDOManifestMCC.rpt"
                Case "WIN"
                    ' For WIN this branch uses the HA "Non" layout, and for ASL it uses the same
                    ' DOFormASL.rpt as the form branch.
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormHANon.rpt"
                    CurrentSubReports = "SubDOManifest.rpt"
                Case "ASL"
                    CurrentReports = My.Application.Info.DirectoryPath & "\DOFormASL.rpt"
                    CurrentSubReports = "SubDOManifest.rpt"
            End Select
            If rbAll.Checked Then
                SetReport()
            ElseIf rbBl.Checked Then
                If Trim(cbBL.Text) <> "" Then
                    SetReport(cbBL.Text, 1)
                End If
            ElseIf rbDel.Checked Then
                If Trim(cbDel.Text) <> "" Then
                    SetReport(cbDel.Text, 2)
                End If
            End If

        End If

    End Sub

    ''' <summary>
    ''' sCaseSelectVSL is set before the modal dialog opens. Once the dialog closes, txRefno shows
    ''' whatever sReferenceNo then holds, and that same value drives every later query on this form.
    ''' </summary>
    Private Sub btEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdit.Click
        sCaseSelectVSL = "MMAN"
        My.Forms.frmSelectdata.ShowDialog()
        txRefno.Text = sReferenceNo
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when a button is checked and when it is unchecked, and these
    ''' handlers act only on the checked one. Each handler clears and disables the combo box that
    ''' its filter mode does not use, so Button1 never reads stale text from it.
    ''' </summary>
    Private Sub rbBl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBl.CheckedChanged
        If rbBl.Checked Then
            cbDel.Text = ""
            cbDel.Enabled = False
            cbBL.Enabled = True
        End If
    End Sub

    Private Sub rbAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAll.CheckedChanged
        If rbAll.Checked Then
            cbDel.Text = ""
            cbDel.Enabled = False
            cbBL.Text = ""
            cbBL.Enabled = False
        End If
    End Sub

    Private Sub rbDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDel.CheckedChanged
        If rbDel.Checked Then
            cbBL.Text = ""
            cbBL.Enabled = False
            cbDel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Works the same way as cbBL_DropDown, using delivery_place in place of bl_no for the list and
    ''' for the extra condition passed to SetCursorDDL.
    ''' </summary>
    Private Sub cbDel_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDel.DropDown
        Dim sSQL As String = ""
        If txRefno.Text <> "" Then
            sSQL = " Select distinct delivery_place as Show,delivery_place from hman_bl_edi where reference_no = '" & QuoteText(sReferenceNo) & "'"
            Call Set_Dropdown(sSQL, "hman_bl_edi", Me.cbDel, "delivery_place", "delivery_place")
            Dim index As Integer
            Dim sresult As String = ""
            sresult = SetCursorDDL(sSQL, "hman_bl_edi_", " and  delivery_place = '" & Replace(cbDel.Text, "'", "''") & "'")
            Call Set_Dropdown(sSQL, "hman_bl_edi", Me.cbDel, "delivery_place", "delivery_place")
            index = cbDel.FindStringExact(sresult, 0)
            If index > 0 Then
                cbDel.SelectedIndex = index
            End If
        Else
            MsgBox("Please Choose Reference No Before Choose Place of Delivery")
        End If
    End Sub

    ''' <summary>
    ''' Gives the delivery combo box the same keyboard handling as cbBL.
    ''' </summary>
    Private Sub cbDel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbDel.KeyDown
        Call DDLshowlist(cbDel, e)
    End Sub
End Class
