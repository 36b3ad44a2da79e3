' Builds a fixed-field text export of container-operator rows for the reference shown on the form,
' then feeds that same file into an XML conversion. btExport_Click reads the target path from the
' profile table and deletes any old file. It then writes one header line and one detail line per
' checked list row, setting exportOk only when every row passes validation. btXML_Click sets the
' shared sXML flag to silence the export's success messages, calls the export handler directly,
' and converts and deletes the file only if exportOk came back True. The remaining handlers mirror
' the first checked row into the edit fields, sort the list, check or uncheck all rows, reformat
' numeric input and delete rows.
Imports eman

Partial Public Class frmSOAMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Result flag of the last btExport_Click run. It is reset to False at entry and set True only
    ''' after the last detail line is written, so btXML_Click can tell a completed export from one
    ''' that stopped on validation or an exception.
    ''' </summary>
    Private exportOk As Boolean

    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        exportOk = False
        If lsSAOMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
        Else
            Dim f, fpath, SOA_detail, SOA_header As String
            fpath = ""
            SOA_detail = ""
            SOA_header = ""
            f = ""
            Dim dset As New DataSet
            Dim dtable As New DataTable

            Try
                f = " Select * from profile "
                SqlConn = Conn.OpenConnection("")
                dset = Conn.SelectDataset(f, "Type", SqlConn)
                dtable = dset.Tables("Type")
                ' With several profile rows the last row's path wins; with no rows fpath stays
                ' empty.
                For Each dr In dtable.Rows
                    fpath = dr("mman_xml_file").ToString
                Next
                Conn.CloseConnection(SqlConn)

                ' The old file is deleted before the header fields are validated, so a failed
                ' header check below leaves no export file at all.
                If System.IO.File.Exists(fpath) Then
                    Kill(fpath)
                End If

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

                ' Header width arguments are 13, 17, 17, 6, 17, 6, 35, 17, 8, 5 and 35, 176 in
                ' total. Branch numbers go through FullZero and the other fields through
                ' FullSpace, and the order of these calls fixes the column layout.
                SOA_header = gen.FullSpace(txRefNo.Text, 13) + gen.FullSpace(txRCVNo.Text, 17) + gen.FullSpace(txComTaxNo.Text, 17) + gen.FullZero(txComBranch.Text, 6)
                SOA_header = SOA_header + gen.FullSpace(txShipId.Text, 17) + gen.FullZero(txShipBranch.Text, 6) + gen.FullSpace(txCallsign.Text, 35) + gen.FullSpace(txVoy.Text, 17)
                ' The arrival date is formatted with the invariant culture so the yyyyMMdd digits
                ' use the Gregorian calendar even when the machine's culture uses another
                ' calendar.
                SOA_header = SOA_header + gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8) + gen.FullSpace(txPOD.Text, 5) + gen.FullSpace(txUserId.Text, 35)

                ' Right after the delete above the file normally does not exist, so the header
                ' goes through WriteLog and the later detail lines through AppendLog.
                If System.IO.File.Exists(fpath) Then
                    Wlog.AppendLog(fpath, SOA_header)
                Else
                    Wlog.WriteLog(fpath, SOA_header)
                End If

                ' i is the number of checked rows, counted in a first pass so the second pass can
                ' tell which exported row is the last one.
                Dim i, cnt, M As Integer
                i = 0
                For M = 0 To Me.lsSAOMAN.Items.Count - 1
                    If lsSAOMAN.Items(M).Checked Then
                        i = i + 1
                    End If
                Next

                Dim status As String
                Dim cnt_operator, Operator_branch, gross_unit, gross_weigth_full, gross_weigth_post, no_package, no_package_unit, flag_end, no_of_hbl, no_of_cont As String
                Dim Computed() As String

                cnt = 0
                ' In the second pass, each checked row is validated and written in list order,
                ' while unchecked rows only get their variables reset.
                For M = 0 To Me.lsSAOMAN.Items.Count - 1
                    status = "N"
                    cnt_operator = ""
                    Operator_branch = ""
                    gross_unit = ""
                    no_of_hbl = ""
                    no_of_cont = ""
                    gross_weigth_full = ""
                    gross_weigth_post = ""
                    gross_weigth_post = ""
                    no_package = ""
                    no_package_unit = ""
                    flag_end = ""
                    If lsSAOMAN.Items(M).Checked Then
                        cnt_operator = lsSAOMAN.Items(M).SubItems(4).Text
                        Operator_branch = lsSAOMAN.Items(M).SubItems(5).Text

                        no_of_hbl = gen.FormatNumber(lsSAOMAN.Items(M).SubItems(6).Text, "2") 'ตรวจสอบรูปแบบที่ไฟล์ทำไว้ก่อน
                        no_of_cont = gen.FormatNumber(lsSAOMAN.Items(M).SubItems(7).Text, "2") 'ตรวจสอบรูปแบบที่ไฟล์ทำไว้ก่อน

                        ' Only blank text or exactly "0" is rejected here. Any failure deletes the
                        ' partly written file so no half export remains.
                        If Trim(lsSAOMAN.Items(M).SubItems(8).Text) = "" Or lsSAOMAN.Items(M).SubItems(8).Text = "0" Then
                            MsgBox("Container Operator : " & cnt_operator & " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(fpath)
                            Exit Sub
                        End If
                        'Gross Weigth
                        'ตรวจสอบ Split ก่อน
                        Computed = Split(gen.FormatNumber(lsSAOMAN.Items(M).SubItems(8).Text, "2"), ".") 'ตรวจสอบรูปแบบที่ไฟล์ทำไว้ก่อน
                        ''"0080.000" leading "Zero" หน้า , "decimal 3 เท่านั้น"

                        Dim ln As Integer
                        ' Worked example: if FormatNumber returns "80.5", Split gives {"80","5"}
                        ' and UBound is 1, so the whole part is "80" and "5" goes to FullZero with
                        ' width 3. A result with no dot gives UBound 0 and the fraction becomes
                        ' "000".
                        ln = UBound(Computed)

                        If ln > 0 Then
                            gross_weigth_full = Computed(0)
                            gross_weigth_post = gen.FullZero(Computed(1), 3) 'หลัก .
                        ElseIf ln = 0 Then
                            gross_weigth_full = Computed(0)
                            gross_weigth_post = "000" 'หลัก .
                        End If
                        ''------------------------------------------------------------
                        gross_unit = lsSAOMAN.Items(M).SubItems(9).Text

                        If Trim(lsSAOMAN.Items(M).SubItems(10).Text) = "" Or lsSAOMAN.Items(M).SubItems(10).Text = "0" Then
                            MsgBox("Container Operator : " & cnt_operator & " No of Package ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(fpath)
                            Exit Sub
                        End If
                        no_package = gen.FormatNumber(lsSAOMAN.Items(M).SubItems(10).Text, "2") 'ตรวจสอบรูปแบบที่ไฟล์ทำไว้ก่อน

                        no_package_unit = lsSAOMAN.Items(M).SubItems(11).Text


                        'Operator
                        If cnt_operator = "" Then
                            MsgBox("กรุณาใส่ค่า Container Operator ก่อน Export Data")
                            Kill(fpath)
                            Exit Sub
                        End If

                        If gross_weigth_full = "" Then
                            MsgBox(" Container Operator : " & cnt_operator & " กรุณาใส่ค่า Gross Weight ก่อน Export Data ")
                            Kill(fpath)
                            Exit Sub
                        End If

                        If gross_unit = "" Then
                            MsgBox(" Container Operator : " & cnt_operator & " กรุณาใส่ค่า Gross Unit ก่อน Export Data ")
                            Kill(fpath)
                            Exit Sub
                        End If

                        If no_package = "" Then
                            MsgBox(" Container Operator : " & cnt_operator & " กรุณาใส่ค่า No of Package ก่อน Export Data ")
                            Kill(fpath)
                            Exit Sub
                        End If

                        If no_package_unit = "" Then
                            MsgBox(" Container Operator : " & cnt_operator & " กรุณาใส่ค่า Package Unit ก่อน Export Data ")
                            Kill(fpath)
                            Exit Sub
                        End If

                        If no_of_hbl = "" Then
                            MsgBox(" Container Operator : " & cnt_operator & " กรุณาใส่ค่า No of HBL ก่อน Export Data ")
                            Kill(fpath)
                            Exit Sub
                        End If

                        If no_of_cont = "" Then
                            MsgBox(" Container Operator : " & cnt_operator & " กรุณาใส่ค่า No of Container ก่อน Export Data ")
                            Kill(fpath)
                            Exit Sub
                        End If


                        ' cnt counts rows that passed validation, and since any failure exits the
                        ' method, the row whose count reaches i is the last checked row. Example:
                        ' with 3 checked rows, rows 1 and 2 get status N and row 3 gets Y.
                        cnt = cnt + 1

                        If i = cnt Then
                            status = "Y"
                        End If
                        ' Detail width arguments are 17, 6, 5, 6, 8, 3, 3, 8, 2 and 1, 59 in
                        ' total. The gross weight whole part and the package count use
                        ' FullSpaceFront, the rest use FullSpace or FullZero, and the trailing
                        ' one-character status marks the final detail line.
                        SOA_detail = gen.FullSpace(cnt_operator, 17) + gen.FullZero(Operator_branch, 6) + gen.FullSpace(no_of_hbl, 5) + gen.FullSpace(no_of_cont, 6)
                        SOA_detail = SOA_detail + gen.FullSpaceFront(gross_weigth_full, 8) + gen.FullZero(gross_weigth_post, 3) + gen.FullSpace(gross_unit, 3) + gen.FullSpaceFront(no_package, 8)
                        SOA_detail = SOA_detail + gen.FullSpace(Trim(no_package_unit), 2) + gen.FullSpace(status, 1)

                        If System.IO.File.Exists(fpath) Then
                            Wlog.AppendLog(fpath, SOA_detail)
                        Else
                            Wlog.WriteLog(fpath, SOA_detail)
                        End If
                    End If
                Next

                ' When called from btXML_Click, sXML is True and both messages are skipped,
                ' leaving the XML handler to report its own result.
                If sXML = False Then
                    MsgBox("Export File Complete : " & cnt.ToString & " Container Operator(s)")
                    MsgBox("Export File To : " & fpath & " Already")
                End If
                ' Reached only when no validation exit and no exception occurred.
                exportOk = True

            Catch ex As Exception
                ' An exception leaves exportOk False, and whatever part of the file was already
                ' written stays on disk.
                MsgBox(ex.ToString)
            End Try
        End If
    End Sub

    Private Sub btCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCancel.Click
        Me.Close()
    End Sub

    Private Sub lsSAOMAN_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsSAOMAN.ColumnClick
        ' Set the ListViewItemSorter property to a new ListViewItemComparer
        ' object. Setting this property immediately sorts the
        ' ListView using the ListViewItemComparer object.
        Me.lsSAOMAN.ListViewItemSorter = lvwColumnSorter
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
        lsSAOMAN.Sort()


    End Sub

    ''' <summary>
    ''' Runs on every check change, including each row toggled by Button10_Click and Button9_Click.
    ''' The fields always come from CheckedItems(0), the first checked row in list order, not the
    ''' row just clicked. When no row remains checked, the fields keep their last values.
    ''' </summary>
    Private Sub lsSAOMAN_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lsSAOMAN.ItemChecked
        If lsSAOMAN.CheckedItems.Count > 0 Then
            With lsSAOMAN
                Dim dset_res As New DataSet
                Dim dtable_res As New DataTable

                Dim ostr As String
                ostr = ""

                'combo(ใช้คุุ้นค่าเป็น control ตัวแรกวนลูป)
                ' Load Dropdown Transporter Code , Shipagent
                ostr = "select tax_id from shipagent where tax_id = '" & Replace(.CheckedItems.Item(0).SubItems(4).Text, "'", "''") & "'"
                Set_Dropdown(ostr, "tax_id", cbOperator, "tax_id", "tax_id")

                'text
                txOpBranch.Text = .CheckedItems.Item(0).SubItems(5).Text 'Operator Branch
                txOpname.Text = .CheckedItems.Item(0).SubItems(3).Text 'Operator Name
                txNOHbl.Text = .CheckedItems.Item(0).SubItems(6).Text 'no of hbl
                txNOCont.Text = .CheckedItems.Item(0).SubItems(7).Text 'no of cont

                txGross.Text = .CheckedItems.Item(0).SubItems(8).Text 'Gross Weigth
                cbGUnit.Text = .CheckedItems.Item(0).SubItems(9).Text 'Gross Weigth Unit
                txPackage.Text = .CheckedItems.Item(0).SubItems(10).Text 'No of Package
                cbPUnit.Text = .CheckedItems.Item(0).SubItems(11).Text 'Package Unit
                ' Subitem indexes must match the list's column order; note that 13 feeds txStatus
                ' while 12 feeds txAgent.
                txStatus.Text = .CheckedItems.Item(0).SubItems(13).Text 'ติดป้าย Y/N
                txAgent.Text = .CheckedItems.Item(0).SubItems(12).Text 'Agent
                txStatus_bkk.Text = .CheckedItems.Item(0).SubItems(14).Text 'Flag Status BKK
                txStatus_lcb.Text = .CheckedItems.Item(0).SubItems(15).Text 'Flag Status LCB
                txStatus_md.Text = .CheckedItems.Item(0).SubItems(16).Text 'Flag Status MD

                ' indexUpdate keeps the list index of the row whose values are now in the fields.
                indexUpdate = .CheckedItems.Item(0).Index

                ' Ordering by created_date descending with top 1 returns at most the newest CTL
                ' response for this reference and operator.
                ostr = " Select top 1 msg_desc from response_msg Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and doc_type = 'CTL' and DepartID = 'TCD' and doc_no = '" & Replace(.CheckedItems.Item(0).SubItems(4).Text, "'", "''") & "' order by created_date desc"

                dset_res = Conn.SelectDataset(ostr, "response_msg", SqlConn)
                dtable_res = dset_res.Tables("response_msg")
                Conn.CloseConnection(SqlConn)
                ' Cleared first so a row with no stored response shows an empty box instead of the
                ' previous row's message.
                txResponse.Text = ""
                For Each dr_res In dtable_res.Rows
                    txResponse.Text = dr_res("msg_desc").ToString
                Next
            End With

        End If
    End Sub

    ''' <summary>
    ''' Checks every row, and each row whose state changes raises lsSAOMAN_ItemChecked. As a result
    ''' the fields reload and the response query runs once per such row.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        Dim i As Integer
        For i = 0 To Me.lsSAOMAN.Items.Count - 1
            lsSAOMAN.Items(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every row; once no checked item remains, the ItemChecked handler skips its reload
    ''' and the fields keep their values.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        Dim i As Integer
        For i = 0 To Me.lsSAOMAN.Items.Count - 1
            lsSAOMAN.Items(i).Checked = False
        Next
    End Sub

    ''' <summary>
    ''' Reformats the gross weight with FormatNumber mode "1" on leaving the box. If FormatNumber
    ''' throws, a numbers-only message is shown and SelectAgain is called with the box.
    ''' </summary>
    Private Sub txGross_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txGross.Leave
        If txGross.Text <> "" Then
            Try
                txGross.Text = gen.FormatNumber(txGross.Text, "1")

            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txGross)
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes one mman_bl_edi row keyed by the form's reference number and the operator tax ID in
    ''' subitem 4. A selected row takes priority over checked rows, and only the first selected or
    ''' first checked row is removed.
    ''' </summary>
    Private Sub btDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDel.Click
        Dim str, doc_no, tmp As String

        If MessageBox.Show("Do you want to Delete Record ? [y/n]", "Warning!!!", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
            If Me.lsSAOMAN.SelectedItems.Count > 0 Then
                SqlConn = Conn.OpenConnection("")
                doc_no = txRefNo.Text
                str = "Delete From mman_bl_edi where reference_no = '" & Replace(doc_no, "'", "''") & "' and container_opt_tax_id = '" & Replace(Me.lsSAOMAN.SelectedItems(0).SubItems(4).Text, "'", "''") & "'"
                Conn.Update_Insert_Delete_Data(str, SqlConn)
                Conn.CloseConnection(SqlConn)
                ' After the delete the edit fields are emptied and the list is reloaded from the
                ' database for the same reference.
                EmptyField()
                Set_DataGrid(txRefNo.Text)
            ElseIf Me.lsSAOMAN.CheckedItems.Count > 0 Then
                SqlConn = Conn.OpenConnection("")
                tmp = txRefNo.Text
                str = "Delete From mman_bl_edi where reference_no = '" & Replace(tmp, "'", "''") & "' and container_opt_tax_id = '" & Replace(Me.lsSAOMAN.CheckedItems(0).SubItems(4).Text, "'", "''") & "'"
                Conn.Update_Insert_Delete_Data(str, SqlConn)
                Conn.CloseConnection(SqlConn)
                EmptyField()
                Set_DataGrid(txRefNo.Text)
            Else
                MsgBox("กรุณาเลือก Record  ที่ต้องการลบ")
            End If

            ' The reload also runs when nothing was chosen, so after a confirmed Yes the list
            ' reflects the database.
            Set_DataGrid(txRefNo.Text)
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as txGross_Leave but with FormatNumber mode "3" for the package count.
    ''' </summary>
    Private Sub txPackage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPackage.Leave
        If txPackage.Text <> "" Then
            Try
                txPackage.Text = gen.FormatNumber(txPackage.Text, "3")

            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txPackage)
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub frmSOAMAN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        ' sReferenceNo is a one-shot value set before the form opens. It is cleared after use so a
        ' later opening without a new reference starts empty.
        If sReferenceNo <> "" Then
            SetDataToUI(sReferenceNo)
            Set_DataGrid(sReferenceNo)
        End If
        sReferenceNo = ""
    End Sub

    Private Sub btXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btXML.Click
        If txRefNo.Text = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ Export XML File ")
        ElseIf lsSAOMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
        Else
            ' sXML must be set before the direct call so btExport_Click suppresses its success
            ' messages; it is reset again on every path that follows.
            sXML = True
            Call btExport_Click(sender, e)
            ' exportOk is False after a validation exit or a caught exception in the export, so no
            ' conversion is attempted on a deleted or partial file.
            If Not exportOk Then
                sXML = False
                Exit Sub
            End If

            Dim dset_XML As New DataSet
            Dim dtable_XML As New DataTable

            Dim path, pathXML, sStrQry As String
            Dim BuType As String
            Dim RefNo As String
            Dim doc_no As String
            Dim XML_conv As XML_Converter

            BuType = ""
            RefNo = ""
            doc_no = ""
            path = ""
            pathXML = ""

            Try
                SqlConn = Conn.OpenConnection("")

                sStrQry = "select * from Profile "
                dset_XML = Conn.SelectDataset(sStrQry, "Profile", SqlConn)
                dtable_XML = dset_XML.Tables("Profile")

                ' in_path is read from the same mman_xml_file column the export wrote to. An empty
                ' pathXMLFile falls back to sPathXML, and with several profile rows the last row
                ' wins.
                For Each dr_XML As DataRow In dtable_XML.Rows
                    in_path = dr_XML("mman_xml_file").ToString
                    If dr_XML("pathXMLFile").ToString <> "" Then
                        pathXML = dr_XML("pathXMLFile").ToString
                    Else
                        pathXML = sPathXML
                    End If
                Next
                Conn.CloseConnection(SqlConn)

                'Convert To XML
                XML_conv = New XML_Converter()
                ' Converts with the "SAOPER" type, and BuType, RefNo, doc_no and path are all
                ' passed as empty strings.
                XML_conv.GenFlateToXML("SAOPER", in_path, pathXML, BuType, RefNo, doc_no, path, "", "")

                ' The flat file is removed only after the conversion returns. If the conversion
                ' throws, the file stays and the exception message is shown.
                Kill(in_path)
                MsgBox("Export XML File To : " & pathXML & " Already")

            Catch ex As Exception
                MsgBox(ex.ToString)
            End Try
            ' Reached after success and after a caught exception, so the flag does not stay True
            ' into a later plain export.
            sXML = False
        End If
    End Sub
End Class
