Imports System.Data.SqlClient
Imports Cub.pcb.External
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Partial Public Class frmTranContBLDetail
    Inherits System.Windows.Forms.Form
#Region "Button"

    ''' <summary>
    ''' Validates the import BL fields and then the export ones, stopping at the first blank field
    ''' with a message and focus on it. Only when every required field is filled does it write one
    ''' row to tgds_imp_edi and one to tgds_exp_edi for the current sReferenceNo and sItemNo. It
    ''' chooses insert or update for each table from values held on the form, and at the end it
    ''' reloads the grid.
    ''' </summary>
    Private Sub btSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSave.Click
        ' Checks run top to bottom and each branch ends the handler, so each click reports at most
        ' one missing field. BL No and transport mode come first because the MBL rule below
        ' depends on the mode.
        If txBLNo_im.Text = "" Then
            ' MsgBox is modal, so focus moves to the field only after the user dismisses the
            ' message.
            MsgBox("กรุณาบันทึก BL No ขาเข้าก่อนทำการบันทึก")
            txBLNo_im.Select()
        ElseIf cbModTran_im.Text = "" Then
            MsgBox("กรุณาบันทึก Mode of Transport ขาเข้าก่อนทำการบันทึก")
            cbModTran_im.Select()
        Else
            ' Modes "3" and "4" also require an MBL number. Exit Sub is needed because this check
            ' sits outside the ElseIf chain; without it the checks below would still run and could
            ' reach the save.
            If cbModTran_im.Text = "3" Or cbModTran_im.Text = "4" Then
                If txMbl_im.Text = "" Then MsgBox("กรุณาบันทึก Mode of Transport ขาเข้า = 3,4 กรุณาบันทึก MBL No. ขาเข้าก่อนทำการบันทึก") : txMbl_im.Select() : Exit Sub
            End If
            ' Vessel and POD are checked after the MBL rule, so for modes 3 and 4 a missing MBL is
            ' reported before a missing vessel.
            If cbVessel_im.Text = "" Then
                MsgBox("กรุณาบันทึก Vessel ขาเข้าก่อนทำการบันทึก")
                cbVessel_im.Select()
            ElseIf txPOD.Text = "" Then
                MsgBox("กรุณาบันทึก POD ขาเข้าก่อนทำการบันทึก")
                txPOD.Select()
            Else
                ' A blank goods description is filled with a fixed text before the remaining
                ' checks run. The box keeps that text even if a later check stops the save.
                If txGoods_im.Text = "" Then txGoods_im.Text = "NO SHIPPING MARK"
                ' POD was checked above and is saved as DischargePort; this POL is saved in the
                ' POL column of the import row.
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
                    ' Same MBL rule as on the import side, applied to the export transport mode.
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
                        ' Both writes sit inside one Try with no transaction around them. If the
                        ' export write fails after the import write succeeded, the import row
                        ' stays saved and the catch still reloads the grid.
                        Try
                            Dim sql_im, sql_ex As String
                            Dim chk As Boolean
                            Dim blNo, ModeTran, Vessel, Pkg, PUnit, GrWt, GrUnit, shed, NWt, NUnit As String
                            Dim cneename, cneeCn, GoodName, Pol, Qty, QUnit, Origin, destination, Pod As String
                            Dim Curr, rate_inv, OrgCIF, CIF_inv, mblNo, shipname, shipCn, goodsEx As String
                            ' Every local starts empty so none is read unassigned. The import
                            ' values below overwrite most of them, and the export block later
                            ' reuses the same variables.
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
                            Vessel = cbVessel_im.Text : Pod = txPOD.Text
                            cneename = txConsignee_im.Text : cneeCn = cbCneeCn_im.Text
                            GoodName = txGoods_im.Text : Pol = txPOL_im.Text
                            ' Commas are stripped because SqlNum accepts no group separators. For
                            ' example, "1,250.5" becomes "1250.5" and then the decimal 1250.5.
                            Pkg = Replace(txPackage_im.Text, ",", "") : PUnit = cbPUnit_im.Text
                            GrWt = Replace(txGross_im.Text, ",", "") : GrUnit = cbGUnit_im.Text
                            shed = cbShed_im.Text
                            Qty = txQty_im.Text
                            NWt = Replace(txNet_im.Text, ",", "") : NUnit = cbNUnit_im.Text
                            QUnit = cbQUnit_im.Text
                            Origin = cbOrigin_im.Text : destination = cbConsignment_im.Text
                            Curr = cbCurr_Inv.Text : rate_inv = txRate_Inv.Text
                            OrgCIF = txFOBForeign_Inv.Text : CIF_inv = txBaht.Text
                            ' Optional numeric fields default to "0" because SqlNum("") throws.
                            ' Package and Gross WT need no default, since validation has already
                            ' rejected them when empty.
                            If NWt = "" Then NWt = "0"
                            If Qty = "" Then Qty = "0"
                            If rate_inv = "" Then rate_inv = "0"
                            If OrgCIF = "" Then OrgCIF = "0"
                            If CIF_inv = "" Then CIF_inv = "0"
                            '/*******************CONNECT TO DB********************/
                            SqlConn = Conn.OpenConnection("")
                            ' The typed values go in as parameters; numbers as the SQL text read them.
                            Dim cmdIm As New SqlCommand("", SqlConn)
                            ' Reference and item number are the row key; together with Seq they
                            ' locate the row in the Update below.
                            cmdIm.Parameters.AddWithValue("@ReferenceNo", sReferenceNo)
                            cmdIm.Parameters.AddWithValue("@tship_dec_no", sItemNo)
                            cmdIm.Parameters.AddWithValue("@bl_no", blNo)
                            cmdIm.Parameters.AddWithValue("@mbl_no", mblNo)
                            cmdIm.Parameters.AddWithValue("@ModeofTransport", ModeTran)
                            cmdIm.Parameters.AddWithValue("@VesselName", Vessel)
                            cmdIm.Parameters.AddWithValue("@DischargePort", Pod)
                            ' The date is sent as text in a fixed invariant format, so neither the
                            ' layout nor the year depends on the machine's culture or calendar.
                            ' The invariant culture always writes the Gregorian year.
                            cmdIm.Parameters.AddWithValue("@ArrivalDate", dtpArrival_im.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
                            cmdIm.Parameters.AddWithValue("@ConsineeName", cneename)
                            cmdIm.Parameters.AddWithValue("@ConsineeCountry", cneeCn)
                            cmdIm.Parameters.AddWithValue("@GoodsDesc", GoodName)
                            ' SqlNum turns each numeric text into a Decimal, so AddWithValue sends
                            ' a decimal parameter rather than a string.
                            cmdIm.Parameters.AddWithValue("@Package", SqlNum(Pkg))
                            cmdIm.Parameters.AddWithValue("@PackageUnit", PUnit)
                            cmdIm.Parameters.AddWithValue("@GrossWeight", SqlNum(GrWt))
                            cmdIm.Parameters.AddWithValue("@GrossWeightUnit", GrUnit)
                            cmdIm.Parameters.AddWithValue("@NetWeight", SqlNum(NWt))
                            cmdIm.Parameters.AddWithValue("@NetWeightUnit", NUnit)
                            cmdIm.Parameters.AddWithValue("@Quantity", SqlNum(Qty))
                            cmdIm.Parameters.AddWithValue("@QuantityUnit", QUnit)
                            cmdIm.Parameters.AddWithValue("@CIFValueForeign", SqlNum(OrgCIF))
                            cmdIm.Parameters.AddWithValue("@CIFValueBaht", SqlNum(CIF_inv))
                            cmdIm.Parameters.AddWithValue("@CurrencyCode", Curr)
                            cmdIm.Parameters.AddWithValue("@ExchangeRate", SqlNum(rate_inv))
                            cmdIm.Parameters.AddWithValue("@OriginCountry", Origin)
                            cmdIm.Parameters.AddWithValue("@ConsigmentCountry", destination)
                            cmdIm.Parameters.AddWithValue("@POL", Pol)
                            cmdIm.Parameters.AddWithValue("@ShedNo", shed)
                            ' The export BL No is stored on the import row, and the export row
                            ' below stores the import BL No, which links the two rows in both
                            ' directions.
                            cmdIm.Parameters.AddWithValue("@bl_no_ex", txBLNo_ex.Text)

                            'Insert /Update ตาราง EDI
                            '============ START UPDATE/INSERT BL Import EDI ===========
                            '========================================================
                            If txSeq_im.Text = "" Then

                                '=============================================================
                                '============== Insert BL IMPORT EDI ================

                                'GEN SEQ NO.
                                txSeq_im.Text = CStr(gen.getSeqNoApp("Select max(Seq) as seqno from tgds_imp_edi Where ReferenceNo = '" & Replace(sReferenceNo, "'", "''") & "' and tship_dec_no = '" & Replace(sItemNo, "'", "''") & "' ", "tgds_imp_edi"))

                                ' A blank txSeq_im means this item has no import row yet. txSeq_im
                                ' has just been filled from getSeqNoApp's result for the max(Seq)
                                ' query scoped to this reference and item, and that value becomes
                                ' the new row's Seq. Quotes in the key values are doubled so they
                                ' stay inside the SQL string literals.
                                sql_im = "Insert INTO tgds_imp_edi(ReferenceNo, tship_dec_no, bl_no, mbl_no, ModeofTransport, VesselName, DischargePort, ArrivalDate, ConsineeName, ConsineeCountry"
                                sql_im &= ", GoodsDesc, Package, PackageUnit, GrossWeight, GrossWeightUnit, NetWeight, NetWeightUnit, Quantity, QuantityUnit, CIFValueForeign"
                                sql_im &= ", CIFValueBaht, CurrencyCode, ExchangeRate, OriginCountry, ConsigmentCountry, POL, ShedNo, LastEntry,bl_no_ex,Seq)values"
                                sql_im &= "(@ReferenceNo,@tship_dec_no,@bl_no,@mbl_no,@ModeofTransport,@VesselName,@DischargePort,@ArrivalDate,@ConsineeName,@ConsineeCountry"
                                sql_im &= ",@GoodsDesc,@Package,@PackageUnit,@GrossWeight,@GrossWeightUnit,@NetWeight,@NetWeightUnit,@Quantity,@QuantityUnit,@CIFValueForeign"
                                ' LastEntry is written as the literal 'N' on insert, and the
                                ' Update branch leaves it unchanged.
                                sql_im &= ",@CIFValueBaht,@CurrencyCode,@ExchangeRate,@OriginCountry,@ConsigmentCountry,@POL,@ShedNo,'N',@bl_no_ex,@Seq)"
                                cmdIm.CommandText = sql_im
                                ' @Seq is added only after the branch is chosen, because its value
                                ' comes from txSeq_im, which the insert branch sets just above.
                                ' Each command runs once, so the name is never added twice.
                                cmdIm.Parameters.AddWithValue("@Seq", SqlNum(txSeq_im.Text))
                                ' chk becomes True when at least one row was affected.
                                chk = cmdIm.ExecuteNonQuery() > 0


                            ElseIf txSeq_im.Text <> "" Then

                                ' The update rewrites every data column but not ReferenceNo,
                                ' tship_dec_no or Seq, which form the WHERE key. If no row
                                ' matches, nothing is written and no error is raised.
                                sql_im = "Update tgds_imp_edi Set bl_no = @bl_no, mbl_no = @mbl_no, ModeofTransport = @ModeofTransport, VesselName = @VesselName, DischargePort = @DischargePort, ArrivalDate = @ArrivalDate, ConsineeName = @ConsineeName, ConsineeCountry = @ConsineeCountry"
                                sql_im &= ", GoodsDesc = @GoodsDesc, Package = @Package, PackageUnit = @PackageUnit, GrossWeight = @GrossWeight, GrossWeightUnit = @GrossWeightUnit, NetWeight = @NetWeight, NetWeightUnit = @NetWeightUnit, Quantity = @Quantity, QuantityUnit = @QuantityUnit,CIFValueForeign = @CIFValueForeign, CIFValueBaht = @CIFValueBaht, CurrencyCode = @CurrencyCode, ExchangeRate = @ExchangeRate,OriginCountry = @OriginCountry, ConsigmentCountry = @ConsigmentCountry, POL = @POL, ShedNo = @ShedNo, bl_no_ex = @bl_no_ex"
                                sql_im &= " Where ReferenceNo = @ReferenceNo and tship_dec_no = @tship_dec_no and Seq = @Seq"
                                cmdIm.CommandText = sql_im
                                cmdIm.Parameters.AddWithValue("@Seq", SqlNum(txSeq_im.Text))
                                chk = cmdIm.ExecuteNonQuery() > 0

                            End If
                            ' The import connection is closed before the export block opens a new
                            ' one into the same SqlConn field.
                            Conn.CloseConnection(SqlConn)
                            '============ START UPDATE/INSERT BL Import EDI ===========
                            '======================END=================================

                            '============ START UPDATE/INSERT BL Export EDI ===========
                            '********************************************************
                            'Export EDI
                            blNo = txBLNo_ex.Text : ModeTran = cbModTran_ex.Text
                            ' The export values overwrite the shared locals. Every value the
                            ' export command reads is reassigned here or read straight from a
                            ' control, so no import value carries over.
                            Vessel = cbVessel_ex.Text : Pol = txPOL_ex.Text
                            Pkg = Replace(txPackage_ex.Text, ",", "") : PUnit = cbPUnit_ex.Text
                            GrWt = Replace(txGross_ex.Text, ",", "") : GrUnit = cbGUnit_ex.Text
                            shed = cbShed_ex.Text
                            NWt = Replace(txNet_ex.Text, ",", "") : NUnit = cbNUnit_ex.Text
                            Qty = txQty_ex.Text : QUnit = cbQUnit_ex.Text
                            goodsEx = txGoods_ex.Text
                            ' Net weight and quantity default to "0" as on the import side; the
                            ' export row has no currency or value fields to default.
                            If NWt = "" Then NWt = "0"
                            If Qty = "" Then Qty = "0"
                            shipname = txShipper_ex.Text : shipCn = cbShipCn_ex.Text
                            SqlConn = Conn.OpenConnection("")
                            ' The export command gets its own parameter collection on the reopened
                            ' connection. Names match the import ones where the columns match.
                            Dim cmdEx As New SqlCommand("", SqlConn)
                            cmdEx.Parameters.AddWithValue("@ReferenceNo", sReferenceNo)
                            cmdEx.Parameters.AddWithValue("@tship_dec_no", sItemNo)
                            cmdEx.Parameters.AddWithValue("@bl_no", blNo)
                            cmdEx.Parameters.AddWithValue("@mbl_no", txMbl_ex.Text)
                            cmdEx.Parameters.AddWithValue("@ModeofTransport", ModeTran)
                            cmdEx.Parameters.AddWithValue("@VesselName", Vessel)
                            cmdEx.Parameters.AddWithValue("@Voyage", txVoy_ex.Text)
                            ' Same invariant date format as ArrivalDate, for the same reason.
                            cmdEx.Parameters.AddWithValue("@DepartureDate", dtpDeparture_ex.Value.ToString("yyyy-MM-dd HH:mm:ss", System.Globalization.CultureInfo.InvariantCulture))
                            cmdEx.Parameters.AddWithValue("@LoadPort", Pol)
                            cmdEx.Parameters.AddWithValue("@ShipperName", shipname)
                            cmdEx.Parameters.AddWithValue("@ShipperCountry", shipCn)
                            cmdEx.Parameters.AddWithValue("@GoodsDesc", goodsEx)
                            cmdEx.Parameters.AddWithValue("@Package", SqlNum(Pkg))
                            cmdEx.Parameters.AddWithValue("@PackageUnit", PUnit)
                            cmdEx.Parameters.AddWithValue("@GrossWeight", SqlNum(GrWt))
                            cmdEx.Parameters.AddWithValue("@GrossWeightUnit", GrUnit)
                            cmdEx.Parameters.AddWithValue("@NetWeight", SqlNum(NWt))
                            cmdEx.Parameters.AddWithValue("@NetWeightUnit", NUnit)
                            cmdEx.Parameters.AddWithValue("@Quantity", SqlNum(Qty))
                            cmdEx.Parameters.AddWithValue("@QuantityUnit", QUnit)
                            cmdEx.Parameters.AddWithValue("@PurchaseCountry", cbPurchase_ex.Text)
                            cmdEx.Parameters.AddWithValue("@DestinationCountry", cbDestination_ex.Text)
                            cmdEx.Parameters.AddWithValue("@ShedNo", shed)
                            ' The import BL No stored on the export row is the reverse of the link
                            ' made on the import row.
                            cmdEx.Parameters.AddWithValue("@bl_no_im", txBLNo_im.Text)

                            '========== START IF CHK BLNO TO CREATE OR UPDATE TGDS_EXP_EDI =============
                            '==========================================================================
                            '****** REF NO - DEC NO - BL NO **********

                            If txBLNo_ex_old.Text = "" Then
                                ' With no previous export BL No on the form, an export row is
                                ' inserted. It takes the import row's Seq, so both rows for this
                                ' item share the same Seq, and txSeq_ex is set to that value,
                                ' which the update branch keys on.
                                txSeq_ex.Text = txSeq_im.Text
                                sql_ex = "Insert INTO tgds_exp_edi(ReferenceNo, tship_dec_no, bl_no, mbl_no, ModeofTransport, VesselName, Voyage, DepartureDate, LoadPort, ShipperName, ShipperCountry"
                                sql_ex &= ", GoodsDesc, Package, PackageUnit, GrossWeight, GrossWeightUnit, NetWeight,NetWeightUnit , Quantity, QuantityUnit"
                                sql_ex &= ", PurchaseCountry, DestinationCountry, ShedNo, bl_no_im, LastEntry,Seq)values"
                                sql_ex &= "(@ReferenceNo,@tship_dec_no,@bl_no,@mbl_no,@ModeofTransport,@VesselName,@Voyage,@DepartureDate,@LoadPort,@ShipperName,@ShipperCountry"
                                sql_ex &= ",@GoodsDesc,@Package,@PackageUnit,@GrossWeight,@GrossWeightUnit,@NetWeight,@NetWeightUnit,@Quantity,@QuantityUnit"
                                sql_ex &= ",@PurchaseCountry,@DestinationCountry,@ShedNo,@bl_no_im,'N',@Seq)"
                                cmdEx.CommandText = sql_ex
                                ' Added after txSeq_ex is assigned above, so the export row
                                ' receives the copied Seq.
                                cmdEx.Parameters.AddWithValue("@Seq", SqlNum(txSeq_ex.Text))
                                chk = cmdEx.ExecuteNonQuery() > 0

                            Else
                                ' Otherwise the existing export row is updated, matched by
                                ' reference, item and the Seq already held in txSeq_ex. The key
                                ' columns themselves are left unchanged.
                                sql_ex = "Update tgds_exp_edi Set bl_no = @bl_no, mbl_no = @mbl_no, ModeofTransport = @ModeofTransport, VesselName = @VesselName, Voyage = @Voyage, LoadPort = @LoadPort, DepartureDate = @DepartureDate, ShipperName = @ShipperName, ShipperCountry = @ShipperCountry"
                                sql_ex &= ", GoodsDesc = @GoodsDesc,Package = @Package, PackageUnit = @PackageUnit, GrossWeight = @GrossWeight, GrossWeightUnit = @GrossWeightUnit, NetWeight = @NetWeight, NetWeightUnit = @NetWeightUnit, Quantity = @Quantity, QuantityUnit = @QuantityUnit"
                                sql_ex &= ", PurchaseCountry = @PurchaseCountry, DestinationCountry = @DestinationCountry,ShedNo = @ShedNo, bl_no_im = @bl_no_im "
                                sql_ex &= " Where ReferenceNo = @ReferenceNo and tship_dec_no = @tship_dec_no and Seq = @Seq"
                                cmdEx.CommandText = sql_ex
                                ' txSeq_ex is used as it stands. If it is blank, SqlNum throws and
                                ' the catch reports the failure.
                                cmdEx.Parameters.AddWithValue("@Seq", SqlNum(txSeq_ex.Text))
                                chk = cmdEx.ExecuteNonQuery() > 0

                            End If
                            '========== END FINISH IF CHK BLNO TO CREATE TGDS_EDI =============
                            '========================================================

                            MsgBox("Save Data BL Completed")
                            ' After a successful save the grid is reloaded for the same reference
                            ' and item, before the connection is closed.
                            Set_DataGrid(sReferenceNo, sItemNo)
                            Conn.CloseConnection(SqlConn)


                        Catch ex As Exception

                            ' ex.ToString shows the exception type, message and stack trace. The
                            ' grid is refreshed here too, so it reflects any row written before
                            ' the failure.
                            MsgBox("Save Data BL Failed : " + ex.ToString)
                            Set_DataGrid(sReferenceNo, sItemNo)
                            ' SqlConn is closed on failure as well. At this point it may hold
                            ' either the import or the export connection, depending on where the
                            ' exception arose.
                            Conn.CloseConnection(SqlConn)

                        End Try
                    End If
                End If
            End If
        End If


    End Sub

    ' A number box's text as its SQL literal was read: invariant point and sign, no group separators.
    Private Function SqlNum(ByVal value As String) As Decimal
        ' NumberStyles.Float allows surrounding white space, a leading sign, a decimal point and
        ' an exponent. So "-12.5" gives -12.5 and "1e3" gives 1000, while "1,000" or "" throws
        ' FormatException. That is why callers strip commas and default blanks to "0".
        Return Decimal.Parse(value, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture)
    End Function

#End Region

End Class
