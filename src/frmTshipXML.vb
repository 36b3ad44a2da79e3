Partial Public Class frmTshipXML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the import-to-tranship button. Nothing happens, and the form stays open, unless at
    ''' least one row of lsTranship is checked. The form-level sReferenceNo chooses the path. When
    ''' it is blank, a new declaration is built: a tship_edi header, item 1 in tship_bl_edi, and one
    ''' tship_imp_edi row for each checked row. When it is set, a new item numbered one past the
    ''' highest existing ItemNo is added to that reference, together with its tship_imp_edi rows.
    ''' Both paths clear sCaseSelect and close the form.
    ''' </summary>
    Private Sub btImTranship_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btImTranship.Click

        ' CheckedItems(0) is read further down in both branches, so this guard is what keeps that
        ' index valid.
        If lsTranship.CheckedItems.Count > 0 Then

            Dim lsNewref As String = ""
            Dim lbF As Boolean = False

            ' A blank sReferenceNo means no declaration exists yet for this form. The Else branch
            ' assumes the tship_edi header is already there and only appends an item.
            If Trim(sReferenceNo) = "" Then

                Dim sSqlst As String
                Dim mod_tranship As String = ""
                Dim code As String = ""
                Dim applicanttaxno As String = ""
                Dim applicantbranch As String = ""
                Dim applicantnameen As String = ""
                Dim applicantnameth As String = ""
                Dim applicantaddress As String = ""
                Dim applicantdistrict As String = ""
                Dim applicantsubprovince As String = ""
                Dim applicantprovince As String = ""
                Dim applicantpostcode As String = ""
                Dim applicantcountry As String = ""
                Dim brokerTaxno As String = ""
                Dim brokerBranch As String = ""
                Dim broker As String = ""
                Dim seller_taxno As String = ""
                Dim seller_branch As String = ""
                Dim userid As String = ""
                Dim goodDesc As String = ""
                Dim podCode As String = ""
                Dim polCode As String = ""
                Dim mode As String = ""
                Dim vesselname As String = ""
                Dim imp_tran As String = ""
                Dim sak As String = ""
                Dim arr_date As String = ""
                Dim refno As String = ""

                Dim sfh As String
                sfh = "Select * from hman_edi Where reference_no = '" & lsSelect.Items(0).SubItems(1).Text & "'"
                refno = lsSelect.Items(0).SubItems(1).Text
                '---- branchTaxNo -----
                Dim ds As New DataSet
                Dim dt As New DataTable
                Dim ds1 As New DataSet
                Dim dt1 As New DataTable
                Dim SQl As String
                SQl = " Select * from profile "

                ' SqlConn is the shared connection variable. It is reassigned by each
                ' OpenConnection call below and handed to every query and insert in this method.
                SqlConn = Conn.OpenConnection("")
                ds = Conn.SelectDataset(SQl, "profile", SqlConn)
                dt = ds.Tables("profile")
                ' "28" is written into tship_edi.ProcessingIndicator. The Else branch sets the
                ' same value.
                mod_tranship = "28"

                ' Vessel name (column 3) and arrival date (column 5) come only from the first row
                ' of lsSelect. They are copied into every tship_imp_edi row written by this click.
                vesselname = lsSelect.Items(0).SubItems(3).Text
                mode = lsSelect.Items(0).SubItems(2).Text
                ' arr_date is later passed through CDate and then formatted. Text that CDate
                ' cannot parse under the current culture throws an InvalidCastException when the
                ' first insert is built.
                arr_date = lsSelect.Items(0).SubItems(5).Text

                '---- applicant -----
                Dim st As New DataSet
                Dim dt6 As New DataTable
                Dim sc As String
                Dim brokerflag As String
                ' The goods description for item 1 comes from column 18. It is read from the first
                ' checked tranship row, or from the first lsTransit row when GroupBox3 is the
                ' enabled group. If neither group box is enabled, imp_tran stays blank. The
                ' GroupBox3 path needs lsTransit to hold at least one item.
                If GroupBox2.Enabled = True Then
                    imp_tran = lsTranship.CheckedItems(0).SubItems(18).Text
                ElseIf GroupBox3.Enabled = True Then
                    imp_tran = lsTransit.Items(0).SubItems(18).Text
                End If

                ' Every profile_applicant row is visited, and each one overwrites the applicant,
                ' broker and user values. The values that end up in the header are therefore the
                ' ones from the last row.
                sc = " Select * from profile_applicant"
                brokerflag = ""
                st = Conn.SelectDataset(sc, "profile_applicant", SqlConn)
                dt6 = st.Tables("profile_applicant")
                ' For Each takes dt6.Rows once, before the loop starts. Reassigning dt6 inside the
                ' broker branch therefore does not change which profile_applicant rows this loop
                ' visits.
                For Each row4 In dt6.Rows
                    brokerflag = row4("brokerFlag").ToString

                    ' When brokerFlag is "1", the profile row supplies only the broker identity,
                    ' and the applicant details are looked up in tblBroker_Applicant. In every
                    ' other case, including a blank flag, the applicant details are taken from the
                    ' profile row itself.
                    If brokerflag = "1" Then
                        ' A blank BrokerTaxno keeps the previous broker tax number and branch:
                        ' initially blank, otherwise whatever an earlier profile row set.
                        If row4("BrokerTaxno").ToString <> "" Then
                            brokerTaxno = row4("BrokerTaxno").ToString
                            brokerBranch = row4("BrokerBranch").ToString
                        End If
                        ' The lookup is limited to one row matching both broker tax number and
                        ' branch. If nothing matches, the applicant fields keep their earlier
                        ' values, which may be blank.
                        sak = " Select top 1 * from tblBroker_Applicant Where BrokerTaxno = '" & brokerTaxno & "' and BrokerBranch = '" & brokerBranch & "' "
                        st = Conn.SelectDataset(sak, "tblBroker_Applicant", SqlConn)
                        dt6 = st.Tables("tblBroker_Applicant")
                        For Each row7 In dt6.Rows
                            ' code is only ever set to blank, so ApplicantCode is always written
                            ' as an empty string.
                            code = ""
                            applicanttaxno = row7("ApplicantTaxno").ToString
                            applicantbranch = row7("ApplicantBranch").ToString
                            applicantnameen = row7("ApplicantNameEN").ToString
                            applicantnameth = row7("ApplicantNameTH").ToString
                            applicantaddress = row7("ApplicantAddress").ToString
                            applicantdistrict = row7("ApplicantDistrict").ToString
                            applicantsubprovince = row7("ApplicantSubprovince").ToString
                            applicantprovince = row7("ApplicantProvince").ToString
                            applicantpostcode = row7("ApplicantPostcode").ToString
                            applicantcountry = row7("ApplicantCountry").ToString
                        Next row7
                    Else
                        applicanttaxno = row4("ApplicantTaxno").ToString
                        applicantbranch = row4("ApplicantBranch").ToString
                        applicantnameen = row4("ApplicantNameEN").ToString
                        applicantnameth = row4("ApplicantNameTH").ToString
                        applicantaddress = row4("ApplicantAddress").ToString
                        applicantdistrict = row4("ApplicantDistrict").ToString
                        applicantsubprovince = row4("ApplicantSubprovince").ToString
                        applicantprovince = row4("ApplicantProvince").ToString
                        applicantpostcode = row4("ApplicantPostcode").ToString
                        applicantcountry = row4("ApplicantCountry").ToString
                        ' The broker identity is cleared here. Without this, a non-broker row
                        ' after a broker row would carry the earlier broker's tax number into the
                        ' header.
                        brokerTaxno = ""
                        brokerBranch = ""
                    End If
                    ' The xml_user_id_appli column is written to SenderRegistrationID in the
                    ' header.
                    userid = row4("xml_user_id_appli").ToString

                Next row4
                broker = "1"
                ' The new reference is requested under the "TSHIP" key. gen.UpdaterefnoApp is
                ' called for the same key only after the header insert reports success.
                lsNewref = gen.GenerateRefnoApp("TSHIP", "")

                SqlConn = Conn.OpenConnection("")
                '---Order sheet---
                sSqlst = ""

                ' The column list and the values list below must stay in the same order, 20
                ' entries each. TranshipmentType and active_status are fixed at '1', and
                ' last_update takes the database server's getdate().
                sSqlst = "Insert INTO tship_edi(ReferenceNo,ProcessingIndicator,TranshipmentType,ApplicantTaxno,ApplicantBranch,ApplicantNameEN,ApplicantNameTH "
                sSqlst &= ",ApplicantCode,ApplicantAddress,ApplicantDistrict,ApplicantSubprovince,ApplicantProvince,ApplicantPostcode,ApplicantCountry"
                sSqlst &= ",SenderRegistrationID,active_status,last_user,last_update,BrokerTaxno,BrokerBranch)values"
                sSqlst &= "('" & lsNewref & "','" & mod_tranship & "','1','" & applicanttaxno & "','" & applicantbranch & "','" & applicantnameen & "','" & applicantnameth & "'"
                sSqlst &= ",'" & code & "','" & applicantaddress & "','" & applicantdistrict & "','" & applicantsubprovince & "','" & applicantprovince & "','" & applicantpostcode & "','" & applicantcountry & "'"
                sSqlst &= ",'" & userid & "','1','" & sLoginUser & "',getdate(),'" & brokerTaxno & "','" & brokerBranch & "')"

                ' The Boolean result decides whether the reference is adopted and item 1 is
                ' written.
                lbF = Conn.Update_Insert_Delete_Data(sSqlst, SqlConn)

                If lbF Then

                    ' Storing the new reference in sReferenceNo is what lets the tranship loop
                    ' below run. Its guard requires a non-blank sReferenceNo, so if the header
                    ' insert failed, no tship_imp_edi rows are written.
                    sReferenceNo = lsNewref
                    Call gen.UpdaterefnoApp("TSHIP")

                    '-- Item Header ---
                    Dim sSqlst2 As String
                    sSqlst2 = ""
                    SqlConn = Conn.OpenConnection("")

                    ' Item 1 is written with placeholder tariff values: TariffCode '0',
                    ' TariffSequence '00000' and StatisticalCode '0'. The Thai description is
                    ' empty, and LastEntry and label_status are both 'N'.
                    sSqlst2 = "Insert INTO tship_bl_edi(ReferenceNo,ItemNo,TariffCode,TariffSequence,StatisticalCode,GoodsDescEN,GoodsDescTH "
                    sSqlst2 &= ",LastEntry,label_status,last_user,last_update,active_status)values"
                    sSqlst2 &= "('" & lsNewref & "','1','0','00000','0','" & EscapeSql(imp_tran) & "',''"
                    sSqlst2 &= ",'N','N','" & sLoginUser & "',getdate(),'1')"
                    lbF = Conn.Update_Insert_Delete_Data(sSqlst2, SqlConn)
                End If

                Conn.CloseConnection(SqlConn)

                '---------------TRANSHIP------------------
                For a = 0 To lsTranship.Items.Count - 1
                    ' All items are walked and unchecked rows are skipped. The sReferenceNo test
                    ' is true here only when the header insert above succeeded.
                    If Trim(sReferenceNo) <> "" AndAlso lsTranship.Items(a).Checked = True Then
                        Dim sSqlstIMP As String
                        Dim sSqlstIMPt As String
                        Dim upf As String
                        Dim seq1 As String
                        sSqlstIMP = ""
                        sSqlstIMPt = ""
                        upf = ""
                        seq1 = ""
                        Dim bl_noEXtran As String = ""
                        Dim max As Integer = 0

                        ' Column map for a tranship row used below: 1 B/L number, 3 POD, 4 POL, 5
                        ' shed number, 6 consignee customer code, 10 shipper customer code, 14/15
                        ' gross weight and unit, 16/17 package count and unit, 19 shipping marks.
                        bl_noEXtran = lsTranship.Items(a).SubItems(1).Text
                        Dim consigneecode, companytaxno, companybranch, companyname, companyaddress, companyaddress1, district, subprovince, province, postcode, country As String
                        ' The explicit blank assignments matter. A VB block local declared inside
                        ' a loop keeps its value from the previous pass. Without these resets, a
                        ' row whose customer code finds no match would inherit the previous row's
                        ' consignee or shipper details.
                        consigneecode = ""
                        companytaxno = ""
                        companybranch = ""
                        companyname = ""
                        companyaddress = ""
                        companyaddress1 = ""
                        district = ""
                        subprovince = ""
                        province = ""
                        postcode = ""
                        country = ""

                        Dim shipperCode, shippercompanytaxno, shippercompanybranch, shippercompanyname, shippercompanyaddress, shippercompanyaddress1, shipperdistrict, shippersubprovince, shipperprovince, shipperpostcode, shippercountry As String
                        shipperCode = ""
                        shippercompanytaxno = ""
                        shippercompanybranch = ""
                        shippercompanyname = ""
                        shippercompanyaddress = ""
                        shippercompanyaddress1 = ""
                        shipperdistrict = ""
                        shippersubprovince = ""
                        shipperprovince = ""
                        shipperpostcode = ""
                        shippercountry = ""

                        Dim packageamount, consigneepackageunit, consigneegrossweight, consigneegrossweightunit, pol, polno, shedno, shippingmarks As String
                        packageamount = ""
                        consigneepackageunit = ""
                        consigneegrossweight = ""
                        consigneegrossweightunit = ""
                        pol = ""
                        polno = ""
                        shedno = ""
                        shippingmarks = ""

                        podCode = lsTranship.Items(a).SubItems(3).Text
                        polCode = lsTranship.Items(a).SubItems(4).Text
                        packageamount = lsTranship.Items(a).SubItems(16).Text
                        consigneepackageunit = lsTranship.Items(a).SubItems(17).Text

                        consigneegrossweight = lsTranship.Items(a).SubItems(14).Text
                        consigneegrossweightunit = lsTranship.Items(a).SubItems(15).Text
                        shedno = lsTranship.Items(a).SubItems(5).Text
                        shippingmarks = lsTranship.Items(a).SubItems(19).Text
                        broker = lsTranship.Items(a).SubItems(20).Text

                        ' The consignee is looked up by the code in column 6. If there is no
                        ' match, the consignee fields stay blank. If there are several matches,
                        ' the last row returned wins. The tax number and branch are read but not
                        ' inserted.
                        sak = " Select * from customer where cust_code = '" & lsTranship.Items(a).SubItems(6).Text & "'"
                        st = Conn.SelectDataset(sak, "customer", SqlConn)
                        dt1 = st.Tables("customer")
                        For Each row9 In dt1.Rows

                            consigneecode = row9("cust_code").ToString
                            companytaxno = row9("company_tax_no").ToString
                            companybranch = row9("company_branch").ToString
                            companyname = row9("cust_name").ToString
                            companyaddress = ""
                            companyaddress1 = row9("cust_address").ToString
                            district = row9("district").ToString
                            subprovince = row9("sub_province").ToString
                            province = row9("province").ToString
                            postcode = row9("post_code").ToString
                            country = row9("cust_country").ToString
                        Next row9

                        ' The shipper is resolved the same way from the code in column 10, with
                        ' the same no-match and multiple-match behaviour.
                        sak = " Select * from customer where cust_code = '" & lsTranship.Items(a).SubItems(10).Text & "'"
                        st = Conn.SelectDataset(sak, "customer", SqlConn)
                        dt1 = st.Tables("customer")
                        For Each row10 In dt1.Rows

                            shipperCode = row10("cust_code").ToString
                            shippercompanytaxno = row10("company_tax_no").ToString
                            shippercompanybranch = row10("company_branch").ToString
                            shippercompanyname = row10("cust_name").ToString
                            shippercompanyaddress = ""
                            shippercompanyaddress1 = row10("cust_address").ToString
                            shipperdistrict = row10("district").ToString
                            shippersubprovince = row10("sub_province").ToString
                            shipperprovince = row10("province").ToString
                            shipperpostcode = row10("post_code").ToString
                            shippercountry = row10("cust_country").ToString
                        Next row10

                        SqlConn = Conn.OpenConnection("")
                        Dim seqno As String
                        Dim sSqlseq As String
                        seqno = ""
                        ' Seq is derived by gen.getSeqNoApp from the highest existing Seq for this
                        ' reference under item 1. Its result is inserted unquoted, so it has to be
                        ' numeric text.
                        sSqlseq = "Select max(Seq) as seqno from tship_imp_edi Where ReferenceNo = '" & sReferenceNo & "' and ItemNo = '1' "
                        seqno = gen.getSeqNoApp(sSqlseq, "tship_imp_edi")

                        sSqlstIMP = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, bl_no, ModeofTransport, VesselName, POD, ArrivalDate"
                        sSqlstIMP &= ", ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, ConsineePostcode, ConsineeTel, ConsineeCountry"
                        sSqlstIMP &= ", ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry"
                        sSqlstIMP &= ", ShippingMarks, Package, PackageUnit, GrossWeight, GrossWeightUnit, POL, ShedNo, OriginCountry, ConsigmentCountry, LastEntry,bl_no_ex,Seq)values"
                        ' In this branch every row goes under ItemNo '1', and ModeofTransport is
                        ' the literal '1'. The arrival date is re-emitted as "yyyy-MM-dd
                        ' HH:mm:ss", whatever format the list showed.
                        sSqlstIMP &= "('" & sReferenceNo & "','1','" & EscapeSql(bl_noEXtran) & "','1','" & EscapeSql(vesselname) & "','" & EscapeSql(podCode) & "','" & CDate(arr_date).ToString("yyyy-MM-dd HH:mm:ss") & "'"
                        sSqlstIMP &= ",'" & EscapeSql(consigneecode) & "','" & EscapeSql(companyname) & "','" & EscapeSql(companyaddress1) & "','" & EscapeSql(district) & "','" & EscapeSql(subprovince) & "','" & EscapeSql(province) & "','" & EscapeSql(postcode) & "','','" & EscapeSql(country) & "'"
                        sSqlstIMP &= ",'" & EscapeSql(shipperCode) & "','" & EscapeSql(shippercompanyname) & "','" & EscapeSql(shippercompanyaddress1) & "','" & EscapeSql(shipperdistrict) & "','" & EscapeSql(shippersubprovince) & "','" & EscapeSql(shipperprovince) & "','" & EscapeSql(shipperpostcode) & "','','" & EscapeSql(shippercountry) & "'"
                        ' Package and GrossWeight are inserted unquoted after thousands separators
                        ' are stripped; for example, "1,250.50" becomes 1250.50. Both list cells
                        ' therefore have to hold numbers for the statement to be valid SQL.
                        ' OriginCountry and ConsigmentCountry both take the first two characters
                        ' of the POL code, so "THBKK" gives "TH". bl_no_ex is the literal 'dummy'.
                        sSqlstIMP &= ",'" & EscapeSql(shippingmarks) & "'," & Replace(packageamount, ",", "") & ",'" & EscapeSql(consigneepackageunit) & "'," & Replace(consigneegrossweight, ",", "") & ",'" & EscapeSql(consigneegrossweightunit) & "','" & EscapeSql(polCode) & "','" & EscapeSql(shedno) & "','" & EscapeSql(Mid(polCode, 1, 2)) & "','" & EscapeSql(Mid(polCode, 1, 2)) & "','N','dummy'," & seqno & ")"
                        ' lbF is overwritten on every row. A failed insert for one row does not
                        ' stop the remaining checked rows from being processed.
                        lbF = Conn.Update_Insert_Delete_Data(sSqlstIMP, SqlConn)

                    End If

                Next

                Conn.CloseConnection(SqlConn)
            Else

                ' This branch is for adding to an existing declaration: no header is created.
                ' Every row written here goes under sReferenceNo and the new item number computed
                ' below.
                Dim mod_tranship As String = ""
                Dim seller_taxno As String = ""
                Dim refno As String = ""
                Dim mode As String = ""
                Dim vesselname As String = ""
                Dim seller_branch As String = ""
                Dim r As String = ""
                Dim arr_date As String = ""
                Dim reference_no As String = ""
                ' The manifest's reference, as the new-declaration branch reads it (dr is never filled here).
                reference_no = lsSelect.Items(0).SubItems(1).Text

                '---------------------get profile----------------------

                Dim ds As New DataSet
                Dim dt As New DataTable

                mod_tranship = "28"

                vesselname = lsSelect.Items(0).SubItems(3).Text
                mode = lsSelect.Items(0).SubItems(2).Text
                arr_date = lsSelect.Items(0).SubItems(5).Text

                refno = "1"

                '-- Item Header ---
                Dim sSqlst2 As String = ""
                Dim sqlpdg As String
                ' ItemNo is cast to int before taking the maximum. Compared as text, "9" would
                ' beat "10", so the next item would be numbered 10 again instead of 11.
                sqlpdg = "Select max(CAST(ItemNo as int)) as maxs From tship_bl_edi Where ReferenceNo = '" & sReferenceNo & "' "
                Dim dspdg As New DataSet
                Dim dtpdg As New DataTable
                Dim max As Integer = 0
                dspdg = Conn.SelectDataset(sqlpdg, "max", SqlConn)
                dtpdg = dspdg.Tables("max")
                ' MAX returns a single row even when the reference has no items, but its value is
                ' then NULL. DBNull.ToString gives "", CInt("") throws, and the Catch sets the
                ' item number to 1. With existing items 1 and 2, max becomes 3.
                If dtpdg.Rows.Count > 0 Then
                    For Each rowmax In dtpdg.Rows
                        Try
                            max = CInt(rowmax("maxs").ToString) + 1
                        Catch ex As Exception
                            max = 1
                        End Try
                    Next rowmax
                Else
                    max = 1
                End If

                Dim goodDesc As String
                ' Unlike the new-declaration path, the description always comes from column 18 of
                ' the first checked tranship row, whichever group box is enabled.
                goodDesc = lsTranship.CheckedItems(0).SubItems(18).Text
                sSqlst2 = "Insert INTO tship_bl_edi(ReferenceNo,ItemNo,TariffCode,TariffSequence,StatisticalCode,GoodsDescEN,GoodsDescTH "
                sSqlst2 &= ",LastEntry,label_status,last_user,last_update,active_status)values"
                ' The new item uses the same placeholder tariff values as item 1 in the other
                ' branch. Only the item number and the description differ.
                sSqlst2 &= "('" & sReferenceNo & "','" & max.ToString & "','0','00000','0','" & EscapeSql(goodDesc) & "',''"
                sSqlst2 &= ",'N','N','" & sLoginUser & "',getdate(),'1')"
                ' The max query above closed the connection again, so it is opened for the insert as in the new-declaration branch.
                SqlConn = Conn.OpenConnection("")
                lbF = Conn.Update_Insert_Delete_Data(sSqlst2, SqlConn)
                Conn.CloseConnection(SqlConn)

                '---------------TRANSHIP------------------
                For a = 0 To lsTranship.Items.Count - 1
                    ' No sReferenceNo test is needed here, because this branch is reached only
                    ' when it is already non-blank.
                    If lsTranship.Items(a).Checked = True Then
                        Dim sSqlstIMP As String
                        Dim sSqlstIMPt As String
                        Dim upf As String
                        Dim seq1 As String
                        Dim bl_noEXtran As String
                        sSqlstIMP = ""
                        sSqlstIMPt = ""
                        upf = ""
                        seq1 = ""
                        bl_noEXtran = ""

                        bl_noEXtran = lsTranship.Items(a).SubItems(1).Text
                        Dim ds1 As New DataSet
                        Dim dt1 As New DataTable

                        Dim consigneecode, companytaxno, companybranch, companyname, companyaddress, companyaddress1, district, subprovince, province, postcode, country As String
                        consigneecode = ""
                        companytaxno = ""
                        companybranch = ""
                        companyname = ""
                        companyaddress = ""
                        companyaddress1 = ""
                        district = ""
                        subprovince = ""
                        province = ""
                        postcode = ""
                        country = ""

                        Dim shipperCode, shippercompanytaxno, shippercompanybranch, shippercompanyname, shippercompanyaddress, shippercompanyaddress1, shipperdistrict, shippersubprovince, shipperprovince, shipperpostcode, shippercountry As String
                        shipperCode = ""
                        shippercompanytaxno = ""
                        shippercompanybranch = ""
                        shippercompanyname = ""
                        shippercompanyaddress = ""
                        shippercompanyaddress1 = ""
                        shipperdistrict = ""
                        shippersubprovince = ""
                        shipperprovince = ""
                        shipperpostcode = ""
                        shippercountry = ""

                        Dim packageamount, consigneepackageunit, consigneegrossweight, consigneegrossweightunit, pol, polno, shedno, podCode, polCode, shippingmarks As String
                        packageamount = ""
                        consigneepackageunit = ""
                        consigneegrossweight = ""
                        consigneegrossweightunit = ""
                        pol = ""
                        polno = ""
                        shedno = ""
                        podCode = ""
                        polCode = ""
                        shippingmarks = ""

                        podCode = lsTranship.Items(a).SubItems(3).Text
                        polCode = lsTranship.Items(a).SubItems(4).Text
                        packageamount = lsTranship.Items(a).SubItems(16).Text
                        consigneepackageunit = lsTranship.Items(a).SubItems(17).Text
                        consigneegrossweight = lsTranship.Items(a).SubItems(14).Text
                        consigneegrossweightunit = lsTranship.Items(a).SubItems(15).Text
                        shedno = lsTranship.Items(a).SubItems(5).Text
                        shippingmarks = lsTranship.Items(a).SubItems(19).Text

                        ' Column 20 is read into refno on each row, but refno is not used in the
                        ' insert.
                        refno = lsTranship.Items(a).SubItems(20).Text

                        ' The consignee and shipper lookups reuse the dt variable and follow the
                        ' same rules as the other branch: blank on no match, last row on several.
                        r = " Select * from customer where cust_code = '" & lsTranship.Items(a).SubItems(6).Text & "'"
                        ds1 = Conn.SelectDataset(r, "customer", SqlConn)
                        dt = ds1.Tables("customer")
                        For Each row9 In dt.Rows

                            consigneecode = row9("cust_code").ToString
                            companytaxno = row9("company_tax_no").ToString
                            companybranch = row9("company_branch").ToString
                            companyname = row9("cust_name").ToString
                            companyaddress = ""
                            companyaddress1 = row9("cust_address").ToString
                            district = row9("district").ToString
                            subprovince = row9("sub_province").ToString
                            province = row9("province").ToString
                            postcode = row9("post_code").ToString
                            country = row9("cust_country").ToString
                        Next row9

                        r = " Select * from customer where cust_code = '" & lsTranship.Items(a).SubItems(10).Text & "'"
                        ds1 = Conn.SelectDataset(r, "customer", SqlConn)
                        dt = ds1.Tables("customer")
                        For Each row10 In dt.Rows

                            shipperCode = row10("cust_code").ToString
                            shippercompanytaxno = row10("company_tax_no").ToString
                            shippercompanybranch = row10("company_branch").ToString
                            shippercompanyname = row10("cust_name").ToString
                            shippercompanyaddress = ""
                            shippercompanyaddress1 = row10("cust_address").ToString
                            shipperdistrict = row10("district").ToString
                            shippersubprovince = row10("sub_province").ToString
                            shipperprovince = row10("province").ToString
                            shipperpostcode = row10("post_code").ToString
                            shippercountry = row10("cust_country").ToString

                        Next row10

                        SqlConn = Conn.OpenConnection("")
                        Dim seqno As String
                        Dim sSqlseq As String
                        seqno = ""
                        ' The Seq lookup is scoped to the new item number rather than item 1, so
                        ' sequence numbers start afresh for each appended item.
                        sSqlseq = "Select max(Seq) as seqno from tship_imp_edi Where ReferenceNo = '" & sReferenceNo & "' and ItemNo = '" & max.ToString & "' "
                        seqno = gen.getSeqNoApp(sSqlseq, "tship_imp_edi")

                        sSqlstIMP = "Insert INTO tship_imp_edi(ReferenceNo, ItemNo, bl_no, ModeofTransport, VesselName, POD, ArrivalDate"
                        sSqlstIMP &= ", ConsigneeCode, ConsineeName, ConsineeAddress, ConsineeDistrict, ConsineeSubprovince, ConsineeProvince, ConsineePostcode, ConsineeTel, ConsineeCountry"
                        sSqlstIMP &= ", ShipperCode, ShipperName, ShipperAddress, ShipperDistrict, ShipperSubprovince, ShipperProvince, ShipperPostcode, ShipperTel, ShipperCountry"
                        ' This column list omits OriginCountry and ConsigmentCountry, which the
                        ' new-declaration insert fills from the POL code. Rows appended here leave
                        ' those columns to whatever the table supplies.
                        sSqlstIMP &= ", ShippingMarks, Package, PackageUnit, GrossWeight, GrossWeightUnit, POL, ShedNo, LastEntry,bl_no_ex,Seq)values"
                        sSqlstIMP &= "('" & sReferenceNo & "','" & max.ToString & "','" & EscapeSql(bl_noEXtran) & "','1','" & EscapeSql(vesselname) & "','" & EscapeSql(podCode) & "','" & CDate(arr_date).ToString("yyyy-MM-dd HH:mm:ss") & "'"
                        sSqlstIMP &= ",'" & EscapeSql(consigneecode) & "','" & EscapeSql(companyname) & "','" & EscapeSql(companyaddress1) & "','" & EscapeSql(district) & "','" & EscapeSql(subprovince) & "','" & EscapeSql(province) & "','" & EscapeSql(postcode) & "','','" & EscapeSql(country) & "'"
                        sSqlstIMP &= ",'" & EscapeSql(shipperCode) & "','" & EscapeSql(shippercompanyname) & "','" & EscapeSql(shippercompanyaddress1) & "','" & EscapeSql(shipperdistrict) & "','" & EscapeSql(shippersubprovince) & "','" & EscapeSql(shipperprovince) & "','" & EscapeSql(shipperpostcode) & "','','" & EscapeSql(shippercountry) & "'"
                        ' The same numeric rules apply as in the other branch: package count and
                        ' gross weight must be numbers once thousands commas are removed.
                        sSqlstIMP &= ",'" & EscapeSql(shippingmarks) & "'," & Replace(packageamount, ",", "") & ",'" & EscapeSql(consigneepackageunit) & "'," & Replace(consigneegrossweight, ",", "") & ",'" & EscapeSql(consigneegrossweightunit) & "','" & EscapeSql(polCode) & "','" & EscapeSql(shedno) & "','N','dummy'," & seqno & ")"
                        lbF = Conn.Update_Insert_Delete_Data(sSqlstIMP, SqlConn)

                    End If

                Next

                Conn.CloseConnection(SqlConn)
            End If
            ' sCaseSelect is cleared and the form closes after either branch, whether or not the
            ' inserts reported success.
            sCaseSelect = ""
            Me.Close()
        End If

    End Sub

End Class
