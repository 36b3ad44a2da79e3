' Exports the checked bills of lading in lsMMAN to a fixed-width text file, HMAN.txt, in the EDI
' folder stored in the Profile table. The click handler first writes one HOU header line built
' from the form fields and from the carrier and operator codes found in shipagent. For each
' checked list item it then reads that bill's hman_bl_edi rows and writes H02 to H10 lines from
' each row, its freight and container rows, and customer records. Every line is written through
' Wlog, with WriteLog while the file is absent and AppendLog once it exists. A blank goods
' description or blank marks, or a non-blank result from FindSpecialChars, deletes the file and
' ends the export.
Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    Private Sub btExpPAT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btExpPAT.Click
        ' With nothing checked, the handler stops here, before any query runs or any file is
        ' touched.
        If lsMMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If
        Dim sDetail As String = ""
        Dim sCarrier As String = ""
        Dim sOperator As String = ""
        Dim sVVD As String = ""
        Dim sVesselCallSign As String = ""
        Dim sTime As String = ""
        Dim sArrivalDate As String = ""
        Dim sProcessInd As String = ""
        ' SpecialChar is declared outside the list loop so that the check after each list item can
        ' still see the result of the last FindSpecialChars call. Field holds the label used in
        ' the message for that call.
        Dim SpecialChar As String = ""
        Dim Field As String = ""
        Dim sQuery As String
        Try

            SqlConn = Conn.OpenConnection("")
            ' All Profile rows are read, and each non-empty pathEDIFile overwrites sPathEDI, so
            ' the last such row wins. If no row has a path, sPathEDI keeps whatever value the
            ' form-level field already held.
            sQuery = "select * from Profile "
            ds = Conn.SelectDataset(sQuery, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            For Each Dr In dt.Rows
                If Not Dr("pathEDIFile").ToString = "" Then
                    sPathEDI = Dr("pathEDIFile").ToString
                End If
            Next
            Conn.CloseConnection(SqlConn)
            ' The folder is created on demand so that the first WriteLog call has somewhere to put
            ' the file.
            If Not IO.Directory.Exists(sPathEDI) Then
                MkDir(sPathEDI)
            End If
            ' The file name is appended directly to the stored path, so the path is expected to
            ' end with a directory separator. Any earlier HMAN.txt is removed so that each export
            ' starts a new file.
            Dim sFileName As String = sPathEDI & "HMAN.txt"
            If IO.File.Exists(sFileName) Then Kill(sFileName)

            SqlConn = Conn.OpenConnection(StrConn)
            ' The carrier is the shipagent row whose tax_id matches the trimmed txShipId text.
            ' Single quotes are doubled so that the value stays inside the SQL string literal.
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", SqlConn)
            dt = ds.Tables("ship")
            Conn.CloseConnection(SqlConn)
            ' Rows(0) assumes at least one shipagent row for this tax id. If there is none, it
            ' throws, and the outer Catch ends the export with a message.
            sCarrier = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)

            SqlConn = Conn.OpenConnection(StrConn)
            ' The operator is looked up the same way from the cbOperator text, and it relies on
            ' the same single-row assumption as the carrier.
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(cbOperator.Text), "'", "''") & "'", "agent", SqlConn)
            dt = ds.Tables("agent")
            Conn.CloseConnection(SqlConn)
            sOperator = gen.FullSpace(Mid(dt.Rows(0).Item("shipagent_code").ToString, 1, 13), 13)
            ' Voyage and call sign are cut with Mid before gen.FullSpace, so longer entries lose
            ' their trailing characters rather than widening the record.
            sVVD = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
            sVesselCallSign = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7)
            sTime = gen.FullSpace("", 4)
            ' The invariant culture fixes the calendar and digits used for yyyyMMdd, whatever the
            ' current culture is, so the date field is always the 8 characters given to
            ' gen.FullSpace.
            sArrivalDate = gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8)
            sProcessInd = gen.FullSpace(txProcess.Text, 2)
            ' The header is laid out as HOU, carrier 13, voyage 10, operator 13, call sign 7, time
            ' 4 (left blank), arrival date 8 and process indicator 2. That is 3 + 57 = 60
            ' characters. The voyage sits between the carrier and the operator.
            sDetail = "HOU" & sCarrier & sVVD & sOperator & sVesselCallSign & sTime & sArrivalDate & sProcessInd
            If IO.File.Exists(sFileName) Then
                Wlog.AppendLog(sFileName, sDetail)
            Else
                Wlog.WriteLog(sFileName, sDetail)
            End If
            ' ChkRec counts the checked items that were processed. It is reported in the
            ' completion message.
            Dim ChkRec As Integer = 0

            ' Every item is visited, but only checked ones are exported. Because the locals below
            ' are declared inside this loop, their blank defaults are reset for each list item.
            For i As Integer = 0 To lsMMAN.Items.Count - 1
                Dim sSQL As String = ""
                Dim Cnt As Integer
                Dim sBL As String = ""
                Dim sBL35 As String = ""
                Dim sDeliveryPlace As String = ""
                Dim sPackageNo As String = ""
                Dim sShipper As String = ""
                Dim sShipperCountry As String = ""
                Dim sShipperAddress As String = gen.FullSpace("", 70)
                Dim sShipperAddress2 As String = gen.FullSpace("", 175)
                Dim sConsignee As String = ""
                Dim sConsigneeCountry As String = ""
                Dim sConsigneeAddress As String = gen.FullSpace("", 70)
                Dim sConsigneeAddress2 As String = gen.FullSpace("", 175)
                Dim sNotify As String = ""
                Dim sNotifyCountry As String = ""
                Dim sNotifyAddress As String = gen.FullSpace("", 70)
                Dim sNotifyAddress2 As String = gen.FullSpace("", 175)
                Dim GoodsDesc As String = ""
                Dim MarkNo As String = ""
                Dim sCargoType As String = ""
                Dim sCargoMove As String = ""
                Dim sWtUnit As String = ""
                Dim sMeasureUnit As String = ""
                Dim sPackageType As String = ""
                Dim sCangw As String = ""
                Dim sCangwDec As String = ""
                Dim sCangm As String = ""
                Dim sCangmDec As String = ""
                Dim ArryGwt() As String
                Dim ArryMeasurement() As String
                Dim ArryTotalFr() As String
                Dim ArryBasic_Freight() As String
                Dim ArryBaf() As String
                Dim ArryCaf() As String
                Dim ArryThc() As String
                Dim ArryCyCharge() As String
                Dim ArryCFSCharge() As String
                ' These blank widths are what the H03 line carries when a bill has no freight
                ' rows: 10 characters for the integer part, 2 for the decimals and 3 for the
                ' currency of each charge.
                Dim sTotalFr9 As String = gen.FullSpace("", 10)
                Dim sBasic9 As String = gen.FullSpace("", 10)
                Dim sBaf9 As String = gen.FullSpace("", 10)
                Dim sCaf9 As String = gen.FullSpace("", 10)
                Dim sThc9 As String = gen.FullSpace("", 10)
                Dim sCy9 As String = gen.FullSpace("", 10)
                Dim sCfs9 As String = gen.FullSpace("", 10)
                Dim sTotalFr10 As String = gen.FullSpace("", 2)
                Dim sBasic10 As String = gen.FullSpace("", 2)
                Dim sBaf10 As String = gen.FullSpace("", 2)
                Dim sCaf10 As String = gen.FullSpace("", 2)
                Dim sThc10 As String = gen.FullSpace("", 2)
                Dim sCy10 As String = gen.FullSpace("", 2)
                Dim sCfs10 As String = gen.FullSpace("", 2)
                Dim sCurTot As String = gen.FullSpace("", 3)
                Dim sCurBasic As String = gen.FullSpace("", 3)
                Dim sCurBaf As String = gen.FullSpace("", 3)
                Dim sCurCaf As String = gen.FullSpace("", 3)
                Dim sCurThc As String = gen.FullSpace("", 3)
                Dim sCurCY As String = gen.FullSpace("", 3)
                Dim sCurCFS As String = gen.FullSpace("", 3)

                If lsMMAN.Items(i).Checked = True Then
                    ChkRec = ChkRec + 1
                    ' The bill number is taken from the second column (SubItems index 1) of the
                    ' list item.
                    sBL = lsMMAN.Items(i).SubItems(1).Text

                    SqlConn = Conn.OpenConnection("")
                    ' One bill can have several hman_bl_edi rows for this reference, and each row
                    ' writes its own group of H02 to H10 lines.
                    sSQL = "Select * from hman_bl_edi where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(sBL, "'", "''") & "'"
                    ds = Conn.SelectDataset(sSQL, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    Conn.CloseConnection(SqlConn)

                    For Each Dr In dt.Rows
                        sBL35 = gen.FullSpace(sBL, 35)
                        sDeliveryPlace = gen.FullSpace(Dr("delivery_place").ToString, 5)
                        ' The gross weight is formatted to 2 decimals and split on the point. When
                        ' a decimal part is present (UBound > 0), it goes into a 3-wide
                        ' zero-filled field via gen.FullZero. Otherwise "000" is used. The integer
                        ' part is given a width of 12 through gen.FullSpaceFront.
                        ArryGwt = Split(gen.FormatNumber(Dr("gwt").ToString, "2"), ".")
                        Cnt = UBound(ArryGwt)
                        If Cnt > 0 Then
                            sCangw = gen.FullSpaceFront(ArryGwt(0), 12)
                            sCangwDec = gen.FullZero(ArryGwt(1), 3)
                        Else
                            sCangw = gen.FullSpaceFront(ArryGwt(0), 12)
                            sCangwDec = "000"
                        End If
                        ' The measurement is handled like the weight, but its integer part has a
                        ' width of 9 instead of 12.
                        ArryMeasurement = Split(gen.FormatNumber(Dr("measurement").ToString, "2"), ".")
                        Cnt = UBound(ArryMeasurement)
                        If Cnt > 0 Then
                            sCangm = gen.FullSpaceFront(ArryMeasurement(0), 9)
                            sCangmDec = gen.FullZero(ArryMeasurement(1), 3)
                        Else
                            sCangm = gen.FullSpaceFront(ArryMeasurement(0), 9)
                            sCangmDec = "000"
                        End If

                        sCargoType = gen.FullSpace(Dr("cargo_type").ToString, 1)
                        sCargoMove = gen.FullSpace(Dr("cargo_movment").ToString, 1)
                        sWtUnit = gen.FullSpace(Dr("wt_unit").ToString, 3)
                        sMeasureUnit = gen.FullSpace(Dr("measurement_unit").ToString, 3)
                        ' The H02 line is 3 + 35 + 12 + 3 + 3 + 9 + 3 + 3 + 5 + 1 + 1 = 78
                        ' characters. In order these are the bill, weight integer and decimals,
                        ' weight unit, measurement integer and decimals, measurement unit,
                        ' delivery place, cargo type and cargo movement.
                        sDetail = "H02" & sBL35 & sCangw & sCangwDec & sWtUnit & sCangm & sCangmDec & sMeasureUnit _
                        & sDeliveryPlace & sCargoType & sCargoMove
                        If IO.File.Exists(sFileName) Then
                            Wlog.AppendLog(sFileName, sDetail)
                        Else
                            Wlog.WriteLog(sFileName, sDetail)
                        End If

                        Dim ds3 As New DataSet
                        Dim dt3 As New DataTable

                        ' Freight rows are matched on the same reference and bill number. If there
                        ' are several, each one overwrites the charge fields, so the H03 line
                        ' shows the last row.
                        sSQL = "Select * from hman_freight_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(sBL, "'", "''") & "'"
                        ds3 = Conn.SelectDataset(sSQL, "SelF", SqlConn)
                        dt3 = ds3.Tables("SelF")
                        If dt3.Rows.Count > 0 Then
                            For Each Dr3 In dt3.Rows
                                ArryTotalFr = Split(gen.FormatNumber(Dr3("total_freight").ToString, "2"), ".")
                                Cnt = UBound(ArryTotalFr)
                                If Cnt > 0 Then
                                    ' The integer part is widened to 14 with gen.FullSpaceFront,
                                    ' and Mid then takes characters 5 to 14, which are the last
                                    ' 10. For example, "1234" becomes ten characters ending in
                                    ' 1234. An integer part longer than 10 digits loses its
                                    ' leading digits.
                                    sTotalFr9 = Mid(gen.FullSpaceFront(ArryTotalFr(0), 14), 5, 10)
                                    ' The decimal part gets a width of 2 here, not 3 as in H02.
                                    ' "00" is used when the formatted number has no point.
                                    sTotalFr10 = gen.FullZero(ArryTotalFr(1), 2)
                                Else
                                    sTotalFr9 = Mid(gen.FullSpaceFront(ArryTotalFr(0), 14), 5, 10)
                                    sTotalFr10 = "00"
                                End If

                                ArryBasic_Freight = Split(gen.FormatNumber(Dr3("basic_freight").ToString, "2"), ".")
                                Cnt = UBound(ArryBasic_Freight)
                                If Cnt > 0 Then
                                    sBasic9 = Mid(gen.FullSpaceFront(ArryBasic_Freight(0), 14), 5, 10)
                                    sBasic10 = gen.FullZero(ArryBasic_Freight(1), 2)
                                Else
                                    sBasic9 = Mid(gen.FullSpaceFront(ArryBasic_Freight(0), 14), 5, 10)
                                    sBasic10 = "00"
                                End If

                                ArryBaf = Split(gen.FormatNumber(Dr3("baf").ToString, "2"), ".")
                                Cnt = UBound(ArryBaf)
                                If Cnt > 0 Then
                                    sBaf9 = Mid(gen.FullSpaceFront(ArryBaf(0), 14), 5, 10)
                                    sBaf10 = gen.FullZero(ArryBaf(1), 2)
                                Else
                                    sBaf9 = Mid(gen.FullSpaceFront(ArryBaf(0), 14), 5, 10)
                                    sBaf10 = "00"
                                End If

                                ArryCaf = Split(gen.FormatNumber(Dr3("caf").ToString, "2"), ".")
                                Cnt = UBound(ArryCaf)
                                If Cnt > 0 Then
                                    sCaf9 = Mid(gen.FullSpaceFront(ArryCaf(0), 14), 5, 10)
                                    sCaf10 = gen.FullZero(ArryCaf(1), 2)
                                Else
                                    sCaf9 = Mid(gen.FullSpaceFront(ArryCaf(0), 14), 5, 10)
                                    sCaf10 = "00"
                                End If

                                ArryThc = Split(gen.FormatNumber(Dr3("thc_charge").ToString, "2"), ".")
                                Cnt = UBound(ArryThc)
                                If Cnt > 0 Then
                                    sThc9 = Mid(gen.FullSpaceFront(ArryThc(0), 14), 5, 10)
                                    sThc10 = gen.FullZero(ArryThc(1), 2)
                                Else
                                    sThc9 = Mid(gen.FullSpaceFront(ArryThc(0), 14), 5, 10)
                                    sThc10 = "00"
                                End If

                                ArryCyCharge = Split(gen.FormatNumber(Dr3("cy_charge").ToString, "2"), ".")
                                Cnt = UBound(ArryCyCharge)
                                If Cnt > 0 Then
                                    sCy9 = Mid(gen.FullSpaceFront(ArryCyCharge(0), 14), 5, 10)
                                    sCy10 = gen.FullZero(ArryCyCharge(1), 2)
                                Else
                                    sCy9 = Mid(gen.FullSpaceFront(ArryCyCharge(0), 14), 5, 10)
                                    sCy10 = "00"
                                End If

                                ArryCFSCharge = Split(gen.FormatNumber(Dr3("cfs_charge").ToString, "2"), ".")
                                Cnt = UBound(ArryCFSCharge)
                                If Cnt > 0 Then
                                    sCfs9 = Mid(gen.FullSpaceFront(ArryCFSCharge(0), 14), 5, 10)
                                    sCfs10 = gen.FullZero(ArryCFSCharge(1), 2)
                                Else
                                    sCfs9 = Mid(gen.FullSpaceFront(ArryCFSCharge(0), 14), 5, 10)
                                    sCfs10 = "00"
                                End If

                                ' Each charge has its own 3-character currency field, taken
                                ' straight from the freight row.
                                sCurTot = gen.FullSpace(Dr3("currency_total_freight").ToString, 3)
                                sCurBasic = gen.FullSpace(Dr3("currency_basic_freight").ToString, 3)
                                sCurBaf = gen.FullSpace(Dr3("currency_baf").ToString, 3)
                                sCurCaf = gen.FullSpace(Dr3("currency_caf").ToString, 3)
                                sCurThc = gen.FullSpace(Dr3("currency_thc").ToString, 3)
                                sCurCY = gen.FullSpace(Dr3("currency_cy").ToString, 3)
                                sCurCFS = gen.FullSpace(Dr3("currency_cfs").ToString, 3)
                            Next
                        End If

                        ' The H03 line holds seven charges, each as 10 integer, 2 decimal and 3
                        ' currency characters, giving 3 + 7 × 15 = 108 characters. The charges run
                        ' in this order: total, basic, BAF, CAF, THC, CY, CFS.
                        sDetail = "H03" _
                        & sTotalFr9 & sTotalFr10 & sCurTot & sBasic9 & sBasic10 & sCurBasic _
                        & sBaf9 & sBaf10 & sCurBaf

                        sDetail = sDetail _
                        & sCaf9 & sCaf10 & sCurCaf & sThc9 & sThc10 & sCurThc _
                        & sCy9 & sCy10 & sCurCY & sCfs9 & sCfs10 & sCurCFS
                        If IO.File.Exists(sFileName) Then
                            Wlog.AppendLog(sFileName, sDetail)
                        Else
                            Wlog.WriteLog(sFileName, sDetail)
                        End If

                        Dim sSQL2 As String = ""
                        Dim ds2 As New DataSet
                        Dim dt2 As New DataTable
                        Dim sShipperDesc As String = ""

                        ' Quotes are doubled at this point because sShipper is later spliced
                        ' unchanged into the customer query.
                        sShipper = Replace(Dr("shipping_code").ToString, "'", "''")
                        sShipperCountry = Trim(Dr("shipper_country").ToString)
                        sShipperAddress = gen.FullSpace(Mid(Trim(Dr("shipper_detail").ToString), 1, 70), 70)
                        ' The shipper's full description, cut and widened to 175, is the text that
                        ' is checked and written in H04.
                        sShipperDesc = gen.FullSpace(Mid(Trim(Dr("shipper_all_desc").ToString), 1, 175), 175)

                        ' When the bill row has no shipper country and a shipper code is present,
                        ' the country and address come from the matching customer record. If
                        ' several customer rows match, the last one wins. With neither a country
                        ' nor a code, the address falls back to the bill's own shipper_detail
                        ' text.
                        If sShipperCountry = "" Then
                            If sShipper <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL2 = "Select * From customer Where cust_code = '" & sShipper & "'"
                                ds2 = Conn.SelectDataset(sSQL2, "shipper", SqlConn)
                                dt2 = ds2.Tables("shipper")
                                For Each Dr3 In dt2.Rows
                                    ' The customer country is widened to 2 characters, which is
                                    ' the width of the country field in H04.
                                    sShipperCountry = gen.FullSpace(Trim(Dr3("cust_country").ToString), 2)
                                    sShipperAddress2 = gen.FullSpace(Mid(Trim(Dr3("cust_address").ToString), 1, 70), 70) _
                                    & gen.FullSpace(Mid(Trim(Dr3("district").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("sub_province").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("province").ToString), 1, 35), 35)
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sShipperAddress2 = gen.FullSpace(Mid(sShipperAddress, 1, 175), 175)
                            End If
                        Else
                            If sShipper <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL2 = "Select * From customer Where cust_code = '" & sShipper & "'"
                                ds2 = Conn.SelectDataset(sSQL2, "shipper", SqlConn)
                                dt2 = ds2.Tables("shipper")
                                For Each Dr3 In dt2.Rows
                                    ' The row already has a country, so only the four-part
                                    ' customer address is built: 70 for the address and 35 each
                                    ' for district, sub-province and province, making 175.
                                    sShipperAddress2 = gen.FullSpace(Mid(Trim(Dr3("cust_address").ToString), 1, 70), 70) _
                                    & gen.FullSpace(Mid(Trim(Dr3("district").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("sub_province").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("province").ToString), 1, 35), 35)
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sShipperAddress2 = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If
                        End If

                        ' A country that is still empty after the lookup becomes a 2-character
                        ' blank, so H04 keeps its width of 3 + 2 + 175 = 180.
                        If sShipperCountry = "" Then
                            sShipperCountry = gen.FullSpace("", 2)
                        End If

                        ' Field is set only when a special character is found, so the message
                        ' names the description that failed.
                        SpecialChar = FindSpecialChars(sShipperDesc)
                        If Trim(SpecialChar) = "" Then
                        Else
                            Field = "Shipper"
                        End If
                        If Trim(SpecialChar) = "" Then
                            ' The length passed to Mid is the trimmed length minus 2, so the last
                            ' two characters of the trimmed description are dropped. A trimmed
                            ' description of 0 or 1 characters gives an empty, padded field.
                            sDetail = "H04" & sShipperCountry & gen.FullSpace(Mid(sShipperDesc, 1, Math.Max(Len(Trim(sShipperDesc)) - 2, 0)), 175)
                        Else
                            ' After the file is deleted, Exit For leaves the loop over this bill's
                            ' rows. The check that follows the loop then ends the whole export,
                            ' and no completion message is shown.
                            MsgBox("Find Special Charecter in BL : " & Trim(sBL35) & " ,Field : " & Field & " ,Special Character is : ( " & SpecialChar & " )")
                            IO.File.Delete(sFileName)
                            Exit For
                        End If

                        If IO.File.Exists(sFileName) Then
                            Wlog.AppendLog(sFileName, sDetail)
                        Else
                            Wlog.WriteLog(sFileName, sDetail)
                        End If

                        Dim sConsigneeDesc As String = ""
                        ' The consignee is handled the same way as the shipper, using the cnee
                        ' columns of the bill row and the customer table. The result is written as
                        ' H05.
                        sConsignee = Replace(Dr("consignee_code").ToString, "'", "''")
                        sConsigneeCountry = Trim(Dr("cnee_country").ToString)
                        sConsigneeAddress = gen.FullSpace(Mid(Trim(Dr("cnee_detail").ToString), 1, 70), 70)
                        sConsigneeDesc = gen.FullSpace(Mid(Trim(Dr("consignee_all_desc").ToString), 1, 175), 175)

                        If sConsigneeCountry = "" Then
                            If sConsignee <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL2 = "Select * From customer Where cust_code = '" & sConsignee & "'"
                                ds2 = Conn.SelectDataset(sSQL2, "cnee", SqlConn)
                                dt2 = ds2.Tables("cnee")
                                For Each Dr3 In dt2.Rows
                                    sConsigneeCountry = gen.FullSpace(Trim(Dr3("cust_country").ToString), 2)
                                    sConsigneeAddress2 = gen.FullSpace(Mid(Trim(Dr3("cust_address").ToString), 1, 70), 70) _
                                    & gen.FullSpace(Mid(Trim(Dr3("district").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("sub_province").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("province").ToString), 1, 35), 35)
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sConsigneeAddress2 = gen.FullSpace(Mid(sConsigneeAddress, 1, 175), 175)
                            End If
                        Else
                            If sConsignee <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL2 = "Select * From customer Where cust_code = '" & sConsignee & "'"
                                ds2 = Conn.SelectDataset(sSQL2, "cnee", SqlConn)
                                dt2 = ds2.Tables("cnee")
                                For Each Dr3 In dt2.Rows
                                    sConsigneeAddress2 = gen.FullSpace(Mid(Trim(Dr3("cust_address").ToString), 1, 70), 70) _
                                    & gen.FullSpace(Mid(Trim(Dr3("district").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("sub_province").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("province").ToString), 1, 35), 35)
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sConsigneeAddress2 = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If
                        End If

                        If sConsigneeCountry = "" Then
                            sConsigneeCountry = gen.FullSpace("", 2)
                        End If

                        SpecialChar = FindSpecialChars(sConsigneeDesc)
                        If Trim(SpecialChar) = "" Then
                        Else
                            Field = "Consignee"
                        End If
                        If Trim(SpecialChar) = "" Then
                            ' The H05 line drops the last two trimmed characters in the same way
                            ' as H04, and is also 180 characters.
                            sDetail = "H05" & sConsigneeCountry & gen.FullSpace(Mid(sConsigneeDesc, 1, Math.Max(Len(Trim(sConsigneeDesc)) - 2, 0)), 175)
                        Else
                            MsgBox("Find Special Charecter in BL : " & Trim(sBL35) & " ,Field : " & Field & " ,Special Character is : ( " & SpecialChar & " )")
                            IO.File.Delete(sFileName)
                            Exit For
                        End If

                        If IO.File.Exists(sFileName) Then
                            Wlog.AppendLog(sFileName, sDetail)
                        Else
                            Wlog.WriteLog(sFileName, sDetail)
                        End If

                        Dim sNotifyDesc As String = ""
                        ' The notify party follows the same pattern, using the notify columns, and
                        ' its result is written as H06.
                        sNotify = Replace(Dr("notify_code").ToString, "'", "''")
                        sNotifyCountry = Trim(Dr("notify_country").ToString)
                        sNotifyAddress = gen.FullSpace(Mid(Trim(Dr("notify_detail").ToString), 1, 70), 70)
                        sNotifyDesc = gen.FullSpace(Mid(Trim(Dr("notify_all_desc").ToString), 1, 175), 175)

                        If sNotifyCountry = "" Then
                            If sNotify <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL2 = "Select * From customer Where cust_code = '" & sNotify & "'"
                                ds2 = Conn.SelectDataset(sSQL2, "noti", SqlConn)
                                dt2 = ds2.Tables("noti")
                                For Each Dr3 In dt2.Rows
                                    sNotifyCountry = gen.FullSpace(Trim(Dr3("cust_country").ToString), 2)
                                    sNotifyAddress2 = gen.FullSpace(Mid(Trim(Dr3("cust_address").ToString), 1, 70), 70) _
                                    & gen.FullSpace(Mid(Trim(Dr3("district").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("sub_province").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("province").ToString), 1, 35), 35)
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sNotifyAddress2 = gen.FullSpace(Mid(sNotifyAddress, 1, 175), 175)
                            End If
                        Else
                            If sNotify <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                sSQL2 = "Select * From customer Where cust_code = '" & sNotify & "'"
                                ds2 = Conn.SelectDataset(sSQL2, "shipper", SqlConn)
                                dt2 = ds2.Tables("shipper")
                                For Each Dr3 In dt2.Rows
                                    sNotifyAddress2 = gen.FullSpace(Mid(Trim(Dr3("cust_address").ToString), 1, 70), 70) _
                                    & gen.FullSpace(Mid(Trim(Dr3("district").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("sub_province").ToString), 1, 35), 35) _
                                    & gen.FullSpace(Mid(Trim(Dr3("province").ToString), 1, 35), 35)
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sNotifyAddress2 = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If
                        End If

                        ' As for the shipper and consignee, a missing country is filled with two
                        ' blanks to keep the fixed width.
                        If sNotifyCountry = "" Then
                            sNotifyCountry = gen.FullSpace("", 2)
                        End If

                        SpecialChar = FindSpecialChars(sNotifyDesc)
                        If Trim(SpecialChar) = "" Then
                        Else
                            Field = "Notify Party"
                        End If
                        If Trim(SpecialChar) = "" Then
                            ' This uses the trimmed length, as for H04 and H05. The cut is
                            ' measured from the end of the text rather than from the padded
                            ' width.
                            sDetail = "H06" & sNotifyCountry & gen.FullSpace(Mid(sNotifyDesc, 1, Math.Max(Len(Trim(sNotifyDesc)) - 2, 0)), 175)
                        Else
                            MsgBox("Find Special Charecter in BL : " & Trim(sBL35) & " ,Field : " & Field & " ,Special Character is : ( " & SpecialChar & " )")
                            IO.File.Delete(sFileName)
                            Exit For
                        End If

                        If IO.File.Exists(sFileName) Then
                            Wlog.AppendLog(sFileName, sDetail)
                        Else
                            Wlog.WriteLog(sFileName, sDetail)
                        End If

                        ' The package count is formatted with 2 decimals and given a width of 7
                        ' through gen.FullSpaceFront, so a count of 12 takes the form 12.00 in
                        ' that field. The H07 line is 3 + 7 + 3 = 13 characters.
                        sPackageNo = gen.FullSpaceFront(gen.FormatNumber(Dr("no_of_pkg").ToString, "2"), 7)
                        sPackageType = gen.FullSpace(Trim(Dr("pkg_unit").ToString), 3)

                        sDetail = "H07" & sPackageNo & sPackageType

                        If IO.File.Exists(sFileName) Then
                            Wlog.AppendLog(sFileName, sDetail)
                        Else
                            Wlog.WriteLog(sFileName, sDetail)
                        End If

                        ' A blank goods description ends the export at once with Exit Sub, after
                        ' the partly written file has been deleted. The special-character path
                        ' instead leaves the row loop first.
                        If Trim(Dr("goods_desc").ToString) = "" Then
                            MsgBox("BL : " & sBL35 & " Goods Description ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sFileName)
                            Exit Sub
                        Else
                            ' Line breaks are stripped so that the description fits on H08 records
                            ' without breaking a record across lines. CrLf pairs are removed
                            ' first, and lone CR or LF characters after that.
                            GoodsDesc = Replace(Trim(Dr("goods_desc").ToString), vbCrLf, "")
                            GoodsDesc = Replace(GoodsDesc, vbCr, "")
                            GoodsDesc = Replace(GoodsDesc, vbLf, "")
                        End If

                        SpecialChar = FindSpecialChars(GoodsDesc)
                        If Trim(SpecialChar) = "" Then
                        Else
                            Field = "Goods Description"
                        End If

                        If Trim(SpecialChar) = "" Then
                            GoodsDesc = GoodsDesc
                        Else
                            MsgBox("Find Special Charecter in BL : " & Trim(sBL35) & " ,Field : " & Field & " ,Special Character is : ( " & SpecialChar & " )")
                            IO.File.Delete(sFileName)
                            Exit For
                        End If

                        Dim sgoods1 As String = ""
                        ' The goods text is written in chunks of 280, with at most three H08
                        ' lines. For example, 600 characters give lines for 1–280, 281–560 and
                        ' 561–600, the last one padded to 280. Text beyond 840 characters is not
                        ' written.
                        sgoods1 = gen.FullSpace(Mid(GoodsDesc, 1, 280), 280)
                        sDetail = "H08" & sgoods1
                        If IO.File.Exists(sFileName) Then
                            Wlog.AppendLog(sFileName, sDetail)
                        Else
                            Wlog.WriteLog(sFileName, sDetail)
                        End If
                        If Len(GoodsDesc) > 280 Then
                            sgoods1 = gen.FullSpace(Mid(GoodsDesc, 281, 280), 280)
                            sDetail = "H08" & sgoods1
                            If IO.File.Exists(sFileName) Then
                                Wlog.AppendLog(sFileName, sDetail)
                            Else
                                Wlog.WriteLog(sFileName, sDetail)
                            End If
                        End If
                        If Len(GoodsDesc) > 560 Then
                            sgoods1 = gen.FullSpace(Mid(GoodsDesc, 561, 280), 280)
                            sDetail = "H08" & sgoods1
                            If IO.File.Exists(sFileName) Then
                                Wlog.AppendLog(sFileName, sDetail)
                            Else
                                Wlog.WriteLog(sFileName, sDetail)
                            End If
                        End If

                        Dim ds4 As New DataSet
                        Dim dt4 As New DataTable
                        ' Each container row writes one H09 line of 3 + 12 + 3 + 4 = 22
                        ' characters: container number, IMO class cut to 3, and UN number widened
                        ' to 4. A bill with no container rows writes no H09 line.
                        sSQL = "Select * from hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(sBL, "'", "''") & "'"
                        ds4 = Conn.SelectDataset(sSQL, "Selcont", SqlConn)
                        dt4 = ds4.Tables("Selcont")
                        Dim sContainerNo As String = gen.FullSpace("", 12)
                        Dim sUnNo As String = gen.FullSpace("", 3)
                        Dim sImoClass As String = gen.FullSpace("", 4)
                        Dim rowcnt As Integer = 0
                        rowcnt = dt4.Rows.Count
                        For Each Dr4 In dt4.Rows
                            sContainerNo = gen.FullSpace(Mid(Trim(Dr4("container_no").ToString), 1, 12), 12)
                            sImoClass = gen.FullSpace(Mid(Dr4("imo_class").ToString, 1, 3), 3)
                            sUnNo = gen.FullSpace(Dr4("un_no").ToString, 4)
                            sDetail = "H09" & sContainerNo & sImoClass & sUnNo

                            If IO.File.Exists(sFileName) Then
                                Wlog.AppendLog(sFileName, sDetail)
                            Else
                                Wlog.WriteLog(sFileName, sDetail)
                            End If
                        Next

                        ' Blank marks are handled like a blank goods description: a message,
                        ' deletion of the file, and an immediate exit from the handler.
                        If Trim(Dr("marks_no").ToString) = "" Then
                            MsgBox("BL : " & sBL35 & " Mark No. ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sFileName)
                            Exit Sub
                        Else
                            ' As with the goods text, line breaks are stripped so that the marks
                            ' fit on H10 records.
                            MarkNo = Replace(Trim(Dr("marks_no").ToString), vbCrLf, "")
                            MarkNo = Replace(MarkNo, vbCr, "")
                            MarkNo = Replace(MarkNo, vbLf, "")
                        End If

                        SpecialChar = FindSpecialChars(MarkNo)
                        If Trim(SpecialChar) = "" Then
                        Else
                            Field = "Mark No."
                        End If

                        If Trim(SpecialChar) = "" Then
                            MarkNo = MarkNo
                        Else
                            MsgBox("Find Special Charecter in BL : " & Trim(sBL35) & " ,Field : " & Field & " ,Special Character is : ( " & SpecialChar & " )")
                            IO.File.Delete(sFileName)
                            Exit For
                        End If

                        Dim sMark1 As String = ""
                        ' Marks are written in chunks of 210, with at most three H10 lines. For
                        ' example, 450 characters give lines for 1–210, 211–420 and 421–450.
                        ' Anything past 630 characters is not written.
                        sMark1 = gen.FullSpace(Mid(MarkNo, 1, 210), 210)
                        sDetail = "H10" & sMark1
                        If IO.File.Exists(sFileName) Then
                            Wlog.AppendLog(sFileName, sDetail)
                        Else
                            Wlog.WriteLog(sFileName, sDetail)
                        End If
                        If Len(Trim(MarkNo)) > 210 Then
                            sMark1 = gen.FullSpace(Mid(MarkNo, 211, 210), 210)
                            sDetail = "H10" & sMark1
                            If IO.File.Exists(sFileName) Then
                                Wlog.AppendLog(sFileName, sDetail)
                            Else
                                Wlog.WriteLog(sFileName, sDetail)
                            End If
                        End If
                        If Len(Trim(MarkNo)) > 420 Then
                            sMark1 = gen.FullSpace(Mid(MarkNo, 421, 210), 210)
                            sDetail = "H10" & sMark1
                            If IO.File.Exists(sFileName) Then
                                Wlog.AppendLog(sFileName, sDetail)
                            Else
                                Wlog.WriteLog(sFileName, sDetail)
                            End If
                        End If
                    Next
                End If
                ' This runs after every list item. A non-blank SpecialChar here means the row loop
                ' was left on a special character, so the handler returns without the completion
                ' messages and sets the form-level sXML to False.
                If Trim(SpecialChar) <> "" Then
                    sXML = False
                    Exit Sub
                End If
            Next

            ' The completion messages depend on the form-level sXML flag, which this handler sets
            ' only on the special-character path, where it returns straight away.
            If sXML = False Then
                MsgBox("Export File Complete : " & ChkRec.ToString & " B/L(s)")
                MsgBox("Export File To : " & sFileName & " Already")
            End If

        Catch ex As Exception
            ' Any exception, such as a missing shipagent row, only shows its message. The file is
            ' not deleted here, so lines written before the failure stay in it.
            MsgBox(ex.Message)
        End Try
    End Sub
End Class
