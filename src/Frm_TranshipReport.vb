' Builds and shows a transhipment / delivery-order report in a Crystal Reports viewer for the
' reference number held in the shared sReferenceNo. Button1_Click picks the .rpt layout and
' subreport name from the print-type radio button and the company code read from the INI file,
' then calls SetReport with a filter mode. SetReport reads the voyage header, the BL rows and each
' BL's containers into two lists of row objects and binds them to the main report and the
' subreport. The BL and delivery-place combo boxes fill themselves from the database on drop-down,
' and the navigation, zoom and print buttons drive the viewer.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.CrystalReports.Engine

Public Class Frm_TranshipReport

    ''' <summary>
    ''' One connection helper is shared by every query method on the form; each method opens a
    ''' connection through it and closes it again when done.
    ''' </summary>
    Dim Conn As New Cls_connection(StrConn)
    Dim Wlog As New Cls_WriteFile
    Dim gen As New cls_generate
    ''' <summary>
    ''' Holds the last result set fetched by whichever method ran most recently, so its contents are
    ''' only meaningful right after a query.
    ''' </summary>
    Dim sSQLrec As New DataSet
    Dim sSQLda As New SqlDataAdapter
    Dim changes As DataSet
    Dim ds As New DataSet
    Dim dt As DataTable
    Dim dr As DataRow
    Dim AnyData() As String
    Dim wItem As ListViewItem
    Dim indexUpdate As String = ""
    ''' <summary>
    ''' These are the layout file and subreport name used if Button1_Click finds no matching company
    ''' code; otherwise it replaces both before each SetReport call.
    ''' </summary>
    Dim CurrentReports As String = My.Application.Info.DirectoryPath & "\DOFormHA.rpt"
    Dim CurrentSubReports As String = "SubDOManifest.rpt"
    Public FormSel1 As String
    Public FormSel2 As String
    Public FormSel3 As String

    ''' <summary>
    ''' Reads KEY=VALUE lines from the file named by DOINI into the shared connection and company
    ''' settings, matching SERVER, DB, USER, PW and COMPANY case-insensitively and ignoring other
    ''' keys and blank lines. Example: "DB = shipping" is 13 characters with "=" at position 4, so
    ''' the key is Mid(1,3) trimmed to "DB" and the value is Mid(5, 13-4) trimmed to "shipping".
    ''' </summary>
    Sub get_INIfile()
        Dim MyFreeFile As Short
        Dim sbuf As String
        Dim temp_name As String
        If System.IO.File.Exists(DOINI) Then
            MyFreeFile = FreeFile()
            FileOpen(MyFreeFile, DOINI, OpenMode.Input, OpenAccess.Read)
            Do While Not EOF(MyFreeFile)
                sbuf = LineInput(MyFreeFile)
                If Len(Trim(sbuf)) > 0 Then
                    ' The "=" must be at position 2 or later, so a line that starts with "=" or
                    ' has no "=" gets an empty key and matches nothing; a value may contain
                    ' further "=" signs because only the first one splits the line.
                    If InStr(1, Trim(sbuf), "=") >= 2 Then
                        temp_name = Trim(Mid(Trim(sbuf), 1, InStr(1, Trim(sbuf), "=") - 1))
                    Else
                        temp_name = ""
                    End If
                    If StrComp(UCase$(temp_name), "SERVER") = 0 Then
                        doServer = Trim(Mid(Trim(sbuf), InStr(1, Trim(sbuf), "=") + 1, Len(Trim(sbuf)) - InStr(1, Trim(sbuf), "=")))
                        ' Only the exact lowercase value "local" is wrapped as "(local)"; StrComp
                        ' compares here with the default binary mode.
                        If StrComp(doServer, "local") = 0 Then
                            doServer = "(" & doServer & ")"
                        End If
                    ElseIf StrComp(UCase$(temp_name), "DB") = 0 Then
                        doDB = Trim(Mid(Trim(sbuf), InStr(1, Trim(sbuf), "=") + 1, Len(Trim(sbuf)) - InStr(1, Trim(sbuf), "=")))
                    ElseIf StrComp(UCase$(temp_name), "USER") = 0 Then
                        doUser = Trim(Mid(Trim(sbuf), InStr(1, Trim(sbuf), "=") + 1, Len(Trim(sbuf)) - InStr(1, Trim(sbuf), "=")))
                    ElseIf StrComp(UCase$(temp_name), "PW") = 0 Then
                        doPassword = Trim(Mid(Trim(sbuf), InStr(1, Trim(sbuf), "=") + 1, Len(Trim(sbuf)) - InStr(1, Trim(sbuf), "=")))
                    ElseIf StrComp(UCase$(temp_name), "COMPANY") = 0 Then
                        doCompany = Trim(Mid(Trim(sbuf), InStr(1, Trim(sbuf), "=") + 1, Len(Trim(sbuf)) - InStr(1, Trim(sbuf), "=")))
                    End If
                End If
            Loop
            FileClose(MyFreeFile)
        Else
            MsgBox("Can't find file DOReport.ini please restore it")
            End
        End If
    End Sub
    ''' <summary>
    ''' Key codes below 32 (for example Tab, Enter, Escape, Shift) close the list, and any other key
    ''' opens it if it is not already open, so typing shows the choices.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As ComboBox, ByVal e As KeyEventArgs)
        With cbo
            If e.KeyCode < 32 Then
                DropList(cbo, False)
            Else
                If Not .DroppedDown = True Then
                    DropList(cbo, True)
                End If
            End If
        End With
    End Function
    ''' <summary>
    ''' Binds the query result table to the combo box, using the given display and value columns.
    ''' Any exception is swallowed after the connection is closed, so a failed query leaves the
    ''' combo as it was.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            sqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, sqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With
            Conn.CloseConnection(sqlConn)
        Catch ex As Exception
            Conn.CloseConnection(sqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Loads the query and writes each row's display column into the combo's text in turn, so the
    ''' last row's value is the one left showing; no data source is bound.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, ByVal display_name As String)
        Try
            Dim tbl As New DataTable
            sqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, sqlConn)
            tbl = sSQLrec.Tables(table_name)
            For Each row As DataRow In tbl.Rows
                cb_name.Text = row(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name
            End With
            Conn.CloseConnection(sqlConn)
        Catch ex As Exception
            Conn.CloseConnection(sqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Copies the display column into the combo text and the value column into the text box for
    ''' each row, so both end holding the last row's values.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As ComboBox, _
                                  ByVal display_name As String, ByVal txt_name As TextBox, ByVal value_name As String)
        Try
            Dim tbl As New DataTable
            sqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, sqlConn)
            tbl = sSQLrec.Tables(table_name)
            For Each row As DataRow In tbl.Rows
                cb_name.Text = row(display_name).ToString
                txt_name.Text = row(value_name).ToString
            Next
            Conn.CloseConnection(sqlConn)
        Catch ex As Exception
            Conn.CloseConnection(sqlConn)
        End Try
    End Function

    Private Sub Frm_Report_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Hides all built-in viewer toolbar buttons because the form's own buttons and zoom combo
        ' provide those actions.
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
            ' Selecting index 2 fires cboZoom_SelectedIndexChanged, which applies the 100% zoom at
            ' startup.
            .SelectedIndex = 2
        End With
        txtPage.Text = "1"
        ' The page label starts at 1 and is refreshed from the viewer after every navigation
        ' button.
        lblPage.Text = "หน้าที่ : 1"
    End Sub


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
    ''' ShowNthPage receives the text, which is converted to an integer implicitly. Non-numeric
    ''' input such as "abc" throws, and the Catch shows a numeric-input message and selects the text
    ''' for re-entry.
    ''' </summary>
    Private Sub cmdGoTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGoTo.Click
        Try
            If Not txtPage.Text = "" Then
                crvDisplay.ShowNthPage(txtPage.Text)
                lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
            Else
                MessageBox.Show("กรุณาป้อนหมายเลขหน้าก่อน !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPage.Focus()
            End If
        Catch ex As Exception
            MessageBox.Show("กรุณาป้อนหมายเลข เป็นตัวเลข !!!", "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtPage.Focus()
            txtPage.SelectAll()
        End Try
    End Sub

    ''' <summary>
    ''' Printing goes through the viewer, so nothing prints until SetReport has assigned a
    ''' ReportSource.
    ''' </summary>
    Private Sub cmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrint.Click
        crvDisplay.PrintReport()
    End Sub

    Private Sub cmdRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRefresh.Click
        crvDisplay.RefreshReport()
        lblPage.Text = "หน้าที่ : " & crvDisplay.GetCurrentPageNumber.ToString
    End Sub

    ''' <summary>
    ''' The index-to-percent mapping must stay in the same order as the items added in
    ''' Frm_Report_Load: 0=50, 1=75, 2=100, 3=200, 4=300.
    ''' </summary>
    Private Sub cboZoom_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboZoom.SelectedIndexChanged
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

    Private Sub rbnon_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub
    ''' <summary>
    ''' sCase chooses the BL filter, and pol is used only with it. With 0, pol is ignored and only
    ''' BLs whose delivery_place is THLCH are taken. With 1, pol is a bl_no. With 2, pol is a
    ''' delivery_place. Rows are ordered by seq_no cast to int, so "10" sorts after "2".
    ''' </summary>
    Private Sub SetReport(Optional ByVal pol As String = "", Optional ByVal sCase As Integer = 0)
        Dim ssql As String
        Dim ContainerSQL As String
        Dim OpenReportList As New List(Of OpenReport_Row)
        Dim SubReportList As New List(Of OpenSubReport_Row)
        ' Single quotes are doubled before any value is placed in SQL text; the same is done for
        ' every lookup value below.
        Dim refNo As String = Replace(sReferenceNo, "'", "''")

        Try
            sqlConn = Conn.OpenConnection("")
            ''''''''''''''''''''Start Main Report''''''''''''''''''''''''''

            ssql = "Select * From hman_edi where reference_no = '" & refNo & "'"
            sSQLrec = Conn.SelectDataset(ssql, "hman_edi", sqlConn)
            dt = sSQLrec.Tables("hman_edi")

            Dim reference_no As String = ""
            Dim callsign As String = ""
            Dim voyage As String = ""
            Dim vessel As String = ""
            Dim arrival_date As String = ""

            ' Header values are overwritten on each hman_edi row, so with several rows the last
            ' one wins; with no rows they stay empty strings.
            For Each dr In dt.Rows

                Dim vesselname As String = ""
                reference_no = sReferenceNo
                callsign = dr.Item("callsign").ToString
                voyage = dr.Item("voyage").ToString
                Dim DSVessel As New DataSet
                Dim TBVessel As New DataTable
                Dim sqlVessel As String = ""
                ' The vessel name comes from the callsign table; if several rows match, the last
                ' one is kept, and if none match, vessel keeps its previous value.
                sqlVessel = " Select * from callsign where callsign = '" & Replace(dr.Item("callsign").ToString, "'", "''") & "'"
                sqlConn = Conn.OpenConnection("")
                DSVessel = Conn.SelectDataset(sqlVessel, "vessel", sqlConn)
                TBVessel = DSVessel.Tables("vessel")
                For Each row In TBVessel.Rows
                    vessel = row("vessel").ToString
                Next
                Conn.CloseConnection(sqlConn)
                Dim dd As Date
                ' Assigning the string to a Date uses an implicit, culture-dependent conversion; a
                ' null or unparseable arrival_date throws and jumps straight to the Catch.
                dd = dr.Item("arrival_date").ToString
                arrival_date = dd.ToString("dd/MM/yyyy")
            Next

            sqlConn = Conn.OpenConnection("")

            '''''''''''''''''''''''''''Start BL Level'''''''''''''''''''''''''''''
            Dim cntbl As Integer = 0
            Dim SQLSTR As String
            Select Case sCase
                Case 0
                    SQLSTR = "Select * From hman_bl_edi where reference_no = '" & refNo & "' and delivery_place = 'THLCH' order by CAST(seq_no AS int)"
                Case 1
                    SQLSTR = "Select * From hman_bl_edi where reference_no = '" & refNo & "' and bl_no = '" & Replace(Trim(pol), "'", "''") & "' order by CAST(seq_no AS int)"
                Case 2
                    SQLSTR = "Select * From hman_bl_edi where reference_no = '" & refNo & "' and delivery_place = '" & Replace(Trim(pol), "'", "''") & "' order by CAST(seq_no AS int)"
            End Select
            sSQLrec = Conn.SelectDataset(SQLSTR, "hman_bl_edi", sqlConn)
            dt = sSQLrec.Tables("hman_bl_edi")
            ' Each BL row becomes one OpenReport_Row, and the header fields gathered above are
            ' copied into every one of them.
            For Each dr In dt.Rows
                Dim OpenReport As New OpenReport_Row
                Dim sqlSub As String = ""
                Dim ShedNo As String = ""
                OpenReport.reference_no = sReferenceNo
                OpenReport.voyage = voyage
                OpenReport.callsign = callsign
                OpenReport.vessel_name = vessel
                OpenReport.arrival_date = arrival_date
                ' Undoes doubled single quotes stored in the consignee text so the report shows
                ' them as single quotes.
                OpenReport.Consignee_name = dr.Item("cnee_detail").ToString.Replace("''", "'")
                OpenReport.bl_no = dr.Item("bl_no").ToString
                OpenReport.gwt = dr.Item("gwt").ToString
                OpenReport.wt_unit = dr.Item("wt_unit").ToString
                OpenReport.no_of_pkg = dr.Item("no_of_pkg").ToString
                Dim PkgUnit = dr.Item("pkg_unit").ToString
                sqlConn = Conn.OpenConnection("")
                Dim ds1 As New DataSet
                Dim tb1 As New DataTable
                ' Resolves the package unit code to its name via RFPKG; if no row matches,
                ' pkg_unit stays at the row object's default.
                Dim SSQL1 As String = "Select * From RFPKG Where G_UNITC = '" & Replace(Trim(PkgUnit), "'", "''") & "'"
                ds1 = Conn.SelectDataset(SSQL1, "unit_name", sqlConn)
                tb1 = ds1.Tables("unit_name")
                For Each dr1 In tb1.Rows
                    OpenReport.pkg_unit = dr1("G_UNITN").ToString
                Next
                Conn.CloseConnection(sqlConn)

                '''''''''''''''''''''''Start Container Quantity'''''''''''''''''''''
                ShedNo = dr.Item("shed_no").ToString

                sqlConn = Conn.OpenConnection("")
                Dim ds2 As New DataSet
                Dim tb2 As New DataTable
                ' Resolves the BL's shed_no to a lodgement name; the last matching row wins.
                Dim SSQL2 As String = "Select * From port_lodgement Where lodgement_code = '" & Replace(Trim(ShedNo), "'", "''") & "'"
                ds2 = Conn.SelectDataset(SSQL2, "port_lodgement", sqlConn)
                tb2 = ds2.Tables("port_lodgement")
                For Each dr2 In tb2.Rows
                    OpenReport.ShedName = dr2("lodgement_name").ToString
                Next
                Conn.CloseConnection(sqlConn)

                sqlConn = Conn.OpenConnection("")
                Dim blNo As String = Replace(dr.Item("bl_no").ToString, "'", "''")
                If pol = "" Then
                    ContainerSQL = "Select * From hman_cont_det where reference_no = '" & refNo & "' and bl_no = '" & blNo & "'"
                Else
                    ContainerSQL = "Select * From hman_cont_det where reference_no = '" & refNo & "' and bl_no = '" & blNo & "'"
                End If

                ' The container query is run twice more with rack_indicator N and Y; the values
                ' Conn.SelectData returns are stored as text in Cont_cnt and Rack_cnt.
                Dim Cont_cnt As Integer = Conn.SelectData("Select * From hman_cont_det where reference_no = '" & refNo & "' and bl_no = '" & blNo & "' and rack_indicator = 'N' ", "cntNoRack", sqlConn)
                Dim Rack_cnt As Integer = Conn.SelectData("Select * From hman_cont_det where reference_no = '" & refNo & "' and bl_no = '" & blNo & "' and rack_indicator = 'Y' ", "cntRack", sqlConn)

                OpenReport.Cont_cnt = Cont_cnt.ToString
                OpenReport.Rack_cnt = Rack_cnt.ToString

                Dim cntCont As Integer = 0
                Dim NCONT As Integer = 0
                sSQLrec = Conn.SelectDataset(ContainerSQL, "hman_cont_det", sqlConn)
                ' Reassigning the shared dt does not disturb the outer For Each, which enumerates
                ' the BL table it received when the loop started.
                dt = sSQLrec.Tables("hman_cont_det")
                Dim count As Integer = 0
                For Each dr2 In dt.Rows
                    Dim ds4 As New DataSet
                    Dim tb4 As New DataTable
                    Dim OpenSubReport As New OpenSubReport_Row
                    Dim container_no As String = ""
                    ' count restarts at 0 for every BL, so subreport seq_no runs 1, 2, 3… within
                    ' each BL and is not unique across the report.
                    count = count + 1
                    OpenSubReport.seq_no = count.ToString
                    OpenSubReport.reference_no = sReferenceNo
                    OpenSubReport.bl_no = dr2("bl_no").ToString
                    OpenSubReport.container_no = dr2("container_no").ToString
                    OpenSubReport.container_rack = dr2("rack_indicator").ToString
                    container_no = Trim(dr2("container_no").ToString)
                    sqlSub = "Select * from baplie_bl_edi where container_no = '" & Replace(container_no, "'", "''") & "'"
                    ds4 = Conn.SelectDataset(sqlSub, "baplie_bl_edi", sqlConn)
                    tb4 = ds4.Tables("baplie_bl_edi")
                    If tb4.Rows.Count > 0 Then
                        For Each dr4 In tb4.Rows
                            ' The baplie length code maps 2→20, 4→40 and L→45; any other code
                            ' leaves container_size unset. If several baplie rows share the
                            ' container number, the last one decides size and type.
                            If Trim(dr4("container_length").ToString) = "2" Then
                                OpenSubReport.container_size = "20"
                            ElseIf Trim(dr4("container_length").ToString) = "4" Then
                                OpenSubReport.container_size = "40"
                            ElseIf Trim(dr4("container_length").ToString) = "L" Then
                                OpenSubReport.container_size = "45"
                            End If
                            Dim ds5 As New DataSet
                            Dim tb5 As New DataTable
                            ' The container type is the first row found for the size/type code, or
                            ' an empty string when the code is not in the table.
                            sqlSub = "Select ContainerType from tblContainerTypeCustomsRelease where ConSizeType = '" & Replace(Trim(dr4("container_sizetype").ToString), "'", "''") & "'"
                            ds5 = Conn.SelectDataset(sqlSub, "Contype", sqlConn)
                            tb5 = ds5.Tables("Contype")
                            If tb5.Rows.Count > 0 Then
                                OpenSubReport.container_type = tb5.Rows(0).Item("ContainerType").ToString
                            Else
                                OpenSubReport.container_type = ""
                            End If

                        Next
                    End If
                    ' A container with no baplie_bl_edi row is still added, with only its number,
                    ' BL and rack flag filled in.
                    SubReportList.Add(OpenSubReport)
                    Conn.CloseConnection(sqlConn)
                Next
                OpenReportList.Add(OpenReport)
            Next
            Conn.CloseConnection(sqlConn)

            'END BL

        Catch ell As Exception
            Conn.CloseConnection(sqlConn)
            MessageBox.Show(ell.Message, "ผลการตรวจสอบ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
        'Set the report's datasource so it can display
        Dim objReportDoc As New CrystalDecisions.CrystalReports.Engine.ReportDocument
        ' This runs after the Try block whether or not the queries succeeded, so after an error
        ' the report binds whatever rows were already collected.
        objReportDoc.Load(CurrentReports)

        objReportDoc.SetDataSource(OpenReportList)
        ' The main data table is also bound explicitly by its name in the layout; the name must
        ' match the table defined in the .rpt file.
        objReportDoc.Database.Tables("ZenneLin_OpenReport_Row").SetDataSource(OpenReportList)
        ' The subreport is looked up by the name Button1_Click chose, which must exist inside the
        ' loaded layout or this call fails.
        objReportDoc.Subreports(CurrentSubReports).SetDataSource(SubReportList)

        crvDisplay.ReportSource = objReportDoc
        crvDisplay.Show()

    End Sub
    ''' <summary>
    ''' Appends strWhere directly to str_sql, so the base query must already end in a WHERE clause
    ''' and strWhere must start with " and".
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim s As String = ""
        Dim sSQL As String = str_sql & strWhere
        sqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sSQL, table_name, sqlConn)
        dt = sSQLrec.Tables(table_name)
        ' The query must return a column named Show. With no rows, an empty string is
        ' returned.
        If dt.Rows.Count > 0 Then
            s = dt.Rows(0).Item("Show").ToString()
        End If
        Conn.CloseConnection(sqlConn)
        Return s
    End Function
    ''' <summary>
    ''' The list is always queried with sReferenceNo, not txRefno's text; the text box only gates
    ''' whether the query runs. The current text is looked up as a Show value, the list is rebound,
    ''' and a match is reselected.
    ''' </summary>
    Private Sub cbBL_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBL.DropDown
        If txRefno.Text <> "" Then
            Dim SQLSTR As String = ""
            SQLSTR = " Select distinct bl_no as Show,bl_no from hman_bl_edi where reference_no = '" & Replace(sReferenceNo, "'", "''") & "'"
            Set_Dropdown(SQLSTR, "hman_bl_edi", cbBL, "bl_no", "bl_no")
            Dim S As String = ""
            S = SetCursorDDL(SQLSTR, "hman_bl_edi_", " and  bl_no = '" & Replace(cbBL.Text, "'", "''") & "'")
            Set_Dropdown(SQLSTR, "hman_bl_edi", cbBL, "bl_no", "bl_no")
            ' FindStringExact returns -1 when S is not in the list, and then the selection is left
            ' alone.
            Dim searchIndex As Integer = cbBL.FindStringExact(S, 0)
            If searchIndex > 0 Then
                cbBL.SelectedIndex = searchIndex
            End If
        Else
            MsgBox("Please Choose Reference No Before Choose BL No.")
        End If
    End Sub

    Private Sub cbBL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbBL.KeyDown
        DDLshowlist(cbBL, e)
    End Sub

    Private Sub cbBL_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBL.SelectedValueChanged

    End Sub
    Private Sub cbBL_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cbBL.SelectionChangeCommitted

    End Sub


    ''' <summary>
    ''' rbForm picks a tranship-container layout; any other print type picks a "Non" delivery-order
    ''' layout. An unmatched company code keeps the paths from the previous run or the field
    ''' defaults. With the BL or delivery filter and an empty combo, no report is produced.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If rbForm.Checked = True Then

            ' The "HA" code has no case in this branch, so that company gets whatever layout was
            ' set before.
            Select Case doCompany
                Case "MCC"
                    CurrentReports = My.Application.Info.DirectoryPath & "\TranshipContainer_MCC.rpt"
                    CurrentSubReports = "SubTranshipReport.rpt"
                Case "MAE"
                    CurrentReports = My.Application.Info.DirectoryPath & "\TranshipContainer.rpt"
                    CurrentSubReports = "SubTranshipReport.rpt"
                Case "SUM"
                    CurrentReports = My.Application.Info.DirectoryPath & "\TranshipContainer.rpt"
                    CurrentSubReports = "SubTranshipReport.rpt"
            End Select
            If rbAll.Checked = True Then
                SetReport("", 0)
            ElseIf rbBl.Checked = True Then
                If Not Trim(cbBL.Text) = "" Then
                    SetReport(cbBL.Text, 1)
                End If
            ElseIf rbDel.Checked = True Then
                If Not Trim(cbDel.Text) = "" Then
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
            End Select

            If rbAll.Checked = True Then
                SetReport("", 0)
            ElseIf rbBl.Checked = True Then
                If Not Trim(cbBL.Text) = "" Then
                    SetReport(cbBL.Text, 1)
                End If
            ElseIf rbDel.Checked = True Then
                If Not Trim(cbDel.Text) = "" Then
                    SetReport(cbDel.Text, 2)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' sCaseSelectVSL tells the selection dialog what to list; ShowDialog blocks, and txRefno then
    ''' shows whatever sReferenceNo holds after the dialog closes.
    ''' </summary>
    Private Sub btEdit_Click(sender As Object, e As EventArgs) Handles btEdit.Click
        sCaseSelectVSL = "MMAN"
        frmSelectdata.ShowDialog()

        txRefno.Text = sReferenceNo
    End Sub


    ''' <summary>
    ''' CheckedChanged also fires on unchecking, so each radio handler acts only when its own button
    ''' becomes checked and clears and disables the combo that no longer applies.
    ''' </summary>
    Private Sub rbBl_CheckedChanged(sender As Object, e As EventArgs) Handles rbBl.CheckedChanged
        If rbBl.Checked = True Then
            cbDel.Text = ""
            cbDel.Enabled = False
            cbBL.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' The all-BL mode needs neither filter, so both combos are cleared and disabled and SetReport
    ''' is later called with sCase 0.
    ''' </summary>
    Private Sub rbAll_CheckedChanged(sender As Object, e As EventArgs) Handles rbAll.CheckedChanged
        If rbAll.Checked = True Then
            cbDel.Text = ""
            cbDel.Enabled = False
            cbBL.Text = ""
            cbBL.Enabled = False
        End If
    End Sub

    Private Sub rbDel_CheckedChanged(sender As Object, e As EventArgs) Handles rbDel.CheckedChanged
        If rbDel.Checked = True Then
            cbBL.Text = ""
            cbBL.Enabled = False
            cbDel.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Same fill-and-reselect sequence as cbBL_DropDown, but for distinct delivery places of the
    ''' current reference number.
    ''' </summary>
    Private Sub cbDel_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbDel.DropDown
        If txRefno.Text <> "" Then
            Dim SQLSTR As String = ""
            SQLSTR = " Select distinct delivery_place as Show,delivery_place from hman_bl_edi where reference_no = '" & Replace(sReferenceNo, "'", "''") & "'"
            Set_Dropdown(SQLSTR, "hman_bl_edi", cbDel, "delivery_place", "delivery_place")
            Dim S As String = ""
            S = SetCursorDDL(SQLSTR, "hman_bl_edi_", " and  delivery_place = '" & Replace(cbDel.Text, "'", "''") & "'")
            Set_Dropdown(SQLSTR, "hman_bl_edi", cbDel, "delivery_place", "delivery_place")
            Dim searchIndex As Integer = cbDel.FindStringExact(S, 0)
            If searchIndex > 0 Then
                cbDel.SelectedIndex = searchIndex
            End If
        Else
            MsgBox("Please Choose Reference No Before Choose Place of Delivery")
        End If
    End Sub

    ''' <summary>
    ''' Shares the key handling of cbBL, so typing opens the delivery-place list and control keys
    ''' close it.
    ''' </summary>
    Private Sub cbDel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbDel.KeyDown
        DDLshowlist(cbDel, e)
    End Sub

End Class
