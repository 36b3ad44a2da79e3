' When a row in the manifest list is selected, this code fills the bill-of-lading editor from the
' database through Conn. It reads the bill header, its newest response message, customer
' countries, container rows and freight charges, all through the form-level SqlConn, ds, dt and dr
' fields. The four country combo boxes reload the country list when opened and try to reselect the
' code already typed. Sequence numbers for every bill under the current reference can be rewritten
' in two ways: by their stored numeric order, or by the order the list currently shows. Both
' rewrites end by refreshing the grid with Set_DataGrid.
Imports System.Data.SqlClient
Imports System.Xml
Imports System.Text.RegularExpressions


Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form


#Region "Declare Variables"
#End Region


#Region "List View"
    ''' <summary>
    ''' Only acts when a row becomes selected; deselection events fall through with no work. The
    ''' bill number comes from sub-item 1 of the selected row and is paired with the reference in
    ''' txRefno for every query below.
    ''' </summary>
    Private Sub lsMMAN_ItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lsMMAN.ItemSelectionChanged

        Dim sBL, sql, temp As String
        sBL = ""
        sql = ""
        If e.IsSelected Then

            SqlConn = Conn.OpenConnection("")
            sBL = lsMMAN.Items(e.ItemIndex).SubItems(1).Text

            ' Both values have single quotes doubled before being placed inside the quoted SQL
            ' literals, so a bill such as O'B1 is matched as written.
            sql = "Select * from hman_bl_edi where reference_no = '" & Me.txRefno.Text.Replace("'", "''") & "' and bl_no = '" & sBL.Replace("'", "''") & "'"
            ds = Conn.SelectDataset(sql, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")

            ' The panel is emptied before any row is read, so a bill with no header row leaves
            ' whatever EmptyField sets.
            EmptyField()

            ' If several header rows match, each one overwrites the same controls, so the last row
            ' read is what stays on screen.
            For Each dr In dt.Rows
                Dim dsTempCountry As New DataSet
                Dim dtTempCountry As New DataTable
                Dim sqlTempCountry As String = ""

                Dim dsTempRes As New DataSet
                Dim dtTempRes As New DataTable

                ' Ordering by created_date descending and taking top 1 yields only the newest MBL
                ' message for department TCD for this bill.
                sql = " Select top 1 msg_desc from response_msg Where reference_no = '" & Me.txRefno.Text.Replace("'", "''") & "' and doc_type = 'MBL' and DepartID = 'TCD' and doc_no = '" & dr("bl_no").ToString.Replace("'", "''") & "'  order by created_date desc"
                dsTempRes = Conn.SelectDataset(sql, "response_msg", SqlConn)
                dtTempRes = dsTempRes.Tables("response_msg")

                Conn.CloseConnection(SqlConn)

                ' Cleared first so that a bill with no response row shows an empty box rather than
                ' the previous bill's message.
                Me.txResponse.Text = ""
                For Each objHead As Object In dtTempRes.Rows
                    Me.txResponse.Text = objHead("msg_desc").ToString
                Next

                ' Colour is reset to black for every bill and turned red only when RedStatus reads
                ' "1".
                Me.txResponse.ForeColor = Color.Black

                If dr("RedStatus").ToString = "1" Then
                    Me.txResponse.ForeColor = Color.Red
                End If

                Me.txBLNo.Text = dr("bl_no").ToString
                Me.txBLNo_old.Text = dr("bl_no").ToString
                Me.txPOD.Text = dr("port_of_discharge").ToString
                Me.txPOL.Text = dr("pol").ToString
                Me.txDel.Text = dr("delivery_place").ToString
                ' Weight and measurement share the "1" format argument of gen.FormatNumber, while
                ' the package count uses "3".
                Me.txGross.Text = gen.FormatNumber(dr("gwt").ToString, "1")
                Me.txMeasure.Text = gen.FormatNumber(dr("measurement").ToString, "1")

                Me.txPackage.Text = gen.FormatNumber(dr("no_of_pkg").ToString, "3")
                Me.txShipper.Text = dr("shipper_detail").ToString
                Me.txShipper_all.Text = dr("shipper_all_desc").ToString
                Me.txShipperCode.Text = dr("shipping_code").ToString
                Me.txConsignee.Text = dr("cnee_detail").ToString
                Me.txCnee_all.Text = dr("consignee_all_desc").ToString
                Me.txConsigneeCode.Text = dr("consignee_code").ToString
                Me.txNotify.Text = dr("notify_detail").ToString
                Me.txNotify_all.Text = dr("notify_all_desc").ToString
                Me.txNotifyCode.Text = dr("notify_code").ToString

                ' If reading applicant_detail throws, for example when the row has no such column,
                ' the applicant box falls back to applicant_all_desc.
                Try
                    Me.txApplicant.Text = dr("applicant_detail").ToString
                Catch ex As Exception
                    Me.txApplicant.Text = dr("applicant_all_desc").ToString
                End Try

                Me.txApplicant_all.Text = dr("applicant_all_desc").ToString
                Me.txApplicantCode.Text = dr("applicant_code").ToString

                ' A stored country wins. When it is blank, the customer table is searched by the
                ' shipper code just placed in txShipperCode, and the first match's cust_country is
                ' used. For example, shipper_country "" with a matching code shows that customer's
                ' country, and no match leaves the box blank.
                If dr("shipper_country").ToString = "" Then

                    sqlTempCountry = "Select * from customer Where cust_code = '" & Me.txShipperCode.Text.Replace("'", "''") & "'"
                    dsTempCountry = Conn.SelectDataset(sqlTempCountry, "shpcn", SqlConn)
                    dtTempCountry = dsTempCountry.Tables("shpcn")

                    If dtTempCountry.Rows.Count > 0 Then
                        Me.cbShpCn.Text = dtTempCountry.Rows(0).Item("cust_country").ToString
                    Else
                        Me.cbShpCn.Text = ""
                    End If

                Else
                    Me.cbShpCn.Text = dr("shipper_country").ToString
                End If

                ' Same rule for the consignee: the stored cnee_country wins, otherwise the
                ' customer lookup uses txConsigneeCode.
                If dr("cnee_country").ToString = "" Then

                    sqlTempCountry = "Select * from customer Where cust_code = '" & Me.txConsigneeCode.Text.Replace("'", "''") & "'"
                    dsTempCountry = Conn.SelectDataset(sqlTempCountry, "cneecn", SqlConn)
                    dtTempCountry = dsTempCountry.Tables("cneecn")

                    If dtTempCountry.Rows.Count > 0 Then
                        Me.cbCneeCn.Text = dtTempCountry.Rows(0).Item("cust_country").ToString
                    Else
                        Me.cbCneeCn.Text = ""
                    End If

                Else
                    Me.cbCneeCn.Text = dr("cnee_country").ToString
                End If

                ' Same rule for the notify party, using notify_country or a lookup by
                ' txNotifyCode.
                If dr("notify_country").ToString = "" Then

                    sqlTempCountry = "Select * from customer Where cust_code = '" & Me.txNotifyCode.Text.Replace("'", "''") & "'"
                    dsTempCountry = Conn.SelectDataset(sqlTempCountry, "noticn", SqlConn)
                    dtTempCountry = dsTempCountry.Tables("noticn")

                    If dtTempCountry.Rows.Count > 0 Then
                        Me.cbNotiCn.Text = dtTempCountry.Rows(0).Item("cust_country").ToString
                    Else
                        Me.cbNotiCn.Text = ""
                    End If

                Else
                    Me.cbNotiCn.Text = dr("notify_country").ToString
                End If

                ' The applicant country is read from the container_opt_branch column; only when
                ' that column is blank is the customer lookup by applicant code used.
                If dr("container_opt_branch").ToString = "" Then

                    sqlTempCountry = "Select * from customer Where cust_code = '" & Me.txApplicantCode.Text.Replace("'", "''") & "'"
                    dsTempCountry = Conn.SelectDataset(sqlTempCountry, "appcn", SqlConn)
                    dtTempCountry = dsTempCountry.Tables("appcn")

                    If dtTempCountry.Rows.Count > 0 Then
                        Me.cbAppCn.Text = dtTempCountry.Rows(0).Item("cust_country").ToString
                    Else
                        Me.cbAppCn.Text = ""
                    End If

                Else
                    Me.cbAppCn.Text = dr("container_opt_branch").ToString
                End If


                Me.txGoods.Text = dr("goods_desc").ToString
                Me.txMarkNo.Text = dr("marks_no").ToString
                Me.txUCR.Text = dr("UCR").ToString
                ' The four status boxes are copied from sub-items 8 to 11 of the selected list
                ' row, not from the database row.
                Me.txStatus.Text = e.Item.SubItems(8).Text
                Me.txStatus_bkk.Text = e.Item.SubItems(9).Text
                Me.txStatus_lcb.Text = e.Item.SubItems(10).Text
                Me.txStatus_md.Text = e.Item.SubItems(11).Text

                temp = ""
                temp = " Select CARGOTYPE_CODE,CARGOTYPE_DESC from cargo_type "
                ' The cargo-type list is bound before SelectedValue is set, because SelectedValue
                ' can only pick a code that is already among the bound items.
                Set_Dropdown(temp, "cargo_type", cbCargoType, "CARGOTYPE_DESC", "CARGOTYPE_CODE")

                Me.cbCargoType.SelectedValue = dr("cargo_type").ToString
                ' Only cargo type "2" enables the UN number and IMO class boxes; every other value
                ' disables both.
                If dr("cargo_type").ToString = "2" Then
                    Me.cbUNNo.Enabled = True
                    Me.cbIMOClass.Enabled = True
                Else
                    Me.cbUNNo.Enabled = False
                    Me.cbIMOClass.Enabled = False
                End If

                temp = " Select CARGOMOVE_CODE,CARGOMOVE_DESC from cargo_movement "
                Set_Dropdown(temp, "cargo_movement", cbMovement, "CARGOMOVE_DESC", "CARGOMOVE_CODE")

                Me.cbMovement.SelectedValue = dr("cargo_movment").ToString
                ' The shed, UN and IMO lists are filled with just the row whose code equals the
                ' stored value, so each list holds at most that one entry before it is selected.
                temp = " Select lodgement_code from port_lodgement where lodgement_code = '" & dr("shed_no").ToString.Replace("'", "''") & "'"
                Set_Dropdown(temp, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")

                Me.cbShed.SelectedValue = dr("shed_no").ToString

                temp = " Select un_code from unclass where un_code = '" & dr("un_number").ToString.Replace("'", "''") & "'"
                Set_Dropdown(temp, "unclass", cbUNNo, "un_code", "un_code")

                Me.cbUNNo.Text = dr("un_number").ToString
                temp = " Select imo_code from imoclass where imo_code = '" & dr("imo_class").ToString.Replace("'", "''") & "'"
                Set_Dropdown(temp, "imoclass", cbIMOClass, "imo_code", "imo_code")

                Me.cbIMOClass.Text = dr("imo_class").ToString

                Me.cbGUnit.Text = dr("wt_unit").ToString
                Me.cbMUnit.Text = dr("measurement_unit").ToString
                Me.cbPUnit.Text = dr("pkg_unit").ToString
            Next

            ' Container rows for the same reference and bill are loaded next into lsSubDet, which
            ' is cleared first so rows never pile up across selections.
            emptySDetail()

            sql = "Select * from hman_cont_det where reference_no = '" & Me.txRefno.Text.Replace("'", "''") & "' and bl_no = '" & sBL.Replace("'", "''") & "'"
            ds = Conn.SelectDataset(sql, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            Me.lsSubDet.Items.Clear()

            For Each dr In dt.Rows
                ' Column 0 is left empty; the remaining sub-items follow the order seq_no,
                ' reference_no, bl_no, container_no, status, rack indicator, cargo type, IMO class
                ' and UN number.
                AnyData = {"", dr("seq_no").ToString, dr("reference_no").ToString, dr("bl_no").ToString, dr("container_no").ToString, _
                           dr("container_status").ToString, dr("rack_indicator").ToString, dr("cargo_type").ToString, _
                           dr("imo_class").ToString, dr("un_no").ToString}
                wItem = New ListViewItem(AnyData)
                Me.lsSubDet.Items.Add(wItem)
            Next

            emptyFgroup()

            ' Freight charges are read last. As with the header, if several rows match, the last
            ' row read fills the boxes, and txFSeq keeps that row's seq_no.
            sql = "Select * from hman_freight_det where reference_no = '" & Me.txRefno.Text.Replace("'", "''") & "' and bl_no = '" & sBL.Replace("'", "''") & "'"
            ds = Conn.SelectDataset(sql, "SelF", SqlConn)
            dt = ds.Tables("SelF")

            For Each dr In dt.Rows
                Me.txFrieght.Text = gen.FormatNumber(dr("total_freight").ToString, "1")
                Me.txBasic.Text = gen.FormatNumber(dr("basic_freight").ToString, "1")
                Me.txBAF.Text = gen.FormatNumber(dr("baf").ToString, "1")
                Me.txCAF.Text = gen.FormatNumber(dr("caf").ToString, "1")
                Me.txTHC.Text = gen.FormatNumber(dr("thc_charge").ToString, "1")
                Me.txCY.Text = gen.FormatNumber(dr("cy_charge").ToString, "1")
                Me.txCFS.Text = gen.FormatNumber(dr("cfs_charge").ToString, "1")

                Me.cbCurrFrieght.Text = dr("currency_total_freight").ToString
                Me.cbCurrBasic.Text = dr("currency_basic_freight").ToString
                Me.cbCurrBAF.Text = dr("currency_baf").ToString
                Me.cbCurrCAF.Text = dr("currency_caf").ToString
                Me.cbCurrTHC.Text = dr("currency_thc").ToString
                Me.cbCurrCY.Text = dr("currency_cy").ToString
                Me.cbCurrCFS.Text = dr("currency_cfs").ToString
                Me.txFSeq.Text = dr("seq_no").ToString
            Next
            Conn.CloseConnection(SqlConn)
            ' The freight button is enabled only once a bill has been selected and loaded.
            btFreight.Enabled = True

        End If
    End Sub
#End Region

    ''' <summary>
    ''' With an empty box the whole country list is bound. Otherwise SetCursorDDL is asked for the
    ''' text matching the typed code, the full list is rebound, and that text is searched for
    ''' exactly. When the list has more than two items, the search starts after index 1; otherwise
    ''' it starts from the top. Only a hit above index 0 is selected, so a match at index 0 is left
    ''' unselected.
    ''' </summary>
    Private Sub cbShpCn_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbShpCn.DropDown
        Dim sqlTemp As String = ""
        Dim iFindText As Integer
        Dim sText As String
        If cbShpCn.Text = "" Then
            sqlTemp = " Select country_code as Show,country_code from country"
            Set_Dropdown(sqlTemp, "tblCountry", cbShpCn, "Show", "country_code")
        Else
            sqlTemp = " Select country_code as Show,country_code from country"
            sText = ""
            sText = SetCursorDDL(sqlTemp, "tbl_Country", " Where country_code = '" & cbShpCn.Text.Replace("'", "''") & "'")
            Set_Dropdown(sqlTemp, "tblCountry", cbShpCn, "Show", "country_code")
            iFindText = cbShpCn.FindStringExact(sText, If(cbShpCn.Items.Count > 2, 1, -1))
            If iFindText > 0 Then
                cbShpCn.SelectedIndex = iFindText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key handling is handed to DDLshowlist for this combo box.
    ''' </summary>
    Private Sub cbShpCn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbShpCn.KeyDown
        DDLshowlist(cbShpCn, e)
    End Sub

    ''' <summary>
    ''' Same drop-down rule as the shipper country, applied to the consignee country box.
    ''' </summary>
    Private Sub cbCneeCn_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbCneeCn.DropDown
        Dim sqlTemp As String = ""
        Dim iFindText As Integer
        Dim sText As String
        If cbCneeCn.Text = "" Then
            sqlTemp = " Select country_code as Show,country_code from country"
            Set_Dropdown(sqlTemp, "tblCountry", cbCneeCn, "Show", "country_code")
        Else
            sqlTemp = " Select country_code as Show,country_code from country"
            sText = ""
            sText = SetCursorDDL(sqlTemp, "tbl_Country", " Where country_code = '" & cbCneeCn.Text.Replace("'", "''") & "'")
            Set_Dropdown(sqlTemp, "tblCountry", cbCneeCn, "Show", "country_code")
            iFindText = cbCneeCn.FindStringExact(sText, If(cbCneeCn.Items.Count > 2, 1, -1))
            If iFindText > 0 Then
                cbCneeCn.SelectedIndex = iFindText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key handling is handed to DDLshowlist for this combo box.
    ''' </summary>
    Private Sub cbCneeCn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbCneeCn.KeyDown
        DDLshowlist(cbCneeCn, e)
    End Sub

    ''' <summary>
    ''' Same drop-down rule as the shipper country, applied to the notify country box.
    ''' </summary>
    Private Sub cbNotiCn_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNotiCn.DropDown
        Dim sqlTemp As String = ""
        Dim iFindText As Integer
        Dim sText As String
        If cbNotiCn.Text = "" Then
            sqlTemp = " Select country_code as Show,country_code from country"
            Set_Dropdown(sqlTemp, "tblCountry", cbNotiCn, "Show", "country_code")
        Else
            sqlTemp = " Select country_code as Show,country_code from country"
            sText = ""
            sText = SetCursorDDL(sqlTemp, "tbl_Country", " Where country_code = '" & cbNotiCn.Text.Replace("'", "''") & "'")
            Set_Dropdown(sqlTemp, "tblCountry", cbNotiCn, "Show", "country_code")
            iFindText = cbNotiCn.FindStringExact(sText, If(cbNotiCn.Items.Count > 2, 1, -1))
            If iFindText > 0 Then
                cbNotiCn.SelectedIndex = iFindText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key handling is handed to DDLshowlist for this combo box.
    ''' </summary>
    Private Sub cbNotiCn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbNotiCn.KeyDown
        DDLshowlist(cbNotiCn, e)
    End Sub

    ''' <summary>
    ''' Same drop-down rule as the shipper country, applied to the applicant country box.
    ''' </summary>
    Private Sub cbAppCn_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAppCn.DropDown
        Dim sqlTemp As String = ""
        Dim iFindText As Integer
        Dim sText As String
        If cbAppCn.Text = "" Then
            sqlTemp = " Select country_code as Show,country_code from country"
            Set_Dropdown(sqlTemp, "tblCountry", cbAppCn, "Show", "country_code")
        Else
            sqlTemp = " Select country_code as Show,country_code from country"
            sText = ""
            sText = SetCursorDDL(sqlTemp, "tbl_Country", " Where country_code = '" & cbAppCn.Text.Replace("'", "''") & "'")
            Set_Dropdown(sqlTemp, "tblCountry", cbAppCn, "Show", "country_code")
            iFindText = cbAppCn.FindStringExact(sText, If(cbAppCn.Items.Count > 2, 1, -1))
            If iFindText > 0 Then
                cbAppCn.SelectedIndex = iFindText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Key handling is handed to DDLshowlist for this combo box.
    ''' </summary>
    Private Sub cbAppCn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbAppCn.KeyDown
        DDLshowlist(cbAppCn, e)
    End Sub

#Region "Update seq no"
    Private Sub btReSeq_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btReSeq.Click
        UpdateSeqNo()
    End Sub

    ''' <summary>
    ''' Renumbers the bills of the current reference from 1 upward, keeping their existing order.
    ''' CAST to int sorts numerically, so stored values 2, 10 and 5 become 1, 3 and 2. A text sort
    ''' would instead put "10" before "2".
    ''' </summary>
    Private Sub UpdateSeqNo()
        Dim i As Integer
        SqlConn = Conn.OpenConnection("")
        Dim sql As String = "Select * from hman_bl_edi where reference_no = '" & Me.txRefno.Text.Replace("'", "''") & "' order by CAST(seq_no AS int)"
        ds = Conn.SelectDataset(sql, "SelBL", SqlConn)
        dt = ds.Tables("SelBL")

        Dim sqlup As String = ""
        For Each dr In dt.Rows
            i += 1

            ' Each update is keyed by reference and bill number, so two rows sharing a bill number
            ' both end up with the number of whichever is updated last.
            sqlup = "Update hman_bl_edi Set seq_no = " & i.ToString _
                 & " Where reference_no = '" & Me.txRefno.Text.Replace("'", "''") & "' and bl_no = '" & dr("bl_no").ToString.Replace("'", "''") & "'"

            Conn.Update_Insert_Delete_Data(sqlup, SqlConn)
        Next
        ' The grid is reloaded before the connection is closed, so it shows the new numbers.
        Call Set_DataGrid(txRefno.Text)
        Conn.CloseConnection(SqlConn)
    End Sub

    ''' <summary>
    ''' Walks the text one character at a time and stops at the first character whose Asc code is
    ''' above 128, returning that character. Code 128 itself counts as ordinary. For text made only
    ''' of such ordinary characters, newchar is cleared on every step, so the result is an empty
    ''' string, which is also the result for empty input.
    ''' </summary>
    Private Function FindSpecialChars(ByVal text As String) As String
        Dim textLen As Integer
        Dim i As Integer
        Dim c As Integer
        Dim newchar As String
        textLen = Len(text)
        newchar = ""
        Dim flg As Boolean = True
        For i = 1 To textLen
            newchar = Mid(text, i, 1)
            c = Asc(newchar)
            If c > 128 Then
                flg = False
                Exit For
            Else
                flg = True
                newchar = ""
            End If
        Next

        Return newchar
    End Function

    ''' <summary>
    ''' The first alternative deletes any character outside tab, line feed, carriage return and the
    ''' listed ranges. The surrogate range is let through there so that pairs survive. The next two
    ''' alternatives then delete a high surrogate not followed by a low one and a low surrogate not
    ''' preceded by a high one. For example, "a" + Chr(1) + "b" becomes "ab".
    ''' </summary>
    Private Function CleanInvalidXmlChars(ByVal text As String)
        ' From xml spec valid chars: 
        ' #x9 | #xA | #xD | [#x20-#xD7FF] | [#xE000-#xFFFD] | [#x10000-#x10FFFF]     
        ' any Unicode character, excluding the surrogate blocks, FFFE, and FFFF. 
        Dim re As String = "[^\x09\x0A\x0D\x20-\uD7FF\uE000-\uFFFD\uD800-\uDFFF]|[\uD800-\uDBFF](?![\uDC00-\uDFFF])|(?<![\uD800-\uDBFF])[\uDC00-\uDFFF]"
        Return Regex.Replace(text, re, "")
    End Function

    ''' <summary>
    ''' Numbers the bills in the order the rows currently appear in lsMMAN. The bill number is taken
    ''' from sub-item 1, and the row at position j gets j + 1. For example, if the list shows B2
    ''' above B1, B2 gets 1 and B1 gets 2.
    ''' </summary>
    Private Sub UpdateSeqNo_columnClick()
        SqlConn = Conn.OpenConnection("")
        Dim i As Integer
        Dim sqlup As String = ""

        For j As Integer = 0 To lsMMAN.Items.Count - 1
            i = j + 1
            sqlup = "Update hman_bl_edi Set seq_no = " & i.ToString _
                 & " Where reference_no = '" & Me.txRefno.Text.Replace("'", "''") & "' and bl_no = '" & lsMMAN.Items(j).SubItems(1).Text.Replace("'", "''") & "'"

            Conn.Update_Insert_Delete_Data(sqlup, SqlConn)
        Next

        Call Set_DataGrid(txRefno.Text)
        Conn.CloseConnection(SqlConn)
    End Sub
#End Region

    ''' <summary>
    ''' Returns the position of obj among the combo box items, or -1 when obj is not one of them.
    ''' </summary>
    Public Function FindValue(ByVal cb As ComboBox, ByVal obj As Object, ByVal mValue As String) As Integer
        If cb.Items.Contains(obj) Then
            Return cb.Items.IndexOf(obj)
        Else
            Return -1
        End If
    End Function

#Region "Print DO"
    ''' <summary>
    ''' Refuses to continue when the reference box is blank or only spaces. Otherwise it passes the
    ''' reference through sReferenceNo before opening Frm_DOReport, which can then read it.
    ''' </summary>
    Private Sub btDOPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Trim(txRefno.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์ Cargo Manifest !!!")
            Exit Sub
        End If
        sReferenceNo = txRefno.Text
        Frm_DOReport.Show()
    End Sub
#End Region


End Class
