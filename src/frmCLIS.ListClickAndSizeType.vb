' Loads one container's BAPLIE detail into the edit fields when a row of lsCLIS is clicked, then
' lists its rack lines in lsSubDet, whose click copies a rack line into its own fields. The other
' handlers keep cbContSizeType in step with the length, height and ISO type combos. On leaving
' cbISOType or cbLen, they join a length code, a height code chosen by whether txW holds "8", and
' the type code into the size-type string. Loading works the other way: when the separate columns
' are empty, a stored size-type is split into characters to seed those combos.
Partial Public Class frmCLIS
    Inherits System.Windows.Forms.Form

    Private Sub lsCLIS_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsCLIS.Click
        Dim strSQLstring As String = ""
        ' Nothing happens when the click lands with no row selected; otherwise the first selected
        ' row drives every lookup below.
        If lsCLIS.SelectedItems.Count > 0 Then
            SqlConn = Conn.OpenConnection("")
            ' Column 1 of the list row holds the container number, used here and again to pick the
            ' rack lines at the end of the method.
            Dim doc_no As String = lsCLIS.SelectedItems.Item(0).SubItems(1).Text
            ' Single quotes are doubled in each value so it stays inside its quoted SQL literal;
            ' the same pattern recurs in every query built in this file.
            strSQLstring = "Select * from baplie_bl_edi where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(doc_no, "'", "''") & "'"
            ds = Conn.SelectDataset(strSQLstring, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            ' Fields are cleared before filling, so if the query returns no row the form shows
            ' empty fields rather than the previous container.
            Call EmptyField()

            ' Each returned row overwrites the same fields, so with several rows the last one is
            ' what stays on screen.
            For Each dr In dt.Rows
                Dim ds2 As New DataSet
                Dim dt2 As New DataTable
                Dim strSQLstring2 As String
                ' Takes only the newest CLS response for this container, ordered by created_date
                ' descending, so txResponse shows the latest message or stays empty when there is
                ' none.
                strSQLstring2 = " Select top 1 msg_desc from response_msg Where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and doc_type = 'CLS' and DepartID = 'TCD' and doc_no = '" & Replace(dr("container_no").ToString, "'", "''") & "' order by created_date desc"
                ds2 = Conn.SelectDataset(strSQLstring2, "response_msg", SqlConn)
                dt2 = ds2.Tables("response_msg")
                Conn.CloseConnection(SqlConn)
                txResponse.Text = ""
                For Each dr2 In dt2.Rows
                    txResponse.Text = dr2("msg_desc").ToString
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
                ' from the database row.
                txStatus_b2b.Text = lsCLIS.SelectedItems(0).SubItems(13).Text
                txStatus.Text = lsCLIS.SelectedItems(0).SubItems(9).Text
                txStatus_bkk.Text = lsCLIS.SelectedItems(0).SubItems(10).Text
                txStatus_lcb.Text = lsCLIS.SelectedItems(0).SubItems(11).Text
                txStatus_md.Text = lsCLIS.SelectedItems(0).SubItems(12).Text


                strSQLstring = ""
                '********************************************************************************
                cbContSizeType.Text = dr("container_sizetype").ToString
                strSQLstring = " Select ISOType_Code,ISOType_Desc from ISOType "
                ' Display and value are both ISOType_Code here, so SelectedValue can be set
                ' straight from a code.
                Call Set_Dropdown(strSQLstring, "ISOType", cbISOType, "ISOType_Code", "ISOType_Code")
                If dr("container_size").ToString = "" Then
                    ' Falls back to characters 3-4 of the size-type when container_size is empty.
                    cbISOType.SelectedValue = Mid(cbContSizeType.Text, 3, 2)
                Else
                    cbISOType.SelectedValue = dr("container_size").ToString
                End If
                If dr("container_length").ToString = "" Then
                    ' With no container_length, the first character of the size-type is turned
                    ' into the length text through conLenToCode.
                    cbLen.Text = conLenToCode(Mid(cbContSizeType.Text, 1, 1), 2)
                Else
                    cbLen.Text = conLenToCode(dr("container_length").ToString, 2)
                End If


                If dr("container_height").ToString = "" Then
                    ' A second character of C to F clears txW; any other sets it to "8". For
                    ' "22G1" the character is "2", so txW becomes "8"; for "4EG1" it is "E" and
                    ' txW is empty. This flag then feeds conHighToCode and the LostFocus builders.
                    Select Case Mid(cbContSizeType.Text, 2, 1)
                        Case "C", "D", "E", "F"
                            txW.Text = ""
                        Case Else
                            txW.Text = "8"
                    End Select
                    cbHigh.Text = conHighToCode(Mid(cbContSizeType.Text, 2, 1), txW.Text, 2)
                Else
                    ' When the height column is present, txW is filled from container_weight
                    ' rather than from the size-type.
                    txW.Text = dr("container_weight").ToString
                    cbHigh.Text = conHighToCode(dr("container_height").ToString, txW.Text, 2)
                End If
                strSQLstring = " Select CONTAINER_ACTION_CODE,CONTAINER_ACTION_DESC from container_action "
                ' Each lookup reloads its combo from its table before SelectedValue is set, so the
                ' stored code is picked only if that table returns it.
                Call Set_Dropdown(strSQLstring, "container_action", cbContAction, "CONTAINER_ACTION_DESC", "CONTAINER_ACTION_CODE")
                cbContAction.SelectedValue = dr("container_action").ToString

                strSQLstring = " Select STATUS,STATUS_DESC,seq_no from container_status "
                ' The status combo is keyed by seq_no, so it is matched against
                ' container_status_seq, while the raw status code goes to txCon_status.
                Call Set_Dropdown(strSQLstring, "status", cbContStatus, "STATUS_DESC", "seq_no")
                cbContStatus.SelectedValue = dr("container_status_seq").ToString
                txCon_status.Text = dr("status").ToString

                strSQLstring = " Select CONTAINER_TYPE_CODE,CONTAINER_TYPE_DESC from container_type "
                Call Set_Dropdown(strSQLstring, "container_type", cbContType, "CONTAINER_TYPE_DESC", "CONTAINER_TYPE_CODE")
                cbContType.SelectedValue = dr("container_type").ToString

                strSQLstring = " Select material_code,material_name from container_material "
                Call Set_Dropdown(strSQLstring, "container_material", cbContMeter, "material_name", "material_code")
                cbContMeter.SelectedValue = dr("container_material").ToString


                ' Shed, UN number, IMO class and operator are loaded with a filter on the stored
                ' value, so each combo holds at most that one code.
                strSQLstring = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(dr("shed_number").ToString, "'", "''") & "'"
                Call Set_Dropdown(strSQLstring, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")
                cbShed.SelectedValue = dr("shed_number").ToString

                strSQLstring = " Select un_code from unclass where un_code = '" & Replace(dr("un_number").ToString, "'", "''") & "'"
                Call Set_Dropdown(strSQLstring, "unclass", cbUNNo, "un_code", "un_code")
                ' Text is set directly, so the stored UN number shows even when unclass has no
                ' matching row.
                cbUNNo.Text = dr("un_number").ToString

                strSQLstring = " Select imo_code from imoclass where imo_code = '" & Replace(dr("imo_class").ToString, "'", "''") & "'"
                Call Set_Dropdown(strSQLstring, "imoclass", cbIMOClass, "imo_code", "imo_code")
                cbIMOClass.Text = dr("imo_class").ToString

                cbGUnit.Text = dr("wt_unit").ToString

                txStatus_seq.Text = dr("container_status_seq").ToString

                Dim ds3 As New DataSet
                Dim dt3 As New DataTable
                Dim strSQLstring3 As String = ""

                strSQLstring = " Select tax_id from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"
                Call Set_Dropdown(strSQLstring, "shipagent", cbOperator, "tax_id", "tax_id")
                cbOperator.SelectedValue = dr("container_opt_tax_id").ToString


                txOptBranch.Text = dr("conrtainer_opt_branch").ToString

                ' The operator's name is fetched with a separate query on the full shipagent row;
                ' if no row matches, txOptName keeps what EmptyField left.
                strSQLstring3 = " Select * from shipagent where tax_id = '" & Replace(dr("container_opt_tax_id").ToString, "'", "''") & "'"
                SqlConn = Conn.OpenConnection("")
                ds3 = Conn.SelectDataset(strSQLstring3, "container_optnm", SqlConn)
                dt3 = ds3.Tables("container_optnm")
                For Each dr2 In dt3.Rows
                    txOptName.Text = dr2("shipagent_name").ToString
                Next
                Conn.CloseConnection(SqlConn)

            Next
            ' Rack lines are keyed by the same reference number and container as the header query,
            ' and the list is cleared first so rows from the previous selection do not remain.
            strSQLstring = "Select * from baplie_rack_det where reference_no = '" & Replace(txRefNo.Text, "'", "''") & "' and container_no = '" & Replace(doc_no, "'", "''") & "'"
            ds = Conn.SelectDataset(strSQLstring, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            lsSubDet.Items.Clear()

            For Each dr In dt.Rows
                ' The array positions set the sub-item indexes that lsSubDet_Click reads: 3
                ' rack_no, 4 formatted container_wt, 5 rack_description, 6 seq_no; index 0 is left
                ' blank.
                AnyData = New String() {"", dr("reference_no").ToString, dr("container_no").ToString, dr("rack_no").ToString, gen.FormatNumber(dr("container_wt").ToString, "1"), dr("rack_description").ToString, dr("seq_no").ToString}

                wItem = New ListViewItem(AnyData)
                lsSubDet.Items.Add(wItem)
            Next
            Conn.CloseConnection(SqlConn)
        End If
    End Sub

    ''' <summary>
    ''' Copies the chosen rack line back into its edit fields, reading the sub-items in the order
    ''' built at the end of lsCLIS_Click.
    ''' </summary>
    Private Sub lsSubDet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lsSubDet.Click
        Dim strSQLString As String
        If lsSubDet.SelectedItems.Count > 0 Then
            Dim ds As New DataSet
            With lsSubDet
                txRackNo.Text = .SelectedItems.Item(0).SubItems(3).Text
                txtContWt.Text = .SelectedItems.Item(0).SubItems(4).Text
                txRackDesc.Text = .SelectedItems.Item(0).SubItems(5).Text
                txSDSeq.Text = .SelectedItems.Item(0).SubItems(6).Text
                ' The selected row's position is kept in indexUpdate and stays recorded until
                ' another row is clicked.
                indexUpdate = .SelectedItems.Item(0).Index
            End With
        End If
    End Sub

    ''' <summary>
    ''' Refills cbISOType each time the list opens, showing descriptions with codes as values.
    ''' </summary>
    Private Sub cbISOType_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.DropDown
        Dim strSQLstring As String = ""

        If cbISOType.Text = "" Then
            strSQLstring = " Select ISOType_Desc as Show,ISOType_Code  from ISOType "
            Call Set_Dropdown(strSQLstring, "ISOType", cbISOType, "Show", "ISOType_Code")
        Else
            strSQLstring = " Select ISOType_Desc as Show,ISOType_Code  from ISOType "
            Dim strSeekString As String
            strSeekString = ""
            ' When text is present, SetCursorDDL is asked for the string to seek, filtered by the
            ' typed code, before the list is rebuilt.
            strSeekString = SetCursorDDL(strSQLstring, "tbl_Port", " Where ISOType_Code = '" & Replace(Me.cbISOType.Text, "'", "''") & "'")
            Call Set_Dropdown(strSQLstring, "ISOType", cbISOType, "Show", "ISOType_Code")
            ' With more than two items the search starts after index 1; with -1 it starts from the
            ' first item. Only a result above 0 is applied, so a match at index 0 never changes
            ' the selection.
            Dim FoundRowIndex As Integer = cbISOType.FindStringExact(strSeekString, If(cbISOType.Items.Count > 2, 1, -1))
            If FoundRowIndex > 0 Then cbISOType.SelectedIndex = FoundRowIndex
        End If
    End Sub

    ''' <summary>
    ''' Keys in cbISOType, cbLen and cbHigh are passed to DDLshowlist together with the combo they
    ''' came from.
    ''' </summary>
    Private Sub cbISOType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbISOType.KeyDown

        DDLshowlist(cbISOType, e)

    End Sub


    ''' <summary>
    ''' On leaving, an empty box clears txISOType; otherwise the list is reloaded with just the
    ''' selected code through Set_Dropdown2.
    ''' </summary>
    Private Sub cbISOType_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.Leave
        Dim strSQLstring As String

        If cbISOType.Text = "" Then
            txISOType.Text = ""
        Else
            strSQLstring = ""
            strSQLstring = " Select ISOType_Code from ISOType where ISOType_Code = '" & Replace(Convert.ToString(cbISOType.SelectedValue), "'", "''") & "'"
            Call Set_Dropdown2(strSQLstring, "ISOType", cbISOType, "ISOType_Code")

        End If

        ' Calls the LostFocus handler directly so the size-type is rebuilt at this point; the
        ' LostFocus event still raises it on its own as well.
        Call cbISOType_LostFocus(sender, e)
    End Sub

    Private Sub cbISOType_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbISOType.LostFocus
        ' The code is rebuilt only when type, height and length all have text; otherwise
        ' cbContSizeType is left untouched.
        If cbISOType.Text <> "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            Dim LenCode As String = ""
            Dim HighCode As String = ""
            Dim WidthCode As String = ""
            Dim len As String
            Dim high As String
            Dim width As String
            len = cbLen.Text
            ' Lengths outside this list leave LenCode empty, so the result loses its first
            ' character.
            Select Case len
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
            high = cbHigh.Text
            ' The height code depends on txW: "8" picks the digit codes, anything else the letters
            ' C to F. For "8'", "4'3''" and "<=4'" there is no letter, so with txW not "8"
            ' HighCode stays empty.
            Select Case high
                Case "8'"
                    If txW.Text = "8" Then
                        HighCode = "0"
                    End If
                Case "8'6''"
                    If txW.Text = "8" Then
                        HighCode = "2"
                    Else
                        HighCode = "C"
                    End If
                Case "9'"
                    If txW.Text = "8" Then
                        HighCode = "4"
                    Else
                        HighCode = "D"
                    End If
                Case "9'6''"
                    If txW.Text = "8" Then
                        HighCode = "5"
                    Else
                        HighCode = "E"
                    End If
                Case ">9'6''"
                    If txW.Text = "8" Then
                        HighCode = "6"
                    Else
                        HighCode = "F"
                    End If
                Case "4'3''"
                    If txW.Text = "8" Then
                        HighCode = "6"
                    End If
                Case "<=4'"
                    If txW.Text = "8" Then
                        HighCode = "8"
                    End If
            End Select

            ' E.g. length "40'", height "9'6''", txW "8" and type "G1" give "4" & "5" & "G1" =
            ' "45G1".
            cbContSizeType.Text = LenCode & HighCode & cbISOType.Text
        End If

    End Sub

    Private Sub cbLen_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbLen.KeyDown

        DDLshowlist(cbLen, e)

    End Sub
    ''' <summary>
    ''' This is the same build as cbISOType_LostFocus, with the same length codes when a type is
    ''' set.
    ''' </summary>
    Private Sub cbLen_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbLen.LostFocus

        ' Here the length code comes from conLenToCode with argument 1 instead of a Select Case
        ' list; the height mapping is the same.
        If cbISOType.Text <> "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            Dim LenCode As String = ""
            Dim HighCode As String = ""
            Dim WidthCode As String = ""
            Dim len As String
            Dim high As String
            Dim width As String
            len = cbLen.Text
            LenCode = conLenToCode(len, 1)
            high = cbHigh.Text
            Select Case high
                Case "8'"
                    If txW.Text = "8" Then
                        HighCode = "0"
                    End If
                Case "8'6''"
                    If txW.Text = "8" Then
                        HighCode = "2"
                    Else
                        HighCode = "C"
                    End If
                Case "9'"
                    If txW.Text = "8" Then
                        HighCode = "4"
                    Else
                        HighCode = "D"
                    End If
                Case "9'6''"
                    If txW.Text = "8" Then
                        HighCode = "5"
                    Else
                        HighCode = "E"
                    End If
                Case ">9'6''"
                    If txW.Text = "8" Then
                        HighCode = "6"
                    Else
                        HighCode = "F"
                    End If
                Case "4'3''"
                    If txW.Text = "8" Then
                        HighCode = "6"
                    End If
                Case "<=4'"
                    If txW.Text = "8" Then
                        HighCode = "8"
                    End If
            End Select
            cbContSizeType.Text = LenCode & HighCode & cbISOType.Text
        ElseIf cbISOType.Text = "" And cbHigh.Text <> "" And cbLen.Text <> "" Then
            Dim LenCode As String = ""
            Dim HighCode As String = ""
            Dim WidthCode As String = ""
            Dim len As String
            Dim high As String
            Dim width As String
            len = cbLen.Text
            ' Only 20', 40' and 45' are mapped in this branch; other lengths leave LenCode empty.
            Select Case len
                Case "20'"
                    LenCode = "2"
                Case "40'"
                    LenCode = "4"
                Case "45'"
                    LenCode = "L"
            End Select
            high = cbHigh.Text
            Select Case high
                Case "8'"
                    If txW.Text = "8" Then
                        HighCode = "0"
                    End If
                Case "8'6''"
                    If txW.Text = "8" Then
                        HighCode = "2"
                    Else
                        HighCode = "C"
                    End If
                Case "9'"
                    If txW.Text = "8" Then
                        HighCode = "4"
                    Else
                        HighCode = "D"
                    End If
                Case "9'6''"
                    If txW.Text = "8" Then
                        HighCode = "5"
                    Else
                        HighCode = "E"
                    End If
                Case ">9'6''"
                    If txW.Text = "8" Then
                        HighCode = "6"
                    Else
                        HighCode = "F"
                    End If
                Case "4'3''"
                    If txW.Text = "8" Then
                        HighCode = "6"
                    End If
                Case "<=4'"
                    If txW.Text = "8" Then
                        HighCode = "8"
                    End If
            End Select

            ' E.g. "20'" and "8'6''" with txW "8" give "2" & "2" & "00" = "2200"; with txW empty
            ' they give "2C00".
            cbContSizeType.Text = LenCode & HighCode & "00"
        End If

    End Sub

    Private Sub cbHigh_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbHigh.KeyDown

        DDLshowlist(cbHigh, e)

    End Sub
End Class
