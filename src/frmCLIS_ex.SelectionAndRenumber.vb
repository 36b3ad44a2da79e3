' Fills the container detail panel when a row is picked in the container list, and renumbers the
' containers of the current reference. The selection handler reads the matching baplie_bl_edi row
' and copies it into text boxes and lookup dropdowns. Along the way it fetches the latest response
' message and the operator name, then lists rack details in lsSubDet. Both routines share the
' form-level fields SqlConn, ds, dt and dr with the rest of the class. UpdateSeqNo rewrites seq_no
' as 1..n in numeric order and then reloads the grid through Set_DataGrid.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Math

Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ItemSelectionChanged also fires when an item is deselected, so the SelectedItems.Count check
    ''' skips that case. The container number is read from sub-item 1 of the item that raised the
    ''' event.
    ''' </summary>
    Private Sub lsCLIS_ItemSelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsCLIS.ItemSelectionChanged
        Dim sql As String = ""
        Dim Container_No As String = ""

        If lsCLIS.SelectedItems.Count > 0 Then
            SqlConn = Conn.OpenConnection("")
            Container_No = lsCLIS.Items(e.ItemIndex).SubItems(1).Text

            ' Doubling single quotes keeps the reference and container values inside their SQL
            ' string literals. The same escaping is used for every value spliced into a query
            ' below.
            sql = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(Container_No, "'", "''") & "'"
            ds = Conn.SelectDataset(sql, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")

            EmptyField()
            For Each dr In dt.Rows
                Dim dssStatus As New DataSet
                Dim dttStatus As New DataTable
                Dim sSQL2 As String
                Dim Str As String
                Dim edrr As Object

                ' With top 1 and created_date descending, only the newest CLS/TCD response for
                ' this container is fetched.
                sSQL2 = " Select top 1 msg_desc from response_msg Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and doc_type = 'CLS' and DepartID = 'TCD' and doc_no = '" & Replace(dr.Item("container_no").ToString, "'", "''") & "' order by created_date desc"
                dssStatus = Conn.SelectDataset(sSQL2, "response_msg", SqlConn)
                dttStatus = dssStatus.Tables("response_msg")
                ' The connection is closed here, so it is opened again before the operator name
                ' lookup further down.
                Conn.CloseConnection(SqlConn)

                ' Clearing first means a container with no response row shows an empty box instead
                ' of the previous container's message.
                txResponse.Text = ""

                ' Because of top 1, this loop runs at most once.
                For Each edrr In dttStatus.Rows
                    txResponse.Text = edrr("msg_desc").ToString
                Next

                txContainerNo.Text = dr.Item("container_no").ToString
                txContainerNo_old.Text = dr.Item("container_no").ToString
                txPOD.Text = dr.Item("pod").ToString
                txPOL.Text = dr.Item("pol").ToString
                txDel.Text = dr.Item("delivery_place").ToString
                txGross.Text = gen.FormatNumber(dr.Item("gwt").ToString, "4")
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
                ' The four status boxes come from list columns 9 to 12 of the selected row, not
                ' from the database row.
                txStatus.Text = lsCLIS.SelectedItems(0).SubItems(9).Text

                txStatus_bkk.Text = lsCLIS.SelectedItems(0).SubItems(10).Text
                txStatus_lcb.Text = lsCLIS.SelectedItems(0).SubItems(11).Text
                txStatus_md.Text = lsCLIS.SelectedItems(0).SubItems(12).Text

                Str = ""

                ' container_sizetype is the fallback source for ISO type, length and height when
                ' their own columns are empty. Its first character gives the length, the second
                ' the height and characters 3 to 4 the ISO type. For "45G1", Mid gives "4" for
                ' length, "5" for height and "G1" for ISO type.
                cbContSizeType.Text = dr.Item("container_sizetype").ToString

                Str = " Select ISOType_Code,ISOType_Desc from ISOType "
                ' The dropdown is bound before SelectedValue is assigned, so the assigned code can
                ' match an item in the list.
                Set_Dropdown(Str, "ISOType", cbISOType, "ISOType_Code", "ISOType_Code")

                If dr.Item("container_size").ToString = "" Then
                    cbISOType.SelectedValue = Mid(cbContSizeType.Text, 3, 2)
                Else
                    cbISOType.SelectedValue = dr.Item("container_size").ToString
                End If

                If dr.Item("container_length").ToString = "" Then
                    cbLen.Text = conLenToCode(Mid(cbContSizeType.Text, 1, 1), 2)
                Else
                    cbLen.Text = conLenToCode(dr.Item("container_length").ToString, 2)
                End If

                If dr.Item("container_height").ToString = "" Then
                    ' When the size/type height character is C, D, E or F, txW is left blank; any
                    ' other character sets it to "8". Either way txW is passed to conHighToCode
                    ' along with the height.
                    Select Case Mid(cbContSizeType.Text, 2, 1)
                        Case "C", "D", "E", "F"
                            txW.Text = ""
                        Case Else
                            txW.Text = "8"
                    End Select

                    cbHigh.Text = conHighToCode(Mid(cbContSizeType.Text, 2, 1), txW.Text, 2)
                Else
                    ' When a stored height exists, txW is taken from the container_weight column
                    ' instead.
                    txW.Text = dr.Item("container_weight").ToString
                    cbHigh.Text = conHighToCode(dr.Item("container_height").ToString, txW.Text, 2)
                End If

                Str = " Select CONTAINER_ACTION_CODE,CONTAINER_ACTION_DESC from container_action "
                Set_Dropdown(Str, "container_action", cbContAction, "CONTAINER_ACTION_DESC", "CONTAINER_ACTION_CODE")
                cbContAction.SelectedValue = dr.Item("container_action").ToString

                Str = " Select STATUS,STATUS_DESC,seq_no from container_status "
                ' The value member is seq_no, which is why SelectedValue is set from
                ' container_status_seq rather than from the status code.
                Set_Dropdown(Str, "status", cbContStatus, "STATUS_DESC", "seq_no")
                cbContStatus.SelectedValue = dr.Item("container_status_seq").ToString
                txCon_status.Text = dr.Item("status").ToString

                Str = " Select CONTAINER_TYPE_CODE,CONTAINER_TYPE_DESC from container_type "
                Set_Dropdown(Str, "container_type", cbContType, "CONTAINER_TYPE_DESC", "CONTAINER_TYPE_CODE")
                cbContType.SelectedValue = dr.Item("container_type").ToString


                Str = " Select material_code,material_name from container_material "
                Set_Dropdown(Str, "container_material", cbContMeter, "material_name", "material_code")
                cbContMeter.SelectedValue = dr.Item("container_material").ToString

                ' The lookup is filtered to the stored shed code alone, so the dropdown holds at
                ' most that one code.
                Str = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(dr.Item("shed_number").ToString, "'", "''") & "'"
                Set_Dropdown(Str, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")
                cbShed.SelectedValue = dr.Item("shed_number").ToString

                Str = " Select un_code from unclass where un_code = '" & Replace(dr.Item("un_number").ToString, "'", "''") & "'"
                Set_Dropdown(Str, "unclass", cbUNNo, "un_code", "un_code")
                ' UN number and IMO class are set through Text rather than SelectedValue. The
                ' stored value therefore still shows when the lookup table has no matching code.
                cbUNNo.Text = dr.Item("un_number").ToString

                Str = " Select imo_code from imoclass where imo_code = '" & Replace(dr.Item("imo_class").ToString, "'", "''") & "'"
                Set_Dropdown(Str, "imoclass", cbIMOClass, "imo_code", "imo_code")
                cbIMOClass.Text = dr.Item("imo_class").ToString

                cbGUnit.Text = dr.Item("wt_unit").ToString
                txStatus_seq.Text = dr.Item("container_status_seq").ToString

                Dim dss As New DataSet
                Dim dtt As New DataTable
                Dim Optnm As String = ""

                Str = " Select tax_id from shipagent where tax_id = '" & Replace(dr.Item("container_opt_tax_id").ToString, "'", "''") & "'"
                Set_Dropdown(Str, "shipagent", cbOperator, "tax_id", "tax_id")
                cbOperator.SelectedValue = dr.Item("container_opt_tax_id").ToString
                txOptBranch.Text = dr.Item("conrtainer_opt_branch").ToString

                Optnm = " Select * from shipagent where tax_id = '" & Replace(dr.Item("container_opt_tax_id").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                dss = Conn.SelectDataset(Optnm, "container_optnm", SqlConn)
                dtt = dss.Tables("container_optnm")

                ' If several shipagent rows share the tax id, the last one read supplies the name.
                For Each drrr In dtt.Rows
                    txOptName.Text = drrr("shipagent_name").ToString
                Next

                Conn.CloseConnection(SqlConn)

            Next

            ' Rack details are loaded once, after the loop, using the same reference and container
            ' filters as the main query.
            sql = "Select * from baplie_rack_det where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(Container_No, "'", "''") & "'"
            ds = Conn.SelectDataset(sql, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            Conn.CloseConnection(SqlConn)
            lsSubDet.Items.Clear()

            For Each dr In dt.Rows
                ' The first column is left blank. The weight is passed through gen.FormatNumber
                ' with "1" before the row is added.
                AnyData = New String() {"", dr.Item("reference_no").ToString, dr.Item("container_no").ToString, dr.Item("rack_no").ToString, gen.FormatNumber(dr.Item("container_wt").ToString, "1"), dr.Item("rack_description").ToString, dr.Item("seq_no").ToString}

                wItem = New ListViewItem(AnyData)
                lsSubDet.Items.Add(wItem)
            Next

        End If
    End Sub

    ''' <summary>
    ''' Renumbers every container of the current reference as 1, 2, 3… in their existing order. CAST
    ''' to int sorts numerically, so stored values "2", "5", "10" become 1, 2, 3 rather than
    ''' following text order, where "10" would come before "2".
    ''' </summary>
    Private Sub UpdateSeqNo()
        Dim Sql As String = ""
        Dim seqno As Integer = 0

        SqlConn = Conn.OpenConnection("")
        Sql = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' order by CAST(seq_no AS int)"
        ds = Conn.SelectDataset(Sql, "SelBL", SqlConn)
        dt = ds.Tables("SelBL")

        Dim strSQL As String = ""
        For Each dr In dt.Rows
            seqno = seqno + 1
            ' Each update is keyed by reference and container number. If two rows share a
            ' container number, both are rewritten on each pass and end with the later number.
            strSQL = "Update baplie_bl_edi Set seq_no = " & seqno.ToString & " Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(dr.Item("container_no").ToString, "'", "''") & "'"
            Conn.Update_Insert_Delete_Data(strSQL, SqlConn)
        Next

        ' The grid is reloaded before the connection is closed, so it shows the new sequence
        ' numbers.
        Set_DataGrid(txRefNo.Text)
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' The button only triggers the renumbering, which also refreshes the grid.
    ''' </summary>
    Private Sub btReSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReSeq.Click
        UpdateSeqNo()
    End Sub
End Class
