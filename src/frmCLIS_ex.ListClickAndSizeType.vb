' Fills the container detail editor from a clicked container row and keeps the container size-type
' code in step with the length, height, width and ISO type boxes. Clicking a row in lsCLIS does
' several things in turn. It reads the matching baplie_bl_edi record and the latest CLS response
' message, fills the lookup lists and the operator name, and then lists the container's rack rows
' in lsSubDet. Clicking a rack row copies its columns back into the rack edit boxes. The size-type
' code is split apart by character position when a record loads, and it is rebuilt from the boxes
' when the ISO type or length box loses focus, with txW holding "8" choosing the digit height
' characters. The handlers share state not declared in them, such as SqlConn, ds, dt, dr, AnyData,
' wItem and indexUpdate.
Partial Public Class frmCLIS_ex
    Inherits System.Windows.Forms.Form

    Private Sub lsCLIS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsCLIS.Click
        Dim SelStr As String = ""
        Dim doc_no As String = ""
        Dim ds_resp As DataSet
        Dim dt_resp As DataTable
        Dim StrSelect As String
        Dim row As Object
        Dim dataSql As String
        Dim dataSql_op As String
        Dim row_op As Object
        Dim ds_op As DataSet
        Dim dt_op As DataTable
        Dim ContainerSize_Height As String

        ' Nothing happens when no row is selected. Only the first selected row is used, and its
        ' second column (SubItems(1)) is taken as the container number.
        If lsCLIS.SelectedItems.Count > 0 Then
            SqlConn = Conn.OpenConnection("")
            doc_no = lsCLIS.SelectedItems(0).SubItems(1).Text
            ' Every value put into SQL text here has its single quotes doubled, so a quote in the
            ' reference or container number stays inside the string literal.
            SelStr = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(doc_no, "'", "''") & "'"
            ds = Conn.SelectDataset(SelStr, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            ' EmptyField runs before the record loop, so when no record matches, the loop body
            ' never runs and the detail boxes stay as EmptyField leaves them.
            EmptyField()
            ' If several records share the reference and container number, each pass overwrites
            ' the same boxes, so the last row read wins.
            For Each dr In dt.Rows
                ds_resp = New DataSet
                dt_resp = New DataTable
                StrSelect = ""
                ' top 1 with order by created_date desc picks the newest CLS response from the TCD
                ' department for this container. The loop below then copies at most one message,
                ' and txResponse stays blank when there is none.
                StrSelect = " Select top 1 msg_desc from response_msg Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and doc_type = 'CLS' and DepartID = 'TCD' and doc_no = '" & Replace(dr("container_no").ToString, "'", "''") & "' order by created_date desc"

                ds_resp = Conn.SelectDataset(StrSelect, "response_msg", SqlConn)
                dt_resp = ds_resp.Tables("response_msg")
                ' The connection opened before the loop is closed here, before the lookup lists
                ' are loaded.
                Conn.CloseConnection(SqlConn)

                txResponse.Text = ""
                For Each row In dt_resp.Rows
                    txResponse.Text = row("msg_desc").ToString
                Next

                txSeq.Text = dr("seq_no").ToString
                txContainerNo.Text = dr("container_no").ToString
                txContainerNo_old.Text = dr("container_no").ToString
                txPOD.Text = dr("pod").ToString
                txPOL.Text = dr("pol").ToString
                txDel.Text = dr("delivery_place").ToString
                txGross.Text = gen.FormatNumber(dr("gwt").ToString, "4")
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
                ' The five status boxes come from columns 9 to 13 of the clicked list row, not
                ' from the database record, so they depend on the column order of lsCLIS.
                txStatus_b2b.Text = lsCLIS.SelectedItems(0).SubItems(13).Text
                txStatus.Text = lsCLIS.SelectedItems(0).SubItems(9).Text
                txStatus_bkk.Text = lsCLIS.SelectedItems(0).SubItems(10).Text
                txStatus_lcb.Text = lsCLIS.SelectedItems(0).SubItems(11).Text
                txStatus_md.Text = lsCLIS.SelectedItems(0).SubItems(12).Text

                dataSql = ""

                ' The size-type code is set first because the fallbacks below read characters out
                ' of it with Mid, which counts from 1. For "45G1", Mid(...,1,1) is "4",
                ' Mid(...,2,1) is "5" and Mid(...,3,2) is "G1".
                cbContSizeType.Text = dr("container_sizetype").ToString

                dataSql = " Select ISOType_Code,ISOType_Desc from ISOType "
                Set_Dropdown(dataSql, "ISOType", cbISOType, "ISOType_Code", "ISOType_Code")

                ' When the record has no separate size value, the ISO type falls back to
                ' characters 3 and 4 of the size-type code.
                If dr("container_size").ToString = "" Then
                    cbISOType.SelectedValue = Mid(cbContSizeType.Text, 3, 2)
                Else
                    cbISOType.SelectedValue = dr("container_size").ToString
                End If

                ' Length comes from the first size-type character when container_length is blank.
                ' Either way conLenToCode is called with 2 as its second argument.
                If dr("container_length").ToString = "" Then
                    cbLen.Text = conLenToCode(Mid(cbContSizeType.Text, 1, 1), 2)
                Else
                    cbLen.Text = conLenToCode(dr("container_length").ToString, 2)
                End If

                ' With no stored height, the second size-type character decides txW: C, D, E and F
                ' leave it blank, and any other character sets it to "8". For example, "45G1"
                ' gives "5" and so "8". The LostFocus handlers below read txW the same way, with
                ' "8" choosing the digit height codes and anything else the letter codes.
                If dr("container_height").ToString = "" Then
                    ContainerSize_Height = Mid(cbContSizeType.Text, 2, 1)
                    If ContainerSize_Height = "C" Or ContainerSize_Height = "D" Then
                        txW.Text = ""
                    ElseIf ContainerSize_Height = "E" Then
                        txW.Text = ""
                    ElseIf ContainerSize_Height = "F" Then
                        txW.Text = ""
                    Else
                        txW.Text = "8"
                    End If

                    cbHigh.Text = conHighToCode(Mid(cbContSizeType.Text, 2, 1), txW.Text, 2)
                Else
                    ' In this branch txW is filled from the container_weight column and passed to
                    ' conHighToCode together with the stored height.
                    txW.Text = dr("container_weight").ToString
                    cbHigh.Text = conHighToCode(dr("container_height").ToString, txW.Text, 2)
                End If

                'Container Action
                dataSql = " Select CONTAINER_ACTION_CODE,CONTAINER_ACTION_DESC from container_action "
                ' Each lookup box is filled before its value is set, so the stored code is looked
                ' up in the freshly loaded list.
                Set_Dropdown(dataSql, "container_action", cbContAction, "CONTAINER_ACTION_DESC", "CONTAINER_ACTION_CODE")
                cbContAction.SelectedValue = dr("container_action").ToString

                'Container status
                dataSql = " Select STATUS,STATUS_DESC,seq_no from container_status "
                ' Status is bound with seq_no as its value, so it is selected by
                ' container_status_seq, while the record's status code goes to txCon_status
                ' separately.
                Set_Dropdown(dataSql, "status", cbContStatus, "STATUS_DESC", "seq_no")
                cbContStatus.SelectedValue = dr("container_status_seq").ToString
                txCon_status.Text = dr("status").ToString

                'Container Type
                dataSql = " Select CONTAINER_TYPE_CODE,CONTAINER_TYPE_DESC from container_type "
                Set_Dropdown(dataSql, "container_type", cbContType, "CONTAINER_TYPE_DESC", "CONTAINER_TYPE_CODE")

                cbContType.SelectedValue = dr("container_type").ToString

                'Container Material
                dataSql = " Select material_code,material_name from container_material "
                Set_Dropdown(dataSql, "container_material", cbContMeter, "material_name", "material_code")

                cbContMeter.SelectedValue = dr("container_material").ToString

                'Container shed number
                dataSql = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(dr("shed_number").ToString, "'", "''") & "'"
                Set_Dropdown(dataSql, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")
                cbShed.SelectedValue = dr("shed_number").ToString


                'UN Number
                dataSql = " Select un_code from unclass where un_code = '" & Replace(dr("un_number").ToString, "'", "''") & "'"
                Set_Dropdown(dataSql, "unclass", cbUNNo, "un_code", "un_code")
                ' The UN and IMO boxes are set through Text, so the stored code shows even when
                ' the lookup table has no matching row.
                cbUNNo.Text = dr("un_number").ToString

                dataSql = " Select imo_code from imoclass where imo_code = '" & Replace(dr("imo_class").ToString, "'", "''") & "'"
                Set_Dropdown(dataSql, "imoclass", cbIMOClass, "imo_code", "imo_code")
                cbIMOClass.Text = dr("imo_class").ToString
                cbGUnit.Text = dr("wt_unit").ToString
                txStatus_seq.Text = dr("container_status_seq").ToString

                ds_op = New DataSet
                dt_op = New DataTable
                dataSql_op = ""
                dataSql = " Select tax_id from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"
                Set_Dropdown(dataSql, "shipagent", cbOperator, "tax_id", "tax_id")
                cbOperator.SelectedValue = dr("container_opt_tax_id").ToString
                txOptBranch.Text = dr("conrtainer_opt_branch").ToString

                ' The operator name comes from a separate full shipagent query on a newly opened
                ' connection. If several agents share the tax id, the last one read is shown, and
                ' with none txOptName is not set here.
                dataSql_op = " Select * from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")

                ds_op = Conn.SelectDataset(dataSql_op, "container_optnm", SqlConn)
                dt_op = ds_op.Tables("container_optnm")
                For Each row_op In dt_op.Rows
                    txOptName.Text = row_op("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)
            Next
            ' After the records, the rack rows for the same reference and container number are
            ' read, and the sub-detail list is cleared and rebuilt.
            SelStr = "Select * from baplie_rack_det where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(doc_no, "'", "''") & "'"
            ds = Conn.SelectDataset(SelStr, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            Conn.CloseConnection(SqlConn)
            lsSubDet.Items.Clear()
            For Each dr In dt.Rows
                ' Column 0 is left empty so that columns 3 to 6 hold rack number, weight,
                ' description and sequence, the positions lsSubDet_Click reads back.
                AnyData = {"", dr("reference_no").ToString, dr("container_no").ToString, dr("rack_no").ToString, gen.FormatNumber(dr("container_wt").ToString, "1"), dr("rack_description").ToString, dr("seq_no").ToString}
                wItem = New ListViewItem(AnyData)
                lsSubDet.Items.Add(wItem)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Copies columns 3 to 6 of the selected rack row into the rack edit boxes without touching the
    ''' database. It also stores the row's list position in indexUpdate, so later code can tell
    ''' which rack row was picked.
    ''' </summary>
    Private Sub lsSubDet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsSubDet.Click
        Dim ds As DataSet

        If lsSubDet.SelectedItems.Count > 0 Then
            ds = New DataSet
            With lsSubDet
                txRackNo.Text = .SelectedItems(0).SubItems(3).Text
                txtContWt.Text = .SelectedItems(0).SubItems(4).Text
                txRackDesc.Text = .SelectedItems(0).SubItems(5).Text
                txSDSeq.Text = .SelectedItems(0).SubItems(6).Text

                indexUpdate = .SelectedItems(0).Index
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reloads the ISO type list each time it drops down, showing descriptions with codes as
    ''' values. When the box already has text, SetCursorDDL gets the typed code as a Where clause,
    ''' and its result is searched for as exact item text. The search starts after index 1 when
    ''' there are more than two items and otherwise from the top, and only a match above index 0 is
    ''' selected.
    ''' </summary>
    Private Sub cbISOType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.DropDown
        Dim dataSql As String = ""

        If cbISOType.Text = "" Then
            dataSql = " Select ISOType_Desc as Show,ISOType_Code  from ISOType "
            Set_Dropdown(dataSql, "ISOType", cbISOType, "Show", "ISOType_Code")
        Else
            dataSql = " Select ISOType_Desc as Show,ISOType_Code  from ISOType "
            Dim ISOTypeCode As String = ""
            ISOTypeCode = SetCursorDDL(dataSql, "tbl_Port", " Where ISOType_Code = '" & Replace(cbISOType.Text, "'", "''") & "'")
            Set_Dropdown(dataSql, "ISOType", cbISOType, "Show", "ISOType_Code")
            Dim ix As Integer = cbISOType.FindStringExact((ISOTypeCode), If(cbISOType.Items.Count > 2, 1, -1))
            If ix > 0 Then
                cbISOType.SelectedIndex = ix
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key handling for the ISO type, length and height boxes is passed to DDLshowlist with the
    ''' pressed key.
    ''' </summary>
    Private Sub cbISOType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbISOType.KeyDown
        DDLshowlist(cbISOType, e)
    End Sub

    ''' <summary>
    ''' On leaving, a blank ISO type also blanks txISOType, and otherwise a selected code reloads
    ''' the list through Set_Dropdown2 with only that code. The size-type rebuild is then run
    ''' directly, so it happens here and again when the LostFocus event itself fires.
    ''' </summary>
    Private Sub cbISOType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.Leave
        If cbISOType.Text = "" Then
            txISOType.Text = ""
        ElseIf cbISOType.SelectedValue IsNot Nothing Then
            Dim dataSql As String = ""
            dataSql = " Select ISOType_Code from ISOType where ISOType_Code = '" & Replace(cbISOType.SelectedValue.ToString, "'", "''") & "'"
            Set_Dropdown2(dataSql, "ISOType", cbISOType, "ISOType_Code")
        End If

        cbISOType_LostFocus(sender, e)
    End Sub

    ''' <summary>
    ''' Rebuilds the size-type code as length character, height/width character and ISO type text,
    ''' but only when ISO type, height and length are all filled. For example, length "40'", height
    ''' "9'6''", txW "8" and ISO type "G1" give "4" + "5" + "G1" = "45G1". With txW blank, the
    ''' height character becomes "E", giving "4EG1".
    ''' </summary>
    Private Sub cbISOType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.LostFocus
        If cbISOType.Text <> "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            Dim LenCode As String = ""
            Dim Code1 As String = ""
            Dim Code2 As String = ""
            ' A length text outside this list leaves LenCode empty, so the built code is one
            ' character short.
            Select Case cbLen.Text
                Case "10'"
                    LenCode = "1"
                Case "20'"
                    LenCode = "2"
                Case "30'"
                    LenCode = "3"
                Case "40'"
                    LenCode = "4"
                Case "24'"
                    LenCode = "B"
                Case "24'6''"
                    LenCode = "C"
                Case "41'"
                    LenCode = "G"
                Case "43'"
                    LenCode = "H"
                Case "45'"
                    LenCode = "L"
                Case "48'"
                    LenCode = "M"
                Case "49'"
                    LenCode = "N"
            End Select
            ' For heights "8'", "4'3''" and "<=4'" only width "8" sets a character, and any other
            ' width leaves Code1 empty. ">9'6''" and "4'3''" both give "6" at width 8.
            Select Case cbHigh.Text
                Case "8'"
                    If txW.Text = "8" Then
                        Code1 = "0"
                    End If
                Case "8'6''"
                    If txW.Text = "8" Then
                        Code1 = "2"
                    Else
                        Code1 = "C"
                    End If
                Case "9'"
                    If txW.Text = "8" Then
                        Code1 = "4"
                    Else
                        Code1 = "D"
                    End If
                Case "9'6''"
                    If txW.Text = "8" Then
                        Code1 = "5"
                    Else
                        Code1 = "E"
                    End If
                Case ">9'6''"
                    If txW.Text = "8" Then
                        Code1 = "6"
                    Else
                        Code1 = "F"
                    End If
                Case "4'3''"
                    If txW.Text = "8" Then
                        Code1 = "6"
                    End If
                Case "<=4'"
                    If txW.Text = "8" Then
                        Code1 = "8"
                    End If
            End Select

            cbContSizeType.Text = LenCode + Code1 + cbISOType.Text
        End If
    End Sub

    Private Sub cbLen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbLen.KeyDown
        DDLshowlist(cbLen, e)
    End Sub

    Private Sub cbLen_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLen.LostFocus
        ' On leaving the length box, the length character follows the same table as the ISO type
        ' handler when an ISO type is set.
        If cbISOType.Text <> "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            Dim LenCode As String = ""
            Dim Code1 As String = ""
            Dim Code2 As String = ""
            ' Here the length character comes from conLenToCode with 1 as its second argument,
            ' rather than 2 as used when a record is loaded.
            LenCode = conLenToCode(cbLen.Text, 1)
            Select Case cbHigh.Text
                Case "8'"
                    If txW.Text = "8" Then
                        Code1 = "0"
                    End If
                Case "8'6''"
                    If txW.Text = "8" Then
                        Code1 = "2"
                    Else
                        Code1 = "C"
                    End If
                Case "9'"
                    If txW.Text = "8" Then
                        Code1 = "4"
                    Else
                        Code1 = "D"
                    End If
                Case "9'6''"
                    If txW.Text = "8" Then
                        Code1 = "5"
                    Else
                        Code1 = "E"
                    End If
                Case ">9'6''"
                    If txW.Text = "8" Then
                        Code1 = "6"
                    Else
                        Code1 = "F"
                    End If
                Case "4'3''"
                    If txW.Text = "8" Then
                        Code1 = "6"
                    End If
                Case "<=4'"
                    If txW.Text = "8" Then
                        Code1 = "8"
                    End If
            End Select
            cbContSizeType.Text = LenCode + Code1 + cbISOType.Text
        ElseIf cbISOType.Text = "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            Dim LenCode As String = ""
            Dim Code1 As String = ""
            Dim Code2 As String = ""
            Select Case cbLen.Text
                Case "20'"
                    LenCode = "2"
                Case "40'"
                    LenCode = "4"
                Case "45'"
                    LenCode = "L"
            End Select
            Select Case cbHigh.Text
                Case "8'"
                    If txW.Text = "8" Then
                        Code1 = "0"
                    End If
                Case "8'6''"
                    If txW.Text = "8" Then
                        Code1 = "2"
                    Else
                        Code1 = "C"
                    End If
                Case "9'"
                    If txW.Text = "8" Then
                        Code1 = "4"
                    Else
                        Code1 = "D"
                    End If
                Case "9'6''"
                    If txW.Text = "8" Then
                        Code1 = "5"
                    Else
                        Code1 = "E"
                    End If
                Case ">9'6''"
                    If txW.Text = "8" Then
                        Code1 = "6"
                    Else
                        Code1 = "F"
                    End If
                Case "4'3''"
                    If txW.Text = "8" Then
                        Code1 = "6"
                    End If
                Case "<=4'"
                    If txW.Text = "8" Then
                        Code1 = "8"
                    End If
            End Select
            cbContSizeType.Text = LenCode + Code1 + "00"
        End If
    End Sub

    Private Sub cbHigh_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbHigh.KeyDown
        DDLshowlist(cbHigh, e)
    End Sub

End Class
