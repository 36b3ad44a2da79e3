' Builds a fixed-width flat file for the bills of lading checked in lsMMAN and writes it to the
' path stored in the profile table. A single Click handler does all the work. It first writes one
' header line from the form fields. Then, for each checked BL, it reads the hman_bl_edi row,
' resolves the shipper, consignee, notify and receipt parties against the customer table, reads
' freight from hman_freight_det, and writes one long BL line followed by one line per
' hman_cont_det container. Every line goes through Wlog: AppendLog once the file exists, WriteLog
' before that. Most failed checks show a message, delete the output file and leave the handler.
Imports System.Xml
Imports System.IO
Imports System.Data.SqlClient
Imports Eman
Partial Public Class frmMMAN
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole export when the button is clicked. Every table read after the profile is
    ''' keyed on txRefno.Text together with a BL number, so the reference number shown on the form
    ''' decides which stored data ends up in the file.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        ' Nothing happens unless at least one list item is checked. The message and exit come
        ' before any query runs or any file is touched.
        If lsMMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If
        ' stError and strMSG1 are declared outside the BL loop. The special-character result of
        ' the last BL processed decides, after the loop, whether the completion messages appear.
        Dim strSql, strValue, strLine, strBLLine, strContLine, strMSG1, stError As String
        Dim Type_view As DataSet
        Dim Type_tab As DataTable
        strSql = "" : strValue = "" : strLine = "" : strBLLine = "" : strContLine = ""
        Type_view = New DataSet
        Type_tab = New DataTable
        stError = "" : strMSG1 = ""
        Try

            strSql = " Select * from profile "
            SqlConn = Conn.OpenConnection("")
            Type_view = Conn.SelectDataset(strSql, "Type", SqlConn)
            Type_tab = Type_view.Tables("Type")
            ' Every profile row is read and each pass overwrites strValue, so the hman_xml_file of
            ' the last row is the output path. If the table has two rows, the second row's path
            ' wins. If it has none, strValue keeps its initial value.
            For Each row As Object In Type_tab.Rows
                strValue = row("hman_xml_file").ToString
            Next
            Conn.CloseConnection(SqlConn)

            ' A file left at that path by an earlier export is deleted first, so the header below
            ' starts a new file instead of being added to the old one. This runs before the
            ' operator, control number and user ID checks, so even a failed check leaves no old
            ' file behind.
            If System.IO.File.Exists(strValue) Then
                Kill(strValue)
            End If

            ' The three required form fields are tested with Trim, so a field holding only spaces
            ' also fails. No file is deleted on these exits because nothing has been written yet.
            If Trim(cbOperator.Text) = "" Then
                MsgBox(" Container Operator ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txRCVNo.Text) = "" Then
                MsgBox(" Receive Control No. ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            If Trim(txUserId.Text) = "" Then
                MsgBox(" XML User ID ไม่บันทึกค่า กรุณาแก้ไข")
                Exit Sub
            End If

            ' The header is built in a fixed order from the widths passed to gen: reference 13,
            ' receive control 17, ship ID 17, ship branch 6 through FullZero, operator 17,
            ' operator branch 6 through FullZero, call sign 35, voyage 17, arrival 8 and user ID
            ' 35. That is 171 characters requested in all.
            strLine = gen.FullSpace(txRefno.Text, 13) & _
                      gen.FullSpace(txRCVNo.Text, 17) & _
                      gen.FullSpace(txShipId.Text, 17) & _
                      gen.FullZero(txShipBranch.Text, 6)

            strLine = strLine & _
                     gen.FullSpace(cbOperator.Text, 17) & _
                     gen.FullZero(txOptBranch.Text, 6) & _
                     gen.FullSpace(txCallsign.Text, 35) & _
                     gen.FullSpace(txVoy.Text, 17)

            ' The arrival date is formatted as yyyyMMdd with the invariant culture. It is
            ' therefore always eight digits in the Gregorian calendar, year first, even on a
            ' machine whose culture uses another calendar or date order.
            strLine = strLine & _
                      gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8) & _
                      gen.FullSpace(txUserId.Text, 35)

            ' The file was deleted above, so this usually takes the WriteLog branch. The same
            ' exists-check is repeated before every later write, so whichever write runs first
            ' creates the file and the rest append.
            If System.IO.File.Exists(strValue) Then
                Wlog.AppendLog(strValue, strLine)
            Else
                Wlog.WriteLog(strValue, strLine)
            End If


            '----------------- Check Total BL Select ---------------------
            Dim CntBL, CurBL As Integer : CntBL = 0
            ' The checked items are counted before the export loop so the loop can tell which BL
            ' is the last one. Only that BL's line ends with "Y" in its final character (strFlag).
            ' Every earlier BL line ends with "N".
            For i As Integer = 0 To lsMMAN.Items.Count - 1
                If lsMMAN.Items(i).Checked = True Then
                    CntBL = CntBL + 1
                End If
            Next

            '----------------- ENd Check Total BL Select -------------------
            CurBL = 0
            ' Items are visited in list order and only checked ones are exported. The BL order in
            ' the file follows the list, not the order in which the user ticked the boxes.
            For xL As Integer = 0 To lsMMAN.Items.Count - 1
                Dim Type_view9 As DataSet
                Dim Type_tab9 As DataTable
                Dim sDataSet As DataSet
                Dim dtCustomer As DataTable

                Dim strSel, strFlag, strBLNo, stBLNo, stPOD, stPOL, stPODO, stPkg, sData As String
                Dim strShipping_code, stShipperCountry, stShipperDetail, stShippingId, stCompanybranch, stShipperAddr, stShipperAddrDetail, stShipperAllRef As String
                Dim stConsigneeId, stConsigneeCountry, stConsignDetail, stConsigneeTax, stCGNCompanybranch, stConsignAddr, stConsignAddrDetail, stConsignAllRef As String
                Dim stNotifyId, stNotifyCountry, stNotifyDetail, stNotifyTax, stNotCompanybranch, stNotifyAddr, stNotifyAddrDetail, stNotifyAllRef As String
                Dim stReceiptTran, stReceiptCountry, stReceiptTranDetail, stTranTax, stTrancompanybranch, stReceiptAddr, stReceiptAddrDetail, stReceiptAllRef As String
                Dim stGoodsDesc, stMarkno, stUCR, stPostCode, stCtype, stCargo, stShed, stUnno, stImo As String
                Dim stGwtUnit, stMearUnit, stPkgUnit, stGwt2, stGwt3, stMear2, stMear3 As String
                Dim basic_freight, baf, caf, thc_charge, cy_charge, cfs_charge, total_freight As String
                Dim total_freight_dec, basic_freight_dec, baf_dec, caf_dec, thc_dec, cy_dec, cfs_dec As String
                Dim currency_total_freight, currency_basic_freight, currency_baf, currency_caf, currency_thc, currency_cy, currency_cfs As String
                Dim asGwt(), asMear(), asTotal(), asBasic(), asBaf(), asCaf(), asThc(), asCy(), asCfs() As String
                Dim iUb As Integer

                ' A local declared inside a VB loop body without an initializer keeps its value
                ' from the previous pass. Each field is therefore reset here; otherwise a BL
                ' without a customer match would carry the previous BL's party data. Fields that
                ' go straight into the line start as gen.FullSpace of an empty text at the width
                ' they take in the line: 70 for a name, 17 for a tax number, 6 for a branch, 186
                ' for an address and 512 for a full reference.
                strSel = ""
                strFlag = "N"
                strBLNo = ""
                stBLNo = ""
                stPOD = ""
                stPOL = ""
                stPODO = ""
                stPkg = ""
                strShipping_code = ""
                stShipperCountry = ""
                stShipperDetail = gen.FullSpace("", 70)
                stShippingId = gen.FullSpace("", 17)
                stCompanybranch = gen.FullSpace("", 6)
                stShipperAddr = gen.FullSpace("", 186)
                stShipperAddrDetail = gen.FullSpace("", 186)
                stShipperAllRef = gen.FullSpace("", 512)
                stConsigneeId = ""
                stConsigneeCountry = ""
                stConsignDetail = gen.FullSpace("", 70)
                stConsigneeTax = gen.FullSpace("", 17)
                stCGNCompanybranch = gen.FullSpace("", 6)
                stConsignAddr = gen.FullSpace("", 186)
                stConsignAddrDetail = gen.FullSpace("", 186)
                stConsignAllRef = gen.FullSpace("", 512)
                stNotifyId = ""
                stNotifyCountry = ""
                stNotifyDetail = gen.FullSpace("", 70)
                stNotifyTax = gen.FullSpace("", 17)
                stNotCompanybranch = gen.FullSpace("", 6)
                stNotifyAddr = gen.FullSpace("", 186)
                stNotifyAddrDetail = gen.FullSpace("", 186)
                stNotifyAllRef = gen.FullSpace("", 512)
                stReceiptTran = ""
                stReceiptCountry = ""
                stReceiptTranDetail = gen.FullSpace("", 70)
                stTranTax = gen.FullSpace("", 17)
                stTrancompanybranch = gen.FullSpace("", 6)
                stReceiptAddr = gen.FullSpace("", 186)
                stReceiptAddrDetail = gen.FullSpace("", 186)
                stReceiptAllRef = gen.FullSpace("", 512)
                stGoodsDesc = "" : stMarkno = "" : stUCR = "" : stPostCode = ""
                stCtype = "" : stCargo = "" : stShed = "" : stUnno = "" : stImo = ""
                stGwtUnit = "" : stMearUnit = "" : stPkgUnit = ""
                stGwt2 = "" : stGwt3 = "" : stMear2 = "" : stMear3 = ""
                ' Freight amounts start as blanks of width 14, their decimals as width 2 and their
                ' currencies as width 3. A BL without a hman_freight_det row still fills its seven
                ' freight groups of 19 characters each, 133 in all.
                total_freight = gen.FullSpace("", 14) : basic_freight = gen.FullSpace("", 14) : baf = gen.FullSpace("", 14) : caf = gen.FullSpace("", 14) : thc_charge = gen.FullSpace("", 14) : cy_charge = gen.FullSpace("", 14) : cfs_charge = gen.FullSpace("", 14)
                total_freight_dec = gen.FullSpace("", 2) : basic_freight_dec = gen.FullSpace("", 2) : baf_dec = gen.FullSpace("", 2) : caf_dec = gen.FullSpace("", 2) : thc_dec = gen.FullSpace("", 2) : cy_dec = gen.FullSpace("", 2) : cfs_dec = gen.FullSpace("", 2)
                currency_total_freight = gen.FullSpace("", 3) : currency_basic_freight = gen.FullSpace("", 3) : currency_baf = gen.FullSpace("", 3) : currency_caf = gen.FullSpace("", 3) : currency_thc = gen.FullSpace("", 3) : currency_cy = gen.FullSpace("", 3) : currency_cfs = gen.FullSpace("", 3)

                ' Unchecked items skip the whole body, including the CurBL count. The BL number is
                ' taken from the second column, SubItems index 1, of the list row.
                If lsMMAN.Items(xL).Checked = True Then
                    strBLNo = lsMMAN.Items(xL).SubItems.Item(1).Text

                    SqlConn = Conn.OpenConnection("")
                    ' Single quotes in the reference and BL number are doubled before they are
                    ' placed in the SQL text. The same keys are used again for the freight and
                    ' container queries.
                    strSel = "Select * from hman_bl_edi where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(strBLNo, "'", "''") & "'"
                    ds = Conn.SelectDataset(strSel, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    Conn.CloseConnection(SqlConn)

                    ' Each SelBL row overwrites the same locals, so if several rows match, the
                    ' last row's values are written. If none matches, the locals keep their reset
                    ' values and the POL check after this loop stops the export.
                    For Each dr In dt.Rows
                        ' stBLNo is built from the list text, not the row, and is only set inside
                        ' this loop. With no matching row, the later messages show it empty.
                        stBLNo = gen.FullSpace(strBLNo, 35)
                        stPOD = gen.FullSpace(dr("port_of_discharge").ToString, 5)
                        stPOL = gen.FullSpace(dr("pol").ToString, 5)
                        stPODO = gen.FullSpace(dr("delivery_place").ToString, 5)

                        ' Gross weight must be non-blank and not the text "0". Failing deletes the
                        ' file written so far, header included, because Kill removes the whole
                        ' output file.
                        If Trim(dr("gwt").ToString) = "" OrElse dr("gwt").ToString = "0" Then
                            MsgBox("BL : " & stBLNo & " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(strValue)
                            Exit Sub
                        End If

                        ' The weight is formatted with two decimals and split at the decimal
                        ' point. If the formatted text were "1250.50", asGwt would be {"1250",
                        ' "50"} and UBound 1, giving the 8-wide integer part from FullSpaceFront
                        ' and a 3-wide decimal part from FullZero. With no point in the text,
                        ' UBound is 0 and the decimal part is set to "000".
                        asGwt = Split(gen.FormatNumber(dr("gwt").ToString, "2"), ".")
                        iUb = UBound(asGwt)
                        If iUb > 0 Then
                            stGwt2 = gen.FullSpaceFront(asGwt(0), 8)
                            stGwt3 = gen.FullZero(asGwt(1), 3)
                        Else
                            stGwt2 = gen.FullSpaceFront(asGwt(0), 8)
                            stGwt3 = "000"
                        End If

                        ' Measurement is split the same way into an 8-wide integer part and a
                        ' 3-wide decimal part. It is not checked for blank or zero first, so
                        ' whatever gen.FormatNumber returns for it is what gets split.
                        asMear = Split(gen.FormatNumber(dr("measurement").ToString, "2"), ".")
                        iUb = UBound(asMear)
                        If iUb > 0 Then
                            stMear2 = gen.FullSpaceFront(asMear(0), 8)
                            stMear3 = gen.FullZero(asMear(1), 3)
                        Else
                            stMear2 = gen.FullSpaceFront(asMear(0), 8)
                            stMear3 = "000"
                        End If

                        ' The package count has the same blank and "0" test as gross weight, and
                        ' failing it also deletes the file.
                        If Trim(dr("no_of_pkg").ToString) = "" OrElse dr("no_of_pkg").ToString = "0" Then
                            MsgBox("BL : " & stBLNo & " No. of Package ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(strValue)
                            Exit Sub
                        End If

                        ' The package count is formatted with two decimals and then given an
                        ' 8-wide slot through FullSpaceFront as one piece. Weight and measurement,
                        ' by contrast, keep their decimals in a separate field.
                        stPkg = gen.FullSpaceFront(gen.FormatNumber(dr("no_of_pkg").ToString, "2"), 8)

                        sData = ""
                        sDataSet = New DataSet
                        dtCustomer = New DataTable

                        '------------------ For Shipper -----------------------
                        strShipping_code = Replace(dr("shipping_code").ToString, "'", "''")
                        ' The shipper country on the BL row decides which of four paths builds the
                        ' address: with or without a country, each with or without a shipping code
                        ' to look up in the customer table.
                        stShipperCountry = Trim(dr("shipper_country").ToString)

                        ' Doubled quotes in the stored text are turned back into single quotes.
                        ' The text is cut to 70 characters, then CR/LF, CR and LF are removed in
                        ' that order, and the result is given width 70 again. For example, "AB",
                        ' CR/LF, "CD" becomes "ABCD" before the final padding. Removing CR/LF
                        ' first means a pair never leaves a lone half behind.
                        stShipperDetail = Replace(Mid(Trim(dr("shipper_detail").ToString.Replace("''", "'")), 1, 70), vbCrLf, "")
                        stShipperDetail = Replace(stShipperDetail, vbCr, "")
                        stShipperDetail = Replace(stShipperDetail, vbLf, "")
                        stShipperDetail = gen.FullSpace(stShipperDetail, 70)

                        ' The BL's own full-reference text is kept when it is not blank. Only when
                        ' it is blank do the branches below build one from the detail and the
                        ' customer address.
                        stShipperAllRef = Replace(Mid(Trim(dr("shipper_all_desc").ToString), 1, 512), vbCrLf, "")
                        stShipperAllRef = Replace(stShipperAllRef, vbCr, "")
                        stShipperAllRef = Replace(stShipperAllRef, vbLf, "")
                        stShipperAllRef = gen.FullSpace(stShipperAllRef, 512)

                        ' With no country on the BL, the country has to come from the customer
                        ' record, or, when there is no code, it is left out of the address.
                        If stShipperCountry = "" Then

                            If Not strShipping_code = "" Then ' Shipper Code Not Blank Must found Data in Table customer
                                SqlConn = Conn.OpenConnection("")
                                ' The code had its quotes doubled when it was read, so it can be
                                ' embedded in the SQL text as is.
                                sData = "Select * From customer Where cust_code = '" & strShipping_code & "'"
                                sDataSet = Conn.SelectDataset(sData, "shipper", SqlConn)
                                dtCustomer = sDataSet.Tables("shipper")
                                ' If several customer rows share the code, each pass overwrites
                                ' the fields and the last row wins. If none matches, the reset
                                ' blanks stay and the country check never runs.
                                For Each row As Object In dtCustomer.Rows
                                    ' A customer reached because the BL has no country must have
                                    ' one on file. Otherwise the connection is closed, the file is
                                    ' deleted and the export stops.
                                    If Trim(row("cust_country").ToString) = "" Then
                                        MsgBox("BL : " & stBLNo & " Shipper Country ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(strValue)
                                        Exit Sub
                                    End If
                                    ' A blank tax number sends the branch through FullSpace, and a
                                    ' present one through FullZero. Only the shipper section cuts
                                    ' the branch to 6 characters with Mid before that.
                                    stShippingId = gen.FullSpace(Trim(row("company_tax_no").ToString), 17)
                                    If Trim(stShippingId) = "" Then
                                        stCompanybranch = gen.FullSpace(Mid(Trim(row("company_branch").ToString), 1, 6), 6)
                                    Else
                                        stCompanybranch = gen.FullZero(Mid(Trim(row("company_branch").ToString), 1, 6), 6)
                                    End If

                                    ' The 186-character address block is 70 + 35 + 35 + 35 + 9 +
                                    ' 2. On this path only the last 2 characters carry data, the
                                    ' customer's country, and the street, district, province and
                                    ' post code parts stay blank.
                                    stShipperAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(row("cust_country").ToString), 2)
                                    ' The plain-text address joins the customer's address,
                                    ' district, sub-province, province, post code and country.
                                    ' Each part is trimmed and cut to its part width, and the
                                    ' parts are joined with no separators. This text is used only
                                    ' to build the full reference below; it is not written to the
                                    ' file on its own.
                                    stShipperAddrDetail = Trim(Mid(Trim(row("cust_address").ToString), 1, 70)) & Trim(Mid(Trim(row("district").ToString), 1, 35)) & Trim(Mid(Trim(row("sub_province").ToString), 1, 35)) & Trim(Mid(Trim(row("province").ToString), 1, 35)) & Trim(Mid(Trim(row("post_code").ToString), 1, 9)) & Trim(Trim(row("cust_country").ToString))
                                    If Trim(stShipperAllRef) = "" Then
                                        ' The fallback reference is the 70-wide detail, a space
                                        ' and the address text, cut to 512. Because the detail
                                        ' keeps its padding, a short name is followed by its
                                        ' trailing blanks before the address begins. Line breaks
                                        ' are then removed and the width is set to 512 again.
                                        stShipperAllRef = gen.FullSpace(Mid(stShipperDetail & " " & stShipperAddrDetail, 1, 512), 512)
                                        stShipperAllRef = Replace(stShipperAllRef, vbCrLf, "")
                                        stShipperAllRef = Replace(stShipperAllRef, vbCr, "")
                                        stShipperAllRef = Replace(stShipperAllRef, vbLf, "")
                                        stShipperAllRef = gen.FullSpace(stShipperAllRef, 512)
                                    End If
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With neither a country nor a code, the detail, which is at most
                                ' 70 characters, is placed in the 186-wide address slot. It also
                                ' becomes the full reference when the BL had none.
                                stShipperAddr = gen.FullSpace(Mid(stShipperDetail, 1, 186), 186)
                                If Trim(stShipperAllRef) = "" Then
                                    stShipperAllRef = gen.FullSpace(Mid(stShipperDetail, 1, 512), 512)
                                    stShipperAllRef = Replace(stShipperAllRef, vbCrLf, "")
                                    stShipperAllRef = Replace(stShipperAllRef, vbCr, "")
                                    stShipperAllRef = Replace(stShipperAllRef, vbLf, "")
                                    stShipperAllRef = gen.FullSpace(stShipperAllRef, 512)
                                End If
                            End If
                        Else ' Country Not Blank
                            If Not strShipping_code = "" Then ' Shipper Code Not Blank Must found Data in Table customer
                                SqlConn = Conn.OpenConnection("")
                                sData = "Select * From customer Where cust_code = '" & strShipping_code & "'"
                                sDataSet = Conn.SelectDataset(sData, "shipper", SqlConn)
                                dtCustomer = sDataSet.Tables("shipper")
                                ' With a country on the BL, that country is written into the
                                ' address in place of the customer's, and no customer country
                                ' check is made.
                                For Each row As Object In dtCustomer.Rows
                                    stShippingId = gen.FullSpace(Trim(row("company_tax_no").ToString), 17)
                                    If Trim(stShippingId) = "" Then
                                        stCompanybranch = gen.FullSpace(Mid(Trim(row("company_branch").ToString), 1, 6), 6)
                                    Else
                                        stCompanybranch = gen.FullZero(Mid(Trim(row("company_branch").ToString), 1, 6), 6)
                                    End If

                                    stShipperAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(stShipperCountry), 2)
                                    stShipperAddrDetail = Trim(Mid(Trim(row("cust_address").ToString), 1, 70)) & Trim(Mid(Trim(row("district").ToString), 1, 35)) & Trim(Mid(Trim(row("sub_province").ToString), 1, 35)) & Trim(Mid(Trim(row("province").ToString), 1, 35)) & Trim(Mid(Trim(row("post_code").ToString), 1, 9)) & gen.FullSpace(Trim(stShipperCountry), 2)
                                    If Trim(stShipperAllRef) = "" Then
                                        stShipperAllRef = gen.FullSpace(Mid(stShipperDetail & " " & stShipperAddrDetail, 1, 512), 512)
                                        stShipperAllRef = Replace(stShipperAllRef, vbCrLf, "")
                                        stShipperAllRef = Replace(stShipperAllRef, vbCr, "")
                                        stShipperAllRef = Replace(stShipperAllRef, vbLf, "")
                                        stShipperAllRef = gen.FullSpace(stShipperAllRef, 512)
                                    End If
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With a country but no code, the address block is blank except
                                ' for the country in its last 2 characters, and the address text
                                ' is just the country. Here the fallback reference joins the
                                ' detail and the country with no space between them.
                                stShipperAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(stShipperCountry), 2)
                                stShipperAddrDetail = gen.FullSpace(Trim(stShipperCountry), 2)

                                If Trim(stShipperAllRef) = "" Then
                                    stShipperAllRef = gen.FullSpace(Mid(stShipperDetail & stShipperAddrDetail, 1, 512), 512)
                                    stShipperAllRef = Replace(stShipperAllRef, vbCrLf, "")
                                    stShipperAllRef = Replace(stShipperAllRef, vbCr, "")
                                    stShipperAllRef = Replace(stShipperAllRef, vbLf, "")
                                    stShipperAllRef = gen.FullSpace(stShipperAllRef, 512)
                                End If
                            End If
                        End If
                        '----------------- For Consignee ----------------
                        stConsigneeId = Replace(dr("consignee_code").ToString, "'", "''")
                        ' The consignee detail is padded before the line breaks are removed and
                        ' then padded again. Removing a CR/LF pair therefore cannot leave the
                        ' field two characters short of 70.
                        stConsignDetail = gen.FullSpace(Mid(Trim(dr("cnee_detail").ToString.Replace("''", "'")), 1, 70), 70)
                        stConsignDetail = Replace(stConsignDetail, vbCrLf, "")
                        stConsignDetail = Replace(stConsignDetail, vbCr, "")
                        stConsignDetail = Replace(stConsignDetail, vbLf, "")
                        stConsignDetail = gen.FullSpace(stConsignDetail, 70)

                        stConsignAllRef = gen.FullSpace(Mid(Trim(dr("consignee_all_desc").ToString), 1, 512), 512)
                        stConsignAllRef = Replace(stConsignAllRef, vbCrLf, "")
                        stConsignAllRef = Replace(stConsignAllRef, vbCr, "")
                        stConsignAllRef = Replace(stConsignAllRef, vbLf, "")
                        stConsignAllRef = gen.FullSpace(stConsignAllRef, 512)

                        ' The consignee follows the same four paths as the shipper, reading
                        ' cnee_country and consignee_code.
                        stConsigneeCountry = Trim(dr("cnee_country").ToString)
                        If stConsigneeCountry = "" Then

                            If Not stConsigneeId = "" Then ' Consignee Code Not Blank Must found Data in Table customer
                                SqlConn = Conn.OpenConnection("")
                                sData = "Select * From customer Where cust_code = '" & stConsigneeId & "'"
                                sDataSet = Conn.SelectDataset(sData, "consignee", SqlConn)
                                dtCustomer = sDataSet.Tables("consignee")
                                For Each row As Object In dtCustomer.Rows
                                    ' As with the shipper, a customer found because the BL had no
                                    ' country must have a country on file.
                                    If Trim(row("cust_country").ToString) = "" Then
                                        MsgBox("BL : " & stBLNo & " Consignee Country ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(strValue)
                                        Exit Sub
                                    End If

                                    stConsigneeTax = gen.FullSpace(Trim(row("company_tax_no").ToString), 17)
                                    If Trim(stConsigneeTax) = "" Then
                                        ' The consignee branch is passed to gen whole, without the
                                        ' Mid cut to 6 characters used for the shipper.
                                        stCGNCompanybranch = gen.FullSpace(Trim(row("company_branch").ToString), 6)
                                    Else
                                        stCGNCompanybranch = gen.FullZero(Trim(row("company_branch").ToString), 6)
                                    End If

                                    stConsignAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(row("cust_country").ToString), 2)
                                    stConsignAddrDetail = Trim(Mid(Trim(row("cust_address").ToString), 1, 70)) & Trim(Mid(Trim(row("district").ToString), 1, 35)) & Trim(Mid(Trim(row("sub_province").ToString), 1, 35)) & Trim(Mid(Trim(row("province").ToString), 1, 35)) & Trim(Mid(Trim(row("post_code").ToString), 1, 9)) & Trim(Trim(row("cust_country").ToString))
                                    If Trim(stConsignAllRef) = "" Then
                                        stConsignAllRef = gen.FullSpace(Mid(stConsignDetail & " " & stConsignAddrDetail, 1, 512), 512)
                                        stConsignAllRef = Replace(stConsignAllRef, vbCrLf, "")
                                        stConsignAllRef = Replace(stConsignAllRef, vbCr, "")
                                        stConsignAllRef = Replace(stConsignAllRef, vbLf, "")
                                        stConsignAllRef = gen.FullSpace(stConsignAllRef, 512)
                                    End If
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else

                                ' With neither a country nor a code, the consignee detail fills
                                ' the 186-wide address slot and serves as the fallback full
                                ' reference.
                                stConsignAddr = gen.FullSpace(Mid(stConsignDetail, 1, 186), 186)
                                If Trim(stConsignAllRef) = "" Then
                                    stConsignAllRef = gen.FullSpace(Mid(stConsignDetail, 1, 512), 512)
                                    stConsignAllRef = Replace(stConsignAllRef, vbCrLf, "")
                                    stConsignAllRef = Replace(stConsignAllRef, vbCr, "")
                                    stConsignAllRef = Replace(stConsignAllRef, vbLf, "")
                                    stConsignAllRef = gen.FullSpace(stConsignAllRef, 512)
                                End If
                            End If
                        Else
                            If Not stConsigneeId = "" Then ' Consignee Code Not Blank Must found Data in Table customer
                                SqlConn = Conn.OpenConnection("")
                                sData = "Select * From customer Where cust_code = '" & stConsigneeId & "'"
                                sDataSet = Conn.SelectDataset(sData, "consignee", SqlConn)
                                dtCustomer = sDataSet.Tables("consignee")
                                For Each row As Object In dtCustomer.Rows

                                    stConsigneeTax = gen.FullSpace(Trim(row("company_tax_no").ToString), 17)
                                    If Trim(stConsigneeTax) = "" Then
                                        stCGNCompanybranch = gen.FullSpace(Trim(row("company_branch").ToString), 6)
                                    Else
                                        stCGNCompanybranch = gen.FullZero(Trim(row("company_branch").ToString), 6)
                                    End If

                                    ' The BL's consignee country replaces the customer's country
                                    ' in the last 2 characters of the address block and at the end
                                    ' of the address text.
                                    stConsignAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(stConsigneeCountry), 2)
                                    stConsignAddrDetail = Trim(Mid(Trim(row("cust_address").ToString), 1, 70)) & Trim(Mid(Trim(row("district").ToString), 1, 35)) & Trim(Mid(Trim(row("sub_province").ToString), 1, 35)) & Trim(Mid(Trim(row("province").ToString), 1, 35)) & Trim(Mid(Trim(row("post_code").ToString), 1, 9)) & gen.FullSpace(Trim(stConsigneeCountry), 2)
                                    If Trim(stConsignAllRef) = "" Then
                                        stConsignAllRef = gen.FullSpace(Mid(stConsignDetail & " " & stConsignAddrDetail, 1, 512), 512)
                                        stConsignAllRef = Replace(stConsignAllRef, vbCrLf, "")
                                        stConsignAllRef = Replace(stConsignAllRef, vbCr, "")
                                        stConsignAllRef = Replace(stConsignAllRef, vbLf, "")
                                        stConsignAllRef = gen.FullSpace(stConsignAllRef, 512)
                                    End If
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' A country with no code gives a blank address block that ends in
                                ' the country. The fallback reference here keeps the space between
                                ' the detail and the country.
                                stConsignAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(stConsigneeCountry), 2)
                                stConsignAddrDetail = gen.FullSpace(Trim(stConsigneeCountry), 2)

                                If Trim(stConsignAllRef) = "" Then
                                    stConsignAllRef = gen.FullSpace(Mid(stConsignDetail & " " & stConsignAddrDetail, 1, 512), 512)
                                    stConsignAllRef = Replace(stConsignAllRef, vbCrLf, "")
                                    stConsignAllRef = Replace(stConsignAllRef, vbCr, "")
                                    stConsignAllRef = Replace(stConsignAllRef, vbLf, "")
                                    stConsignAllRef = gen.FullSpace(stConsignAllRef, 512)
                                End If
                            End If
                        End If


                        '-------------------------------- Find Notify Party ---------------------------
                        stNotifyId = Replace(dr("notify_code").ToString, "'", "''")
                        ' The notify party repeats the same steps with notify_detail,
                        ' notify_all_desc, notify_country and notify_code.
                        stNotifyDetail = gen.FullSpace(Mid(Trim(dr("notify_detail").ToString.Replace("''", "'")), 1, 70), 70)
                        stNotifyDetail = Replace(stNotifyDetail, vbCrLf, "")
                        stNotifyDetail = Replace(stNotifyDetail, vbCr, "")
                        stNotifyDetail = Replace(stNotifyDetail, vbLf, "")
                        stNotifyDetail = gen.FullSpace(stNotifyDetail, 70)

                        stNotifyAllRef = gen.FullSpace(Mid(Trim(dr("notify_all_desc").ToString), 1, 512), 512)
                        stNotifyAllRef = Replace(stNotifyAllRef, vbCrLf, "")
                        stNotifyAllRef = Replace(stNotifyAllRef, vbCr, "")
                        stNotifyAllRef = Replace(stNotifyAllRef, vbLf, "")
                        stNotifyAllRef = gen.FullSpace(stNotifyAllRef, 512)

                        stNotifyCountry = Trim(dr("notify_country").ToString)
                        If stNotifyCountry = "" Then

                            If Not stNotifyId = "" Then ' Notify Code Not Blank Must found Data in Table customer
                                SqlConn = Conn.OpenConnection("")
                                sData = "Select * From customer Where cust_code = '" & stNotifyId & "'"
                                sDataSet = Conn.SelectDataset(sData, "notify", SqlConn)
                                dtCustomer = sDataSet.Tables("notify")
                                ' The notify lookup has no country check. A customer with a blank
                                ' country gives gen an empty country for the last 2 characters of
                                ' the address block.
                                For Each row As Object In dtCustomer.Rows
                                    stNotifyTax = gen.FullSpace(Trim(row("company_tax_no").ToString), 17)
                                    If Trim(stNotifyTax) = "" Then
                                        stNotCompanybranch = gen.FullSpace(Trim(row("company_branch").ToString), 6)
                                    Else
                                        stNotCompanybranch = gen.FullZero(Trim(row("company_branch").ToString), 6)
                                    End If

                                    stNotifyAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(row("cust_country").ToString), 2)
                                    stNotifyAddrDetail = Trim(Mid(Trim(row("cust_address").ToString), 1, 70)) & Trim(Mid(Trim(row("district").ToString), 1, 35)) & Trim(Mid(Trim(row("sub_province").ToString), 1, 35)) & Trim(Mid(Trim(row("province").ToString), 1, 35)) & Trim(Mid(Trim(row("post_code").ToString), 1, 9)) & Trim(Trim(row("cust_country").ToString))
                                    If Trim(stNotifyAllRef) = "" Then
                                        ' For the notify and receipt parties, the fallback
                                        ' reference joins the detail and the address text with no
                                        ' space between them.
                                        stNotifyAllRef = gen.FullSpace(Mid(stNotifyDetail & stNotifyAddrDetail, 1, 512), 512)
                                        stNotifyAllRef = Replace(stNotifyAllRef, vbCrLf, "")
                                        stNotifyAllRef = Replace(stNotifyAllRef, vbCr, "")
                                        stNotifyAllRef = Replace(stNotifyAllRef, vbLf, "")
                                        stNotifyAllRef = gen.FullSpace(stNotifyAllRef, 512)
                                    End If
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else

                                ' With neither a country nor a code, the notify detail fills the
                                ' 186-wide address slot and is the fallback reference.
                                stNotifyAddr = gen.FullSpace(Mid(stNotifyDetail, 1, 186), 186)
                                If Trim(stNotifyAllRef) = "" Then
                                    stNotifyAllRef = gen.FullSpace(Mid(stNotifyDetail, 1, 512), 512)
                                    stNotifyAllRef = Replace(stNotifyAllRef, vbCrLf, "")
                                    stNotifyAllRef = Replace(stNotifyAllRef, vbCr, "")
                                    stNotifyAllRef = Replace(stNotifyAllRef, vbLf, "")
                                    stNotifyAllRef = gen.FullSpace(stNotifyAllRef, 512)
                                End If

                            End If

                        Else ' Country Not blank
                            If Not stNotifyId = "" Then ' Notify Code Not Blank Must found Data in Table customer
                                SqlConn = Conn.OpenConnection("")
                                sData = "Select * From customer Where cust_code = '" & stNotifyId & "'"
                                sDataSet = Conn.SelectDataset(sData, "notify", SqlConn)
                                dtCustomer = sDataSet.Tables("notify")
                                For Each row As Object In dtCustomer.Rows

                                    stNotifyTax = gen.FullSpace(Trim(row("company_tax_no").ToString), 17)
                                    If Trim(stNotifyTax) = "" Then
                                        stNotCompanybranch = gen.FullSpace(Trim(row("company_branch").ToString), 6)
                                    Else
                                        stNotCompanybranch = gen.FullZero(Trim(row("company_branch").ToString), 6)
                                    End If


                                    ' The BL's notify country replaces the customer's in both the
                                    ' address block and the address text.
                                    stNotifyAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(stNotifyCountry), 2)
                                    stNotifyAddrDetail = Trim(Mid(Trim(row("cust_address").ToString), 1, 70)) & Trim(Mid(Trim(row("district").ToString), 1, 35)) & Trim(Mid(Trim(row("sub_province").ToString), 1, 35)) & Trim(Mid(Trim(row("province").ToString), 1, 35)) & Trim(Mid(Trim(row("post_code").ToString), 1, 9)) & Trim(stNotifyCountry)
                                    If Trim(stNotifyAllRef) = "" Then
                                        stNotifyAllRef = gen.FullSpace(Mid(stNotifyDetail & stNotifyAddrDetail, 1, 512), 512)
                                        stNotifyAllRef = Replace(stNotifyAllRef, vbCrLf, "")
                                        stNotifyAllRef = Replace(stNotifyAllRef, vbCr, "")
                                        stNotifyAllRef = Replace(stNotifyAllRef, vbLf, "")
                                        stNotifyAllRef = gen.FullSpace(stNotifyAllRef, 512)
                                    End If
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' A country with no code gives a blank address block ending in the
                                ' country, and address text that is only the country.
                                stNotifyAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(stNotifyCountry), 2)
                                stNotifyAddrDetail = gen.FullSpace(Trim(stNotifyCountry), 2)

                                If Trim(stNotifyAllRef) = "" Then
                                    stNotifyAllRef = gen.FullSpace(Mid(stNotifyDetail & stNotifyAddrDetail, 1, 512), 512)
                                    stNotifyAllRef = Replace(stNotifyAllRef, vbCrLf, "")
                                    stNotifyAllRef = Replace(stNotifyAllRef, vbCr, "")
                                    stNotifyAllRef = Replace(stNotifyAllRef, vbLf, "")
                                    stNotifyAllRef = gen.FullSpace(stNotifyAllRef, 512)
                                End If
                            End If
                        End If

                        '--------------------- For Receipt ( Transhiment / Final Destination ) ---------
                        stReceiptTran = Replace(dr("applicant_code").ToString, "'", "''")
                        ' The receipt party reads applicant_code, applicant_detail and
                        ' applicant_all_desc, cleaned the same way as the other parties.
                        stReceiptTranDetail = gen.FullSpace(Mid(Trim(dr("applicant_detail").ToString.Replace("''", "'")), 1, 70), 70)
                        stReceiptTranDetail = Replace(stReceiptTranDetail, vbCrLf, "")
                        stReceiptTranDetail = Replace(stReceiptTranDetail, vbCr, "")
                        stReceiptTranDetail = Replace(stReceiptTranDetail, vbLf, "")
                        stReceiptTranDetail = gen.FullSpace(stReceiptTranDetail, 70)

                        stReceiptAllRef = gen.FullSpace(Mid(Trim(dr("applicant_all_desc").ToString), 1, 512), 512)
                        stReceiptAllRef = Replace(stReceiptAllRef, vbCrLf, "")
                        stReceiptAllRef = Replace(stReceiptAllRef, vbCr, "")
                        stReceiptAllRef = Replace(stReceiptAllRef, vbLf, "")
                        stReceiptAllRef = gen.FullSpace(stReceiptAllRef, 512)

                        ' The country for this party is read from the container_opt_branch column
                        ' of the BL row, not from a column named for a country.
                        stReceiptCountry = Trim(dr("container_opt_branch").ToString)
                        If stReceiptCountry = "" Then

                            If Not stReceiptTran = "" Then ' Applicant Code Not Blank Must found Data in Table customer
                                SqlConn = Conn.OpenConnection("")
                                sData = "Select * From customer Where cust_code = '" & stReceiptTran & "'"
                                sDataSet = Conn.SelectDataset(sData, "applicant", SqlConn)
                                dtCustomer = sDataSet.Tables("applicant")
                                For Each row As Object In dtCustomer.Rows

                                    ' A receipt customer must have a tax number, a country and a
                                    ' post code, checked in that order. The first one missing
                                    ' closes the connection, deletes the file and stops the
                                    ' export.
                                    If Trim(row("company_tax_no").ToString) = "" Then
                                        MsgBox("BL : " & stBLNo & " Transhipment Tax no ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(strValue)
                                        Exit Sub
                                    End If

                                    If Trim(row("cust_country").ToString) = "" Then
                                        MsgBox("BL : " & stBLNo & " Transhipment Country ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(strValue)
                                        Exit Sub
                                    End If

                                    If Trim(row("post_code").ToString) = "" Then
                                        MsgBox("BL : " & stBLNo & " Transhipment Postcode ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(strValue)
                                        Exit Sub
                                    End If

                                    stTranTax = gen.FullSpace(Trim(row("company_tax_no").ToString), 17)
                                    If Trim(stTranTax) = "" Then
                                        stTrancompanybranch = gen.FullSpace(Trim(row("company_branch").ToString), 6)
                                    Else
                                        stTrancompanybranch = gen.FullZero(Trim(row("company_branch").ToString), 6)
                                    End If


                                    ' The receipt address is the only party address that carries
                                    ' data before the country. The post code, cut to 9, fills the
                                    ' 9-wide slot, followed by the customer's 2-character country.
                                    stReceiptAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace(Trim(Mid(Trim(row("post_code").ToString), 1, 9)), 9) & gen.FullSpace(Trim(row("cust_country").ToString), 2)
                                    stReceiptAddrDetail = Trim(Mid(Trim(row("cust_address").ToString), 1, 70)) & Trim(Mid(Trim(row("district").ToString), 1, 35)) & Trim(Mid(Trim(row("sub_province").ToString), 1, 35)) & Trim(Mid(Trim(row("province").ToString), 1, 35)) & Mid(Trim(row("post_code").ToString), 1, 9) & Trim(row("cust_country").ToString)
                                    If Trim(stReceiptAllRef) = "" Then
                                        stReceiptAllRef = gen.FullSpace(Mid(stReceiptTranDetail & stReceiptAddrDetail, 1, 512), 512)
                                        stReceiptAllRef = Replace(stReceiptAllRef, vbCrLf, "")
                                        stReceiptAllRef = Replace(stReceiptAllRef, vbCr, "")
                                        stReceiptAllRef = Replace(stReceiptAllRef, vbLf, "")
                                        stReceiptAllRef = gen.FullSpace(stReceiptAllRef, 512)
                                    End If
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With neither a country nor a code, the receipt detail fills the
                                ' 186-wide address slot and is the fallback reference.
                                stReceiptAddr = gen.FullSpace(Mid(stReceiptTranDetail, 1, 186), 186)
                                If Trim(stReceiptAllRef) = "" Then
                                    stReceiptAllRef = gen.FullSpace(Mid(stReceiptTranDetail, 1, 512), 512)
                                    stReceiptAllRef = Replace(stReceiptAllRef, vbCrLf, "")
                                    stReceiptAllRef = Replace(stReceiptAllRef, vbCr, "")
                                    stReceiptAllRef = Replace(stReceiptAllRef, vbLf, "")
                                    stReceiptAllRef = gen.FullSpace(stReceiptAllRef, 512)
                                End If
                            End If
                        Else
                            ' When the BL has a country and a code, the receipt customer still has
                            ' to pass the same tax number, country and post code checks.
                            If Not stReceiptTran = "" Then ' Applicant Code Not Blank Must found Data in Table customer
                                SqlConn = Conn.OpenConnection("")
                                sData = "Select * From customer Where cust_code = '" & stReceiptTran & "'"
                                sDataSet = Conn.SelectDataset(sData, "applicant", SqlConn)
                                dtCustomer = sDataSet.Tables("applicant")
                                For Each row As Object In dtCustomer.Rows
                                    If Trim(row("company_tax_no").ToString) = "" Then
                                        MsgBox("BL : " & stBLNo & " Transhipment Tax no ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(strValue)
                                        Exit Sub
                                    End If

                                    If Trim(row("cust_country").ToString) = "" Then
                                        MsgBox("BL : " & stBLNo & " Transhipment Country ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(strValue)
                                        Exit Sub
                                    End If

                                    If Trim(row("post_code").ToString) = "" Then
                                        MsgBox("BL : " & stBLNo & " Transhipment Postcode ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(strValue)
                                        Exit Sub
                                    End If

                                    stTranTax = gen.FullSpace(Trim(row("company_tax_no").ToString), 17)
                                    If Trim(stTranTax) = "" Then
                                        stTrancompanybranch = gen.FullSpace(Trim(row("company_branch").ToString), 6)
                                    Else
                                        stTrancompanybranch = gen.FullZero(Trim(row("company_branch").ToString), 6)
                                    End If


                                    ' The post code still comes from the customer, but the BL's
                                    ' country replaces the customer's in the last 2 characters.
                                    stReceiptAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace(Mid(Trim(row("post_code").ToString), 1, 9), 9) & gen.FullSpace(Trim(stReceiptCountry), 2)
                                    stReceiptAddrDetail = Trim(Mid(Trim(row("cust_address").ToString), 1, 70)) & Trim(Mid(Trim(row("district").ToString), 1, 35)) & Trim(Mid(Trim(row("sub_province").ToString), 1, 35)) & Trim(Mid(Trim(row("province").ToString), 1, 35)) & Trim(Mid(Trim(row("post_code").ToString), 1, 9)) & Trim(stReceiptCountry)
                                    If Trim(stReceiptAllRef) = "" Then
                                        stReceiptAllRef = gen.FullSpace(Mid(stReceiptTranDetail & stReceiptAddrDetail, 1, 512), 512)
                                        stReceiptAllRef = Replace(stReceiptAllRef, vbCrLf, "")
                                        stReceiptAllRef = Replace(stReceiptAllRef, vbCr, "")
                                        stReceiptAllRef = Replace(stReceiptAllRef, vbLf, "")
                                        stReceiptAllRef = gen.FullSpace(stReceiptAllRef, 512)
                                    End If
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else

                                ' A country with no code leaves the post code slot blank. The
                                ' address text is only the trimmed country, placed straight after
                                ' the detail in the fallback reference.
                                stReceiptAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 9) & gen.FullSpace(Trim(stReceiptCountry), 2)
                                stReceiptAddrDetail = Trim(stReceiptCountry)
                                If Trim(stReceiptAllRef) = "" Then
                                    stReceiptAllRef = gen.FullSpace(Mid(stReceiptTranDetail & stReceiptAddrDetail, 1, 512), 512)
                                    stReceiptAllRef = Replace(stReceiptAllRef, vbCrLf, "")
                                    stReceiptAllRef = Replace(stReceiptAllRef, vbCr, "")
                                    stReceiptAllRef = Replace(stReceiptAllRef, vbLf, "")
                                    stReceiptAllRef = gen.FullSpace(stReceiptAllRef, 512)
                                End If
                            End If

                        End If

                        '---------------------------------- For Mark No. and Goods Description -----------------

                        If Trim(dr("marks_no").ToString.Replace("''", "'")) = "" Then
                            MsgBox("BL : " & stBLNo & " Mark No. ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(strValue)
                            Exit Sub
                        End If

                        ' Marks were required to be non-blank above. Here only CR/LF, CR and LF
                        ' are removed; cutting to 512 and padding wait until the goods description
                        ' is ready.
                        stMarkno = Replace(Trim(dr("marks_no").ToString), vbCrLf, "")
                        stMarkno = Replace(stMarkno, vbCr, "")
                        stMarkno = Replace(stMarkno, vbLf, "")


                        ' Goods description must be non-blank. After this it gets the same undoing
                        ' of doubled quotes and line-break removal as the party details.
                        If Trim(dr("goods_desc").ToString) = "" Then
                            MsgBox("BL : " & stBLNo & " Goods Description ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(strValue)
                            Exit Sub
                        End If

                        stGoodsDesc = Replace(Trim(dr("goods_desc").ToString.Replace("''", "'")), vbCrLf, "")
                        stGoodsDesc = Replace(stGoodsDesc, vbCr, "")
                        stGoodsDesc = Replace(stGoodsDesc, vbLf, "")

                        ' Goods description and marks are cut to 512 and given width 512 only
                        ' after their line breaks were removed, so the removal cannot shorten the
                        ' written field.
                        stGoodsDesc = gen.FullSpace(Mid(stGoodsDesc, 1, 512), 512)
                        stMarkno = gen.FullSpace(Mid(stMarkno, 1, 512), 512)
                        stUCR = gen.FullSpace(dr("UCR").ToString, 35)

                        ' Cargo type and cargo movement are both required. The type is written at
                        ' width 1 and the movement at width 2.
                        If Trim(dr("cargo_type").ToString) = "" Then
                            MsgBox("BL : " & stBLNo & " Cargo Type ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(strValue)
                            Exit Sub
                        End If
                        stCtype = gen.FullSpace(dr("cargo_type").ToString, 1)

                        If Trim(dr("cargo_movment").ToString) = "" Then
                            MsgBox("BL : " & stBLNo & " Cargo Movement ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(strValue)
                            Exit Sub
                        End If

                        stCargo = gen.FullSpace(dr("cargo_movment").ToString, 2)
                        ' Shed, UN number and IMO class each take width 4. The UN and IMO values
                        ' are only kept for cargo type "2", as decided next.
                        stShed = gen.FullSpace(dr("shed_no").ToString, 4)
                        stUnno = gen.FullSpace(dr("un_number").ToString, 4)
                        stImo = gen.FullSpace(dr("imo_class").ToString, 4)

                        ' Cargo type "2" needs both a UN number and an IMO class, with the UN
                        ' number checked first. For every other type both become 4 blanks, so
                        ' values stored on other cargo never reach the file.
                        If Trim(dr("cargo_type").ToString) = "2" Then
                            If Trim(stUnno) = "" Then
                                MsgBox("BL : " & stBLNo & " นี้ Cargo Type = Dangerous ต้องบันทึกค่า UNNo กรุณาแก้ไข")
                                Kill(strValue)
                                Exit Sub
                            ElseIf Trim(stImo) = "" Then
                                MsgBox("BL : " & stBLNo & " นี้ Cargo Type = Dangerous ต้องบันทึกค่า IMO Class กรุณาแก้ไข")
                                Kill(strValue)
                                Exit Sub
                            End If
                        Else
                            stImo = gen.FullSpace("", 4)
                            stUnno = gen.FullSpace("", 4)
                        End If


                        ' Weight unit is required and written at width 3. Measurement unit is
                        ' written at width 3 without a blank check.
                        If Trim(dr("wt_unit").ToString) = "" Then
                            MsgBox("BL : " & stBLNo & " Weight Unit is Null กรุณาแก้ไข")
                            Kill(strValue)
                            Exit Sub
                        End If

                        stGwtUnit = gen.FullSpace(dr("wt_unit").ToString, 3)
                        stMearUnit = gen.FullSpace(dr("measurement_unit").ToString, 3)

                        ' The package unit may hold at most 2 characters after trimming, because
                        ' its slot is 2 wide. The length check runs before the blank check, so a
                        ' 3-character unit gets the length message.
                        If Len(Trim(dr("pkg_unit").ToString)) > 2 Then
                            MsgBox("BL : " & stBLNo & " Unit of Package มากกว่า 2 หลัก กรุณาแก้ไข")
                            Kill(strValue)
                            Exit Sub
                        End If

                        If Trim(dr("pkg_unit").ToString) = "" Then
                            MsgBox("BL : " & stBLNo & " Unit of Package is Null กรุณาแก้ไข")
                            Kill(strValue)
                            Exit Sub
                        End If

                        stPkgUnit = gen.FullSpace(Trim(dr("pkg_unit").ToString), 2)

                        '----------------- Find Freight Charge --------------------
                        Type_view9 = New DataSet
                        ' Freight for the BL comes from hman_freight_det with the same reference
                        ' and BL keys.
                        Type_tab9 = New DataTable

                        strSel = "Select * from hman_freight_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(strBLNo, "'", "''") & "'"
                        Type_view9 = Conn.SelectDataset(strSel, "SelF", SqlConn)
                        Type_tab9 = Type_view9.Tables("SelF")
                        ' If no row matches, the blank defaults set at the top of the loop are
                        ' written. With several rows, the last row's amounts are the ones used.
                        If Type_tab9.Rows.Count > 0 Then
                            For Each Type_dr9 As Object In Type_tab9.Rows

                                ' Each charge is split like the weight: the integer part goes into
                                ' 14 characters through FullSpaceFront, and the decimal part into
                                ' 2 digits through FullZero, or "00" when the formatted text has
                                ' no point. If the formatted total were "3500.75", the fields
                                ' would hold "3500" in 14 characters and "75".
                                asTotal = Split(gen.FormatNumber(Type_dr9("total_freight").ToString, "2"), ".")
                                iUb = UBound(asTotal)
                                If iUb > 0 Then
                                    total_freight = gen.FullSpaceFront(asTotal(0), 14)
                                    total_freight_dec = gen.FullZero(asTotal(1), 2)
                                Else
                                    total_freight = gen.FullSpaceFront(asTotal(0), 14)
                                    total_freight_dec = "00"
                                End If

                                asBasic = Split(gen.FormatNumber(Type_dr9("basic_freight").ToString, "2"), ".")
                                iUb = UBound(asBasic)
                                If iUb > 0 Then
                                    basic_freight = gen.FullSpaceFront(asBasic(0), 14)
                                    basic_freight_dec = gen.FullZero(asBasic(1), 2)
                                Else
                                    basic_freight = gen.FullSpaceFront(asBasic(0), 14)
                                    basic_freight_dec = "00"
                                End If
                                ' BAF and CAF follow the same split into a 14-wide integer part
                                ' and a 2-wide decimal part.
                                asBaf = Split(gen.FormatNumber(Type_dr9("baf").ToString, "2"), ".")
                                iUb = UBound(asBaf)
                                If iUb > 0 Then
                                    baf = gen.FullSpaceFront(asBaf(0), 14)
                                    baf_dec = gen.FullZero(asBaf(1), 2)
                                Else
                                    baf = gen.FullSpaceFront(asBaf(0), 14)
                                    baf_dec = "00"
                                End If
                                asCaf = Split(gen.FormatNumber(Type_dr9("caf").ToString, "2"), ".")
                                iUb = UBound(asCaf)
                                If iUb > 0 Then
                                    caf = gen.FullSpaceFront(asCaf(0), 14)
                                    caf_dec = gen.FullZero(asCaf(1), 2)
                                Else
                                    caf = gen.FullSpaceFront(asCaf(0), 14)
                                    caf_dec = "00"
                                End If


                                ' THC, CY and CFS charges use the same split. Their currencies are
                                ' read separately below.
                                asThc = Split(gen.FormatNumber(Type_dr9("thc_charge").ToString(), "2"), ".")
                                iUb = UBound(asThc)
                                If iUb > 0 Then
                                    thc_charge = gen.FullSpaceFront(asThc(0), 14)
                                    thc_dec = gen.FullZero(asThc(1), 2)
                                Else
                                    thc_charge = gen.FullSpaceFront(asThc(0), 14)
                                    thc_dec = "00"
                                End If

                                asCy = Split(gen.FormatNumber(Type_dr9("cy_charge").ToString(), "2"), ".")
                                iUb = UBound(asCy)
                                If iUb > 0 Then
                                    cy_charge = gen.FullSpaceFront(asCy(0), 14)
                                    cy_dec = gen.FullZero(asCy(1), 2)
                                Else
                                    cy_charge = gen.FullSpaceFront(asCy(0), 14)
                                    cy_dec = "00"
                                End If

                                asCfs = Split(gen.FormatNumber(Type_dr9("cfs_charge").ToString, "2"), ".")
                                iUb = UBound(asCfs)
                                If iUb > 0 Then
                                    cfs_charge = gen.FullSpaceFront(asCfs(0), 14)
                                    cfs_dec = gen.FullZero(asCfs(1), 2)
                                Else
                                    cfs_charge = gen.FullSpaceFront(asCfs(0), 14)
                                    cfs_dec = "00"
                                End If

                                ' Each currency takes width 3 and follows its amount and decimals
                                ' in the line, giving groups of 14 + 2 + 3.
                                currency_total_freight = gen.FullSpace(Type_dr9("currency_total_freight").ToString, 3)
                                currency_basic_freight = gen.FullSpace(Type_dr9("currency_basic_freight").ToString, 3)
                                currency_baf = gen.FullSpace(Type_dr9("currency_baf").ToString, 3)
                                currency_caf = gen.FullSpace(Type_dr9("currency_caf").ToString, 3)
                                currency_thc = gen.FullSpace(Type_dr9("currency_thc").ToString, 3)
                                currency_cy = gen.FullSpace(Type_dr9("currency_cy").ToString, 3)
                                currency_cfs = gen.FullSpace(Type_dr9("currency_cfs").ToString, 3)

                            Next

                        End If

                    Next
                    ' CurBL goes up once for each checked item that reaches this point, whether or
                    ' not hman_bl_edi had a row for it. When CurBL equals CntBL, this is the last
                    ' checked BL, so strFlag becomes "Y" for the line written below.
                    CurBL = CurBL + 1
                    If CntBL = CurBL Then
                        strFlag = "Y"
                    End If
                    '-------------------- Check required BL values ----------------
                    If Trim(stPOL) = "" Then
                        MsgBox("BL No. : " & stBLNo & " กรุณาใส่ค่า POL ก่อน Export Data ")
                        Kill(strValue)
                        Exit Sub
                    End If
                    If Trim(stPOD) = "" Then
                        MsgBox("BL No. : " & stBLNo & " กรุณาใส่ค่า POD ก่อน Export Data ")
                        Kill(strValue)
                        Exit Sub
                    End If

                    ' These fields are compared without Trim. They are empty only when no row was
                    ' read, because a row that was read already passed the stricter checks above.
                    If stGwtUnit = "" Then
                        MsgBox("BL No. : " & stBLNo & " กรุณาใส่ค่า Gross Weight Unit ก่อน Export Data ")
                        Kill(strValue)
                        Exit Sub
                    End If

                    If stPkg = "" Then
                        MsgBox("BL No. : " & stBLNo & " กรุณาใส่ค่า Package ก่อน Export Data ")
                        Kill(strValue)
                        Exit Sub
                    End If

                    If stPkgUnit = "" Then
                        MsgBox("BL No. : " & stBLNo & " กรุณาใส่ค่า Package Unit ก่อน Export Data ")
                        Kill(strValue)
                        Exit Sub
                    End If

                    If stMarkno = "" Then
                        MsgBox("BL No. : " & stBLNo & " กรุณาใส่ค่า Mark No. ก่อน Export Data ")
                        Kill(strValue)
                        Exit Sub
                    End If

                    If stCargo = "" Then
                        MsgBox("BL No. : " & stBLNo & " กรุณาใส่ค่า Cargo Movement ก่อน Export Data ")
                        Kill(strValue)
                        Exit Sub
                    End If

                    If stGoodsDesc = "" Then
                        MsgBox("BL No. : " & stBLNo & " กรุณาใส่ค่า Goods Description ก่อน Export Data ")
                        Kill(strValue)
                        Exit Sub
                    End If

                    If stCtype = "" Then
                        MsgBox("BL No. : " & stBLNo & " กรุณาใส่ค่า Cargo Type ก่อน Export Data ")
                        Kill(strValue)
                        Exit Sub
                    End If
                    ' Marks and goods description go through CleanInvalidXmlChars. Then each "…"
                    ' becomes a space and each "–" a hyphen, a one-for-one swap that keeps the
                    ' length.
                    stMarkno = CleanInvalidXmlChars(stMarkno)
                    stMarkno = Replace(stMarkno, "…", " ")
                    stMarkno = Replace(stMarkno, "–", "-")
                    stGoodsDesc = CleanInvalidXmlChars(stGoodsDesc)
                    stGoodsDesc = Replace(stGoodsDesc, "…", " ")
                    stGoodsDesc = Replace(stGoodsDesc, "–", "-")
                    ' The special-character checks run in this order: shipper reference, consignee
                    ' reference, notify reference, goods description, then marks. The first
                    ' non-empty result from FindSpecialChars stays in stError, strMSG1 names that
                    ' field, and the later fields are not checked.
                    stError = FindSpecialChars(stShipperAllRef)
                    If Trim(stError) = "" Then
                        stError = FindSpecialChars(stConsignAllRef)
                        If Trim(stError) = "" Then
                            stError = FindSpecialChars(stNotifyAllRef)
                            If Trim(stError) = "" Then
                                stError = FindSpecialChars(stGoodsDesc)
                                If Trim(stError) = "" Then
                                    stError = FindSpecialChars(stMarkno)
                                    If Trim(stError) = "" Then
                                    Else
                                        strMSG1 = "Mark No."
                                    End If
                                Else
                                    strMSG1 = "Goods Description"
                                End If
                            Else
                                strMSG1 = "Notify Party"
                            End If
                        Else
                            strMSG1 = "Consignee"
                        End If
                    Else
                        strMSG1 = "Shipper"
                    End If

                    If Trim(stError) = "" Then
                        ' Each party block is name 70 + tax 17 + branch 6 + full reference 512 +
                        ' address 186 = 791 characters. The requested widths for the whole BL line
                        ' add up to 4460 characters, the last one being the strFlag flag.
                        strBLLine = stBLNo & stPOL & stPOD & stPODO & stShed & stShipperDetail & stShippingId & stCompanybranch & Replace(stShipperAllRef, "…", " ") & Replace(stShipperAddr, "…", " ") & stUCR
                        strBLLine = strBLLine & stConsignDetail & stConsigneeTax & stCGNCompanybranch & Replace(stConsignAllRef, "…", " ") & Replace(stConsignAddr, "…", " ") & stNotifyDetail & stNotifyTax & stNotCompanybranch & Replace(stNotifyAllRef, "…", " ") & Replace(stNotifyAddr, "…", " ")
                        strBLLine = strBLLine & stReceiptTranDetail & stTranTax & stTrancompanybranch & Replace(stReceiptAllRef, "…", " ") & Replace(stReceiptAddr, "…", " ") & stGwt2 & stGwt3 & stGwtUnit & stPkg & stPkgUnit
                        strBLLine = strBLLine & stMear2 & stMear3 & stMearUnit & stMarkno & stCargo & stGoodsDesc & stCtype & stUnno & stImo
                        strBLLine = strBLLine & total_freight & total_freight_dec & currency_total_freight & basic_freight & basic_freight_dec & currency_basic_freight & baf & baf_dec & currency_baf & caf & caf_dec & currency_caf
                        strBLLine = strBLLine & thc_charge & thc_dec & currency_thc & cy_charge & cy_dec & currency_cy & cfs_charge & cfs_dec & currency_cfs & strFlag

                        ' The BL line is written before its containers, so each BL's container
                        ' lines follow it directly in the file.
                        If System.IO.File.Exists(strValue) Then
                            Wlog.AppendLog(strValue, strBLLine)
                        Else
                            Wlog.WriteLog(strValue, strBLLine)
                        End If
                        '------------------ Find Container Detail
                        Dim Cont_view As DataSet
                        Dim Cont_tab As DataTable
                        Cont_view = New DataSet
                        Cont_tab = New DataTable
                        ' Containers come from hman_cont_det with the same reference and BL keys.
                        ' A BL with no container rows writes no container lines.
                        strSel = "Select * from hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(strBLNo, "'", "''") & "'"
                        Cont_view = Conn.SelectDataset(strSel, "Selcont", SqlConn)
                        Cont_tab = Cont_view.Tables("Selcont")
                        Dim CONTAINER_NO, CONTAINER_STATUS, RACK_INDICATOR, CARGO_TYPE, IMO_CLASS, UNNo, sLa As String
                        Dim iCIL, iCILMaster As Integer
                        CONTAINER_NO = ""
                        CONTAINER_STATUS = ""
                        RACK_INDICATOR = ""
                        CARGO_TYPE = ""
                        UNNo = ""
                        IMO_CLASS = ""
                        sLa = ""
                        iCIL = 0
                        iCILMaster = 0
                        ' The row count is taken first so the loop can mark the last container.
                        ' With three rows, iCIL runs 1, 2, 3 and sLa is "N", "N", "Y".
                        iCILMaster = Cont_tab.Rows.Count
                        For Each Cont_dr As Object In Cont_tab.Rows
                            CONTAINER_NO = Cont_dr("container_no").ToString
                            CONTAINER_STATUS = Cont_dr("container_status").ToString
                            RACK_INDICATOR = Cont_dr("rack_indicator").ToString
                            CARGO_TYPE = Cont_dr("cargo_type").ToString
                            IMO_CLASS = Cont_dr("imo_class").ToString
                            UNNo = Cont_dr("un_no").ToString
                            ' Container number, rack indicator and cargo type are required, and a
                            ' missing one deletes the file and stops the export. A blank container
                            ' status only shows a message, and the line is still written with a
                            ' blank status.
                            If CONTAINER_NO = "" Then
                                MsgBox("กรุณาใส่ค่า Container No. ก่อน Export")
                                Kill(strValue)
                                Exit Sub
                            End If

                            If CONTAINER_STATUS = "" Then
                                MsgBox("Container : " & CONTAINER_NO & " ไม่มี Container Status ")
                            End If
                            If RACK_INDICATOR = "" Then
                                MsgBox("กรุณาใส่ค่า Rack Indicator ก่อน Export")
                                Kill(strValue)
                                Exit Sub
                            End If
                            If CARGO_TYPE = "" Then
                                MsgBox("กรุณาใส่ค่า Cargo Type ก่อน Export")
                                Kill(strValue)
                                Exit Sub
                            End If
                            ' Container cargo type "2" needs a UN number and an IMO class, as on
                            ' the BL row. For other types both are cleared, so their 4-wide slots
                            ' are blank.
                            If CARGO_TYPE = "2" Then
                                If UNNo = "" Then
                                    MsgBox("Cargo Type = Dangerous กรุณาใส่ค่า UNNo ก่อน Export ")
                                    Kill(strValue)
                                    Exit Sub
                                ElseIf IMO_CLASS = "" Then
                                    MsgBox("Cargo Type = Dangerous กรุณาใส่ค่า IMO Class ก่อน Export")
                                    Kill(strValue)
                                    Exit Sub
                                End If
                            Else
                                UNNo = ""
                                IMO_CLASS = ""
                            End If
                            iCIL = iCIL + 1
                            If iCILMaster = iCIL Then
                                sLa = "Y"
                            Else
                                sLa = "N"
                            End If

                            ' The container line requests 17 + 3 + 4 + 1 + 4 + 4 + 1 = 34
                            ' characters and ends with the last-container flag.
                            strContLine = gen.FullSpace(CONTAINER_NO, 17) & gen.FullSpace(CONTAINER_STATUS, 3) & gen.FullSpace(RACK_INDICATOR, 4) & gen.FullSpace(CARGO_TYPE, 1)
                            strContLine = strContLine & gen.FullSpace(UNNo, 4) & gen.FullSpace(IMO_CLASS, 4) & gen.FullSpace(sLa, 1)

                            If System.IO.File.Exists(strValue) Then
                                Wlog.AppendLog(strValue, strContLine)
                            Else
                                Wlog.WriteLog(strValue, strContLine)
                            End If
                        Next
                    Else
                        ' A special character stops the whole export. The file is deleted, Exit
                        ' For skips the remaining BLs, and stError stays non-empty, so no
                        ' completion message follows.
                        MsgBox("Find Special Charecter in BL : " & Trim(stBLNo) & " ,Field : " & strMSG1 & " ,Special Character is : ( " & stError & " )")
                        System.IO.File.Delete(strValue)
                        Exit For
                    End If
                End If
            Next
            ' The completion messages appear only when sXML is not True and no special character
            ' was found. CurBL then equals the number of checked BLs, since any earlier failure
            ' would have left the handler.
            If Not sXML = True Then
                If Trim(stError) = "" Then
                    MsgBox("Export File Complete : " & CurBL.ToString & " B/L(s)")
                    MsgBox("Export File To : " & strValue & " Already")
                End If
            End If

        Catch ex As Exception
            ' Any exception, from the database, the file writes or elsewhere, is shown in full
            ' with its stack trace. The file is not deleted on this path, so lines written before
            ' the failure stay in it.
            MsgBox(ex.ToString)
        End Try

    End Sub

End Class
