' Previews a Crystal Reports layout for one manifest reference, built from rows read out of SQL
' Server. get_INIfile loads server, database, login and company settings into shared variables.
' The BL and delivery-place combo boxes fill themselves from hman_bl_edi when dropped down.
' Button1_Click chooses a main layout and a subreport name from doCompany and the radio buttons,
' then calls SetReport. SetReport gathers header, bill-of-lading, unit, lodgement and container
' data into OpenReport_Row and OpenSubReport_Row lists and binds them to a new ReportDocument in
' crvDisplay, which the navigation, zoom, print and refresh buttons then drive. Every query is
' keyed by sReferenceNo, read back after frmSelectdata closes, so a reference must be picked
' through btEdit before previewing.
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data
Imports CrystalDecisions
Imports CrystalDecisions.Shared
Imports CrystalDecisions.CrystalReports.Engine

Public Class Frm_OpenReport
    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String

    ''' <summary>
    ''' Each query opens SqlConn through Conn, runs SelectDataset and closes it through Conn again,
    ''' so connections are opened and closed per lookup rather than held open.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate
    ''' <summary>
    ''' Overwritten by nearly every query in the form, so it holds only the most recent result set.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    ''' <summary>
    ''' dt and dr are shared by SetReport and SetCursorDDL and reassigned by each, so neither holds
    ''' a value that is meaningful between calls.
    ''' </summary>
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    ''' <summary>
    ''' These are the default layout path and subreport name. Button1_Click replaces them according to doCompany
    ''' before every preview.
    ''' </summary>
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\DOFormHA.rpt"
    Dim CurrentSubReports As String = "SubDOManifest.rpt"

    ''' <summary>
    ''' Parses DOINI as key=value lines. The key is the text before the first '=', trimmed and
    ''' compared in upper case, so "server", "Server" and "SERVER" all match. The value is
    ''' everything after that '=', trimmed. Unknown keys and blank lines are skipped, and a repeated
    ''' key overwrites the earlier value. When the file is absent, the program stops through End
    ''' after the message.
    ''' </summary>
    Sub get_INIfile()
        If File.Exists(DOINI) Then
            Dim f As Short, strData As String, strField As String, strValue As String
            f = FreeFile()
            FileOpen(f, DOINI, OpenMode.Input, OpenAccess.Read)
            While Not EOF(f)
                strData = LineInput(f)
                If Len(Trim(strData)) > 0 Then
                    ' InStr is 1-based, so a result of 2 or more means at least one character
                    ' comes before '='. A line such as "=x" gets an empty key and matches no case.
                    If InStr(1, Trim(strData), "=", vbBinaryCompare) >= 2 Then
                        strField = Trim(Mid(Trim(strData), 1, InStr(1, Trim(strData), "=") - 1))
                    Else
                        strField = ""
                    End If
                    Select Case UCase(strField)
                        Case "SERVER"
                            ' Mid starts one past the '=' and takes Len minus that position, which
                            ' is the rest of the line. For "DB=abc", '=' is at 3 and the length is
                            ' 6, so Mid(…, 4, 3) gives "abc".
                            doServer = Trim(Mid(Trim(strData), InStr(1, Trim(strData), "=") + 1, Len(Trim(strData)) - InStr(1, Trim(strData), "=")))
                            ' This comparison is case-sensitive, so only the exact value "local"
                            ' becomes "(local)".
                            If doServer = "local" Then doServer = "(" & doServer & ")"
                        Case "DB"
                            doDB = Trim(Mid(Trim(strData), InStr(1, Trim(strData), "=") + 1, Len(Trim(strData)) - InStr(1, Trim(strData), "=")))
                        Case "USER"
                            doUser = Trim(Mid(Trim(strData), InStr(1, Trim(strData), "=") + 1, Len(Trim(strData)) - InStr(1, Trim(strData), "=")))
                        Case "PW"
                            doPassword = Trim(Mid(Trim(strData), InStr(1, Trim(strData), "=") + 1, Len(Trim(strData)) - InStr(1, Trim(strData), "=")))
                        Case "COMPANY"
                            doCompany = Trim(Mid(Trim(strData), InStr(1, Trim(strData), "=") + 1, Len(Trim(strData)) - InStr(1, Trim(strData), "=")))
                    End Select
                End If
            End While
            ' FileClose takes a ParamArray of file numbers; this array holds just the number
            ' opened above.
            Dim fnos() As Integer = {f}                 ' dynamically allocates and initializes a small array 
            FileClose(fnos)
        Else
            MsgBox("Can't find file DOReport.ini please restore it")
            End
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so the value can sit inside a '…' SQL literal: O'Neil becomes
    ''' O''Neil. Every literal built from user or row data in this form passes through here.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Key codes below Space (Enter, Tab, Escape, Backspace and the like) pass False to DropList.
    ''' Any printable key passes True, but only when the list is not already open.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            ' Control key pressed
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            Else

                If .DroppedDown = False Then
                    DropList(cbo, True)
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' Binding the result table as DataSource lists every returned row in the combo box, with
    ''' DisplayMember and ValueMember naming its columns.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
        ByVal display_name As String, ByVal value_name As String)
        ' Errors are shown to the user here; the connection is closed on both the success and failure
        ' paths.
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
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Sets the combo box Text once per row, so the last row's value is the one left. With no rows,
    ''' Text keeps its old value. A failure only closes the connection and shows no message.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox _
                                   , ByVal display_name As String)
        Try
            Dim row As DataRow
            Dim sSQLt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            sSQLt = sSQLrec.Tables(table_name)
            For Each row In sSQLt.Rows
                cb_name.Text = row(display_name).ToString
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
    ''' Same row loop as Set_Dropdown2, but it fills both the combo box and the text box, and the
    ''' last row wins for each.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox _
                               , ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim row As DataRow
            Dim sSQLt As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            sSQLt = sSQLrec.Tables(table_name)
            For Each row In sSQLt.Rows
                cb_name.Text = row(display_name).ToString
                txt_name.Text = row(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Hides the viewer's own toolbar buttons because the form supplies its own navigation, zoom,
    ''' print and refresh controls.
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
            ' Index 2 is "100%". Setting it raises cboZoom_SelectedIndexChanged during Load, which
            ' applies Zoom(100).
            .SelectedIndex = 2
        End With

        ' Resets the page box and the page label to page 1.
        txtPage.Text = "1"
        lblPage.Text = "หน้าที่ : 1"
    End Sub

    ''' <summary>
    ''' Each navigation handler moves the viewer first and then copies GetCurrentPageNumber into the
    ''' label, so the label shows the page the viewer actually reached.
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
    ''' Empty text gets an information prompt. Text that is not a number makes CType throw, so a
    ''' value such as "abc" ends in the warning with the text selected for retyping. Errors from
    ''' ShowNthPage itself land in the same Catch.
    ''' </summary>
    Private Sub cmdGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoTo.Click
        Try
            If txtPage.Text <> "" Then
                crvDisplay.ShowNthPage(CType(txtPage.Text, Integer))
                lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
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

    ''' <summary>
    ''' Re-reads the page number after the refresh because the viewer may land on a different page.
    ''' </summary>
    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        crvDisplay.RefreshReport()
        lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
    End Sub

    ''' <summary>
    ''' Indexes map to the items added in Load, in order: 0→50, 1→75, 2→100, 3→200, 4→300. Any other
    ''' index, such as −1, leaves the zoom unchanged.
    ''' </summary>
    Private Sub cboZoom_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboZoom.SelectedIndexChanged
        With crvDisplay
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

    Private Sub rbnon_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' pol is a BL number when sCase is 1 and a delivery place when sCase is 2. With sCase 0, pol
    ''' is ignored and only delivery_place THLCH is read. No other sCase values are handled.
    ''' </summary>
    Private Sub SetReport(Optional ByVal pol As String = "", Optional ByVal sCase As Integer = 0)
        Dim vDonot As New List(Of OpenReport_Row)
        Dim vDonotSub As New List(Of OpenSubReport_Row)
        Try
            Dim rsSQL As String
            Dim rsSQLte As String
            Dim rsSQLvs As String
            Dim rsSQLpo As String
            Dim rsSQLsub As String
            SqlConn = Conn.OpenConnection("")

            ' Reads the manifest header. The loop below keeps the last row's callsign, voyage,
            ' vessel name and arrival date, and all of them stay empty strings if the reference
            ' has no header row.
            rsSQL = "Select * From hman_edi where reference_no = '" & SqlText(sReferenceNo) & "'"
            sSQLrec = Conn.SelectDataset(rsSQL, "hman_edi", SqlConn)
            dt = sSQLrec.Tables("hman_edi")
            Conn.CloseConnection(SqlConn)
            Dim mreference As String = ""
            Dim mcallsign As String = ""
            Dim mvoyage As String = ""
            Dim mvessel_name As String = ""
            Dim marrival_date As String = ""
            For Each dr In dt.Rows
                Dim shedCode = ""

                mreference = sReferenceNo
                mcallsign = dr("callsign").ToString
                mvoyage = dr("voyage").ToString
                Dim srSQL As String
                Dim srdtset As New DataSet()
                Dim srdttable As New DataTable
                srSQL = ""
                srSQL = " Select * from callsign where callsign = '" & SqlText(dr("callsign").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                srdtset = Conn.SelectDataset(srSQL, "vessel", SqlConn)
                srdttable = srdtset.Tables("vessel")

                ' Vessel name comes from the callsign table; when several rows match, the last one
                ' wins.
                For Each srrow In srdttable.Rows
                    mvessel_name = srrow("vessel").ToString
                Next
                Conn.CloseConnection(SqlConn)
                ' The stored value is parsed by CDate and rewritten as two-digit day/two-digit
                ' month/year. An empty or unparsable value throws into the Catch.
                marrival_date = CDate(dr("arrival_date").ToString()).ToString("dd/MM/yyyy")
            Next

            SqlConn = Conn.OpenConnection("")
            Dim yy As Integer = 0
            Select Case sCase
                Case 0
                    ' Casting seq_no to int sorts the sequence numerically, so "2" comes before
                    ' "10".
                    rsSQLte = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and delivery_place = 'THLCH' order by CAST(seq_no AS int)"
                Case 1
                    rsSQLte = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and bl_no = '" & SqlText(Trim(pol)) & "' order by CAST(seq_no AS int)"
                Case 2
                    rsSQLte = "Select * From hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and delivery_place = '" & SqlText(Trim(pol)) & "' order by CAST(seq_no AS int)"
            End Select

            sSQLrec = Conn.SelectDataset(rsSQLte, "hman_bl_edi", SqlConn)
            dt = sSQLrec.Tables("hman_bl_edi")
            For Each dr In dt.Rows
                '*****Create Data Source
                Dim vDoTest As New OpenReport_Row
                Dim rgtype As String = ""
                Dim rshedCode As String = ""
                vDoTest.reference_no = sReferenceNo
                vDoTest.voyage = mvoyage
                vDoTest.callsign = mcallsign

                vDoTest.vessel_name = mvessel_name
                vDoTest.arrival_date = marrival_date

                vDoTest.bl_no = dr("bl_no").ToString
                ' Converts through ToString, so a null gwt or no_of_pkg becomes "" and the
                ' conversion throws into the Catch.
                vDoTest.gwt = CType(dr("gwt").ToString, Decimal)
                vDoTest.wt_unit = dr("wt_unit").ToString
                vDoTest.no_of_pkg = CType(dr("no_of_pkg").ToString, Integer)
                Dim rpkg_unit As String = dr("pkg_unit").ToString
                Conn.CloseConnection(SqlConn)
                SqlConn = Conn.OpenConnection("")
                Dim runittset As New DataSet()
                Dim runitable As New DataTable
                ' Package unit name is looked up by the unit code. The last match wins, and with
                ' no match pkg_unit stays unset.
                rsSQLpo = "Select * From RFPKG Where G_UNITC = '" & SqlText(Trim(rpkg_unit)) & "'"
                runittset = Conn.SelectDataset(rsSQLpo, "unit_name", SqlConn)
                runitable = runittset.Tables("unit_name")

                For Each lorow In runitable.Rows
                    vDoTest.pkg_unit = CType(lorow("G_UNITN").ToString, String)
                Next

                Conn.CloseConnection(SqlConn)
                rshedCode = dr("shed_no").ToString
                SqlConn = Conn.OpenConnection("")
                Dim rlodgementset As New DataSet()
                Dim rlodgementable As New DataTable
                ' Shed name comes from port_lodgement using the row's shed_no, with the same
                ' last-match rule.
                rsSQLpo = "Select * From port_lodgement Where lodgement_code = '" & SqlText(Trim(rshedCode)) & "'"
                rlodgementset = Conn.SelectDataset(rsSQLpo, "port_lodgement", SqlConn)
                rlodgementable = rlodgementset.Tables("port_lodgement")

                For Each lorow In rlodgementable.Rows
                    vDoTest.ShedName = CType(lorow("lodgement_name").ToString, String)
                Next

                Conn.CloseConnection(SqlConn)

                SqlConn = Conn.OpenConnection("")

                ' Either branch selects the container rows for this reference and this row's
                ' bl_no.
                If pol = "" Then
                    rsSQLsub = "Select * From hman_cont_det where reference_no = '" & SqlText(sReferenceNo) & "' and bl_no = '" & SqlText(dr("bl_no").ToString) & "'"
                Else
                    rsSQLsub = "Select * From hman_cont_det where reference_no = '" & SqlText(sReferenceNo) & "' and bl_no = '" & SqlText(dr("bl_no").ToString) & "'"
                End If
                Dim cntCont As Integer = 0
                Dim NCONT As Integer = 0
                sSQLrec = Conn.SelectDataset(rsSQLsub, "hman_cont_det", SqlConn)
                ' dt now points at the container table, but the outer For Each keeps walking the
                ' hman_bl_edi rows because its collection was fixed when that loop began.
                dt = sSQLrec.Tables("hman_cont_det")
                ' Stored as text, so a BL with three container rows gets "3".
                vDoTest.Cont_cnt = dt.Rows.Count.ToString
                Dim yyy As Integer = 0
                For Each drsub In dt.Rows
                    '*****Create Data Source
                    yyy = yyy + 1
                    Dim rsub2 As New DataSet()
                    Dim rtable2 As New DataTable
                    Dim rsub As New OpenSubReport_Row
                    Dim rcontainer_no As String = ""
                    rsub.seq_no = yyy.ToString
                    rsub.reference_no = sReferenceNo
                    rsub.bl_no = drsub("bl_no").ToString
                    rsub.container_no = drsub("container_no").ToString
                    rcontainer_no = drsub("container_no").ToString

                    rsSQLvs = "Select * from baplie_bl_edi where container_no = '" & SqlText(rcontainer_no) & "'"
                    rsub2 = Conn.SelectDataset(rsSQLvs, "baplie_bl_edi", SqlConn)
                    rtable2 = rsub2.Tables("baplie_bl_edi")

                    ' container_length code "2" gives size "20", "4" gives "40" and "L" gives
                    ' "45". Any other code leaves the size unset. When several baplie rows match,
                    ' the last one decides.
                    If rtable2.Rows.Count > 0 Then
                        For Each rowitem In rtable2.Rows
                            If Trim(rowitem("container_length").ToString) = "2" Then
                                rsub.container_size = "20"
                            ElseIf Trim(rowitem("container_length").ToString) = "4" Then
                                rsub.container_size = "40"
                            ElseIf Trim(rowitem("container_length").ToString) = "L" Then
                                rsub.container_size = "45"
                            End If
                            Dim rsizeset As New DataSet
                            Dim rsizetable As New DataTable
                            ' Type is the first ContainerType found for the row's
                            ' container_sizetype, or empty when none is found.
                            rsSQLvs = "Select ContainerType from tblContainerTypeCustomsRelease where ConSizeType = '" & SqlText(Trim(rowitem("container_sizetype").ToString)) & "'"
                            rsizeset = Conn.SelectDataset(rsSQLvs, "Contype", SqlConn)
                            rsizetable = rsizeset.Tables("Contype")
                            If rsizetable.Rows.Count > 0 Then
                                rsub.container_type = rsizetable.Rows(0)("ContainerType").ToString
                            Else
                                rsub.container_type = ""
                            End If

                        Next
                    End If
                    ' A sub row is added even when no baplie data matched. vDonotSub is one flat
                    ' list across all BLs, and each row carries its bl_no and reference_no.
                    vDonotSub.Add(rsub)
                    Conn.CloseConnection(SqlConn)
                Next
                vDonot.Add(vDoTest)
            Next
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
        ' The report is built even after the Catch has shown an error, using whatever rows were
        ' gathered before the failure.
        Dim crpOpenReport As New ReportDocument
        crpOpenReport.Load(CurrentReports)
        crpOpenReport.SetDataSource(vDonot)
        ' The data is set on the document and on its table named ZenneLin_OpenReport_Row. The
        ' subreport is fetched by the name chosen in Button1_Click, so the loaded layout must
        ' contain a subreport with that exact name or Item throws outside the Try.
        crpOpenReport.Database.Tables("ZenneLin_OpenReport_Row").SetDataSource(vDonot)
        crpOpenReport.Subreports.Item(CurrentSubReports).SetDataSource(vDonotSub)
        ' The earlier document is detached from the viewer before it is closed and disposed, so
        ' each preview releases the previous report.
        If TypeOf crvDisplay.ReportSource Is ReportDocument Then
            Dim oldReport As ReportDocument = CType(crvDisplay.ReportSource, ReportDocument)
            crvDisplay.ReportSource = Nothing
            oldReport.Close()
            oldReport.Dispose()
        End If
        crvDisplay.ReportSource = crpOpenReport
        crvDisplay.Show()
    End Sub

    ''' <summary>
    ''' Appends strWhere straight onto str_sql, so str_sql must already end in a WHERE clause that
    ''' an " and …" can extend. Returns the Show column of the first row, or "" when there are no
    ''' rows. Exceptions are not caught here and reach the caller.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim result As String = ""
        Dim sSQLselect As String = str_sql & strWhere

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sSQLselect, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
            result = dt.Rows(0)("Show").ToString
        End If
        Conn.CloseConnection(SqlConn)
        Return result
    End Function

    ''' <summary>
    ''' Checks txRefno for text, but the query itself uses sReferenceNo. The list is limited to
    ''' delivery_place THLCH, the same filter SetReport applies for sCase 0.
    ''' </summary>
    Private Sub cbBL_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBL.DropDown
        Dim rsSQL As String = ""
        If txRefno.Text <> "" Then
            rsSQL = " Select distinct bl_no as Show,bl_no from hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "' and delivery_place = 'THLCH'"
            Call Set_Dropdown(rsSQL, "hman_bl_edi", cbBL, "bl_no", "bl_no")
            Dim show_ddl As String = ""
            Dim Index As Integer
            ' After the first binding, cbBL.Text holds whatever the bound list shows. The same
            ' query, narrowed to that value, gives the text to reselect once the list is bound
            ' again.
            show_ddl = SetCursorDDL(rsSQL, "hman_bl_edi_", " and  bl_no = '" & SqlText(cbBL.Text) & "'")
            Call Set_Dropdown(rsSQL, "hman_bl_edi", cbBL, "bl_no", "bl_no")
            ' FindStringExact returns −1 when nothing matches. Index 0 is skipped because the
            ' binding already leaves the first item selected.
            Index = cbBL.FindStringExact(show_ddl, 0)
            If Index > 0 Then
                cbBL.SelectedIndex = Index
            End If
        Else
            MsgBox("Please Choose Reference No Before Choose BL No.")
        End If
    End Sub

    Private Sub cbBL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbBL.KeyDown
        Call DDLshowlist(cbBL, e)
    End Sub

    Private Sub cbBL_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBL.SelectedValueChanged

    End Sub

    Private Sub cbBL_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBL.SelectionChangeCommitted

    End Sub

    ''' <summary>
    ''' The form layouts (rbForm) cover MCC, MAE and SUM. The other branch covers HA, MCC, MAE and
    ''' SUM. A code not listed keeps the paths from the previous run, or the defaults on the first
    ''' run. An empty combo box text produces no preview.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If (rbForm.Checked = True) Then
            Select Case doCompany
                Case "MCC"
                    CurrentReports = My.Application.Info.DirectoryPath & "\OpenContainer_MCC.rpt"
                    CurrentSubReports = "SubOpenReport.rpt"
                Case "MAE"
                    CurrentReports = My.Application.Info.DirectoryPath & "\OpenContainer.rpt"
                    CurrentSubReports = "SubOpenReport.rpt"
                Case "SUM"
                    CurrentReports = My.Application.Info.DirectoryPath & "\OpenContainer.rpt"
                    CurrentSubReports = "SubOpenReport.rpt"
            End Select

            ' In form mode only All and BL are handled. Delivery-place filtering (sCase 2) exists
            ' only in the other branch.
            If rbAll.Checked = True Then
                Call SetReport()
            ElseIf rbBl.Checked = True Then
                If Trim(cbBL.Text) <> "" Then
                    Call SetReport(cbBL.Text, 1)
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
            End Select
            If rbAll.Checked = True Then
                Call SetReport()
            ElseIf rbBl.Checked = True Then
                If Trim(cbBL.Text) <> "" Then
                    Call SetReport(cbBL.Text, 1)
                End If
            ElseIf rbDel.Checked = True Then
                If Trim(cbDel.Text) <> "" Then
                    Call SetReport(cbDel.Text, 2)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets sCaseSelectVSL to "MMAN" before showing frmSelectdata modally. Once that form closes,
    ''' the shared sReferenceNo it left is copied into txRefno, which the drop-downs then test.
    ''' </summary>
    Private Sub btEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btEdit.Click
        sCaseSelectVSL = "MMAN"
        frmSelectdata.ShowDialog()
        txRefno.Text = sReferenceNo
    End Sub

    ''' <summary>
    ''' The three radio handlers keep the combo boxes in step with the mode. BL enables only cbBL,
    ''' Del enables only cbDel, All disables both, and each clears the text of any box it disables.
    ''' </summary>
    Private Sub rbBl_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBl.CheckedChanged
        If rbBl.Checked = True Then
            cbDel.Text = ""
            cbDel.Enabled = False
            cbBL.Enabled = True
        End If
    End Sub

    Private Sub rbAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAll.CheckedChanged
        If rbAll.Checked = True Then
            cbDel.Text = ""
            cbDel.Enabled = False
            cbBL.Text = ""
            cbBL.Enabled = False
        End If
    End Sub

    Private Sub rbDel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDel.CheckedChanged
        If rbDel.Checked = True Then
            cbBL.Text = ""
            cbBL.Enabled = False
            cbDel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same reselect pattern as cbBL_DropDown, listing every delivery place of the reference with
    ''' no THLCH filter.
    ''' </summary>
    Private Sub cbDel_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDel.DropDown
        Dim rsSQL As String = ""
        If txRefno.Text <> "" Then
            rsSQL = " Select distinct delivery_place as Show,delivery_place from hman_bl_edi where reference_no = '" & SqlText(sReferenceNo) & "'"
            Call Set_Dropdown(rsSQL, "hman_bl_edi", cbDel, "delivery_place", "delivery_place")
            Dim show_ddl As String = ""
            Dim Index As Integer
            show_ddl = SetCursorDDL(rsSQL, "hman_bl_edi_", " and  delivery_place = '" & SqlText(cbDel.Text) & "'")
            Call Set_Dropdown(rsSQL, "hman_bl_edi", cbDel, "delivery_place", "delivery_place")
            Index = cbDel.FindStringExact(show_ddl, 0)
            If Index > 0 Then
                cbDel.SelectedIndex = Index
            End If
        Else
            MsgBox("Please Choose Reference No Before Choose Place of Delivery")
        End If
    End Sub

    ''' <summary>
    ''' Opens or closes the list by key, as cbBL_KeyDown does.
    ''' </summary>
    Private Sub cbDel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbDel.KeyDown
        Call DDLshowlist(cbDel, e)
    End Sub
End Class
