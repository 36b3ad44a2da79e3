Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports CrystalDecisions
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.CrystalReports
Imports CrystalDecisions.Shared
Imports ZenneLin.eman.Data
Imports Microsoft.Office.Interop

Partial Public Class frmDetailItem
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Validation is a nested If/ElseIf chain, so each click reports only the first missing field
    ''' and moves focus there. Import-side fields are checked first, then export-side. Nothing is
    ''' written to the database unless every check on both sides passes.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        If txBLNo_im.Text = "" Then
            MsgBox("กรุณาบันทึก BL No ขาเข้าก่อนทำการบันทึก")
            txBLNo_im.Select()
        ElseIf cbModTran_im.Text = "" Then
            MsgBox("กรุณาบันทึก Mode of Transport ขาเข้าก่อนทำการบันทึก")
            cbModTran_im.Select()
        Else
            ' The mode is compared as text, so the MBL number is required only when the combo text
            ' is exactly "3" or "4". Exit Sub here stops the whole save, not just this branch.
            If cbModTran_im.Text = "3" Or cbModTran_im.Text = "4" Then
                If txMbl_im.Text = "" Then
                    MsgBox("กรุณาบันทึก Mode of Transport ขาเข้า = 3,4 กรุณาบันทึก MBL No. ขาเข้าก่อนทำการบันทึก")
                    txMbl_im.Select()
                    Exit Sub
                End If
            End If
            If cbVessel_im.Text = "" Then
                MsgBox("กรุณาบันทึก Vessel ขาเข้าก่อนทำการบันทึก")
                cbVessel_im.Select()
            ElseIf txPOD_im.Text = "" Then
                MsgBox("กรุณาบันทึก POD ขาเข้าก่อนทำการบันทึก")
                txPOD_im.Select()
            ElseIf txConsignee_im.Text = "" Then
                MsgBox("กรุณาบันทึก Consignee ขาเข้าก่อนทำการบันทึก")
                ' A missing consignee moves focus to the btConsignee_im button, not to the empty
                ' txConsignee_im box.
                btConsignee_im.Select()
            Else
                ' The default shipping mark is written into the control before the remaining
                ' checks. It therefore stays in the form even if a later check stops the save, and
                ' a later save stores it as typed text.
                If txShipMarks_im.Text = "" Then txShipMarks_im.Text = "NO SHIPPING MARK"
                If txPOL_im.Text = "" Then
                    MsgBox("กรุณาบันทึก POL ขาเข้าก่อนทำการบันทึก")
                    txPOL_im.Select()
                ElseIf cbShed_im.Text = "" Then
                    MsgBox("กรุณาบันทึก Shed ขาเข้าก่อนทำการบันทึก")
                    cbShed_im.Select()
                ElseIf txPackage_im.Text = "" Then
                    MsgBox("กรุณาบันทึก Package ขาเข้าก่อนทำการบันทึก")
                    txPackage_im.Select()
                ElseIf cbPUnit_im.Text = "" Then
                    MsgBox("กรุณาบันทึก หน่วย Package  ขาเข้าก่อนทำการบันทึก")
                    cbPUnit_im.Select()
                ElseIf txGross_im.Text = "" Then
                    MsgBox("กรุณาบันทึก Gross WT ขาเข้าก่อนทำการบันทึก")
                    txGross_im.Select()
                ElseIf cbGUnit_im.Text = "" Then
                    MsgBox("กรุณาบันทึก หน่วย Gross WT  ขาเข้าก่อนทำการบันทึก")
                    cbGUnit_im.Select()
                ElseIf cbOrigin_im.Text = "" Then
                    MsgBox("กรุณาบันทึก Origin Country ขาเข้าก่อนทำการบันทึก")
                    cbOrigin_im.Select()
                ElseIf cbConsignment_im.Text = "" Then
                    MsgBox("กรุณาบันทึก Consignment Country ขาเข้าก่อนทำการบันทึก")
                    cbConsignment_im.Select()
                ElseIf txBLNo_ex.Text = "" Then
                    MsgBox("กรุณาบันทึก BL No ขาออกก่อนทำการบันทึก")
                    txBLNo_ex.Select()
                ElseIf cbModTran_ex.Text = "" Then
                    MsgBox("กรุณาบันทึก Mode of Transport ขาออกก่อนทำการบันทึก")
                    cbModTran_ex.Select()
                Else
                    ' The export side follows the same rule as the import side. Export modes "3"
                    ' and "4" need an export MBL number, and a missing one ends the click at once.
                    If cbModTran_ex.Text = "3" Or cbModTran_ex.Text = "4" Then
                        If txMbl_ex.Text = "" Then
                            MsgBox("กรุณาบันทึก Mode of Transport ขาออก = 3,4 กรุณาบันทึก MBL No. ขาออกก่อนทำการบันทึก")
                            txMbl_ex.Select()
                            Exit Sub
                        End If
                    End If
                    If cbVessel_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก Vessel ขาออกก่อนทำการบันทึก")
                        cbVessel_ex.Select()
                    ElseIf txPOL_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก POD ขาออกก่อนทำการบันทึก")
                        txPOL_ex.Select()
                    ElseIf txShipper_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก Shipper ขาออกก่อนทำการบันทึก")
                        ' The check reads txShipper_ex, but focus goes to txShipperCode. That code
                        ' is also the key used for the shipper lookup further down.
                        txShipperCode.Select()
                    ElseIf cbShed_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก Shed ขาออกก่อนทำการบันทึก")
                        cbShed_ex.Select()
                    ElseIf txPackage_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก Package ขาออกก่อนทำการบันทึก")
                        txPackage_ex.Select()
                    ElseIf cbPUnit_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก หน่วย Package  ขาออกก่อนทำการบันทึก")
                        cbPUnit_ex.Select()
                    ElseIf txGross_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก Gross WT ขาออกก่อนทำการบันทึก")
                        txGross_ex.Select()
                    ElseIf cbGUnit_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก หน่วย Gross WT  ขาออกก่อนทำการบันทึก")
                        cbGUnit_ex.Select()
                    ElseIf cbPurchase_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก Origin Country ขาออกก่อนทำการบันทึก")
                        cbPurchase_ex.Select()
                    ElseIf cbDestination_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก Consignment Country ขาออกก่อนทำการบันทึก")
                        cbDestination_ex.Select()
                    Else
                        Try
                            Dim dsShip As New DataSet
                            Dim dtShip As New DataTable
                            Dim strsqlship As String = ""
                            Dim strsqlInsertSH As String = ""
                            Dim _ok As Boolean = False
                            Dim sBlno As String = ""
                            Dim sModTran As String = ""
                            Dim sVesselName As String = ""
                            Dim sPOL As String = ""
                            Dim sPOD As String = ""
                            Dim sPackage As String = ""
                            Dim sPackageUnit As String = ""
                            Dim sGross As String = ""
                            Dim sGrossUnit As String = ""
                            Dim sShed As String = ""

                            Dim sNet As String = ""
                            Dim sNetUnit As String = ""
                            Dim sQty As String = ""
                            Dim sQtyUnit As String = ""
                            Dim sCenNaCode As String = ""
                            Dim sCenTaxID As String = ""
                            Dim sCenBrach As String = ""
                            Dim sCenCountry As String = ""
                            Dim sCenNameEng As String = ""
                            Dim sCenNameTh As String = ""
                            Dim sCenAddress As String = ""
                            Dim sCenDistrictTH As String = ""
                            Dim sCenSubProvinceTH As String = ""
                            Dim sCenProvinceTH As String = ""
                            Dim sCenPostCode As String = ""


                            ' The import values are gathered into shared locals, which the export
                            ' part below reassigns. The vessel name has its single quotes doubled
                            ' because it is placed inside a quoted SQL literal.
                            sBlno = txBLNo_im.Text
                            sModTran = cbModTran_im.Text
                            sVesselName = cbVessel_im.Text.Replace("'", "''")
                            sPOL = txPOL_im.Text
                            sPOD = txPOD_im.Text
                            ' Package, gross and net are placed in the SQL without quotes as
                            ' numeric literals, so grouping commas are removed first. For example,
                            ' "1,234.50" becomes "1234.50".
                            sPackage = Replace(txPackage_im.Text, ",", "")
                            sPackageUnit = cbPUnit_im.Text
                            sGross = Replace(txGross_im.Text, ",", "")
                            sGrossUnit = cbGUnit_im.Text
                            sShed = cbShed_im.Text
                            sNet = Replace(txNet_im.Text, ",", "")
                            sNetUnit = cbNUnit_im.Text
                            sQty = txQty_im.Text
                            sQtyUnit = cbQUnit_im.Text
                            ' Net and quantity are optional. An empty value becomes "0" so the
                            ' unquoted numeric slot in the statement is never blank. Package and
                            ' gross need no default because the checks above require them.
                            If sNet = "" Then sNet = "0"
                            If sQty = "" Then sQty = "0"


                            ' The consignee's stored details are copied from the customer table by
                            ' txCNeeCode, so the saved row takes name and address from the master
                            ' data rather than from the form.
                            strsqlship = " Select * from customer where cust_code = '" + txCNeeCode.Text + "'"
                            dsShip = Conn.SelectDataset(strsqlship, "customer", SqlConn)
                            dtShip = dsShip.Tables("customer")
                            ' If several customer rows match, the last row's values win. If none
                            ' match, the consignee variables keep their earlier values, which are
                            ' empty strings on the first pass.
                            For Each Row1 As Object In dtShip.Rows
                                sCenNaCode = Row1("cust_code").ToString
                                sCenTaxID = Row1("company_tax_no").ToString
                                sCenBrach = Row1("company_branch").ToString
                                sCenNameEng = Row1("cust_name").ToString
                                sCenNameTh = ""
                                sCenAddress = Row1("cust_address").ToString
                                sCenDistrictTH = Row1("district").ToString
                                sCenSubProvinceTH = Row1("sub_province").ToString
                                sCenProvinceTH = Row1("province").ToString
                                sCenPostCode = Row1("post_code").ToString
                                sCenCountry = Row1("cust_country").ToString
                            Next
                            SqlConn = Conn.OpenConnection("")
                            ' An empty txSeq_im marks a new import row. The value getSeqNoApp
                            ' returns for a max(Seq) query scoped to this ReferenceNo and ItemNo
                            ' becomes the row's Seq. It stays in txSeq_im, so saving the same form
                            ' again takes the Update branch instead.
                            If txSeq_im.Text = "" Then
                                Dim strsql As String = "Select max(Seq) as seqno from tship_imp_edi Where ReferenceNo = '" & sReferenceNo & "' and ItemNo = '" & sItemNo & "' "
                                txSeq_im.Text = gen.getSeqNoApp(strsql, "tship_imp_edi")

                                ' LastEntry is always inserted as 'N' and ConsineeTel as an empty
                                ' string. bl_no_ex stores the export BL number on the import row,
                                ' so the two rows point to each other.
                                strsqlInsertSH = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, bl_no, mbl_no, ModeofTransport, VesselName, POD, ArrivalDate"
                                strsqlInsertSH &= ", ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, ConsineePostcode, ConsineeTel, ConsineeCountry"
                                strsqlInsertSH &= ", ShippingMarks, Package, PackageUnit, GrossWeight, GrossWeightUnit, POL, ShedNo, LastEntry"
                                strsqlInsertSH &= ", NetWeight, NetWeightUnit, Quantity, QuantityUnit, OriginCountry, ConsigmentCountry,bl_no_ex,Seq)values"
                                ' ArrivalDate is formatted with the invariant culture as
                                ' "yyyy-MM-dd HH:mm:ss". The year is therefore Gregorian whatever
                                ' the machine's culture settings; a Thai culture would otherwise
                                ' give a Buddhist-era year. A time of 14:05 is written as
                                ' 14:05:00.
                                strsqlInsertSH &= "('" & sReferenceNo & "','" & sItemNo & "'" & ",'" & sBlno & "','" & txMbl_im.Text & "'" & ",'" & sModTran & "','" & sVesselName & "','" & sPOD & "','" & dtpArrival_im.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                                strsqlInsertSH &= ",'" & sCenNaCode & "','" & sCenNameEng & "','" & sCenAddress & "','" & sCenDistrictTH & "','" & sCenSubProvinceTH & "','" & sCenProvinceTH & "','" & sCenPostCode & "','','" & sCenCountry & "'"
                                strsqlInsertSH &= ",'" & Replace(txShipMarks_im.Text, "'", "''") & "'," & sPackage & ",'" & sPackageUnit & "'," & sGross & ",'" & sGrossUnit & "','" & sPOL & "','" & sShed & "','N'"
                                ' Seq is appended unquoted, like the other numeric columns, so it
                                ' must hold a number for the statement to parse.
                                strsqlInsertSH &= "," & sNet & ",'" & sNetUnit & "'," & sQty & ",'" & sQtyUnit & "','" & cbOrigin_im.Text & "','" & cbConsignment_im.Text & "','" & txBLNo_ex.Text & "'," & txSeq_im.Text & ")"
                                _ok = Conn.Update_Insert_Delete_Data(strsqlInsertSH, SqlConn)
                            Else
                                ' The update is keyed on ReferenceNo, ItemNo and Seq. It rewrites
                                ' every editable column, including the consignee details just
                                ' re-read from the customer table, so changes to that customer's
                                ' master data are copied in on each save.
                                strsqlInsertSH = "Update tship_imp_edi Set bl_no = '" & sBlno & "' " _
                                              & ",mbl_no = '" & txMbl_im.Text & "', ModeofTransport = '" & sModTran & "', VesselName = '" & sVesselName & "', POD = '" & sPOD & "', ArrivalDate = '" & dtpArrival_im.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'" _
                                              & ", ConsigneeCode = '" & sCenNaCode & "', ConsineeName = '" & sCenNameEng & "', ConsineeAddress = '" & sCenAddress & "', ConsineeDistrict = '" & sCenDistrictTH & "', ConsineeSubprovince = '" & sCenSubProvinceTH & "', ConsineeProvince = '" & sCenProvinceTH & "', ConsineePostcode = '" & sCenPostCode & "', ConsineeTel = '', ConsineeCountry = '" & sCenCountry & "'" _
                                              & ", ShippingMarks = '" & Replace(txShipMarks_im.Text, "'", "''") & "', Package = " & sPackage & ", PackageUnit = '" & sPackageUnit & "', GrossWeight = " & sGross & ", GrossWeightUnit = '" & sGrossUnit & "', POL = '" & sPOL & "', ShedNo = '" & sShed & "'" _
                                              & ", NetWeight = " & sNet & ", NetWeightUnit = '" & sNetUnit & "', Quantity = " & sQty & ", QuantityUnit = '" & sQtyUnit & "', OriginCountry = '" & cbOrigin_im.Text & "', ConsigmentCountry = '" & cbConsignment_im.Text & "' ,bl_no_ex = '" & txBLNo_ex.Text & "'" _
                                              & " Where ReferenceNo = '" & sReferenceNo & "' and ItemNo = '" & sItemNo & "' and Seq = " & txSeq_im.Text
                                _ok = Conn.Update_Insert_Delete_Data(strsqlInsertSH, SqlConn)
                            End If
                            ' The connection is closed after the import write. The export part
                            ' opens a new one before its own insert or update.
                            Conn.CloseConnection(SqlConn)

                            '-----Export

                            sBlno = txBLNo_ex.Text
                            ' The same locals are reassigned from the export-side controls. No POD
                            ' is set here because the export row stores POL and Voyage instead.
                            sModTran = cbModTran_ex.Text
                            sVesselName = cbVessel_ex.Text.Replace("'", "''")
                            sPOL = txPOL_ex.Text
                            sPackage = Replace(txPackage_ex.Text, ",", "")
                            sPackageUnit = cbPUnit_ex.Text
                            sGross = Replace(txGross_ex.Text, ",", "")
                            sGrossUnit = cbGUnit_ex.Text
                            sShed = cbShed_ex.Text
                            sNet = Replace(txNet_ex.Text, ",", "")
                            sNetUnit = cbNUnit_ex.Text
                            sQty = txQty_ex.Text
                            sQtyUnit = cbQUnit_ex.Text
                            If sNet = "" Then sNet = "0"
                            If sQty = "" Then sQty = "0"

                            ' The shipper's details are looked up by txShipperCode, and the last
                            ' matching row wins, as in the consignee lookup.
                            strsqlship = " Select * from customer where cust_code = '" + txShipperCode.Text + "'"
                            dsShip = Conn.SelectDataset(strsqlship, "customer", SqlConn)
                            dtShip = dsShip.Tables("customer")
                            For Each Row1 As Object In dtShip.Rows
                                sCenNaCode = Row1("cust_code").ToString
                                sCenTaxID = Row1("company_tax_no").ToString
                                sCenBrach = Row1("company_branch").ToString
                                sCenNameEng = Row1("cust_name").ToString
                                sCenNameTh = ""
                                sCenAddress = Row1("cust_address").ToString
                                sCenDistrictTH = Row1("district").ToString
                                sCenSubProvinceTH = Row1("sub_province").ToString
                                sCenProvinceTH = Row1("province").ToString
                                sCenPostCode = Row1("post_code").ToString
                                sCenCountry = Row1("cust_country").ToString
                            Next
                            SqlConn = Conn.OpenConnection("")
                            If txSeq_ex.Text = "" Then
                                ' A new export row takes the import row's Seq, so the paired rows
                                ' share ReferenceNo, ItemNo and Seq. For example, an import row
                                ' saved with Seq 3 gives an export row with Seq 3. txSeq_im is
                                ' always filled by this point because the import branch above sets
                                ' it.
                                txSeq_ex.Text = txSeq_im.Text

                                ' Unlike the import insert, this one has Voyage and DepartureDate,
                                ' has no ShippingMarks, and stores the import BL number in
                                ' bl_no_im as the cross-reference.
                                strsqlInsertSH = "Insert INTO tship_exp_edi(ReferenceNo, ItemNo, bl_no, mbl_no, ModeofTransport, VesselName, Voyage, POL, DepartureDate"
                                strsqlInsertSH &= ", ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry"
                                strsqlInsertSH &= ", Package, PackageUnit, GrossWeight, GrossWeightUnit, ShedNo, LastEntry"
                                strsqlInsertSH &= ", NetWeight, NetWeightUnit, Quantity, QuantityUnit, PurchaseCountry, DestinationCountry, bl_no_im,Seq)values"
                                ' DepartureDate uses the same invariant "yyyy-MM-dd HH:mm:ss"
                                ' format as ArrivalDate, so both date columns receive Gregorian
                                ' years.
                                strsqlInsertSH &= "('" & sReferenceNo & "','" & sItemNo & "'" & ",'" & sBlno & "','" & txMbl_ex.Text & "'" & ",'" & sModTran & "','" & sVesselName & "','" & txVoy_ex.Text & "','" & sPOL & "','" & dtpDeparture_ex.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'"
                                strsqlInsertSH &= ",'" & sCenNaCode & "','" & sCenNameEng & "','" & sCenAddress & "','" & sCenDistrictTH & "','" & sCenSubProvinceTH & "','" & sCenProvinceTH & "','" & sCenPostCode & "','','" & sCenCountry & "'"
                                strsqlInsertSH &= "," & sPackage & ",'" & sPackageUnit & "'," & sGross & ",'" & sGrossUnit & "','" & sShed & "','N'"
                                strsqlInsertSH &= "," & sNet & ",'" & sNetUnit & "'," & sQty & ",'" & sQtyUnit & "','" & cbPurchase_ex.Text & "','" & cbDestination_ex.Text & "','" & txBLNo_im.Text & "'," & txSeq_ex.Text & ")"
                                _ok = Conn.Update_Insert_Delete_Data(strsqlInsertSH, SqlConn)
                            Else
                                ' The export update is keyed on txSeq_ex. Once both Seq boxes are
                                ' filled, a later save updates the two existing rows and does not
                                ' insert new ones.
                                strsqlInsertSH = "Update tship_exp_edi Set bl_no = '" & sBlno & "' " _
                                              & ",mbl_no = '" & txMbl_ex.Text & "', ModeofTransport = '" & sModTran & "', VesselName = '" & sVesselName & "', Voyage = '" & txVoy_ex.Text & "', POL = '" & sPOL & "', DepartureDate = '" & dtpDeparture_ex.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "'" _
                                              & ", ShipperCode = '" & sCenNaCode & "', ShipperName = '" & sCenNameEng & "', ShipperAddress = '" & sCenAddress & "', ShipperDistrict = '" & sCenDistrictTH & "', ShipperSubprovince = '" & sCenSubProvinceTH & "', ShipperProvince = '" & sCenProvinceTH & "', ShipperPostcode = '" & sCenPostCode & "', ShipperTel = '', ShipperCountry = '" & sCenCountry & "'" _
                                                & ", Package = " & sPackage & ", PackageUnit = '" & sPackageUnit & "', GrossWeight = " & sGross & ", GrossWeightUnit = '" & sGrossUnit & "', ShedNo = '" & sShed & "'" _
                                              & ", NetWeight = " & sNet & ", NetWeightUnit = '" & sNetUnit & "', Quantity = " & sQty & ", QuantityUnit = '" & sQtyUnit & "', PurchaseCountry = '" & cbPurchase_ex.Text & "', DestinationCountry = '" & cbDestination_ex.Text & "', bl_no_im = '" & txBLNo_im.Text & "' " _
                                              & " Where ReferenceNo = '" & sReferenceNo & "' and ItemNo = '" & sItemNo & "' and Seq = " & txSeq_ex.Text
                                _ok = Conn.Update_Insert_Delete_Data(strsqlInsertSH, SqlConn)
                            End If

                            ' The success message and the grid reload run only after both the
                            ' import and export statements have been sent. Set_DataGrid refreshes
                            ' the list for the current ReferenceNo and ItemNo.
                            MsgBox("Save Data BL Completed")
                            Set_DataGrid(sReferenceNo, sItemNo)

                            Conn.CloseConnection(SqlConn)


                        Catch ex As Exception
                            ' Any exception in either part lands here. The grid is still reloaded,
                            ' so it shows what is stored after a partial run, and the connection
                            ' is closed on this path too.
                            MsgBox("Save Data BL Failed : " & ex.ToString())
                            Set_DataGrid(sReferenceNo, sItemNo)
                            Conn.CloseConnection(SqlConn)
                        End Try
                    End If
                End If
            End If
        End If
    End Sub

End Class
