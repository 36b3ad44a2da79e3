Option Strict Off
Option Explicit On
Imports ZenneLin.CustomProcedure
Imports System.Math
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Interop
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window


Partial Public Class mainscreen
    Inherits System.Windows.Forms.Form

    Friend WithEvents cbVessel_im As System.Windows.Forms.ComboBox

    Private Sub lst_header_im_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_header_im.Click

        ' A click that leaves no row selected does nothing. The reference number is taken from
        ' column index 2.
        If lst_header_im.SelectedItems.Count = 0 Then Exit Sub
        sReferenceNo = lst_header_im.SelectedItems(0).SubItems(2).Text
        Setdata_Detail_im(sReferenceNo, cbDoctype_im.Text)
        Dim ssql, s As String
        Dim strSQL As String = ""
        Dim gt_doc As String = ""
        ' Single quotes are doubled because the reference is placed inside a quoted SQL literal
        ' below.
        gt_doc = Replace(lst_header_im.SelectedItems(0).SubItems(2).Text, "'", "''")

        ssql = ""


        ' Each screen type reads a fixed doc_type: CUSREP reads VSL, SAOPER reads CTL, MMAN reads
        ' MBL and CLIS reads CLS. Within each, DepartID TCD goes to lst_detail_im, BKK to
        ' lst_detail_bkk_im, LCB to lst_detail_lcb_im, MD to lst_detail_md_im and B2B to
        ' lst_detail_ops_im. Keep this pairing when adding an office.
        If cbDoctype_im.Text = "CUSREP" Then

            ' The s column is only a substring of the file name, so "Order By s desc" puts the
            ' newest first only while those 14 characters are fixed-width digits in the same order
            ' as they are read at display time.
            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'VSL' and a.reference_no = '" & gt_doc & "' and DepartID = 'TCD'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'VSL' and a.reference_no = '" & gt_doc & "' and DepartID = 'BKK'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_bkk_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'VSL' and a.reference_no = '" & gt_doc & "' and DepartID = 'LCB'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_lcb_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'VSL' and a.reference_no = '" & gt_doc & "' and DepartID = 'MD'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_md_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'VSL' and a.reference_no = '" & gt_doc & "' and DepartID = 'B2B'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_ops_im)

        ElseIf cbDoctype_im.Text = "SAOPER" Then

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CTL' and a.reference_no = '" & gt_doc & "' and DepartID = 'TCD'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CTL' and a.reference_no = '" & gt_doc & "' and DepartID = 'BKK'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_bkk_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CTL' and a.reference_no = '" & gt_doc & "' and DepartID = 'LCB'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_lcb_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CTL' and a.reference_no = '" & gt_doc & "' and DepartID = 'MD'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_md_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CTL' and a.reference_no = '" & gt_doc & "' and DepartID = 'B2B'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_ops_im)


        ElseIf cbDoctype_im.Text = "MMAN" Then

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'MBL' and a.reference_no = '" & gt_doc & "' and DepartID = 'TCD'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_im)


            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'MBL' and a.reference_no = '" & gt_doc & "' and DepartID = 'BKK'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_bkk_im)


            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'MBL' and a.reference_no = '" & gt_doc & "' and DepartID = 'LCB'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_lcb_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'MBL' and a.reference_no = '" & gt_doc & "' and DepartID = 'MD'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_md_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'MBL' and a.reference_no = '" & gt_doc & "' and DepartID = 'B2B'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_ops_im)

        ElseIf cbDoctype_im.Text = "CLIS" Then

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CLS' and a.reference_no = '" & gt_doc & "' and DepartID = 'TCD'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_im)


            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CLS' and a.reference_no = '" & gt_doc & "' and DepartID = 'BKK'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_bkk_im)


            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CLS' and a.reference_no = '" & gt_doc & "' and DepartID = 'LCB'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_lcb_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CLS' and a.reference_no = '" & gt_doc & "' and DepartID = 'MD'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_md_im)

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CLS' and a.reference_no = '" & gt_doc & "' and DepartID = 'B2B'"
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_ops_im)

        ElseIf cbDoctype_im.Text = "CANCEL" Then

            strSQL = "select distinct a.doc_no,a.msg_code,a.msg_desc,a.msg_status,a.port_code,a.file_name,substring(a.file_name,41,14) s"
            strSQL = strSQL & " from response_msg a "
            strSQL = strSQL & " where a.doc_type = 'CCL' and a.reference_no = '" & gt_doc & "' "
            strSQL = strSQL & " Order By s desc"
            SetdataDetail_im(strSQL, lst_detail_im)

        End If

    End Sub
    ''' <summary>
    ''' This fills one list view from one query. It clears the list first, so a query with no rows
    ''' leaves the list empty. It always returns Nothing.
    ''' </summary>
    Private Function SetdataDetail_im(ByVal StrSqlControl As String, ByVal lst_detail As ListView)
        Dim sAgentCodeM, gtAgentName, Arr_Agent(), DataPort, gtVesselCallSign, gtVoyage_no As String
        Dim irec As Integer
        Dim gt_doc_no, gt_port_code, gt_msg_code, gt_msg_status, gt_log As String
        Dim gt_msg_desc, y_desc As String
        Dim Season_Code As String

        Try

            SqlConn = Conn.OpenConnection("")

            gt_doc_no = ""
            gt_port_code = ""
            gt_msg_code = ""
            Season_Code = ""
            gtVesselCallSign = ""
            gtVoyage_no = ""
            gt_log = ""
            gt_msg_status = ""
            gt_msg_desc = ""
            irec = 0

            sSQLrec = Conn.SelectDataset(StrSqlControl, "tblDetail", SqlConn)
            dt = sSQLrec.Tables("tblDetail")
            lst_detail.Items.Clear()


            If dt.Rows.Count <= 0 Then
            Else
                For Each dr In dt.Rows
                    ' irec numbers the rows from 1 in query order, which is newest first.
                    irec = irec + 1

                    gt_doc_no = dr("doc_no").ToString
                    gt_port_code = dr("port_code").ToString
                    gt_msg_code = dr("msg_code").ToString
                    gt_msg_status = dr("msg_status").ToString
                    gt_msg_desc = dr("msg_desc").ToString

                    Dim gt_ref_file As String()

                    gt_ref_file = Split(dr("file_name").ToString, "_")

                    ' s is characters 41 to 54 of file_name, taken by the query. It is read as
                    ' positions 1-4, 5-6, 7-8, 9-10, 11-12 and 13-14 and shown as "7-8/5-6/1-4
                    ' 9-10:11-12:13-14". For example, "YYYYMMDDhhmmss" becomes "DD/MM/YYYY
                    ' hh:mm:ss". A shorter s gives empty pieces rather than an error, because Mid
                    ' returns "" when the start is past the end.
                    Dim stime As String = Mid(dr("s").ToString, 7, 2) & "/" & Mid(dr("s").ToString, 5, 2) & "/" & Mid(dr("s").ToString, 1, 4) & " " & Mid(dr("s").ToString, 9, 2) & ":" & Mid(dr("s").ToString, 11, 2) & ":" & Mid(dr("s").ToString, 13, 2)
                    ' The column order is an empty first column, then row number, doc_no,
                    ' msg_desc, msg_status, the formatted time and port_code. A list's column
                    ' headers must follow this order.
                    AnyData = New String() {"", CStr(irec), gt_doc_no, gt_msg_desc, gt_msg_status, stime, gt_port_code}
                    wItem = New ListViewItem(AnyData)
                    lst_detail.Items.Add(wItem)
                    ' Colours are set on the item just added, wherever a sort places it in the
                    ' list.
                    If gt_msg_status = "A" Then
                        wItem.BackColor = Color.LimeGreen
                    End If
                    If gt_msg_status = "E" Or gt_msg_status = "R" Then
                        wItem.BackColor = Color.Yellow
                    End If

                    ' This check comes after the status checks, so a RED message code overrides
                    ' the green or yellow status colour. Statuses other than A, E and R keep the
                    ' default colour.
                    If UCase(gt_msg_code) = "RED" Then
                        wItem.BackColor = Color.Red
                    End If

                Next
            End If
            Conn.CloseConnection(SqlConn)

        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MessageBox.Show(ex.Message)
        End Try

    End Function
    Private Sub lst_header_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_header_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lst_header_im.ListViewItemSorter = lvwColumnSorter
        ' Clicking the column that is already sorted toggles the direction. Clicking another
        ' column starts ascending.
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
        lst_header_im.Sort()
    End Sub

    Private Sub lst_header_im_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lst_header_im.DoubleClick
        ' Both values are set before the child form is created.
        sProcessing = "23"
        sReferenceNo = lst_header_im.SelectedItems(0).SubItems(2).Text

        ' Only the four screen types open a form here; CANCEL and any other text do nothing on
        ' double-click.
        If cbDoctype_im.Text = "CUSREP" Then
            Dim frmCusrep As New frmCusrep
            Try

                MainMenu.CloseAllChildForm()
                frmCusrep.MdiParent = MainMenu
                frmCusrep.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf cbDoctype_im.Text = "SAOPER" Then
            Dim frm As New frmSOAMAN
            Try
                MainMenu.CloseAllChildForm()
                frm.MdiParent = MainMenu
                frm.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf cbDoctype_im.Text = "MMAN" Then
            Dim frm2 As New frmMMAN
            Try
                MainMenu.CloseAllChildForm()
                frm2.MdiParent = MainMenu
                frm2.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        ElseIf cbDoctype_im.Text = "CLIS" Then
            Dim frm2 As New frmCLIS
            Try
                MainMenu.CloseAllChildForm()
                frm2.MdiParent = MainMenu
                frm2.Show()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            End Try
        End If


    End Sub
 
    ''' <summary>
    ''' Only one of the four header lists is visible at a time. CANCEL or any other text leaves the
    ''' current visibility as it is.
    ''' </summary>
    Private Sub cbDoctype_im_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDoctype_im.SelectedIndexChanged
        If cbDoctype_im.Text = "CUSREP" Then
            lsCUSREP_im.Visible = True
            lsSAOPER_im.Visible = False
            lsMMAN_im.Visible = False
            lsCLIS_im.Visible = False
        ElseIf cbDoctype_im.Text = "SAOPER" Then
            lsCUSREP_im.Visible = False
            lsSAOPER_im.Visible = True
            lsMMAN_im.Visible = False
            lsCLIS_im.Visible = False
        ElseIf cbDoctype_im.Text = "MMAN" Then
            lsCUSREP_im.Visible = False
            lsSAOPER_im.Visible = False
            lsMMAN_im.Visible = True
            lsCLIS_im.Visible = False
        ElseIf cbDoctype_im.Text = "CLIS" Then
            lsCUSREP_im.Visible = False
            lsSAOPER_im.Visible = False
            lsMMAN_im.Visible = False
            lsCLIS_im.Visible = True
        End If

    End Sub
    Private Sub lsMMAN_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsMMAN_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lsMMAN_im.ListViewItemSorter = lvwColumnSorter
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
        lsMMAN_im.Sort()
    End Sub
    Private Sub lsSAOPER_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsSAOPER_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lsSAOPER_im.ListViewItemSorter = lvwColumnSorter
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
        lsSAOPER_im.Sort()
    End Sub
    Private Sub lsCLIS_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsCLIS_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lsCLIS_im.ListViewItemSorter = lvwColumnSorter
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
        lsCLIS_im.Sort()
    End Sub
    Private Sub lsCUSREP_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsCUSREP_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lsCUSREP_im.ListViewItemSorter = lvwColumnSorter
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
        lsCUSREP_im.Sort()
    End Sub
    Private Sub lst_detail_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lst_detail_im.ListViewItemSorter = lvwColumnSorter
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
        lst_detail_im.Sort()
    End Sub
    Private Sub lst_detail_bkk_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail_bkk_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lst_detail_bkk_im.ListViewItemSorter = lvwColumnSorter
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
        lst_detail_bkk_im.Sort()
    End Sub
    Private Sub lst_detail_lcb_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail_lcb_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lst_detail_lcb_im.ListViewItemSorter = lvwColumnSorter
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
        lst_detail_lcb_im.Sort()
    End Sub
    Private Sub lst_detail_md_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail_md_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lst_detail_md_im.ListViewItemSorter = lvwColumnSorter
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
        lst_detail_md_im.Sort()
    End Sub
    Private Sub lst_detail_ops_im_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lst_detail_ops_im.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer 
        ' object. Setting this property immediately sorts the 
        ' ListView using the ListViewItemComparer object.
        lst_detail_ops_im.ListViewItemSorter = lvwColumnSorter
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
        lst_detail_ops_im.Sort()
    End Sub

    Private Sub cbVessel_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel_im.DropDown
        Dim ssql, s As String
        Dim i As Integer

        ssql = ""
        ' With empty text the full vessel list is loaded, ordered by callsign. Otherwise the list
        ' is reloaded and the current vessel is selected again.
        If cbVessel_im.Text = "" Then
            ' Each entry shows the vessel, seven spaces, "| " and then the callsign. The Leave,
            ' LostFocus and DropDown handlers split on "|" and depend on this shape.
            ssql = " Select vessel+'       | '+callsign as Show,callsign  from callsign order by callsign"
            Set_Dropdown(ssql, "tblPort", cbVessel_im, "Show", "callsign")
        Else
            ssql = " Select vessel+'       | '+callsign as Show,callsign  from callsign "
            s = ""
            ' If no item is picked, SelectedValue is Nothing and an empty callsign is used.
            s = SetCursorDDL(ssql, "tbl_Port", " Where callsign = '" & Replace(Convert.ToString(cbVessel_im.SelectedValue), "'", "''") & "'")

            Set_Dropdown(ssql, "tblPort", cbVessel_im, "Show", "callsign")
            ' The search starts after index 1 and returns -1 when there is no match. In that case
            ' the selection is left as the reload set it.
            Dim studInd = cbVessel_im.FindStringExact(s, If(cbVessel_im.Items.Count > 2, 1, -1))
            If studInd > 0 Then
                cbVessel_im.SelectedIndex = studInd
            End If
        End If

    End Sub

    Private Sub cbVessel_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel_im.Leave
        Dim ssql, stmp As String
        Dim Arr_Port() As String
        ssql = ""
        ' For example, "VESSEL       | CALL" splits into "VESSEL       " and " CALL". If the text
        ' has no "|", for example because it was typed instead of picked, nothing happens here:
        ' cbVessel_im_TextChanged has already cleared the call sign. A "|"
        ' inside a vessel name would move part of the name into element 1.
        Arr_Port = Split(cbVessel_im.Text, "|")

        If UBound(Arr_Port) > 0 Then
            ssql = " Select * from callsign where callsign = '" & Replace(Trim(Arr_Port(1)), "'", "''") & "'"
            ' This fills cbVessel, not cbVessel_im.
            Set_Dropdown2(ssql, "vessel", cbVessel, "vessel")
            ' Element 1 is trimmed here, so the callsign loses the leading space that the
            ' display format puts after "|".
            txCallsign_im.Text = Trim(Arr_Port(1))
        End If

    End Sub
    Private Sub cbVessel_im_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel_im.LostFocus
        Dim ssql, stmp As String
        Dim Arr_Port() As String
        ssql = ""
        Arr_Port = Split(cbVessel_im.Text, "|")

        If UBound(Arr_Port) > 0 Then
            ' Trimming removes the space after "|", so the lookup matches the stored callsign.
            ssql = " Select vessel from callsign where callsign = '" & Replace(Trim(Arr_Port(1)), "'", "''") & "'"
            Set_Dropdown2(ssql, "vessel", cbVessel_im, "vessel")
            txCallsign_im.Text = Trim(Arr_Port(1))
        End If

    End Sub
    Private Sub cbVessel_im_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel_im.TextChanged
        ' A changed or cleared name drops the picked call sign; Leave and LostFocus set it again from "name | call sign".
        txCallsign_im.Text = ""
    End Sub

    Private Sub cbIndicator_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIndicator.Leave
        Dim ssql, stmp As String
        Dim Arr_Port() As String
        ssql = ""
        ' Empty text is left alone. Otherwise only the part before the first "|" is kept, so
        ' "CODE|description" becomes "CODE", with no trimming.
        If cbIndicator.Text <> "" Then
            Arr_Port = Split(cbIndicator.Text, "|")
            cbIndicator.Text = Arr_Port(0)
        End If
    End Sub
    ''' <summary>
    ''' This has the same body as the Leave handler. Running it a second time is harmless because
    ''' the first run leaves no "|" to split on.
    ''' </summary>
    Private Sub cbIndicator_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbIndicator.LostFocus
        Dim ssql, stmp As String
        Dim Arr_Port() As String
        ssql = ""
        If cbIndicator.Text <> "" Then
            Arr_Port = Split(cbIndicator.Text, "|")
            cbIndicator.Text = Arr_Port(0)
        End If
    End Sub

End Class
