' Exports one reference to a text file, using the reference number in txRefno and the form's
' header controls. It reads the target path from profile_applicant and deletes any earlier file
' there. It checks the required header fields, then writes one header record built from tgds_edi
' and the controls. For each row in lsDetail it writes a short record from tgds_bl_edi, followed
' by one long record per tgds_imp_edi row, joined with the matching tgds_exp_edi data. Every value
' goes through gen.FullSpace, FullSpaceFront or FullZero with a fixed width, and every line is
' written through Wlog. If a check fails or an exception occurs, the partial file is removed.
Imports System.IO


Partial Public Class frmTranContainer
    Inherits System.Windows.Forms.Form

    Private Sub btExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExport.Click

        ' An export needs a saved reference, because every query below filters on ReferenceNo
        ' taken from txRefno.
        If txRefno.Text = "" Then
            MsgBox("กรุณาบันทึก Reference ก่อนทำการ Export", MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' These locals are shared by the whole export. SpecialCode and FieldName feed the branch
        ' that aborts the detail loop and show in its message.
        Dim sSql As String = ""
        Dim TGDS_Filename As String = ""
        Dim TGDS_Header As String = ""
        Dim TGDS_Detail As String = ""
        Dim dsData As New DataSet
        Dim dtData As New DataTable
        Dim SpecialCode As String = ""
        Dim FieldName As String = ""
        Try
            ' The loop keeps only the last row's tgds_xml_file value, so with several profile rows
            ' the last one returned decides the output path. With no rows the path stays empty.
            sSql = " Select * from profile_applicant "
            SqlConn = Conn.OpenConnection("")
            dsData = Conn.SelectDataset(sSql, "Type", SqlConn)
            dtData = dsData.Tables("Type")
            For Each tmp In dtData.Rows
                TGDS_Filename = tmp("tgds_xml_file").ToString
            Next
            Conn.CloseConnection(SqlConn)

            ' The folder is found by removing the literal name TGDS95.TXT from the stored path, so
            ' the configured value is expected to end with that file name.
            Dim sFilePth As String = TGDS_Filename.Replace("TGDS95.TXT", "")
            If Directory.Exists(sFilePth) = False Then
                MkDir(sFilePth)
            End If
            ' Any earlier export is deleted before the checks below. A failed check therefore
            ' leaves no stale file behind.
            If File.Exists(TGDS_Filename) Then
                Kill(TGDS_Filename)
            End If

            ' These four header values must be filled. Each failure shows a message and exits
            ' before anything is written.
            If Trim(cbTranshipType.Text) = "" Then
                MsgBox(" Transhipment Type ไม่บันทึกค่า กรุณาแก้ไข", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            If Trim(cbIndicator.Text) = "" Then
                MsgBox(" Processing Indicator. ไม่บันทึกค่า กรุณาแก้ไข", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            If Trim(txApplicantTaxno.Text) = "" Then
                MsgBox(" Applicant Tax No. ไม่บันทึกค่า กรุณาแก้ไข", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            If Trim(txUserId.Text) = "" Then
                MsgBox(" XML User ID ไม่บันทึกค่า กรุณาแก้ไข", MsgBoxStyle.OkOnly)
                Exit Sub
            End If
            Dim Tship_dec As String = ""
            Dim ApplicantBranch As String = ""
            Dim ApplicantNameTH As String = ""
            Dim ApplicantNameEN As String = ""
            Dim tmpvalue As String

            ' Single quotes in the reference are doubled so the value can sit inside the quoted
            ' SQL literal. The same escaping is used in every query below.
            sSql = "Select * from tgds_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            dsData = Conn.SelectDataset(sSql, "profile_applicant", SqlConn)
            dtData = dsData.Tables("profile_applicant")
            ' Only the last matching tgds_edi row supplies the applicant tax number, branch and
            ' names. These come from the database, not from the form.
            For Each tmp In dtData.Rows
                Tship_dec = tmp("ApplicantTaxno").ToString
                ApplicantBranch = tmp("ApplicantBranch").ToString
                ApplicantNameEN = tmp("ApplicantNameEN").ToString
                ApplicantNameTH = tmp("ApplicantNameTH").ToString
            Next
            tmpvalue = ""
            ' The container status code is the combo's SelectedValue and is read only when the
            ' combo shows text. Otherwise an empty value is passed at width 3.
            If Trim(cbContStatus.Text) <> "" Then
                tmpvalue = cbContStatus.SelectedValue.ToString
            End If
            Conn.CloseConnection(SqlConn)

            ' The header is built from values in fixed order, each handed to gen.FullSpace with
            ' its field width. The widths passed add up to 506: for example 13 for the reference,
            ' 2 for the indicator and 4 for the transhipment type. Changing any width or the order
            ' shifts every field after it.
            TGDS_Header = gen.FullSpace(txRefno.Text, 13) & gen.FullSpace(cbIndicator.Text, 2) & _
                        gen.FullSpace(Trim(cbTranshipType.Text), 4) & gen.FullSpace(Trim(Tship_dec), 17)
            TGDS_Header = TGDS_Header & gen.FullSpace(Trim(ApplicantBranch), 6) & gen.FullSpace(Trim(ApplicantNameEN), 70) & _
                        gen.FullSpace(Trim(ApplicantNameTH), 120)
            TGDS_Header = TGDS_Header & gen.FullSpace(Trim(cbBrokerTaxno.Text), 17) & gen.FullSpace(Trim(txBrokerBranch.Text), 6) & _
                        gen.FullSpace(Trim(txtaxincentive.Text), 17) & gen.FullSpace(Trim(cbBonded.Text), 4)
            TGDS_Header = TGDS_Header & gen.FullSpace(Trim(txMovement.Text), 1) & gen.FullSpace(Trim(cbCarLicense.Text), 10) & _
                        gen.FullSpace(Trim(txGPSID.Text), 35) & gen.FullSpace(Trim(txCarType.Text), 4)
            TGDS_Header = TGDS_Header & gen.FullSpace(Trim(cbCarProvince.Text), 2) & gen.FullSpace(Trim(cbCarCountry.Text), 2) & _
                        gen.FullSpace(Trim(cbCarLicense2.Text), 10) & gen.FullSpace(Trim(cbCarProvince2.Text), 2)
            TGDS_Header = TGDS_Header & gen.FullSpace(Trim(cbCarCountry2.Text), 2) & gen.FullSpace(Trim(cbVessel.Text), 35) & _
                        gen.FullSpace(Trim(txVoy.Text), 17) & gen.FullSpace(Trim(cbShed_im.Text), 4)
            TGDS_Header = TGDS_Header & gen.FullSpace(Trim(txPOD_im.Text), 4) & gen.FullSpace(Trim(cbShed_ex.Text), 4) & _
                        gen.FullSpace(Trim(txPOL_ex.Text), 4) & gen.FullSpace(Trim(txContainerNo.Text), 17)
            TGDS_Header = TGDS_Header & gen.FullSpace(Trim(txContSizeType.Text), 4) & gen.FullSpace(Trim(tmpvalue), 3) & _
                        gen.FullSpace(Trim(txSealNo.Text), 35) & gen.FullSpace(Trim(txUserId.Text), 35)

            ' Because the file was deleted earlier, the header normally goes through
            ' Wlog.WriteLog. Every later record finds the file and goes through AppendLog.
            If File.Exists(TGDS_Filename) Then
                Wlog.AppendLog(TGDS_Filename, TGDS_Header)
            Else
                Wlog.WriteLog(TGDS_Filename, TGDS_Header)
            End If

            ' ApItemCnt is the number of list rows. ExpItemCnt counts the bill rows written across
            ' all list rows and decides where the final-item flag falls.
            Dim ApItemCnt As Integer = lsDetail.Items.Count
            Dim ExpItemCnt As Integer = 0
            Dim LastItem As String

            ' Each list row is one transhipment declaration, whose number comes from the second
            ' column (SubItems(1)). The connection is opened and closed around the tgds_bl_edi
            ' lookup only.
            For i As Integer = 0 To lsDetail.Items.Count - 1
                Dim sWhere As String = ""
                LastItem = "N"
                Dim Tship_dec_no As String = ""
                Dim Bl_ic_no As String = ""

                Tship_dec_no = lsDetail.Items(i).SubItems(1).Text
                SqlConn = Conn.OpenConnection("")
                sWhere = "Select * from tgds_bl_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(Tship_dec_no, "'", "''") & "'"
                ds = Conn.SelectDataset(sWhere, "SelItem", SqlConn)
                dt = ds.Tables("SelItem")
                Conn.CloseConnection(SqlConn)

                ' Tship_dec_no is reassigned to its width-14 form here. Every later query and
                ' message in this iteration uses that sized value, not the raw list text.
                For Each dr In dt.Rows
                    Tship_dec_no = gen.FullSpace(Tship_dec_no, 14)
                    ' The noBL value goes to gen.FullSpaceFront at width 4, as with the other
                    ' numeric-style fields.
                    Bl_ic_no = gen.FullSpaceFront(Trim(dr("noBL").ToString), 4)
                    ExpItemCnt = ExpItemCnt + 1
                    ' LastItem becomes Y only when the running count equals the list row count.
                    ' With 3 list rows each matching one bill row, only the third record gets Y.
                    ' If one list row matches two bill rows, Y lands on the record whose count
                    ' first reaches 3.
                    If ApItemCnt = ExpItemCnt Then
                        LastItem = "Y"
                    Else
                        LastItem = "N"
                    End If

                    ' This branch writes the records. The Else branch shows the declaration, field
                    ' and character, deletes the file and leaves the inner loop.
                    If Trim(SpecialCode) = "" Then
                        ' The short detail record is the width-14 declaration number, the width-4
                        ' bill number and the Y/N flag: 19 positions from the widths passed.
                        TGDS_Detail = Tship_dec_no & Bl_ic_no & LastItem

                        If File.Exists(TGDS_Filename) Then
                            Wlog.AppendLog(TGDS_Filename, TGDS_Detail)
                        Else
                            Wlog.WriteLog(TGDS_Filename, TGDS_Detail)
                        End If

                        Dim sds As New DataSet
                        Dim sdt As New DataTable
                        ' The import rows are selected with the sized Tship_dec_no on the
                        ' connection variable SqlConn. Each selected row becomes one long record
                        ' below.
                        sWhere = "Select * from tgds_imp_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(Tship_dec_no, "'", "''") & "'"
                        sds = Conn.SelectDataset(sWhere, "SelBL", SqlConn)
                        sdt = sds.Tables("SelBL")

                        ' These hold the sized pieces of one long record. The _ic names take
                        ' import values and the _ex names take export values. They are declared
                        ' inside the bill loop, so each bill row starts from empty strings.
                        Dim ModeTransport_ic As String = ""
                        Dim Vessel_ic As String = ""
                        Dim ArrivalDate_ic As String = ""
                        Dim Discharge_port As String = ""
                        Dim Mbl_ic As String = ""
                        Dim Bl_ic As String = ""
                        Dim ConsineeName_ic As String = ""
                        Dim ConsineeCountry_ic As String = ""
                        Dim GoodDesc_ic As String = ""
                        Dim Package_ic As String = ""
                        Dim PackageUnit_ic As String = ""
                        Dim NetWeight_ic_A As String = ""
                        Dim NetWeight_ic_B As String = ""
                        Dim NetWeight_ic_Unit As String = ""
                        Dim GrossWeight_ic_A As String = ""
                        Dim GrossWeight_ic_B As String = ""
                        Dim GrossWeight_ic_Unit As String = ""
                        Dim Qty_ic_A As String = ""
                        Dim Qty_ic_B As String = ""
                        Dim Qty_ic_Unit As String = ""
                        Dim CIFValueForeignA_ic As String = ""
                        Dim CIFValueForeignB_ic As String = ""
                        Dim CIFValueBahtA_ic As String = ""
                        Dim CIFValueBahtB_ic As String = ""
                        Dim Origin_country_ic As String = ""
                        Dim Cur_code_ic_A As String = ""
                        Dim Cur_code_ic_B As String = ""
                        Dim Origin_country_cur_ic As String = ""
                        Dim Consigment_country_ic As String = ""
                        Dim POL_ic As String = ""
                        Dim ShedNo_ic As String = ""
                        Dim ModeTransport_ex As String = ""
                        Dim Vessel_ex As String = ""
                        Dim Voyage_ex As String = ""
                        Dim Departure_ex As String = ""
                        Dim LoadPort_ex As String = ""
                        Dim Mbl_ex As String = ""
                        Dim Bl_ex As String = ""
                        Dim ShipperName_ex As String = ""
                        Dim ShipperCountry_ex As String = ""
                        Dim GoodDesc_ex As String = ""
                        Dim Package_ex As String = ""
                        Dim PackageUnit_ex As String = ""
                        Dim NetWeight_ex_A As String = ""
                        Dim NetWeight_ex_B As String = ""
                        Dim NetWeight_ex_Unit As String = ""
                        Dim GrossWeight_ex_A As String = ""
                        Dim GrossWeight_ex_B As String = ""
                        Dim GrossWeight_ex_Unit As String = ""
                        Dim Qty_ex_A As String = ""
                        Dim Qty_ex_B As String = ""
                        Dim Qty_ex_Unit As String = ""
                        Dim PurchaseCountry_ex As String = ""
                        Dim DestinationCountry_ex As String = ""
                        Dim ShedNo_ex As String = ""
                        Dim LineCnt As String = ""
                        ' IcItemCnt and ItemCnt drive the LineCnt flag, which marks the last
                        ' import row of this bill row with Y.
                        Dim IcItemCnt As Integer = 0
                        Dim ItemCnt As Integer = 0
                        Dim sArr() As String
                        Dim cArr() As String
                        ItemCnt = sdt.Rows.Count

                        ' Every required import field is checked before any part of this row is
                        ' written. A blank field deletes the whole file with Kill and ends the
                        ' export, so no partial file remains.
                        For Each drIc As Object In sdt.Rows
                            Dim UbCnt As Integer = 0
                            If drIc("bl_no").ToString = "" Then
                                MsgBox("ไม่พบข้อมูล Bl no ใน Detail ขาเข้า กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                Kill(TGDS_Filename)
                                Exit Sub
                            End If
                            If drIc("ModeofTransport").ToString = "" Then
                                MsgBox("ไม่พบข้อมูล Mode of Transport ใน Detail ขาเข้า กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                Kill(TGDS_Filename)
                                Exit Sub
                            End If
                            If drIc("VesselName").ToString = "" Then
                                MsgBox("ไม่พบข้อมูล Vessel Name ใน Detail ขาเข้า กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                Kill(TGDS_Filename)
                                Exit Sub
                            End If
                            If drIc("DischargePort").ToString = "" Then
                                MsgBox("ไม่พบข้อมูล Discharge Port ใน Detail ขาเข้า กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                Kill(TGDS_Filename)
                                Exit Sub
                            End If
                            If drIc("POL").ToString = "" Then
                                MsgBox("ไม่พบข้อมูล POL ใน Detail ขาเข้า กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                Kill(TGDS_Filename)
                                Exit Sub
                            End If
                            If drIc("OriginCountry").ToString = "" Then
                                MsgBox("ไม่พบข้อมูล Origin Country ใน Detail ขาเข้า กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                Kill(TGDS_Filename)
                                Exit Sub
                            End If
                            If drIc("ConsigmentCountry").ToString = "" Then
                                MsgBox("ไม่พบข้อมูล Consigment Country ใน Detail ขาเข้า กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                Kill(TGDS_Filename)
                                Exit Sub
                            End If
                            ModeTransport_ic = gen.FullSpace(Trim(drIc("ModeofTransport").ToString), 1)
                            Vessel_ic = gen.FullSpace(Trim(drIc("VesselName").ToString), 35)
                            ' The arrival date is parsed by CDate and written as yyyyMMdd with the
                            ' invariant culture. If the value can't be parsed, an exception goes
                            ' to the Catch block, which deletes the file.
                            ArrivalDate_ic = gen.FullSpace(CDate(drIc("ArrivalDate").ToString).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8)
                            Discharge_port = gen.FullSpace(Trim(drIc("DischargePort").ToString), 4)
                            Mbl_ic = gen.FullSpace(Trim(drIc("mbl_no").ToString), 35)
                            Bl_ic = gen.FullSpace(Trim(drIc("bl_no").ToString), 35)
                            ConsineeName_ic = gen.FullSpace(Trim(drIc("ConsineeName").ToString), 70)
                            ConsineeCountry_ic = gen.FullSpace(Trim(drIc("ConsineeCountry").ToString), 2)
                            ' Line breaks are stripped from the goods description because a break
                            ' would split the record over several lines. The result is then
                            ' trimmed and passed at width 512.
                            GoodDesc_ic = Trim(drIc("GoodsDesc").ToString)
                            GoodDesc_ic = GoodDesc_ic.Replace(vbCrLf, "")
                            GoodDesc_ic = GoodDesc_ic.Replace(vbCr, "")
                            GoodDesc_ic = GoodDesc_ic.Replace(vbLf, "")
                            GoodDesc_ic = gen.FullSpace(Trim(GoodDesc_ic), 512)
                            Package_ic = gen.FullSpaceFront(drIc("Package").ToString, 8)
                            PackageUnit_ic = gen.FullSpace(Trim(drIc("PackageUnit").ToString), 2)

                            ' Each decimal amount is formatted to 2 places and split on the dot
                            ' into whole and fraction parts. If the formatted text is 12.50, Split
                            ' gives 12 and 50, UBound is 1, and these go at widths 8 and 3. If no
                            ' dot appears, UBound is 0 and the fraction becomes the literal 000.
                            sArr = Split(gen.FormatNumber(drIc("NetWeight").ToString, "2"), ".")
                            UbCnt = UBound(sArr)
                            If UbCnt > 0 Then
                                NetWeight_ic_A = gen.FullSpaceFront(sArr(0), 8)
                                NetWeight_ic_B = gen.FullZero(sArr(1), 3)
                            Else
                                NetWeight_ic_A = gen.FullSpaceFront(sArr(0), 8)
                                NetWeight_ic_B = "000"
                            End If
                            NetWeight_ic_Unit = gen.FullSpace(Trim(drIc("NetWeightUnit").ToString), 3)

                            cArr = Split(gen.FormatNumber(drIc("GrossWeight").ToString, "2"), ".")
                            UbCnt = UBound(cArr)
                            If UbCnt > 0 Then
                                GrossWeight_ic_A = gen.FullSpaceFront(cArr(0), 8)
                                GrossWeight_ic_B = gen.FullZero(cArr(1), 3)
                            Else
                                GrossWeight_ic_A = gen.FullSpaceFront(cArr(0), 8)
                                GrossWeight_ic_B = "000"
                            End If
                            GrossWeight_ic_Unit = gen.FullSpace(Trim(drIc("GrossWeightUnit").ToString), 3)

                            ' Quantity uses the same split, but the whole part gets width 11
                            ' instead of 8.
                            cArr = Split(gen.FormatNumber(drIc("Quantity").ToString, "2"), ".")
                            UbCnt = UBound(cArr)
                            If UbCnt > 0 Then
                                Qty_ic_A = gen.FullSpaceFront(cArr(0), 11)
                                Qty_ic_B = gen.FullZero(cArr(1), 3)
                            Else
                                Qty_ic_A = gen.FullSpaceFront(cArr(0), 11)
                                Qty_ic_B = "000"
                            End If
                            Qty_ic_Unit = gen.FullSpace(Trim(drIc("QuantityUnit").ToString), 3)

                            ' Both CIF amounts use a width-14 whole part and a 2-digit fraction,
                            ' with 00 when the formatted value has no dot.
                            cArr = Split(gen.FormatNumber(drIc("CIFValueForeign").ToString, "2"), ".")
                            UbCnt = UBound(cArr)
                            If UbCnt > 0 Then
                                CIFValueForeignA_ic = gen.FullSpaceFront(cArr(0), 14)
                                CIFValueForeignB_ic = gen.FullZero(cArr(1), 2)
                            Else
                                CIFValueForeignA_ic = gen.FullSpaceFront(cArr(0), 14)
                                CIFValueForeignB_ic = "00"
                            End If

                            cArr = Split(gen.FormatNumber(drIc("CIFValueBaht").ToString, "2"), ".")
                            UbCnt = UBound(cArr)
                            If UbCnt > 0 Then
                                CIFValueBahtA_ic = gen.FullSpaceFront(cArr(0), 14)
                                CIFValueBahtB_ic = gen.FullZero(cArr(1), 2)
                            Else
                                CIFValueBahtA_ic = gen.FullSpaceFront(cArr(0), 14)
                                CIFValueBahtB_ic = "00"
                            End If

                            Origin_country_ic = gen.FullSpace(Trim(drIc("OriginCountry").ToString), 3)

                            ' CurrencyCode goes through the same numeric formatting and split,
                            ' giving a width-7 whole part and a width-5 fraction, with 00000 when
                            ' no dot appears.
                            sArr = Split(gen.FormatNumber(drIc("CurrencyCode").ToString, "2"), ".")
                            UbCnt = UBound(sArr)
                            If UbCnt > 0 Then
                                Cur_code_ic_A = gen.FullSpaceFront(sArr(0), 7)
                                Cur_code_ic_B = gen.FullZero(sArr(1), 5)
                            Else
                                Cur_code_ic_A = gen.FullSpaceFront(sArr(0), 7)
                                Cur_code_ic_B = "00000"
                            End If

                            ' OriginCountry appears twice in the record: at width 3 above and at
                            ' width 2 here.
                            Origin_country_cur_ic = gen.FullSpace(Trim(drIc("OriginCountry").ToString), 2)
                            Consigment_country_ic = gen.FullSpace(Trim(drIc("ConsigmentCountry").ToString), 2)

                            POL_ic = gen.FullSpace(Trim(drIc("POL").ToString), 5)

                            ShedNo_ic = gen.FullSpace(Trim(drIc("ShedNo").ToString), 4)

                            Dim sdg As New DataSet
                            Dim sdh As New DataTable
                            ' The export rows are matched on the sized declaration number and on
                            ' bl_no_im equal to the sized Bl_ic value, not the raw bl_no column.
                            sWhere = "Select * from tgds_exp_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and tship_dec_no = '" & Replace(Tship_dec_no, "'", "''") & "' and bl_no_im = '" & Replace(Bl_ic, "'", "''") & "'"
                            sdg = Conn.SelectDataset(sWhere, "SelBLex", SqlConn)
                            sdh = sdg.Tables("SelBLex")

                            ' Every import bill needs at least one export row. If none is found,
                            ' the message names the declaration and bill, the file is deleted and
                            ' the export ends.
                            If sdh.Rows.Count <= 0 Then
                                MsgBox("TSHIP Dec No. : " & Tship_dec_no & ",BL No ขาเข้า : " & Bl_ic & " ไม่มีมีข้อมูลขาออก กรุณาบันทึก ก่อน Export", MsgBoxStyle.OkOnly)
                                Kill(TGDS_Filename)
                                Exit Sub
                            End If

                            ' When several export rows match, each pass overwrites the _ex values.
                            ' Only the last row's values reach the record, but every row must pass
                            ' the blank-field checks.
                            For Each rw As Object In sdh.Rows
                                If rw("bl_no").ToString = "" Then
                                    MsgBox("ไม่พบข้อมูล Bl no ใน Detail ขาออก กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                    Kill(TGDS_Filename)
                                    Exit Sub
                                End If
                                If rw("ModeofTransport").ToString = "" Then
                                    MsgBox("ไม่พบข้อมูล Mode of Transport ใน Detail ขาออก กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                    Kill(TGDS_Filename)
                                    Exit Sub
                                End If
                                If rw("VesselName").ToString = "" Then
                                    MsgBox("ไม่พบข้อมูล Vessel Name ใน Detail ขาออก กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                    Kill(TGDS_Filename)
                                    Exit Sub
                                End If
                                If rw("LoadPort").ToString = "" Then
                                    MsgBox("ไม่พบข้อมูล Load port ใน Detail ขาออก กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                    Kill(TGDS_Filename)
                                    Exit Sub
                                End If
                                If rw("PurchaseCountry").ToString = "" Then
                                    MsgBox("ไม่พบข้อมูล Purchase Country ใน Detail ขาออก กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                    Kill(TGDS_Filename)
                                    Exit Sub
                                End If
                                If rw("DestinationCountry").ToString = "" Then
                                    MsgBox("ไม่พบข้อมูล Destination Country ใน Detail ขาออก กรุณาบันทึกก่อน Export", MsgBoxStyle.OkOnly)
                                    Kill(TGDS_Filename)
                                    Exit Sub
                                End If

                                ModeTransport_ex = gen.FullSpace(Trim(rw("ModeofTransport").ToString), 1)
                                Vessel_ex = gen.FullSpace(Trim(rw("VesselName").ToString), 35)
                                Voyage_ex = gen.FullSpace(Trim(rw("Voyage").ToString), 17)
                                ' The departure date follows the same CDate and yyyyMMdd rule as
                                ' the arrival date, so a value that can't be parsed also ends up
                                ' in the Catch block.
                                Departure_ex = gen.FullSpace(CDate(rw("DepartureDate").ToString).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8)
                                LoadPort_ex = gen.FullSpace(Trim(rw("LoadPort").ToString), 4)
                                Mbl_ex = gen.FullSpace(Trim(rw("mbl_no").ToString), 35)
                                Bl_ex = gen.FullSpace(Trim(rw("bl_no").ToString), 35)
                                ShipperName_ex = gen.FullSpace(Trim(rw("ShipperName").ToString), 70)
                                ShipperCountry_ex = gen.FullSpace(Trim(rw("ShipperCountry").ToString), 2)
                                ' The export description is not trimmed before the line breaks are
                                ' removed. It is trimmed once afterwards and passed at width 512.
                                GoodDesc_ex = rw("GoodsDesc").ToString
                                GoodDesc_ex = GoodDesc_ex.Replace(vbCrLf, "")
                                GoodDesc_ex = GoodDesc_ex.Replace(vbCr, "")
                                GoodDesc_ex = GoodDesc_ex.Replace(vbLf, "")
                                GoodDesc_ex = gen.FullSpace(Trim(GoodDesc_ex), 512)

                                Package_ex = gen.FullSpaceFront(rw("Package").ToString, 8)
                                PackageUnit_ex = gen.FullSpace(Trim(rw("PackageUnit").ToString), 2)

                                ' The net weight, gross weight and quantity splits match the
                                ' import side: widths 8, 8 and 11 for the whole part, and 3 for
                                ' the fraction or the literal 000.
                                cArr = Split(gen.FormatNumber(rw("NetWeight").ToString, "2"), ".")
                                UbCnt = UBound(cArr)
                                If UbCnt > 0 Then
                                    NetWeight_ex_A = gen.FullSpaceFront(cArr(0), 8)
                                    NetWeight_ex_B = gen.FullZero(cArr(1), 3)
                                Else
                                    NetWeight_ex_A = gen.FullSpaceFront(cArr(0), 8)
                                    NetWeight_ex_B = "000"
                                End If
                                NetWeight_ex_Unit = gen.FullSpace(Trim(rw("NetWeightUnit").ToString), 3)

                                cArr = Split(gen.FormatNumber(rw("GrossWeight").ToString, "2"), ".")
                                UbCnt = UBound(cArr)
                                If UbCnt > 0 Then
                                    GrossWeight_ex_A = gen.FullSpaceFront(cArr(0), 8)
                                    GrossWeight_ex_B = gen.FullZero(cArr(1), 3)
                                Else
                                    GrossWeight_ex_A = gen.FullSpaceFront(cArr(0), 8)
                                    GrossWeight_ex_B = "000"
                                End If
                                GrossWeight_ex_Unit = gen.FullSpace(Trim(rw("GrossWeightUnit").ToString), 3)

                                cArr = Split(gen.FormatNumber(rw("Quantity").ToString, "2"), ".")
                                UbCnt = UBound(cArr)
                                If UbCnt > 0 Then
                                    Qty_ex_A = gen.FullSpaceFront(cArr(0), 11)
                                    Qty_ex_B = gen.FullZero(cArr(1), 3)
                                Else
                                    Qty_ex_A = gen.FullSpaceFront(cArr(0), 11)
                                    Qty_ex_B = "000"
                                End If
                                Qty_ex_Unit = gen.FullSpace(Trim(rw("QuantityUnit").ToString), 3)

                                PurchaseCountry_ex = gen.FullSpace(Trim(rw("PurchaseCountry").ToString), 2)
                                DestinationCountry_ex = gen.FullSpace(Trim(rw("DestinationCountry").ToString), 2)

                                ShedNo_ex = gen.FullSpace(Trim(rw("ShedNo").ToString), 4)
                            Next
                            ' IcItemCnt counts the import rows handled for this bill row. LineCnt
                            ' is Y only when it reaches ItemCnt, so with 2 import rows the first
                            ' record ends in N and the second in Y.
                            IcItemCnt = IcItemCnt + 1
                            If ItemCnt = IcItemCnt Then
                                LineCnt = "Y"
                            Else
                                LineCnt = "N"
                            End If

                            ' The long record is the import part followed by the export part and
                            ' the LineCnt flag. The widths passed add up to 817 for the import
                            ' fields and 783 for the export fields plus the flag, 1600 in all.
                            ' Reordering any piece moves every field after it.
                            TGDS_Detail = ModeTransport_ic & Vessel_ic & ArrivalDate_ic & Discharge_port & Mbl_ic & Bl_ic & _
                                       ConsineeName_ic & ConsineeCountry_ic & GoodDesc_ic
                            TGDS_Detail = TGDS_Detail & Package_ic & PackageUnit_ic & NetWeight_ic_A & NetWeight_ic_B & NetWeight_ic_Unit & _
                                       GrossWeight_ic_A & GrossWeight_ic_B & GrossWeight_ic_Unit & Qty_ic_A & Qty_ic_B & Qty_ic_Unit
                            TGDS_Detail = TGDS_Detail & CIFValueForeignA_ic & CIFValueForeignB_ic & CIFValueBahtA_ic & CIFValueBahtB_ic & _
                                       Origin_country_ic & Cur_code_ic_A & Cur_code_ic_B
                            TGDS_Detail = TGDS_Detail & Origin_country_cur_ic & Consigment_country_ic & POL_ic & ShedNo_ic
                            TGDS_Detail = TGDS_Detail & ModeTransport_ex & Vessel_ex & Voyage_ex & Departure_ex & LoadPort_ex & Mbl_ex & Bl_ex & _
                                       ShipperName_ex & ShipperCountry_ex & GoodDesc_ex & Package_ex & PackageUnit_ex
                            TGDS_Detail = TGDS_Detail & NetWeight_ex_A & NetWeight_ex_B & NetWeight_ex_Unit & GrossWeight_ex_A & _
                                       GrossWeight_ex_B & GrossWeight_ex_Unit & Qty_ex_A & Qty_ex_B & Qty_ex_Unit & _
                                       PurchaseCountry_ex & DestinationCountry_ex & ShedNo_ex & LineCnt

                            ' Each long record is written straight after its bill's short record
                            ' and before the next import row. The file therefore interleaves short
                            ' and long records for each list row.
                            If File.Exists(TGDS_Filename) Then
                                Wlog.AppendLog(TGDS_Filename, TGDS_Detail)
                            Else
                                Wlog.WriteLog(TGDS_Filename, TGDS_Detail)
                            End If
                        Next
                    Else
                        MsgBox("Find Special Charecter in TSHIP DEC No. : " & Trim(Tship_dec_no) & " ,Field : " & FieldName & " ,Special Character is : ( " & SpecialCode & " )", MsgBoxStyle.OkOnly)
                        File.Delete(TGDS_Filename)
                        Exit For
                    End If
                Next
            Next
            ' Completion messages appear only when sXML is False and no special character stopped
            ' the export. The count shown is ExpItemCnt, the number of short bill records written.
            If sXML = False Then
                If Trim(SpecialCode) = "" Then
                    MsgBox("Export File Complete : " & ExpItemCnt.ToString & " Item(s)", MsgBoxStyle.OkOnly)
                    MsgBox("Export File To : " & TGDS_Filename & " Already", MsgBoxStyle.OkOnly)
                End If
            End If

        Catch ex As Exception
            ' Any exception shows the full exception text. The output file is then deleted, but
            ' only if a path was read, so a failed export leaves no partial file.
            MsgBox(ex.ToString, MsgBoxStyle.OkOnly)
            If TGDS_Filename <> "" Then
                File.Delete(TGDS_Filename)
            End If
        Finally
            ' The connection is closed in Finally, covering the early Exit Sub paths that leave
            ' the loops while a lookup connection may still be assigned.
            If SqlConn IsNot Nothing Then
                Conn.CloseConnection(SqlConn)
            End If
        End Try

    End Sub


End Class
