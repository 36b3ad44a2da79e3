' Exports the checked bills of lading of the open manifest to a fixed-width text file, HMAN.txt,
' in the folder named by the Profile table. The click handler first writes one HOU header built
' from the ship agent lookups and the voyage fields. Then, for each hman_bl_edi row that matches a
' checked BL, it writes a run of records H02 to H10 built from that row and from the freight,
' customer and container tables. Each line goes through Wlog.WriteLog while the file is absent and
' through Wlog.AppendLog once it exists, so any old file is deleted first. A special character, a
' blank goods description or mark, or an exception stops the export and removes the file.
Imports TarCode
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.Excel
Imports eman

Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Each record is built in full as the string sDet and written in one call, so the record order
    ''' in the file is the order of the steps below. The order is HOU once, then for each BL row
    ''' H02, H03, H04, H05, H06, H07, one to three H08, one H09 per container and one to three H10.
    ''' The single variable sFindSpecialChars serves every check, and the item loop and the final
    ''' messages test it to tell a stopped export from a finished one.
    ''' </summary>
    Private Sub btExpEDI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpEDI.Click
        ' Nothing is read or written unless at least one list item is checked, so any earlier
        ' export file is left as it is.
        If lsMMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        Dim sFindSpecialChars, serror, sDet As String
        Dim st_custom_code, st_shiped_id, st_trip_no, st_callsign As String
        Dim st_blaank, st_date, st_proceesing_ind As String
        Dim iCount As Integer
        Dim sPath, sSql, snine_bl As String
        Dim s_cargo_type, s_cargo_movment, s_wt_unit, s_measurent_unit, s_pkg_unit As String
        Dim s_currency_total_freight, s_currency_basic_freight, s_currency_baf As String
        Dim s_currency_caf, s_currency_thc, s_currency_cy, s_currency_cfs As String
        Dim sIMO, sProcess, s_cont_rec_type As String
        Dim sGwtPart() As String
        Dim sMeasurePart() As String
        Dim i As Integer
        Dim S_frt_rec_type As String
        Dim iPart As Integer
        Dim sSelect_temp As String
        Dim sTotalFreight() As String
        Dim sBasicFreight() As String
        Dim sBaf() As String
        Dim sCaf() As String
        Dim sThc() As String
        Dim sCyCharge() As String
        Dim sCfsCharge() As String
        Dim s_total_freight, s_total_freight_thousand As String
        Dim s_basic_freight, s_basic_freight_thousand As String
        Dim s_baf_charge, s_baf_thousand As String
        Dim s_caf_charge, s_caf_thousand As String
        Dim s_thc_charge, s_thc_thousand As String
        Dim s_cy_charge, s_cy_thousand As String
        Dim s_cfs_charge, s_cfs_thousand As String
        Dim sMan, sPlace, sShipId, sShipperName As String
        Dim s_no_of_pkg, s_goods_desc, s_marks_no As String
        Dim sGwt, sGwt_Thousand, sMeasure, sMeasure_Thousand As String
        Dim sshipping_code, scust_country, scust_detail, scust_cust_address As String
        Dim sconsignee_code, scnee_country, scnee_detail, scnee_address As String
        Dim snotify_code, snoti_country, snoti_detail, snoti_address As String
        Dim snine, snine_det As String
        Dim s_container_no, s_imo_class, s_un_no As String
        Dim ds2 As DataSet
        Dim dt2 As DataTable
        Dim sSQL_Temp As String

        ' These start empty so the tests on sFindSpecialChars after the loops work even when no
        ' text field was checked. sPath gets no value here, and VB compares an unassigned string
        ' as equal to "", which the Catch depends on.
        sDet = ""
        st_custom_code = ""
        st_shiped_id = ""
        st_trip_no = ""
        st_callsign = ""
        st_blaank = ""
        st_date = ""
        st_proceesing_ind = ""
        sFindSpecialChars = ""
        serror = ""

        ' Any exception in here lands in the Catch, for example an empty lookup read at
        ' Rows(0). The error is shown, and the partial file is removed.
        Try
            ' Read Config EDI
            SqlConn = Conn.OpenConnection("")
            '-- Read Profile---
            sSql = "select * from Profile "
            ' Every Profile row is read, and the last row with a non-empty pathEDIFile wins. If no
            ' row has one, sPathEDI keeps whatever value it already held. The folder value is
            ' joined straight to the file name below, so it must carry its own trailing separator.
            ds = Conn.SelectDataset(sSql, "Profile", SqlConn)
            dt = ds.Tables("Profile")

            For Each dr In dt.Rows
                If dr("pathEDIFile").ToString <> "" Then
                    sPathEDI = dr("pathEDIFile").ToString
                End If
            Next

            Call Conn.CloseConnection(SqlConn)

            ' MkDir creates the folder when it is missing, so the first export does not fail on
            ' the first write.
            If Not IO.Directory.Exists(sPathEDI) Then
                MkDir(sPathEDI)
            End If

            ' The old file is deleted so the first write below goes through Wlog.WriteLog and the
            ' run starts from an empty file instead of adding to an earlier export.
            sPath = sPathEDI & "HMAN.txt"   ' Path HOU File
            If System.IO.File.Exists(sPath) Then
                Kill(sPath)
            End If

            'Send File Name
            SqlConn = Conn.OpenConnection(StrConn)
            ' The tax ID typed in txShipId is looked up in shipagent. Single quotes are doubled so
            ' the value stays inside the SQL string literal.
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", SqlConn)
            dt = ds.Tables("ship")
            Call Conn.CloseConnection(SqlConn)
            ' Rows(0) needs a shipagent row for the tax ID in txShipId; with none, the Catch ends
            ' the export with an error message. Only the first 13 characters of the code are used.
            st_custom_code = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13) ' Not Mandatory Item

            SqlConn = Conn.OpenConnection(StrConn)
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(cbOperator.Text), "'", "''") & "'", "agent", SqlConn)
            dt = ds.Tables("agent")
            Call Conn.CloseConnection(SqlConn)
            ' The same lookup runs for the tax ID in cbOperator, and its shipagent_code fills the
            ' second 13-character field. With no matching row, Rows(0) throws and the Catch ends
            ' the export.
            st_shiped_id = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13) ' Mandatory Item
            ' Voyage and call sign are cut with Mid to 10 and 7 characters before sizing, so
            ' longer entries are truncated, not rejected.
            st_trip_no = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10) ' Mandatory Item
            st_callsign = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7) ' Mandatory Item
            st_blaank = gen.FullSpace("", 4) 'Blank
            ' The year is always written in the Gregorian calendar, whatever the current culture.
            st_date = gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8) 'Mandatory Item
            ' The processing indicator is not cut with Mid; its width depends only on
            ' gen.FullSpace with width 2.
            st_proceesing_ind = gen.FullSpace(txProcess.Text, 2) ' Mandatory Item
            ' HOU layout: agent code (13), voyage (10), operator code (13), call sign (7), four
            ' blanks, arrival date (8), processing indicator (2). The agent code comes before the
            ' voyage, and the operator code comes after it.
            sDet = "HOU" & st_custom_code & st_trip_no & st_shiped_id & st_callsign & st_blaank & st_date & st_proceesing_ind

            ' The file was just deleted, so this first record goes through WriteLog. The same
            ' exists-check before every later write sends the rest to AppendLog.
            If System.IO.File.Exists(sPath) Then
                Wlog.AppendLog(sPath, sDet)
            Else
                Wlog.WriteLog(sPath, sDet)
            End If

            'End File Name
            iCount = 0
            ' Walks every list item, checked or not. All per-BL values are reset before the
            ' Checked test so nothing from an earlier BL carries into the next one.
            For i = 0 To lsMMAN.Items.Count - 1
                sSelect_temp = ""
                S_frt_rec_type = "N" ' Mandatory Item
                snine_bl = ""
                sMan = ""
                sShipId = ""
                sShipperName = ""
                sPlace = ""
                s_no_of_pkg = ""
                sshipping_code = ""
                scust_country = ""
                ' Party detail and address fields start as blanks of 70 and 175 characters, the
                ' same widths the customer lookups below produce.
                scust_detail = gen.FullSpace("", 70)
                scust_cust_address = gen.FullSpace("", 175)
                sconsignee_code = ""
                scnee_country = ""
                scnee_detail = gen.FullSpace("", 70)
                scnee_address = gen.FullSpace("", 175)
                snotify_code = ""
                snoti_country = ""
                snoti_detail = gen.FullSpace("", 70)
                snoti_address = gen.FullSpace("", 175)
                s_goods_desc = ""
                s_marks_no = ""
                snine_det = ""
                snine = ""
                s_cargo_type = ""
                s_cargo_movment = ""
                sProcess = ""
                s_cont_rec_type = ""
                sIMO = ""
                s_wt_unit = ""
                s_measurent_unit = ""
                s_pkg_unit = ""
                sGwt = ""
                sGwt_Thousand = ""
                sMeasure = ""
                sMeasure_Thousand = ""

                ' Freight amounts default to 10 blanks, their fractions to 2 and currencies to 3.
                ' A BL with no hman_freight_det rows therefore still gets an H03 record with the
                ' full layout, all blank.
                s_total_freight = gen.FullSpace("", 10) ' Total Freight
                s_basic_freight = gen.FullSpace("", 10) ' Basic Freight Charge
                s_baf_charge = gen.FullSpace("", 10) ' Baf Charge
                s_caf_charge = gen.FullSpace("", 10) ' Caf Charge
                s_thc_charge = gen.FullSpace("", 10) ' THC Charge
                s_cy_charge = gen.FullSpace("", 10) ' Cy Charge
                s_cfs_charge = gen.FullSpace("", 10) ' Cfs Charge

                s_total_freight_thousand = gen.FullSpace("", 2)
                s_basic_freight_thousand = gen.FullSpace("", 2)
                s_baf_thousand = gen.FullSpace("", 2)
                s_caf_thousand = gen.FullSpace("", 2)
                s_thc_thousand = gen.FullSpace("", 2)
                s_cy_thousand = gen.FullSpace("", 2)
                s_cfs_thousand = gen.FullSpace("", 2)

                s_currency_total_freight = gen.FullSpace("", 3) '3 character currency
                s_currency_basic_freight = gen.FullSpace("", 3) '3 character currency
                s_currency_baf = gen.FullSpace("", 3) ' 3 character currency
                s_currency_caf = gen.FullSpace("", 3) ' 3 character currency
                s_currency_thc = gen.FullSpace("", 3) ' 3 character currency
                s_currency_cy = gen.FullSpace("", 3) ' 3 character currency
                s_currency_cfs = gen.FullSpace("", 3) ' 3 character currency

                If lsMMAN.Items(i).Checked = True Then  'เลือก Detail ที่จะ Export
                    iCount = iCount + 1
                    ' iCount counts checked items, so a checked BL with no hman_bl_edi rows still
                    ' adds to the total in the final message even though it writes no records. The
                    ' BL number comes from the second column of the list item.
                    snine_bl = lsMMAN.Items(i).SubItems(1).Text

                    SqlConn = Conn.OpenConnection("")
                    ' Reads the BL rows for this reference and BL number, with quotes doubled as
                    ' above. Each returned row produces its own full H02 to H10 set.
                    sSelect_temp = "Select * from hman_bl_edi where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(snine_bl, "'", "''") & "'"
                    ds = Conn.SelectDataset(sSelect_temp, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    Call Conn.CloseConnection(SqlConn)

                    ' An Exit For below leaves only this loop over BL rows, so the item loop needs
                    ' its own check after it to stop.
                    For Each dr In dt.Rows
                        ' The BL number is sized to 35 characters. sMan is also the BL shown in
                        ' every error message below, so those messages show the sized value.
                        sMan = gen.FullSpace(snine_bl, 35)
                        sPlace = gen.FullSpace(dr("delivery_place").ToString, 5)

                        '-- Step : ตรวจสอบค่าจำนวนเลขหลัง FormatNumber
                        sGwtPart = Split(gen.FormatNumber(dr("gwt").ToString, "2"), ".")
                        ' The value is formatted by gen.FormatNumber with 2 decimals and split on
                        ' the decimal point, and a UBound above 0 means a fraction part exists.
                        ' The whole part goes into 12 characters through gen.FullSpaceFront and
                        ' the fraction into 3 through gen.FullZero. Without a point the fraction
                        ' is written as 000.
                        iPart = UBound(sGwtPart)
                        If iPart > 0 Then
                            sGwt = gen.FullSpaceFront(sGwtPart(0), 12)
                            sGwt_Thousand = gen.FullZero(sGwtPart(1), 3)
                        Else
                            sGwt = gen.FullSpaceFront(sGwtPart(0), 12)
                            sGwt_Thousand = "000"
                        End If

                        ' Measurment
                        sMeasurePart = Split(gen.FormatNumber(dr("measurement").ToString, "2"), ".")
                        ' Measurement uses the same split, with a 9-character whole part and a
                        ' 3-character fraction that defaults to 000.
                        iPart = UBound(sMeasurePart)
                        If iPart > 0 Then
                            sMeasure = gen.FullSpaceFront(sMeasurePart(0), 9)
                            sMeasure_Thousand = gen.FullZero(sMeasurePart(1), 3)
                        Else
                            sMeasure = gen.FullSpaceFront(sMeasurePart(0), 9)
                            sMeasure_Thousand = "000"
                        End If

                        ' กำหนดค่าตัวแปร
                        s_cargo_type = gen.FullSpace(dr("cargo_type").ToString, 1)
                        ' Cargo type and cargo movement keep one character each, and the weight
                        ' and measurement units keep three each.
                        s_cargo_movment = gen.FullSpace(dr("cargo_movment").ToString, 1)
                        s_wt_unit = gen.FullSpace(dr("wt_unit").ToString, 3)
                        s_measurent_unit = gen.FullSpace(dr("measurement_unit").ToString, 3)

                        ' H02 layout: BL (35), weight whole (12), weight fraction (3), weight unit
                        ' (3), measurement whole (9), measurement fraction (3), measurement unit
                        ' (3), delivery place (5), cargo type (1), cargo movement (1).
                        sDet = "H02" & sMan & sGwt & sGwt_Thousand & s_wt_unit & sMeasure & sMeasure_Thousand & s_measurent_unit & sPlace & _
                        s_cargo_type & s_cargo_movment

                        ' Write Data
                        If System.IO.File.Exists(sPath) Then
                            Wlog.AppendLog(sPath, sDet)
                        Else
                            Wlog.WriteLog(sPath, sDet)
                        End If
                        ' End Write

                        '-- Create Freight DataSet 
                        Dim ds_tem As New DataSet
                        Dim dt_frt As New DataTable
                        ' Freight rows use the same reference and BL filter as the BL query.
                        sSelect_temp = "Select * from hman_freight_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(snine_bl, "'", "''") & "'"
                        ds_tem = Conn.SelectDataset(sSelect_temp, "SelF", SqlConn)
                        dt_frt = ds_tem.Tables("SelF")

                        ' With no freight rows this block is skipped, and H03 is written from the
                        ' blank defaults set at the top of the item loop.
                        If dt_frt.Rows.Count > 0 Then
                            ' Each freight row overwrites all 21 H03 values: seven amounts, seven
                            ' fractions and seven currencies. With several rows only the last one
                            ' reaches the file, and one H03 is written per BL row whatever the
                            ' count.
                            For Each drtem In dt_frt.Rows
                                ' Total Freight
                                sTotalFreight = Split(gen.FormatNumber(drtem("total_freight").ToString, "2"), ".")
                                iPart = UBound(sTotalFreight)
                                If iPart > 0 Then
                                    ' The whole part is put into 14 characters by
                                    ' gen.FullSpaceFront, and Mid(...,5,10) keeps characters 5 to
                                    ' 14, dropping the first four. If FullSpaceFront returns ten
                                    ' blanks followed by 1250, the field becomes six blanks
                                    ' followed by 1250. The fraction takes 2 characters, or 00
                                    ' when there is no decimal point.
                                    s_total_freight = Mid(gen.FullSpaceFront(sTotalFreight(0), 14), 5, 10)
                                    s_total_freight_thousand = gen.FullZero(sTotalFreight(1), 2)
                                Else
                                    s_total_freight = Mid(gen.FullSpaceFront(sTotalFreight(0), 14), 5, 10)
                                    s_total_freight_thousand = "00"
                                End If

                                ' Basic Freight
                                sBasicFreight = Split(gen.FormatNumber(drtem("basic_freight").ToString, "2"), ".")
                                ' Basic freight, BAF, CAF, THC, CY and CFS repeat the
                                ' total-freight steps, each from its own column.
                                iPart = UBound(sBasicFreight)
                                If iPart > 0 Then
                                    s_basic_freight = Mid(gen.FullSpaceFront(sBasicFreight(0), 14), 5, 10)
                                    s_basic_freight_thousand = gen.FullZero(sBasicFreight(1), 2)
                                Else
                                    s_basic_freight = Mid(gen.FullSpaceFront(sBasicFreight(0), 14), 5, 10)
                                    s_basic_freight_thousand = "00"
                                End If

                                ' BAF
                                sBaf = Split(gen.FormatNumber(drtem("baf").ToString, "2"), ".")
                                iPart = UBound(sBaf)
                                If iPart > 0 Then
                                    s_baf_charge = Mid(gen.FullSpaceFront(sBaf(0), 14), 5, 10)
                                    s_baf_thousand = gen.FullZero(sBaf(1), 2)
                                Else
                                    s_baf_charge = Mid(gen.FullSpaceFront(sBaf(0), 14), 5, 10)
                                    s_baf_thousand = "00"
                                End If

                                ' CAF
                                sCaf = Split(gen.FormatNumber(drtem("caf").ToString, "2"), ".")
                                iPart = UBound(sCaf)
                                If iPart > 0 Then
                                    s_caf_charge = Mid(gen.FullSpaceFront(sCaf(0), 14), 5, 10)
                                    s_caf_thousand = gen.FullZero(sCaf(1), 2)
                                Else
                                    s_caf_charge = Mid(gen.FullSpaceFront(sCaf(0), 14), 5, 10)
                                    s_caf_thousand = "00"
                                End If

                                ' THC
                                sThc = Split(gen.FormatNumber(drtem("thc_charge").ToString, "2"), ".")
                                iPart = UBound(sThc)
                                If iPart > 0 Then
                                    s_thc_charge = Mid(gen.FullSpaceFront(sThc(0), 14), 5, 10)
                                    s_thc_thousand = gen.FullZero(sThc(1), 2)
                                Else
                                    s_thc_charge = Mid(gen.FullSpaceFront(sThc(0), 14), 5, 10)
                                    s_thc_thousand = "00"
                                End If

                                ' CY Charge
                                sCyCharge = Split(gen.FormatNumber(drtem("cy_charge").ToString, "2"), ".")
                                iPart = UBound(sCyCharge)
                                If iPart > 0 Then
                                    s_cy_charge = Mid(gen.FullSpaceFront(sCyCharge(0), 14), 5, 10)
                                    s_cy_thousand = gen.FullZero(sCyCharge(1), 2)
                                Else
                                    s_cy_charge = Mid(gen.FullSpaceFront(sCyCharge(0), 14), 5, 10)
                                    s_cy_thousand = "00"
                                End If

                                ' CFS Charge
                                sCfsCharge = Split(gen.FormatNumber(drtem("cfs_charge").ToString, "2"), ".")
                                iPart = UBound(sCfsCharge)
                                If iPart > 0 Then
                                    s_cfs_charge = Mid(gen.FullSpaceFront(sCfsCharge(0), 14), 5, 10)
                                    s_cfs_thousand = gen.FullZero(sCfsCharge(1), 2)
                                Else
                                    s_cfs_charge = Mid(gen.FullSpaceFront(sCfsCharge(0), 14), 5, 10)
                                    s_cfs_thousand = "00"
                                End If

                                ' Currencies
                                s_currency_total_freight = gen.FullSpace(drtem("currency_total_freight").ToString, 3)
                                ' Each charge carries its own 3-character currency column from the
                                ' same freight row, so the currencies always come from the same
                                ' row as the amounts.
                                s_currency_basic_freight = gen.FullSpace(drtem("currency_basic_freight").ToString, 3)
                                s_currency_baf = gen.FullSpace(drtem("currency_baf").ToString, 3)
                                s_currency_caf = gen.FullSpace(drtem("currency_caf").ToString, 3)
                                s_currency_thc = gen.FullSpace(drtem("currency_thc").ToString, 3)
                                s_currency_cy = gen.FullSpace(drtem("currency_cy").ToString, 3)
                                s_currency_cfs = gen.FullSpace(drtem("currency_cfs").ToString, 3)
                            Next
                        End If

                        ' Write data
                        sDet = "H03" & s_total_freight & s_total_freight_thousand & s_currency_total_freight & s_basic_freight & s_basic_freight_thousand _
                                & s_currency_basic_freight & s_baf_charge & s_baf_thousand & s_currency_baf
                        ' H03 layout: seven groups of amount (10), fraction (2) and currency (3),
                        ' in the order total freight, basic freight, BAF, CAF, THC, CY, CFS.
                        sDet = sDet & s_caf_charge & s_caf_thousand & s_currency_caf & s_thc_charge & s_thc_thousand & s_currency_thc & _
                            s_cy_charge & s_cy_thousand & s_currency_cy & s_cfs_charge & s_cfs_thousand & s_currency_cfs
                        If System.IO.File.Exists(sPath) Then
                            Wlog.AppendLog(sPath, sDet)
                        Else
                            Wlog.WriteLog(sPath, sDet)
                        End If
                        ' End Write

                        sSQL_Temp = ""
                        ds2 = New DataSet
                        dt2 = New DataTable

                        ' Shipper
                        Dim sCust_cust_address_All As String
                        ' H04 writes sCust_cust_address_All, the first 175 characters of
                        ' shipper_all_desc, and the special-character check runs on that same
                        ' text. The code and country steps below decide the country placed in
                        ' front of it.
                        sCust_cust_address_All = ""
                        ' The shipping code is quote-doubled once here because it goes straight
                        ' into both customer queries below.
                        sshipping_code = Replace(dr("shipping_code").ToString, "'", "''")
                        ' A country taken from the BL row is only trimmed, so it is written at its
                        ' stored length. A country from the customer table is sized to 2.
                        scust_country = Trim(dr("shipper_country").ToString)
                        ' Shipper detail is cut to 70 characters. It feeds the address only when
                        ' the BL row has neither a country nor a shipping code.
                        scust_detail = gen.FullSpace(Mid(Trim(dr("shipper_detail").ToString), 1, 70), 70)
                        sCust_cust_address_All = gen.FullSpace(Mid(Trim(dr("shipper_all_desc").ToString), 1, 175), 175)

                        ' There are four cases. No country with a code: the customer lookup
                        ' supplies both the country and the address. No country and no code: the
                        ' address comes from the shipper detail. A country with a code: the lookup
                        ' supplies only the address, and the BL country is kept. A country with no
                        ' code: the address is 175 blanks.
                        If scust_country = "" Then
                            If sshipping_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL_Temp = "Select * From customer Where cust_code = '" & sshipping_code & "'"
                                ds2 = Conn.SelectDataset(sSQL_Temp, "shipper", SqlConn)
                                dt2 = ds2.Tables("shipper")
                                ' With several customer rows for the code the last one wins. With
                                ' none, the country stays blank and is padded at the check after
                                ' these branches.
                                For Each dr2 In dt2.Rows
                                    scust_country = gen.FullSpace(Trim(dr2("cust_country").ToString), 2)
                                    Dim sAdd1 As String = gen.FullSpace(Mid(Trim(dr2("cust_address").ToString), 1, 70), 70)
                                    Dim sDist As String = gen.FullSpace(Mid(Trim(dr2("district").ToString), 1, 35), 35)
                                    Dim sSubProv As String = gen.FullSpace(Mid(Trim(dr2("sub_province").ToString), 1, 35), 35)
                                    ' The address joins four customer columns, each cut and sized
                                    ' to 70, 35, 35 and 35 characters, 175 in all, in the order
                                    ' address, district, sub-province, province.
                                    scust_cust_address = sAdd1 & sDist & sSubProv & gen.FullSpace(Mid(Trim(dr2("province").ToString), 1, 35), 35)
                                Next
                                Call Conn.CloseConnection(SqlConn)
                            Else
                                scust_cust_address = gen.FullSpace(Mid(scust_detail, 1, 175), 175)
                            End If
                        Else
                            If sshipping_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL_Temp = "Select * From customer Where cust_code = '" & sshipping_code & "'"
                                ds2 = Conn.SelectDataset(sSQL_Temp, "shipper", SqlConn)
                                dt2 = ds2.Tables("shipper")
                                For Each dr2 In dt2.Rows
                                    Dim sAdd1 As String = gen.FullSpace(Mid(Trim(dr2("cust_address").ToString), 1, 70), 70)
                                    Dim sDist As String = gen.FullSpace(Mid(Trim(dr2("district").ToString), 1, 35), 35)
                                    Dim sSubProv As String = gen.FullSpace(Mid(Trim(dr2("sub_province").ToString), 1, 35), 35)
                                    scust_cust_address = sAdd1 & sDist & sSubProv & gen.FullSpace(Mid(Trim(dr2("province").ToString), 1, 35), 35)
                                Next
                                Call Conn.CloseConnection(SqlConn)
                            Else
                                scust_cust_address = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If
                        End If

                        ' A country still blank at this point becomes two blanks, so the country
                        ' field in H04 keeps its width.
                        If scust_country = "" Then
                            scust_country = gen.FullSpace("", 2)
                        End If

                        ' An empty Trim of the FindSpecialChars result means no special character
                        ' was found. Any other result is shown to the user as the characters
                        ' found.
                        sFindSpecialChars = FindSpecialChars(sCust_cust_address_All)
                        If Trim(sFindSpecialChars) = "" Then
                        Else
                            serror = "Shipper"
                        End If

                        If Trim(sFindSpecialChars) = "" Then
                            ' Keeps the text only up to its trimmed length minus 2, which drops
                            ' the trailing padding and the last two characters. For a 12-character
                            ' shipper text, the first 10 are written. A trimmed length of 0 or 1
                            ' writes no text after the country.
                            sDet = "H04" & scust_country & Mid(sCust_cust_address_All, 1, Math.Max(Len(Trim(sCust_cust_address_All)) - 2, 0))
                        Else
                            ' The message names the BL and the field, the partial file is deleted,
                            ' and Exit For leaves the loop over BL rows. The non-empty
                            ' sFindSpecialChars then stops the item loop and suppresses the
                            ' completion messages.
                            MsgBox("Find Special Charecter in BL : " & Trim(sMan) & " ,Field : " & serror & " ,Special Character is : ( " & sFindSpecialChars & " )")
                            System.IO.File.Delete(sPath)
                            Exit For
                        End If

                        If System.IO.File.Exists(sPath) Then
                            Wlog.AppendLog(sPath, sDet)
                        Else
                            Wlog.WriteLog(sPath, sDet)
                        End If

                        ' Consignee
                        Dim scnee_cnee_address As String
                        scnee_cnee_address = ""
                        ' The consignee repeats the shipper steps with its own columns.
                        ' consignee_all_desc is the text written to H05, with cnee_country or the
                        ' customer's country in front.
                        sconsignee_code = Replace(dr("consignee_code").ToString, "'", "''")
                        scnee_country = Trim(dr("cnee_country").ToString)
                        scnee_detail = gen.FullSpace(Mid(Trim(dr("cnee_detail").ToString), 1, 70), 70)
                        scnee_cnee_address = gen.FullSpace(Mid(Trim(dr("consignee_all_desc").ToString), 1, 175), 175)

                        ' Same four cases as the shipper, filling scnee_country and scnee_address.
                        If scnee_country = "" Then
                            If sconsignee_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL_Temp = "Select * From customer Where cust_code = '" & sconsignee_code & "'"
                                ds2 = Conn.SelectDataset(sSQL_Temp, "cnee", SqlConn)
                                dt2 = ds2.Tables("cnee")
                                For Each dr2 In dt2.Rows
                                    scnee_country = gen.FullSpace(Trim(dr2("cust_country").ToString), 2)
                                    Dim sAdd1 As String = gen.FullSpace(Mid(Trim(dr2("cust_address").ToString), 1, 70), 70)
                                    Dim sDist As String = gen.FullSpace(Mid(Trim(dr2("district").ToString), 1, 35), 35)
                                    Dim sSubProv As String = gen.FullSpace(Mid(Trim(dr2("sub_province").ToString), 1, 35), 35)
                                    scnee_address = sAdd1 & sDist & sSubProv & gen.FullSpace(Mid(Trim(dr2("province").ToString), 1, 35), 35)
                                Next
                                Call Conn.CloseConnection(SqlConn)
                            Else
                                scnee_address = gen.FullSpace(Mid(scnee_detail, 1, 175), 175)
                            End If
                        Else
                            If sconsignee_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL_Temp = "Select * From customer Where cust_code = '" & sconsignee_code & "'"
                                ds2 = Conn.SelectDataset(sSQL_Temp, "cnee", SqlConn)
                                dt2 = ds2.Tables("cnee")
                                For Each dr2 In dt2.Rows
                                    Dim sAdd1 As String = gen.FullSpace(Mid(Trim(dr2("cust_address").ToString), 1, 70), 70)
                                    Dim sDist As String = gen.FullSpace(Mid(Trim(dr2("district").ToString), 1, 35), 35)
                                    Dim sSubProv As String = gen.FullSpace(Mid(Trim(dr2("sub_province").ToString), 1, 35), 35)
                                    scnee_address = sAdd1 & sDist & sSubProv & gen.FullSpace(Mid(Trim(dr2("province").ToString), 1, 35), 35)
                                Next
                                Call Conn.CloseConnection(SqlConn)
                            Else
                                scnee_address = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If
                        End If

                        If scnee_country = "" Then
                            scnee_country = gen.FullSpace("", 2)
                        End If

                        ' The check runs on the same consignee text that goes into H05.
                        sFindSpecialChars = FindSpecialChars(scnee_cnee_address)
                        If Trim(sFindSpecialChars) = "" Then
                        Else
                            serror = "Consignee"
                        End If

                        If Trim(sFindSpecialChars) = "" Then
                            ' The end of the text is cut the same way as for H04. For example, a
                            ' 40-character consignee text writes its first 38 characters.
                            sDet = "H05" & scnee_country & Mid(scnee_cnee_address, 1, Math.Max(Len(Trim(scnee_cnee_address)) - 2, 0))
                        Else
                            MsgBox("Find Special Charecter in BL : " & Trim(sMan) & " ,Field : " & serror & " ,Special Character is : ( " & sFindSpecialChars & " )")
                            System.IO.File.Delete(sPath)
                            Exit For
                        End If

                        If System.IO.File.Exists(sPath) Then
                            Wlog.AppendLog(sPath, sDet)
                        Else
                            Wlog.WriteLog(sPath, sDet)
                        End If
                        ' End Write

                        ' Notify Party
                        Dim snoti_noti_address As String
                        snoti_noti_address = ""
                        ' The notify party repeats the same steps for H06, using the notify
                        ' columns.
                        snotify_code = Replace(dr("notify_code").ToString, "'", "''")
                        snoti_country = Trim(dr("notify_country").ToString)
                        snoti_detail = gen.FullSpace(Mid(Trim(dr("notify_detail").ToString), 1, 70), 70)
                        snoti_noti_address = gen.FullSpace(Mid(Trim(dr("notify_all_desc").ToString), 1, 175), 175)

                        ' Same four cases as the shipper. The lookup made when a country is
                        ' already set names its dataset table shipper, which only affects the
                        ' table name read on the line after it.
                        If snoti_country = "" Then
                            If snotify_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL_Temp = "Select * From customer Where cust_code = '" & snotify_code & "'"
                                ds2 = Conn.SelectDataset(sSQL_Temp, "noti", SqlConn)
                                dt2 = ds2.Tables("noti")
                                For Each dr2 In dt2.Rows
                                    snoti_country = gen.FullSpace(Trim(dr2("cust_country").ToString), 2)
                                    Dim sAdd1 As String = gen.FullSpace(Mid(Trim(dr2("cust_address").ToString), 1, 70), 70)
                                    Dim sDist As String = gen.FullSpace(Mid(Trim(dr2("district").ToString), 1, 35), 35)
                                    Dim sSubProv As String = gen.FullSpace(Mid(Trim(dr2("sub_province").ToString), 1, 35), 35)
                                    snoti_address = sAdd1 & sDist & sSubProv & gen.FullSpace(Mid(Trim(dr2("province").ToString), 1, 35), 35)
                                Next
                                Call Conn.CloseConnection(SqlConn)
                            Else
                                snoti_address = gen.FullSpace(Mid(snoti_detail, 1, 175), 175)
                            End If
                        Else
                            If snotify_code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL_Temp = "Select * From customer Where cust_code = '" & snotify_code & "'"
                                ds2 = Conn.SelectDataset(sSQL_Temp, "shipper", SqlConn)
                                dt2 = ds2.Tables("shipper")
                                For Each dr2 In dt2.Rows
                                    Dim sAdd1 As String = gen.FullSpace(Mid(Trim(dr2("cust_address").ToString), 1, 70), 70)
                                    Dim sDist As String = gen.FullSpace(Mid(Trim(dr2("district").ToString), 1, 35), 35)
                                    Dim sSubProv As String = gen.FullSpace(Mid(Trim(dr2("sub_province").ToString), 1, 35), 35)
                                    snoti_address = sAdd1 & sDist & sSubProv & gen.FullSpace(Mid(Trim(dr2("province").ToString), 1, 35), 35)
                                Next
                                Call Conn.CloseConnection(SqlConn)
                            Else
                                snoti_address = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If
                        End If

                        If snoti_country = "" Then
                            snoti_country = gen.FullSpace("", 2)
                        End If

                        ' The check runs on the notify text that goes into H06.
                        sFindSpecialChars = FindSpecialChars(snoti_noti_address)
                        If Trim(sFindSpecialChars) = "" Then
                        Else
                            serror = "Notify Party"
                        End If

                        If Trim(sFindSpecialChars) = "" Then
                            ' Math.Max keeps the length at 0 or more, so a trimmed length of 1
                            ' writes nothing after the country.
                            sDet = "H06" & snoti_country & Mid(snoti_noti_address, 1, Math.Max(Len(Trim(snoti_noti_address)) - 2, 0))
                        Else
                            MsgBox("Find Special Charecter in BL : " & Trim(sMan) & " ,Field : " & serror & " ,Special Character is : ( " & sFindSpecialChars & " )")
                            System.IO.File.Delete(sPath)
                            Exit For
                        End If

                        If System.IO.File.Exists(sPath) Then
                            Wlog.AppendLog(sPath, sDet)
                        Else
                            Wlog.WriteLog(sPath, sDet)
                        End If
                        ' End Write

                        ' Packages
                        s_no_of_pkg = gen.FullSpaceFront(gen.FormatNumber(dr("no_of_pkg").ToString, "2"), 7)
                        s_pkg_unit = gen.FullSpace(Trim(dr("pkg_unit").ToString), 3)
                        ' The package count is formatted with 2 decimals and placed in 7
                        ' characters by gen.FullSpaceFront. H07 is that count followed by the
                        ' 3-character unit.
                        sDet = "H07" & s_no_of_pkg & s_pkg_unit
                        If System.IO.File.Exists(sPath) Then
                            Wlog.AppendLog(sPath, sDet)
                        Else
                            Wlog.WriteLog(sPath, sDet)
                        End If

                        '--Part 4(Description)
                        If Trim(dr("goods_desc").ToString) = "" Then
                            ' A blank goods description stops the export. The message names the
                            ' BL, Kill removes the file together with the records already written,
                            ' and Exit Sub skips the remaining checked BLs and the completion
                            ' messages.
                            MsgBox("BL : " & sMan & " Goods Description ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sPath)
                            Exit Sub
                        Else
                            ' Line breaks are removed with no space put in their place: CR LF
                            ' pairs first, then single CR and LF. The text becomes one line, and
                            ' the words on either side of a break run together.
                            s_goods_desc = Replace(Trim(dr("goods_desc").ToString), vbCrLf, "")
                            s_goods_desc = Replace(s_goods_desc, vbCr, "")
                            s_goods_desc = Replace(s_goods_desc, vbLf, "")

                            ' The check runs after the line breaks are gone, so CR and LF never
                            ' reach FindSpecialChars.
                            sFindSpecialChars = FindSpecialChars(s_goods_desc)
                            If Trim(sFindSpecialChars) = "" Then
                            Else
                                serror = "Goods Description"
                            End If

                            If Trim(sFindSpecialChars) = "" Then
                                s_goods_desc = s_goods_desc
                            Else
                                MsgBox("Find Special Charecter in BL : " & Trim(sMan) & " ,Field : " & serror & " ,Special Character is : ( " & sFindSpecialChars & " )")
                                System.IO.File.Delete(sPath)
                                Exit For
                            End If
                            ' Add Space after field finish 280 charecter
                            Dim soodsdesc As String = ""
                            ' Goods text goes out in 280-character H08 records: always one, a
                            ' second when the text is longer than 280, and a third when it is
                            ' longer than 560. A 600-character text gives three records, the last
                            ' holding characters 561 to 600. Anything after character 840 is not
                            ' written.
                            soodsdesc = gen.FullSpace(Mid(s_goods_desc, 1, 280), 280)
                            sDet = "H08" & soodsdesc
                            If System.IO.File.Exists(sPath) Then
                                Wlog.AppendLog(sPath, sDet)
                            Else
                                Wlog.WriteLog(sPath, sDet)
                            End If
                            If Len(s_goods_desc) > 280 Then
                                soodsdesc = gen.FullSpace(Mid(s_goods_desc, 281, 280), 280)
                                sDet = "H08" & soodsdesc
                                If System.IO.File.Exists(sPath) Then
                                    Wlog.AppendLog(sPath, sDet)
                                Else
                                    Wlog.WriteLog(sPath, sDet)
                                End If
                            End If
                            If Len(s_goods_desc) > 560 Then
                                soodsdesc = gen.FullSpace(Mid(s_goods_desc, 561, 280), 280)
                                sDet = "H08" & soodsdesc
                                If System.IO.File.Exists(sPath) Then
                                    Wlog.AppendLog(sPath, sDet)
                                Else
                                    Wlog.WriteLog(sPath, sDet)
                                End If
                            End If
                        End If

                        '-- Create Container Dataset
                        Dim ds_cont As New DataSet
                        Dim dt_cont As New DataTable
                        ' Container rows use the same reference and BL filter. Each row writes one
                        ' H09, and a BL with no container rows writes no H09.
                        sSelect_temp = "Select * from hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(snine_bl, "'", "''") & "'"
                        ds_cont = Conn.SelectDataset(sSelect_temp, "Selcont", SqlConn)
                        dt_cont = ds_cont.Tables("Selcont")

                        ' These defaults are set before the loop, but H09 is written only inside
                        ' it, from each row's own values.
                        s_container_no = gen.FullSpace("", 12) ' Container Dataset
                        s_un_no = gen.FullSpace("", 3) ' Container Dataset
                        s_imo_class = gen.FullSpace("", 4) ' Container Dataset
                        Dim icont_det As Integer = 0
                        icont_det = dt_cont.Rows.Count
                        For Each drtem In dt_cont.Rows
                            ' H09 layout: container number (12), IMO class (3), UN number (4). The
                            ' container number is trimmed before it is cut, and the UN number is
                            ' sized to 4 without a Mid cut.
                            s_container_no = gen.FullSpace(Mid(Trim(drtem("container_no").ToString), 1, 12), 12)
                            s_imo_class = gen.FullSpace(Mid(drtem("imo_class").ToString, 1, 3), 3)
                            s_un_no = gen.FullSpace(drtem("un_no").ToString, 4)
                            sDet = "H09" & s_container_no & s_imo_class & s_un_no
                            If System.IO.File.Exists(sPath) Then
                                Wlog.AppendLog(sPath, sDet)
                            Else
                                Wlog.WriteLog(sPath, sDet)
                            End If
                        Next

                        '--Part10 Marks No.
                        If Trim(dr("marks_no").ToString) = "" Then
                            ' Marks follow the goods-description rule: blank marks delete the file
                            ' and end the export.
                            MsgBox("BL : " & sMan & " Mark No. ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sPath)
                            Exit Sub
                        Else
                            ' Marks lose their line breaks the same way, before the
                            ' special-character check.
                            s_marks_no = Replace(Trim(dr("marks_no").ToString), vbCrLf, "")
                            s_marks_no = Replace(s_marks_no, vbCr, "")
                            s_marks_no = Replace(s_marks_no, vbLf, "")

                            sFindSpecialChars = FindSpecialChars(s_marks_no)
                            If Trim(sFindSpecialChars) = "" Then
                            Else
                                serror = "Mark No."
                            End If

                            If Trim(sFindSpecialChars) = "" Then
                                s_marks_no = s_marks_no
                            Else
                                MsgBox("Find Special Charecter in BL : " & Trim(sMan) & " ,Field : " & serror & " ,Special Character is : ( " & sFindSpecialChars & " )")
                                System.IO.File.Delete(sPath)
                                Exit For
                            End If
                            Dim sMarkNo As String = ""
                            ' Marks go out in 210-character H10 records, up to three, and the
                            ' length tests use the trimmed text. A 430-character mark gives three
                            ' records, the third holding characters 421 to 430. Text after
                            ' character 630 is not written.
                            sMarkNo = gen.FullSpace(Mid(s_marks_no, 1, 210), 210)
                            sDet = "H10" & sMarkNo
                            If System.IO.File.Exists(sPath) Then
                                Wlog.AppendLog(sPath, sDet)
                            Else
                                Wlog.WriteLog(sPath, sDet)
                            End If
                            If Len(Trim(s_marks_no)) > 210 Then
                                sMarkNo = gen.FullSpace(Mid(s_marks_no, 211, 210), 210)
                                sDet = "H10" & sMarkNo
                                If System.IO.File.Exists(sPath) Then
                                    Wlog.AppendLog(sPath, sDet)
                                Else
                                    Wlog.WriteLog(sPath, sDet)
                                End If
                            End If
                            If Len(Trim(s_marks_no)) > 420 Then
                                sMarkNo = gen.FullSpace(Mid(s_marks_no, 421, 210), 210)
                                sDet = "H10" & sMarkNo
                                If System.IO.File.Exists(sPath) Then
                                    Wlog.AppendLog(sPath, sDet)
                                Else
                                    Wlog.WriteLog(sPath, sDet)
                                End If
                            End If
                        End If
                    Next
                End If

                ' A non-empty sFindSpecialChars here means a check above stopped this BL and
                ' deleted the file. sXML is set to False and no later item is exported.
                If Trim(sFindSpecialChars) <> "" Then
                    sXML = False
                    Exit For
                End If
            Next

            ' The completion messages appear only when no special character stopped the run. The
            ' first reports iCount, which counts every checked item visited, and the second
            ' reports the file path.
            If Trim(sFindSpecialChars) = "" Then
                MsgBox("Export File Complete : " & iCount.ToString & " B/L(s)")
                MsgBox("Export File To : " & sPath & " Already")
            End If

        Catch ex As Exception
            ' An exception shows its message and deletes the file if one was started. Because VB
            ' treats an unassigned string as equal to "", an error before sPath is set skips the
            ' delete.
            MsgBox(ex.Message)
            If sPath <> "" AndAlso System.IO.File.Exists(sPath) Then
                System.IO.File.Delete(sPath)
            End If

        End Try
    End Sub

End Class
