Imports System.Data.SqlClient
Imports Cub.pcb.External
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmTranContBLDetail
    Inherits System.Windows.Forms.Form
#Region "Button"

    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        If txBLNo_im.Text = "" Then
            MsgBox("กรุณาบันทึก BL No ขาเข้าก่อนทำการบันทึก")
            txBLNo_im.Select()
        ElseIf cbModTran_im.Text = "" Then
            MsgBox("กรุณาบันทึก Mode of Transport ขาเข้าก่อนทำการบันทึก")
            cbModTran_im.Select()
        Else
            If cbModTran_im.Text = "3" Or cbModTran_im.Text = "4" Then
                If txMbl_im.Text = "" Then MsgBox("กรุณาบันทึก Mode of Transport ขาเข้า = 3,4 กรุณาบันทึก MBL No. ขาเข้าก่อนทำการบันทึก") : txMbl_im.Select() : Exit Sub
            End If
            If cbVessel_im.Text = "" Then
                MsgBox("กรุณาบันทึก Vessel ขาเข้าก่อนทำการบันทึก")
                cbVessel_im.Select()
            ElseIf txPOD.Text = "" Then
                MsgBox("กรุณาบันทึก POD ขาเข้าก่อนทำการบันทึก")
                txPOD.Select()
            Else
                If txGoods_im.Text = "" Then txGoods_im.Text = "NO SHIPPING MARK"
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
                    If cbModTran_ex.Text = "3" Or cbModTran_ex.Text = "4" Then
                        If txMbl_ex.Text = "" Then MsgBox("กรุณาบันทึก Mode of Transport ขาออก = 3,4 กรุณาบันทึก MBL No. ขาออกก่อนทำการบันทึก") : txMbl_ex.Select() : Exit Sub
                    End If
                    If cbVessel_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก Vessel ขาออกก่อนทำการบันทึก")
                        cbVessel_ex.Select()
                    ElseIf txPOL_ex.Text = "" Then
                        MsgBox("กรุณาบันทึก POD ขาออกก่อนทำการบันทึก")
                        txPOL_ex.Select()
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
                            Dim sql_im, sql_ex As String
                            Dim chk As Boolean
                            Dim blNo, ModeTran, Vessel, Pkg, PUnit, GrWt, GrUnit, shed, NWt, NUnit As String
                            Dim cneename, cneeCn, GoodName, Pol, Qty, QUnit, Origin, destination, Pod As String
                            Dim Curr, rate_inv, OrgCIF, CIF_inv, mblNo, shipname, shipCn, goodsEx As String
                            sql_ex = ""
                            sql_im = ""
                            chk = False
                            blNo = ""
                            mblNo = ""
                            ModeTran = ""
                            Vessel = ""
                            cneename = "" : cneeCn = ""
                            Pkg = "" : PUnit = "" : GrWt = "" : GrUnit = ""
                            Qty = "" : QUnit = "" : NWt = "" : NUnit = "" : shed = ""
                            Pod = "" : Pol = "" : GoodName = ""
                            Origin = "" : destination = ""
                            Curr = "" : rate_inv = "" : OrgCIF = "" : CIF_inv = ""
                            goodsEx = ""
                            'Import EDI
                            blNo = txBLNo_im.Text : mblNo = txMbl_im.Text : ModeTran = cbModTran_im.Text
                            Vessel = cbVessel_im.Text.Replace("'", "''") : Pod = txPOD.Text
                            cneename = txConsignee_im.Text : cneeCn = cbCneeCn_im.Text
                            GoodName = txGoods_im.Text.Replace("'", "''") : Pol = txPOL_im.Text
                            Pkg = Replace(txPackage_im.Text, ",", "") : PUnit = cbPUnit_im.Text
                            GrWt = Replace(txGross_im.Text, ",", "") : GrUnit = cbGUnit_im.Text
                            shed = cbShed_im.Text
                            Qty = txQty_im.Text
                            NWt = Replace(txNet_im.Text, ",", "") : NUnit = cbNUnit_im.Text
                            QUnit = cbQUnit_im.Text
                            Origin = cbOrigin_im.Text : destination = cbConsignment_im.Text
                            Curr = cbCurr_Inv.Text : rate_inv = txRate_Inv.Text
                            OrgCIF = txFOBForeign_Inv.Text : CIF_inv = txBaht.Text
                            If NWt = "" Then NWt = "0"
                            If Qty = "" Then Qty = "0"
                            If rate_inv = "" Then rate_inv = "0"
                            If OrgCIF = "" Then OrgCIF = "0"
                            If CIF_inv = "" Then CIF_inv = "0"
                            '/*******************CONNECT TO DB********************/
                            SqlConn = Conn.OpenConnection("")

                            'Insert /Update ตาราง EDI
                            '============ START UPDATE/INSERT BL Import EDI ===========
                            '========================================================
                            If txSeq_im.Text = "" Then

                                '=============================================================
                                '============== Insert BL IMPORT EDI ================

                                'GEN SEQ NO.
                                txSeq_im.Text = CStr(gen.getSeqNoApp("Select max(Seq) as seqno from tgds_imp_edi Where ReferenceNo = '" & sReferenceNo & "' and tship_dec_no = '" & sItemNo & "' ", "tgds_imp_edi"))

                                sql_im = "Insert INTO tgds_imp_edi(ReferenceNo, tship_dec_no, bl_no, mbl_no, ModeofTransport, VesselName, DischargePort, ArrivalDate, ConsineeName, ConsineeCountry"
                                sql_im &= ", GoodsDesc, Package, PackageUnit, GrossWeight, GrossWeightUnit, NetWeight, NetWeightUnit, Quantity, QuantityUnit, CIFValueForeign"
                                sql_im &= ", CIFValueBaht, CurrencyCode, ExchangeRate, OriginCountry, ConsigmentCountry, POL, ShedNo, LastEntry,bl_no_ex,Seq)values"
                                sql_im &= "('" & sReferenceNo & "','" & sItemNo & "','" & blNo & "','" & mblNo & "','" & ModeTran & "','" & Vessel & "','" & Pod & "','" & dtpArrival_im.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & cneename & "','" & cneeCn & "'"
                                sql_im &= ",'" & GoodName & "'," & Pkg & ",'" & PUnit & "'," & GrWt & ",'" & GrUnit & "'," & NWt & ",'" & NUnit & "'," & Qty & ",'" & QUnit & "'," & OrgCIF
                                sql_im &= "," & CIF_inv & ",'" & Curr & "'," & rate_inv & ",'" & Origin & "','" & destination & "','" & Pol & "','" & shed & "','N','" & txBLNo_ex.Text & "'," & txSeq_im.Text & ")"
                                chk = Conn.Update_Insert_Delete_Data(sql_im, SqlConn)


                            ElseIf txSeq_im.Text <> "" Then

                                sql_im = "Update tgds_imp_edi Set bl_no = '" & blNo & "', mbl_no = '" & txMbl_im.Text & "', ModeofTransport = '" & ModeTran & "', VesselName = '" & Vessel & "', DischargePort = '" & Pod & "', ArrivalDate = '" & dtpArrival_im.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "', ConsineeName = '" & cneename & "', ConsineeCountry = '" & cneeCn & "'"
                                sql_im &= ", GoodsDesc = '" & GoodName & "', Package = " & Pkg & ", PackageUnit = '" & PUnit & "', GrossWeight = " & GrWt & ", GrossWeightUnit = '" & GrUnit & "', NetWeight = " & NWt & ", NetWeightUnit = '" & NUnit & "', Quantity = " & Qty & ", QuantityUnit = '" & QUnit & "',CIFValueForeign = " & OrgCIF & ", CIFValueBaht = " & CIF_inv & ", CurrencyCode = '" & Curr & "', ExchangeRate = " & rate_inv & ",OriginCountry = '" & cbOrigin_im.Text & "', ConsigmentCountry = '" & cbConsignment_im.Text & "', POL = '" & Pol & "', ShedNo = '" & shed & "', bl_no_ex = '" & txBLNo_ex.Text & "'"
                                sql_im &= " Where ReferenceNo = '" & sReferenceNo & "' and tship_dec_no = '" & sItemNo & "' and Seq = " & txSeq_im.Text
                                chk = Conn.Update_Insert_Delete_Data(sql_im, SqlConn)

                            End If
                            Conn.CloseConnection(SqlConn)
                            '============ START UPDATE/INSERT BL Import EDI ===========
                            '======================END=================================

                            '============ START UPDATE/INSERT BL Export EDI ===========
                            '********************************************************
                            'Export EDI
                            blNo = txBLNo_ex.Text : ModeTran = cbModTran_ex.Text
                            Vessel = cbVessel_ex.Text.Replace("'", "''") : Pol = txPOL_ex.Text
                            Pkg = Replace(txPackage_ex.Text, ",", "") : PUnit = cbPUnit_ex.Text
                            GrWt = Replace(txGross_ex.Text, ",", "") : GrUnit = cbGUnit_ex.Text
                            shed = cbShed_ex.Text
                            NWt = Replace(txNet_ex.Text, ",", "") : NUnit = cbNUnit_ex.Text
                            Qty = txQty_ex.Text : QUnit = cbQUnit_ex.Text
                            goodsEx = txGoods_ex.Text.Replace("'", "''")
                            If NWt = "" Then NWt = "0"
                            If Qty = "" Then Qty = "0"
                            shipname = txShipper_ex.Text : shipCn = cbShipCn_ex.Text
                            SqlConn = Conn.OpenConnection("")

                            '========== START IF CHK BLNO TO CREATE OR UPDATE TGDS_EXP_EDI =============
                            '==========================================================================
                            '****** REF NO - DEC NO - BL NO **********

                            If txBLNo_ex_old.Text = "" Then
                                txSeq_ex.Text = txSeq_im.Text
                                sql_ex = "Insert INTO tgds_exp_edi(ReferenceNo, tship_dec_no, bl_no, mbl_no, ModeofTransport, VesselName, Voyage, DepartureDate, LoadPort, ShipperName, ShipperCountry"
                                sql_ex &= ", GoodsDesc, Package, PackageUnit, GrossWeight, GrossWeightUnit, NetWeight,NetWeightUnit , Quantity, QuantityUnit"
                                sql_ex &= ", PurchaseCountry, DestinationCountry, ShedNo, bl_no_im, LastEntry,Seq)values"
                                sql_ex &= "('" & sReferenceNo & "','" & sItemNo & "','" & blNo & "','" & txMbl_ex.Text & "','" & ModeTran & "','" & Vessel & "','" & txVoy_ex.Text & "','" & dtpDeparture_ex.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "','" & Pol & "','" & shipname & "','" & shipCn & "'"
                                sql_ex &= ",'" & goodsEx & "'," & Pkg & ",'" & PUnit & "'," & GrWt & ",'" & GrUnit & "'," & NWt & ",'" & NUnit & "'," & Qty & ",'" & QUnit & "'"
                                sql_ex &= ",'" & cbPurchase_ex.Text & "','" & cbDestination_ex.Text & "','" & shed & "','" & txBLNo_im.Text & "','N'," & txSeq_ex.Text & ")"
                                chk = Conn.Update_Insert_Delete_Data(sql_ex, SqlConn)

                            Else
                                sql_ex = "Update tgds_exp_edi Set bl_no = '" & blNo & "', mbl_no = '" & txMbl_ex.Text & "', ModeofTransport = '" & ModeTran & "', VesselName = '" & Vessel & "', Voyage = '" & txVoy_ex.Text & "', LoadPort = '" & Pol & "', DepartureDate = '" & dtpDeparture_ex.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture) & "', ShipperName = '" & shipname & "', ShipperCountry = '" & shipCn & "'"
                                sql_ex &= ", GoodsDesc = '" & goodsEx & "',Package = " & Pkg & ", PackageUnit = '" & PUnit & "', GrossWeight = " & GrWt & ", GrossWeightUnit = '" & GrUnit & "', NetWeight = " & NWt & ", NetWeightUnit = '" & NUnit & "', Quantity = " & Qty & ", QuantityUnit = '" & QUnit & "'"
                                sql_ex &= ", PurchaseCountry = '" & cbPurchase_ex.Text & "', DestinationCountry = '" & cbDestination_ex.Text & "',ShedNo = '" & shed & "', bl_no_im = '" & txBLNo_im.Text & "' "
                                sql_ex &= " Where ReferenceNo = '" & sReferenceNo & "' and tship_dec_no = '" & sItemNo & "' and Seq = " & txSeq_ex.Text
                                chk = Conn.Update_Insert_Delete_Data(sql_ex, SqlConn)

                            End If
                            '========== END FINISH IF CHK BLNO TO CREATE TGDS_EDI =============
                            '========================================================

                            MsgBox("Save Data BL Completed")
                            Set_DataGrid(sReferenceNo, sItemNo)
                            Conn.CloseConnection(SqlConn)


                        Catch ex As Exception

                            MsgBox("Save Data BL Failed : " + ex.ToString)
                            Set_DataGrid(sReferenceNo, sItemNo)
                            Conn.CloseConnection(SqlConn)

                        End Try
                    End If
                End If
            End If
        End If


    End Sub

#End Region

End Class
