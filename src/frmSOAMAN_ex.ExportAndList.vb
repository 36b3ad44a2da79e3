' Builds a fixed-width export file of one header record and one detail record per checked
' container operator, and backs the list handlers that load, bulk-check, sort and delete those
' operators. btExport_Click reads the output path from the profile table, checks the header text
' boxes, writes the header and then the detail records, and deletes the file as soon as any
' checked row fails a check. btXML_Click sets the shared sXML flag so that btExport_Click stays
' silent. It then runs btExport_Click and, only when exportOk comes back True, hands the flat file
' to XML_Converter and deletes it. Checking a row fills the edit boxes from the first checked item
' and stores its list index in indexUpdate.
Imports System.Xml
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports eman

Partial Public Class frmSOAMAN_ex
    Inherits System.Windows.Forms.Form

    ' Define a new instance of the ListViewColumnSorter class.

    Private exportOk As Boolean

    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        exportOk = False
        If lsSAOMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        Dim strSQL As String = ""
        Dim sinputfile As String = ""
        Dim strContent_h As String = ""
        Dim strContent_d As String = ""

        Dim ds As New DataSet
        Dim dt As New DataTable
        Try
            'Check File Input 
            strSQL = " Select * from profile "
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(strSQL, "Type", SqlConn)
            dt = ds.Tables("Type")
            ' When the profile table has several rows, the last row's mman_xml_file wins. With no
            ' rows the path stays empty.
            For Each dr As Object In dt.Rows
                sinputfile = dr("mman_xml_file").ToString
            Next
            Conn.CloseConnection(SqlConn)

            ' Any earlier file is removed first, so the header written below always starts a new
            ' file rather than adding to an old export.
            If File.Exists(sinputfile) Then
                Kill(sinputfile)
            End If

            ' These exits come before anything is written and after the old file is gone, so there
            ' is no partial file to delete here. exportOk stays False.
            If Trim(txComTaxNo.Text) = "" Then
                MsgBox(" Company Tax No. ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txShipId.Text) = "" Then
                MsgBox(" Shipagent Tax ID. ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txRCVNo.Text) = "" Then
                MsgBox(" Receive Control No. ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txUserId.Text) = "" Then
                MsgBox(" XML User ID ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            ' Header fields are written in a fixed order with fixed widths: reference 13, receive
            ' control 17, company tax 17 plus branch 6 (zero-filled), shipagent 17 plus branch 6,
            ' call sign 35, voyage 17, arrival date 8, port 5 and user ID 35.
            strContent_h = gen.FullSpace(txRefNo.Text, 13)
            strContent_h = strContent_h & gen.FullSpace(txRCVNo.Text, 17)
            strContent_h = strContent_h & gen.FullSpace(txComTaxNo.Text, 17) & gen.FullZero(txComBranch.Text, 6)

            strContent_h = strContent_h & gen.FullSpace(txShipId.Text, 17) & gen.FullZero(txShipBranch.Text, 6)
            strContent_h = strContent_h & gen.FullSpace(txCallsign.Text, 35) & gen.FullSpace(txVoy.Text, 17)
            ' The arrival date is written as yyyyMMdd with the invariant culture, so a Thai
            ' Buddhist calendar setting cannot change the year.
            strContent_h = strContent_h & gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8) & gen.FullSpace(txPOD.Text, 5)
            strContent_h = strContent_h & gen.FullSpace(txUserId.Text, 35)

            If File.Exists(sinputfile) Then
                Wlog.AppendLog(sinputfile, strContent_h)
            Else
                Wlog.WriteLog(sinputfile, strContent_h)
            End If

            Dim v_checked As Integer = 0

            ' This count equals the number of checked items. The loop below compares it with its
            ' running count to find the last record it writes.
            For i As Integer = 0 To lsSAOMAN.Items.Count - 1
                If lsSAOMAN.Items(i).Checked = True Then
                    v_checked = v_checked + 1
                End If
            Next

            Dim v_row As Integer = 0
            For intRow As Integer = 0 To lsSAOMAN.Items.Count - 1
                Dim start_rcd As String = "N"
                Dim Operator_tax As String = ""
                Dim Operator_branch As String = ""
                Dim No_of_Hbl As String = ""
                Dim No_of_Con As String = ""
                Dim Gross_t As String = ""
                Dim Gross_d As String = ""
                Dim Gross_u As String = ""
                Dim No_Pack As String = ""
                Dim un_Pack As String = ""
                Dim stat_Code As String = ""
                Dim strMsg As String = ""

                If lsSAOMAN.Items(intRow).Checked = True Then
                    Operator_tax = lsSAOMAN.Items(intRow).SubItems(4).Text
                    Operator_branch = lsSAOMAN.Items(intRow).SubItems(5).Text
                    No_of_Hbl = gen.FormatNumber(lsSAOMAN.Items(intRow).SubItems(6).Text, "2")
                    No_of_Con = gen.FormatNumber(lsSAOMAN.Items(intRow).SubItems(7).Text, "2")


                    ' This test runs on the raw cell text before any formatting. Only an empty
                    ' cell or the exact text "0" is rejected, so a cell holding "0.00" gets past
                    ' it.
                    If Trim(lsSAOMAN.Items(intRow).SubItems(8).Text) = "" OrElse (lsSAOMAN.Items(intRow).SubItems(8).Text) = "0" Then
                        MsgBox("Container Operator : " & Operator_tax & " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                        ' Every failure in this loop deletes the file, because the header and
                        ' earlier detail records are already on disk. That way an aborted export
                        ' never leaves a partial file for btXML_Click to convert.
                        Kill(sinputfile)
                        Exit Sub
                    End If

                    Dim saplit_gross() As String
                    ' The weight is split at the decimal point into a whole part and a fraction
                    ' part. For example, a formatted "1250.50" gives Gross_t "1250" and Gross_d
                    ' "50", which FullZero then widens to 3 characters.
                    saplit_gross = Split(gen.FormatNumber(lsSAOMAN.Items(intRow).SubItems(8).Text, "2"), ".")

                    Dim upper As Integer

                    upper = UBound(saplit_gross)

                    ' When the formatted value has no decimal point, upper is 0 and neither branch
                    ' runs. Gross_t then stays empty and the Gross_t check below stops the export.
                    If upper > 0 Then
                        Gross_t = saplit_gross(0)
                        Gross_d = gen.FullZero(saplit_gross(1), 3)
                    ElseIf upper = 1 Then
                        Gross_t = saplit_gross(0)
                        Gross_d = "000"
                    End If

                    Gross_u = lsSAOMAN.Items(intRow).SubItems(9).Text


                    If Trim(lsSAOMAN.Items(intRow).SubItems(10).Text) = "" OrElse (lsSAOMAN.Items(intRow).SubItems(10).Text) = "0" Then
                        MsgBox("Container Operator : " & Operator_tax & " No of Package ไม่บันทึกค่า กรุณาแก้ไข")
                        Kill(sinputfile)
                        Exit Sub
                    End If

                    No_Pack = gen.FormatNumber(lsSAOMAN.Items(intRow).SubItems(10).Text, "2")
                    un_Pack = lsSAOMAN.Items(intRow).SubItems(11).Text

                    ' Operator_tax is read from the list without trimming, so only a cell that is
                    ' truly empty fails this check.
                    If Operator_tax = "" Then
                        MsgBox("กรุณาใส่ค่า Container Operator ก่อน Export Data")
                        Kill(sinputfile)
                        Exit Sub
                    End If

                    If Gross_t = "" Then
                        MsgBox(" Container Operator : " & Operator_tax & " กรุณาใส่ค่า Gross Weight ก่อน Export Data ")
                        Kill(sinputfile)
                        Exit Sub

                    End If

                    If Gross_u = "" Then
                        MsgBox(" Container Operator : " & Operator_tax & " กรุณาใส่ค่า Gross Unit ก่อน Export Data ")
                        Kill(sinputfile)
                        Exit Sub
                    End If

                    If No_Pack = "" Then
                        MsgBox(" Container Operator : " & Operator_tax & " กรุณาใส่ค่า No of Package ก่อน Export Data ")
                        Kill(sinputfile)
                        Exit Sub
                    End If

                    If un_Pack = "" Then
                        MsgBox(" Container Operator : " & Operator_tax & " กรุณาใส่ค่า Package Unit ก่อน Export Data ")
                        Kill(sinputfile)
                        Exit Sub
                    End If

                    If No_of_Hbl = "" Then
                        MsgBox(" Container Operator : " & Operator_tax & " กรุณาใส่ค่า No of HBL ก่อน Export Data ")
                        Kill(sinputfile)
                        Exit Sub
                    End If

                    If No_of_Con = "" Then
                        MsgBox(" Container Operator : " & Operator_tax & " กรุณาใส่ค่า No of Container ก่อน Export Data ")
                        Kill(sinputfile)
                        Exit Sub
                    End If

                    v_row = v_row + 1

                    ' Only the last checked row gets "Y" in the final one-character field; every
                    ' other row gets "N". For example, with 3 checked rows the third record ends
                    ' in Y and the first two end in N.
                    If v_checked = v_row Then
                        start_rcd = "Y"
                    End If

                    ' Detail widths, in order: operator tax 17, branch 6 (zero-filled), HBL count
                    ' 5, container count 6, weight whole part 8 (FullSpaceFront), weight fraction
                    ' 3, weight unit 3, package count 8 (FullSpaceFront), package unit 2 and the
                    ' last-record flag 1.
                    strContent_d = gen.FullSpace(Operator_tax, 17) & gen.FullZero(Operator_branch, 6) & gen.FullSpace(No_of_Hbl, 5) & gen.FullSpace(No_of_Con, 6)
                    strContent_d = strContent_d & gen.FullSpaceFront(Gross_t, 8) & gen.FullZero(Gross_d, 3)
                    strContent_d = strContent_d & gen.FullSpace(Gross_u, 3) & gen.FullSpaceFront(No_Pack, 8)
                    strContent_d = strContent_d & gen.FullSpace(Trim(un_Pack), 2) & gen.FullSpace(start_rcd, 1)
                    If File.Exists(sinputfile) Then
                        Wlog.AppendLog(sinputfile, strContent_d)
                    Else
                        Wlog.WriteLog(sinputfile, strContent_d)
                    End If
                End If
            Next

            ' When btXML_Click makes the call, sXML is True and these messages are skipped, so the
            ' user sees only the XML message.
            If sXML = False Then
                MsgBox("Export File Complete : " & v_row.ToString & " Container Operator(s)")
                MsgBox("Export File To : " & sinputfile & " Already")

            End If
            exportOk = True

        Catch ex As Exception
            ' On an exception, exportOk stays False and any partly written file is left on disk.
            MsgBox(ex.ToString)
        End Try

    End Sub


    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub lsSAOMAN_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsSAOMAN.ColumnClick
        ' Associate the column sorter with the ListView.
        Me.lsSAOMAN.ListViewItemSorter = lvwColumnSorter
        ' Determine whether the column is the same as the last column clicked.
        If e.Column = lvwColumnSorter.SortColumn Then
            ' Reverse the current sort direction for this column.
            If lvwColumnSorter.Order = Windows.Forms.SortOrder.Ascending Then
                lvwColumnSorter.Order = Windows.Forms.SortOrder.Descending
            Else
                lvwColumnSorter.Order = Windows.Forms.SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending.
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = Windows.Forms.SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        Me.lsSAOMAN.Sort()
    End Sub

    Private Sub lsSAOMAN_Invalidated(ByVal sender As Object, ByVal e As System.Windows.Forms.InvalidateEventArgs) Handles lsSAOMAN.Invalidated

    End Sub

    ''' <summary>
    ''' This event runs for every check or uncheck, including each one made by Button10 and Button9.
    ''' It always shows the first checked item, not necessarily the item whose check just changed.
    ''' </summary>
    Private Sub lsSAOMAN_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsSAOMAN.ItemChecked
        If lsSAOMAN.CheckedItems.Count > 0 Then
            Dim ds As New DataSet
            With lsSAOMAN
                Dim strSql As String = ""
                ' The operator tax ID is in sub-item 4. Single quotes are doubled so the value
                ' stays inside the SQL string literal.
                strSql = "select tax_id from shipagent where tax_id = '" & Replace(.CheckedItems.Item(0).SubItems(4).Text, "'", "''") & "'"
                Set_Dropdown(strSql, "tax_id", cbOperator, "tax_id", "tax_id")
                txOpBranch.Text = .CheckedItems.Item(0).SubItems(5).Text
                txOpname.Text = .CheckedItems.Item(0).SubItems(3).Text

                txNOHbl.Text = .CheckedItems.Item(0).SubItems(6).Text
                txNOCont.Text = .CheckedItems.Item(0).SubItems(7).Text
                txGross.Text = .CheckedItems.Item(0).SubItems(8).Text
                cbGUnit.Text = .CheckedItems.Item(0).SubItems(9).Text
                txPackage.Text = .CheckedItems.Item(0).SubItems(10).Text
                cbPUnit.Text = .CheckedItems.Item(0).SubItems(11).Text
                txStatus.Text = .CheckedItems.Item(0).SubItems(13).Text
                txAgent.Text = .CheckedItems.Item(0).SubItems(12).Text
                txStatus_bkk.Text = .CheckedItems.Item(0).SubItems(14).Text
                txStatus_lcb.Text = .CheckedItems.Item(0).SubItems(15).Text
                txStatus_md.Text = .CheckedItems.Item(0).SubItems(16).Text

                ' indexUpdate keeps the list position of the item now shown in the edit boxes, for
                ' code outside these handlers.
                indexUpdate = .CheckedItems.Item(0).Index

                Dim ds_res As New DataSet
                Dim dt_res As New DataTable
                Dim cmd_res As String
                ' The query sorts by created_date descending and takes the top row, so only the
                ' newest CTL response for this reference and operator is returned.
                cmd_res = " Select top 1 msg_desc from response_msg " & _
                                            "Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and doc_type = 'CTL' " & _
                                            "and DepartID = 'TCD' and doc_no = '" & Replace(.CheckedItems.Item(0).SubItems(4).Text, "'", "''") & "' order by created_date desc"
                ds_res = Conn.SelectDataset(cmd_res, "response_msg", SqlConn)
                dt_res = ds_res.Tables("response_msg")
                Conn.CloseConnection(SqlConn)

                ' The box is cleared first, so it stays empty when no response row exists rather
                ' than keeping the previous operator's message.
                txResponse.Text = ""
                For Each dr_res As Object In dt_res.Rows
                    txResponse.Text = dr_res("msg_desc").ToString
                Next
            End With
        End If
    End Sub

    ''' <summary>
    ''' Checks every row. Each change raises ItemChecked, which reloads the edit boxes and runs its
    ''' queries again.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        For i As Integer = 0 To lsSAOMAN.Items.Count - 1
            lsSAOMAN.Items(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every row. Once nothing is checked, ItemChecked leaves the edit boxes as they are.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        For i As Integer = 0 To lsSAOMAN.Items.Count - 1
            lsSAOMAN.Items(i).Checked = False
        Next
    End Sub

    Private Sub txGross_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txGross.Leave
        ' An empty box is allowed here; the export checks catch missing values later.
        If txGross.Text = "" Then
            Exit Sub
        Else
            Try
                ' gen.FormatNumber is called with "1" here, but with "3" for the package count and
                ' "2" in the export.
                txGross.Text = gen.FormatNumber(txGross.Text, "1")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txGross)
                Exit Sub
            End Try
        End If
    End Sub


    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click

        If MessageBox.Show("Do you want to Delete Record ? [y/n]", "Warning!!!", MessageBoxButtons.YesNo) = DialogResult.Yes Then
            ' A highlighted item takes priority over checked items. In either branch only one
            ' operator's rows are deleted: the highlighted item, or else the first checked item.
            If lsSAOMAN.SelectedItems.Count > 0 Then
                SqlConn = Conn.OpenConnection("")
                Dim Ref As String = txRefNo.Text
                Dim Sql As String = "Delete From mman_bl_edi where " & _
                                    "reference_no = '" & Replace(Ref, "'", "''") & "' and " & _
                                    "container_opt_tax_id = '" & Replace(lsSAOMAN.SelectedItems(0).SubItems(4).Text, "'", "''") & "'"
                ' Every mman_bl_edi row with this reference number and operator tax ID is deleted.
                Conn.Update_Insert_Delete_Data(Sql, SqlConn)
                Conn.CloseConnection(SqlConn)
                EmptyField()
                Set_DataGrid(txRefNo.Text)
            ElseIf lsSAOMAN.CheckedItems.Count > 0 Then

                SqlConn = Conn.OpenConnection("")
                Dim Ref As String = txRefNo.Text
                Dim Sql As String = "Delete From mman_bl_edi where " & _
                                    "reference_no = '" & Replace(Ref, "'", "''") & "' and " & _
                                    "container_opt_tax_id = '" & Replace(lsSAOMAN.CheckedItems(0).SubItems(4).Text, "'", "''") & "'"
                Conn.Update_Insert_Delete_Data(Sql, SqlConn)
                Conn.CloseConnection(SqlConn)
                EmptyField()
                Set_DataGrid(txRefNo.Text)
            Else
                MsgBox("กรุณาเลือก Record  ที่ต้องการลบ")
            End If

            ' The grid is reloaded once more, after the branch, whichever branch ran.
            Set_DataGrid(txRefNo.Text)
        End If

    End Sub

    Private Sub txPackage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPackage.Leave

        If txPackage.Text = "" Then
            Exit Sub
        Else
            Try
                ' gen.FormatNumber is called with "3" for the package count. Text it cannot
                ' convert raises an exception, and the box is then handed to SelectAgain.
                txPackage.Text = gen.FormatNumber(txPackage.Text, "3")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txPackage)
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub frmSOAMAN_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        ' sReferenceNo is set before the form opens. It is cleared right after use, so a later
        ' opening does not reload the same reference.
        If sReferenceNo <> "" Then
            Call SetDataToUI(sReferenceNo)
            Call Set_DataGrid(sReferenceNo)
        End If
        sReferenceNo = ""
    End Sub

    Private Sub btXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btXML.Click
        If txRefNo.Text = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ Export XML File ")
            Exit Sub
        End If

        If lsSAOMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        ' btExport_Click writes the flat file that the converter reads. It also deletes that file
        ' on a validation failure, and in that case no conversion is run.
        sXML = True
        btExport_Click(sender, e)
        If Not exportOk Then
            sXML = False
            Exit Sub
        End If
        ' This code runs only after btExport_Click has written a complete flat file.
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim strSql As String
        Dim OutPath As String = ""
        Dim SFileType As String = ""
        Dim REF_NO As String = ""
        Dim FPathName As String = ""
        Dim newXML As eman.XML_Converter

        Try
            SqlConn = Conn.OpenConnection("")

            strSql = "select * from Profile "
            ds = Conn.SelectDataset(strSql, "Profile", SqlConn)
            dt = ds.Tables("Profile")

            ' in_path gets the same profile column that btExport_Click used for the flat file.
            ' When pathXMLFile is empty, the output folder falls back to sPathXML. With several
            ' rows, the last row wins.
            For Each row As DataRow In dt.Rows
                in_path = row("mman_xml_file").ToString
                If row("pathXMLFile").ToString <> "" Then
                    OutPath = row("pathXMLFile").ToString
                Else
                    OutPath = sPathXML
                End If
            Next
            Conn.CloseConnection(SqlConn)
            newXML = New XML_Converter
            ' The SAOPER converter reads the flat file at in_path and writes to OutPath. The file
            ' is deleted afterwards, so a later export starts without it.
            newXML.GenFlateToXML("SAOPER", in_path, OutPath, SFileType, REF_NO, FPathName, "", "", "")
            Kill(in_path)
            MsgBox("Export XML File To : " & OutPath & " Already")

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        ' The flag is reset after both success and a caught exception, so a later stand-alone
        ' export shows its messages again.
        sXML = False
    End Sub
End Class
