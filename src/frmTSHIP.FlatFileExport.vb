' Builds a fixed-width transhipment text file for the reference number on the form and writes it
' record by record through Wlog, to the path stored in profile_applicant. The single click handler
' reads that path, deletes any old file, and checks four required form fields. It then writes a
' header record built from tship_edi and form values. For each row in lsDetail it writes an item
' record from tship_bl_edi, then that item's permit records from tship_permit_edi, then one record
' per tship_imp_edi row joined with its matching tship_exp_edi data. A check that fails once
' writing has begun, or any exception, deletes the partly written file and stops the export.
#Region "Imports"
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Math
#End Region

Partial Public Class frmTSHIP
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole export in one pass. Every database read goes through Conn with the shared
    ''' SqlConn. Every write goes through Wlog, using WriteLog when the file is absent and AppendLog
    ''' otherwise. Records are written as soon as they are built, so a later check that fails must
    ''' remove whatever is already on disk.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        ' The reference number keys every query below, so nothing is read or written without it.
        If txRefno.Text = "" Then
            MsgBox("กรุณาบันทึก Reference ก่อนทำการ Export")
            Exit Sub
        End If

        Dim sSql As String = ""
        Dim filename As String = ""
        Dim FileXML As String = ""
        Dim sData As String = ""
        Dim sHData As String = ""
        Dim sItem As String = ""
        Dim dsHeader As DataSet
        Dim dtHeader As DataTable
        dsHeader = New DataSet
        dtHeader = New DataTable
        Dim skip As String = ""
        Dim Cfield As String = ""
        Try
            ' Only the last row's tship_xml_file survives the loop. If profile_applicant has
            ' several rows, the last one returned decides the output path; if it has none, FileXML
            ' stays an empty string.
            sSql = " Select * from profile_applicant "
            SqlConn = Conn.OpenConnection("")
            dsHeader = Conn.SelectDataset(sSql, "Type", SqlConn)
            dtHeader = dsHeader.Tables("Type")
            For Each drProfile In dtHeader.Rows
                FileXML = drProfile("tship_xml_file").ToString
            Next
            Conn.CloseConnection(SqlConn)

            ' The folder is found by removing the literal name TSHIP95.TXT from the configured
            ' path. For example, C:\out\TSHIP95.TXT gives C:\out\, which is created if it does not
            ' exist.
            filename = FileXML.Replace("TSHIP95.TXT", "")
            If Not Directory.Exists(filename) Then
                MkDir(filename)
            End If

            ' The earlier export is removed before the form checks below, so a run that stops at
            ' those checks leaves no file behind.
            If File.Exists(FileXML) Then
                Kill(FileXML)
            End If
            ' These four checks run before any record is written, so they can simply return; the
            ' old file is already gone.
            If Trim(cbTranshipType.Text) = "" Then
                MsgBox(" Transhipment Type ไม่บันทึกค่า กรุณาแก้ไข")
                Return
            End If

            If Trim(cbIndicator.Text) = "" Then
                MsgBox(" Processing Indicator. ไม่บันทึกค่า กรุณาแก้ไข")
                Return
            End If
            ' The applicant tax number on the form is only checked for presence. The header takes
            ' the applicant tax number from tship_edi instead.
            If Trim(cbApplicantTaxno.Text) = "" Then
                MsgBox(" Applicant Tax No. ไม่บันทึกค่า กรุณาแก้ไข")
                Return
            End If
            ' The user ID also fills the last 35 characters of the header record.
            If Trim(txUserId.Text) = "" Then
                MsgBox(" XML User ID ไม่บันทึกค่า กรุณาแก้ไข")
                Return
            End If
            Dim sAppTaxno, sAppBranch, sAppNameEng, sAppNameThai, sAppAddress As String
            Dim sAppDist, sAppSubprov, sAppProvince, sAppPostcode, sAppCountry As String
            sAppTaxno = ""
            sAppBranch = ""
            sAppNameEng = ""
            sAppNameThai = ""
            sAppAddress = ""
            sAppDist = ""

            sAppSubprov = ""
            sAppProvince = ""
            sAppPostcode = ""
            sAppCountry = ""
            ' Single quotes in the reference are doubled so the value stays inside the SQL string
            ' literal, and every query in this handler does the same. Only the applicant fields
            ' come from tship_edi. As with the profile query, the last row returned wins, and with
            ' no match they stay empty strings before formatting.
            sSql = "Select * from tship_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "'"
            SqlConn = Conn.OpenConnection("")
            dsHeader = Conn.SelectDataset(sSql, "profile_applicant", SqlConn)
            dtHeader = dsHeader.Tables("profile_applicant")
            For Each drHeader In dtHeader.Rows
                sAppTaxno = drHeader("ApplicantTaxno").ToString
                sAppBranch = drHeader("ApplicantBranch").ToString
                sAppNameEng = drHeader("ApplicantNameEN").ToString
                sAppNameThai = drHeader("ApplicantNameTH").ToString
                sAppAddress = drHeader("ApplicantAddress").ToString
                sAppDist = drHeader("ApplicantDistrict").ToString
                sAppSubprov = drHeader("ApplicantSubprovince").ToString
                sAppProvince = drHeader("ApplicantProvince").ToString
                sAppPostcode = drHeader("ApplicantPostcode").ToString
                sAppCountry = drHeader("ApplicantCountry").ToString
            Next
            Conn.CloseConnection(SqlConn)
            ' The header is a chain of fields in a fixed order, each passed to gen.FullSpace with
            ' its width. The widths passed across these statements add up to 559 characters.
            ' Reordering or resizing any piece shifts every field after it.
            sData = gen.FullSpace(txRefno.Text, 13) &
                    gen.FullSpace(cbIndicator.Text, 2) &
                    gen.FullSpace(Trim(cbTranshipType.Text), 4) &
                    gen.FullSpace(Trim(sAppTaxno), 17)
            sData = sData & gen.FullSpace(Trim(sAppBranch), 6) &
                    gen.FullSpace(Trim(sAppNameEng), 70) &
                    gen.FullSpace(Trim(sAppNameThai), 120) &
                    gen.FullSpace(Trim(sAppAddress), 70)
            sData = sData & gen.FullSpace(Trim(sAppDist), 35) &
                    gen.FullSpace(Trim(sAppSubprov), 35) &
                    gen.FullSpace(Trim(sAppProvince), 35) &
                    gen.FullSpace(Trim(sAppPostcode), 9) &
                    gen.FullSpace(Trim(sAppCountry), 2)
            ' Broker, guarantee and bank values come straight from the form controls rather than
            ' from the database.
            sData = sData & gen.FullSpace(Trim(cbBrokerTaxno.Text), 17) &
                    gen.FullSpace(Trim(txBrokerBranch.Text), 6) &
                    gen.FullSpace(Trim(txGMethod.Text), 1) &
                    gen.FullSpace(Trim(txGType.Text), 1) & gen.FullSpace(Trim(txBankCode.Text), 3)
            ' The deposit goes through gen.FormatNumber with "2", then every dot is removed and
            ' the result goes to gen.FullSpaceFront for 16 characters. If FormatNumber returns
            ' 1500.00, the field carries 150000, with the decimal point implied.
            sData = sData & gen.FullSpace(Trim(txGBankBranch.Text), 6) &
                    gen.FullSpace(Trim(txAccount.Text), 35) &
                    gen.FullSpaceFront(Replace(gen.FormatNumber(Trim(txDeposit.Text), "2"), ".", ""), 16) &
                    gen.FullSpace(Trim(txtaxincentive.Text), 17) & gen.FullSpace(Trim(cbBonded.Text), 4) &
                    gen.FullSpace(Trim(txUserId.Text), 35)

            ' The file was deleted above, so this first write normally goes through WriteLog and
            ' every later record through AppendLog.
            If File.Exists(FileXML) Then
                Wlog.AppendLog(FileXML, sData)
            Else
                Wlog.WriteLog(FileXML, sData)
            End If
            ' itemRows is the number of list rows, while itemindex counts the item records
            ' actually written across all list rows. The record whose running count equals
            ' itemRows is flagged Y. With three list rows each matching one tship_bl_edi row, the
            ' third record gets Y. If the first item matches two rows, the count reaches 3 on the
            ' second item and the third item's record is numbered 4.
            Dim itemRows As Integer
            itemRows = lsDetail.Items.Count
            Dim itemindex As Integer
            itemindex = 0

            For i = 0 To lsDetail.Items.Count - 1

                Dim sItems As String
                Dim sHS9DigCode, sHS1Seq, sHS3Digit As String
                Dim sGoodsDescEng, sGoodsDescThai, sMarkNumber As String
                Dim sValue, sCurr, sLastItem, sRemark As String
                Dim sDescTH, sDescEN As String
                sDescTH = ""
                sDescEN = ""
                sLastItem = "N"
                sItems = ""
                sHS9DigCode = ""
                sHS1Seq = ""
                sHS3Digit = ""
                sGoodsDescEng = ""
                sGoodsDescThai = ""
                sMarkNumber = ""
                sValue = ""
                sCurr = ""
                sGoodsDescEng = ""
                sGoodsDescThai = ""

                sRemark = ""

                ' The item number comes from the list row's second column (SubItems(1)). Every
                ' query for this item pairs it with the reference number.
                sItems = lsDetail.Items(i).SubItems(1).Text
                SqlConn = Conn.OpenConnection("")
                ' The whole result is loaded into the dataset before the connection is closed, so
                ' the loop below works on rows held in memory.
                sSql = "Select * from tship_bl_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(sItems, "'", "''") & "'"
                ds = Conn.SelectDataset(sSql, "SelItem", SqlConn)
                dt = ds.Tables("SelItem")
                Conn.CloseConnection(SqlConn)
                ' Each matching row produces its own item record, followed by its own permit and
                ' B/L sections, because the nested queries run inside this loop.
                For Each dr In dt.Rows
                    ' Line breaks are stripped from free-text columns throughout this handler,
                    ' CRLF first and then any lone CR or LF, because a break inside a value would
                    ' split its fixed-width record.
                    sDescEN = Replace(dr("GoodsDescEN").ToString, "" & vbCrLf, "")
                    sDescEN = Replace(sDescEN, "" & vbCr, "")

                    sDescEN = Replace(sDescEN, "" & vbLf, "")
                    sDescTH = Replace(dr("GoodsDescTH").ToString, "" & vbCrLf, "")
                    sDescTH = Replace(sDescTH, "" & vbCr, "")

                    sDescTH = Replace(sDescTH, "" & vbLf, "")
                    ' sItems is overwritten with its 4-character formatted form. The permit,
                    ' import and export queries match ItemNo against this formatted value, not the
                    ' raw list text, and the messages show it too. On a second matching row it is
                    ' formatted again, starting from the already formatted value.
                    sItems = gen.FullSpace(sItems, 4)

                    sHS9DigCode = gen.FullSpace(Trim(dr("TariffCode").ToString), 12)
                    sHS1Seq = gen.FullSpace(Trim(dr("TariffSequence").ToString), 5)
                    sHS3Digit = gen.FullSpace(Trim(dr("StatisticalCode").ToString), 3)

                    ' Each description gets 512 characters, the widest fields in the item record.
                    sGoodsDescEng = gen.FullSpace(Trim(sDescEN), 512)
                    sGoodsDescThai = gen.FullSpace(Trim(sDescTH), 512)
                    ' The invoice value is used as stored, with dots removed and no rounding,
                    ' unlike the deposit and weights, which pass through gen.FormatNumber first. A
                    ' stored 250.5 therefore becomes 2505, while 250.50 becomes 25050.
                    sValue = gen.FullSpaceFront(Trim(dr("InvoiceValueForeign").ToString).Replace(".", ""), 16)
                    sCurr = gen.FullSpace(Trim(dr("InvoiceCurrencyCode").ToString), 3)

                    sRemark = Replace(dr("Remark").ToString, "" & vbCrLf, "")
                    sRemark = Replace(sRemark, "" & vbCr, "")
                    sRemark = Replace(sRemark, "" & vbLf, "")
                    ' The remark column fills the 256-character mark-number field of the item
                    ' record.
                    sMarkNumber = gen.FullSpace(Trim(sRemark), 256)
                    ' itemindex advances only for rows actually returned, and it is also the count
                    ' reported in the completion message.
                    itemindex = itemindex + 1
                    If itemRows = itemindex Then
                        sLastItem = "Y"
                    Else
                        sLastItem = "N"
                    End If

                    If Trim(skip) = "" Then

                        ' By the widths passed, the item record is 4+12+5+3+512+512+16+3+256+1 =
                        ' 1324 characters, ending with the Y/N last-item flag. It is written
                        ' before this item's permit and B/L records, so the file reads: item, then
                        ' its permits, then its B/L lines.
                        sItem = sItems &
                                sHS9DigCode &
                                sHS1Seq &
                                sHS3Digit &
                                sGoodsDescEng &
                                sGoodsDescThai &
                                sValue &
                                sCurr &
                                sMarkNumber &
                                sLastItem
                        If File.Exists(FileXML) Then
                            Wlog.AppendLog(FileXML, sItem)
                        Else
                            Wlog.WriteLog(FileXML, sItem)
                        End If
                        Dim dspermit As DataSet
                        Dim dtpermit As DataTable
                        dspermit = New DataSet
                        dtpermit = New DataTable
                        ' Permits are matched on the reference and the formatted item number.
                        sSql = "Select * from tship_permit_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(sItems, "'", "''") & "'"
                        dspermit = Conn.SelectDataset(sSql, "Selpermit", SqlConn)
                        dtpermit = dspermit.Tables("Selpermit")

                        Dim sPermitNo, sPermitIssueDate, sPermitIssueAuth, sLastRecord As String
                        sPermitNo = ""
                        sPermitIssueDate = ""
                        sPermitIssueAuth = ""
                        sLastRecord = ""
                        Dim itemrecord, permitrecord As Integer
                        permitrecord = 0
                        itemrecord = 0

                        ' itemrecord holds the permit count for this item and permitrecord the
                        ' running position; the row where they meet gets Y. Two permits give N
                        ' then Y. With no permits, nothing is written for this section.
                        itemrecord = dtpermit.Rows.Count
                        For Each dtr In dtpermit.Rows
                            sPermitNo = gen.FullSpace(Trim(dtr("PermitNo").ToString), 35)
                            ' The issue date is parsed by CDate from its text form, using the
                            ' current culture, then written as eight digits in yyyyMMdd order
                            ' under the invariant culture. A null or unparsable date makes CDate
                            ' throw, which lands in the Catch block rather than in the checks
                            ' below.
                            sPermitIssueDate = gen.FullSpace(CDate(dtr("IssueDate").ToString).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8)
                            sPermitIssueAuth = gen.FullSpace(Trim(dtr("PermitIssueAuthority").ToString), 17)

                            ' A failure here happens after the header, the item record and
                            ' possibly earlier permits are already on disk, so Kill deletes the
                            ' file before leaving. Exit Sub also bypasses the completion messages.
                            If Trim(sPermitNo) = "" Then
                                MsgBox("กรุณาใส่ค่า Permit No. ก่อน Export")
                                Kill(FileXML)
                                Exit Sub
                            End If
                            If sPermitIssueDate = "" Then
                                MsgBox("Permit No. : " & sPermitNo & " ไม่มี Issue Date ")
                                Kill(FileXML)
                                Exit Sub
                            End If
                            If Trim(sPermitIssueAuth) = "" Then
                                MsgBox("Permit No. : " & sPermitNo & " ไม่มี Issue Authority ")
                                Kill(FileXML)
                                Exit Sub
                            End If
                            permitrecord = permitrecord + 1
                            If itemrecord = permitrecord Then
                                sLastRecord = "Y"
                            Else
                                sLastRecord = "N"
                            End If
                            ' By the widths passed, each permit record is 35+8+17+1 = 61
                            ' characters.
                            sHData = sPermitNo &
                                     sPermitIssueDate &
                                     sPermitIssueAuth &
                                     sLastRecord
                            If File.Exists(FileXML) Then
                                Wlog.AppendLog(FileXML, sHData)
                            Else
                                Wlog.WriteLog(FileXML, sHData)
                            End If
                        Next

                        ' These local ds and dt hold the import rows for this item. They are
                        ' separate from the ds and dt used for the item query above.
                        Dim ds As DataSet
                        Dim dt As DataTable
                        ds = New DataSet
                        dt = New DataTable
                        ' Import-side B/L rows for the item. Each one becomes one record, paired
                        ' with export data looked up by its B/L number.
                        sSql = "Select * from tship_imp_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(sItems, "'", "''") & "'"
                        ds = Conn.SelectDataset(sSql, "SelBL", SqlConn)
                        dt = ds.Tables("SelBL")

                        ' These are set to empty once per item. Each one is reassigned for every
                        ' B/L row below before the record is built, because the export loop runs
                        ' at least once or the export stops.
                        Dim sModeOfTrans, sVesselName, sPOD, sArrivalDate, sMBL_NO, sBL_NO, sConsineeName, sConsineeAddress As String
                        Dim sConsineeDistrict, sConsineeSubprovince, sConsineeProvince, sConsineePostcode, sConsineeTel, sConsineeCountry As String
                        Dim sShippingMarks, sPackage, sPackageUnit, sGWeightThb, sGWeightDec, sGWTU As String
                        Dim sZWeightThb, sZWeightDec, sZWTU, sNWeightThb, sNWeightDec, sNWTU As String
                        Dim sOriginCountry, sConsigmentCountry, sPOL, sShedNo As String
                        Dim sModeOfTransEx, sVesselNameEx, sVoyageEx, sPOLEx, sDepartureDateEx, sMBL_NO_EX, sBL_NO_EX As String
                        Dim sShipperNameEx, sShipperAddressEx, sShipperDistrictEx, sShipperSubprovinceEx, sShipperProvinceEx As String
                        Dim sShipperPostcodeEx, sShipperTelEx, sShipperCountryEx As String
                        Dim sPackageEx, sPackageUnitEx, sGWeightThbEx, sGWeightDecEx, sGWTUEx As String
                        Dim sZWeightThbEx, sZWeightDecEx, sZWTUEx, sNWeightThbEx, sNWeightDecEx, sNWTUEx As String
                        Dim sPurchaseCountryEx, sDestinationCountryEx, sShedNoEx As String
                        Dim sHBlNo As String
                        sHBlNo = ""
                        sModeOfTrans = ""
                        sVesselName = ""
                        sPOD = ""
                        sArrivalDate = ""
                        sMBL_NO = ""
                        sBL_NO = ""
                        sConsineeName = ""
                        sConsineeAddress = ""

                        sConsineeDistrict = ""
                        sConsineeSubprovince = ""
                        sConsineeProvince = ""
                        sConsineePostcode = ""
                        sConsineeTel = ""
                        sConsineeCountry = ""
                        sShippingMarks = ""
                        sPackage = ""
                        sPackageUnit = ""
                        sGWeightThb = ""
                        sGWeightDec = ""
                        sGWTU = ""
                        sZWeightThb = ""
                        sZWeightDec = ""
                        sZWTU = ""
                        sNWeightThb = ""
                        sNWeightDec = ""
                        sNWTU = ""
                        sOriginCountry = ""
                        sConsigmentCountry = ""
                        sPOL = ""
                        sShedNo = ""
                        sModeOfTransEx = ""
                        sVesselNameEx = ""
                        sVoyageEx = ""
                        sPOLEx = ""
                        sDepartureDateEx = ""
                        sMBL_NO_EX = ""
                        sBL_NO_EX = ""
                        sShipperNameEx = ""
                        sShipperAddressEx = ""

                        sShipperDistrictEx = ""
                        sShipperSubprovinceEx = ""
                        sShipperProvinceEx = ""
                        sShipperPostcodeEx = ""
                        sShipperTelEx = ""
                        sShipperCountryEx = ""
                        sPackageEx = ""
                        sPackageUnitEx = ""
                        sGWeightThbEx = ""
                        sGWeightDecEx = ""
                        sGWTUEx = ""
                        sZWeightThbEx = ""
                        sZWeightDecEx = ""
                        sZWTUEx = ""
                        sNWeightThbEx = ""
                        sNWeightDecEx = ""
                        sNWTUEx = ""
                        sPurchaseCountryEx = ""
                        sDestinationCountryEx = ""
                        sShedNoEx = ""
                        ' Same last-record scheme as the permits, reusing sLastRecord: the import
                        ' row whose position equals the row count gets Y.
                        Dim itemrecordBL, BLrecord As Integer
                        BLrecord = 0
                        itemrecordBL = 0
                        itemrecordBL = dt.Rows.Count
                        For Each dtr In dt.Rows

                            Dim NLeng As Integer
                            NLeng = 0
                            sModeOfTrans = gen.FullSpace(Trim(dtr("ModeofTransport").ToString), 1)
                            sVesselName = gen.FullSpace(Trim(dtr("VesselName").ToString), 35)
                            sPOD = gen.FullSpace(Trim(dtr("POD").ToString), 5)
                            ' Parsed and reformatted like the permit issue date. A missing or
                            ' unparsable arrival date throws and is handled by the Catch block.
                            sArrivalDate = gen.FullSpace(CDate(dtr("ArrivalDate").ToString).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8)
                            sMBL_NO = gen.FullSpace(Trim(dtr("mbl_no").ToString), 35)
                            sBL_NO = gen.FullSpace(Trim(dtr("bl_no").ToString), 35)
                            sConsineeName = gen.FullSpace(Trim(dtr("ConsineeName").ToString), 70)
                            Dim sAddress As String
                            sAddress = ""
                            sAddress = Replace(dtr("ConsineeAddress").ToString, "" & vbCrLf, "")
                            sAddress = Replace(sAddress, "" & vbCr, "")
                            sAddress = Replace(sAddress, "" & vbLf, "")
                            sConsineeAddress = gen.FullSpace(Trim(sAddress), 70)

                            Dim sDist As String
                            sDist = ""
                            sDist = Replace(dtr("ConsineeDistrict").ToString, "" & vbCrLf, "")
                            sDist = Replace(sDist, "" & vbCr, "")
                            sDist = Replace(sDist, "" & vbLf, "")
                            sConsineeDistrict = gen.FullSpace(Trim(sDist), 35)
                            Dim sSubProv As String
                            sSubProv = ""
                            sSubProv = Replace(dtr("ConsineeSubprovince").ToString, "" & vbCrLf, "")
                            sSubProv = Replace(sSubProv, "" & vbCr, "")
                            sSubProv = Replace(sSubProv, "" & vbLf, "")
                            sConsineeSubprovince = gen.FullSpace(Trim(sSubProv), 35)
                            Dim sProv As String
                            sProv = ""
                            sProv = Replace(dtr("ConsineeProvince").ToString, "" & vbCrLf, "")
                            sProv = Replace(sProv, "" & vbCr, "")
                            sProv = Replace(sProv, "" & vbLf, "")
                            sConsineeProvince = gen.FullSpace(Trim(sProv), 35)
                            sConsineePostcode = gen.FullSpace(Trim(dtr("ConsineePostcode").ToString), 9)
                            sConsineeTel = gen.FullSpace(Trim(dtr("ConsineeTel").ToString), 15)
                            sConsineeCountry = gen.FullSpace(Trim(dtr("ConsineeCountry").ToString), 2)
                            Dim sShippingMark As String
                            sShippingMark = Trim(dtr("ShippingMarks").ToString)
                            sShippingMark = Replace(sShippingMark, "" & vbCrLf, "")
                            sShippingMark = Replace(sShippingMark, "" & vbCr, "")
                            sShippingMark = Replace(sShippingMark, "" & vbLf, "")
                            ' The shipping marks are trimmed both before and after the line breaks
                            ' are removed, so only the ends of the joined text lose their spaces.
                            sShippingMarks = gen.FullSpace(Trim(sShippingMark), 512)
                            ' The package count is passed to gen.FullSpaceFront as stored, without
                            ' trimming.
                            sPackage = gen.FullSpaceFront(dtr("Package").ToString, 8)
                            sPackageUnit = gen.FullSpace(Trim(dtr("PackageUnit").ToString), 2)
                            Dim strGW() As String
                            ' The weight goes through gen.FormatNumber with "2" and is split at
                            ' the dot. The whole part goes to FullSpaceFront with 8 characters and
                            ' the fraction to gen.FullZero with 3. If FormatNumber returns 12.50,
                            ' the parts are 12 and 50. If it returns no dot, UBound is 0 and the
                            ' fraction is written as the literal 000.
                            strGW = Split(gen.FormatNumber(dtr("GrossWeight").ToString, "2"), ".")
                            NLeng = UBound(strGW)
                            If NLeng > 0 Then
                                sGWeightThb = gen.FullSpaceFront(strGW(0), 8)
                                sGWeightDec = gen.FullZero(strGW(1), 3)
                            Else
                                sGWeightThb = gen.FullSpaceFront(strGW(0), 8)
                                sGWeightDec = "000"
                            End If

                            sGWTU = gen.FullSpace(Trim(dtr("GrossWeightUnit").ToString), 3)
                            Dim strZ() As String
                            ' Quantity uses the same split but with an 11-character whole part, so
                            ' its pair takes 14 characters against 11 for each weight.
                            strZ = Split(gen.FormatNumber(dtr("Quantity").ToString, "2"), ".")
                            NLeng = UBound(strZ)
                            If NLeng > 0 Then
                                sZWeightThb = gen.FullSpaceFront(strZ(0), 11)
                                sZWeightDec = gen.FullZero(strZ(1), 3)
                            Else
                                sZWeightThb = gen.FullSpaceFront(strZ(0), 11)
                                sZWeightDec = "000"
                            End If

                            sZWTU = gen.FullSpace(Trim(dtr("QuantityUnit").ToString), 3)
                            Dim strNW() As String
                            strNW = Split(gen.FormatNumber(dtr("NetWeight").ToString, "2"), ".")
                            NLeng = UBound(strNW)
                            If NLeng > 0 Then
                                sNWeightThb = gen.FullSpaceFront(strNW(0), 8)
                                sNWeightDec = gen.FullZero(strNW(1), 3)
                            Else
                                sNWeightThb = gen.FullSpaceFront(strNW(0), 8)
                                sNWeightDec = "000"
                            End If

                            ' The remaining import fields are country codes, the port and the shed
                            ' number, all trimmed and cut to their widths.
                            sNWTU = gen.FullSpace(Trim(dtr("NetWeightUnit").ToString), 3)
                            sOriginCountry = gen.FullSpace(Trim(dtr("OriginCountry").ToString), 2)
                            sConsigmentCountry = gen.FullSpace(Trim(dtr("ConsigmentCountry").ToString), 2)
                            sPOL = gen.FullSpace(Trim(dtr("POL").ToString), 5)
                            sShedNo = gen.FullSpace(Trim(dtr("ShedNo").ToString), 4)
                            Dim dsex As DataSet
                            Dim dtex As DataTable
                            dsex = New DataSet
                            dtex = New DataTable
                            ' Export rows are matched on the reference, the formatted item number,
                            ' and bl_no_im equal to this import row's formatted 35-character B/L
                            ' number.
                            sSql = "Select * from tship_exp_edi where ReferenceNo = '" & Replace(txRefno.Text, "'", "''") & "' and ItemNo = '" & Replace(sItems, "'", "''") & "' and bl_no_im = '" & Replace(sBL_NO, "'", "''") & "'"
                            dsex = Conn.SelectDataset(sSql, "SelBLex", SqlConn)
                            dtex = dsex.Tables("SelBLex")
                            ' Every import B/L must have at least one export row. If it has none,
                            ' the message names the item and the B/L, the partly written file is
                            ' deleted, and the export stops.
                            If dtex.Rows.Count <= 0 Then
                                MsgBox("Itemno : " & sItems & "," & "BL No ขาเข้า : " & sBL_NO & " ไม่มีมีข้อมูลขาออก กรุณาบันทึก ก่อน Export")
                                Kill(FileXML)
                                Exit Sub
                            End If
                            ' The export fields are overwritten for each matching row, so when
                            ' several export rows match, only the last one returned ends up in the
                            ' record.
                            For Each drex In dtex.Rows
                                sModeOfTransEx = gen.FullSpace(Trim(drex("ModeofTransport").ToString), 1)
                                sVesselNameEx = gen.FullSpace(Trim(drex("VesselName").ToString), 35)
                                sVoyageEx = gen.FullSpace(Trim(drex("Voyage").ToString), 17)
                                sPOLEx = gen.FullSpace(Trim(drex("POL").ToString), 5)
                                ' The departure date is parsed and reformatted like the other
                                ' dates, so a bad value also ends in the Catch block.
                                sDepartureDateEx = gen.FullSpace(CDate(drex("DepartureDate").ToString).ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8)
                                sMBL_NO_EX = gen.FullSpace(Trim(drex("mbl_no").ToString), 35)
                                sBL_NO_EX = gen.FullSpace(Trim(drex("bl_no").ToString), 35)
                                Dim sShipperName, sShipperAddress, sShipperDistrict, sShipperSubProvince, sShipperProvince As String
                                sShipperName = ""
                                sShipperAddress = ""

                                sShipperDistrict = ""
                                sShipperSubProvince = ""
                                sShipperProvince = ""

                                sShipperName = Replace(drex("ShipperName").ToString, "" & vbCrLf, "")
                                sShipperName = Replace(sShipperName, "" & vbCr, "")
                                sShipperName = Replace(sShipperName, "" & vbLf, "")
                                sShipperNameEx = gen.FullSpace(Trim(sShipperName), 70)
                                sShipperAddress = Replace(drex("ShipperAddress").ToString, "" & vbCrLf, "")
                                sShipperAddress = Replace(sShipperAddress, "" & vbCr, "")
                                sShipperAddress = Replace(sShipperAddress, "" & vbLf, "")
                                sShipperAddressEx = gen.FullSpace(Trim(sShipperAddress), 70)
                                sShipperDistrict = Replace(drex("ShipperDistrict").ToString, "" & vbCrLf, "")
                                sShipperDistrict = Replace(sShipperDistrict, "" & vbCr, "")
                                sShipperDistrict = Replace(sShipperDistrict, "" & vbLf, "")
                                sShipperDistrictEx = gen.FullSpace(Trim(sShipperDistrict), 35)
                                sShipperSubProvince = Replace(drex("ShipperSubprovince").ToString, "" & vbCrLf, "")
                                sShipperSubProvince = Replace(sShipperSubProvince, "" & vbCr, "")
                                sShipperSubProvince = Replace(sShipperSubProvince, "" & vbLf, "")
                                sShipperSubprovinceEx = gen.FullSpace(Trim(sShipperSubProvince), 35)
                                sShipperProvince = Replace(drex("ShipperProvince").ToString, "" & vbCrLf, "")
                                sShipperProvince = Replace(sShipperProvince, "" & vbCr, "")
                                sShipperProvince = Replace(sShipperProvince, "" & vbLf, "")
                                sShipperProvinceEx = gen.FullSpace(Trim(sShipperProvince), 35)
                                sShipperPostcodeEx = gen.FullSpace(Trim(drex("ShipperPostcode").ToString), 9)
                                sShipperTelEx = gen.FullSpace(Trim(drex("ShipperTel").ToString), 15)
                                sShipperCountryEx = gen.FullSpace(Trim(drex("ShipperCountry").ToString), 2)
                                sPackageEx = gen.FullSpaceFront(drex("Package").ToString, 8)
                                sPackageUnitEx = gen.FullSpace(Trim(drex("PackageUnit").ToString), 2)
                                Dim strGWEx() As String
                                ' The export weights, quantity and net weight use the same split
                                ' at the dot and the same widths as the import side.
                                strGWEx = Split(gen.FormatNumber(drex("GrossWeight").ToString, "2"), ".")
                                NLeng = UBound(strGWEx)
                                If NLeng > 0 Then
                                    sGWeightThbEx = gen.FullSpaceFront(strGWEx(0), 8)
                                    sGWeightDecEx = gen.FullZero(strGWEx(1), 3)
                                Else
                                    sGWeightThbEx = gen.FullSpaceFront(strGWEx(0), 8)
                                    sGWeightDecEx = "000"
                                End If

                                sGWTUEx = gen.FullSpace(Trim(drex("GrossWeightUnit").ToString), 3)
                                Dim strZEx() As String
                                strZEx = Split(gen.FormatNumber(drex("Quantity").ToString, "2"), ".")
                                NLeng = UBound(strZEx)
                                If NLeng > 0 Then
                                    sZWeightThbEx = gen.FullSpaceFront(strZEx(0), 11)
                                    sZWeightDecEx = gen.FullZero(strZEx(1), 3)
                                Else
                                    sZWeightThbEx = gen.FullSpaceFront(strZEx(0), 11)
                                    sZWeightDecEx = "000"
                                End If

                                sZWTUEx = gen.FullSpace(Trim(drex("QuantityUnit").ToString), 3)
                                Dim strNWEx() As String
                                strNWEx = Split(gen.FormatNumber(drex("NetWeight").ToString, "2"), ".")
                                NLeng = UBound(strNWEx)

                                If NLeng > 0 Then
                                    sNWeightThbEx = gen.FullSpaceFront(strNWEx(0), 8)
                                    sNWeightDecEx = gen.FullZero(strNWEx(1), 3)
                                Else
                                    sNWeightThbEx = gen.FullSpaceFront(strNWEx(0), 8)
                                    sNWeightDecEx = "000"
                                End If

                                sNWTUEx = gen.FullSpace(Trim(drex("NetWeightUnit").ToString), 3)
                                sPurchaseCountryEx = gen.FullSpace(Trim(drex("PurchaseCountry").ToString), 2)
                                sDestinationCountryEx = gen.FullSpace(Trim(drex("DestinationCountry").ToString), 2)
                                sShedNoEx = gen.FullSpace(Trim(drex("ShedNo").ToString), 4)

                            Next


                            ' Counted after the export lookup succeeds, so the Y flag goes on the
                            ' last import row of this item.
                            BLrecord = BLrecord + 1
                            If itemrecordBL = BLrecord Then
                                sLastRecord = "Y"
                            Else
                                sLastRecord = "N"
                            End If
                            ' The B/L record joins the import fields, then the export fields, then
                            ' the last-record flag. By the widths passed, the import part is 970
                            ' characters and the export part 470, for 1441 with the flag.
                            sHBlNo = sModeOfTrans &
                                     sVesselName &
                                     sPOD &
                                     sArrivalDate &
                                     sMBL_NO &
                                     sBL_NO &
                                     sConsineeName &
                                     sConsineeAddress
                            sHBlNo = sHBlNo &
                                     sConsineeDistrict &
                                     sConsineeSubprovince &
                                     sConsineeProvince &
                                     sConsineePostcode &
                                     sConsineeTel &
                                     sConsineeCountry &
                                     sShippingMarks
                            sHBlNo = sHBlNo &
                                     sPackage &
                                     sPackageUnit &
                                     sGWeightThb &
                                     sGWeightDec &
                                     sGWTU &
                                     sZWeightThb &
                                     sZWeightDec &
                                     sZWTU &
                                     sNWeightThb &
                                     sNWeightDec &
                                     sNWTU
                            sHBlNo = sHBlNo &
                                     sOriginCountry &
                                     sConsigmentCountry &
                                     sPOL &
                                     sShedNo
                            sHBlNo = sHBlNo &
                                     sModeOfTransEx &
                                     sVesselNameEx &
                                     sVoyageEx &
                                     sPOLEx &
                                     sDepartureDateEx &
                                     sMBL_NO_EX &
                                     sBL_NO_EX &
                                     sShipperNameEx &
                                     sShipperAddressEx
                            sHBlNo = sHBlNo &
                                     sShipperDistrictEx &
                                     sShipperSubprovinceEx &
                                     sShipperProvinceEx &
                                     sShipperPostcodeEx &
                                     sShipperTelEx &
                                     sShipperCountryEx &
                                     sPackageEx &
                                     sPackageUnitEx
                            sHBlNo = sHBlNo &
                                     sGWeightThbEx &
                                     sGWeightDecEx &
                                     sGWTUEx &
                                     sZWeightThbEx &
                                     sZWeightDecEx &
                                     sZWTUEx &
                                     sNWeightThbEx &
                                     sNWeightDecEx &
                                     sNWTUEx &
                                     sPurchaseCountryEx &
                                     sDestinationCountryEx &
                                     sShedNoEx &
                                     sLastRecord
                            ' Written once per import row, after all of the item's permit records.
                            If File.Exists(FileXML) Then
                                Wlog.AppendLog(FileXML, sHBlNo)
                            Else
                                Wlog.WriteLog(FileXML, sHBlNo)
                            End If
                        Next

                    Else
                        MsgBox("Find Special Charecter in Item : " & Trim(sItems) & " ,Field : " & Cfield & " ,Special Character is : ( " & skip & " )")
                        System.IO.File.Delete(FileXML)
                        Exit For
                    End If

                Next

            Next

            ' The completion messages are skipped when sXML is True. The count shown is itemindex,
            ' the number of item records written, which can differ from the list count when an
            ' item matches no rows or several.
            If Not sXML Then
                If Trim(skip) = "" Then
                    MsgBox("Export File Complete : " & itemindex.ToString & " Item(s)")
                    MsgBox("Export File To : " & FileXML & " Already")
                End If
            End If

        Catch ex As Exception
            ' Any exception, such as a date CDate cannot parse or a column missing from a result,
            ' shows its full text and deletes the partly written file.
            MsgBox(ex.ToString)
            System.IO.File.Delete(FileXML)
        End Try
    End Sub


End Class
