' Handles the manifest form's field work: port lookup through a modal picker, number formatting
' and port checks when fields lose focus, clearing party blocks, and finding and loading a bill of
' lading from lsMMAN. Selecting a row through btSearch or goBLno leads to getDataBlno. That method
' opens one connection and reads the header from hman_bl_edi, container lines from hman_cont_det
' and charges from hman_freight_det into the detail controls, closing the connection in Finally.
' Values pass to other forms through shared variables: sPortcase and sPort for the port picker,
' sReferenceNo and sblno for the update dialogs, and sXML during XML export. Callers set these
' before ShowDialog and clear them afterwards.
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports Microsoft.Win32
Imports System.IO
Imports System.Data.Odbc

Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' F3 seeds sPortcase with the trimmed field text and opens fromPort modally. When the dialog
    ''' closes, whatever sPort holds, even empty text, replaces the field. sPort is then cleared on
    ''' every key press, not only F3, so an earlier pick never carries into the next lookup.
    ''' </summary>
    Private Sub txDel_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txDel.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txDel.Text)
            fromPort.ShowDialog()
            txDel.Text = sPort
        End If
        sPort = ""
    End Sub

    ''' <summary>
    ''' Same F3 picker flow as txDel_KeyDown, writing the chosen port into the discharge field.
    ''' </summary>
    Private Sub txPOD_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOD.Text)
            fromPort.ShowDialog()
            txPOD.Text = sPort
        End If
        sPort = ""
    End Sub

    ''' <summary>
    ''' Same F3 picker flow as txDel_KeyDown, writing the chosen port into the loading field.
    ''' </summary>
    Private Sub txPOL_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOL.Text)
            fromPort.ShowDialog()
            txPOL.Text = sPort
        End If
        sPort = ""
    End Sub

    ''' <summary>
    ''' Passes a synthetic F3 KeyEventArgs to the key handler, so the button and the F3 key share
    ''' one path.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        txPOL_KeyDown(txPOL, New KeyEventArgs(Keys.F3))
    End Sub

    ''' <summary>
    ''' Button route to the discharge-port picker, through the same F3 handler.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        txPOD_KeyDown(txPOD, New KeyEventArgs(Keys.F3))
    End Sub

    ''' <summary>
    ''' Button route to the delivery-place picker, through the same F3 handler.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        txDel_KeyDown(txDel, New KeyEventArgs(Keys.F3))
    End Sub
    ''' <summary>
    ''' Checks every row in lsMMAN. The checked rows are what btXML_Click requires before exporting.
    ''' </summary>
    Private Sub btSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSelect.Click
        Dim i As Integer
        For i = 0 To lsMMAN.Items.Count - 1
            lsMMAN.Items(i).Checked = True
        Next
    End Sub

    ''' <summary>
    ''' Unchecks every row in lsMMAN. An export afterwards is refused until a row is checked again.
    ''' </summary>
    Private Sub btDesel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDesel.Click
        Dim i As Integer
        For i = 0 To lsMMAN.Items.Count - 1
            lsMMAN.Items(i).Checked = False
        Next
    End Sub


    ''' <summary>
    ''' Passes the reference number to frmUpdateBL through sReferenceNo and clears it once the modal
    ''' dialog closes. The grid is then rebuilt with Set_DataGrid so changes made in the dialog
    ''' appear.
    ''' </summary>
    Private Sub btSetAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSetAuto.Click
        sReferenceNo = txRefno.Text
        frmUpdateBL.ShowDialog()
        sReferenceNo = ""
        Set_DataGrid(txRefno.Text)
    End Sub

    ''' <summary>
    ''' Prepares a blank entry: clears header, container and freight areas and rebinds the movement
    ''' list. The dropdown must be bound before SelectedValue is set to "O", or the default would
    ''' match no item.
    ''' </summary>
    Private Sub btAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btAdd.Click
        Dim strquery As String
        Call emptyDetail()
        strquery = " Select CARGOMOVE_CODE,CARGOMOVE_DESC from cargo_movement "
        Call Set_Dropdown(strquery, "cargo_movement", cbMovement, "CARGOMOVE_DESC", "CARGOMOVE_CODE")
        cbMovement.SelectedValue = "O"
        Call emptySDetail()
        Call emptyFgroup()
    End Sub

    ''' <summary>
    ''' Empty text is left alone. Otherwise gen.FormatNumber rewrites the value, here with format
    ''' argument "1". Any exception from formatting counts as non-numeric input: a message is shown
    ''' and SelectAgain sends the user back to the field.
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
    ''' Same leave-time formatting as the weight field, also with format argument "1".
    ''' </summary>
    Private Sub txMeasure_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txMeasure.Leave
        If txMeasure.Text <> "" Then
            Try
                txMeasure.Text = gen.FormatNumber(txMeasure.Text, "1")
            Catch ex As Exception
                MsgBox("ป้อนได้เฉพาะตัวเลขเท่านั้น")
                SelectAgain(txMeasure)
                Exit Sub
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Same leave-time formatting, but the package count uses format argument "3".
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

    ''' <summary>
    ''' Checks the text with ValidatePort when focus leaves. On failure a warning is shown and
    ''' SelectAgain returns the user to the field. This also runs after an F3 pick has filled the
    ''' field.
    ''' </summary>
    Private Sub txPOD_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOD.Leave
        If ValidatePort(txPOD.Text) Then
            Exit Sub
        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOD)
        End If
    End Sub

    ''' <summary>
    ''' Same port check as txPOD_Leave, applied to the loading port.
    ''' </summary>
    Private Sub txPOL_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txPOL.Leave
        If ValidatePort(txPOL.Text) Then
            Exit Sub
        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txPOL)
        End If
    End Sub

    ''' <summary>
    ''' Same port check as txPOD_Leave, applied to the delivery place.
    ''' </summary>
    Private Sub txDel_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txDel.Leave
        If ValidatePort(txDel.Text) Then
            Exit Sub
        Else
            MessageBox.Show("ไม่พบ Port นี้ในฐานข้อมูลกรุณาป้อนใหม่", "Warning!!")
            SelectAgain(txDel)
        End If
    End Sub

    ''' <summary>
    ''' Clears the shipper's name, code, full description and country together, so no part of an old
    ''' party is left beside a new one.
    ''' </summary>
    Private Sub btShipdel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShipdel.Click
        txShipper.Text = ""
        txShipperCode.Text = ""
        txShipper_all.Text = ""
        cbShpCn.Text = ""

    End Sub

    ''' <summary>
    ''' Clears all four consignee fields as one block, like the shipper clear.
    ''' </summary>
    Private Sub btConsidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConsidel.Click
        txConsignee.Text = ""
        txConsigneeCode.Text = ""
        txCnee_all.Text = ""
        cbCneeCn.Text = ""
    End Sub

    ''' <summary>
    ''' Clears all four notify-party fields as one block.
    ''' </summary>
    Private Sub btNotidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btNotidel.Click
        txNotify.Text = ""
        txNotifyCode.Text = ""
        txNotify_all.Text = ""
        cbNotiCn.Text = ""
    End Sub

    ''' <summary>
    ''' Clears all four applicant fields as one block.
    ''' </summary>
    Private Sub btApplidel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btApplidel.Click
        txApplicant.Text = ""
        txApplicantCode.Text = ""
        txApplicant_all.Text = ""
        cbAppCn.Text = ""
    End Sub

    ''' <summary>
    ''' Printing needs a loaded reference. The number goes to the report through sReferenceNo.
    ''' Unlike the modal callers, it is not cleared here, because Show returns at once while the
    ''' report form stays open.
    ''' </summary>
    Private Sub btPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btPrint.Click
        If Trim(txRefno.Text) = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ พิมพ์ Cargo Manifest !!!")
        Else
            sReferenceNo = Me.txRefno.Text
            Frm_Report.Show()
        End If
    End Sub

    ''' <summary>
    ''' Searches forward from the row after the current selection, matching the search text at the
    ''' start of the item text or any subitem. When nothing matches, FindItemWithText returns
    ''' Nothing and reading .Index throws, which sends control to the Catch branch to wrap around
    ''' from row 0. Example: row 4 selected gives old_i = 5. With no match from row 5 on, row 4 is
    ''' deselected and the search restarts at 0. With old_i = 0 there is nothing to wrap to, so the
    ''' Catch does nothing.
    ''' </summary>
    Private Sub btSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSearch.Click
        Dim i, s As Integer
        Dim t As Integer
        Dim old_i As Integer = 0

        If lsMMAN.SelectedItems.Count > 0 Then
            old_i = lsMMAN.SelectedItems(0).Index + 1
        Else
            old_i = 0 ' if there is no prior selection, start searching from the start of the listview.
        End If
        Try
            i = lsMMAN.FindItemWithText(Me.txBlSearch.Text, True, old_i).Index
            If i >= 0 Then
                ' Before selecting the hit, deselects the row whose item text starts with the
                ' loaded BL number, so only one row stays highlighted. This lookup checks item
                ' text only, not subitems.
                If Trim(txBLNo.Text) <> "" Then
                    s = lsMMAN.FindItemWithText(Trim(txBLNo.Text)).Index
                    lsMMAN.Items(s).Selected = False
                End If
                lsMMAN.Refresh()
                ' Focus is given to the list before selecting the row, so the selection shows
                ' highlighted while EnsureVisible scrolls it into view.
                lsMMAN.Focus()
                lsMMAN.Items(i).Selected = True
                lsMMAN.EnsureVisible(i)
                Call getDataBlno(txBLNo.Text)
            End If
        Catch ex As Exception
            ' Wrap-around pass: the same steps as the forward search, but from row 0. A second
            ' failure ends in the not-found message.
            If old_i > 0 Then
                Try
                    lsMMAN.Items(old_i - 1).Selected = False
                    i = lsMMAN.FindItemWithText(Me.txBlSearch.Text, True, 0).Index
                    If i >= 0 Then
                        If Trim(txBLNo.Text) <> "" Then
                            t = lsMMAN.FindItemWithText(Trim(txBLNo.Text)).Index
                            lsMMAN.Items(t).Selected = False
                        End If
                        lsMMAN.Refresh()
                        lsMMAN.Focus()
                        lsMMAN.Items(i).Selected = True
                        lsMMAN.EnsureVisible(i)
                        Call getDataBlno(txBLNo.Text)
                    End If
                Catch ex2 As Exception
                    MsgBox("ไม่พบข้อมูลที่ค้นหา")
                End Try

            End If
        End Try
    End Sub
    ''' <summary>
    ''' Selects and loads the row whose item text starts with bl. When no row matches, the Nothing
    ''' result makes .Index throw, and the empty Catch leaves the list and fields unchanged.
    ''' </summary>
    Private Sub goBLno(ByVal bl As String)
        Dim t, s As Integer
        Try
            s = lsMMAN.FindItemWithText(bl).Index
            If s >= 0 Then
                If Trim(bl) <> "" Then
                    t = lsMMAN.FindItemWithText(Trim(bl)).Index
                    lsMMAN.Items(t).Selected = False
                End If
                lsMMAN.Refresh()
                lsMMAN.Focus()
                lsMMAN.Items(s).Selected = True
                lsMMAN.EnsureVisible(s)
                Call getDataBlno(bl)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads one bill of lading into the detail area. A row must be selected in lsMMAN, because the
    ''' four status fields are copied from that row's subitems 8 to 11. Every string placed in SQL
    ''' has single quotes doubled. Example: O'Neil becomes O''Neil.
    ''' </summary>
    Private Sub getDataBlno(ByVal bl As String)
        Dim SQL As String = ""
        Dim strStatus_desc As String
        Dim strCargoType As String
        If lsMMAN.SelectedItems.Count > 0 Then
            ' One connection serves all queries in this method, including the customer and
            ' dropdown lookups, and the Finally closes it even if a step throws.
            SqlConn = Conn.OpenConnection("")
            Try
            SQL = "Select * from hman_bl_edi where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(bl, "'", "''") & "'"
            ds = Conn.SelectDataset(SQL, "SelBL", SqlConn)
            dt = ds.Tables("SelBL")
            ' Fields are emptied first, so a BL with no header row shows blanks instead of the
            ' previous BL's data.
            Call EmptyField()
            ' Each header row overwrites the same controls, so if several rows match, the last one
            ' wins.
            For Each dr In dt.Rows
                Dim dss As New DataSet
                Dim dty As New DataTable
                Dim strquery As String = ""
                txBLNo.Text = dr("bl_no").ToString
                txPOD.Text = dr("port_of_discharge").ToString
                txPOL.Text = dr("pol").ToString
                txDel.Text = dr("delivery_place").ToString
                txGross.Text = gen.FormatNumber(dr("gwt").ToString, "1")
                txMeasure.Text = gen.FormatNumber(dr("measurement").ToString, "1")
                txPackage.Text = gen.FormatNumber(dr("no_of_pkg").ToString, "3")
                txShipper.Text = dr("shipper_detail").ToString
                txShipper_all.Text = dr("shipper_all_desc").ToString
                txShipperCode.Text = dr("shipping_code").ToString
                txConsignee.Text = dr("cnee_detail").ToString
                txCnee_all.Text = dr("consignee_all_desc").ToString
                txConsigneeCode.Text = dr("consignee_code").ToString
                txNotify.Text = dr("notify_detail").ToString
                txNotify_all.Text = dr("notify_all_desc").ToString
                txNotifyCode.Text = dr("notify_code").ToString
                ' If the result has no applicant_detail column, the DataRow indexer throws and
                ' applicant_all_desc fills the field instead.
                Try
                    txApplicant.Text = dr("applicant_detail").ToString
                Catch ex As Exception
                    txApplicant.Text = dr("applicant_all_desc").ToString
                End Try

                txApplicant_all.Text = dr("applicant_all_desc").ToString
                txApplicantCode.Text = dr("applicant_code").ToString

                ' A blank country on the BL row falls back to cust_country of the customer whose
                ' code was just put into txShipperCode. If no such customer exists, the country is
                ' left empty.
                If dr("shipper_country").ToString = "" Then
                    strquery = "Select * from customer Where cust_code = '" & Replace(txShipperCode.Text, "'", "''") & "'"
                    dss = Conn.SelectDataset(strquery, "shpcn", SqlConn)
                    dty = dss.Tables("shpcn")
                    If dty.Rows.Count > 0 Then
                        cbShpCn.Text = dty.Rows(0).Item("cust_country").ToString
                    Else
                        cbShpCn.Text = ""
                    End If
                Else
                    cbShpCn.Text = dr("shipper_country").ToString
                End If

                ' Same fallback for the consignee, keyed on txConsigneeCode.
                If dr("cnee_country").ToString = "" Then
                    strquery = "Select * from customer Where cust_code = '" & Replace(txConsigneeCode.Text, "'", "''") & "'"
                    dss = Conn.SelectDataset(strquery, "cneecn", SqlConn)
                    dty = dss.Tables("cneecn")
                    If dty.Rows.Count > 0 Then
                        cbCneeCn.Text = dty.Rows(0).Item("cust_country").ToString
                    Else
                        cbCneeCn.Text = ""
                    End If
                Else
                    cbCneeCn.Text = dr("cnee_country").ToString
                End If

                ' Same fallback for the notify party, keyed on txNotifyCode.
                If dr("notify_country").ToString = "" Then
                    strquery = "Select * from customer Where cust_code = '" & Replace(txNotifyCode.Text, "'", "''") & "'"
                    dss = Conn.SelectDataset(strquery, "noticn", SqlConn)
                    dty = dss.Tables("noticn")
                    If dty.Rows.Count > 0 Then
                        cbNotiCn.Text = dty.Rows(0).Item("cust_country").ToString
                    Else
                        cbNotiCn.Text = ""
                    End If
                Else
                    cbNotiCn.Text = dr("notify_country").ToString
                End If

                ' The applicant's country comes from container_opt_branch, with the same customer
                ' fallback keyed on txApplicantCode.
                If dr("container_opt_branch").ToString = "" Then
                    strquery = "Select * from customer Where cust_code = '" & Replace(txApplicantCode.Text, "'", "''") & "'"
                    dss = Conn.SelectDataset(strquery, "appcn", SqlConn)
                    dty = dss.Tables("appcn")
                    If dty.Rows.Count > 0 Then
                        cbAppCn.Text = dty.Rows(0).Item("cust_country").ToString
                    Else
                        cbAppCn.Text = ""
                    End If
                Else
                    cbAppCn.Text = dr("container_opt_branch").ToString
                End If

                txGoods.Text = dr("goods_desc").ToString
                txMarkNo.Text = dr("marks_no").ToString
                txUCR.Text = dr("UCR").ToString
                ' Reads subitems 8 to 11 of the selected row, so lsMMAN must have at least twelve
                ' columns.
                txStatus.Text = lsMMAN.SelectedItems(0).SubItems(8).Text
                txStatus_bkk.Text = lsMMAN.SelectedItems(0).SubItems(9).Text
                txStatus_lcb.Text = lsMMAN.SelectedItems(0).SubItems(10).Text
                txStatus_md.Text = lsMMAN.SelectedItems(0).SubItems(11).Text

                Dim strquery1 As String = ""
                strquery1 = " Select CARGOTYPE_CODE,CARGOTYPE_DESC from cargo_type "
                ' The cargo-type list is bound before SelectedValue is assigned, so the stored
                ' code can match an item.
                Call Set_Dropdown(strquery1, "cargo_type", cbCargoType, "CARGOTYPE_DESC", "CARGOTYPE_CODE")
                cbCargoType.SelectedValue = dr("cargo_type").ToString

                ' Cargo type "2", shown as Dangerous in the container grid below, is the only
                ' value that enables the UN number and IMO class pickers.
                If dr("cargo_type").ToString = "2" Then
                    cbUNNo.Enabled = True
                    cbIMOClass.Enabled = True
                Else
                    cbUNNo.Enabled = False
                    cbIMOClass.Enabled = False
                End If

                strquery1 = " Select CARGOMOVE_CODE,CARGOMOVE_DESC from cargo_movement "
                Call Set_Dropdown(strquery1, "cargo_movement", cbMovement, "CARGOMOVE_DESC", "CARGOMOVE_CODE")
                cbMovement.SelectedValue = dr("cargo_movment").ToString

                ' The shed list is loaded only with rows equal to the stored shed_no, so it offers
                ' at most the stored value, not every shed.
                strquery1 = " Select lodgement_code from port_lodgement where lodgement_code = '" & Replace(dr("shed_no").ToString, "'", "''") & "'"
                Call Set_Dropdown(strquery1, "port_lodgement", cbShed, "lodgement_code", "lodgement_code")
                cbShed.SelectedValue = dr("shed_no").ToString


                strquery1 = " Select un_code from unclass where un_code = '" & Replace(dr("un_number").ToString, "'", "''") & "'"
                Call Set_Dropdown(strquery1, "unclass", cbUNNo, "un_code", "un_code")
                ' Text is set rather than SelectedValue, so the stored UN number still shows even
                ' when the unclass query returns no row.
                cbUNNo.Text = dr("un_number").ToString

                strquery1 = " Select imo_code from imoclass where imo_code = '" & Replace(dr("imo_class").ToString, "'", "''") & "'"
                Call Set_Dropdown(strquery1, "imoclass", cbIMOClass, "imo_code", "imo_code")
                ' As with the UN number, Text keeps the stored IMO class visible even with no
                ' matching imoclass row.
                cbIMOClass.Text = dr("imo_class").ToString

                cbGUnit.Text = dr("wt_unit").ToString
                cbMUnit.Text = dr("measurement_unit").ToString

                ' The package unit list holds only the stored unit. Since SelectedValue is used
                ' here, a unit missing from the unit table leaves the box without a match.
                strquery1 = " Select unit_code from unit where unit_code = '" & Replace(dr("pkg_unit").ToString, "'", "''") & "'"
                Call Set_Dropdown(strquery1, "unit", cbPUnit, "unit_code", "unit_code")
                cbPUnit.SelectedValue = dr("pkg_unit").ToString

            Next
            ' Rebuilds the container grid. Status codes map 8 to FCL, 7 to LCL, 4 to MTY and 9 to
            ' LCL(CFS), and any other code is shown as stored. Cargo type 1 shows General, 2 shows
            ' Dangerous, 7 shows its own label, and other values are shown raw.
            Call emptySDetail()
            strStatus_desc = ""
            strCargoType = ""
            SQL = "Select * from hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(bl, "'", "''") & "'"
            ds = Conn.SelectDataset(SQL, "Selcont", SqlConn)
            dt = ds.Tables("Selcont")
            lsSubDet.Items.Clear()
            For Each dr In dt.Rows
                If UCase(dr("container_status").ToString) = "8" Then
                    strStatus_desc = "FCL"
                ElseIf UCase(dr("container_status").ToString) = "7" Then
                    strStatus_desc = "LCL"
                ElseIf UCase(dr("container_status").ToString) = "4" Then
                    strStatus_desc = "MTY"
                ElseIf UCase(dr("container_status").ToString) = "9" Then
                    strStatus_desc = "LCL(CFS)"
                Else
                    strStatus_desc = dr("container_status").ToString
                End If

                If UCase(dr("cargo_type").ToString) = "1" Then
                    strCargoType = "General"
                ElseIf UCase(dr("cargo_type").ToString) = "2" Then
                    strCargoType = "Dangerous"
                ElseIf UCase(dr("cargo_type").ToString) = "7" Then
                    strCargoType = "ของสดของเสียง่าย"
                Else
                    strCargoType = dr("cargo_type").ToString
                End If

                ' The first array element is an empty string, so the grid's first column stays
                ' blank and the data starts at the second column with seq_no.
                AnyData = New String() {"", dr("seq_no").ToString, dr("reference_no").ToString, _
                                        dr("bl_no").ToString, _
                                              dr("container_no").ToString, strStatus_desc, dr("rack_indicator").ToString, strCargoType, _
                                              dr("imo_class").ToString, dr("un_no").ToString}

                wItem = New ListViewItem(AnyData)
                lsSubDet.Items.Add(wItem)

            Next


            ' Freight fields are emptied first. If several freight rows exist, the last one's
            ' amounts, currencies and seq_no remain.
            Call emptyFgroup()
            SQL = "Select * from hman_freight_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(bl, "'", "''") & "'"
            ds = Conn.SelectDataset(SQL, "SelF", SqlConn)
            dt = ds.Tables("SelF")


            For Each dr In dt.Rows
                txFrieght.Text = dr("total_freight").ToString
                txBasic.Text = dr("basic_freight").ToString
                txBAF.Text = dr("baf").ToString
                txCAF.Text = dr("caf").ToString
                txTHC.Text = dr("thc_charge").ToString
                txCY.Text = dr("cy_charge").ToString
                txCFS.Text = dr("cfs_charge").ToString

                cbCurrFrieght.Text = dr("currency_total_freight").ToString
                cbCurrBasic.Text = dr("currency_basic_freight").ToString
                cbCurrBAF.Text = dr("currency_baf").ToString
                cbCurrCAF.Text = dr("currency_caf").ToString
                cbCurrTHC.Text = dr("currency_thc").ToString
                cbCurrCY.Text = dr("currency_cy").ToString
                cbCurrCFS.Text = dr("currency_cfs").ToString
                txFSeq.Text = dr("seq_no").ToString

            Next
            Finally
                Conn.CloseConnection(SqlConn)
            End Try
            ' Enabled only after a load attempt with a row selected, so freight editing starts
            ' with a BL in place.
            btFreight.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' XML export needs a loaded reference and at least one checked row. sXML is raised around the
    ''' call to btExport_Click and lowered after the Try, on both the success and error paths. Paths
    ''' come from Profile: in_path from hman_xml_file, out_path from pathXMLFile or else sPathXML.
    ''' With several Profile rows, the last one wins.
    ''' </summary>
    Private Sub btXML_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btXML.Click
        Dim Mess As String
        If txRefno.Text = "" Then
            MsgBox("กรุณาเลือก Reference ก่อนทำการ Export XML File ")
        Else
            If lsMMAN.CheckedItems.Count <= 0 Then
                MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Else
                Mess = ""
                sXML = True
                Call btExport_Click(sender, e)
                Dim sSQL As String
                Dim ds2 As New DataSet
                Dim dt2 As New DataTable
                Dim out_path, edi_code, edi_desc, edi_doc_path As String
                edi_code = ""
                edi_desc = ""
                out_path = ""
                edi_doc_path = ""
                Try
                    SqlConn = Conn.OpenConnection("")
                    sSQL = "select * from Profile "
                    ds2 = Conn.SelectDataset(sSQL, "Profile", SqlConn)
                    dt2 = ds2.Tables("Profile")
                    For Each drProfile As DataRow In dt2.Rows
                        modGParam.in_path = drProfile("hman_xml_file").ToString
                        If drProfile("pathXMLFile").ToString <> "" Then
                            out_path = drProfile("pathXMLFile").ToString
                        Else
                            out_path = sPathXML
                        End If
                    Next
                    Conn.CloseConnection(SqlConn)
                    Dim xml As New eman.XML_Converter
                    ' The converter gets the "MMAN" document type, the flat-file path and the
                    ' output folder, plus edi_code, edi_desc, edi_doc_path and Mess. These start
                    ' empty here.
                    Call xml.GenFlateToXML("MMAN", modGParam.in_path, out_path, edi_code, edi_desc, edi_doc_path, Mess, "", "")
                    ' The flat file is deleted only after conversion succeeds. If GenFlateToXML
                    ' throws, the file is kept and the error message is shown.
                    Kill(modGParam.in_path)
                    MsgBox("Export XML File To : " & out_path & " Already")
                Catch ex As Exception
                    ' Closing on the error path matters because the normal close runs only when
                    ' the Profile read succeeds.
                    Conn.CloseConnection(SqlConn)
                    MsgBox(ex.Message)
                End Try
                sXML = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Passes the reference and BL numbers to frmUpdateSDetail and reloads the containers once it
    ''' closes. Unlike getDataBlno, this reload shows container_status and cargo_type as raw codes,
    ''' not their labels.
    ''' </summary>
    Private Sub btnSaveSub_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSub.Click
        sReferenceNo = txRefno.Text
        sblno = txBLNo.Text
        frmUpdateSDetail.ShowDialog()
        sReferenceNo = ""
        Call emptySDetail()
        Dim strSQL As String
        strSQL = "Select * from hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(txBLNo.Text, "'", "''") & "'"
        ds = Conn.SelectDataset(strSQL, "Selcont", SqlConn)
        dt = ds.Tables("Selcont")
        lsSubDet.Items.Clear()
        For Each dr In dt.Rows
            AnyData = New String() {"", dr("seq_no").ToString, dr("reference_no").ToString, _
                                   dr("bl_no").ToString, _
                                         dr("container_no").ToString, _
                                         dr("container_status").ToString, _
                                         dr("rack_indicator").ToString, _
                                         dr("cargo_type").ToString, dr("imo_class").ToString, dr("un_no").ToString}

            wItem = New ListViewItem(AnyData)
            lsSubDet.Items.Add(wItem)
        Next
    End Sub

    ''' <summary>
    ''' Sorts lsMMAN by the clicked column. Clicking the current sort column flips the order, and
    ''' any other column starts ascending. Example: column 3 clicked twice sorts ascending, then
    ''' descending, and a click on column 5 sorts that column ascending.
    ''' </summary>
    Private Sub lsMMAN_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) _
    Handles lsMMAN.ColumnClick

        lsMMAN.ListViewItemSorter = lvwColumnSorter
        If e.Column = lvwColumnSorter.SortColumn Then

            If lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending Then
                lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Descending
            Else
                lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending
            End If
        Else
            lvwColumnSorter.SortColumn = e.Column
            lvwColumnSorter.Order = System.Windows.Forms.SortOrder.Ascending
        End If

        'Perform The Sort. 
        lsMMAN.Sort()

    End Sub
End Class
