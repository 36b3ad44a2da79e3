' Shows and fills the import and export bill details for one reference and item: on load it lists
' each import row in lsDetail beside the export row with the same Seq, and SetDataToUI fills the
' two edit panels from one chosen pair. The lookup helpers open a connection through Conn, run an
' SQL string built with single quotes doubled, and close the connection. They then bind the result
' to a combo box or copy it into text, and most of them overwrite the shared SqlConn, sSQLrec and
' dt variables. KeyDown handlers open a combo's list as the user types, F3 keys and buttons open
' the port picker through sPortcase and sPort, and the consignee and shipper buttons exchange
' values with a picker dialog through con_array and sCusCode. emptyDetail resets every field and
' runs before each load so no stale value survives.
Partial Public Class frmDetailItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True for an empty code or when the RFPKG lookup on G_UNITC gives a count above zero.
    ''' Returns False otherwise and on any exception. The connection is opened even for an empty
    ''' code and is closed on both paths. Doubling single quotes keeps a code such as O'B inside one
    ''' SQL literal.
    ''' </summary>
    Private Function ValidatePack(ByVal pk As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If pk = "" Then
                ValidatePack = True
            Else
                Dim sSQL As String = "Select * From RFPKG Where G_UNITC = '" & Replace(pk, "'", "''") & "'"
                Dim cnt As Integer = Conn.SelectData(sSQL, "cnt", SqlConn)
                If cnt > 0 Then
                    ValidatePack = True
                Else
                    ValidatePack = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidatePack = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Same pattern as ValidatePack, checking unit_code in the unit table: empty input counts as
    ''' valid, any exception as invalid.
    ''' </summary>
    Private Function ValidateUnit(ByVal pk As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If pk = "" Then
                ValidateUnit = True
            Else
                Dim sSQL As String = "Select * From unit Where unit_code = '" & Replace(pk, "'", "''") & "'"
                Dim cnt As Integer = Conn.SelectData(sSQL, "cnt", SqlConn)
                If cnt > 0 Then
                    ValidateUnit = True
                Else
                    ValidateUnit = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateUnit = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Shared KeyDown helper for the combo boxes: a printable key opens the list if it is closed,
    ''' and a control key closes it. It returns no value.
    ''' </summary>
    Private Function DDLshowlist(ByVal cbo As Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            ' Keys.Space is 32, so Enter (13) and Escape (27) close the list, while a letter such
            ' as A (65) falls through to the open check below.
            If e.KeyCode < Keys.Space Then 'This handles any key lower than 32, include Backspace and Delete.
                DropList(cbo, False) 'Closes the dropdown.
                Exit Function
            End If
            If Not .DroppedDown Then 'If the list is not open.
                DropList(cbo, True) 'Show the list.
            End If
        End With
    End Function

    ''' <summary>
    ''' Runs the base query with the WHERE text appended and returns the Show column of the first
    ''' row, or an empty string when nothing matches. table_name only labels the DataTable. The call
    ''' overwrites the shared sSQLrec and dt, and with no handler here a failing query reaches the
    ''' caller.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)

        Dim strData As String = ""
        Dim strSQL2 As String

        ' The two parts are joined with no separator, so the callers start strWhere with a space.
        strSQL2 = str_sql & strWhere
        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(strSQL2, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)
        If dt.Rows.Count > 0 Then
            ' Only the first row is read, and every caller's query names a Show column for it.
            strData = dt.Rows(0)("Show").ToString
        Else

        End If
        Call Conn.CloseConnection(SqlConn)
        SetCursorDDL = strData

    End Function

    ''' <summary>
    ''' Binds the whole query result to the combo as its DataSource, showing display_name and giving
    ''' value_name as SelectedValue. Exceptions are caught here, the connection is closed, and the
    ''' error is not passed on.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As Windows.Forms.ComboBox, ByVal display_name As String, ByVal value_name As String)

        Try
            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)     ' call function from module
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)    'ตารางใน Ds
                .DisplayMember = display_name 'set Field Display 
                .ValueMember = value_name 'set Field ที่จะส่งไป Update 
                ' Lets the list be wider than the box so long 'code | desc' entries fit.
                .DropDownWidth = 300
            End With
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Copies display_name from the result rows into the combo's Text: with several rows the last
    ''' one wins, and with none the text is left unchanged. ValueMember is then set to that same
    ''' column. The local dt hides the shared one, so the shared dt is not changed.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As Windows.Forms.ComboBox, ByVal display_name As String)

        Try
            Dim row As DataRow
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)     ' call function from module
            dt = sSQLrec.Tables(table_name)
            For Each row In dt.Rows
                cb_name.Text = row(display_name).ToString
            Next
            With cb_name
                .ValueMember = display_name 'set Field ที่จะส่งไป Update 
            End With
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Like Set_Dropdown2, but also copies value_name into the given text box. Again the last row
    ''' wins, no rows leave both controls unchanged, and the local dt leaves the shared one alone.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As Windows.Forms.ComboBox, ByVal display_name As String, ByVal txt_name As Windows.Forms.TextBox, ByVal value_name As String)

        Try
            Dim row As DataRow
            Dim dt As New DataTable
            SqlConn = Conn.OpenConnection("")

            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)     ' call function from module
            dt = sSQLrec.Tables(table_name)
            For Each row In dt.Rows
                cb_name.Text = row(display_name).ToString
                txt_name.Text = row(value_name).ToString
            Next
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Clears both panels, then loads the import row matching refNo, itemNo and seq_im, and the
    ''' export row matching seq_ex, each on its own connection. Val turns the sequence text into a
    ''' number, so an empty string gives 0 and '12a' gives 12. A missing row leaves that side as
    ''' emptyDetail set it, and duplicate rows leave the last one's values.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String, ByVal itemNo As String, ByVal seq_im As String, ByVal seq_ex As String)
        Dim strSQL1, strSQL2 As String

        Try
            emptyDetail()
            'เรียกดูฟอร์มรวมบิล
            SqlConn = Conn.OpenConnection("")
            strSQL1 = "Select * From tship_imp_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and ItemNo = '" & Replace(itemNo, "'", "''") & "' and Seq = " & Val(seq_im)
            sSQLrec = Conn.SelectDataset(strSQL1, "tship_imp_edi", SqlConn)
            dt = sSQLrec.Tables("tship_imp_edi")
            For Each dr In dt.Rows
                txBLNo_im.Text = dr("bl_no").ToString
                ' Keeps a second copy of the loaded bl_no next to the editable box.
                txBLNo_im_old.Text = dr("bl_no").ToString
                txSeq_im.Text = dr("Seq").ToString
                txMbl_im.Text = dr("mbl_no").ToString
                cbModTran_im.Text = dr("ModeofTransport").ToString
                cbVessel_im.Text = dr("VesselName").ToString
                txPOD_im.Text = dr("POD").ToString
                ' The column text is converted to a Date implicitly. An empty or unreadable value
                ' throws, the Catch closes the connection, and every later field, including the
                ' whole export side, stays empty.
                dtpArrival_im.Value = dr("ArrivalDate").ToString
                txConsignee_im.Text = dr("ConsineeName").ToString
                cbCneeCn_im.Text = dr("ConsineeCountry").ToString
                txCNeeCode.Text = dr("ConsigneeCode").ToString
                txShipMarks_im.Text = dr("ShippingMarks").ToString
                txPOL_im.Text = dr("POL").ToString
                cbShed_im.Text = dr("ShedNo").ToString
                txPackage_im.Text = dr("Package").ToString
                cbPUnit_im.Text = dr("PackageUnit").ToString
                txQty_im.Text = dr("Quantity").ToString
                cbQUnit_im.Text = dr("QuantityUnit").ToString
                txGross_im.Text = dr("GrossWeight").ToString
                cbGUnit_im.Text = dr("GrossWeightUnit").ToString
                txNet_im.Text = dr("NetWeight").ToString
                cbNUnit_im.Text = dr("NetWeightUnit").ToString
                cbOrigin_im.Text = dr("OriginCountry").ToString
                cbConsignment_im.Text = dr("ConsigmentCountry").ToString

            Next
            Call Conn.CloseConnection(SqlConn)

            'tship_exp_edi
            SqlConn = Conn.OpenConnection("")
            ' The export row is picked by seq_ex, which need not equal seq_im.
            strSQL2 = "Select * From tship_exp_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and ItemNo = '" & Replace(itemNo, "'", "''") & "' and Seq = " & Val(seq_ex)
            sSQLrec = Conn.SelectDataset(strSQL2, "tship_exp_edi", SqlConn)
            dt = sSQLrec.Tables("tship_exp_edi")
            For Each dr In dt.Rows
                txBLNo_ex.Text = dr("bl_no").ToString
                txBLNo_ex_old.Text = dr("bl_no").ToString
                txSeq_ex.Text = dr("Seq").ToString
                txMbl_ex.Text = dr("mbl_no").ToString
                cbModTran_ex.Text = dr("ModeofTransport").ToString
                cbVessel_ex.Text = dr("VesselName").ToString
                txVoy_ex.Text = dr("Voyage").ToString
                txPOL_ex.Text = dr("POL").ToString
                ' Same implicit date conversion as on the import side; a failure here leaves the
                ' remaining export fields empty.
                dtpDeparture_ex.Value = dr("DepartureDate").ToString
                cbShed_ex.Text = dr("ShedNo").ToString
                txShipper_ex.Text = dr("ShipperName").ToString
                cbShipCn_ex.Text = dr("ShipperCountry").ToString
                txShipperCode.Text = dr("ShipperCode").ToString
                txPackage_ex.Text = dr("Package").ToString
                cbPUnit_ex.Text = dr("PackageUnit").ToString
                txQty_ex.Text = dr("Quantity").ToString
                cbQUnit_ex.Text = dr("QuantityUnit").ToString
                txGross_ex.Text = dr("GrossWeight").ToString
                cbGUnit_ex.Text = dr("GrossWeightUnit").ToString
                txNet_ex.Text = dr("NetWeight").ToString
                cbNUnit_ex.Text = dr("NetWeightUnit").ToString
                cbPurchase_ex.Text = dr("PurchaseCountry").ToString
                cbDestination_ex.Text = dr("DestinationCountry").ToString
            Next
            Call Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
        End Try
    End Sub
#Region "DataGrid"
    ''' <summary>
    ''' Rebuilds lsDetail with one line per import row for the reference and item, in Seq order,
    ''' each paired with the export row of the same Seq. The export query runs inside the loop on
    ''' the one open connection, one query per import row.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String, ByVal itemNo As String)
        Dim sSQL, strBl_im, strBl_ex, strVessel, strModeTran, strSeq_im, strSeq_ex As String
        Dim strBl_im1, strModeTran1, strVessel1 As String
        Dim strpol, strVoy1, strpol1 As String


        Try
            'เรียกดูฟอร์รวมบิล

            SqlConn = Conn.OpenConnection("")
            strBl_im = ""
            strBl_ex = ""
            strModeTran = ""
            strVessel = ""
            strpol = ""
            strSeq_im = ""

            sSQL = "Select bl_no as bl_im,ModeofTransport as mode_im,VesselName as vessel_im,POD as POD_im,bl_no_ex,Seq "

            sSQL = sSQL & " From tship_imp_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and ItemNo = '" & Replace(itemNo, "'", "''") & "' order by seq "
            sSQLrec = Conn.SelectDataset(sSQL, "tship_imp_edi", SqlConn)
            dt = sSQLrec.Tables("tship_imp_edi")

            lsDetail.Items.Clear()
            For Each dr In dt.Rows
                strBl_im = dr("bl_im").ToString
                strModeTran = dr("mode_im").ToString
                strVessel = dr("vessel_im").ToString
                strpol = dr("POD_im").ToString
                strBl_ex = dr("bl_no_ex").ToString
                strSeq_im = dr("Seq").ToString

                ' These are reset for each import row, so an import row with no export partner
                ' shows blank export columns rather than the previous row's values.
                strBl_im1 = ""
                strModeTran1 = ""
                strVessel1 = ""
                strVoy1 = ""
                strpol1 = ""
                strSeq_ex = ""

                sSQL = "Select bl_no as bl_ex,ModeofTransport as mode_ex,VesselName as vessel_ex,Voyage as voy_ex,POL as POL_ex,Seq "
                sSQL = sSQL & " From tship_exp_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and ItemNo = '" & Replace(itemNo, "'", "''") & "' and Seq = " & Val(strSeq_im)
                ds = Conn.SelectDataset(sSQL, "tship_exp_edi", SqlConn)
                ' Reassigning dt does not disturb the outer For Each, whose enumerator was taken
                ' from the import table's rows when that loop began.
                dt = ds.Tables("tship_exp_edi")
                ' If several export rows share the Seq, the last one's values are kept.
                For Each dk As Object In dt.Rows
                    strBl_im1 = dk("bl_ex").ToString
                    strModeTran1 = dk("mode_ex").ToString
                    strVessel1 = dk("vessel_ex").ToString
                    strVoy1 = dk("voy_ex").ToString
                    strpol1 = dk("POL_ex").ToString
                    strSeq_ex = dk("Seq").ToString
                Next
                ' Column order is an empty first column, then import BL, mode, vessel and POD
                ' (carried in strpol), then export BL, mode, vessel, voyage and POL, and last the
                ' import and export Seq. Any code reading the sub-items by position depends on
                ' this order.
                AnyData = {"", strBl_im, strModeTran, strVessel, strpol, strBl_im1, strModeTran1, strVessel1, strVoy1, strpol1, strSeq_im, strSeq_ex}

                wItem = New ListViewItem(AnyData)
                lsDetail.Items.Add(wItem)
            Next
            Call Conn.CloseConnection(SqlConn)
            ' The panels are cleared again after the list is filled, so they stay empty after a
            ' rebuild.
            emptyDetail()
        Catch ex As Exception
            Call Conn.CloseConnection(SqlConn)
            ' Here the error is shown to the user, while the other loaders in this class catch
            ' theirs without a message.
            MsgBox(ex.Message)
        End Try

    End Sub
#End Region
    ''' <summary>
    ''' Resets every import and export field to empty text and both date pickers to today. Form
    ''' load, SetDataToUI and Set_DataGrid call it so that no value from an earlier row remains.
    ''' </summary>
    Private Sub emptyDetail()
        txBLNo_im.Text = ""
        txBLNo_im_old.Text = ""
        txSeq_im.Text = ""
        txMbl_im.Text = ""
        cbModTran_im.Text = ""
        cbVessel_im.Text = ""
        txPOD_im.Text = ""
        dtpArrival_im.Value = Today
        txConsignee_im.Text = ""
        cbCneeCn_im.Text = ""
        txCNeeCode.Text = ""
        txShipMarks_im.Text = ""
        txPOL_im.Text = ""
        cbShed_im.Text = ""
        txPackage_im.Text = ""
        cbPUnit_im.Text = ""
        txQty_im.Text = ""
        cbQUnit_im.Text = ""
        txGross_im.Text = ""
        cbGUnit_im.Text = ""
        txNet_im.Text = ""
        cbNUnit_im.Text = ""
        cbOrigin_im.Text = ""
        cbConsignment_im.Text = ""

        txBLNo_ex.Text = ""
        txBLNo_ex_old.Text = ""
        txSeq_ex.Text = ""
        txMbl_ex.Text = ""
        cbModTran_ex.Text = ""
        cbVessel_ex.Text = ""
        txPOL_ex.Text = ""
        dtpDeparture_ex.Value = Today
        cbShed_ex.Text = ""
        txShipper_ex.Text = ""
        cbShipCn_ex.Text = ""
        txShipperCode.Text = ""
        txVoy_ex.Text = ""
        txPackage_ex.Text = ""
        cbPUnit_ex.Text = ""
        txQty_ex.Text = ""
        cbQUnit_ex.Text = ""
        txGross_ex.Text = ""
        cbGUnit_ex.Text = ""
        txNet_ex.Text = ""
        cbNUnit_ex.Text = ""
        cbPurchase_ex.Text = ""
        cbDestination_ex.Text = ""
    End Sub
    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The list is built from sReferenceNo and sItemNo, so they must be set before this form loads.
    ''' </summary>
    Private Sub frmDetailItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        FocusOnDropDown(Me)
        emptyDetail()
        Call Set_DataGrid(sReferenceNo, sItemNo)
    End Sub

    ''' <summary>
    ''' Passes the consignee country, name and code to FrmTSHIP_S_C_Pre through the shared con_array
    ''' and shows it modally. The three values are copied back only when sCusCode is non-empty and
    ''' the returned name is not blank. ReDim con_array(3) makes four slots, 0 to 3, and three of
    ''' them are used.
    ''' </summary>
    Private Sub btConsignee_im_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConsignee_im.Click
        'Consignee
        ReDim con_array(3)
        con_array(0) = ""
        con_array(1) = ""
        con_array(2) = ""

        con_array(0) = cbCneeCn_im.Text
        con_array(1) = txConsignee_im.Text
        con_array(2) = txCNeeCode.Text

        ' ShowDialog blocks, so con_array and sCusCode are read only after the picker closes.
        FrmTSHIP_S_C_Pre.ShowDialog()

        If sCusCode <> "" Then
            If Trim(con_array(1)) <> "" Then
                cbCneeCn_im.Text = con_array(0)
                txConsignee_im.Text = con_array(1)
                txCNeeCode.Text = con_array(2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' F3 passes the trimmed POD text to fromPort through sPortcase and then puts sPort into the
    ''' box, so a dialog that leaves sPort empty clears the box. sPort is reset after every key, F3
    ''' or not, so an earlier pick never carries over.
    ''' </summary>
    Private Sub txPOD_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOD_im.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOD_im.Text)
            fromPort.ShowDialog()

            txPOD_im.Text = sPort
        End If
        sPort = ""
    End Sub

    ''' <summary>
    ''' Same F3 port lookup for the export POL box.
    ''' </summary>
    Private Sub txPOL_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL_ex.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOL_ex.Text)
            fromPort.ShowDialog()

            txPOL_ex.Text = sPort
        End If
        sPort = ""
    End Sub

    ''' <summary>
    ''' Same F3 port lookup for the import POL box.
    ''' </summary>
    Private Sub txPOL_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL_im.KeyDown
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOL_im.Text)
            fromPort.ShowDialog()

            txPOL_im.Text = sPort
        End If
        sPort = ""
    End Sub

    ''' <summary>
    ''' The F3 buttons beside the POD and POL boxes do what the F3 key does in them.
    ''' </summary>
    Private Sub btF3_im_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btF3_im.Click
        ' The handler checks only KeyCode, so a KeyEventArgs built from Keys.F3 alone starts the
        ' lookup.
        txPOD_im_KeyDown(txPOD_im, New System.Windows.Forms.KeyEventArgs(Keys.F3))
    End Sub

    Private Sub btF31_im_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btF31_im.Click
        txPOL_im_KeyDown(txPOL_im, New System.Windows.Forms.KeyEventArgs(Keys.F3))
    End Sub

    Private Sub btF3_ex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btF3_ex.Click
        txPOL_ex_KeyDown(txPOL_ex, New System.Windows.Forms.KeyEventArgs(Keys.F3))
    End Sub

    ''' <summary>
    ''' Same exchange as the consignee button, here for the export shipper country, name and code.
    ''' It shares con_array and sCusCode with that button.
    ''' </summary>
    Private Sub btShipper_ex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShipper_ex.Click
        'shipper
        ReDim con_array(3)
        con_array(0) = ""
        con_array(1) = ""
        con_array(2) = ""

        con_array(0) = cbShipCn_ex.Text
        con_array(1) = txShipper_ex.Text
        con_array(2) = txShipperCode.Text

        FrmTSHIP_S_C_Pre.ShowDialog()

        If sCusCode <> "" Then
            If Trim(con_array(1)) <> "" Then
                cbShipCn_ex.Text = con_array(0)
                txShipper_ex.Text = con_array(1)
                txShipperCode.Text = con_array(2)
            End If
        End If
    End Sub

    ''' <summary>
    ''' With empty text the full mode list is bound. Otherwise the code before any '|' is looked up
    ''' to get its full 'code | desc' string, the list is rebound, and that entry is selected. For
    ''' example, text S with description Sea returns 'S | Sea', which FindStringExact then finds in
    ''' the new list.
    ''' </summary>
    Private Sub cbModTran_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran_im.DropDown
        Dim sSQL2 As String = ""
        Dim i As Integer

        If cbModTran_im.Text = "" Then
            sSQL2 = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            Call Set_Dropdown(sSQL2, "mode_of_transport", cbModTran_im, "Show", "trans_code")
        Else
            sSQL2 = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "

            Dim strCode2 As String = ""
            ' tbl_Port only names the DataTable; the query still reads mode_of_transport.
            strCode2 = SetCursorDDL(sSQL2, "tbl_Port", " Where trans_code = '" & Replace(Split(cbModTran_im.Text, "|")(0), "'", "''") & "'")

            Call Set_Dropdown(sSQL2, "mode_of_transport", cbModTran_im, "Show", "trans_code")

            ' With more than two items the search starts after index 1, otherwise from the
            ' beginning. Only an index above 0 is selected, so a match on the first item keeps
            ' whatever selection the rebinding left.
            i = cbModTran_im.FindStringExact(strCode2, If(cbModTran_im.Items.Count > 2, 1, -1))
            If i > 0 Then
                cbModTran_im.SelectedIndex = i
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same lookup and reselection as cbModTran_im_DropDown, for the export mode box.
    ''' </summary>
    Private Sub cbModTran_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran_ex.DropDown
        Dim sSQL2 As String = ""
        Dim i As Integer
        If cbModTran_ex.Text = "" Then
            sSQL2 = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            Call Set_Dropdown(sSQL2, "mode_of_transport", cbModTran_ex, "Show", "trans_code")
        Else
            sSQL2 = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "

            Dim strCode2 As String = ""
            strCode2 = SetCursorDDL(sSQL2, "tbl_Port", " Where trans_code = '" & Replace(Split(cbModTran_ex.Text, "|")(0), "'", "''") & "'")

            Call Set_Dropdown(sSQL2, "mode_of_transport", cbModTran_ex, "Show", "trans_code")

            i = cbModTran_ex.FindStringExact(strCode2, If(cbModTran_ex.Items.Count > 2, 1, -1))
            If i > 0 Then
                cbModTran_ex.SelectedIndex = i
            End If

        End If
    End Sub

    Private Sub cbModTran_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbModTran_ex.KeyDown
        Call DDLshowlist(cbModTran_ex, e)
    End Sub

    Private Sub cbModTran_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbModTran_im.KeyDown
        Call DDLshowlist(cbModTran_im, e)
    End Sub

    ''' <summary>
    ''' On leaving, the part before any '|' is matched against trans_code or trans_desc, and the
    ''' result is rebound with trans_code as the display column. So typing a description such as Sea
    ''' rebinds to that row and the box shows its code. Blank text skips the lookup.
    ''' </summary>
    Private Sub cbModTran_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran_ex.Leave
        Dim sSQL As String = ""
        Dim atmp() As String

        atmp = Split(cbModTran_ex.Text, "|", , CompareMethod.Binary)
        If Trim(cbModTran_ex.Text) <> "" Then
            If UBound(atmp) >= 0 Then
                Try
                    sSQL = " Select trans_desc as Show,trans_code  from mode_of_transport where trans_code = '" & Replace(atmp(0), "'", "''") & "' or trans_desc = '" & Replace(atmp(0), "'", "''") & "'"
                    Call Set_Dropdown(sSQL, "mode_of_transport", cbModTran_ex, "trans_code", "trans_code")
                Catch ex As Exception
                    ' The message asks the user to correct the Mode of Transport entry. The box
                    ' and its value are then cleared and SelectAgain is called with it.
                    MsgBox("บันทึกข้อมูล Mode of Transport ไม่ถูกต้องกรุณาแก้ไข")
                    cbModTran_ex.Text = ""
                    cbModTran_ex.SelectedValue = ""
                    SelectAgain(cbModTran_ex)
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Same leave-time lookup as cbModTran_ex_Leave, for the import mode box.
    ''' </summary>
    Private Sub cbModTran_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran_im.Leave
        Dim sSQL As String = ""
        Dim atmp() As String

        atmp = Split(cbModTran_im.Text, "|", , CompareMethod.Binary)
        If Trim(cbModTran_im.Text) <> "" Then
            If UBound(atmp) >= 0 Then
                Try
                    sSQL = " Select trans_desc as Show,trans_code  from mode_of_transport where trans_code = '" & Replace(atmp(0), "'", "''") & "' or trans_desc = '" & Replace(atmp(0), "'", "''") & "'"
                    Call Set_Dropdown(sSQL, "mode_of_transport", cbModTran_im, "trans_code", "trans_code")
                Catch ex As Exception
                    MsgBox("บันทึกข้อมูล Mode of Transport ไม่ถูกต้องกรุณาแก้ไข")
                    cbModTran_im.Text = ""
                    cbModTran_im.SelectedValue = ""
                    SelectAgain(cbModTran_im)
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Vessel names are both shown and stored, so SetCursorDDL returns the typed name when callsign
    ''' has it, or an empty string when it does not. The whole text is matched, with no '|' split,
    ''' and the rebound list is searched for the result.
    ''' </summary>
    Private Sub cbVessel_ex_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel_ex.DropDown
        Dim sSQL2 As String = ""
        Dim i As Integer

        If cbVessel_ex.Text = "" Then
            sSQL2 = " Select vessel as Show,vessel  from callsign "
            Call Set_Dropdown(sSQL2, "callsign", cbVessel_ex, "Show", "vessel")
        Else
            sSQL2 = " Select vessel as Show,vessel  from callsign "

            Dim strCode2 As String = ""
            strCode2 = SetCursorDDL(sSQL2, "callsign2", " Where vessel = '" & Replace(cbVessel_ex.Text, "'", "''") & "'")

            Call Set_Dropdown(sSQL2, "callsign", cbVessel_ex, "Show", "vessel")

            i = cbVessel_ex.FindStringExact(strCode2, If(cbVessel_ex.Items.Count > 2, 1, -1))
            If i > 0 Then
                cbVessel_ex.SelectedIndex = i
            End If
        End If

    End Sub

    ''' <summary>
    ''' Same as cbVessel_ex_DropDown, for the import vessel box.
    ''' </summary>
    Private Sub cbVessel_im_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbVessel_im.DropDown
        Dim sSQL2 As String = ""
        Dim i As Integer

        If cbVessel_im.Text = "" Then
            sSQL2 = " Select vessel as Show,vessel  from callsign "
            Call Set_Dropdown(sSQL2, "callsign", cbVessel_im, "Show", "vessel")
        Else
            sSQL2 = " Select vessel as Show,vessel  from callsign "

            Dim strCode2 As String = ""
            strCode2 = SetCursorDDL(sSQL2, "callsign2", " Where vessel = '" & Replace(cbVessel_im.Text, "'", "''") & "'")

            Call Set_Dropdown(sSQL2, "callsign", cbVessel_im, "Show", "vessel")

            i = cbVessel_im.FindStringExact(strCode2, If(cbVessel_im.Items.Count > 2, 1, -1))
            If i > 0 Then
                cbVessel_im.SelectedIndex = i
            End If
        End If

    End Sub

    ''' <summary>
    ''' This and the following KeyDown handlers send their combo to DDLshowlist, so typing opens its
    ''' list and control keys close it.
    ''' </summary>
    Private Sub cbVessel_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbVessel_ex.KeyDown
        Call DDLshowlist(cbVessel_ex, e)
    End Sub

    Private Sub cbVessel_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbVessel_im.KeyDown
        Call DDLshowlist(cbVessel_im, e)
    End Sub

    ''' <summary>
    ''' The gross and net weight unit boxes get the same key handling.
    ''' </summary>
    Private Sub cbGUnit_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit_ex.KeyDown
        Call DDLshowlist(cbGUnit_ex, e)
    End Sub

    Private Sub cbGUnit_im_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbGUnit_im.KeyDown
        Call DDLshowlist(cbGUnit_im, e)
    End Sub

    Private Sub cbNUnit_ex_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbNUnit_ex.KeyDown
        Call DDLshowlist(cbNUnit_ex, e)
    End Sub
End Class
