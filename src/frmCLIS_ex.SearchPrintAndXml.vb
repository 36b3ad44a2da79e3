' Handles the print, search, XML export and column-sort actions of the container list form for the
' reference number in txRefNo. The print buttons put the reference and a case code into the shared
' variables sReferenceNo and sCaseCLIS, then open the report form. Search and goContno find a
' container row in lsCLIS, select it and call getDataBlno. getDataBlno fills the detail fields and
' lookup dropdowns from baplie_bl_edi and loads rack rows into lsSubDet. XML export raises sXML,
' runs btExport_Click, then converts the file named in the Profile table and deletes that file.
Imports System.Xml
Imports System.IO
Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

    Private Sub btPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btPrint.Click

        ' A blank or whitespace-only reference shows a message and stops, so the report form never
        ' opens without a reference.
        If Trim(txRefNo.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์ Container List !!!")
            Exit Sub
        Else
            sReferenceNo = txRefNo.Text
            ' Case "1" is the only difference from btInward, which opens the same report form with
            ' case "2".
            sCaseCLIS = "1"
            Frm_ReportCLIS.Show()
        End If
    End Sub

    Private Sub btInward_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btInward.Click
        If Trim(txRefNo.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์ Container List !!!")
            Exit Sub
        Else
            sReferenceNo = txRefNo.Text
            sCaseCLIS = "2"
            Frm_ReportCLIS.Show()
        End If
    End Sub

    Private Sub btSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSearch.Click

        Dim nI As Integer = 0
        If lsCLIS.SelectedItems.Count > 0 Then
            ' The search starts one row past the first selected item, so repeated clicks step
            ' through the matches. For example, with row 3 selected the search starts at row 4;
            ' with nothing selected it starts at row 0.
            nI = lsCLIS.SelectedItems.Item(0).Index + 1
        Else
            nI = 0
        End If

        Dim rX As Integer
        Dim rY As Integer
        Try
            ' FindItemWithText also searches subitems and returns Nothing when no row matches, so
            ' reading .Index throws and control jumps to the Catch. The call also throws when nI
            ' equals the item count, for example when the last row is selected.
            rX = lsCLIS.FindItemWithText(Trim(txSContainer.Text), True, nI).Index

            If rX >= 0 Then
                ' This step clears the selection on the row whose first column matches the
                ' container shown now, so only the new match stays selected.
                If Trim(txContainerNo.Text) <> "" Then
                    rY = lsCLIS.FindItemWithText(Trim(txContainerNo.Text)).Index
                    lsCLIS.Items(rY).Selected = False
                End If
                lsCLIS.Refresh()
                lsCLIS.Focus()
                lsCLIS.Items(rX).Selected = True
                lsCLIS.EnsureVisible(rX)
                ' getDataBlno loads nothing unless a row is selected, which is why the selection
                ' is set first.
                getDataBlno(txContainerNo.Text)
            End If
        Catch ex As Exception
            ' The Catch handles a search with no match after the selected row. It clears that row,
            ' then wraps around and searches again from row 0. For example, with row 5 selected
            ' and the only match at row 2, the second search selects row 2.
            If nI = 0 Then
            Else
                lsCLIS.Items(nI - 1).Selected = False
            End If
            Try
                rX = lsCLIS.FindItemWithText(Trim(txSContainer.Text), True, 0).Index

                If rX >= 0 Then
                    If Trim(txContainerNo.Text) <> "" Then
                        rY = lsCLIS.FindItemWithText(Trim(txContainerNo.Text)).Index
                        lsCLIS.Items(rY).Selected = False
                    End If
                    lsCLIS.Refresh()
                    lsCLIS.Focus()
                    lsCLIS.Items(rX).Selected = True
                    lsCLIS.EnsureVisible(rX)
                    getDataBlno(txContainerNo.Text)
                End If
            Catch ex1 As Exception
                ' Reached only when the wrapped search from row 0 also finds nothing.
                MsgBox("ไม่พบข้อมูลที่ค้นหา")
            End Try
        End Try
    End Sub

    Private Sub getDataBlno(ByVal Cont As String)

        Dim sContNo As String = Cont
        Dim sSQL As String = ""

        Dim sWHERE As String
        Dim ss As String

        ' Nothing loads unless a row is selected, because the status fields below read subitems 9
        ' to 12 of the selected row.
        If lsCLIS.SelectedItems.Count > 0 Then
            ' Each query opens and closes its own connection. SqlConn, ds and dt are shared
            ' fields, so the rack query further down replaces dt once this loop has finished.
            SqlConn = Conn.OpenConnection("")

            ' Single quotes in the reference and container values are doubled so they stay inside
            ' the SQL string literals.
            sSQL = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(sContNo, "'", "''") & "'"
            ds = Conn.SelectDataset(sSQL, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            Conn.CloseConnection(SqlConn)
            ' Each matching row overwrites the same fields, so with duplicate rows the last one
            ' wins. With no rows, the fields and dropdowns keep whatever they showed before.
            For Each dr In dt.Rows
                txContainerNo.Text = dr("container_no").ToString
                txPOD.Text = dr("pod").ToString
                txPOL.Text = dr("pol").ToString
                txDel.Text = dr("delivery_place").ToString
                txGross.Text = dr("gwt").ToString
                txTransit.Text = dr("transit_pod").ToString
                txFinal.Text = dr("final_port").ToString
                txOrigin.Text = dr("original_pol").ToString
                txRemark.Text = dr("freetext_remark").ToString
                txStowage.Text = dr("stowage_position").ToString
                tx2Vessel.Text = dr("second_vessel_callsign").ToString
                tx2Voy.Text = dr("second_voyage_no").ToString
                txEseal.Text = dr("seal_no").ToString
                txTemperature.Text = dr("reefer_temperature").ToString
                cbTemper.Text = dr("msg_status").ToString
                txOverHeight.Text = dr("overheight").ToString
                txOverFore.Text = dr("overlength_fore").ToString
                txOverAfter.Text = dr("overlength_after").ToString
                txOverRight.Text = dr("overwidth_right").ToString
                txOverLeft.Text = dr("overwidth_left").ToString
                txCommodity.Text = dr("commodity_name").ToString
                txCnee.Text = dr("cnee_name").ToString
                txStatus.Text = lsCLIS.SelectedItems(0).SubItems(9).Text
                txStatus_bkk.Text = lsCLIS.SelectedItems(0).SubItems(10).Text
                txStatus_lcb.Text = lsCLIS.SelectedItems(0).SubItems(11).Text
                txStatus_md.Text = lsCLIS.SelectedItems(0).SubItems(12).Text

                sWHERE = ""
                cbContSizeType.Text = dr("container_sizetype").ToString

                '-----------------Set ContainerSizeType alternative code---------------
                sWHERE = " Select ISOType_Code,ISOType_Desc from ISOType "
                Set_Dropdown(sWHERE, "ISOType", cbISOType, "ISOType_Code", "ISOType_Code")

                ' A blank container_size falls back to characters 3 and 4 of the size-type code,
                ' for example "45G1" gives "G1".
                If dr("container_size").ToString = "" Then
                    cbISOType.SelectedValue = Mid(cbContSizeType.Text, 3, 2)
                Else
                    cbISOType.SelectedValue = dr("container_size").ToString
                End If


                If dr("container_length").ToString = "" Then
                    ' A blank length falls back to the first character of the size-type code, for
                    ' example "4" from "45G1".
                    cbLen.Text = conLenToCode(Mid(cbContSizeType.Text, 1, 1), 2)
                Else
                    cbLen.Text = conLenToCode(dr("container_length").ToString, 2)
                End If
                If dr("container_height").ToString = "" Then
                    ' A blank height falls back to the second character of the size-type code.
                    ' Codes C, D, E and F clear txW, and any other code sets it to "8", so "45G1"
                    ' gives "5" with txW "8". conHighToCode receives that txW value.
                    ss = Mid(cbContSizeType.Text, 2, 1)
                    Select Case ss
                        Case "C", "D", "E", "F"
                            txW.Text = ""
                        Case Else
                            txW.Text = "8"
                    End Select
                    cbHigh.Text = conHighToCode(Mid(cbContSizeType.Text, 2, 1), txW.Text, 2)
                Else
                    ' When a height is stored, txW comes from the container_weight column instead.
                    txW.Text = dr("container_weight").ToString
                    cbHigh.Text = conHighToCode(dr("container_height").ToString, txW.Text, 2)
                End If

                sWHERE = " Select CONTAINER_ACTION_CODE,CONTAINER_ACTION_DESC from container_action "
                Set_Dropdown(sWHERE, "container_action", cbContAction, "CONTAINER_ACTION_DESC", "CONTAINER_ACTION_CODE")
                cbContAction.SelectedValue = dr("container_action").ToString

                sWHERE = " Select STATUS,STATUS_DESC,seq_no from container_status "
                Set_Dropdown(sWHERE, "status", cbContStatus, "STATUS_DESC", "seq_no")
                cbContStatus.SelectedValue = dr("container_status_seq").ToString

                txCon_status.Text = dr("status").ToString

                sWHERE = " Select CONTAINER_TYPE_CODE,CONTAINER_TYPE_DESC from container_type "
                Set_Dropdown(sWHERE, "container_type", cbContType, "CONTAINER_TYPE_DESC", "CONTAINER_TYPE_CODE")
                cbContType.SelectedValue = dr("container_type").ToString

                sWHERE = " Select material_code,material_name from container_material "
                Set_Dropdown(sWHERE, "container_material", cbContMeter, "material_name", "material_code")
                cbContMeter.SelectedValue = dr("container_material").ToString

                ' The shed, UN, IMO and operator lists are each filtered to the single code held
                ' by the row, so each list holds at most that one entry.
                sWHERE = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(dr("shed_number").ToString, "'", "''") & "'"
                Set_Dropdown(sWHERE, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")
                cbShed.SelectedValue = dr("shed_number").ToString

                sWHERE = " Select un_code from unclass where un_code = '" & Replace(dr("un_number").ToString, "'", "''") & "'"
                Set_Dropdown(sWHERE, "unclass", cbUNNo, "un_code", "un_code")
                ' cbUNNo and cbIMOClass are set through Text rather than SelectedValue, so the
                ' stored code still shows when the lookup table has no match.
                cbUNNo.Text = dr("un_number").ToString

                sWHERE = " Select imo_code from imoclass where imo_code = '" & Replace(dr("imo_class").ToString, "'", "''") & "'"
                Set_Dropdown(sWHERE, "imoclass", cbIMOClass, "imo_code", "imo_code")
                cbIMOClass.Text = dr("imo_class").ToString

                cbGUnit.Text = dr("wt_unit").ToString
                txStatus_seq.Text = dr("container_status_seq").ToString

                Dim ds_optnm As New DataSet
                Dim dt_optnm As New DataTable
                Dim strSQLOptnm As String = ""

                sWHERE = " Select tax_id from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"
                Set_Dropdown(sWHERE, "shipagent", cbOperator, "tax_id", "tax_id")
                cbOperator.SelectedValue = dr("container_opt_tax_id").ToString
                txOptBranch.Text = dr("conrtainer_opt_branch").ToString

                ' The operator name comes from a separate shipagent query. If several rows match,
                ' the last name wins; if none match, txOptName keeps its previous text.
                strSQLOptnm = " Select * from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"

                SqlConn = Conn.OpenConnection("")
                ds_optnm = Conn.SelectDataset(strSQLOptnm, "container_optnm", SqlConn)
                dt_optnm = ds_optnm.Tables("container_optnm")
                For Each dr_optnm In dt_optnm.Rows
                    txOptName.Text = dr_optnm("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Next
            ' The rack query runs once after the loop, even when baplie_bl_edi returned no rows.
            ' lsSubDet is cleared first, so it only shows racks for this container.
            sSQL = "Select * from baplie_rack_det where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(sContNo, "'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            ds = Conn.SelectDataset(sSQL, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            Conn.CloseConnection(SqlConn)

            lsSubDet.Items.Clear()
            For Each dr In dt.Rows
                ' The leading empty string fills the first list column. The remaining values
                ' follow the column order of lsSubDet.
                AnyData = New String() {"", dr("reference_no").ToString, dr("container_no").ToString, dr("rack_no").ToString, dr("container_wt").ToString, dr("rack_description").ToString, dr("seq_no").ToString}
                wItem = New ListViewItem(AnyData)
                lsSubDet.Items.Add(wItem)
            Next
        End If
    End Sub

    Private Sub btXML_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btXML.Click

        If txRefNo.Text = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ Export XML File ")
            Exit Sub
        End If

        If lsCLIS.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        ' sXML is True only while btExport_Click runs and is reset to False at the end of this
        ' method.
        sXML = True
        Call btExport_Click(sender, e)

        Dim dr As DataRow
        Dim ds As New DataSet
        Dim dt As New DataTable
        ' sTCD, sPAT, sLCB and sMD are never assigned here, so the converter always receives them
        ' as empty strings.
        Dim sTCD As String = ""
        Dim sPAT As String = ""
        Dim sLCB As String = ""
        Dim sMD As String = ""
        Dim sPath1 As String = ""
        Dim strSQL As String

        Try
            SqlConn = Conn.OpenConnection("")
            strSQL = "select * from Profile "
            ds = Conn.SelectDataset(strSQL, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            ' The last Profile row decides in_path and the output folder. A blank pathXMLFile
            ' falls back to sPathXML.
            For Each dr In dt.Rows
                in_path = dr("baplie_xml_file").ToString
                If dr("pathXMLFile").ToString <> "" Then
                    sPath1 = dr("pathXMLFile").ToString
                Else
                    sPath1 = sPathXML
                End If
            Next
            Conn.CloseConnection(SqlConn)

            Dim cXML As New eman.XML_Converter
            ' Kill deletes the input file only after GenFlateToXML returns. If the conversion
            ' throws, the file stays on disk and the Catch shows the error message.
            cXML.GenFlateToXML("CLIS", in_path, sPath1, sTCD, sPAT, sLCB, sMD, "", "")
            Kill(in_path)
            MsgBox("Export XML File To : " & sPath1 & " Already")
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            MsgBox(ex.Message)
        End Try
        sXML = False
    End Sub

    Private Sub btSetAuto_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btSetAuto.Click
        sReferenceNo = txRefNo.Text
        ' ShowDialog blocks until the dialog closes, so Set_DataGrid reloads the grid with
        ' whatever the dialog changed.
        frmUpdateConlist.ShowDialog()
        Call Set_DataGrid(Me.txRefNo.Text)
    End Sub


    Private Sub goContno(ByVal Cont As String)
        Dim rX As Integer
        Dim rY As Integer
        Try
            ' Without includeSubItems, the search looks only at the first column of each row. If
            ' nothing is found, .Index throws and the empty Catch ignores it silently.
            rX = lsCLIS.FindItemWithText(Cont).Index
            If rX >= 0 Then
                ' When Cont has no leading or trailing spaces, rY is the same row as rX, so that
                ' row is cleared here and selected again below.
                If Trim(Cont) <> "" Then
                    rY = lsCLIS.FindItemWithText(Trim(Cont)).Index
                    lsCLIS.Items(rY).Selected = False
                End If
                lsCLIS.Refresh()
                lsCLIS.Focus()
                lsCLIS.Items(rX).Selected = True
                lsCLIS.EnsureVisible(rX)
                getDataBlno(Cont)
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' lvwColumnSorter keeps its column and order between clicks. The first click on a column sorts
    ''' it ascending, the next click on the same column sorts it descending, and the one after that
    ''' sorts it ascending again.
    ''' </summary>
    Private Sub lsCLIS_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsCLIS.ColumnClick

        ' Assign the new sorter to the ListView.
        Me.lsCLIS.ListViewItemSorter = Me.lvwColumnSorter

        ' Determine whether the clicked column is already the one that is being sorted.
        If (e.Column = Me.lvwColumnSorter.SortColumn) Then
            ' Reverse the current sort direction for this column.
            If (Me.lvwColumnSorter.Order = SortOrder.Ascending) Then
                Me.lvwColumnSorter.Order = SortOrder.Descending
            Else
                Me.lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else
            ' Set the column number that is to be sorted; default to ascending,.
            Me.lvwColumnSorter.SortColumn = e.Column
            Me.lvwColumnSorter.Order = SortOrder.Ascending
        End If

        ' Perform the sort with these new sort options.
        Me.lsCLIS.Sort()

    End Sub
End Class
