Partial Public Class frmTshipXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Imports the checked lsTransit rows into the tship tables under one reference number. With a
    ''' blank sReferenceNo it first creates a tship_edi header with a newly generated reference and
    ''' a tship_bl_edi tariff row numbered 1, then adds one tship_imp_edi row per checked item under
    ''' item 1. With a current reference it adds a tship_bl_edi row numbered one past the highest
    ''' existing item, and files the checked items under that number. If nothing is checked, the
    ''' click does nothing and the form stays open.
    ''' </summary>
    Private Sub btImTransit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImTransit.Click
        If lsTransit.CheckedItems.Count > 0 Then

            Dim foldername, sRefX As String
            Dim result As Boolean
            foldername = "MMAN"

            sRefX = ""
            result = False
            ' A blank or all-space sReferenceNo takes the new-header path. Any other value is
            ' treated as an existing reference that gets a further tariff item.
            If Trim(sReferenceNo) = "" Then
                Dim sSQLTS, ProcessingIndicator, active_status, TranshipmentType, ApplicantTaxno, ApplicantBranch, ApplicantNameEN, ApplicantNameTH, ApplicantCode, ApplicantAddress, ApplicantDistrict, ApplicantSubprovince, ApplicantProvince, ApplicantPostcode, ApplicantCountry As String
                Dim SenderRegistrationID, xml_user_id_appli, last_user, last_update, BrokerTaxno, BrokerBranch, broker_flag As String
                Dim ShipperCode, ConsigneeCode, POD, POL, AppBranch, VesselName, ReferenceNo, ArrivalDate, re_b As String
                Dim sSQLTB, sconbla, sconapp, sconbl, sSQLTS2, sSQLTS3 As String

                sSQLTS = ""
                ProcessingIndicator = ""
                active_status = ""
                ApplicantCode = ""
                ApplicantTaxno = ""
                ApplicantBranch = ""
                ApplicantNameEN = ""
                ApplicantNameTH = ""
                ApplicantAddress = ""
                ApplicantDistrict = ""
                ApplicantSubprovince = ""
                ApplicantProvince = ""
                ApplicantPostcode = ""
                ApplicantCountry = ""
                BrokerTaxno = ""
                BrokerBranch = ""
                last_user = ""
                last_update = ""
                SenderRegistrationID = ""
                xml_user_id_appli = ""
                ShipperCode = ""
                ConsigneeCode = ""
                POD = ""
                POL = ""
                AppBranch = ""
                VesselName = ""
                ReferenceNo = ""
                TranshipmentType = ""
                sconbl = ""
                ArrivalDate = ""
                re_b = ""

                sSQLTB = "Select * from hman_edi Where reference_no = '" & lsSelect.Items(0).SubItems(1).Text & "'"
                re_b = lsSelect.Items(0).SubItems(1).Text

                Dim ds1, dparameter As DataSet
                Dim dt1, dtparameter As DataTable

                ds1 = New DataSet
                dt1 = New DataTable
                dparameter = New DataSet
                dtparameter = New DataTable

                sconbla = " Select * from profile "
                SqlConn = Conn.OpenConnection("")
                ds1 = Conn.SelectDataset(sconbla, "profile", SqlConn)
                dt1 = ds1.Tables("profile")
                ProcessingIndicator = "24"

                ' Vessel name, branch and arrival date come from the first lsSelect row only, so
                ' lsSelect must hold at least one row. The same values are stamped on every
                ' imported item.
                VesselName = lsSelect.Items(0).SubItems(3).Text
                AppBranch = lsSelect.Items(0).SubItems(2).Text

                ' ArrivalDate is later parsed with CDate, so this sub-item must hold text that
                ' converts to a date under the current culture, or the import loop throws.
                ArrivalDate = lsSelect.Items(0).SubItems(5).Text

                Dim dsa As DataSet
                Dim dta As DataTable

                dsa = New DataSet
                dta = New DataTable

                ' The transhipment type is read from the first checked transit row only, at
                ' sub-item 18, and becomes GoodsDescEN of the tariff row. The types on other
                ' checked rows are not used.
                TranshipmentType = lsTransit.CheckedItems(0).SubItems(18).Text
                sconapp = " Select * from profile_applicant"
                broker_flag = ""
                dsa = Conn.SelectDataset(sconapp, "profile_applicant", SqlConn)
                dta = dsa.Tables("profile_applicant")

                ' Every profile_applicant row is visited and each one overwrites the applicant
                ' fields, so when several rows exist the last one decides what is written.
                ' Reassigning dsa and dta inside the loop does not disturb it, because For Each
                ' took the row collection once at the start.
                For Each drow As Object In dta.Rows
                    broker_flag = drow("brokerFlag").ToString
                    ' A brokerFlag of exactly "1" means the applicant details come from
                    ' tblBroker_Applicant, matched on broker tax number and branch. Any other
                    ' value takes them straight from the profile row and clears the broker fields.
                    If broker_flag = "1" Then
                        ' An empty BrokerTaxno leaves the broker tax number and branch as they
                        ' were. On the first row that is empty text, so the lookup then matches on
                        ' empty values.
                        If Not drow("BrokerTaxno").ToString = "" Then
                            BrokerTaxno = drow("BrokerTaxno").ToString
                            BrokerBranch = drow("BrokerBranch").ToString
                        End If
                        ' Top 1 limits the match to a single row. If no row matches, the applicant
                        ' fields keep whatever an earlier row set, or stay empty.
                        sconbl = " Select top 1 * from tblBroker_Applicant Where BrokerTaxno = '" & EscapeSql(BrokerTaxno) & "' and BrokerBranch = '" & EscapeSql(BrokerBranch) & "' "

                        dsa = Conn.SelectDataset(sconbl, "tblBroker_Applicant", SqlConn)
                        dta = dsa.Tables("tblBroker_Applicant")
                        For Each drowb As Object In dta.Rows
                            ' ApplicantCode is always empty in the header, whichever source filled
                            ' the other applicant fields.
                            ApplicantCode = ""
                            ApplicantTaxno = drowb("ApplicantTaxno").ToString
                            ApplicantBranch = drowb("ApplicantBranch").ToString
                            ApplicantNameEN = drowb("ApplicantNameEN").ToString
                            ApplicantNameTH = drowb("ApplicantNameTH").ToString
                            ApplicantAddress = drowb("ApplicantAddress").ToString
                            ApplicantDistrict = drowb("ApplicantDistrict").ToString
                            ApplicantSubprovince = drowb("ApplicantSubprovince").ToString
                            ApplicantProvince = drowb("ApplicantProvince").ToString
                            ApplicantPostcode = drowb("ApplicantPostcode").ToString
                            ApplicantCountry = drowb("ApplicantCountry").ToString
                        Next

                    Else
                        ApplicantTaxno = drow("ApplicantTaxno").ToString
                        ApplicantBranch = drow("ApplicantBranch").ToString
                        ApplicantNameEN = drow("ApplicantNameEN").ToString
                        ApplicantNameTH = drow("ApplicantNameTH").ToString
                        ApplicantAddress = drow("ApplicantAddress").ToString
                        ApplicantDistrict = drow("ApplicantDistrict").ToString
                        ApplicantSubprovince = drow("ApplicantSubprovince").ToString
                        ApplicantProvince = drow("ApplicantProvince").ToString
                        ApplicantPostcode = drow("ApplicantPostcode").ToString
                        ApplicantCountry = drow("ApplicantCountry").ToString
                        ' Clearing the broker fields here means a non-broker row that comes after
                        ' a broker row removes the broker from the header.
                        BrokerTaxno = ""
                        BrokerBranch = ""
                    End If
                    ' This value becomes SenderRegistrationID in the header, and again the last
                    ' row's value wins.
                    xml_user_id_appli = drow("xml_user_id_appli").ToString
                Next


                last_user = "1"

                ' The new reference is generated here, but the counter is only advanced by
                ' UpdaterefnoApp after the header insert succeeds, so a failed insert does not use
                ' up a number.
                sRefX = gen.GenerateRefnoApp("TSHIP", "")
                SqlConn = Conn.OpenConnection("")
                sSQLTS2 = ""



                sSQLTS2 = "Insert INTO tship_edi(ReferenceNo,ProcessingIndicator,TranshipmentType,ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH "
                sSQLTS2 = sSQLTS2 & ",ApplicantCode,ApplicantAddress,ApplicantDistrict,ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry"
                sSQLTS2 = sSQLTS2 & ",SenderRegistrationID,active_status,last_user,last_update,BrokerTaxno,BrokerBranch)values"
                ' The TranshipmentType column of the header always gets the literal 2, not the
                ' value read from the list.
                sSQLTS2 = sSQLTS2 & "('" & sRefX & "','" & ProcessingIndicator & "','2','" & EscapeSql(ApplicantTaxno) & "','" & EscapeSql(ApplicantBranch) & "','" & EscapeSql(ApplicantNameEN) & "','" & EscapeSql(ApplicantNameTH) & "'"

                sSQLTS2 = sSQLTS2 & ",'" & EscapeSql(ApplicantCode) & "','" & EscapeSql(ApplicantAddress) & "','" & EscapeSql(ApplicantDistrict) & "','" & EscapeSql(ApplicantSubprovince) & "','" & EscapeSql(ApplicantProvince) & "','" & EscapeSql(ApplicantPostcode) & "','" & EscapeSql(ApplicantCountry) & "'"

                ' SenderRegistrationID takes xml_user_id_appli and active_status is fixed at 1.
                ' last_user is sLoginUser rather than the local last_user, and last_update is the
                ' server time from getdate().
                sSQLTS2 = sSQLTS2 & ",'" & EscapeSql(xml_user_id_appli) & "','" & "1" & "','" & EscapeSql(sLoginUser) & "',getdate(),'" & EscapeSql(BrokerTaxno) & "','" & EscapeSql(BrokerBranch) & "')"

                ' Only this header insert's result decides whether the reference is stored and the
                ' tariff row is written.
                result = Conn.Update_Insert_Delete_Data(sSQLTS2, SqlConn)
                If result = True Then
                    ' Storing the new reference is what lets the item loop below run, since its
                    ' guard checks sReferenceNo. If the header insert failed, the reference stays
                    ' blank and no items are imported.
                    sReferenceNo = sRefX
                    gen.UpdaterefnoApp("TSHIP")
                    sSQLTS3 = ""
                    SqlConn = Conn.OpenConnection("")
                    ' The first tariff row of a new reference is always ItemNo 1, and the import
                    ' rows below use that same ItemNo.
                    sSQLTS3 = "Insert INTO tship_bl_edi(ReferenceNo,ItemNo,TariffCode,TariffSequence,StatisticalCode,GoodsDescEN,GoodsDescTH "
                    sSQLTS3 = sSQLTS3 & ",LastEntry,label_status,last_user,last_update,active_status)values"
                    ' GoodsDescEN takes the transhipment type. TariffCode, TariffSequence,
                    ' StatisticalCode and GoodsDescTH are written empty, and LastEntry and
                    ' label_status both start as N.
                    sSQLTS3 = sSQLTS3 & "('" & sRefX & "','" & "1" & "','" & "" & "','" & "" & "','" & "" & "','" & EscapeSql(TranshipmentType) & "'" & ",'" & "" & "'"
                    sSQLTS3 = sSQLTS3 & ",'" & "N" & "','" & "N" & "','" & EscapeSql(sLoginUser) & "',getdate(),'" & "1" & "')"

                    result = Conn.Update_Insert_Delete_Data(sSQLTS3, SqlConn)


                End If
                Conn.CloseConnection(SqlConn)

                ' All rows are scanned and only the checked ones are imported, so unchecked rows
                ' in between are passed over.
                For y = 0 To lsTransit.Items.Count - 1
                    If Trim(sReferenceNo) <> "" AndAlso lsTransit.Items(y).Checked Then
                        Dim sSQLIMP, sSQLCont, bl_no_ex, mbl_no_ex, bl_no As String
                        Dim iCount As Integer
                        Dim ImporterCode, ImporterTax, ImporterBranch, ImporterName, ImporterTel, ImporterAddress, ImporterDistrict, ImporterSubprovince, ImporterProvince, ImporterPostcode, ImporterCountry As String
                        Dim ImporterCodeEx, ImporterTaxEx, ImporterBranchEx, ImporterNameEx, ImporterTelEx, ImporterAddressEx, ImporterDistrictEx, ImporterSubprovinceEx, ImporterProvinceEx, ImporterPostcodeEx, ImporterCountryEx As String
                        Dim Package, PackageUnit, GrossWeight, GrossUnit, OriginCountry, ConsigmentCountry, ShedNo, ShippingMarks, mbl_no As String

                        sSQLIMP = ""
                        sSQLCont = ""
                        bl_no_ex = ""
                        mbl_no_ex = ""
                        bl_no = ""
                        iCount = 0

                        ' lsTransit rows are read by position: 1 is the BL number, 2 the master
                        ' BL, 3 the discharge port, 4 the POL, 5 the shed, 6 and 10 two customer
                        ' codes, 14 and 15 gross weight and unit, 16 and 17 package count and
                        ' unit, 19 shipping marks and 20 last user. Every checked row must
                        ' therefore carry at least 21 sub-items.
                        bl_no = lsTransit.Items(y).SubItems(1).Text
                        ImporterCode = ""
                        ImporterTax = ""
                        ImporterBranch = ""
                        ImporterName = ""
                        ImporterTel = ""
                        ImporterAddress = ""
                        ImporterDistrict = ""
                        ImporterSubprovince = ""
                        ImporterProvince = ""
                        ImporterPostcode = ""
                        ImporterCountry = ""
                        ImporterCodeEx = ""
                        ImporterTaxEx = ""
                        ImporterBranchEx = ""
                        ImporterNameEx = ""
                        ImporterTelEx = ""
                        ImporterAddressEx = ""
                        ImporterDistrictEx = ""
                        ImporterSubprovinceEx = ""
                        ImporterProvinceEx = ""
                        ImporterPostcodeEx = ""
                        ImporterCountryEx = ""

                        Package = ""
                        PackageUnit = ""
                        GrossWeight = ""
                        GrossUnit = ""
                        OriginCountry = ""
                        ConsigmentCountry = ""
                        ShedNo = ""
                        ShippingMarks = ""
                        mbl_no = ""

                        mbl_no = lsTransit.Items(y).SubItems(2).Text
                        POD = lsTransit.Items(y).SubItems(3).Text
                        POL = lsTransit.Items(y).SubItems(4).Text
                        Package = lsTransit.Items(y).SubItems(16).Text
                        PackageUnit = lsTransit.Items(y).SubItems(17).Text

                        GrossWeight = lsTransit.Items(y).SubItems(14).Text
                        GrossUnit = lsTransit.Items(y).SubItems(15).Text

                        ShedNo = lsTransit.Items(y).SubItems(5).Text
                        ShippingMarks = lsTransit.Items(y).SubItems(19).Text
                        last_user = lsTransit.Items(y).SubItems(20).Text
                        ' The customer whose code is in sub-item 6 fills the Importer fields,
                        ' which are written to the Consignee columns. No match leaves them empty,
                        ' and several matches leave the values of the last one.
                        sconbl = " Select * from customer where cust_code = '" & EscapeSql(lsTransit.Items(y).SubItems(6).Text) & "'"
                        dsa = Conn.SelectDataset(sconbl, "customer", SqlConn)
                        dtparameter = dsa.Tables("customer")
                        For Each row_cus As Object In dtparameter.Rows
                            ImporterCode = row_cus("cust_code").ToString
                            ImporterTax = row_cus("company_tax_no").ToString
                            ImporterBranch = row_cus("company_branch").ToString
                            ImporterName = row_cus("cust_name").ToString
                            ImporterTel = ""
                            ImporterAddress = row_cus("cust_address").ToString
                            ImporterDistrict = row_cus("district").ToString
                            ImporterSubprovince = row_cus("sub_province").ToString
                            ImporterProvince = row_cus("province").ToString
                            ImporterPostcode = row_cus("post_code").ToString
                            ImporterCountry = row_cus("cust_country").ToString
                        Next

                        ' The customer whose code is in sub-item 10 fills the ImporterEx fields,
                        ' which are written to the Shipper columns, with the same empty-or-last
                        ' rule.
                        sconbl = " Select * from customer where cust_code = '" & EscapeSql(lsTransit.Items(y).SubItems(10).Text) & "'"
                        dsa = Conn.SelectDataset(sconbl, "customer", SqlConn)
                        dtparameter = dsa.Tables("customer")
                        For Each row_cus As Object In dtparameter.Rows
                            ImporterCodeEx = row_cus("cust_code").ToString
                            ImporterTaxEx = row_cus("company_tax_no").ToString
                            ImporterBranchEx = row_cus("company_branch").ToString
                            ImporterNameEx = row_cus("cust_name").ToString
                            ImporterTelEx = ""
                            ImporterAddressEx = row_cus("cust_address").ToString
                            ImporterDistrictEx = row_cus("district").ToString
                            ImporterSubprovinceEx = row_cus("sub_province").ToString
                            ImporterProvinceEx = row_cus("province").ToString
                            ImporterPostcodeEx = row_cus("post_code").ToString
                            ImporterCountryEx = row_cus("cust_country").ToString
                        Next

                        'seqno

                        SqlConn = Conn.OpenConnection("")
                        Dim seqno, sSQLSeq As String
                        seqno = ""

                        ' getSeqNoApp is given the query for the highest Seq under this reference
                        ' and item 1. Its result goes into the insert unquoted, so it has to be
                        ' numeric text.
                        sSQLSeq = "Select max(Seq) as seqno from tship_imp_edi Where ReferenceNo = '" & sReferenceNo & "' and ItemNo = '" & "1" & "' "
                        seqno = gen.getSeqNoApp(sSQLSeq, "tship_imp_edi")

                        sSQLIMP = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, bl_no,mbl_no, ModeofTransport, VesselName, POD, ArrivalDate"
                        sSQLIMP = sSQLIMP & ", ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, ConsineePostcode, ConsineeTel, ConsineeCountry"
                        sSQLIMP = sSQLIMP & ", ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry"
                        sSQLIMP = sSQLIMP & ", ShippingMarks, Package, PackageUnit, GrossWeight, GrossWeightUnit, POL, ShedNo, OriginCountry, ConsigmentCountry, LastEntry,bl_no_ex,Seq)values"
                        ' ModeofTransport is fixed at 1. The arrival date is rewritten as
                        ' yyyy-MM-dd HH:mm:ss, so the server receives one layout whatever format
                        ' the list shows.
                        sSQLIMP = sSQLIMP & "('" & sReferenceNo & "','1','" & EscapeSql(bl_no) & "','" & EscapeSql(mbl_no) & "','1','" & EscapeSql(VesselName) & "','" & EscapeSql(POD) & "','" & CDate(ArrivalDate).ToString("yyyy-MM-dd HH:mm:ss") & "'"

                        ' ConsineeTel is always written empty, and so is ShipperTel on the next
                        ' line.
                        sSQLIMP = sSQLIMP & ",'" & EscapeSql(ImporterCode) & "','" & EscapeSql(ImporterName) & "','" & EscapeSql(ImporterAddress) & "','" & EscapeSql(ImporterDistrict) & "','" & EscapeSql(ImporterSubprovince) & "','" & EscapeSql(ImporterProvince) & "','" & EscapeSql(ImporterPostcode) & "','" & "" & "','" & EscapeSql(ImporterCountry) & "'"

                        sSQLIMP = sSQLIMP & ",'" & EscapeSql(ImporterCodeEx) & "','" & EscapeSql(ImporterNameEx) & "','" & EscapeSql(ImporterAddressEx) & "','" & EscapeSql(ImporterDistrictEx) & "','" & EscapeSql(ImporterSubprovinceEx) & "','" & EscapeSql(ImporterProvinceEx) & "','" & EscapeSql(ImporterPostcodeEx) & "','" & "" & "','" & EscapeSql(ImporterCountryEx) & "'"


                        ' Thousands separators are stripped from the package count and the gross
                        ' weight, so "1,250.5" is stored as "1250.5". OriginCountry and
                        ' ConsigmentCountry both take the first two characters of POL, so a POL of
                        ' "ABCDE" gives "AB". LastEntry is N, bl_no_ex gets the fixed text dummy,
                        ' and Seq goes in as a bare number.
                        sSQLIMP = sSQLIMP & ",'" & EscapeSql(ShippingMarks) & "','" & EscapeSql(Replace(Package, ",", "")) & "','" & EscapeSql(PackageUnit) & "','" & EscapeSql(Replace(GrossWeight, ",", "")) & "','" & EscapeSql(GrossUnit) & "','" & EscapeSql(POL) & "','" & EscapeSql(ShedNo) & "','" & EscapeSql(Mid(POL, 1, 2)) & "','" & EscapeSql(Mid(POL, 1, 2)) & "','" & "N" & "','" & "dummy" & "'," & seqno & ")"

                        ' Each item's insert stands alone: a failure leaves result False, but the
                        ' loop moves on to the next checked row.
                        result = Conn.Update_Insert_Delete_Data(sSQLIMP, SqlConn)

                    End If
                Next
                Conn.CloseConnection(SqlConn)
            Else

                ' An existing reference gets a further tariff item instead of a new header, so the
                ' header and its earlier items are left untouched.
                Dim ProcessingIndicator, sSQLDP, last_user, AppBranch, VesselName, ProcessDate, sconcus, ArrivalDate, sconbl As String ' Processing indicator
                Dim TranshipmentType, sSQLTS2, sconstring As String
                Dim ds2 As DataSet
                Dim dt2 As DataTable

                ProcessingIndicator = ""
                sSQLDP = ""
                last_user = ""
                AppBranch = ""
                VesselName = ""
                ProcessDate = ""
                sconcus = ""
                ArrivalDate = ""
                sconbl = ""

                ds2 = New DataSet
                dt2 = New DataTable

                ProcessingIndicator = "24" ' Processing indicator
                ' Vessel name and arrival date again come from the first lsSelect row, so the same
                ' lsSelect precondition applies.
                VesselName = lsSelect.Items(0).SubItems(3).Text
                AppBranch = lsSelect.Items(0).SubItems(2).Text

                ArrivalDate = lsSelect.Items(0).SubItems(5).Text
                last_user = "1"
                sSQLTS2 = ""


                SqlConn = Conn.OpenConnection("")

                ' The next item number is the highest ItemNo cast to int, plus one, so items 1 and
                ' 2 give 3. The cast runs on the server and fails there if any ItemNo for this
                ' reference is not numeric.
                sconstring = "Select max(CAST(ItemNo as int)) as maxs From tship_bl_edi Where ReferenceNo = '" & (sReferenceNo) & "' "
                Dim ds3 As DataSet
                Dim dt3 As DataTable

                ds3 = New DataSet
                dt3 = New DataTable
                Dim iMax As Integer = 0
                ds3 = Conn.SelectDataset(sconstring, "max", SqlConn)
                dt3 = ds3.Tables("max")
                If dt3.Rows.Count > 0 Then
                    For Each rmax As Object In dt3.Rows
                        Try
                            ' With no tship_bl_edi rows for the reference, MAX returns one row
                            ' holding NULL. Its text is empty, so CInt throws and the Catch sets
                            ' iMax to 1.
                            iMax = CInt(rmax("maxs").ToString) + 1
                        Catch ex As Exception
                            iMax = 1
                        End Try

                    Next
                Else
                    ' MAX without GROUP BY always returns a row, so this branch is only a
                    ' fallback.
                    iMax = 1
                End If


                'Tariff Detail 
                TranshipmentType = lsTransit.CheckedItems(0).SubItems(18).Text
                'Update  tariff detail table
                sSQLTS2 = "Insert INTO tship_bl_edi(ReferenceNo,ItemNo,TariffCode,TariffSequence,StatisticalCode,GoodsDescEN,GoodsDescTH "
                sSQLTS2 = sSQLTS2 & ",LastEntry,label_status,last_user,last_update,active_status)values"
                ' The new tariff row uses iMax as its ItemNo. As in the new-header path,
                ' GoodsDescEN is the first checked row's transhipment type and the other tariff
                ' fields are written empty.
                sSQLTS2 = sSQLTS2 & "('" & sReferenceNo & "','" & iMax.ToString & "','" & "" & "','" & "" & "','" & "" & "','" & EscapeSql(TranshipmentType) & "'" & ",'" & "" & "'"

                sSQLTS2 = sSQLTS2 & ",'" & "N" & "','" & "N" & "','" & EscapeSql(sLoginUser) & "',getdate(),'" & "1" & "')"

                ' The import rows below are written under iMax whether or not this tariff insert
                ' succeeded.
                result = Conn.Update_Insert_Delete_Data(sSQLTS2, SqlConn)

                Conn.CloseConnection(SqlConn)

                ' No reference check is needed in this loop, because this branch is only reached
                ' with a non-blank sReferenceNo.
                For y = 0 To lsTransit.Items.Count - 1
                    If lsTransit.Items(y).Checked Then
                        Dim sSQLIMP, sSQLCont, bl_no_ex, mbl_no_ex, bl_no As String
                        Dim ds As DataSet
                        Dim dt As DataTable
                        Dim ImporterCode, ImporterTax, ImporterBranch, ImporterName, ImporterTel, ImporterAddress, ImporterDistrict, ImporterSubprovince, ImporterProvince, ImporterPostcode, ImporterCountry As String
                        Dim ImporterCodeEx, ImporterTaxEx, ImporterBranchEx, ImporterNameEx, ImporterTelEx, ImporterAddressEx, ImporterDistrictEx, ImporterSubprovinceEx, ImporterProvinceEx, ImporterPostcodeEx, ImporterCountryEx As String
                        Dim Package, PackageUnit, GrossWeight, GrossUnit, OriginCountry, ConsigmentCountry, ShedNo, POD, POL, ShippingMarks, mbl_no As String

                        sSQLIMP = ""
                        sSQLCont = ""
                        bl_no_ex = ""
                        mbl_no_ex = ""
                        bl_no = ""

                        ' The sub-item positions match the new-header path, so the same 21-column
                        ' layout is required.
                        bl_no = lsTransit.Items(y).SubItems(1).Text
                        ds = New DataSet
                        dt = New DataTable
                        ImporterCode = ""
                        ImporterTax = ""
                        ImporterBranch = ""
                        ImporterName = ""
                        ImporterTel = ""
                        ImporterAddress = ""
                        ImporterDistrict = ""
                        ImporterSubprovince = ""
                        ImporterProvince = ""
                        ImporterPostcode = ""
                        ImporterCountry = ""
                        ImporterCodeEx = ""
                        ImporterTaxEx = ""
                        ImporterBranchEx = ""
                        ImporterNameEx = ""
                        ImporterTelEx = ""
                        ImporterAddressEx = ""
                        ImporterDistrictEx = ""
                        ImporterSubprovinceEx = ""
                        ImporterProvinceEx = ""
                        ImporterPostcodeEx = ""
                        ImporterCountryEx = ""

                        Package = ""
                        PackageUnit = ""
                        GrossWeight = ""
                        GrossUnit = ""
                        OriginCountry = ""
                        ConsigmentCountry = ""
                        ShedNo = ""
                        POD = ""
                        POL = ""
                        ShippingMarks = ""
                        mbl_no = ""

                        mbl_no = lsTransit.Items(y).SubItems(2).Text
                        POD = lsTransit.Items(y).SubItems(3).Text
                        POL = lsTransit.Items(y).SubItems(4).Text
                        Package = lsTransit.Items(y).SubItems(16).Text
                        PackageUnit = lsTransit.Items(y).SubItems(17).Text

                        GrossWeight = lsTransit.Items(y).SubItems(14).Text
                        GrossUnit = lsTransit.Items(y).SubItems(15).Text

                        ShedNo = lsTransit.Items(y).SubItems(5).Text
                        ShippingMarks = lsTransit.Items(y).SubItems(19).Text
                        last_user = lsTransit.Items(y).SubItems(20).Text
                        ' Sub-item 6 again supplies the consignee, and sub-item 10 the shipper,
                        ' with the same empty-or-last rule.
                        sconcus = " Select * from customer where cust_code = '" & EscapeSql(lsTransit.Items(y).SubItems(6).Text) & "'"
                        ds = Conn.SelectDataset(sconcus, "customer", SqlConn)
                        dt2 = ds.Tables("customer")
                        For Each row_cus As Object In dt2.Rows
                            ImporterCode = row_cus("cust_code").ToString
                            ImporterTax = row_cus("company_tax_no").ToString
                            ImporterBranch = row_cus("company_branch").ToString
                            ImporterName = row_cus("cust_name").ToString
                            ImporterTel = ""
                            ImporterAddress = row_cus("cust_address").ToString
                            ImporterDistrict = row_cus("district").ToString
                            ImporterSubprovince = row_cus("sub_province").ToString
                            ImporterProvince = row_cus("province").ToString
                            ImporterPostcode = row_cus("post_code").ToString
                            ImporterCountry = row_cus("cust_country").ToString
                        Next

                        sconcus = " Select * from customer where cust_code = '" & EscapeSql(lsTransit.Items(y).SubItems(10).Text) & "'"
                        ds = Conn.SelectDataset(sconcus, "customer", SqlConn)
                        dt2 = ds.Tables("customer")
                        For Each row_cus As Object In dt2.Rows
                            ImporterCodeEx = row_cus("cust_code").ToString
                            ImporterTaxEx = row_cus("company_tax_no").ToString
                            ImporterBranchEx = row_cus("company_branch").ToString
                            ImporterNameEx = row_cus("cust_name").ToString
                            ImporterTelEx = ""
                            ImporterAddressEx = row_cus("cust_address").ToString
                            ImporterDistrictEx = row_cus("district").ToString
                            ImporterSubprovinceEx = row_cus("sub_province").ToString
                            ImporterProvinceEx = row_cus("province").ToString
                            ImporterPostcodeEx = row_cus("post_code").ToString
                            ImporterCountryEx = row_cus("cust_country").ToString
                        Next

                        'seqno

                        SqlConn = Conn.OpenConnection("")
                        Dim seqno, sSQLSeq As String
                        seqno = ""

                        ' The highest Seq is now looked up within the new iMax item rather than
                        ' item 1.
                        sSQLSeq = "Select max(Seq) as seqno from tship_imp_edi Where ReferenceNo = '" & sReferenceNo & "' and ItemNo = '" & iMax.ToString & "' "
                        seqno = gen.getSeqNoApp(sSQLSeq, "tship_imp_edi")

                        sSQLIMP = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, bl_no,mbl_no, ModeofTransport, VesselName, POD, ArrivalDate"
                        sSQLIMP = sSQLIMP & ", ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, ConsineePostcode, ConsineeTel, ConsineeCountry"
                        sSQLIMP = sSQLIMP & ", ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry"
                        ' Unlike the new-header path, this insert leaves out OriginCountry and
                        ' ConsigmentCountry.
                        sSQLIMP = sSQLIMP & ", ShippingMarks, Package, PackageUnit, GrossWeight, GrossWeightUnit, POL, ShedNo, LastEntry,bl_no_ex,Seq)values"
                        ' ItemNo here is iMax as text, which ties every import row to the tariff
                        ' row just inserted.
                        sSQLIMP = sSQLIMP & "('" & sReferenceNo & "','" & iMax.ToString & "','" & EscapeSql(bl_no) & "','" & EscapeSql(mbl_no) & "','1','" & EscapeSql(VesselName) & "','" & EscapeSql(POD) & "','" & CDate(ArrivalDate).ToString("yyyy-MM-dd HH:mm:ss") & "'"

                        sSQLIMP = sSQLIMP & ",'" & EscapeSql(ImporterCode) & "','" & EscapeSql(ImporterName) & "','" & EscapeSql(ImporterAddress) & "','" & EscapeSql(ImporterDistrict) & "','" & EscapeSql(ImporterSubprovince) & "','" & EscapeSql(ImporterProvince) & "','" & EscapeSql(ImporterPostcode) & "','" & "" & "','" & EscapeSql(ImporterCountry) & "'"

                        sSQLIMP = sSQLIMP & ",'" & EscapeSql(ImporterCodeEx) & "','" & EscapeSql(ImporterNameEx) & "','" & EscapeSql(ImporterAddressEx) & "','" & EscapeSql(ImporterDistrictEx) & "','" & EscapeSql(ImporterSubprovinceEx) & "','" & EscapeSql(ImporterProvinceEx) & "','" & EscapeSql(ImporterPostcodeEx) & "','" & "" & "','" & EscapeSql(ImporterCountryEx) & "'"


                        ' The commas are stripped, N and dummy are fixed and Seq goes in unquoted,
                        ' just as in the other path.
                        sSQLIMP = sSQLIMP & ",'" & EscapeSql(ShippingMarks) & "','" & EscapeSql(Replace(Package, ",", "")) & "','" & EscapeSql(PackageUnit) & "','" & EscapeSql(Replace(GrossWeight, ",", "")) & "','" & EscapeSql(GrossUnit) & "','" & EscapeSql(POL) & "','" & EscapeSql(ShedNo) & "','" & "N" & "','" & "dummy" & "'," & seqno & ")"

                        ' As in the other path, a failed insert does not stop the loop.
                        result = Conn.Update_Insert_Delete_Data(sSQLIMP, SqlConn)

                    End If
                Next
                Conn.CloseConnection(SqlConn)

            End If
            ' Both paths end by clearing sCaseSelect and closing the form, even when some inserts
            ' failed.
            sCaseSelect = ""
            Me.Close()
        End If


    End Sub

    ''' <summary>
    ''' Doubles each single quote so a value stays inside a SQL string literal; for example, it's
    ''' becomes it''s.
    ''' </summary>
    Private Function EscapeSql(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

End Class
