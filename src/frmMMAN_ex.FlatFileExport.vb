Imports System.IO
Imports EzyMan

Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Builds one fixed-width text file from the ticked BLs. The header record comes from the form
    ''' fields. Then each ticked BL, in list order, gets one record followed by one record per
    ''' container. BL values come from hman_bl_edi, customer, hman_freight_det and hman_cont_det,
    ''' all matched on the form's reference number and the BL number. A failed required-field check
    ''' shows a message, removes the file and leaves. An exception instead leaves whatever was
    ''' written so far.
    ''' </summary>
    Private Sub btExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExport.Click
        ' With nothing ticked the jump skips everything, so the previous output file is not
        ' deleted.
        If lsMMAN.CheckedItems.Count <= 0 Then
            ' The message asks the user to tick at least one Detail entry before exporting. It
            ' appears before any connection is opened or any file is touched.
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            ' The label is placed after End Try. The jump therefore bypasses the whole export,
            ' including the exception handler.
            GoTo reset1
        End If
        ' sXmlFile is the single output path for the run. Every later exists test, Kill,
        ' File.Delete, append and write uses this one value.
        Dim strSql, sXmlFile As String
        strSql = ""
        sXmlFile = ""
        ' sXML_Data holds the header, sBLData one BL record and sValue one container record. All
        ' three go to the same file in that order: header once, then record and containers for
        ' each BL.
        Dim sXML_Data As String = "", sBLData As String = "", sValue As String = ""
        Dim dsProfile As DataSet = New DataSet, dtProfile As DataTable = New DataTable
        ' sSpecialChar outlives the BL loop. It decides both the early stop and whether the
        ' completion messages appear. sFieldName only gets a value when a scan finds something, so
        ' it stays empty otherwise.
        Dim sSpecialChar As String = "", sFieldName As String = ""

        ' All work up to the completion messages shares one Try. An error thrown while handling
        ' one BL therefore also ends the processing of every BL after it.
        Try
            strSql = " Select * from profile "
            ' The profile read opens a connection and closes it straight after reading the rows.
            ' The header checks that follow run with no connection held.
            SqlConn = Conn.OpenConnection("")
            dsProfile = Conn.SelectDataset(strSql, "Type", SqlConn)
            dtProfile = dsProfile.Tables("Type")
            ' When profile has several rows, the path from the last row is used. When it has none,
            ' sXmlFile stays empty.
            For Each loopRow In dtProfile.Rows
                sXmlFile = loopRow("hman_xml_file").ToString
            Next
            ' The connection is closed before the path is used. Deleting and writing the file does
            ' not depend on it.
            Conn.CloseConnection(SqlConn)
            ' The previous output is removed before anything is checked. Every later stop,
            ' including the blank-field checks just below, therefore leaves no file behind rather
            ' than an old one.
            If System.IO.File.Exists(sXmlFile) Then
                ' Kill raises an error when no file matches the path. The File.Exists test keeps a
                ' first run, with no earlier output, from ending in the Catch.
                Kill(sXmlFile)
            End If
            ' The three checks run in this order: operator, receive number, user id. When several
            ' are blank, only the first one's message is shown. Each leaves before the header is
            ' built.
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

            ' The header field widths are 13, 17, 17, 6, 17, 6, 35, 17, 8 and 35, giving 171
            ' characters. The arrival date is written as yyyyMMdd.
            sXML_Data = gen.FullSpace(txRefno.Text, 13) + gen.FullSpace(txRCVNo.Text, 17) + gen.FullSpace(txShipId.Text, 17) _
                    + gen.FullZero(txShipBranch.Text, 6)
            ' This statement continues the header after reference, receive number, ship id and
            ' ship branch. txShipBranch and txOptBranch go through FullZero, and every other
            ' header field is space-padded with FullSpace.
            sXML_Data += gen.FullSpace(cbOperator.Text, 17) + gen.FullZero(txOptBranch.Text, 6) + gen.FullSpace(txCallsign.Text, 35) + gen.FullSpace(txVoy.Text, 17) _
                    + gen.FullSpace(dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture), 8) _
                    + gen.FullSpace(txUserId.Text, 35)
            ' After the delete above, the file normally does not exist, so the header starts a new
            ' file.
            If System.IO.File.Exists(sXmlFile) Then
                ' Wlog.AppendLog and Wlog.WriteLog both receive the path and the text. The same
                ' pattern, append when the file exists and write when it does not, is repeated for
                ' every record in this procedure.
                Wlog.AppendLog(sXmlFile, sXML_Data)
            Else
                Wlog.WriteLog(sXmlFile, sXML_Data)
            End If

            ' This is the number of ticked BLs. The BL that brings iMMAN_cnt up to it is written
            ' with flag "Y" and all earlier ones with "N".
            Dim iCount As Integer = 0
            ' The ticked items are counted in a pass of their own before any BL is written. The
            ' last-BL flag must be known while each record is built, not after the loop.
            For ii As Integer = 0 To lsMMAN.Items.Count - 1
                If lsMMAN.Items(ii).Checked Then
                    iCount += 1
                End If
            Next

            ' iMMAN_cnt counts the ticked BLs reached so far. It is also the number shown in the
            ' completion message.
            Dim iMMAN_cnt As Integer = 0

            ' The split arrays are shared by all BLs. Each matching row overwrites them, so only
            ' the values assigned to the padded strings matter.
            Dim asMear As String(), asGwt As String()
            ' There is one split array per amount column of hman_freight_det, each filled by the
            ' same format-and-split step.
            Dim aTFIAmt As String(), aBasicAmt As String(), aBAFAmt As String(), aCAFAmt As String(),
                aTHCAmt As String(), aCYAmt As String(), aCFSAmt As String()

            ' strSqlCode, dsCode and dtCode are reused by all four party lookups. Each lookup
            ' replaces the previous table.
            Dim strSqlCode As String
            Dim dsCode As DataSet, dtCode As DataTable
            Dim dsFre As DataSet, dtFre As DataTable

            ' Every list item is visited, ticked or not. An unticked item only builds its blank
            ' defaults and then moves on to Next.
            For ia As Integer = 0 To lsMMAN.Items.Count - 1
                ' These are declared inside the loop, so every BL starts from its own blank
                ' defaults. No party, freight or cargo value carries over from the previous BL.
                Dim strSqlBL As String = "", strFlag As String = "N", strBL As String = "", sBLNo As String = ""
                Dim sPOD As String = "", sPOL As String = "", sPlace As String = "", sCargoUnit As String = ""

                ' sSH_Code is the shipper customer code and sSH_Country the country typed on the
                ' BL. Whether each is empty picks one of the four shipper cases below.
                Dim sSH_Code As String = "", sSH_Country As String = ""
                Dim sShiper_All_Header As String = gen.FullSpace("", 70), sSH_TaxId As String = gen.FullSpace("", 17),
                    sSH_BranchCode As String = gen.FullSpace("", 6)
                ' A party block is 186 wide: name 70, three lines of 35, postcode 9 and country 2
                ' (70+35+35+35+9+2 = 186). When no customer row is found it keeps this blank
                ' default.
                Dim sShiper As String = gen.FullSpace("", 186), sShiper2 As String = gen.FullSpace("", 186),
                    sShiper_All_Address As String = gen.FullSpace("", 512)

                ' These are the consignee versions of the shipper fields. sCnee1 is the code,
                ' sCnee2 the 186-wide block and sCnee3 the joined customer address that feeds only
                ' the fallback.
                Dim sCnee1 As String = "", sCneeCountry As String = ""
                Dim sCnee_All_Header As String = gen.FullSpace("", 70), sCneeComRef As String = gen.FullSpace("", 17),
                    sCneeComBranch As String = gen.FullSpace("", 6)
                Dim sCnee2 As String = gen.FullSpace("", 186), sCnee3 As String = gen.FullSpace("", 186),
                    sCnee_All_Address As String = gen.FullSpace("", 512)

                ' These are the notify-party versions of the same fields, with sNotify2 as the
                ' 186-wide block and sNotify3 as the joined address.
                Dim sNotify1 As String = "", sNotifyCountry As String = ""
                Dim sNotify_All_Header As String = gen.FullSpace("", 70), sNotifyComRef As String = gen.FullSpace("", 17),
                    sNotifyComBranch As String = gen.FullSpace("", 6)
                Dim sNotify2 As String = gen.FullSpace("", 186), sNotify3 As String = gen.FullSpace("", 186),
                    sNotify_All_Address As String = gen.FullSpace("", 512)

                ' These are the applicant versions of the same fields, with sAppli2 as the
                ' 186-wide block and sAppli3 as the joined address.
                Dim sAppli1 As String = "", sAppliCountry As String = ""
                Dim sAppli_All_Header As String = gen.FullSpace("", 70), sAppliComRef As String = gen.FullSpace("", 17),
                    sAppliComBranch As String = gen.FullSpace("", 6)
                Dim sAppli2 As String = gen.FullSpace("", 186), sAppli3 As String = gen.FullSpace("", 186),
                    sAppli_All_Address As String = gen.FullSpace("", 512)

                ' The cargo fields start as empty strings, not padded blanks. They are set only
                ' inside the BL row loop, so they stay empty when no hman_bl_edi row matches.
                Dim sGoodsDesc As String = "", sMarkNo As String = "", strUCR As String = ""
                Dim sCargoType As String = "", sCargoMovement As String = "", sSCN As String = "", sUnNo As String = "", sImo As String = ""
                Dim sWtUnit As String = "", sMeasUnit As String = "", sPkgUnit As String = ""
                ' The weight and measurement parts are kept apart so that the integer and fraction
                ' can take separate fixed widths in the record.
                Dim sGW As String = "", sGWDec As String = "", sMeas As String = "", sMeasDec As String = ""

                ' Freight amounts default to blank fields, 14 wide for the integer part and 2 for
                ' the decimals. A BL with no freight row still writes full-width freight fields.
                Dim strTFIAmtH As String = gen.FullSpace("", 14), strBasicAmtH As String = gen.FullSpace("", 14),
                    strBAFAmtH As String = gen.FullSpace("", 14), strCAFAmtH As String = gen.FullSpace("", 14),
                    strTHCAmtH As String = gen.FullSpace("", 14), strCYAmtH As String = gen.FullSpace("", 14),
                    strCFSAmtH As String = gen.FullSpace("", 14)
                Dim strTFIAmtT As String = gen.FullSpace("", 2), strBasicAmtT As String = gen.FullSpace("", 2),
                    strBAFAmtT As String = gen.FullSpace("", 2), strCAFAmtT As String = gen.FullSpace("", 2),
                    strTHCAmtT As String = gen.FullSpace("", 2), strCYAmtT As String = gen.FullSpace("", 2),
                    strCFSAmtT As String = gen.FullSpace("", 2)
                ' Each of the seven currency codes is 3 wide and is blank when there is no freight
                ' row.
                Dim strTFCurr As String = gen.FullSpace("", 3), strBasicCurr As String = gen.FullSpace("", 3),
                    strBAFCurr As String = gen.FullSpace("", 3), strCAFCurr As String = gen.FullSpace("", 3),
                    strTHCCurr As String = gen.FullSpace("", 3), strCYCurr As String = gen.FullSpace("", 3),
                    strCFSCurr As String = gen.FullSpace("", 3)

                ' Everything from the BL query to the container records runs only for a ticked
                ' item.
                If lsMMAN.Items(ia).Checked Then
                    ' SubItems(1) is the second column of the list row. Its text is the BL number
                    ' used in the BL, freight and container queries.
                    strBL = lsMMAN.Items(ia).SubItems(1).Text
                    'Query BL Detail
                    SqlConn = Conn.OpenConnection("")
                    ' Quotes are doubled because the reference and BL number are placed directly
                    ' into the query text.
                    strSqlBL = "Select * from hman_bl_edi where reference_no = '" + Replace(txRefno.Text, "'", "''") + "' and bl_no = '" + Replace(strBL, "'", "''") + "'"
                    ds = Conn.SelectDataset(strSqlBL, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    ' The connection is closed once the BL query returns. Each customer lookup
                    ' below opens and closes a connection of its own.
                    Conn.CloseConnection(SqlConn)

                    ' With several matching rows, the last row's values are the ones written. Any
                    ' blank required field in any row stops the whole export and deletes the file.
                    For Each dr In dt.Rows
                        ' sBLNo is assigned only inside this loop. A BL with no matching row keeps
                        ' sBLNo empty, so the message after the loop shows no BL number.
                        sBLNo = gen.FullSpace(strBL, 35)
                        ' Discharge port, loading port and delivery place are each padded to 5. An
                        ' empty column still yields a padded value rather than an empty string.
                        sPOD = gen.FullSpace(dr.Item("port_of_discharge").ToString, 5)
                        sPOL = gen.FullSpace(dr.Item("pol").ToString, 5)
                        sPlace = gen.FullSpace(dr.Item("delivery_place").ToString, 5)
                        ' Only a blank value or the exact text "0" is refused.
                        If Trim(dr.Item("gwt").ToString) = "" OrElse dr.Item("gwt").ToString = "0" Then
                            MsgBox("BL : " + sBLNo + " Gross Weigth ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sXmlFile)
                            Exit Sub
                        End If
                        ' The formatted weight is split at the decimal point. The integer part
                        ' goes right-aligned into 8 and the fraction zero-filled into 3. For
                        ' example "1250.75" gives "1250" and "75". Text with no point gets "000"
                        ' as the fraction.
                        asGwt = Split(gen.FormatNumber(dr.Item("gwt").ToString, "2"), ".")
                        If UBound(asGwt) > 0 Then
                            sGW = gen.FullSpaceFront(asGwt(0), 8)
                            sGWDec = gen.FullZero(asGwt(1), 3)
                        Else
                            sGW = gen.FullSpaceFront(asGwt(0), 8)
                            sGWDec = "000"
                        End If
                        ' Measurement is not required. It is split the same way as weight: integer
                        ' in 8, fraction in 3.
                        asMear = Split(gen.FormatNumber(dr.Item("measurement").ToString, "2"), ".")
                        If UBound(asMear) > 0 Then
                            sMeas = gen.FullSpaceFront(asMear(0), 8)
                            sMeasDec = gen.FullZero(asMear(1), 3)
                        Else
                            sMeas = gen.FullSpaceFront(asMear(0), 8)
                            sMeasDec = "000"
                        End If
                        ' Like gross weight, the count is compared with "0" untrimmed and as text.
                        ' "0.00" passes both tests and is formatted and written.
                        If Trim(dr.Item("no_of_pkg").ToString) = "" OrElse dr.Item("no_of_pkg").ToString = "0" Then
                            MsgBox("BL : " + sBLNo + " No. of Package ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sXmlFile)
                            Exit Sub
                        End If
                        ' The whole formatted package count, including any decimal part, goes
                        ' right-aligned into one 8-wide field.
                        sCargoUnit = gen.FullSpaceFront(gen.FormatNumber(dr.Item("no_of_pkg").ToString, "2"), 8)

                        strSqlCode = ""
                        dsCode = New DataSet : dtCode = New DataTable
                        'Get Info by Code 
                        sSH_Code = Replace(dr.Item("shipping_code").ToString, "'", "''")
                        ' The country is trimmed, so a value made only of spaces counts as missing
                        ' and selects the branch that requires a country from the customer record.
                        sSH_Country = Trim(dr.Item("shipper_country").ToString)
                        ' Doubled quotes stored in the detail are turned back into single ones.
                        ' The text is cut to 70 before line breaks are removed, so it can come out
                        ' shorter, and it is padded back to 70 below.
                        sShiper_All_Header = Replace(Mid(Trim(dr.Item("shipper_detail").ToString.Replace("''", "'")), 1, 70), vbCrLf, "")
                        ' vbCrLf is removed first, then any lone vbCr or vbLf left over. A Windows
                        ' line break disappears as a pair, and stray single breaks go too.
                        sShiper_All_Header = Replace(sShiper_All_Header, vbCr, "")
                        sShiper_All_Header = Replace(sShiper_All_Header, vbLf, "")
                        sShiper_All_Header = gen.FullSpace(sShiper_All_Header, 70)
                        ' The address is cut to 512 before line breaks are removed and then padded
                        ' to 512. Every removed break turns into a trailing space instead of
                        ' letting text slide in from beyond the cut.
                        sShiper_All_Address = Replace(Mid(Trim(dr.Item("shipper_all_desc").ToString), 1, 512), vbCrLf, "")
                        sShiper_All_Address = Replace(sShiper_All_Address, vbCr, "")
                        sShiper_All_Address = Replace(sShiper_All_Address, vbLf, "")
                        sShiper_All_Address = gen.FullSpace(sShiper_All_Address, 512)

                        ' There are four cases. With no country on the BL, the customer's country
                        ' is used and must exist. With a country on the BL, it overrides the
                        ' customer's country. With no customer code, only the BL's own detail text
                        ' and country are used.
                        If sSH_Country = "" Then
                            ' sSH_Code is not trimmed. A code made of spaces is not empty here,
                            ' and it is sent to the customer query as it is.
                            If sSH_Code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                ' The code already had its quotes doubled when it was read from
                                ' the BL row, so it is inserted as is.
                                strSqlCode = "Select * From customer Where cust_code = '" + sSH_Code + "'"
                                dsCode = Conn.SelectDataset(strSqlCode, "shipper", SqlConn)
                                dtCode = dsCode.Tables("shipper")

                                ' A code matching no customer row skips this body, so the blank
                                ' tax id, branch and 186-wide block stay as they were. With
                                ' several rows, the last one wins.
                                For Each myr2 In dtCode.Rows
                                    ' The check runs for each customer row. The lookup's
                                    ' connection is closed before leaving, which the BL-level
                                    ' checks do not need because they hold no connection.
                                    If Trim(myr2("cust_country").ToString) = "" Then
                                        MsgBox("BL : " + sBLNo + " Shipper Country ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(sXmlFile)
                                        Exit Sub
                                    End If
                                    ' The tax number is trimmed before padding to 17, so one made
                                    ' of spaces counts as missing in the test below. With tax ""
                                    ' the branch "1" is space-padded to 6. With a tax number the
                                    ' same branch is zero-filled to 6.
                                    sSH_TaxId = gen.FullSpace(Trim(myr2("company_tax_no").ToString), 17)
                                    ' Without a tax number the branch is space-padded. With one,
                                    ' the branch is zero-filled to 6.
                                    If Trim(sSH_TaxId) = "" Then
                                        sSH_BranchCode = gen.FullSpace(Mid(Trim(myr2("company_branch").ToString), 1, 6), 6)
                                    Else
                                        sSH_BranchCode = gen.FullZero(Mid(Trim(myr2("company_branch").ToString), 1, 6), 6)
                                    End If
                                    ' Only the country goes into the 186-wide block: 184 blank
                                    ' characters followed by the 2-wide country.
                                    sShiper = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                                    + gen.FullSpace(Trim(myr2("cust_country").ToString), 2)
                                    ' The address parts are trimmed and joined with no separators.
                                    ' The result feeds only the fallback address below.
                                    sShiper2 = Trim(Mid(Trim(myr2("cust_address").ToString), 1, 70)) _
                                                + Trim(Mid(Trim(myr2("district").ToString), 1, 35)) _
                                                + Trim(Mid(Trim(myr2("sub_province").ToString), 1, 35)) _
                                                + Trim(Mid(Trim(myr2("province").ToString), 1, 35)) _
                                                + Trim(Mid(Trim(myr2("post_code").ToString), 1, 9)) _
                                                + Trim(Trim(myr2("cust_country").ToString))

                                    ' The fallback is used only when the BL has no address of its
                                    ' own. It is the 70-wide padded header, one space, then the
                                    ' customer parts, cut to 512.
                                    If Trim(sShiper_All_Address) = "" Then
                                        ' Worked example: a 70-wide header, one space and a joined
                                        ' customer address of 40 characters give 111 characters.
                                        ' These are padded to 512.
                                        sShiper_All_Address = gen.FullSpace(Mid(sShiper_All_Header + " " + sShiper2, 1, 512), 512)
                                        ' The customer columns in sShiper2 were never stripped of
                                        ' line breaks, so they are removed again here. Removal
                                        ' shortens the text, hence the second padding to 512.
                                        sShiper_All_Address = Replace(sShiper_All_Address, vbCrLf, "")
                                        sShiper_All_Address = Replace(sShiper_All_Address, vbCr, "")
                                        sShiper_All_Address = Replace(sShiper_All_Address, vbLf, "")
                                        sShiper_All_Address = gen.FullSpace(sShiper_All_Address, 512)
                                    End If
                                Next myr2
                                ' This closes the lookup connection after all customer rows. An
                                ' early Exit Sub inside the loop closes it itself.
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With neither a country nor a code, the party block is just the
                                ' header text padded to 186.
                                sShiper = gen.FullSpace(Mid(sShiper_All_Header, 1, 186), 186)
                                ' The fallback here is the header alone. With no code and no
                                ' country, the address field repeats the 70-wide header followed
                                ' by 442 spaces.
                                If Trim(sShiper_All_Address) = "" Then
                                    sShiper_All_Address = gen.FullSpace(Mid(sShiper_All_Header, 1, 512), 512)
                                    sShiper_All_Address = Replace(sShiper_All_Address, vbCrLf, "")
                                    sShiper_All_Address = Replace(sShiper_All_Address, vbCr, "")
                                    sShiper_All_Address = Replace(sShiper_All_Address, vbLf, "")
                                    sShiper_All_Address = gen.FullSpace(sShiper_All_Address, 512)
                                End If
                            End If
                        Else
                            ' With a BL country present, the customer's country is not checked.
                            ' The customer row supplies only tax number, branch and address parts.
                            If sSH_Code <> "" Then
                                SqlConn = Conn.OpenConnection("")
                                strSqlCode = "Select * From customer Where cust_code = '" + sSH_Code + "'"
                                dsCode = Conn.SelectDataset(strSqlCode, "shipper", SqlConn)
                                dtCode = dsCode.Tables("shipper")

                                For Each myr2 In dtCode.Rows
                                    sSH_TaxId = gen.FullSpace(Trim(myr2("company_tax_no").ToString), 17)
                                    If Trim(sSH_TaxId) = "" Then
                                        sSH_BranchCode = gen.FullSpace(Mid(Trim(myr2("company_branch").ToString), 1, 6), 6)
                                    Else
                                        sSH_BranchCode = gen.FullZero(Mid(Trim(myr2("company_branch").ToString), 1, 6), 6)
                                    End If

                                    ' The country from the BL is written here, not the customer's.
                                    sShiper = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                                    + gen.FullSpace(Trim(sSH_Country), 2)
                                    ' In this case the joined address ends with the BL country
                                    ' padded to 2. In the first case it ends with the customer's
                                    ' trimmed country.
                                    sShiper2 = Trim(Mid(Trim(myr2("cust_address").ToString), 1, 70)) _
                                              + Trim(Mid(Trim(myr2("district").ToString), 1, 35)) _
                                              + Trim(Mid(Trim(myr2("sub_province").ToString), 1, 35)) _
                                              + Trim(Mid(Trim(myr2("province").ToString), 1, 35)) _
                                              + Trim(Mid(Trim(myr2("post_code").ToString), 1, 9)) _
                                              + gen.FullSpace(Trim(sSH_Country), 2)

                                    If Trim(sShiper_All_Address) = "" Then
                                        sShiper_All_Address = gen.FullSpace(Mid(sShiper_All_Header + " " + sShiper2, 1, 512), 512)
                                        sShiper_All_Address = Replace(sShiper_All_Address, vbCrLf, "")
                                        sShiper_All_Address = Replace(sShiper_All_Address, vbCr, "")
                                        sShiper_All_Address = Replace(sShiper_All_Address, vbLf, "")
                                        sShiper_All_Address = gen.FullSpace(sShiper_All_Address, 512)
                                    End If
                                Next myr2
                                ' The lookup connection is closed once every customer row has been
                                ' applied.
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With a BL country but no code, the block is 184 spaces followed
                                ' by the BL country. This is the same layout as the lookup cases,
                                ' with the country taken from the BL.
                                sShiper = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                                 + gen.FullSpace(Trim(sSH_Country), 2)
                                ' With no customer row, the fallback address is just the header
                                ' plus the 2-wide country, with no space between them.
                                sShiper2 = gen.FullSpace(Trim(sSH_Country), 2)

                                If Trim(sShiper_All_Address) = "" Then
                                    ' There is no space between the parts: a 70-wide header plus a
                                    ' 2-wide country gives 72 characters before padding to 512.
                                    sShiper_All_Address = gen.FullSpace(Mid(sShiper_All_Header + sShiper2, 1, 512), 512)
                                    sShiper_All_Address = Replace(sShiper_All_Address, vbCrLf, "")
                                    sShiper_All_Address = Replace(sShiper_All_Address, vbCr, "")
                                    sShiper_All_Address = Replace(sShiper_All_Address, vbLf, "")
                                    sShiper_All_Address = gen.FullSpace(sShiper_All_Address, 512)
                                End If
                            End If
                        End If

                        ' The consignee repeats the shipper steps with the consignee columns. The
                        ' consignee code has its quotes doubled for the same reason as the shipper
                        ' code.
                        sCnee1 = Replace(dr.Item("consignee_code").ToString, "'", "''")
                        ' Unlike the shipper header, this one is padded to 70 before line breaks
                        ' are removed and padded again afterwards. Removed breaks therefore become
                        ' trailing spaces.
                        sCnee_All_Header = gen.FullSpace(Mid(Trim(dr.Item("cnee_detail").ToString.Replace("''", "'")), 1, 70), 70)
                        sCnee_All_Header = Replace(sCnee_All_Header, vbCrLf, "")
                        sCnee_All_Header = Replace(sCnee_All_Header, vbCr, "")
                        sCnee_All_Header = Replace(sCnee_All_Header, vbLf, "")
                        sCnee_All_Header = gen.FullSpace(sCnee_All_Header, 70)
                        ' This field is padded to 512 before line breaks are removed and padded
                        ' again afterwards, so it always ends up 512 wide.
                        sCnee_All_Address = gen.FullSpace(Mid(Trim(dr.Item("consignee_all_desc").ToString), 1, 512), 512)
                        sCnee_All_Address = Replace(sCnee_All_Address, vbCrLf, "")
                        sCnee_All_Address = Replace(sCnee_All_Address, vbCr, "")
                        sCnee_All_Address = Replace(sCnee_All_Address, vbLf, "")
                        sCnee_All_Address = gen.FullSpace(sCnee_All_Address, 512)
                        ' The trimmed consignee country picks the case. A value made of spaces
                        ' counts as missing.
                        sCneeCountry = Trim(dr.Item("cnee_country").ToString)
                        ' Same four cases as the shipper. The consignee's customer record must
                        ' hold a country when the BL has none.
                        If sCneeCountry = "" Then
                            ' The consignee code is not trimmed, so a code of spaces still
                            ' triggers the customer query.
                            If sCnee1 <> "" Then
                                'Query 
                                SqlConn = Conn.OpenConnection("")
                                strSqlCode = "Select * From customer Where cust_code = '" + sCnee1 + "'"
                                dsCode = Conn.SelectDataset(strSqlCode, "consignee", SqlConn)
                                dtCode = dsCode.Tables("consignee")
                                For Each myr2 In dtCode.Rows
                                    If Trim(myr2("cust_country").ToString) = "" Then
                                        MsgBox("BL : " + sBLNo + " Consignee Country ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(sXmlFile)
                                        Exit Sub
                                    End If

                                    ' This follows the shipper rule: a blank tax number leaves the
                                    ' branch space-padded, and a tax number zero-fills it.
                                    sCneeComRef = gen.FullSpace(Trim(myr2("company_tax_no").ToString), 17)
                                    If Trim(sCneeComRef) = "" Then
                                        sCneeComBranch = gen.FullSpace(Trim(myr2("company_branch").ToString), 6)
                                    Else
                                        sCneeComBranch = gen.FullZero(Trim(myr2("company_branch").ToString), 6)
                                    End If
                                    sCnee2 = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                                    + gen.FullSpace(Trim(myr2("cust_country").ToString), 2)
                                    sCnee3 = Trim(Mid(Trim(myr2("cust_address").ToString), 1, 70)) _
                                                + Trim(Mid(Trim(myr2("district").ToString), 1, 35)) _
                                                + Trim(Mid(Trim(myr2("sub_province").ToString), 1, 35)) _
                                                + Trim(Mid(Trim(myr2("province").ToString), 1, 35)) _
                                                + Trim(Mid(Trim(myr2("post_code").ToString), 1, 9)) _
                                                + Trim(Trim(myr2("cust_country").ToString))

                                    If Trim(sCnee_All_Address) = "" Then
                                        ' The consignee fallback, like the shipper's, puts one
                                        ' space between the header and the customer parts.
                                        sCnee_All_Address = gen.FullSpace(Mid(sCnee_All_Header + " " + sCnee3, 1, 512), 512)
                                        sCnee_All_Address = Replace(sCnee_All_Address, vbCrLf, "")
                                        sCnee_All_Address = Replace(sCnee_All_Address, vbCr, "")
                                        sCnee_All_Address = Replace(sCnee_All_Address, vbLf, "")
                                        sCnee_All_Address = gen.FullSpace(sCnee_All_Address, 512)
                                    End If
                                Next myr2
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With neither code nor country, the 186-wide block holds the
                                ' 70-wide header and then spaces. The 2-wide country slot at its
                                ' end stays blank, which is also the case for the other parties in
                                ' this branch.
                                sCnee2 = gen.FullSpace(Mid(sCnee_All_Header, 1, 186), 186)
                                If Trim(sCnee_All_Address) = "" Then
                                    sCnee_All_Address = gen.FullSpace(Mid(sCnee_All_Header, 1, 512), 512)
                                    sCnee_All_Address = Replace(sCnee_All_Address, vbCrLf, "")
                                    sCnee_All_Address = Replace(sCnee_All_Address, vbCr, "")
                                    sCnee_All_Address = Replace(sCnee_All_Address, vbLf, "")
                                    sCnee_All_Address = gen.FullSpace(sCnee_All_Address, 512)
                                End If
                            End If
                        Else
                            ' With a consignee country on the BL, the customer row is only read
                            ' for tax number, branch and address parts, and its country is neither
                            ' checked nor written.
                            If sCnee1 <> "" Then
                                'Query 
                                SqlConn = Conn.OpenConnection("")
                                strSqlCode = "Select * From customer Where cust_code = '" + sCnee1 + "'"
                                dsCode = Conn.SelectDataset(strSqlCode, "consignee", SqlConn)
                                dtCode = dsCode.Tables("consignee")
                                For Each myr2 In dtCode.Rows
                                    sCneeComRef = gen.FullSpace(Trim(myr2("company_tax_no").ToString), 17)
                                    If Trim(sCneeComRef) = "" Then
                                        sCneeComBranch = gen.FullSpace(Trim(myr2("company_branch").ToString), 6)
                                    Else
                                        sCneeComBranch = gen.FullZero(Trim(myr2("company_branch").ToString), 6)
                                    End If
                                    ' The block takes the BL's consignee country, not the
                                    ' customer's.
                                    sCnee2 = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                                    + gen.FullSpace(Trim(sCneeCountry), 2)
                                    sCnee3 = Trim(Mid(Trim(myr2("cust_address").ToString), 1, 70)) _
                                             + Trim(Mid(Trim(myr2("district").ToString), 1, 35)) _
                                             + Trim(Mid(Trim(myr2("sub_province").ToString), 1, 35)) _
                                             + Trim(Mid(Trim(myr2("province").ToString), 1, 35)) _
                                             + Trim(Mid(Trim(myr2("post_code").ToString), 1, 9)) _
                                             + gen.FullSpace(Trim(sCneeCountry), 2)

                                    If Trim(sCnee_All_Address) = "" Then
                                        sCnee_All_Address = gen.FullSpace(Mid(sCnee_All_Header + " " + sCnee3, 1, 512), 512)
                                        sCnee_All_Address = Replace(sCnee_All_Address, vbCrLf, "")
                                        sCnee_All_Address = Replace(sCnee_All_Address, vbCr, "")
                                        sCnee_All_Address = Replace(sCnee_All_Address, vbLf, "")
                                        sCnee_All_Address = gen.FullSpace(sCnee_All_Address, 512)
                                    End If
                                Next myr2
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With a country but no code, the block is 184 spaces followed by
                                ' the BL country.
                                sCnee2 = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                                   + gen.FullSpace(Trim(sCneeCountry), 2)
                                sCnee3 = gen.FullSpace(Trim(sCneeCountry), 2)
                                If Trim(sCnee_All_Address) = "" Then
                                    ' Unlike the shipper's no-code case, a space is kept here:
                                    ' header 70, space, country 2 gives 73 characters before
                                    ' padding to 512.
                                    sCnee_All_Address = gen.FullSpace(Mid(sCnee_All_Header + " " + sCnee3, 1, 512), 512)
                                    sCnee_All_Address = Replace(sCnee_All_Address, vbCrLf, "")
                                    sCnee_All_Address = Replace(sCnee_All_Address, vbCr, "")
                                    sCnee_All_Address = Replace(sCnee_All_Address, vbLf, "")
                                    sCnee_All_Address = gen.FullSpace(sCnee_All_Address, 512)
                                End If
                            End If
                        End If

                        ' The notify party repeats the same steps with the notify columns, quotes
                        ' in the code being doubled for the query.
                        sNotify1 = Replace(dr.Item("notify_code").ToString, "'", "''")
                        ' As for the consignee, the header is padded before line breaks are
                        ' removed and padded again afterwards.
                        sNotify_All_Header = gen.FullSpace(Mid(Trim(dr.Item("notify_detail").ToString.Replace("''", "'")), 1, 70), 70)

                        sNotify_All_Header = Replace(sNotify_All_Header, vbCrLf, "")
                        sNotify_All_Header = Replace(sNotify_All_Header, vbCr, "")
                        sNotify_All_Header = Replace(sNotify_All_Header, vbLf, "")
                        sNotify_All_Header = gen.FullSpace(sNotify_All_Header, 70)

                        sNotify_All_Address = gen.FullSpace(Mid(Trim(dr.Item("notify_all_desc").ToString), 1, 512), 512)
                        sNotify_All_Address = Replace(sNotify_All_Address, vbCrLf, "")
                        sNotify_All_Address = Replace(sNotify_All_Address, vbCr, "")
                        sNotify_All_Address = Replace(sNotify_All_Address, vbLf, "")
                        sNotify_All_Address = gen.FullSpace(sNotify_All_Address, 512)
                        ' The trimmed notify country picks the case, as for the other parties.
                        sNotifyCountry = Trim(dr.Item("notify_country").ToString)

                        ' A notify customer with no country is not refused here, unlike shipper
                        ' and consignee.
                        If sNotifyCountry = "" Then
                            If sNotify1 <> "" Then
                                'Query 
                                SqlConn = Conn.OpenConnection("")
                                strSqlCode = "Select * From customer Where cust_code = '" + sNotify1 + "'"
                                dsCode = Conn.SelectDataset(strSqlCode, "notify", SqlConn)
                                dtCode = dsCode.Tables("notify")
                                For Each myr2 In dtCode.Rows
                                    sNotifyComRef = gen.FullSpace(Trim(myr2("company_tax_no").ToString), 17)
                                    If Trim(sNotifyComRef) = "" Then
                                        sNotifyComBranch = gen.FullSpace(Trim(myr2("company_branch").ToString), 6)
                                    Else
                                        sNotifyComBranch = gen.FullZero(Trim(myr2("company_branch").ToString), 6)
                                    End If

                                    ' When the BL has no notify country, the customer's country
                                    ' fills the slot, and it may be blank because it is not
                                    ' checked.
                                    sNotify2 = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                                    + gen.FullSpace(Trim(myr2("cust_country").ToString), 2)
                                    sNotify3 = Trim(Mid(Trim(myr2("cust_address").ToString), 1, 70)) _
                                               + Trim(Mid(Trim(myr2("district").ToString), 1, 35)) _
                                               + Trim(Mid(Trim(myr2("sub_province").ToString), 1, 35)) _
                                               + Trim(Mid(Trim(myr2("province").ToString), 1, 35)) _
                                               + Trim(Mid(Trim(myr2("post_code").ToString), 1, 9)) _
                                               + Trim(Trim(myr2("cust_country").ToString))

                                    If Trim(sNotify_All_Address) = "" Then
                                        ' The notify fallback joins the header and address parts
                                        ' with no space between them.
                                        sNotify_All_Address = gen.FullSpace(Mid(sNotify_All_Header + sNotify3, 1, 512), 512)
                                        sNotify_All_Address = Replace(sNotify_All_Address, vbCrLf, "")
                                        sNotify_All_Address = Replace(sNotify_All_Address, vbCr, "")
                                        sNotify_All_Address = Replace(sNotify_All_Address, vbLf, "")
                                        sNotify_All_Address = gen.FullSpace(sNotify_All_Address, 512)
                                    End If
                                Next myr2
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With neither code nor country, the block is the padded header
                                ' with a blank country slot.
                                sNotify2 = gen.FullSpace(Mid(sNotify_All_Header, 1, 186), 186)

                                If Trim(sNotify_All_Address) = "" Then
                                    sNotify_All_Address = gen.FullSpace(Mid(sNotify_All_Header, 1, 512), 512)
                                    sNotify_All_Address = Replace(sNotify_All_Address, vbCrLf, "")
                                    sNotify_All_Address = Replace(sNotify_All_Address, vbCr, "")
                                    sNotify_All_Address = Replace(sNotify_All_Address, vbLf, "")
                                    sNotify_All_Address = gen.FullSpace(sNotify_All_Address, 512)
                                End If
                            End If
                        Else
                            If sNotify1 <> "" Then
                                'Query 
                                SqlConn = Conn.OpenConnection("")
                                strSqlCode = "Select * From customer Where cust_code = '" + sNotify1 + "'"
                                dsCode = Conn.SelectDataset(strSqlCode, "notify", SqlConn)
                                dtCode = dsCode.Tables("notify")
                                For Each myr2 In dtCode.Rows
                                    sNotifyComRef = gen.FullSpace(Trim(myr2("company_tax_no").ToString), 17)
                                    If Trim(sNotifyComRef) = "" Then
                                        sNotifyComBranch = gen.FullSpace(Trim(myr2("company_branch").ToString), 6)
                                    Else
                                        sNotifyComBranch = gen.FullZero(Trim(myr2("company_branch").ToString), 6)
                                    End If
                                    ' With a notify country on the BL, that country is written and
                                    ' the customer's is ignored.
                                    sNotify2 = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                                      + gen.FullSpace(Trim(sNotifyCountry), 2)
                                    ' This joined address ends with the trimmed BL country, not
                                    ' padded to 2 as in the consignee's matching case.
                                    sNotify3 = Trim(Mid(Trim(myr2("cust_address").ToString), 1, 70)) _
                                             + Trim(Mid(Trim(myr2("district").ToString), 1, 35)) _
                                             + Trim(Mid(Trim(myr2("sub_province").ToString), 1, 35)) _
                                             + Trim(Mid(Trim(myr2("province").ToString), 1, 35)) _
                                             + Trim(Mid(Trim(myr2("post_code").ToString), 1, 9)) _
                                             + Trim(sNotifyCountry)

                                    If Trim(sNotify_All_Address) = "" Then
                                        sNotify_All_Address = gen.FullSpace(Mid(sNotify_All_Header + sNotify3, 1, 512), 512)
                                        sNotify_All_Address = Replace(sNotify_All_Address, vbCrLf, "")
                                        sNotify_All_Address = Replace(sNotify_All_Address, vbCr, "")
                                        sNotify_All_Address = Replace(sNotify_All_Address, vbLf, "")
                                        sNotify_All_Address = gen.FullSpace(sNotify_All_Address, 512)
                                    End If
                                Next myr2
                                Conn.CloseConnection(SqlConn)
                            Else
                                sNotify2 = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                             + gen.FullSpace(Trim(sNotifyCountry), 2)
                                ' With no notify code, the fallback address is the header followed
                                ' directly by the 2-wide country, 72 characters before padding.
                                sNotify3 = gen.FullSpace(Trim(sNotifyCountry), 2)
                                If Trim(sNotify_All_Address) = "" Then
                                    sNotify_All_Address = gen.FullSpace(Mid(sNotify_All_Header + sNotify3, 1, 512), 512)
                                    sNotify_All_Address = Replace(sNotify_All_Address, vbCrLf, "")
                                    sNotify_All_Address = Replace(sNotify_All_Address, vbCr, "")
                                    sNotify_All_Address = Replace(sNotify_All_Address, vbLf, "")
                                    sNotify_All_Address = gen.FullSpace(sNotify_All_Address, 512)
                                End If
                            End If
                        End If

                        ' The applicant repeats the party steps with the applicant columns, quotes
                        ' in the code being doubled for the query.
                        sAppli1 = Replace(dr.Item("applicant_code").ToString, "'", "''")
                        ' As for the consignee and notify party, the header is padded before line
                        ' breaks are removed and padded again.
                        sAppli_All_Header = gen.FullSpace(Mid(Trim(dr.Item("applicant_detail").ToString.Replace("''", "'")), 1, 70), 70)
                        sAppli_All_Header = Replace(sAppli_All_Header, vbCrLf, "")
                        sAppli_All_Header = Replace(sAppli_All_Header, vbCr, "")
                        sAppli_All_Header = Replace(sAppli_All_Header, vbLf, "")
                        sAppli_All_Header = gen.FullSpace(sAppli_All_Header, 70)

                        sAppli_All_Address = gen.FullSpace(Mid(Trim(dr.Item("applicant_all_desc").ToString), 1, 512), 512)
                        sAppli_All_Address = Replace(sAppli_All_Address, vbCrLf, "")
                        sAppli_All_Address = Replace(sAppli_All_Address, vbCr, "")
                        sAppli_All_Address = Replace(sAppli_All_Address, vbLf, "")
                        sAppli_All_Address = gen.FullSpace(sAppli_All_Address, 512)
                        ' The applicant country is read from the BL's container_opt_branch column.
                        sAppliCountry = Trim(dr.Item("container_opt_branch").ToString)
                        ' Whenever a customer row is found, the applicant must have a tax number,
                        ' country and postcode.
                        If sAppliCountry = "" Then
                            ' The applicant code is not trimmed, so a code of spaces still
                            ' triggers the customer query.
                            If sAppli1 <> "" Then
                                'Query 
                                SqlConn = Conn.OpenConnection("")
                                strSqlCode = "Select * From customer Where cust_code = '" + sAppli1 + "'"
                                dsCode = Conn.SelectDataset(strSqlCode, "applicant", SqlConn)
                                dtCode = dsCode.Tables("applicant")
                                For Each myr2 In dtCode.Rows
                                    ' The three required fields are checked in this order: tax
                                    ' number, country, postcode. The first one missing is the one
                                    ' reported, and the lookup connection is closed before
                                    ' leaving.
                                    If Trim(myr2("company_tax_no").ToString) = "" Then
                                        MsgBox("BL : " + sBLNo + " Transhipment Tax no ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(sXmlFile)
                                        Exit Sub
                                    End If
                                    If Trim(myr2("cust_country").ToString) = "" Then
                                        MsgBox("BL : " + sBLNo + " Transhipment Country ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(sXmlFile)
                                        Exit Sub
                                    End If
                                    If Trim(myr2("post_code").ToString) = "" Then
                                        MsgBox("BL : " + sBLNo + " Transhipment Postcode ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(sXmlFile)
                                        Exit Sub
                                    End If

                                    ' By this point the tax number is known to be non-blank, so
                                    ' the test below sees the padded tax number.
                                    sAppliComRef = gen.FullSpace(Trim(myr2("company_tax_no").ToString), 17)
                                    If Trim(sAppliComRef) = "" Then
                                        sAppliComBranch = gen.FullSpace(Trim(myr2("company_branch").ToString), 6)
                                    Else
                                        sAppliComBranch = gen.FullZero(Trim(myr2("company_branch").ToString), 6)
                                    End If
                                    ' Only for the applicant does the 9-wide postcode slot of the
                                    ' 186-wide block hold a value.
                                    sAppli2 = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace(Trim(Mid(Trim(myr2("post_code").ToString), 1, 9)), 9) _
                                                  + gen.FullSpace(Trim(myr2("cust_country").ToString), 2)
                                    ' The applicant fallback joins the header and the customer
                                    ' parts with no space, as the notify fallback does.
                                    sAppli3 = Trim(Mid(Trim(myr2("cust_address").ToString), 1, 70)) _
                                               + Trim(Mid(Trim(myr2("district").ToString), 1, 35)) _
                                               + Trim(Mid(Trim(myr2("sub_province").ToString), 1, 35)) _
                                               + Trim(Mid(Trim(myr2("province").ToString), 1, 35)) _
                                               + Mid(Trim(myr2("post_code").ToString), 1, 9) _
                                               + Trim(myr2("cust_country").ToString)
                                    If Trim(sAppli_All_Address) = "" Then
                                        sAppli_All_Address = gen.FullSpace(Mid(sAppli_All_Header + sAppli3, 1, 512), 512)
                                        sAppli_All_Address = Replace(sAppli_All_Address, vbCrLf, "")
                                        sAppli_All_Address = Replace(sAppli_All_Address, vbCr, "")
                                        sAppli_All_Address = Replace(sAppli_All_Address, vbLf, "")
                                        sAppli_All_Address = gen.FullSpace(sAppli_All_Address, 512)
                                    End If
                                Next myr2
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With neither code nor country, the block is the padded header
                                ' and no postcode is written into it.
                                sAppli2 = gen.FullSpace(Mid(sAppli_All_Header, 1, 186), 186)
                                If Trim(sAppli_All_Address) = "" Then
                                    sAppli_All_Address = gen.FullSpace(Mid(sAppli_All_Header, 1, 512), 512)
                                    sAppli_All_Address = Replace(sAppli_All_Address, vbCrLf, "")
                                    sAppli_All_Address = Replace(sAppli_All_Address, vbCr, "")
                                    sAppli_All_Address = Replace(sAppli_All_Address, vbLf, "")
                                    sAppli_All_Address = gen.FullSpace(sAppli_All_Address, 512)
                                End If
                            End If
                        Else
                            ' With an applicant country on the BL, the same three customer fields
                            ' are still required. Only the country written into the block changes.
                            If sAppli1 <> "" Then
                                'Query 
                                SqlConn = Conn.OpenConnection("")
                                strSqlCode = "Select * From customer Where cust_code = '" + sAppli1 + "'"
                                dsCode = Conn.SelectDataset(strSqlCode, "applicant", SqlConn)
                                dtCode = dsCode.Tables("applicant")
                                For Each myr2 In dtCode.Rows
                                    If Trim(myr2("company_tax_no").ToString) = "" Then
                                        MsgBox("BL : " + sBLNo + " Transhipment Tax no ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(sXmlFile)
                                        Exit Sub
                                    End If
                                    If Trim(myr2("cust_country").ToString) = "" Then
                                        MsgBox("BL : " + sBLNo + " Transhipment Country ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(sXmlFile)
                                        Exit Sub
                                    End If
                                    If Trim(myr2("post_code").ToString) = "" Then
                                        MsgBox("BL : " + sBLNo + " Transhipment Postcode ไม่บันทึกค่า กรุณาแก้ไข")
                                        Conn.CloseConnection(SqlConn)
                                        Kill(sXmlFile)
                                        Exit Sub
                                    End If

                                    sAppliComRef = gen.FullSpace(Trim(myr2("company_tax_no").ToString), 17)
                                    If Trim(sAppliComRef) = "" Then
                                        sAppliComBranch = gen.FullSpace(Trim(myr2("company_branch").ToString), 6)
                                    Else
                                        sAppliComBranch = gen.FullZero(Trim(myr2("company_branch").ToString), 6)
                                    End If
                                    ' The BL's value in container_opt_branch is written as the
                                    ' applicant country.
                                    sAppli2 = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace(Mid(Trim(myr2("post_code").ToString), 1, 9), 9) _
                                                       + gen.FullSpace(Trim(sAppliCountry), 2)

                                    ' The joined address ends with the country read from the BL,
                                    ' not the customer's.
                                    sAppli3 = Trim(Mid(Trim(myr2("cust_address").ToString), 1, 70)) _
                                             + Trim(Mid(Trim(myr2("district").ToString), 1, 35)) _
                                             + Trim(Mid(Trim(myr2("sub_province").ToString), 1, 35)) _
                                             + Trim(Mid(Trim(myr2("province").ToString), 1, 35)) _
                                             + Trim(Mid(Trim(myr2("post_code").ToString), 1, 9)) _
                                             + Trim(sAppliCountry)

                                    If Trim(sAppli_All_Address) = "" Then
                                        sAppli_All_Address = gen.FullSpace(Mid(sAppli_All_Header + sAppli3, 1, 512), 512)
                                        sAppli_All_Address = Replace(sAppli_All_Address, vbCrLf, "")
                                        sAppli_All_Address = Replace(sAppli_All_Address, vbCr, "")
                                        sAppli_All_Address = Replace(sAppli_All_Address, vbLf, "")
                                        sAppli_All_Address = gen.FullSpace(sAppli_All_Address, 512)
                                    End If
                                Next myr2
                                Conn.CloseConnection(SqlConn)
                            Else
                                ' With a country but no code, the block has blank postcode slots
                                ' and ends with the BL's 2-wide value.
                                sAppli2 = gen.FullSpace("", 70) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 35) + gen.FullSpace("", 9) _
                                                + gen.FullSpace(Trim(sAppliCountry), 2)
                                ' With no applicant code, the fallback address is header plus
                                ' country only.
                                sAppli3 = Trim(sAppliCountry)
                                ' Worked example: a 70-wide header plus country "AB" gives 72
                                ' characters before padding to 512.
                                If Trim(sAppli_All_Address) = "" Then
                                    sAppli_All_Address = gen.FullSpace(Mid(sAppli_All_Header + sAppli3, 1, 512), 512)
                                    sAppli_All_Address = Replace(sAppli_All_Address, vbCrLf, "")
                                    sAppli_All_Address = Replace(sAppli_All_Address, vbCr, "")
                                    sAppli_All_Address = Replace(sAppli_All_Address, vbLf, "")
                                    sAppli_All_Address = gen.FullSpace(sAppli_All_Address, 512)
                                End If
                            End If
                        End If

                        ' Mark No. is required. An empty value stops the export and deletes the
                        ' file.
                        If Trim(dr.Item("marks_no").ToString.Replace("''", "'")) = "" Then
                            MsgBox("BL : " + sBLNo + " Mark No. ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sXmlFile)
                            Exit Sub
                        End If
                        ' The marks text is trimmed and stripped of line breaks, but its doubled
                        ' quotes are kept. The emptiness test above looked at the text with
                        ' doubled quotes collapsed.
                        sMarkNo = Replace(Trim(dr.Item("marks_no").ToString), vbCrLf, "")
                        sMarkNo = Replace(sMarkNo, vbCr, "")
                        sMarkNo = Replace(sMarkNo, vbLf, "")
                        ' Goods description is tested for blank before any cleaning.
                        If Trim(dr.Item("goods_desc").ToString) = "" Then
                            MsgBox("BL : " + sBLNo + " Goods Description ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sXmlFile)
                            Exit Sub
                        End If
                        ' Unlike the marks text, doubled quotes are collapsed here before trimming
                        ' and line-break removal.
                        sGoodsDesc = Replace(Trim(dr.Item("goods_desc").ToString.Replace("''", "'")), vbCrLf, "")
                        sGoodsDesc = Replace(sGoodsDesc, vbCr, "")
                        sGoodsDesc = Replace(sGoodsDesc, vbLf, "")
                        ' Line breaks are removed before the cut to 512, so the full 512
                        ' characters hold text.
                        sGoodsDesc = gen.FullSpace(Mid(sGoodsDesc, 1, 512), 512)
                        ' Marks are cut to 512 after break removal and padded to 512. The later
                        ' empty test on sMarkNo therefore only matters for a BL that matched no
                        ' row.
                        sMarkNo = gen.FullSpace(Mid(sMarkNo, 1, 512), 512)
                        ' UCR is optional and written padded to 35, blank when the column is
                        ' empty.
                        strUCR = gen.FullSpace(dr.Item("UCR").ToString, 35)

                        ' Cargo type is required. Its trimmed value also drives the
                        ' dangerous-goods test below.
                        If Trim(dr.Item("cargo_type").ToString) = "" Then
                            MsgBox("BL : " + sBLNo + " Cargo Type ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sXmlFile)
                            Exit Sub
                        Else
                            sCargoType = gen.FullSpace(dr.Item("cargo_type").ToString, 1)
                        End If
                        If Trim(dr.Item("cargo_movment").ToString) = "" Then
                            MsgBox("BL : " + sBLNo + " Cargo Movement ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(sXmlFile)
                            Exit Sub
                        End If
                        ' Cargo movement is written padded to 2.
                        sCargoMovement = gen.FullSpace(dr.Item("cargo_movment").ToString, 2)
                        ' Shed number, UN number and IMO class are padded to 4 before the
                        ' dangerous-goods test, which is why that test trims them.
                        sSCN = gen.FullSpace(dr.Item("shed_no").ToString, 4)
                        sUnNo = gen.FullSpace(dr.Item("un_number").ToString, 4)
                        sImo = gen.FullSpace(dr.Item("imo_class").ToString, 4)
                        ' Cargo type "2" is the dangerous case and requires both UN number and IMO
                        ' class.
                        If Trim(dr.Item("cargo_type").ToString) = "2" Then
                            If Trim(sUnNo) = "" Then
                                MsgBox("BL : " + sBLNo + " นี้ Cargo Type = Dangerous ต้องบันทึกค่า UNNo กรุณาแก้ไข")
                                Kill(sXmlFile)
                                Exit Sub
                            End If
                            If Trim(sImo) = "" Then
                                MsgBox("BL : " + sBLNo + " นี้ Cargo Type = Dangerous ต้องบันทึกค่า IMO Class กรุณาแก้ไข")
                                Kill(sXmlFile)
                                Exit Sub
                            End If
                        Else
                            ' For any other cargo type, UN number and IMO class are written blank
                            ' even if stored.
                            sImo = gen.FullSpace("", 4)
                            sUnNo = gen.FullSpace("", 4)
                        End If
                        ' Weight unit is required and written padded to 3.
                        If Trim(dr.Item("wt_unit").ToString) = "" Then
                            MsgBox("BL : " + sBLNo + " Weight Unit is Null กรุณาแก้ไข")
                            Kill(sXmlFile)
                            Exit Sub
                        Else
                            sWtUnit = gen.FullSpace(dr.Item("wt_unit").ToString, 3)
                        End If

                        ' Measurement unit is not checked and may be written as 3 spaces.
                        sMeasUnit = gen.FullSpace(dr.Item("measurement_unit").ToString, 3)
                        ' The package unit must be 1 or 2 characters after trimming.
                        If Len(Trim(dr.Item("pkg_unit").ToString)) > 2 Then
                            MsgBox("BL : " + sBLNo + " Unit of Package มากกว่า 2 หลัก กรุณาแก้ไข")
                            Kill(sXmlFile)
                            Exit Sub
                        Else
                            ' A value made only of spaces has length 0 after trimming, so it
                            ' passes the length test and is caught by this one.
                            If Trim(dr.Item("pkg_unit").ToString) = "" Then
                                MsgBox("BL : " + sBLNo + " Unit of Package is Null กรุณาแก้ไข")
                                Kill(sXmlFile)
                                Exit Sub
                            Else
                                sPkgUnit = gen.FullSpace(Trim(dr.Item("pkg_unit").ToString), 2)
                            End If
                        End If

                        ' The freight query reuses strSqlBL. Because it sits inside the BL row
                        ' loop, it runs once for each matching BL row.
                        dsFre = New DataSet : dtFre = New DataTable
                        strSqlBL = "Select * from hman_freight_det where reference_no = '" + Replace(txRefno.Text, "'", "''") + "' and bl_no = '" + Replace(strBL, "'", "''") + "'"
                        dsFre = Conn.SelectDataset(strSqlBL, "SelF", SqlConn)
                        dtFre = dsFre.Tables("SelF")
                        ' With no freight row, the blank defaults above are written. With several
                        ' rows, the last row's amounts and currencies win.
                        If dtFre.Rows.Count > 0 Then
                            For Each rowF In dtFre.Rows
                                'Set Value by Freight Detail 
                                aTFIAmt = Split(gen.FormatNumber(rowF("total_freight").ToString, "2"), ".")
                                If UBound(aTFIAmt) > 0 Then
                                    strTFIAmtH = gen.FullSpaceFront(aTFIAmt(0), 14)
                                    strTFIAmtT = gen.FullZero(aTFIAmt(1), 2)
                                Else
                                    strTFIAmtH = gen.FullSpaceFront(aTFIAmt(0), 14)
                                    strTFIAmtT = "00"
                                End If

                                ' Basic freight, BAF, CAF, THC, CY and CFS repeat the same split,
                                ' each with its own integer and fraction fields.
                                aBasicAmt = Split(gen.FormatNumber(rowF("basic_freight").ToString, "2"), ".")
                                If UBound(aBasicAmt) > 0 Then
                                    strBasicAmtH = gen.FullSpaceFront(aBasicAmt(0), 14)
                                    strBasicAmtT = gen.FullZero(aBasicAmt(1), 2)
                                Else
                                    strBasicAmtH = gen.FullSpaceFront(aBasicAmt(0), 14)
                                    strBasicAmtT = "00"
                                End If

                                aBAFAmt = Split(gen.FormatNumber(rowF("baf").ToString, "2"), ".")
                                If UBound(aBAFAmt) > 0 Then
                                    strBAFAmtH = gen.FullSpaceFront(aBAFAmt(0), 14)
                                    strBAFAmtT = gen.FullZero(aBAFAmt(1), 2)
                                Else
                                    strBAFAmtH = gen.FullSpaceFront(aBAFAmt(0), 14)
                                    strBAFAmtT = "00"
                                End If

                                aCAFAmt = Split(gen.FormatNumber(rowF("caf").ToString, "2"), ".")
                                If UBound(aCAFAmt) > 0 Then
                                    strCAFAmtH = gen.FullSpaceFront(aCAFAmt(0), 14)
                                    strCAFAmtT = gen.FullZero(aCAFAmt(1), 2)
                                Else
                                    strCAFAmtH = gen.FullSpaceFront(aCAFAmt(0), 14)
                                    strCAFAmtT = "00"
                                End If

                                aTHCAmt = Split(gen.FormatNumber(rowF("thc_charge").ToString, "2"), ".")
                                If UBound(aTHCAmt) > 0 Then
                                    strTHCAmtH = gen.FullSpaceFront(aTHCAmt(0), 14)
                                    strTHCAmtT = gen.FullZero(aTHCAmt(1), 2)
                                Else
                                    strTHCAmtH = gen.FullSpace(aTHCAmt(0), 14)
                                    strTHCAmtT = "00"
                                End If

                                aCYAmt = Split(gen.FormatNumber(rowF("cy_charge").ToString, "2"), ".")
                                If UBound(aCYAmt) > 0 Then
                                    strCYAmtH = gen.FullSpaceFront(aCYAmt(0), 14)
                                    strCYAmtT = gen.FullZero(aCYAmt(1), 2)
                                Else
                                    strCYAmtH = gen.FullSpaceFront(aCYAmt(0), 14)
                                    strCYAmtT = "00"
                                End If

                                aCFSAmt = Split(gen.FormatNumber(rowF("cfs_charge").ToString, "2"), ".")
                                If UBound(aCFSAmt) > 0 Then
                                    strCFSAmtH = gen.FullSpaceFront(aCFSAmt(0), 14)
                                    strCFSAmtT = gen.FullZero(aCFSAmt(1), 2)
                                Else
                                    strCFSAmtH = gen.FullSpaceFront(aCFSAmt(0), 14)
                                    strCFSAmtT = "00"
                                End If

                                ' Each currency is taken as stored and padded to 3. No check ties
                                ' a currency to a non-zero amount.
                                strTFCurr = gen.FullSpace(rowF("currency_total_freight").ToString, 3)
                                strBasicCurr = gen.FullSpace(rowF("currency_basic_freight").ToString, 3)
                                strBAFCurr = gen.FullSpace(rowF("currency_baf").ToString, 3)
                                strCAFCurr = gen.FullSpace(rowF("currency_caf").ToString, 3)
                                strTHCCurr = gen.FullSpace(rowF("currency_thc").ToString, 3)
                                strCYCurr = gen.FullSpace(rowF("currency_cy").ToString, 3)
                                strCFSCurr = gen.FullSpace(rowF("currency_cfs").ToString, 3)
                            Next
                        End If
                    Next

                    ' The counter moves before this BL's checks, so a BL that is stopped below
                    ' still counts toward reaching iCount.
                    iMMAN_cnt += 1
                    ' Example: with three ticked BLs, iMMAN_cnt reaches 1, 2 and 3, so only the
                    ' third record ends in "Y". Unticked rows in between do not change the count.
                    If iCount = iMMAN_cnt Then
                        strFlag = "Y"
                    End If
                    ' sPOL is set only inside the row loop. An empty value here means no
                    ' hman_bl_edi row matched this reference and BL, and the export stops before
                    ' anything for this BL is written.
                    If sPOL = "" Then
                        MsgBox("BL No. : " + sBLNo + " กรุณาใส่ค่า POL ก่อน Export Data ")
                        Kill(sXmlFile)
                        Exit Sub
                    End If
                    ' Like sPOL, each field tested from here on is set only inside the row loop.
                    ' The checks run after all four party lookups, so they report nothing the row
                    ' loop has not already passed.
                    If sPOD = "" Then
                        MsgBox("BL No. : " + sBLNo + " กรุณาใส่ค่า POD ก่อน Export Data ")
                        Kill(sXmlFile)
                        Exit Sub
                    End If
                    If sWtUnit = "" Then
                        MsgBox("BL No. : " + sBLNo + " กรุณาใส่ค่า Gross Weight Unit ก่อน Export Data ")
                        Kill(sXmlFile)
                        Exit Sub
                    End If
                    If sCargoUnit = "" Then
                        MsgBox("BL No. : " + sBLNo + " กรุณาใส่ค่า Package ก่อน Export Data ")
                        Kill(sXmlFile)
                        Exit Sub
                    End If
                    If sPkgUnit = "" Then
                        MsgBox("BL No. : " + sBLNo + " กรุณาใส่ค่า Package Unit ก่อน Export Data ")
                        Kill(sXmlFile)
                        Exit Sub
                    End If
                    If sMarkNo = "" Then
                        MsgBox("BL No. : " + sBLNo + " กรุณาใส่ค่า Mark No. ก่อน Export Data ")
                        Kill(sXmlFile)
                        Exit Sub
                    End If
                    If sCargoMovement = "" Then
                        MsgBox("BL No. : " + sBLNo + " กรุณาใส่ค่า Cargo Movement ก่อน Export Data ")
                        Kill(sXmlFile)
                        Exit Sub
                    End If
                    If sGoodsDesc = "" Then
                        MsgBox("BL No. : " + sBLNo + " กรุณาใส่ค่า Goods Description ก่อน Export Data ")
                        Kill(sXmlFile)
                        Exit Sub
                    End If
                    If sCargoType = "" Then
                        MsgBox("BL No. : " + sBLNo + " กรุณาใส่ค่า Cargo Type ก่อน Export Data ")
                        Kill(sXmlFile)
                        Exit Sub
                    End If

                    ' "…" and "–" are swapped one for one, keeping the field length. This happens
                    ' before the special-character scan, so neither is reported for marks or
                    ' goods.
                    sMarkNo = CleanInvalidXmlChars(sMarkNo)
                    sMarkNo = Replace(sMarkNo, "…", " ")
                    sMarkNo = Replace(sMarkNo, "–", "-")
                    sGoodsDesc = CleanInvalidXmlChars(sGoodsDesc)
                    sGoodsDesc = Replace(sGoodsDesc, "…", " ")
                    sGoodsDesc = Replace(sGoodsDesc, "–", "-")

                    ' Only these five fields are scanned, in this order. The first field found
                    ' with special characters is the one named in the message.
                    sSpecialChar = FindSpecialChars(sShiper_All_Address)
                    ' Each scan runs only when the one before it found nothing, so at most one
                    ' field name is chosen.
                    If Trim(sSpecialChar) = "" Then
                        sSpecialChar = FindSpecialChars(sCnee_All_Address)
                        If Trim(sSpecialChar) = "" Then
                            sSpecialChar = FindSpecialChars(sNotify_All_Address)
                            If Trim(sSpecialChar) = "" Then
                                sSpecialChar = FindSpecialChars(sGoodsDesc)
                                If Trim(sSpecialChar) = "" Then
                                    sSpecialChar = FindSpecialChars(sMarkNo)
                                    ' The empty Then branch leaves sFieldName empty when no
                                    ' scanned field has special characters.
                                    If Trim(sSpecialChar) = "" Then
                                    Else
                                        sFieldName = "Mark No."
                                    End If
                                Else
                                    sFieldName = "Goods Description"
                                End If
                            Else
                                sFieldName = "Notify Party"
                            End If
                        Else
                            sFieldName = "Consignee"
                        End If
                    Else
                        sFieldName = "Shipper"
                    End If

                    ' The record is the fields concatenated with no separators, so field order and
                    ' width are the layout. The widths passed add up to 4460 characters when every
                    ' field keeps its width: 54 for the BL number, ports and shed, 791 for each of
                    ' the four parties, 35 for UCR, 24 for weight and packages, 1049 for
                    ' measurement, marks, movement, goods and hazard, 133 for seven freight groups
                    ' of 14+2+3, and 1 for the last-BL flag.
                    If Trim(sSpecialChar) = "" Then
                        ' "…" is replaced in the party text here, because those fields did not go
                        ' through the cleaning above.
                        sBLData = sBLNo + sPOL + sPOD + sPlace + sSCN + sShiper_All_Header + sSH_TaxId + sSH_BranchCode _
                            + Replace(sShiper_All_Address, "…", " ") + Replace(sShiper, "…", " ") + strUCR
                        ' The consignee and notify parts follow the shipper order: header 70, tax
                        ' 17, branch 6, address 512, block 186. UCR appears only after the shipper
                        ' part.
                        sBLData = sBLData + sCnee_All_Header + sCneeComRef + sCneeComBranch + Replace(sCnee_All_Address, "…", " ") + Replace(sCnee2, "…", " ") _
                            + sNotify_All_Header + sNotifyComRef + sNotifyComBranch + Replace(sNotify_All_Address, "…", " ") + Replace(sNotify2, "…", " ")
                        ' The applicant part is followed by weight integer 8, fraction 3, weight
                        ' unit 3, package count 8 and package unit 2, giving the 24 for weight and
                        ' packages.
                        sBLData = sBLData + sAppli_All_Header + sAppliComRef + sAppliComBranch + Replace(sAppli_All_Address, "…", " ") + Replace(sAppli2, "…", " ") _
                            + sGW + sGWDec + sWtUnit + sCargoUnit + sPkgUnit
                        ' The widths here are measurement 8+3+3, marks 512, movement 2, goods 512,
                        ' type 1, UN 4 and IMO 4. This gives 14+512+2+512+1+8 = 1049.
                        sBLData = sBLData + sMeas + sMeasDec + sMeasUnit + sMarkNo + sCargoMovement + sGoodsDesc + sCargoType + sUnNo + sImo
                        ' Each freight group is integer, fraction, currency, in the order total,
                        ' basic, BAF, CAF, then THC, CY and CFS.
                        sBLData = sBLData + strTFIAmtH + strTFIAmtT + strTFCurr + strBasicAmtH + strBasicAmtT + strBasicCurr + strBAFAmtH + strBAFAmtT + strBAFCurr _
                            + strCAFAmtH + strCAFAmtT + strCAFCurr
                        ' The flag ends the record. The total is 54 (35+5+5+5+4) + 4×791 + 35 + 24
                        ' + 1049 + 133 + 1 = 4460.
                        sBLData = sBLData + strTHCAmtH + strTHCAmtT + strTHCCurr + strCYAmtH + strCYAmtT + strCYCurr + strCFSAmtH + strCFSAmtT + strCFSCurr + strFlag

                        ' The header is already written, so every BL record is appended after it.
                        If System.IO.File.Exists(sXmlFile) Then
                            ' The BL record is written before its containers are read. A container
                            ' that later fails a check still deletes the whole file, this BL's
                            ' record included.
                            Wlog.AppendLog(sXmlFile, sBLData)
                        Else
                            Wlog.WriteLog(sXmlFile, sBLData)
                        End If

                        'Cont Detail 
                        Dim dsCont As DataSet = New DataSet, dtCont As DataTable = New DataTable
                        ' sEndCont marks the last container record of this BL. It and the other
                        ' container fields are reset for each BL before the container loop.
                        Dim sContNo, sContStatus, sRackInd, sCargoType1, sUmNo1, sImo1, sEndCont As String
                        Dim iCont_Cnt, iCont_tot As Integer

                        ' A BL with no container rows writes its record and no container lines.
                        strSqlBL = "Select * from hman_cont_det where reference_no = '" + Replace(txRefno.Text, "'", "''") + "' and bl_no = '" + Replace(strBL, "'", "''") + "'"
                        dsCont = Conn.SelectDataset(strSqlBL, "Selcont", SqlConn)
                        dtCont = dsCont.Tables("Selcont")
                        ' Resetting these fields keeps one BL's container values from carrying
                        ' into the next BL.
                        sContNo = "" : sContStatus = "" : sRackInd = "" : sCargoType1 = "" : sUmNo1 = "" : sImo1 = "" : sEndCont = ""

                        'Container
                        iCont_Cnt = 0 : iCont_tot = 0
                        ' The row total is needed to mark the last container line with "Y".
                        iCont_tot = dtCont.Rows.Count
                        ' Container rows are taken in the order the query returns them, and that
                        ' order decides which record gets the "Y" flag.
                        For Each MyRow In dtCont.Rows
                            sContNo = MyRow("container_no").ToString
                            sContStatus = MyRow("container_status").ToString
                            sRackInd = MyRow("rack_indicator").ToString
                            sCargoType1 = MyRow("cargo_type").ToString
                            sImo1 = MyRow("imo_class").ToString
                            sUmNo1 = MyRow("un_no").ToString
                            ' The container checks compare untrimmed text with "". A container
                            ' number made of spaces passes and is written.
                            If sContNo = "" Then
                                MsgBox("กรุณาใส่ค่า Container No. ก่อน Export")
                                Kill(sXmlFile)
                                Exit Sub
                            End If
                            ' A missing container status only shows a warning. The line is still
                            ' written with a blank status.
                            If sContStatus = "" Then
                                ' Each container without a status raises its own message box
                                ' before its record is written.
                                MsgBox("Container : " + sContNo + " ไม่มี Container Status ")
                            End If
                            If sRackInd = "" Then
                                MsgBox("กรุณาใส่ค่า Rack Indicator ก่อน Export")
                                Kill(sXmlFile)
                                Exit Sub
                            End If
                            If sCargoType1 = "" Then
                                MsgBox("กรุณาใส่ค่า Cargo Type ก่อน Export")
                                Kill(sXmlFile)
                                Exit Sub
                            End If
                            ' As at BL level, cargo type "2" needs a UN number and an IMO class,
                            ' and other types blank both.
                            If sCargoType1 = "2" Then
                                If sUmNo1 = "" Then
                                    MsgBox("Cargo Type = Dangerous กรุณาใส่ค่า UNNo ก่อน Export ")
                                    Kill(sXmlFile)
                                    Exit Sub
                                End If
                                If sImo1 = "" Then
                                    MsgBox("Cargo Type = Dangerous กรุณาใส่ค่า IMO Class ก่อน Export")
                                    Kill(sXmlFile)
                                    Exit Sub
                                End If
                            Else
                                sUmNo1 = ""
                                sImo1 = ""
                            End If
                            iCont_Cnt = iCont_Cnt + 1
                            ' Example: two containers give "N" and then "Y". A single container
                            ' gets "Y" straight away.
                            If iCont_tot = iCont_Cnt Then
                                sEndCont = "Y"
                            Else
                                sEndCont = "N"
                            End If

                            ' Each container line is 34 wide: number 17, status 3, rack 4, cargo
                            ' type 1, UN 4, IMO 4, last-container flag 1.
                            sValue = gen.FullSpace(sContNo, 17) + gen.FullSpace(sContStatus, 3) + gen.FullSpace(sRackInd, 4) + gen.FullSpace(sCargoType1, 1)
                            ' The widths are number 17, status 3, rack 4 and cargo type 1, then UN
                            ' 4, IMO 4 and flag 1, which adds up to 34.
                            sValue = sValue + gen.FullSpace(sUmNo1, 4) + gen.FullSpace(sImo1, 4) + gen.FullSpace(sEndCont, 1)

                            If System.IO.File.Exists(sXmlFile) Then
                                ' The file exists by now because the header and BL record were
                                ' written, so container records are appended after the record of
                                ' their BL.
                                Wlog.AppendLog(sXmlFile, sValue)
                            Else
                                Wlog.WriteLog(sXmlFile, sValue)
                            End If
                        Next
                    Else
                        ' The partly written file is deleted and the BL loop stops. sSpecialChar
                        ' stays non-blank, which is what keeps the completion messages below from
                        ' showing.
                        MsgBox("Find Special Charecter in BL : " + Trim(sBLNo) + " ,Field : " + sFieldName + " ,Special Character is : ( " + sSpecialChar + " )")
                        'Delete File 
                        File.Delete(sXmlFile)
                        ' Exit For leaves the list loop, so any ticked BLs still unprocessed are
                        ' skipped.
                        Exit For
                    End If
                End If
            Next
            ' sXML is not assigned anywhere in this procedure. Both completion messages are shown
            ' only when Not sXML evaluates to True.
            If Not sXML Then
                ' A special-character stop leaves sSpecialChar non-blank, so no completion message
                ' follows a deleted file.
                If Trim(sSpecialChar) = "" Then
                    ' When the loop runs to the end, iMMAN_cnt equals the number of ticked BLs
                    ' counted before the loop.
                    MsgBox("Export File Complete : " + iMMAN_cnt.ToString + " B/L(s)")
                    MsgBox("Export File To : " + sXmlFile + " Already")
                End If
            End If

        Catch ex As Exception
            ' The exception text is shown and the file is left as written up to that point.
            MsgBox(ex.ToString)
        End Try
reset1:

    End Sub

End Class
