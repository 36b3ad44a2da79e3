' Runs the manifest detail screen for one reference number. Port fields open a port picker on F3
' or from their buttons, with the picker's choice passed back through shared variables. Leave
' handlers reformat numbers and check ports against the database. Picking a bill in lsMMAN, by
' search or by goBLno, calls getDataBlno, which opens one connection and loads the bill header,
' its container rows and its freight rows into the fields. Dialog, report and XML buttons pass
' txRefno (and the bill number) through shared variables and then reset them or reload what the
' dialog may have changed.
Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so the value can sit between the quotes of a SQL string literal.
    ''' For example, O'Neil becomes O''Neil. Each query in this form that embeds a field value or a
    ''' column value passes it through here first.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Private Sub txDel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDel.KeyDown
        ' The trimmed text goes into sPortcase before the modal picker opens. ShowDialog blocks
        ' until the picker closes, so sPort is read only after the user has finished there.
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txDel.Text)
            fromPort.ShowDialog()
            txDel.Text = sPort
        End If
        ' sPort is cleared after every key press, not only F3, so a port picked for one field is
        ' not carried into the next picker call.
        sPort = ""
    End Sub

    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        If e.KeyCode = Keys.F3 Then
            ' Same picker round trip as txDel_KeyDown, with txPOD as the field read and written.
            sPortcase = Trim(txPOD.Text)
            fromPort.ShowDialog()
            txPOD.Text = sPort
        End If
        sPort = ""
    End Sub

    Private Sub txPOL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL.KeyDown
        If e.KeyCode = Keys.F3 Then
            ' Same picker round trip as txDel_KeyDown, with txPOL as the field read and written.
            sPortcase = Trim(txPOL.Text)
            fromPort.ShowDialog()
            txPOL.Text = sPort
        End If
        sPort = ""
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ' Builds an F3 KeyEventArgs and calls the key handler directly, so the button and the F3
        ' key share one code path, including the reset of sPort.
        txPOD_KeyDown(txPOD, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        txPOL_KeyDown(txPOL, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        txDel_KeyDown(txDel, New KeyEventArgs(Keys.F3))
    End Sub

    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        ' Checks every row. The checked rows are what btXML_Click requires before it exports.
        For itm As Integer = 0 To lsMMAN.Items.Count - 1
            lsMMAN.Items(itm).Checked = True
        Next
    End Sub

    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        ' Unchecks every row. With no rows checked, the XML export refuses to run.
        For itm As Integer = 0 To lsMMAN.Items.Count - 1
            lsMMAN.Items(itm).Checked = False
        Next
    End Sub

    Private Sub btSetAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSetAuto.Click
        ' frmUpdateBL receives the reference through sReferenceNo. The shared value is cleared
        ' once the modal dialog closes, and the grid is then reloaded from txRefno so edits made
        ' in the dialog appear.
        sReferenceNo = txRefno.Text
        frmUpdateBL.ShowDialog()
        sReferenceNo = ""
        Set_DataGrid(txRefno.Text)
    End Sub

    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        ' Prepares a blank entry. It clears the header fields, refills the cargo movement list
        ' from the database, defaults it to code "O", then clears the container and freight
        ' groups.
        emptyDetail()
        Dim SelectString As String = " Select CARGOMOVE_CODE,CARGOMOVE_DESC from cargo_movement "
        Set_Dropdown(SelectString, "cargo_movement", cbMovement, "CARGOMOVE_DESC", "CARGOMOVE_CODE")
        cbMovement.SelectedValue = "O"
        emptySDetail()
        emptyFgroup()
    End Sub

    Private Sub txGross_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txGross.Leave
        ' An empty box is left empty. Any other text is reformatted by gen.FormatNumber, and any
        ' exception from it is treated as non-numeric input: a message is shown and SelectAgain
        ' returns the user to the field.
        If txGross.Text <> "" Then
            Try
                txGross.Text = gen.FormatNumber(txGross.Text, "1")
            Catch s As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txGross)
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub txMeasure_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txMeasure.Leave
        ' Same rule as txGross_Leave, with the same format argument "1".
        If txMeasure.Text <> "" Then
            Try
                txMeasure.Text = gen.FormatNumber(txMeasure.Text, "1")
            Catch s As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txMeasure)
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub txPackage_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPackage.Leave
        ' Same rule as txGross_Leave, but with format argument "3".
        If txPackage.Text <> "" Then
            Try
                txPackage.Text = gen.FormatNumber(txPackage.Text, "3")
            Catch s As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txPackage)
                Exit Sub
            End Try
        End If
    End Sub

    Private Sub txPOD_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txPOD.Leave
        ' Only the failure branch acts. Whatever ValidatePort rejects, which can include empty
        ' text, shows a warning and sends the user back to the field.
        If ValidatePort(txPOD.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOD)
        End If
    End Sub
    Private Sub txPOL_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txPOL.Leave
        ' Same check as txPOD_Leave, for the port of loading field.
        If ValidatePort(txPOL.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOL)
        End If
    End Sub

    Private Sub txDel_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txDel.Leave
        ' Same check as txPOD_Leave, for the delivery place field.
        If ValidatePort(txDel.Text) = True Then

        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txDel)
        End If
    End Sub

    Private Sub btShipdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShipdel.Click
        ' Clears the name, code, full text and country of the party together, so no part of the
        ' removed shipper is left behind.
        txShipper.Text = ""
        txShipperCode.Text = ""
        txShipper_all.Text = ""
        cbShpCn.Text = ""
    End Sub

    Private Sub btConsidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConsidel.Click
        ' Clears the consignee name, code, full text and country together.
        txConsignee.Text = ""
        txConsigneeCode.Text = ""
        txCnee_all.Text = ""
        cbCneeCn.Text = ""
    End Sub

    Private Sub btNotidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNotidel.Click
        ' Clears the notify party name, code, full text and country together.
        txNotify.Text = ""
        txNotifyCode.Text = ""
        txNotify_all.Text = ""
        cbNotiCn.Text = ""
    End Sub

    Private Sub btApplidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApplidel.Click
        ' Clears the applicant name, code, full text and country together.
        txApplicant.Text = ""
        txApplicantCode.Text = ""
        txApplicant_all.Text = ""
        cbAppCn.Text = ""
    End Sub

    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        ' Printing needs a reference. The report form is shown without blocking, so sReferenceNo
        ' is not cleared here, unlike the dialog buttons.
        If Trim(txRefno.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์ Cargo Manifest !!!")
            Exit Sub
        End If
        sReferenceNo = txRefno.Text
        Frm_Report.Show()

    End Sub

    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        ' The search starts just after the first selected row, so repeated clicks step through
        ' successive matches.
        Dim startindex As Integer = 0
        If lsMMAN.SelectedItems.Count > 0 Then
            startindex = lsMMAN.SelectedItems(0).Index + 1
        Else
            startindex = 0
        End If
        Try
            ' Searches item and subitem text for a prefix match. When nothing matches,
            ' FindItemWithText returns Nothing and reading .Index throws, so the Catch below is
            ' the "not found from here" path.
            Dim EachIndex As Integer = lsMMAN.FindItemWithText(txBlSearch.Text, True, startindex).Index
            If EachIndex >= 0 Then
                ' Deselects the row of the bill currently shown before selecting the match, so two
                ' rows are not left highlighted.
                If Trim(txBLNo.Text) <> "" Then
                    Dim Lvindex2 As Integer = lsMMAN.FindItemWithText(Trim(txBLNo.Text)).Index
                    lsMMAN.Items(Lvindex2).Selected = False
                End If
                lsMMAN.Refresh()
                lsMMAN.Focus()
                lsMMAN.Items(EachIndex).Selected = True
                lsMMAN.EnsureVisible(EachIndex)
                getDataBlno(txBLNo.Text)
            End If
        Catch s As Exception
            ' Wraps the search around to the top. For example, with ten rows, row 7 selected and
            ' the only match at row 2: the search from 8 fails, then the search from 0 finds row
            ' 2. When startindex is already 0, nothing matched anywhere and no message is shown.
            If startindex > 0 Then
                Try
                    lsMMAN.Items(startindex - 1).Selected = False
                    Dim EachIndex As Integer = lsMMAN.FindItemWithText(txBlSearch.Text, True, 0).Index
                    If EachIndex >= 0 Then
                        If Trim(txBLNo.Text) <> "" Then
                            Dim Lvindex2 As Integer = lsMMAN.FindItemWithText(Trim(txBLNo.Text)).Index
                            lsMMAN.Items(Lvindex2).Selected = False
                        End If
                        lsMMAN.Refresh()
                        lsMMAN.Focus()
                        lsMMAN.Items(EachIndex).Selected = True
                        lsMMAN.EnsureVisible(EachIndex)
                        getDataBlno(txBLNo.Text)
                    End If
                Catch ex As Exception
                    ' Reached only when the search from the top fails as well.
                    MsgBox("ไม่พบข้อมูลที่ค้นหา")
                End Try
            End If
        End Try
    End Sub
    Private Sub goBLno(ByVal bl As String)
        Try
            ' Selects the first row whose text starts with bl and loads its details. Any
            ' exception, including no match, is swallowed, so the selection is left as it was.
            Dim EachIndex As Integer = lsMMAN.FindItemWithText(bl).Index
            If EachIndex >= 0 Then
                If Trim(bl) <> "" Then
                    Dim Lvindex2 As Integer = lsMMAN.FindItemWithText(Trim(bl)).Index
                    lsMMAN.Items(Lvindex2).Selected = False
                End If
                lsMMAN.Refresh()
                lsMMAN.Focus()
                lsMMAN.Items(EachIndex).Selected = True
                lsMMAN.EnsureVisible(EachIndex)
                getDataBlno(bl)
            End If
        Catch s As Exception

        End Try
    End Sub
    Private Sub getDataBlno(ByVal bl As String)
        Dim SelectString As String = ""
        Dim sb As New DataSet
        Dim mt As New DataTable
        Dim SQL As String = ""

        ' Loads only while a row is selected; otherwise nothing changes, including btFreight. One
        ' connection serves every query below, and the Finally closes it even if a query or a
        ' column read throws.
        If lsMMAN.SelectedItems.Count > 0 Then
            SqlConn = Conn.OpenConnection("")
            Try
            SelectString = "Select * from hman_bl_edi where reference_no = '" & SqlText(txRefno.Text) & "' and bl_no = '" & SqlText(bl) & "'"
            ds = Conn.SelectDataset(SelectString, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            ' Fields are cleared before the loop, so a bill with no header row does not keep the
            ' previous bill's values. If several rows come back, the last one wins.
            EmptyField()
            For Each dr In dt.Rows
                sb = New DataSet
                mt = New DataTable
                SQL = ""
                txBLNo.Text = dr.Item("bl_no").ToString
                txPOD.Text = dr.Item("port_of_discharge").ToString
                txPOL.Text = dr.Item("pol").ToString
                txDel.Text = dr.Item("delivery_place").ToString
                txGross.Text = gen.FormatNumber(dr.Item("gwt").ToString, "1")
                txMeasure.Text = gen.FormatNumber(dr.Item("measurement").ToString, "1")
                txPackage.Text = gen.FormatNumber(dr.Item("no_of_pkg").ToString, "3")
                txShipper.Text = dr.Item("shipper_detail").ToString
                txShipper_all.Text = dr.Item("shipper_all_desc").ToString
                txShipperCode.Text = dr.Item("shipping_code").ToString
                txConsignee.Text = dr.Item("cnee_detail").ToString
                txCnee_all.Text = dr.Item("consignee_all_desc").ToString
                txConsigneeCode.Text = dr.Item("consignee_code").ToString
                txNotify.Text = dr.Item("notify_detail").ToString
                txNotify_all.Text = dr.Item("notify_all_desc").ToString
                txNotifyCode.Text = dr.Item("notify_code").ToString
                ' If reading applicant_detail throws, for instance because the column is absent
                ' from the result, the full applicant text fills the short field as well.
                Try
                    txApplicant.Text = dr.Item("applicant_detail").ToString
                Catch s As Exception
                    txApplicant.Text = dr.Item("applicant_all_desc").ToString
                End Try
                txApplicant_all.Text = dr.Item("applicant_all_desc").ToString
                txApplicantCode.Text = dr.Item("applicant_code").ToString

                ' A country stored on the bill wins. When it is empty, the customer's country is
                ' looked up by the party code, and the box is blanked if no customer matches. The
                ' next three blocks repeat this for consignee, notify and applicant.
                If dr.Item("shipper_country").ToString = "" Then
                    SQL = "Select * from customer Where cust_code = '" & SqlText(txShipperCode.Text) & "'"
                    sb = Conn.SelectDataset(SQL, "shpcn", SqlConn)
                    mt = sb.Tables("shpcn")
                    If mt.Rows.Count > 0 Then
                        cbShpCn.Text = mt.Rows(0).Item("cust_country").ToString
                    Else
                        cbShpCn.Text = ""
                    End If
                Else
                    cbShpCn.Text = dr.Item("shipper_country").ToString
                End If
                If dr.Item("cnee_country").ToString = "" Then
                    SQL = "Select * from customer Where cust_code = '" & SqlText(txConsigneeCode.Text) & "'"
                    sb = Conn.SelectDataset(SQL, "cneecn", SqlConn)
                    mt = sb.Tables("cneecn")
                    If mt.Rows.Count > 0 Then
                        cbCneeCn.Text = mt.Rows(0).Item("cust_country").ToString
                    Else
                        cbCneeCn.Text = ""
                    End If
                Else
                    cbCneeCn.Text = dr.Item("cnee_country").ToString
                End If
                If dr.Item("notify_country").ToString = "" Then
                    SQL = "Select * from customer Where cust_code = '" & SqlText(txNotifyCode.Text) & "'"
                    sb = Conn.SelectDataset(SQL, "noticn", SqlConn)
                    mt = sb.Tables("noticn")
                    If mt.Rows.Count > 0 Then
                        cbNotiCn.Text = mt.Rows(0).Item("cust_country").ToString
                    Else
                        cbNotiCn.Text = ""
                    End If
                Else
                    cbNotiCn.Text = dr.Item("notify_country").ToString
                End If
                ' The applicant's stored country is read from the container_opt_branch column.
                If dr.Item("container_opt_branch").ToString = "" Then
                    SQL = "Select * from customer Where cust_code = '" & SqlText(txApplicantCode.Text) & "'"
                    sb = Conn.SelectDataset(SQL, "appcn", SqlConn)
                    mt = sb.Tables("appcn")
                    If mt.Rows.Count > 0 Then
                        cbAppCn.Text = mt.Rows(0).Item("cust_country").ToString
                    Else
                        cbAppCn.Text = ""
                    End If
                Else
                    cbAppCn.Text = dr.Item("container_opt_branch").ToString
                End If

                txGoods.Text = dr.Item("goods_desc").ToString
                txMarkNo.Text = dr.Item("marks_no").ToString
                txUCR.Text = dr.Item("UCR").ToString
                ' The four status boxes come from subitems 8 to 11 of the selected list row, not
                ' from the database row. A row with fewer columns throws here, and the Finally
                ' still closes the connection.
                txStatus.Text = lsMMAN.SelectedItems(0).SubItems(8).Text
                txStatus_bkk.Text = lsMMAN.SelectedItems(0).SubItems(9).Text
                txStatus_lcb.Text = lsMMAN.SelectedItems(0).SubItems(10).Text
                txStatus_md.Text = lsMMAN.SelectedItems(0).SubItems(11).Text
                Dim SQLstring As String = ""

                SQLstring = " Select CARGOTYPE_CODE,CARGOTYPE_DESC from cargo_type "
                Set_Dropdown(SQLstring, "cargo_type", cbCargoType, "CARGOTYPE_DESC", "CARGOTYPE_CODE")
                cbCargoType.SelectedValue = dr.Item("cargo_type").ToString
                ' The UN number and IMO class boxes are editable only when the cargo type code is
                ' "2".
                If dr.Item("cargo_type").ToString = "2" Then
                    cbUNNo.Enabled = True
                    cbIMOClass.Enabled = True
                Else
                    cbUNNo.Enabled = False
                    cbIMOClass.Enabled = False
                End If
                SQLstring = " Select CARGOMOVE_CODE,CARGOMOVE_DESC from cargo_movement "
                Set_Dropdown(SQLstring, "cargo_movement", cbMovement, "CARGOMOVE_DESC", "CARGOMOVE_CODE")
                cbMovement.SelectedValue = dr.Item("cargo_movment").ToString
                ' Each lookup query is filtered to the stored code, so the dropdown holds only
                ' matching rows before that code is selected.
                SQLstring = " Select lodgement_code from port_lodgement where lodgement_code = '" & SqlText(dr.Item("shed_no").ToString) & "'"
                Set_Dropdown(SQLstring, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")
                cbShed.SelectedValue = dr.Item("shed_no").ToString
                SQLstring = " Select un_code from unclass where un_code = '" & SqlText(dr.Item("un_number").ToString) & "'"
                Set_Dropdown(SQLstring, "unclass", cbUNNo, "un_code", "un_code")
                cbUNNo.Text = dr.Item("un_number").ToString
                SQLstring = " Select imo_code from imoclass where imo_code = '" & SqlText(dr.Item("imo_class").ToString) & "'"
                Set_Dropdown(SQLstring, "imoclass", cbIMOClass, "imo_code", "imo_code")
                cbIMOClass.Text = dr.Item("imo_class").ToString
                cbGUnit.Text = dr.Item("wt_unit").ToString
                cbMUnit.Text = dr.Item("measurement_unit").ToString
                SQLstring = " Select unit_code from unit where unit_code = '" & SqlText(dr.Item("pkg_unit").ToString) & "'"
                Set_Dropdown(SQLstring, "unit", cbPUnit, "unit_code", "unit_code")
                cbPUnit.SelectedValue = dr.Item("pkg_unit").ToString
            Next

            emptySDetail()
            ' Container rows replace the contents of lsSubDet. The blank first column keeps the
            ' array aligned with the list's columns.
            SelectString = "Select * from hman_cont_det where reference_no = '" & SqlText(txRefno.Text) & "' and bl_no = '" & SqlText(bl) & "'"
            ds = Conn.SelectDataset(SelectString, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            lsSubDet.Items.Clear()
            For Each dr In dt.Rows
                AnyData = New String() {"", dr.Item("seq_no").ToString, dr.Item("reference_no").ToString, dr.Item("bl_no").ToString, dr.Item("container_no").ToString, dr.Item("container_status").ToString, dr.Item("rack_indicator").ToString, dr.Item("cargo_type").ToString, dr.Item("imo_class").ToString, dr.Item("un_no").ToString}
                wItem = New ListViewItem(AnyData)
                lsSubDet.Items.Add(wItem)
            Next

            emptyFgroup()
            ' If several freight rows exist, the fields show the last one, and txFSeq keeps its
            ' seq_no.
            SelectString = "Select * from hman_freight_det where reference_no = '" & SqlText(txRefno.Text) & "' and bl_no = '" & SqlText(bl) & "'"
            ds = Conn.SelectDataset(SelectString, "SelF", SqlConn)
            dt = ds.Tables("SelF")
            For Each dr In dt.Rows
                txFrieght.Text = dr.Item("total_freight").ToString
                txBasic.Text = dr.Item("basic_freight").ToString
                txBAF.Text = dr.Item("baf").ToString
                txCAF.Text = dr.Item("caf").ToString
                txTHC.Text = dr.Item("thc_charge").ToString
                txCY.Text = dr.Item("cy_charge").ToString
                txCFS.Text = dr.Item("cfs_charge").ToString
                cbCurrFrieght.Text = dr.Item("currency_total_freight").ToString
                cbCurrBasic.Text = dr.Item("currency_basic_freight").ToString
                cbCurrBAF.Text = dr.Item("currency_baf").ToString
                cbCurrCAF.Text = dr.Item("currency_caf").ToString
                cbCurrTHC.Text = dr.Item("currency_thc").ToString
                cbCurrCY.Text = dr.Item("currency_cy").ToString
                cbCurrCFS.Text = dr.Item("currency_cfs").ToString
                txFSeq.Text = dr.Item("seq_no").ToString
            Next

            Finally
                Conn.CloseConnection(SqlConn)
            End Try
            ' Enabled after any load with a selected row, even if no freight row was found.
            btFreight.Enabled = True

        End If
    End Sub

    Private Sub btXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btXML.Click
        ' Export needs a reference and at least one checked bill.
        If txRefno.Text = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ Export XML File ")
            Exit Sub
        End If
        If lsMMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If
        ' sXML is True while btExport_Click runs. It is set back at the end whether or not the
        ' conversion failed, because the Catch does not rethrow.
        sXML = True
        btExport_Click(sender, e)
        Dim sb As New DataSet
        Dim mt As New DataTable
        Dim inviv As String = ""
        Dim invno As String = ""
        Dim invdt As String = ""
        Dim outName As String = ""
        Dim pathXML As String = ""

        Dim PROFILE As String = ""
        Try
            SqlConn = Conn.OpenConnection("")

            PROFILE = "select * from Profile "
            sb = Conn.SelectDataset(PROFILE, "Profile", SqlConn)
            mt = sb.Tables("Profile")

            ' in_path comes from hman_xml_file, and the output folder comes from pathXMLFile,
            ' falling back to sPathXML when that is empty. With several Profile rows the last row
            ' wins. With none, in_path keeps its earlier value and pathXML stays empty.
            For Each profileRow As DataRow In mt.Rows
                in_path = profileRow.Item("hman_xml_file").ToString
                If profileRow.Item("pathXMLFile").ToString <> "" Then
                    pathXML = profileRow.Item("pathXMLFile").ToString
                Else
                    pathXML = sPathXML
                End If
            Next
            Conn.CloseConnection(SqlConn)
            Dim xmlConvert As New eman.XML_Converter
            ' The invoice and output-name arguments are passed empty. If the conversion throws,
            ' Kill is skipped, the input file stays, and the exception text is shown.
            xmlConvert.GenFlateToXML("MMAN", in_path, pathXML, inviv, invno, invdt, outName, "", "")
            ' Deletes the input file only after a successful conversion.
            Kill(in_path)
            MsgBox("Export XML File To : " & pathXML & " Already")
        Catch s As Exception
            MsgBox(s.Message)

        End Try

        sXML = False

    End Sub

    Private Sub btnSaveSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSub.Click
        ' frmUpdateSDetail receives the reference and bill number through sReferenceNo and sblno.
        ' After it closes, the container list is rebuilt with the same query and column layout as
        ' getDataBlno.
        sReferenceNo = txRefno.Text
        sblno = txBLNo.Text
        frmUpdateSDetail.ShowDialog()
        sReferenceNo = ""
        emptySDetail()

        Dim SelectString As String = "Select * from hman_cont_det where reference_no = '" & SqlText(txRefno.Text) & "' and bl_no = '" & SqlText(txBLNo.Text) & "'"
        ds = Conn.SelectDataset(SelectString, "Selcont", SqlConn)
        dt = ds.Tables("Selcont")
        lsSubDet.Items.Clear()
        For Each dr In dt.Rows
            AnyData = New String() {"", dr.Item("seq_no").ToString, dr.Item("reference_no").ToString, dr.Item("bl_no").ToString, dr.Item("container_no").ToString, dr.Item("container_status").ToString, dr.Item("rack_indicator").ToString, dr.Item("cargo_type").ToString, dr.Item("imo_class").ToString, dr.Item("un_no").ToString}
            wItem = New ListViewItem(AnyData)
            lsSubDet.Items.Add(wItem)
        Next

    End Sub

    Private Sub lsMMAN_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lsMMAN.ColumnClick
        ' The sorter is attached on each click, so lsMMAN.Sort uses lvwColumnSorter's column and
        ' order rather than the default item comparison.
        Me.lsMMAN.ListViewItemSorter = lvwColumnSorter
        ' Determine whether the column is the same column that is being  
        ' clicked. If it is set the sort order to the opposite of what it  
        ' is now. Otherwise, specify that the column is sorted in ascending 
        ' order.
        If (e.Column = lvwColumnSorter.SortColumn) Then
            ' Toggle the current sort direction. 
            If (lvwColumnSorter.Order = SortOrder.Ascending) Then
                lvwColumnSorter.Order = SortOrder.Descending
            Else
                lvwColumnSorter.Order = SortOrder.Ascending
            End If
        Else

            ' Set the column number that is to be sorted; default to 
            ' ascending. 
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = SortOrder.Ascending
        End If
        ' Perform the sort with these new sort options. 
        Me.lsMMAN.Sort()
    End Sub

End Class
