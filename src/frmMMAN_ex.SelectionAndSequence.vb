' Fills the bill-of-lading detail part of the manifest form. Selecting a row in lsMMAN reads that
' bill, its newest customs response, its containers and its freight through Conn, and fills the
' editing controls. The four party-country combo boxes share one pattern: they fill their list on
' drop-down and reselect the typed code. Re-sequencing renumbers seq_no for the bills under
' txRefno and reloads the grid through Set_DataGrid. SqlConn, ds, dt and dr are not local, so each
' query here replaces the previous result and connection.
Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Loads everything shown for one bill of lading: the bill row, its latest customs response,
    ''' party countries, cargo lookups, containers and freight. The bill number comes from column 1
    ''' of the first selected item, and the reference from txRefno.
    ''' </summary>
    Private Sub lsMMAN_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsMMAN.ItemSelectionChanged
        ' Fires on deselection as well as selection, so all work is guarded by the SelectedItems
        ' count check below; with nothing selected the controls keep their previous values.
        Dim StrQuery As String = ""
        Dim sBL As String = ""

        If lsMMAN.SelectedItems.Count > 0 Then
            SqlConn = Conn.OpenConnection("")

            ' Column 1 of the list row holds the bill number; it becomes the key for all three
            ' queries, together with txRefno.
            sBL = lsMMAN.SelectedItems(0).SubItems(1).Text
            StrQuery = "Select * from hman_bl_edi where reference_no = '" & txRefno.Text.Replace("'", "''") & "' and bl_no = '" & sBL.Replace("'", "''") & "'"
            ds = Conn.SelectDataset(StrQuery, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")

            ' Clearing runs before the loop, so when no hman_bl_edi row matches, the controls stay
            ' as EmptyField leaves them.
            EmptyField()

            For Each dr In dt.Rows
                Dim dsCn As New DataSet
                Dim dtCn As New DataTable
                Dim strCn As String = ""

                Dim dsRes As New DataSet
                Dim dtRes As New DataTable
                ' TOP 1 with created_date descending picks the newest MBL/TCD response for this
                ' bill, e.g. of three responses only the last one created is shown.
                Dim StrRes As String = " Select top 1 msg_desc from response_msg Where reference_no = '" & txRefno.Text.Replace("'", "''") & "' and doc_type = '" & "MBL" & "' and DepartID = '" & "TCD" & "' and doc_no = '" & dr("bl_no").ToString().Replace("'", "''") & "'  order by created_date desc"
                dsRes = Conn.SelectDataset(StrRes, "response_msg", SqlConn)
                dtRes = dsRes.Tables("response_msg")

                Conn.CloseConnection(SqlConn)

                txResponse.Text = ""
                ' The query returns at most one row, so this loop runs zero or one times; with no
                ' response on record txResponse stays empty.
                For Each objHead As Object In dtRes.Rows
                    txResponse.Text = objHead("msg_desc").ToString()
                Next
                ' Black is set first so that red from a previously selected bill does not carry
                ' over when RedStatus is not "1".
                txResponse.ForeColor = Color.Black
                If dr("RedStatus").ToString = "1" Then
                    txResponse.ForeColor = Color.Red
                End If

                txBLNo.Text = dr("bl_no").ToString()
                ' Keeps a second copy of the bill number exactly as loaded, apart from txBLNo.
                txBLNo_old.Text = dr("bl_no").ToString()
                txPOD.Text = dr("port_of_discharge").ToString()
                txPOL.Text = dr("pol").ToString()
                txDel.Text = dr("delivery_place").ToString()
                txGross.Text = gen.FormatNumber(dr("gwt").ToString(), "1")
                txMeasure.Text = gen.FormatNumber(dr("measurement").ToString(), "1")
                txPackage.Text = gen.FormatNumber(dr("no_of_pkg").ToString(), "3")
                txShipper.Text = dr("shipper_detail").ToString()
                txShipper_all.Text = dr("shipper_all_desc").ToString()
                txShipperCode.Text = dr("shipping_code").ToString()
                txConsignee.Text = dr("cnee_detail").ToString()
                txCnee_all.Text = dr("consignee_all_desc").ToString()
                txConsigneeCode.Text = dr("consignee_code").ToString()
                txNotify.Text = dr("notify_detail").ToString()
                txNotify_all.Text = dr("notify_all_desc").ToString()
                txNotifyCode.Text = dr("notify_code").ToString()
                ' Reading a column that is not in the DataRow throws, so a result without
                ' applicant_detail falls back to the all-description text.
                Try
                    txApplicant.Text = dr("applicant_detail").ToString()
                Catch ex As Exception
                    txApplicant.Text = dr("applicant_all_desc").ToString()
                End Try
                txApplicant_all.Text = dr("applicant_all_desc").ToString()
                txApplicantCode.Text = dr("applicant_code").ToString()

                ' The stored country wins; only when it is blank is cust_country read from the
                ' customer whose code was just put in txShipperCode. An unknown code leaves the
                ' box blank.
                If dr("shipper_country").ToString = "" Then
                    strCn = "Select * from customer Where cust_code = '" & txShipperCode.Text.Replace("'", "''") & "'"
                    dsCn = Conn.SelectDataset(strCn, "shpcn", SqlConn)
                    dtCn = dsCn.Tables("shpcn")

                    If dtCn.Rows.Count > 0 Then
                        cbShpCn.Text = dtCn.Rows(0).Item("cust_country").ToString()
                    Else
                        cbShpCn.Text = ""
                    End If
                Else
                    cbShpCn.Text = dr("shipper_country").ToString()
                End If

                If dr("cnee_country").ToString = "" Then
                    strCn = "Select * from customer Where cust_code = '" & txConsigneeCode.Text.Replace("'", "''") & "'"
                    dsCn = Conn.SelectDataset(strCn, "cneecn", SqlConn)
                    dtCn = dsCn.Tables("cneecn")

                    If dtCn.Rows.Count > 0 Then
                        cbCneeCn.Text = dtCn.Rows(0).Item("cust_country").ToString()
                    Else
                        cbCneeCn.Text = ""
                    End If
                Else
                    cbCneeCn.Text = dr("cnee_country").ToString()
                End If

                If dr("notify_country").ToString = "" Then
                    strCn = "Select * from customer Where cust_code = '" & txNotifyCode.Text.Replace("'", "''") & "'"
                    dsCn = Conn.SelectDataset(strCn, "noticn", SqlConn)
                    dtCn = dsCn.Tables("noticn")

                    If dtCn.Rows.Count > 0 Then
                        cbNotiCn.Text = dtCn.Rows(0).Item("cust_country").ToString()
                    Else
                        cbNotiCn.Text = ""
                    End If
                Else
                    cbNotiCn.Text = dr("notify_country").ToString()
                End If

                ' The applicant's country is taken from the container_opt_branch column, falling
                ' back to the customer record for txApplicantCode.
                If dr("container_opt_branch").ToString = "" Then
                    strCn = "Select * from customer Where cust_code = '" & txApplicantCode.Text.Replace("'", "''") & "'"
                    dsCn = Conn.SelectDataset(strCn, "appcn", SqlConn)
                    dtCn = dsCn.Tables("appcn")

                    If dtCn.Rows.Count > 0 Then
                        cbAppCn.Text = dtCn.Rows(0).Item("cust_country").ToString()
                    Else
                        cbAppCn.Text = ""
                    End If
                Else
                    cbAppCn.Text = dr("container_opt_branch").ToString()
                End If

                txGoods.Text = dr("goods_desc").ToString()
                txMarkNo.Text = dr("marks_no").ToString()
                txUCR.Text = dr("UCR").ToString()
                ' The four status boxes are copied from list columns 8 to 11 of the selected row,
                ' not from the database row.
                txStatus.Text = lsMMAN.SelectedItems(0).SubItems(8).Text
                txStatus_bkk.Text = lsMMAN.SelectedItems(0).SubItems(9).Text
                txStatus_lcb.Text = lsMMAN.SelectedItems(0).SubItems(10).Text
                txStatus_md.Text = lsMMAN.SelectedItems(0).SubItems(11).Text

                Dim strsql2 As String = ""
                strsql2 = " Select CARGOTYPE_CODE,CARGOTYPE_DESC from cargo_type "
                ' The cargo type list is reloaded on every selection before SelectedValue is set,
                ' so the stored code can be matched against the fresh items.
                Set_Dropdown(strsql2, "cargo_type", cbCargoType, "CARGOTYPE_DESC", "CARGOTYPE_CODE")
                cbCargoType.SelectedValue = dr("cargo_type").ToString()
                ' Only cargo type "2" enables the UN number and IMO class boxes; any other code
                ' disables them.
                If dr("cargo_type").ToString = "2" Then
                    cbUNNo.Enabled = True
                    cbIMOClass.Enabled = True
                Else
                    cbUNNo.Enabled = False
                    cbIMOClass.Enabled = False
                End If

                strsql2 = " Select CARGOMOVE_CODE,CARGOMOVE_DESC from cargo_movement "
                Set_Dropdown(strsql2, "cargo_movement", cbMovement, "CARGOMOVE_DESC", "CARGOMOVE_CODE")
                cbMovement.SelectedValue = dr("cargo_movment").ToString()

                ' The shed list is limited to the single lodgement code stored on the bill, so the
                ' combo holds at most that code rather than every shed.
                strsql2 = " Select lodgement_code from port_lodgement where lodgement_code = '" & dr("shed_no").ToString().Replace("'", "''") & "'"
                Set_Dropdown(strsql2, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")
                cbShed.SelectedValue = dr("shed_no").ToString()

                ' The UN and IMO lists are likewise filtered to the stored code, and Text is then
                ' set directly, so a code missing from its table still appears in the box.
                strsql2 = " Select un_code from unclass where un_code = '" & dr("un_number").ToString().Replace("'", "''") & "'"
                Set_Dropdown(strsql2, "unclass", cbUNNo, "un_code", "un_code")
                cbUNNo.Text = dr("un_number").ToString()

                strsql2 = " Select imo_code from imoclass where imo_code = '" & dr("imo_class").ToString().Replace("'", "''") & "'"
                Set_Dropdown(strsql2, "imoclass", cbIMOClass, "imo_code", "imo_code")
                cbIMOClass.Text = dr("imo_class").ToString()
                cbGUnit.Text = dr("wt_unit").ToString()
                cbMUnit.Text = dr("measurement_unit").ToString()
                cbPUnit.Text = dr("pkg_unit").ToString()
            Next

            ' The container rows are read with the same reference and bill number.
            emptySDetail()
            StrQuery = "Select * from hman_cont_det where reference_no = '" & txRefno.Text.Replace("'", "''") & "' and bl_no = '" & sBL.Replace("'", "''") & "'"
            ds = Conn.SelectDataset(StrQuery, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            ' Clearing first keeps containers of the previously selected bill out of the list.
            lsSubDet.Items.Clear()
            For Each dr In dt.Rows

                ' Column 0 is left blank and the nine fields follow in fixed order (seq_no,
                ' reference, bill, container, status, rack, cargo type, IMO, UN), so other code
                ' reading lsSubDet columns depends on this order.
                AnyData = New String() {"", dr("seq_no").ToString(), dr("reference_no").ToString(), dr("bl_no").ToString _
                                    , dr("container_no").ToString(), dr("container_status").ToString(), dr("rack_indicator").ToString(), dr("cargo_type").ToString _
                                    , dr("imo_class").ToString(), dr("un_no").ToString()}
                wItem = New ListViewItem(AnyData)
                lsSubDet.Items.Add(wItem)

            Next

            emptyFgroup()
            StrQuery = "Select * from hman_freight_det where reference_no = '" & txRefno.Text.Replace("'", "''") & "' and bl_no = '" & sBL.Replace("'", "''") & "'"
            ds = Conn.SelectDataset(StrQuery, "SelF", SqlConn)
            dt = ds.Tables("SelF")
            ' If more than one freight row exists, each pass overwrites the boxes and the last row
            ' read is what stays shown, along with its seq_no in txFSeq.
            For Each dr In dt.Rows

                txFrieght.Text = gen.FormatNumber(dr("total_freight").ToString(), "1")
                txBasic.Text = gen.FormatNumber(dr("basic_freight").ToString(), "1")
                txBAF.Text = gen.FormatNumber(dr("baf").ToString(), "1")
                txCAF.Text = gen.FormatNumber(dr("caf").ToString(), "1")
                txTHC.Text = gen.FormatNumber(dr("thc_charge").ToString(), "1")
                txCY.Text = gen.FormatNumber(dr("cy_charge").ToString(), "1")
                txCFS.Text = gen.FormatNumber(dr("cfs_charge").ToString(), "1")
                cbCurrFrieght.Text = dr("currency_total_freight").ToString()
                cbCurrBasic.Text = dr("currency_basic_freight").ToString()
                cbCurrBAF.Text = dr("currency_baf").ToString()
                cbCurrCAF.Text = dr("currency_caf").ToString()
                cbCurrTHC.Text = dr("currency_thc").ToString() ' อัพเดท THC
                cbCurrCY.Text = dr("currency_cy").ToString()
                cbCurrCFS.Text = dr("currency_cfs").ToString()
                txFSeq.Text = dr("seq_no").ToString
            Next
            Conn.CloseConnection(SqlConn)

            ' Freight editing is enabled only after a bill has been loaded by this handler.
            btFreight.Enabled = True
        End If
    End Sub

    Private Sub cbShpCn_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbShpCn.DropDown
        Dim strsql As String = ""
        ' With an empty box the whole country list is loaded; otherwise SetCursorDDL receives the
        ' typed code as a Where clause and its result is the text searched for after the list is
        ' filled.
        If cbShpCn.Text = "" Then
            strsql = " Select country_code as Show,country_code from country"
            Set_Dropdown(modGParam.strsql, "tblCountry", cbShpCn, "Show", "CountryCode")
        Else
            strsql = " Select country_code as Show,country_code from country"
            Dim sText As String = ""
            sText = SetCursorDDL(strsql, "tbl_Country", " Where country_code = '" & cbShpCn.Text.Replace("'", "''") & "'")
            Set_Dropdown(modGParam.strsql, "tblCountry", cbShpCn, "Show", "CountryCode")
            ' With more than two items the search starts after index 1, otherwise at the start.
            ' Because only an index above 0 is applied, a match on item 0 leaves the selection
            ' unchanged.
            Dim FindIdx As Integer = cbShpCn.FindStringExact(sText, If(cbShpCn.Items.Count > 2, 1, -1))
            If FindIdx > 0 Then
                cbShpCn.SelectedIndex = FindIdx
            End If
        End If
    End Sub

    Private Sub cbShpCn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShpCn.KeyDown
        ' Key handling is passed to DDLshowlist, as for the other three country boxes.
        DDLshowlist(cbShpCn, e)
    End Sub

    ''' <summary>
    ''' Same fill-and-reselect pattern as cbShpCn, applied to the consignee country.
    ''' </summary>
    Private Sub cbCneeCn_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCneeCn.DropDown
        Dim strsql As String = ""
        If cbCneeCn.Text = "" Then
            strsql = " Select country_code as Show,country_code from country"
            Set_Dropdown(modGParam.strsql, "tblCountry", cbCneeCn, "Show", "CountryCode")
        Else
            strsql = " Select country_code as Show,country_code from country"
            Dim sText As String = ""
            sText = SetCursorDDL(strsql, "tbl_Country", " Where country_code = '" & cbCneeCn.Text.Replace("'", "''") & "'")
            Set_Dropdown(modGParam.strsql, "tblCountry", cbCneeCn, "Show", "CountryCode")
            Dim FindIdx As Integer = cbCneeCn.FindStringExact(sText, If(cbCneeCn.Items.Count > 2, 1, -1))
            If FindIdx > 0 Then
                cbCneeCn.SelectedIndex = FindIdx
            End If
        End If
    End Sub
    Private Sub cbCneeCn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCneeCn.KeyDown
        DDLshowlist(cbCneeCn, e)
    End Sub

    ''' <summary>
    ''' Same fill-and-reselect pattern as cbShpCn, applied to the notify-party country.
    ''' </summary>
    Private Sub cbNotiCn_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbNotiCn.DropDown
        Dim strsql As String = ""
        If cbNotiCn.Text = "" Then
            strsql = " Select country_code as Show,country_code from country"
            Set_Dropdown(modGParam.strsql, "tblCountry", cbNotiCn, "Show", "CountryCode")
        Else
            strsql = " Select country_code as Show,country_code from country"
            Dim sText As String = ""
            sText = SetCursorDDL(strsql, "tbl_Country", " Where country_code = '" & cbNotiCn.Text.Replace("'", "''") & "'")
            Set_Dropdown(modGParam.strsql, "tblCountry", cbNotiCn, "Show", "CountryCode")
            Dim FindIdx As Integer = cbNotiCn.FindStringExact(sText, If(cbNotiCn.Items.Count > 2, 1, -1))
            If FindIdx > 0 Then
                cbNotiCn.SelectedIndex = FindIdx
            End If
        End If
    End Sub
    Private Sub cbNotiCn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbNotiCn.KeyDown
        DDLshowlist(cbNotiCn, e)
    End Sub

    ''' <summary>
    ''' Same fill-and-reselect pattern as cbShpCn, applied to the applicant country.
    ''' </summary>
    Private Sub cbAppCn_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAppCn.DropDown
        Dim strsql As String = ""
        If cbAppCn.Text = "" Then
            strsql = " Select country_code as Show,country_code from country"
            Set_Dropdown(modGParam.strsql, "tblCountry", cbAppCn, "Show", "CountryCode")
        Else
            strsql = " Select country_code as Show,country_code from country"
            Dim sText As String = ""
            sText = SetCursorDDL(strsql, "tbl_Country", " Where country_code = '" & cbAppCn.Text.Replace("'", "''") & "'")
            Set_Dropdown(modGParam.strsql, "tblCountry", cbAppCn, "Show", "CountryCode")
            Dim FindIdx As Integer = cbAppCn.FindStringExact(sText, If(cbAppCn.Items.Count > 2, 1, -1))
            If FindIdx > 0 Then
                cbAppCn.SelectedIndex = FindIdx
            End If
        End If
    End Sub
    Private Sub cbAppCn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbAppCn.KeyDown
        DDLshowlist(cbAppCn, e)
    End Sub

    ''' <summary>
    ''' Renumbers the reference's bills as 1, 2, 3 in their current numeric seq_no order, e.g. 2, 5,
    ''' 9 become 1, 2, 3, then reloads the grid.
    ''' </summary>
    Private Sub UpdateSeqNo()
        Dim iNo As Integer
        SqlConn = Conn.OpenConnection("")
        ' CAST to int orders "10" after "9"; a plain text sort would put it before "2".
        Dim StrQuery As String = "Select * from hman_bl_edi where reference_no = '" & txRefno.Text.Replace("'", "''") & "' order by CAST(seq_no AS int)"
        ds = Conn.SelectDataset(StrQuery, "SelBL", SqlConn)
        dt = ds.Tables("SelBL")

        Dim StrUP As String = ""
        For Each dr In dt.Rows
            iNo += 1
            ' Each update matches on reference and bill number, so two rows sharing a bill number
            ' both end with whichever number was written last.
            StrUP = "Update hman_bl_edi Set seq_no = " & iNo.ToString & " Where reference_no = '" & txRefno.Text.Replace("'", "''") & "' and bl_no = '" & dr("bl_no").ToString.Replace("'", "''") & "'"
            Conn.Update_Insert_Delete_Data(StrUP, SqlConn)
        Next
        Set_DataGrid(txRefno.Text)
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Returns the first character whose Asc code is above 128, or an empty string when every
    ''' character is at most 128.
    ''' </summary>
    Private Function FindSpecialChars(ByVal text As String) As String
        Dim strLen As Integer = Len(text)
        Dim StrChar As String = ""
        ' Extract each character from the text string sequentially for checking
        Dim CharIsValid As Boolean = True
        For i As Integer = 1 To strLen
            StrChar = Mid(text, i, 1)
            Dim CharCode As Integer = Asc(StrChar)
            ' Use Asc() Function to get the Code of the given character

            ' Only character with codes between 0 and 127 are pure ASCII
            If CharCode > 128 Then
                ' Using a flag to mark status of the character and in turn the text string
                CharIsValid = False
                ' If any of the character invalid, then exit the loop immediately
                Exit For
            Else
                ' A passing character is cleared to empty at the end of each pass, so only the
                ' offending character survives the Exit For to be returned.
                CharIsValid = True
            End If
            StrChar = ""

        Next
        Return StrChar
    End Function

    Private Function CleanInvalidXmlChars(ByVal text As String)
        ' From xml spec valid chars: 
        ' #x9 | #xA | #xD | [#x20-#xD7FF] | [#xE000-#xFFFD] | [#x10000-#x10FFFF] '
        ' any Unicode character, excluding the surrogate blocks, FFFE, and FFFF. '
        Dim re As String = "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]|[\uD800-\uDBFF](?![\uDC00-\uDFFF])|(?<![\uD800-\uDBFF])[\uDC00-\uDFFF]"
        Return System.Text.RegularExpressions.Regex.Replace(text, re, "")
    End Function
    ''''''''''''''''''' OLD '''''''''''''''''''''
    Private Sub UpdateSeqNo_columnClick()
        ' Numbers bills by their on-screen order in lsMMAN rather than by stored seq_no, so
        ' sorting the list first changes the result.
        SqlConn = Conn.OpenConnection("")
        Dim iNo As Integer
        Dim StrUP As String = ""
        For i = 0 To lsMMAN.Items.Count - 1
            iNo = i + 1
            StrUP = "Update hman_bl_edi Set seq_no = " & iNo.ToString & " Where reference_no = '" & txRefno.Text.Replace("'", "''") & "' and bl_no = '" & lsMMAN.Items(i).SubItems(1).Text.Replace("'", "''") & "'"
            Conn.Update_Insert_Delete_Data(StrUP, SqlConn)
        Next
        Set_DataGrid(txRefno.Text)
        Conn.CloseConnection(SqlConn)
    End Sub
    Private Sub btReSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReSeq.Click
        ' The button runs the seq_no-ordered renumbering, not the list-order version above.
        UpdateSeqNo()
    End Sub

    ''' <summary>
    ''' Returns the index of obj in the combo's items, or -1 when it is absent; mValue does not
    ''' affect the result.
    ''' </summary>
    Public Function FindValue(ByVal cb As System.Windows.Forms.ComboBox, ByVal obj As Object, ByVal mValue As String) As Integer

        If cb.Items.Contains(obj) Then
            Return cb.Items.IndexOf(obj)
        Else
            Return -1
        End If
    End Function

    Private Sub btDOPrint_Click(sender As Object, e As EventArgs)
        ' A blank or whitespace-only reference shows a message and opens no report.
        If Trim(txRefno.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์ Cargo Manifest !!!")
        Else
            ' The reference goes into sReferenceNo before the form is shown, so the report form
            ' can read it.
            sReferenceNo = txRefno.Text
            Frm_DOReport.Show()
        End If

    End Sub
End Class
