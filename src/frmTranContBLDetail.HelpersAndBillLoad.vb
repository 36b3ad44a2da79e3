' Supports a bill-of-lading detail form that pairs import rows from tgds_imp_edi with export rows
' from tgds_exp_edi, keyed by ReferenceNo, tship_dec_no and Seq. Set_DataGrid builds one list row
' per import record alongside its matching export record. SetDataToUI copies a single matched pair
' into the _im and _ex controls. The Validate functions check codes typed into the form against
' lookup tables, and the dropdown helpers bind or fill combo boxes from query results. Every
' helper shares the class fields SqlConn, sSQLrec and dt and opens and closes its own connection
' through Conn, so a call overwrites whatever an earlier call left in them.
Imports System.Data.OleDb

Partial Public Class frmTranContBLDetail
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True for an empty code, so a blank port passes. Otherwise it returns True only when
    ''' Conn.SelectData gives a count above zero for the port_code lookup. Any exception gives
    ''' False, and the connection is closed on both paths.
    ''' </summary>
    Private Function ValidatePort(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidatePort = True
            Else
                Dim cnt As Integer
                Dim sql As String = "Select * From port Where port_code = '" & Replace(Port, "'", "''") & "'"
                cnt = Conn.SelectData(sql, "cnt", SqlConn)
                If cnt > 0 Then
                    ValidatePort = True
                Else
                    ValidatePort = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidatePort = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' Follows the same pattern as ValidatePort, but checks lodgement_code in port_lodgement, even
    ''' though the parameter is named Port.
    ''' </summary>
    Private Function ValidateShed(ByVal Port As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If Port = "" Then
                ValidateShed = True
            Else
                Dim cnt As Integer
                Dim sql As String = "Select * From port_lodgement Where lodgement_code = '" & Replace(Port, "'", "''") & "'"
                cnt = Conn.SelectData(sql, "cnt", SqlConn)
                If cnt > 0 Then
                    ValidateShed = True
                Else
                    ValidateShed = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateShed = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function

    ''' <summary>
    ''' The check needs no query: the code is upper-cased and compared with a fixed list of five
    ''' unit codes. For example, "kgm" becomes "KGM" and gives True, "LB" gives False, and "" gives
    ''' True.
    ''' </summary>
    Private Function ValidateWT(ByVal WT As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If WT = "" Then
                ValidateWT = True
            Else
                If UCase(WT) = "KGM" Or UCase(WT) = "TNE" Or UCase(WT) = "GRM" Or UCase(WT) = "CTM" Or UCase(WT) = "MTQ" Then
                    ValidateWT = True
                Else
                    ValidateWT = False
                End If
            End If
            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            ValidateWT = False
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Follows the same empty-is-valid pattern, checking G_UNITC in RFPKG.
    ''' </summary>
    Private Function ValidatePack(ByVal pk As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If pk = "" Then
                ValidatePack = True
            Else
                Dim cnt As Integer
                Dim sql As String = "Select * From RFPKG Where G_UNITC = '" & Replace(pk, "'", "''") & "'"
                cnt = Conn.SelectData(sql, "cnt", SqlConn)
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
    ''' Follows the same empty-is-valid pattern, checking unit_code in the unit table.
    ''' </summary>
    Private Function ValidateUnit(ByVal pk As String) As Boolean
        Try
            SqlConn = Conn.OpenConnection("")
            If pk = "" Then
                ValidateUnit = True
            Else
                Dim cnt As Integer
                Dim sql As String = "Select * From unit Where unit_code = '" & Replace(pk, "'", "''") & "'"
                cnt = Conn.SelectData(sql, "cnt", SqlConn)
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
#Region "Dropdown with Keyword"
    Private Function DDLshowlist(ByVal cbo As System.Windows.Forms.ComboBox, ByVal e As System.Windows.Forms.KeyEventArgs)
        With cbo
            ' Key codes below Space are the control keys such as Enter, Tab, Backspace and Escape,
            ' and they call DropList with False. Any other key calls DropList with True, but only
            ' when the list is not already dropped, so typing does not call it again on every
            ' keystroke. The function returns nothing.
            If e.KeyCode < Keys.Space Then
                DropList(cbo, False)
            Else
                If .DroppedDown = False Then
                    DropList(cbo, True)
                End If
            End If
        End With
    End Function

    ''' <summary>
    ''' strWhere is appended directly to str_sql, so it must start with a space and a Where clause.
    ''' The result is the "Show" column of the first returned row, or "" when no row matches. That
    ''' empty result then makes the later FindStringExact find nothing.
    ''' </summary>
    Private Function SetCursorDDL(ByVal str_sql As String, ByVal table_name As String, ByVal strWhere As String)
        Dim txSet As String = ""
        Dim sSql As String
        sSql = str_sql & strWhere

        SqlConn = Conn.OpenConnection("")
        sSQLrec = Conn.SelectDataset(sSql, table_name, SqlConn)
        dt = sSQLrec.Tables(table_name)

        If dt.Rows.Count > 0 Then
            txSet = dt.Rows(0)("Show").ToString
        Else

        End If

        Conn.CloseConnection(SqlConn)
        Return txSet
    End Function

    ''' <summary>
    ''' Binds the whole result table as DataSource, with display_name and value_name naming its
    ''' columns. Any exception is absorbed after the connection is closed, so a caller's own Catch
    ''' does not see query failures raised here.
    ''' </summary>
    Private Function Set_Dropdown(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String, ByVal value_name As String)
        Try
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            With cb_name
                .DataSource = sSQLrec.Tables(table_name)
                .DisplayMember = display_name
                .ValueMember = value_name
                .DropDownWidth = 300
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try


    End Function
    ''' <summary>
    ''' Each row overwrites cb_name.Text, so the last returned row wins. An empty result leaves the
    ''' text unchanged. ValueMember is set to the display column and no DataSource is set.
    ''' </summary>
    Private Function Set_Dropdown2(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String)
        Try
            Dim dr As DataRow
            Dim dt1 As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt1 = sSQLrec.Tables(table_name)
            For Each dr In dt1.Rows
                cb_name.Text = dr(display_name).ToString
            Next

            With cb_name
                .ValueMember = display_name
            End With

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
    ''' <summary>
    ''' Like Set_Dropdown2, this fills the combo text and the textbox from the same row, and the
    ''' last row wins for both.
    ''' </summary>
    Private Function Set_Dropdown3(ByVal str_sql As String, ByVal table_name As String, ByVal cb_name As System.Windows.Forms.ComboBox, ByVal display_name As String, ByVal txt_name As System.Windows.Forms.TextBox, ByVal value_name As String)
        Try
            Dim dr As DataRow
            Dim dt1 As New DataTable
            SqlConn = Conn.OpenConnection("")
            sSQLrec = Conn.SelectDataset(str_sql, table_name, SqlConn)
            dt1 = sSQLrec.Tables(table_name)
            For Each dr In dt1.Rows
                cb_name.Text = dr(display_name).ToString
                txt_name.Text = dr(value_name).ToString
            Next

            Conn.CloseConnection(SqlConn)
        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Function
#End Region

    ''' <summary>
    ''' The controls are cleared first, so fields missing from either table end up blank rather than
    ''' stale. The import row and the export row are both looked up with the same refNo, itemNo and
    ''' blNo, where blNo is matched against Seq. If several rows match, the last one is shown.
    ''' </summary>
    Private Sub SetDataToUI(ByVal refNo As String, ByVal itemNo As String, ByVal blNo As String, ByVal blNo_ex As String)
        Try
            emptyDetail()
            Dim strsql, strsql_ex As String

            SqlConn = Conn.OpenConnection("")
            strsql = "Select * From tgds_imp_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and tship_dec_no = '" & Replace(itemNo, "'", "''") & "' and Seq = '" & Replace(blNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strsql, "tgds_imp_edi", SqlConn)
            dt = sSQLrec.Tables("tgds_imp_edi")
            For Each dr In dt.Rows

                txBLNo_im.Text = dr("bl_no").ToString
                txBLNo_im_old.Text = dr("bl_no").ToString
                txSeq_im.Text = dr("Seq").ToString
                txMbl_im.Text = dr("mbl_no").ToString
                cbModTran_im.Text = dr("ModeofTransport").ToString
                cbVessel_im.Text = dr("VesselName").ToString
                txPOD.Text = dr("DischargePort").ToString
                ' CDate throws on an empty or non-date value. The Catch then closes the connection
                ' and skips the rest of this loop and the whole export load, leaving those
                ' controls as emptyDetail set them.
                dtpArrival_im.Value = CDate(dr("ArrivalDate").ToString)
                txConsignee_im.Text = dr("ConsineeName").ToString
                cbCneeCn_im.Text = dr("ConsineeCountry").ToString
                txGoods_im.Text = dr("GoodsDesc").ToString
                cbCurr_Inv.Text = dr("CurrencyCode").ToString
                txRate_Inv.Text = dr("ExchangeRate").ToString
                ' Example: a rate row in JPY shows base 100 beside ExchangeRate, and any other
                ' currency shows 1.
                If cbCurr_Inv.Text = "JPY" Then
                    txbase_Inv.Text = "100"
                Else
                    txbase_Inv.Text = "1"
                End If
                txFOBForeign_Inv.Text = dr("CIFValueForeign").ToString
                txBaht.Text = dr("CIFValueBaht").ToString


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
            Conn.CloseConnection(SqlConn)

            ' This opens a second connection after the import query's connection is closed. Its
            ' export row fills only the _ex controls.
            SqlConn = Conn.OpenConnection("")
            strsql_ex = "Select * From tgds_exp_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and tship_dec_no = '" & Replace(itemNo, "'", "''") & "' and Seq = '" & Replace(blNo, "'", "''") & "'"
            sSQLrec = Conn.SelectDataset(strsql_ex, "tgds_exp_edi", SqlConn)
            dt = sSQLrec.Tables("tgds_exp_edi")

            For Each dr In dt.Rows
                txBLNo_ex.Text = dr("bl_no").ToString
                txBLNo_ex_old.Text = dr("bl_no").ToString
                txSeq_ex.Text = dr("Seq").ToString
                txMbl_ex.Text = dr("mbl_no").ToString
                cbModTran_ex.Text = dr("ModeofTransport").ToString
                cbVessel_ex.Text = dr("VesselName").ToString
                txVoy_ex.Text = dr("Voyage").ToString
                txPOL_ex.Text = dr("LoadPort").ToString
                dtpDeparture_ex.Value = CDate(dr("DepartureDate").ToString)


                txShipper_ex.Text = dr("ShipperName").ToString
                cbShipCn_ex.Text = dr("ShipperCountry").ToString
                txGoods_ex.Text = dr("GoodsDesc").ToString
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
                cbShed_ex.Text = dr("ShedNo").ToString
            Next
            Conn.CloseConnection(SqlConn)


        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
        End Try
    End Sub

    ''' <summary>
    ''' For each import row, taken in Seq order, an export row with the same Seq is fetched over the
    ''' one connection opened here, and both rows become one list item. An import Seq with no export
    ''' row gives blank export columns. Export rows whose Seq has no import row are not listed.
    ''' </summary>
    Private Sub Set_DataGrid(ByVal refNo As String, ByVal itemNo As String)
        Try
            SqlConn = Conn.OpenConnection("")

            Dim strsql As String
            Dim mbl_imp, mod_imp, vel_imp, pod_imp, seq_imp As String

            mbl_imp = ""
            mod_imp = ""
            vel_imp = ""
            pod_imp = ""
            seq_imp = ""
            strsql = "Select bl_no as bl_im,ModeofTransport as mode_im,VesselName as vessel_im,DischargePort as POD_im,Seq "
            strsql &= " From tgds_imp_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and tship_dec_no = '" & Replace(itemNo, "'", "''") & "' order by Seq "
            sSQLrec = Conn.SelectDataset(strsql, "tgds_imp_edi", SqlConn)
            dt = sSQLrec.Tables("tgds_imp_edi")
            lsDetail.Items.Clear()

            ' For Each fixes dt.Rows once at the start of the loop. Reassigning dt to the export
            ' table inside the loop therefore does not change which import rows are visited.
            For Each dr In dt.Rows
                mbl_imp = dr("bl_im").ToString
                mod_imp = dr("mode_im").ToString
                vel_imp = dr("vessel_im").ToString
                pod_imp = dr("POD_im").ToString
                seq_imp = dr("Seq").ToString
                Dim blno_ex, mod_ex, vel_ex, voy_ex, pol_ex, seq_ex As String
                blno_ex = ""
                mod_ex = ""
                voy_ex = ""
                pol_ex = ""
                vel_ex = ""
                seq_ex = ""

                Dim strsql_ex As String = "Select bl_no as bl_ex,ModeofTransport as mode_ex,VesselName as vessel_ex,Voyage as voy_ex,LoadPort as POL_ex,Seq "
                strsql_ex &= " From tgds_exp_edi where ReferenceNo = '" & Replace(refNo, "'", "''") & "' and tship_dec_no = '" & Replace(itemNo, "'", "''") & "' and Seq = '" & Replace(seq_imp, "'", "''") & "'"
                ds = Conn.SelectDataset(strsql_ex, "tgds_exp_edi", SqlConn)
                dt = ds.Tables("tgds_exp_edi")
                For Each dataField As Object In dt.Rows
                    blno_ex = dataField("bl_ex").ToString
                    mod_ex = dataField("mode_ex").ToString
                    vel_ex = dataField("vessel_ex").ToString
                    voy_ex = dataField("voy_ex").ToString
                    pol_ex = dataField("POL_ex").ToString
                    seq_ex = dataField("Seq").ToString
                Next
                ' ReDim 11 gives twelve slots. Column 0 is left blank, columns 1 to 4 hold import
                ' data, 5 to 9 hold export data, and 10 and 11 hold the two Seq values. The slot
                ' order must match the column order of lsDetail.
                ReDim AnyData(11)
                AnyData(0) = ""
                AnyData(1) = mbl_imp
                AnyData(2) = mod_imp
                AnyData(3) = vel_imp
                AnyData(4) = pod_imp
                AnyData(5) = blno_ex
                AnyData(6) = mod_ex
                AnyData(7) = vel_ex
                AnyData(8) = voy_ex
                AnyData(9) = pol_ex
                AnyData(10) = seq_imp
                AnyData(11) = seq_ex
                wItem = New ListViewItem(AnyData)
                lsDetail.Items.Add(wItem)


            Next



            Conn.CloseConnection(SqlConn)

            ' After the list is rebuilt, the detail controls are cleared, so no pair is shown
            ' until SetDataToUI loads one.
            emptyDetail()


        Catch ex As Exception
            Conn.CloseConnection(SqlConn)
            ' Unlike the other helpers, this one shows the exception text to the user.
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Resets every import and export detail control to empty text, and both date pickers to Today.
    ''' It does not touch lsDetail.
    ''' </summary>
    Private Sub emptyDetail()
        txBLNo_im.Text = ""
        txBLNo_im_old.Text = ""
        txSeq_im.Text = ""
        txMbl_im.Text = ""
        cbModTran_im.Text = ""
        txPOD.Text = ""
        cbVessel_im.Text = ""
        dtpArrival_im.Value = Today
        txConsignee_im.Text = ""
        cbCneeCn_im.Text = ""
        txGoods_im.Text = ""
        cbCurr_Inv.Text = ""
        txRate_Inv.Text = ""
        txbase_Inv.Text = ""
        txFOBForeign_Inv.Text = ""
        txBaht.Text = ""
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
        txVoy_ex.Text = ""
        txPOL_ex.Text = ""
        dtpDeparture_ex.Value = Today
        txShipper_ex.Text = ""
        cbShipCn_ex.Text = ""
        txGoods_ex.Text = ""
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
        cbShed_ex.Text = ""

    End Sub


    Private Sub btClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Clears the detail controls, then fills the list for the reference and item numbers held in
    ''' sReferenceNo and sItemNo.
    ''' </summary>
    Private Sub frmDetailItem_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        emptyDetail()
        Set_DataGrid(sReferenceNo, sItemNo)
    End Sub


    Private Sub btConsignee_im_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btConsignee_im.Click
        ' con_array carries data both ways with FrmTSHIP_S_C_Pre: slot 0 holds the country and
        ' slot 1 holds the name. The values are written back only when sCusCode is non-empty and
        ' the returned name is not blank.
        ReDim con_array(3)
        con_array(0) = ""
        con_array(1) = ""
        con_array(2) = ""
        con_array(0) = cbCneeCn_im.Text
        con_array(1) = txConsignee_im.Text
        FrmTSHIP_S_C_Pre.ShowDialog()
        If sCusCode <> "" Then
            If Trim(con_array(1)) <> "" Then
                cbCneeCn_im.Text = con_array(0)
                txConsignee_im.Text = con_array(1)
            End If
        End If
    End Sub
    Private Sub txPOL_im_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txPOL_im.KeyDown
        ' F3 passes the trimmed text in sPortcase, opens fromPort modally and copies sPort back.
        ' If the dialog leaves sPort empty, the box is cleared. sPort is reset after every key so
        ' a later F3 does not reuse an old choice.
        If e.KeyCode = Keys.F3 Then
            sPortcase = Trim(txPOL_im.Text)
            fromPort.ShowDialog()
            txPOL_im.Text = sPort
        End If
        sPort = ""
    End Sub
    Private Sub btF31_im_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btF31_im.Click
        ' The F3 button beside the POL box does what the F3 key does in it.
        txPOL_im_KeyDown(txPOL_im, New System.Windows.Forms.KeyEventArgs(Keys.F3))
    End Sub
    ''' <summary>
    ''' Uses the same con_array exchange as the consignee button, applied to the shipper country and
    ''' name.
    ''' </summary>
    Private Sub btShipper_ex_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btShipper_ex.Click
        ReDim con_array(3)
        con_array(0) = ""
        con_array(1) = ""
        con_array(2) = ""
        con_array(0) = cbShipCn_ex.Text
        con_array(1) = txShipper_ex.Text
        FrmTSHIP_S_C_Pre.ShowDialog()
        If sCusCode <> "" Then
            If Trim(con_array(1)) <> "" Then
                cbShipCn_ex.Text = con_array(0)
                txShipper_ex.Text = con_array(1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' When the box has no text, the full mode_of_transport list is bound. Otherwise the Show text
    ''' for the current SelectedValue, or for Text when SelectedValue is Nothing, is looked up
    ''' before rebinding, because rebinding replaces the items. That text is then used to select the
    ''' matching item again.
    ''' </summary>
    Private Sub cbModTran_im_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbModTran_im.DropDown
        Dim strSql As String = ""
        If cbModTran_im.Text = "" Then
            strSql = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            Set_Dropdown(strSql, "mode_of_transport", cbModTran_im, "Show", "trans_code")
        Else
            strSql = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            Dim Getword As String = ""
            'Set Curson
            Getword = CStr(SetCursorDDL(strSql, "tbl_Port", " Where trans_code = '" & Replace(Convert.ToString(If(cbModTran_im.SelectedValue, cbModTran_im.Text)), "'", "''") & "'"))
            'Set DDL
            Set_Dropdown(strSql, "mode_of_transport", cbModTran_im, "Show", "trans_code")
            'Get Curson
            Dim idx As Integer = cbModTran_im.FindStringExact(Getword, If(cbModTran_im.Items.Count > 2, 1, -1))
            ' The search starts after index 1 when there are more than two items, and from the
            ' start otherwise. Only an index above 0 is applied, so a match at index 0 leaves the
            ' selection as the rebinding set it.
            If idx > 0 Then
                cbModTran_im.SelectedIndex = idx
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors cbModTran_im_DropDown for the export side.
    ''' </summary>
    Private Sub cbModTran_ex_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbModTran_ex.DropDown
        Dim strSql As String = ""
        If cbModTran_ex.Text = "" Then
            strSql = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            Set_Dropdown(strSql, "mode_of_transport", cbModTran_ex, "Show", "trans_code")
        Else
            strSql = " Select trans_code+' | '+trans_desc as Show,trans_code  from mode_of_transport "
            Dim Getword As String = ""
            'Set Curson
            Getword = CStr(SetCursorDDL(strSql, "tbl_Port", " Where trans_code = '" & Replace(Convert.ToString(If(cbModTran_ex.SelectedValue, cbModTran_ex.Text)), "'", "''") & "'"))
            'Set DDL
            Set_Dropdown(strSql, "mode_of_transport", cbModTran_ex, "Show", "trans_code")
            'Get Curson
            Dim idx As Integer = cbModTran_ex.FindStringExact(Getword, If(cbModTran_ex.Items.Count > 2, 1, -1))
            If idx > 0 Then
                cbModTran_ex.SelectedIndex = idx
            End If
        End If
    End Sub
    Private Sub cbModTran_ex_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbModTran_ex.KeyDown
        DDLshowlist(cbModTran_ex, e)
    End Sub
    Private Sub cbModTran_im_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cbModTran_im.KeyDown
        DDLshowlist(cbModTran_im, e)
    End Sub
    ''' <summary>
    ''' Only the part before the first "|" is used as the code or description. For example, "1 |
    ''' Sea" gives "1 ", trailing space included. The box is then rebound with trans_code as both
    ''' the display and value member, so it shows only the code.
    ''' </summary>
    Private Sub cbModTran_ex_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran_ex.Leave
        Dim strSql As String = ""
        Dim SS() As String
        SS = Split(cbModTran_ex.Text, "|")
        If Trim(cbModTran_ex.Text) <> "" Then
            If UBound(SS) >= 0 Then
                Try
                    strSql = " Select trans_desc as Show,trans_code  from mode_of_transport where trans_code = '" & Replace(SS(0), "'", "''") & "' or trans_desc = '" & Replace(SS(0), "'", "''") & "'"
                    Set_Dropdown(strSql, "mode_of_transport", cbModTran_ex, "trans_code", "trans_code")
                Catch ex As Exception
                    MsgBox("บันทึกข้อมูล Mode of Transport ไม่ถูกต้องกรุณาแก้ไข")
                    cbModTran_ex.Text = ""
                    cbModTran_ex.SelectedValue = ""
                    SelectAgain(cbModTran_ex)
                End Try
            End If
        End If
    End Sub
    ''' <summary>
    ''' Mirrors cbModTran_ex_Leave for the import-side combo box.
    ''' </summary>
    Private Sub cbModTran_im_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbModTran_im.Leave
        Dim strSql As String = ""
        Dim SS() As String
        SS = Split(cbModTran_im.Text, "|")
        If Trim(cbModTran_im.Text) <> "" Then
            If UBound(SS) >= 0 Then
                Try
                    strSql = " Select trans_desc as Show,trans_code  from mode_of_transport where trans_code = '" & Replace(SS(0), "'", "''") & "' or trans_desc = '" & Replace(SS(0), "'", "''") & "'"
                    Set_Dropdown(strSql, "mode_of_transport", cbModTran_im, "trans_code", "trans_code")
                Catch ex As Exception
                    MsgBox("บันทึกข้อมูล Mode of Transport ไม่ถูกต้องกรุณาแก้ไข")
                    cbModTran_im.Text = ""
                    cbModTran_im.SelectedValue = ""
                    SelectAgain(cbModTran_im)
                End Try
            End If
        End If
    End Sub
End Class
