' Handles the search, printing, detail loading, XML export and column sorting of a container list
' held in lsCLIS. The print buttons put the reference into the shared sReferenceNo and a case code
' into sCaseCLIS before showing Frm_ReportCLIS. btSearch_Click and goContno select a matching row,
' then call getDataBlno, which fills the detail controls from baplie_bl_edi and lsSubDet from
' baplie_rack_det for the current reference and container. btXML_Click sets sXML, runs
' btExport_Click, reads paths from Profile and converts the file with eman.XML_Converter. The sort
' state lives in lvwColumnSorter and changes with each column click.
Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

    ' Column Sort

    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        ' A blank or whitespace-only reference stops here, before the shared values are changed,
        ' so they keep what they held before.
        If Trim(txRefNo.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์ Container List !!!")
            Exit Sub
        End If
        sReferenceNo = txRefNo.Text
        ' Case "1" is the only thing that sets this button apart from btInward_Click, which passes
        ' "2" with the same reference and form.
        sCaseCLIS = "1"
        Frm_ReportCLIS.Show()
    End Sub

    Private Sub btInward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btInward.Click
        If Trim(txRefNo.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์ Container List !!!")
            Exit Sub
        End If
        sReferenceNo = txRefNo.Text
        ' Case "2" is the only thing that sets this button apart from btPrint_Click.
        sCaseCLIS = "2"
        Frm_ReportCLIS.Show()
    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        ' Search   Last Index of List
        Dim iIndexS As Integer = 0
        ' The search starts one row after the current selection, so pressing Search again moves on
        ' to the next match. FindItemWithText returns Nothing when nothing matches, and reading
        ' .Index then throws. It also throws when the start index equals Items.Count. Both errors
        ' land in the Catch, which retries from row 0, so the search wraps round. Example: with 10
        ' rows and row 9 selected, iIndexS is 10, the call throws, and the retry scans from 0.
        Dim iIndex, iIndex_n As Integer
        If lsCLIS.SelectedItems.Count > 0 Then
            iIndexS = lsCLIS.SelectedItems.Item(0).Index + 1
        Else
            iIndexS = 0
        End If
        Try
            iIndex = lsCLIS.FindItemWithText(Trim(txSContainer.Text), True, iIndexS).Index
            If iIndex >= 0 Then
                ' This clears the row of the container now shown, so the old highlight does not
                ' stay beside the new one.
                If Trim(txContainerNo.Text) <> "" Then
                    iIndex_n = lsCLIS.FindItemWithText(Trim(txContainerNo.Text)).Index
                    lsCLIS.Items.Item(iIndex_n).Selected = False
                End If
                ' Focus is given before selecting, so the highlight is drawn in the active colour.
                lsCLIS.Refresh()
                lsCLIS.Focus()
                lsCLIS.Items.Item(iIndex).Selected = True
                lsCLIS.EnsureVisible(iIndex)
                getDataBlno(txContainerNo.Text)
            End If
        Catch ex As Exception
            ' When iIndexS is 0, no row was selected. Otherwise row iIndexS - 1 is the one
            ' selected before the search, and it is cleared before the wrap-around search.
            If iIndexS = 0 Then
            Else
                lsCLIS.Items.Item(iIndexS - 1).Selected = False
            End If
            Try
                ' This is the wrap-around pass from row 0. It ends in the "not found" message only
                ' if this pass also fails.
                iIndex = lsCLIS.FindItemWithText(Trim(txSContainer.Text), True, 0).Index
                If iIndex >= 0 Then
                    If Trim(txContainerNo.Text) <> "" Then
                        Dim iIndex_n_ As Integer
                        iIndex_n_ = lsCLIS.FindItemWithText(Trim(txContainerNo.Text)).Index
                        lsCLIS.Items.Item(iIndex_n_).Selected = False
                    End If
                    lsCLIS.Refresh()
                    lsCLIS.Focus()
                    lsCLIS.Items.Item(iIndex).Selected = True
                    lsCLIS.EnsureVisible(iIndex)
                    getDataBlno(txContainerNo.Text)
                End If
            Catch ex1 As Exception
                MsgBox("ไม่พบข้อมูลที่ค้นหา")
            End Try
        End Try
    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a single-quoted SQL literal. For
    ''' example, O'BRIEN becomes O''BRIEN.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Nothing happens unless a list row is selected, because the status fields are copied from
    ''' SelectedItems(0). The detail query and the rack query both filter on txRefNo and the given
    ''' container number.
    ''' </summary>
    Private Sub getDataBlno(ByVal Cont As String)
        Dim sql As String
        Dim sContNo As String
        Dim sFlag, strg As String
        Dim sr As Object
        sContNo = Cont
        sql = ""
        If lsCLIS.SelectedItems.Count > 0 Then
            ' The connection is closed right after the dataset is filled. The shipagent lookup
            ' inside the loop opens its own connection.
            SqlConn = Conn.OpenConnection("")
            sql = "Select * from baplie_bl_edi where reference_no = '" & SqlText(txRefNo.Text) & "' and container_no = '" & SqlText(sContNo) & "'"
            ds = Conn.SelectDataset(sql, "SelBL", SqlConn)
            Conn.CloseConnection(SqlConn)
            dt = ds.Tables("SelBL")
            ' Each matching row overwrites the same controls, so the last row wins. When no row
            ' matches, the controls keep their earlier values.
            For Each dr In dt.Rows
                txContainerNo.Text = dr.Item("container_no").ToString
                txPOD.Text = dr.Item("pod").ToString
                txPOL.Text = dr.Item("pol").ToString
                txDel.Text = dr.Item("delivery_place").ToString
                txGross.Text = dr.Item("gwt").ToString
                txTransit.Text = dr.Item("transit_pod").ToString
                txFinal.Text = dr.Item("final_port").ToString
                txOrigin.Text = dr.Item("original_pol").ToString
                txRemark.Text = dr.Item("freetext_remark").ToString
                txStowage.Text = dr.Item("stowage_position").ToString
                tx2Vessel.Text = dr.Item("second_vessel_callsign").ToString
                tx2Voy.Text = dr.Item("second_voyage_no").ToString
                txEseal.Text = dr.Item("seal_no").ToString
                txTemperature.Text = dr.Item("reefer_temperature").ToString
                cbTemper.Text = dr.Item("msg_status").ToString
                txOverHeight.Text = dr.Item("overheight").ToString
                txOverFore.Text = dr.Item("overlength_fore").ToString
                txOverAfter.Text = dr.Item("overlength_after").ToString
                txOverRight.Text = dr.Item("overwidth_right").ToString
                txOverLeft.Text = dr.Item("overwidth_left").ToString
                txCommodity.Text = dr.Item("commodity_name").ToString
                txCnee.Text = dr.Item("cnee_name").ToString
                ' Status columns 9 to 12 come from the selected list row, not the query, so lsCLIS
                ' needs at least 13 columns.
                txStatus.Text = lsCLIS.SelectedItems.Item(0).SubItems(9).Text
                txStatus_bkk.Text = lsCLIS.SelectedItems.Item(0).SubItems(10).Text
                txStatus_lcb.Text = lsCLIS.SelectedItems.Item(0).SubItems(11).Text
                txStatus_md.Text = lsCLIS.SelectedItems.Item(0).SubItems(12).Text
                sFlag = ""
                ' ISO Code 
                cbContSizeType.Text = dr.Item("container_sizetype").ToString
                sFlag = " Select ISOType_Code,ISOType_Desc from ISOType "
                ' The ISO type list is reloaded on every row before its value is set, so
                ' SelectedValue is matched against a fresh list.
                Call Set_Dropdown(sFlag, "ISOType", cbISOType, "ISOType_Code", "ISOType_Code")
                If dr.Item("container_size").ToString = "" Then
                    ' When container_size is empty, characters 3 and 4 of the size-type are used
                    ' instead. For example, "22G1" gives "G1".
                    cbISOType.SelectedValue = Mid(cbContSizeType.Text, 3, 2)
                Else
                    cbISOType.SelectedValue = dr.Item("container_size").ToString
                End If
                If dr.Item("container_length").ToString = "" Then
                    ' When container_length is empty, the first character of the size-type is
                    ' passed to conLenToCode. For example, "22G1" gives "2".
                    cbLen.Text = conLenToCode(Mid(cbContSizeType.Text, 1, 1), 2)
                Else
                    cbLen.Text = conLenToCode(dr.Item("container_length").ToString, 2)
                End If
                If dr.Item("container_height").ToString = "" Then
                    ' With no stored height, the second character of the size-type decides txW. C,
                    ' D, E and F leave it blank, and anything else sets "8". conHighToCode then
                    ' gets that character and txW.
                    Select Case Mid(cbContSizeType.Text, 2, 1)
                        Case "C", "D", "E", "F"
                            txW.Text = ""
                        Case Else
                            txW.Text = "8"
                    End Select
                    cbHigh.Text = conHighToCode(Mid(cbContSizeType.Text, 2, 1), txW.Text, 2)
                Else
                    ' With a stored height, txW comes from container_weight instead of the
                    ' size-type rule.
                    txW.Text = dr.Item("container_weight").ToString
                    cbHigh.Text = conHighToCode(dr.Item("container_height").ToString, txW.Text, 2)
                End If

                ' Container Action
                sFlag = " Select CONTAINER_ACTION_CODE,CONTAINER_ACTION_DESC from container_action "
                Call Set_Dropdown(sFlag, "container_action", cbContAction, "CONTAINER_ACTION_DESC", "CONTAINER_ACTION_CODE")
                cbContAction.SelectedValue = dr.Item("container_action").ToString

                ' Container Status 
                sFlag = " Select STATUS,STATUS_DESC,seq_no from container_status "
                ' The list shows STATUS_DESC but is keyed by seq_no, so container_status_seq is
                ' the value matched here, not status.
                Call Set_Dropdown(sFlag, "status", cbContStatus, "STATUS_DESC", "seq_no")
                cbContStatus.SelectedValue = dr.Item("container_status_seq").ToString
                txCon_status.Text = dr.Item("status").ToString
                ' Container Type
                sFlag = " Select CONTAINER_TYPE_CODE,CONTAINER_TYPE_DESC from container_type "
                Call Set_Dropdown(sFlag, "container_type", cbContType, "CONTAINER_TYPE_DESC", "CONTAINER_TYPE_CODE")
                cbContType.SelectedValue = dr.Item("container_type").ToString

                ' Container Material
                sFlag = " Select material_code,material_name from container_material "
                Call Set_Dropdown(sFlag, "container_material", cbContMeter, "material_name", "material_code")
                cbContMeter.SelectedValue = dr.Item("container_material").ToString

                ' Shed number
                sFlag = " Select lodgement_code from port_lodgement where lodgement_code = '" & SqlText(dr.Item("shed_number").ToString) & "'"
                Call Set_Dropdown(sFlag, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")
                cbShed.SelectedValue = dr.Item("shed_number").ToString

                ' UN class
                sFlag = " Select un_code from unclass where un_code = '" & SqlText(dr.Item("un_number").ToString) & "'"
                Call Set_Dropdown(sFlag, "unclass", cbUNNo, "un_code", "un_code")
                ' The UN and IMO boxes are set through Text, not SelectedValue as the other lists
                ' are.
                cbUNNo.Text = dr.Item("un_number").ToString

                sFlag = " Select imo_code from imoclass where imo_code = '" & SqlText(dr.Item("imo_class").ToString) & "'"
                Call Set_Dropdown(sFlag, "imoclass", cbIMOClass, "imo_code", "imo_code")
                cbIMOClass.Text = dr.Item("imo_class").ToString
                cbGUnit.Text = dr.Item("wt_unit").ToString

                txStatus_seq.Text = dr.Item("container_status_seq").ToString
                '-----------------------------------text box----------------------------
                Dim cmdc As DataSet
                Dim tblST As DataTable
                Dim ssql As String
                cmdc = New DataSet
                tblST = New DataTable
                ssql = ""
                strg = " Select tax_id from shipagent where tax_id = '" & SqlText(dr.Item("container_opt_tax_id").ToString) & "'"
                Call Set_Dropdown(strg, "shipagent", cbOperator, "tax_id", "tax_id")
                cbOperator.SelectedValue = dr.Item("container_opt_tax_id").ToString
                txOptBranch.Text = dr.Item("conrtainer_opt_branch").ToString

                ' The operator name comes from a second shipagent query on the same tax id. The
                ' last row returned wins. When no row is returned, txOptName keeps its earlier
                ' text.
                ssql = " Select * from shipagent where tax_id = '" & SqlText(dr.Item("container_opt_tax_id").ToString) & "'"
                SqlConn = Conn.OpenConnection("")
                cmdc = Conn.SelectDataset(ssql, "container_optnm", SqlConn)
                tblST = cmdc.Tables("container_optnm")
                For Each sr In tblST.Rows
                    txOptName.Text = sr("shipagent_name").ToString
                Next
                ' Closes the connection opened at the start of this operator lookup. The lookup
                ' runs once per detail row.
                Conn.CloseConnection(SqlConn)
                '-------------------------------------------------------------------------
            Next
            sql = "Select * from baplie_rack_det where reference_no = '" & SqlText(txRefNo.Text) & "' and container_no = '" & SqlText(sContNo) & "'"
            ds = Conn.SelectDataset(sql, "Selcont", SqlConn)
            Conn.CloseConnection(SqlConn)
            dt = ds.Tables("Selcont")
            ' The list is cleared first, so it holds only the rack rows of this container.
            lsSubDet.Items.Clear()
            For Each dr In dt.Rows
                ' The column order is: a blank first column, then reference, container, rack
                ' number, weight, description and seq_no.
                AnyData = New String() {"", dr.Item("reference_no").ToString, dr.Item("container_no").ToString, _
                                                       dr.Item("rack_no").ToString, dr.Item("container_wt").ToString, dr.Item("rack_description").ToString, _
                                                       dr.Item("seq_no").ToString}
                wItem = New ListViewItem(AnyData)
                lsSubDet.Items.Add(wItem)
            Next
        End If
    End Sub

    Private Sub btXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btXML.Click
        ' Only an empty string is rejected here. Unlike the print buttons, the text is not trimmed
        ' first, so a reference of spaces passes through.
        If txRefNo.Text = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ Export XML File ")
        ElseIf lsCLIS.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
        Else
            ' sXML stays True while btExport_Click runs. It is reset below even when the export
            ' fails, because the Try catches every error.
            sXML = True
            Call btExport_Click(sender, e)
            Dim xcmdc As DataSet
            Dim xtblST As DataTable
            Dim xTCD, xPAT, xLCB, xMD, xpath, xssql As String
            Dim xr As DataRow
            Dim Creater As eman.XML_Converter
            xcmdc = New DataSet
            xtblST = New DataTable

            xTCD = ""
            xPAT = ""
            xLCB = ""
            xMD = ""
            xpath = ""
            Try
                SqlConn = Conn.OpenConnection("")
                xssql = "select * from Profile "
                xcmdc = Conn.SelectDataset(xssql, "Profile", SqlConn)
                xtblST = xcmdc.Tables("Profile")
                ' Each Profile row overwrites in_path and xpath, so the last row wins. A blank
                ' pathXMLFile falls back to sPathXML. If Profile is empty, xpath stays "" and
                ' in_path keeps whatever it held before.
                For Each xr In xtblST.Rows
                    in_path = xr.Item("baplie_xml_file").ToString
                    If Not xr.Item("pathXMLFile").ToString = "" Then
                        xpath = xr.Item("pathXMLFile").ToString
                    Else
                        xpath = sPathXML
                    End If
                Next
                Conn.CloseConnection(SqlConn)
                Creater = New eman.XML_Converter

                ' The four codes xTCD, xPAT, xLCB and xMD are always passed as empty strings.
                Creater.GenFlateToXML("CLIS", in_path, xpath, xTCD, xPAT, xLCB, xMD, "", "")
                ' The flat file is deleted only after GenFlateToXML returns. If the conversion
                ' throws, Kill is skipped, the file stays and the error message is shown.
                Kill(in_path)
                MsgBox("Export XML File To : " & xpath & " Already")
            Catch ex As Exception
                ' The connection is closed here as well, because the error may be raised before
                ' the close in the Try block is reached.
                Conn.CloseConnection(SqlConn)
                MsgBox(ex.Message)
            End Try
            sXML = False
        End If
    End Sub

    Private Sub btSetAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSetAuto.Click
        sReferenceNo = txRefNo.Text
        ' ShowDialog blocks until frmUpdateConlist closes, so the grid is reloaded only after any
        ' updates made there.
        frmUpdateConlist.ShowDialog()
        Call Set_DataGrid(txRefNo.Text)
    End Sub

    ''' <summary>
    ''' Like btSearch_Click, but it matches Cont from the top of the list and loads the details for
    ''' Cont itself. Any error is swallowed, including when no row matches, so a missing container
    ''' does nothing at all.
    ''' </summary>
    Private Sub goContno(ByVal Cont As String)
        Dim i As Integer
        Dim ilp As Integer

        Try
            i = lsCLIS.FindItemWithText(Cont).Index
            If i >= 0 Then
                If Trim(Cont) <> "" Then
                    ' This is the same lookup as above with Cont trimmed, so it usually returns
                    ' the same row, which is then cleared and selected again below.
                    ilp = lsCLIS.FindItemWithText(Trim(Cont)).Index
                    lsCLIS.Items.Item(ilp).Selected = False
                End If
                lsCLIS.Refresh()
                lsCLIS.Focus()
                lsCLIS.Items.Item(i).Selected = True
                lsCLIS.EnsureVisible(i)
                getDataBlno(Cont)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' The sorter is attached on every click. Clicking the current sort column flips its order.
    ''' Clicking a new column sorts that column ascending. Sort() then reorders the list using
    ''' lvwColumnSorter's settings.
    ''' </summary>
    Private Sub lsCLIS_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsCLIS.ColumnClick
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
End Class
