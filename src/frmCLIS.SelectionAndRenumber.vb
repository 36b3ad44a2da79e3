' Fills the container detail panel of frmCLIS when a row is picked in the lsCLIS list, and
' renumbers the seq_no of every baplie_bl_edi row under the current reference on request. Both
' paths key their queries on the reference number in txRefNo, with single quotes doubled before
' values are joined into SQL text. The selection handler reads the container row, the newest CLS
' response message, lookup lists for the combo boxes, the operator name and the rack rows, sharing
' the form-level SqlConn, ds, dt and dr. Renumbering writes one update per row and then reloads
' the grid through Set_DataGrid.
Imports Tar.Code
Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The event fires on deselection as well, so the Count check skips the work when nothing is
    ''' selected; the container number comes from the item at e.ItemIndex, while the status fields
    ''' below come from SelectedItems(0).
    ''' </summary>
    Private Sub lsCLIS_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsCLIS.ItemSelectionChanged
        Dim Container_No As String = ""
        Dim StrSql As String = ""
        If lsCLIS.SelectedItems.Count > 0 Then
            SqlConn = Conn.OpenConnection("")
            Try
            Container_No = Me.lsCLIS.Items(e.ItemIndex).SubItems(1).Text
            ' Doubling each single quote keeps a quote inside the reference or container number
            ' from ending the SQL string literal.
            StrSql = "Select * from baplie_bl_edi where reference_no = '" & Me.txRefNo.Text.Replace("'", "''") & "' and container_no = '" & Container_No.Replace("'", "''") & "'"
            ds = Conn.SelectDataset(StrSql, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            EmptyField()
            ' Each pass overwrites the same controls, so if several rows match, the panel shows
            ' the last one.
            For Each dr In dt.Rows
                Dim ds2 As New DataSet
                Dim dt2 As New DataTable
                ' Top 1 with created_date descending picks only the newest CLS message for this
                ' container, matched through doc_no.
                Dim strsql2 As String = " Select top 1 msg_desc from response_msg Where reference_no = '" & Me.txRefNo.Text.Replace("'", "''") & "' and doc_type = 'CLS' and DepartID = 'TCD' and doc_no = '" & dr.Item("container_no").ToString.Replace("'", "''") & "' order by created_date desc"
                ds2 = Conn.SelectDataset(strsql2, "response_msg", SqlConn)
                dt2 = ds2.Tables("response_msg")

                ' The shared connection is closed here inside the loop, so the operator lookup
                ' further down opens its own.
                Conn.CloseConnection(SqlConn)
                Dim dr2 As Object
                ' Cleared first so a container with no response message shows an empty box instead
                ' of the previous container's text.
                txResponse.Text = ""
                For Each dr2 In dt2.Rows
                    txResponse.Text = dr2("msg_desc").ToString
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
                ' Status columns 9 to 12 are copied from the selected list row, not from the
                ' database row.
                txStatus.Text = Me.lsCLIS.SelectedItems.Item(0).SubItems(9).Text
                txStatus_bkk.Text = Me.lsCLIS.SelectedItems.Item(0).SubItems(10).Text
                txStatus_lcb.Text = Me.lsCLIS.SelectedItems.Item(0).SubItems(11).Text
                txStatus_md.Text = Me.lsCLIS.SelectedItems.Item(0).SubItems(12).Text

                Dim Str As String = ""

                cbContSizeType.Text = dr.Item("container_sizetype").ToString

                'container_size
                '*********************************************************
                Str = " Select ISOType_Code,ISOType_Desc from ISOType "
                Set_Dropdown(Str, "ISOType", cbISOType, "ISOType_Code", "ISOType_Code")
                'Length
                'container_length
                '*********************************************************
                If dr.Item("container_size").ToString = "" Then
                    ' With no stored size, characters 3 and 4 of the size-type code are used, so
                    ' "22G1" selects "G1".
                    cbISOType.SelectedValue = Mid(cbContSizeType.Text, 3, 2)
                Else
                    cbISOType.SelectedValue = dr.Item("container_size").ToString
                End If
                If dr.Item("container_length").ToString = "" Then
                    ' With no stored length, the first character of the size-type code is
                    ' converted, so "22G1" passes "2".
                    cbLen.Text = conLenToCode(Mid(cbContSizeType.Text, 1, 1), 2)
                Else
                    cbLen.Text = conLenToCode(dr.Item("container_length").ToString, 2)
                End If
                'Height
                'container_height
                '*********************************************************
                If dr.Item("container_height").ToString = "" Then
                    ' The second character of the size-type code drives the height; codes C to F
                    ' leave txW blank, any other gives "8", and txW is passed into conHighToCode
                    ' with that character. For example, "22G1" gives "2" and "8".
                    Select Case Mid(cbContSizeType.Text, 2, 1)
                        Case "C", "D", "E", "F"
                            txW.Text = ""
                        Case Else
                            txW.Text = "8"
                    End Select
                    cbHigh.Text = conHighToCode(Mid(cbContSizeType.Text, 2, 1), txW.Text, 2)
                Else
                    ' When a height is stored, txW is filled from the container_weight column
                    ' instead of the default.
                    txW.Text = dr.Item("container_weight").ToString
                    cbHigh.Text = conHighToCode(dr.Item("container_height").ToString, txW.Text, 2)
                End If

                'Full Actions
                'container_action
                '*********************************************************
                Str = " Select CONTAINER_ACTION_CODE,CONTAINER_ACTION_DESC from container_action "
                Set_Dropdown(Str, "container_action", Me.cbContAction, "CONTAINER_ACTION_DESC", "CONTAINER_ACTION_CODE")
                Me.cbContAction.SelectedValue = dr.Item("container_action").ToString

                'Status + Seq
                'container_status_seq
                '*********************************************************
                Str = " Select STATUS,STATUS_DESC,seq_no from container_status "
                ' The status combo is keyed on seq_no, so it is selected by container_status_seq,
                ' while the raw status code is shown separately in txCon_status.
                Set_Dropdown(Str, "status", Me.cbContStatus, "STATUS_DESC", "seq_no")
                Me.cbContStatus.SelectedValue = dr.Item("container_status_seq").ToString
                txCon_status.Text = dr.Item("status").ToString

                'Type
                'container_type
                '*********************************************************
                Str = " Select CONTAINER_TYPE_CODE,CONTAINER_TYPE_DESC from container_type "
                Set_Dropdown(Str, "container_type", Me.cbContType, "CONTAINER_TYPE_DESC", "CONTAINER_TYPE_CODE")
                Me.cbContType.SelectedValue = dr.Item("container_type").ToString

                'Material
                'container_material
                '*********************************************************
                Str = " Select material_code,material_name from container_material "
                Set_Dropdown(Str, "container_material", Me.cbContMeter, "material_name", "material_code")
                Me.cbContMeter.SelectedValue = dr.Item("container_material").ToString

                'Shed
                'shed_number
                '*********************************************************
                Str = " Select lodgement_code from port_lodgement where lodgement_code = '" & dr.Item("shed_number").ToString.Replace("'", "''") & "'"
                ' The shed, UN, IMO and operator lists are filtered to the code stored on this
                ' row, so each list holds at most that one entry.
                Set_Dropdown(Str, "port_lodgement", Me.cbShed, "lodgement_code", "lodgement_code")
                Me.cbShed.SelectedValue = dr.Item("shed_number").ToString

                'UN
                'un_number
                '*********************************************************
                Str = " Select un_code from unclass where un_code = '" & dr.Item("un_number").ToString.Replace("'", "''") & "'"
                Set_Dropdown(Str, "unclass", Me.cbUNNo, "un_code", "un_code")
                ' UN and IMO are set through Text rather than SelectedValue, so the stored code
                ' shows even when the lookup returns no row.
                Me.cbUNNo.Text = dr.Item("un_number").ToString

                'IMO Class
                'imo_class
                '*********************************************************
                Str = " Select imo_code from imoclass where imo_code = '" & dr.Item("imo_class").ToString.Replace("'", "''") & "'"
                Set_Dropdown(Str, "imoclass", Me.cbIMOClass, "imo_code", "imo_code")
                Me.cbIMOClass.Text = dr.Item("imo_class").ToString

                Me.cbGUnit.Text = dr.Item("wt_unit").ToString
                Me.txStatus_seq.Text = dr.Item("container_status_seq").ToString

                'Operator
                'container_opt_tax_id & conrtainer_opt_branch
                '*********************************************************
                Dim ds3 As New DataSet
                Dim dt3 As New DataTable
                Dim SqlString As String = ""

                Str = " Select tax_id from shipagent where tax_id = '" & dr.Item("container_opt_tax_id").ToString.Replace("'", "''") & "'"
                Set_Dropdown(Str, "shipagent", Me.cbOperator, "tax_id", "tax_id")
                Me.cbOperator.SelectedValue = dr.Item("container_opt_tax_id").ToString
                Me.txOptBranch.Text = dr.Item("conrtainer_opt_branch").ToString
                SqlString = " Select * from shipagent where tax_id = '" & dr.Item("container_opt_tax_id").ToString.Replace("'", "''") & "'"
                ' Reopened because the connection was closed earlier in this pass; if several
                ' shipagent rows match, the last name read stays in txOptName.
                SqlConn = Conn.OpenConnection("")
                ds3 = Conn.SelectDataset(SqlString, "container_optnm", SqlConn)
                dt3 = ds3.Tables("container_optnm")
                For Each dr3 In dt3.Rows
                    txOptName.Text = dr3("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Next
            ' Rack rows are read once after the loop, for the same reference and container taken
            ' from the list.
            StrSql = "Select * from baplie_rack_det where reference_no = '" & Me.txRefNo.Text.Replace("'", "''") & "' and container_no = '" & Container_No.Replace("'", "''") & "'"
            ds = Conn.SelectDataset(StrSql, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            Me.lsSubDet.Items.Clear()
            For Each dr In dt.Rows
                ' The leading empty string fills the first list column, and the rack weight is
                ' formatted with "1" where the gross weight above uses "4".
                Me.AnyData = New String() {"", dr.Item("reference_no").ToString, dr.Item("container_no").ToString, dr.Item("rack_no").ToString, gen.FormatNumber(dr.Item("container_wt").ToString, "1"), dr.Item("rack_description").ToString, dr.Item("seq_no").ToString}
                wItem = New ListViewItem(AnyData)
                Me.lsSubDet.Items.Add(wItem)
            Next
            Finally
                ' Runs on success or error, so the handler does not leave the shared connection
                ' open.
                Conn.CloseConnection(SqlConn)
            End Try
        End If

    End Sub
    Private Sub UpdateSeqNo()
        Dim j As Integer
        Dim StrUpdate As String = ""
        SqlConn = Conn.OpenConnection("")
        ' Casting seq_no to int makes "10" sort after "9" rather than after "1" as text ordering
        ' would.
        Dim strSql As String = "Select * from baplie_bl_edi where reference_no = '" & Me.txRefNo.Text.Replace("'", "''") & "' " & _
                               "order by CAST(seq_no AS int)"
        ds = Conn.SelectDataset(strSql, "SelBL", SqlConn)
        dt = ds.Tables("SelBL")
        For Each dr In dt.Rows
            ' j starts at zero, so the rows are numbered 1 to n in their current order; sequence
            ' numbers 3, 7, 12 become 1, 2, 3.
            j = j + 1
            ' Each update targets the row by container number, so rows that share a container
            ' number under one reference all end with the number of the last one written.
            StrUpdate = "Update baplie_bl_edi Set seq_no = " & j.ToString & " Where reference_no = '" & Me.txRefNo.Text.Replace("'", "''") & "' and container_no = '" & dr.Item("container_no").ToString.Replace("'", "''") & "'"
            Conn.Update_Insert_Delete_Data(StrUpdate, SqlConn)
        Next
        ' The grid is reloaded before the connection closes so it shows the new numbering.
        Set_DataGrid(Me.txRefNo.Text)
        Conn.CloseConnection(SqlConn)
    End Sub

    Private Sub btReSeq_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btReSeq.Click
        ' The renumbering runs only when this button is clicked; the selection handler does not
        ' change seq_no.
        UpdateSeqNo()
    End Sub
End Class
