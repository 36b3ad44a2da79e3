' Exports the checked bills of lading in lsMMAN to a fixed-width text file, HMAN.txt, in the
' folder set in the Profile table. The click handler deletes any earlier file and writes one "HOU"
' header line built from the agent, operator, voyage, call sign, arrival date and process on the
' form. Then, for each checked item and each matching hman_bl_edi row, it writes lines H02 through
' H10: cargo measures, freight, shipper, consignee, notify party, package count, goods description
' chunks, one line per container, and marks chunks. Most fields are padded or cut to fixed widths
' with the gen helpers, so the record layout depends on those widths. An empty goods description,
' an empty marks value or any exception deletes the file, so no partial export stays behind.
Imports System.Data.SqlClient
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.ReportSource
Imports CrystalDecisions.Shared
Imports System.Drawing.Printing
Imports System.IO
Imports System.Security.Permissions

Partial Public Class frmMMAN_ex
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the whole export in one pass. txShipId, cbOperator, txVoy, txCallsign, dtpArrival,
    ''' txProcess and txRefno each feed a header field or a query key, so they must be filled before
    ''' the click.
    ''' </summary>
    Private Sub btExpPAT_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExpPAT.Click
        ' With nothing checked, the handler shows a prompt and returns before any database or file
        ' work.
        If lsMMAN.CheckedItems.Count <= 0 Then
            MsgBox("กรุณาเลือก Detail ในการ Export ข้อมูลด้วย")
            Exit Sub
        End If

        Dim sShipId, sOperator, sVoy, sCallSign, sArrDate, sTime, sProcess, sFieldData As String
        Dim sBL, sBLNo, sInd, sCarg, sCargPack, sGoodsDesc, sMarksNo, sCont, sImoClass, sUnNo As String
        Dim sCondi, sCangw, sCangwDec, sUnitCargw, sCangm, sCangmDec, sUnitCanm, sPlaceDel, sCargtype, sCargMove As String
        Dim sNoOfPkg, sUnitPkg, sTotalFreight, sBasicFreight, sBAF, sCAF, sTHC, sCY, sCFS, sBillTo, sPayeeCode As String
        Dim sTotalFreightDec, sBasicFreightDec, sBafDec, sCafDec, sThcDec, sCyDec, sCfsDec As String
        Dim sshipperCode, scneeCode, snotifyCode, sShipCountry As String
        Dim sshipperCountry, scneeCountry, snotifyCountry As String
        Dim sShipperDetail, scneeDetail, snotifyDetail As String
        Dim sShipperAddr, sCneeAddr, sNotifyAddr As String
        Dim sTotFreightCurr, sBasicFreightCurr, sBafCurr, sCafCurr, sThcCurr, sCyCurr, sCfsCurr As String
        Dim strFile As String
        Dim strSQL As String
        Dim i, nUBound As Integer
        Dim arrWght() As String
        Dim arrMsr() As String
        Dim sShipAllDesc, sConsAllDesc, sNotifyAllDesc As String
        Dim sData As String

        ' Only the header fields are cleared here; the detail fields are reset at the top of each
        ' pass of the item loop below.
        sFieldData = ""
        sShipId = ""
        sOperator = ""
        sVoy = ""
        sCallSign = ""
        sTime = ""
        sArrDate = ""
        sProcess = ""
        Try
            ' Reads the output folder from Profile. When several rows carry a pathEDIFile, the
            ' last non-empty one wins. When none does, sPathEDI keeps whatever value it already
            ' held.
            SqlConn = Conn.OpenConnection("")
            strSQL = "select * from Profile "
            ds = Conn.SelectDataset(strSQL, "Profile", SqlConn)
            dt = ds.Tables("Profile")
            For Each dr In dt.Rows
                If Not dr("pathEDIFile").ToString() = "" Then sPathEDI = dr("pathEDIFile").ToString()
            Next
            Conn.CloseConnection(SqlConn)
            ' Creating a missing folder keeps the first write below from failing on a machine
            ' where the folder does not exist yet.
            If Not System.IO.Directory.Exists(sPathEDI) Then
                MkDir(sPathEDI)
            End If
            ' The folder text is joined straight to the file name, so the Profile value needs a
            ' trailing path separator for HMAN.txt to land inside that folder rather than beside
            ' it.
            strFile = sPathEDI & "HMAN.txt"
            'เช็คไฟล์ว่าซ้ำไหม
            If System.IO.File.Exists(strFile) = True Then
                ' Removing an earlier file makes the first write take the WriteLog branch, so each
                ' export starts a new file instead of adding to the last one.
                Kill(strFile)
            End If

            SqlConn = Conn.OpenConnection(StrConn)
            ' Finds the ship agent by the tax ID typed on the form, doubling single quotes so the
            ' value stays inside the SQL literal.
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(txShipId.Text), "'", "''") & "'", "ship", SqlConn)
            dt = ds.Tables("ship")
            Conn.CloseConnection(SqlConn)
            ' Rows(0) throws when no shipagent row matches, and the Catch block then ends the
            ' export with the error message. The code is cut to 13 characters, and FullSpace then
            ' widens it to the 13-character field.
            sShipId = gen.FullSpace((Mid(dt.Rows(0)("shipagent_code").ToString(), 1, 13)), 13)

            SqlConn = Conn.OpenConnection(StrConn)
            ds = Conn.SelectDataset("Select * from shipagent Where tax_id = '" & Replace(Trim(cbOperator.Text), "'", "''") & "'", "agent", SqlConn)
            dt = ds.Tables("agent")
            Conn.CloseConnection(SqlConn)
            ' The operator comes from the same table keyed by the tax ID in cbOperator. It uses
            ' the same 13-character field and fails the same way when no row matches.
            sOperator = gen.FullSpace((Mid(dt.Rows(0)("shipagent_code").ToString(), 1, 13)), 13)

            ' Voyage and call sign are cut to 10 and 7 characters before padding. The time field
            ' is always four blanks.
            sVoy = gen.FullSpace(Mid(txVoy.Text, 1, 10), 10)
            sCallSign = gen.FullSpace(Mid(txCallsign.Text, 1, 7), 7)
            sTime = gen.FullSpace("", 4)
            ' InvariantCulture keeps the eight-digit yyyyMMdd text in the Gregorian calendar
            ' whatever the machine's regional settings are.
            sArrDate = gen.FullSpace((dtpArrival.Value.ToString("yyyyMMdd", System.Globalization.CultureInfo.InvariantCulture)), 8)
            ' Maps the process text, ignoring case, to "22" for EXPORT and "23" for IMPORT. Any
            ' other text leaves sProcess empty, so the header line ends two characters shorter.
            If UCase(txProcess.Text) = "EXPORT" Then
                sProcess = "22"
            ElseIf UCase(txProcess.Text) = "IMPORT" Then
                sProcess = "23"
            End If

            ' The header is HOU plus fields of 13, 10, 13, 7, 4, 8 and 2 characters, 60 in all
            ' when the process code is set.
            sFieldData = "HOU" & sShipId & sVoy & sOperator & sCallSign & sTime & sArrDate & sProcess
            ' The file was just deleted, so this first write normally goes through WriteLog. Every
            ' later record line uses the same exists check to choose between AppendLog and
            ' WriteLog.
            If System.IO.File.Exists(strFile) = True Then
                Wlog.AppendLog(strFile, sFieldData)
            Else
                Wlog.WriteLog(strFile, sFieldData)
            End If

            'Detail

            Dim Inc1 As Integer = 0
            ' Walks every list item, but only checked ones produce output. Inc1 counts those
            ' checked items, not the hman_bl_edi rows they match, and it is the B/L total shown at
            ' the end.
            For i = 0 To lsMMAN.Items.Count - 1
                ' Each item starts from blanks of the right width. Amounts, decimals and
                ' currencies are preset, so a B/L with no freight row still writes a full-width
                ' H03 line of spaces. The party detail and address fields start as 70 and 175
                ' blanks.
                strSQL = ""
                sInd = "N"
                sBL = ""
                sBLNo = ""
                sCarg = ""
                sCargPack = ""
                sPlaceDel = ""
                sNoOfPkg = ""
                sshipperCode = ""
                sShipCountry = ""
                sShipperDetail = gen.FullSpace("", 70)
                sShipperAddr = gen.FullSpace("", 175)
                scneeCode = ""
                scneeCountry = ""
                scneeDetail = gen.FullSpace("", 70)
                sCneeAddr = gen.FullSpace("", 175)
                snotifyCode = ""
                snotifyCountry = ""
                snotifyDetail = gen.FullSpace("", 70)
                sNotifyAddr = gen.FullSpace("", 175)
                sGoodsDesc = ""
                sMarksNo = ""
                sCondi = ""
                sBillTo = ""
                sCargtype = ""
                sCargMove = ""
                sPayeeCode = ""
                sshipperCountry = ""
                sData = ""
                sUnitCargw = ""
                sUnitCanm = ""
                sUnitPkg = ""
                sCangw = ""
                sCangwDec = ""
                sCangm = ""
                sCangmDec = ""
                sTotalFreight = gen.FullSpace("", 10)
                sBasicFreight = gen.FullSpace("", 10)
                sBAF = gen.FullSpace("", 10)
                sCAF = gen.FullSpace("", 10)
                sTHC = gen.FullSpace("", 10)
                sCY = gen.FullSpace("", 10)
                sCFS = gen.FullSpace("", 10)
                sTotalFreightDec = gen.FullSpace("", 2)
                sBasicFreightDec = gen.FullSpace("", 2)
                sBafDec = gen.FullSpace("", 2)
                sCafDec = gen.FullSpace("", 2)
                sThcDec = gen.FullSpace("", 2)
                sCyDec = gen.FullSpace("", 2)
                sCfsDec = gen.FullSpace("", 2)
                sTotFreightCurr = gen.FullSpace("", 3)
                sBasicFreightCurr = gen.FullSpace("", 3)
                sBafCurr = gen.FullSpace("", 3)
                sCafCurr = gen.FullSpace("", 3)
                sThcCurr = gen.FullSpace("", 3)
                sCyCurr = gen.FullSpace("", 3)
                sCfsCurr = gen.FullSpace("", 3)

                If lsMMAN.Items(i).Checked = True Then
                    Inc1 = Inc1 + 1
                    ' The B/L number is taken from the second column of the item. Together with
                    ' txRefno it keys the B/L, freight and container queries.
                    sBL = lsMMAN.Items(i).SubItems(1).Text
                    SqlConn = Conn.OpenConnection("")
                    strSQL = "Select * from hman_bl_edi where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(sBL, "'", "''") & "'"
                    ds = Conn.SelectDataset(strSQL, "SelBL", SqlConn)
                    dt = ds.Tables("SelBL")
                    Conn.CloseConnection(SqlConn)

                    ' A checked B/L with no hman_bl_edi row is counted but writes nothing. One
                    ' with several rows writes a full H02 to H10 group for each row.
                    For Each dr In dt.Rows
                        sBLNo = gen.FullSpace(sBL, 35)

                        ' The B/L number is widened to 35 characters and the place of delivery to
                        ' 5.
                        sPlaceDel = gen.FullSpace((dr("delivery_place").ToString()), 5)

                        ' The text from gen.FormatNumber with "2" is split at the decimal point.
                        ' The whole part is right-aligned in 12 characters by FullSpaceFront, and
                        ' the fraction is widened to 3 by FullZero. For example, "1234.50" gives
                        ' "1234" in a 12-wide field and "50" widened to 3. A result with no point
                        ' gets "000" as its fraction.
                        arrWght = Split(gen.FormatNumber(dr("gwt").ToString(), "2"), ".")
                        nUBound = UBound(arrWght)
                        If nUBound > 0 Then
                            sCangw = gen.FullSpaceFront(arrWght(0), 12)
                            sCangwDec = gen.FullZero(arrWght(1), 3)
                        Else
                            sCangw = gen.FullSpaceFront(arrWght(0), 12)
                            sCangwDec = "000"
                        End If

                        ' Measurement follows the same split, with a 9-character whole part and a
                        ' 3-character fraction.
                        arrMsr = Split(gen.FormatNumber(dr("measurement").ToString(), "2"), ".")
                        nUBound = UBound(arrMsr)
                        If nUBound > 0 Then
                            sCangm = gen.FullSpaceFront(arrMsr(0), 9)
                            sCangmDec = gen.FullZero(arrMsr(1), 3)
                        Else
                            sCangm = gen.FullSpaceFront(arrMsr(0), 9)
                            sCangmDec = "000"
                        End If

                        ' Cargo type and cargo movement take one character each, and the weight
                        ' and measurement units take three each.
                        sCargtype = gen.FullSpace((dr("cargo_type").ToString()), 1)
                        sCargMove = gen.FullSpace((dr("cargo_movment").ToString()), 1)
                        sUnitCargw = gen.FullSpace((dr("wt_unit").ToString()), 3)
                        sUnitCanm = gen.FullSpace((dr("measurement_unit").ToString()), 3)

                        ' H02 is 3 + 35 + 12 + 3 + 3 + 9 + 3 + 3 + 5 + 1 + 1 = 78 characters when
                        ' every field keeps its width.
                        sFieldData = "H02" & sBLNo & sCangw & sCangwDec & sUnitCargw & sCangm & sCangmDec & sUnitCanm & sPlaceDel & sCargtype & sCargMove
                        If System.IO.File.Exists(strFile) = True Then
                            Wlog.AppendLog(strFile, sFieldData)
                        Else
                            Wlog.WriteLog(strFile, sFieldData)
                        End If

                        'Freight 
                        Dim dsa1 As New DataSet
                        Dim tba1 As New DataTable
                        ' Reads the freight rows for the same reference and B/L. When several rows
                        ' match, each one overwrites the values, so only the last row reaches H03.
                        strSQL = "Select * from hman_freight_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(sBL, "'", "''") & "'"
                        dsa1 = Conn.SelectDataset(strSQL, "SelF", SqlConn)
                        tba1 = dsa1.Tables("SelF")

                        ' With no freight row, the blanks preset at the top of the item loop are
                        ' written instead.
                        If tba1.Rows.Count > 0 Then
                            For Each cdr In tba1.Rows
                                arrWght = Split(gen.FormatNumber(cdr("total_freight").ToString(), "2"), ".")
                                nUBound = UBound(arrWght)
                                If nUBound > 0 Then
                                    ' Each charge is right-aligned in 14 characters, and then
                                    ' characters 5 to 14 are kept, leaving the rightmost 10. For
                                    ' example, "1500" becomes six spaces followed by "1500". A
                                    ' whole part of 11 to 14 characters loses its leftmost
                                    ' characters. The two decimals go through FullZero, or become
                                    ' "00" when there is no point.
                                    sTotalFreight = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sTotalFreightDec = gen.FullZero(arrWght(1), 2)
                                Else
                                    sTotalFreight = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sTotalFreightDec = "00"
                                End If
                                arrWght = Split(gen.FormatNumber(cdr("basic_freight").ToString(), "2"), ".")
                                nUBound = UBound(arrWght)
                                If nUBound > 0 Then
                                    sBasicFreight = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sBasicFreightDec = gen.FullZero(arrWght(1), 2)
                                Else
                                    sBasicFreight = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sBasicFreightDec = "00"
                                End If
                                arrWght = Split(gen.FormatNumber(cdr("baf").ToString(), "2"), ".")
                                nUBound = UBound(arrWght)
                                If nUBound > 0 Then
                                    sBAF = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sBafDec = gen.FullZero(arrWght(1), 2)
                                Else
                                    sBAF = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sBafDec = "00"
                                End If

                                arrWght = Split(gen.FormatNumber(cdr("caf").ToString(), "2"), ".")
                                nUBound = UBound(arrWght)
                                If nUBound > 0 Then
                                    sCAF = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sCafDec = gen.FullZero(arrWght(1), 2)
                                Else
                                    sCAF = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sCafDec = "00"
                                End If
                                arrWght = Split(gen.FormatNumber(cdr("thc_charge").ToString(), "2"), ".")
                                nUBound = UBound(arrWght)
                                If nUBound > 0 Then
                                    sTHC = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sThcDec = gen.FullZero(arrWght(1), 2)
                                Else
                                    sTHC = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sThcDec = "00"
                                End If

                                arrWght = Split(gen.FormatNumber(cdr("cy_charge").ToString(), "2"), ".")
                                nUBound = UBound(arrWght)
                                If nUBound > 0 Then
                                    sCY = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sCyDec = gen.FullZero(arrWght(1), 2)
                                Else
                                    sCY = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sCyDec = "00"
                                End If

                                arrWght = Split(gen.FormatNumber(cdr("cfs_charge").ToString(), "2"), ".")
                                nUBound = UBound(arrWght)
                                If nUBound > 0 Then
                                    sCFS = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sCfsDec = gen.FullZero(arrWght(1), 2)
                                Else
                                    sCFS = Mid(gen.FullSpaceFront(arrWght(0), 14), 5, 10)
                                    sCfsDec = "00"
                                End If

                                ' Each currency code is fitted to three characters, next to its
                                ' charge.
                                sTotFreightCurr = gen.FullSpace(cdr("currency_total_freight").ToString(), 3)
                                sBasicFreightCurr = gen.FullSpace(cdr("currency_basic_freight").ToString(), 3)
                                sBafCurr = gen.FullSpace(cdr("currency_baf").ToString(), 3)
                                sCafCurr = gen.FullSpace(cdr("currency_caf").ToString(), 3)
                                sThcCurr = gen.FullSpace(cdr("currency_thc").ToString(), 3)
                                sCyCurr = gen.FullSpace(cdr("currency_cy").ToString(), 3)
                                sCfsCurr = gen.FullSpace(cdr("currency_cfs").ToString(), 3)
                            Next
                        End If

                        ' H03 holds seven charges in a fixed order: total, basic, BAF, CAF, THC,
                        ' CY and CFS. Each is 10 whole, 2 decimal and 3 currency characters, so
                        ' the line is 3 + 7 × 15 = 108 characters.
                        sFieldData = "H03" & sTotalFreight & sTotalFreightDec & sTotFreightCurr & sBasicFreight & sBasicFreightDec & sBasicFreightCurr & sBAF & sBafDec & sBafCurr
                        sFieldData = sFieldData & sCAF & sCafDec & sCafCurr & sTHC & sThcDec & sThcCurr & sCY & sCyDec & sCyCurr & sCFS & sCfsDec & sCfsCurr
                        If System.IO.File.Exists(strFile) = True Then
                            Wlog.AppendLog(strFile, sFieldData)
                        Else
                            Wlog.WriteLog(strFile, sFieldData)
                        End If

                        ' Shipper
                        Dim strSQL2 As String
                        Dim ds2 As DataSet
                        Dim tbl2 As DataTable
                        Dim sAdd1, sDist, sProv As String
                        Dim sSubProv As String
                        strSQL2 = ""
                        ds2 = New DataSet()
                        tbl2 = New DataTable
                        sShipAllDesc = ""
                        ' Quotes are doubled once here because the code is placed straight into
                        ' the customer queries below.
                        sshipperCode = Replace(dr("shipping_code").ToString(), "'", "''")
                        sShipCountry = Trim(dr("shipper_country").ToString())
                        ' The detail is trimmed and cut to 70 characters, and the full description
                        ' to 175, before padding.
                        sShipperDetail = gen.FullSpace(Mid(Trim(dr("shipper_detail").ToString()), 1, 70), 70)
                        sShipAllDesc = gen.FullSpace(Mid(Trim(dr("shipper_all_desc").ToString()), 1, 175), 175)

                        ' When the B/L row has no shipper country, the country and address come
                        ' from the customer record. With no customer code either, the address
                        ' falls back to the 70-character detail padded out to 175.
                        If sShipCountry = "" Then
                            If Not sshipperCode = "" Then
                                SqlConn = Conn.OpenConnection("")
                                strSQL2 = "Select * From customer Where cust_code = '" & sshipperCode & "'"
                                ds2 = Conn.SelectDataset(strSQL2, "shipper", SqlConn)
                                tbl2 = ds2.Tables("shipper")
                                For Each ar In tbl2.Rows
                                    ' A country from the customer record is widened to 2
                                    ' characters, while one stored on the B/L row is only trimmed.
                                    ' When several customer rows match, the last one wins. The
                                    ' address is 70 + 35 + 35 + 35 = 175 characters.
                                    sShipCountry = gen.FullSpace(Trim(ar("cust_country").ToString()), 2)
                                    sAdd1 = gen.FullSpace(Mid(Trim(ar("cust_address").ToString()), 1, 70), 70)
                                    sDist = gen.FullSpace(Mid(Trim(ar("district").ToString()), 1, 35), 35)
                                    sSubProv = gen.FullSpace(Mid(Trim(ar("sub_province").ToString()), 1, 35), 35)
                                    sProv = gen.FullSpace(Mid(Trim(ar("province").ToString()), 1, 35), 35)
                                    sShipperAddr = sAdd1 & sDist & sSubProv & sProv
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sShipperAddr = gen.FullSpace(Mid(sShipperDetail, 1, 175), 175)
                            End If
                        Else
                            ' With a country already on the B/L row, the customer record is read
                            ' only for the address. No customer code gives 175 blanks.
                            If Not sshipperCode = "" Then
                                SqlConn = Conn.OpenConnection("")
                                strSQL2 = "Select * From customer Where cust_code = '" & sshipperCode & "'"
                                ds2 = Conn.SelectDataset(strSQL2, "shipper", SqlConn)
                                tbl2 = ds2.Tables("shipper")
                                For Each ar In tbl2.Rows
                                    sAdd1 = gen.FullSpace(Mid(Trim(ar("cust_address").ToString()), 1, 70), 70)
                                    sDist = gen.FullSpace(Mid(Trim(ar("district").ToString()), 1, 35), 35)
                                    sSubProv = gen.FullSpace(Mid(Trim(ar("sub_province").ToString()), 1, 35), 35)
                                    sProv = gen.FullSpace(Mid(Trim(ar("province").ToString()), 1, 35), 35)
                                    sShipperAddr = sAdd1 & sDist & sSubProv & sProv
                                Next
                                Conn.CloseConnection(SqlConn)

                            Else
                                sShipperAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If
                        End If
                        ' H04 holds the country and the shipper description without its last two
                        ' characters. The trimmed length less 2 sets how much is kept, and the
                        ' result is padded back to 175. For a 40-character description, 38 are
                        ' kept. With 2 or fewer characters, Math.Max holds the length at 0 and the
                        ' field is all spaces.
                        sFieldData = "H04" & sShipCountry & gen.FullSpace(Mid(sShipAllDesc, 1, Math.Max(Len(Trim(sShipAllDesc)) - 2, 0)), 175)
                        If System.IO.File.Exists(strFile) = True Then
                            Wlog.AppendLog(strFile, sFieldData)
                        Else
                            Wlog.WriteLog(strFile, sFieldData)
                        End If

                        ' Consignee
                        sConsAllDesc = ""
                        ' The consignee follows the shipper rules. Quotes are doubled in the code,
                        ' the customer country is used only when the B/L row has none, and H05
                        ' drops the last two characters of the description.
                        scneeCode = Replace(dr("consignee_code").ToString(), "'", "''")
                        scneeCountry = Trim(dr("cnee_country").ToString())
                        scneeDetail = gen.FullSpace(Mid(Trim(dr("cnee_detail").ToString()), 1, 70), 70)
                        sConsAllDesc = gen.FullSpace(Mid(Trim(dr("consignee_all_desc").ToString()), 1, 175), 175)
                        If (scneeCountry = "") Then
                            If Not scneeCode = "" Then
                                SqlConn = Conn.OpenConnection("")
                                strSQL2 = "Select * From customer Where cust_code = '" & scneeCode & "'"
                                ds2 = Conn.SelectDataset(strSQL2, "cnee", SqlConn)
                                tbl2 = ds2.Tables("cnee")
                                For Each ar In tbl2.Rows
                                    scneeCountry = gen.FullSpace(Trim(ar("cust_country").ToString()), 2)
                                    sAdd1 = gen.FullSpace(Mid(Trim(ar("cust_address").ToString()), 1, 70), 70)
                                    sDist = gen.FullSpace(Mid(Trim(ar("district").ToString()), 1, 35), 35)
                                    sSubProv = gen.FullSpace(Mid(Trim(ar("sub_province").ToString()), 1, 35), 35)
                                    sProv = gen.FullSpace(Mid(Trim(ar("province").ToString()), 1, 35), 35)
                                    sCneeAddr = sAdd1 & sDist & sSubProv & sProv
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sCneeAddr = gen.FullSpace(Mid(scneeDetail, 1, 175), 175)
                            End If
                        Else
                            If Not scneeCode = "" Then
                                SqlConn = Conn.OpenConnection("")
                                strSQL2 = "Select * From customer Where cust_code = '" & scneeCode & "'"
                                ds2 = Conn.SelectDataset(strSQL2, "cnee", SqlConn)
                                tbl2 = ds2.Tables("cnee")
                                For Each ar In tbl2.Rows
                                    sAdd1 = gen.FullSpace(Mid(Trim(ar("cust_address").ToString()), 1, 70), 70)
                                    sDist = gen.FullSpace(Mid(Trim(ar("district").ToString()), 1, 35), 35)
                                    sSubProv = gen.FullSpace(Mid(Trim(ar("sub_province").ToString()), 1, 35), 35)
                                    sProv = gen.FullSpace(Mid(Trim(ar("province").ToString()), 1, 35), 35)
                                    sCneeAddr = sAdd1 & sDist & sSubProv & sProv
                                Next
                                Conn.CloseConnection(SqlConn)

                            Else
                                sCneeAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If
                        End If
                        ' H05 has the same layout as H04: the country, then 175 description
                        ' characters.
                        sFieldData = "H05" & scneeCountry & gen.FullSpace(Mid(sConsAllDesc, 1, Math.Max(Len(Trim(sConsAllDesc)) - 2, 0)), 175)

                        If System.IO.File.Exists(strFile) = True Then
                            Wlog.AppendLog(strFile, sFieldData)
                        Else
                            Wlog.WriteLog(strFile, sFieldData)
                        End If

                        ' Notify 
                        sNotifyAllDesc = ""
                        ' The notify party follows the same rules again and is written as H06 with
                        ' the H04 layout.
                        snotifyCode = Replace(dr("notify_code").ToString(), "'", "''")
                        snotifyCountry = Trim(dr("notify_country").ToString())
                        snotifyDetail = gen.FullSpace(Mid(Trim(dr("notify_detail").ToString()), 1, 70), 70)
                        sNotifyAllDesc = gen.FullSpace(Mid(Trim(dr("notify_all_desc").ToString()), 1, 175), 175)
                        If (snotifyCountry = "") Then
                            If Not snotifyCode = "" Then
                                SqlConn = Conn.OpenConnection("")
                                strSQL2 = "Select * From customer Where cust_code = '" & snotifyCode & "'"
                                ds2 = Conn.SelectDataset(strSQL2, "noti", SqlConn)
                                tbl2 = ds2.Tables("noti")
                                For Each ar In tbl2.Rows
                                    snotifyCountry = gen.FullSpace(Trim(ar("cust_country").ToString()), 2)
                                    sAdd1 = gen.FullSpace(Mid(Trim(ar("cust_address").ToString()), 1, 70), 70)
                                    sDist = gen.FullSpace(Mid(Trim(ar("district").ToString()), 1, 35), 35)
                                    sSubProv = gen.FullSpace(Mid(Trim(ar("sub_province").ToString()), 1, 35), 35)
                                    sProv = gen.FullSpace(Mid(Trim(ar("province").ToString()), 1, 35), 35)
                                    sNotifyAddr = sAdd1 & sDist & sSubProv & sProv
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sNotifyAddr = gen.FullSpace(Mid(snotifyDetail, 1, 175), 175)
                            End If
                        Else
                            If Not snotifyCode = "" Then
                                SqlConn = Conn.OpenConnection("")
                                strSQL2 = "Select * From customer Where cust_code = '" & snotifyCode & "'"
                                ds2 = Conn.SelectDataset(strSQL2, "shipper", SqlConn)
                                tbl2 = ds2.Tables("shipper")
                                For Each ar In tbl2.Rows
                                    sAdd1 = gen.FullSpace(Mid(Trim(ar("cust_address").ToString()), 1, 70), 70)
                                    sDist = gen.FullSpace(Mid(Trim(ar("district").ToString()), 1, 35), 35)
                                    sSubProv = gen.FullSpace(Mid(Trim(ar("sub_province").ToString()), 1, 35), 35)
                                    sProv = gen.FullSpace(Mid(Trim(ar("province").ToString()), 1, 35), 35)
                                    sNotifyAddr = sAdd1 & sDist & sSubProv & sProv
                                Next
                                Conn.CloseConnection(SqlConn)
                            Else
                                sNotifyAddr = gen.FullSpace("", 70) & gen.FullSpace("", 35) & gen.FullSpace("", 35) & gen.FullSpace("", 35)
                            End If
                        End If
                        sFieldData = "H06" & snotifyCountry & gen.FullSpace(Mid(sNotifyAllDesc, 1, Math.Max(Len(Trim(sNotifyAllDesc)) - 2, 0)), 175)
                        If System.IO.File.Exists(strFile) = True Then
                            Wlog.AppendLog(strFile, sFieldData)
                        Else
                            Wlog.WriteLog(strFile, sFieldData)
                        End If

                        ' The package count uses the same two-decimal formatting, but it is not
                        ' split at the point. The whole text is right-aligned in 7 characters and
                        ' followed by a 3-character unit.
                        sNoOfPkg = gen.FullSpaceFront(gen.FormatNumber(dr("no_of_pkg").ToString(), "2"), 7)
                        sUnitPkg = gen.FullSpace(Trim(dr("pkg_unit").ToString()), 3)
                        sFieldData = "H07" & sNoOfPkg & sUnitPkg

                        If System.IO.File.Exists(strFile) = True Then
                            Wlog.AppendLog(strFile, sFieldData)
                        Else
                            Wlog.WriteLog(strFile, sFieldData)
                        End If

                        ' An empty goods description stops the whole export. The H02 to H07 lines
                        ' of this B/L are already written, so the file and every earlier B/L in it
                        ' are deleted, and the completion messages are skipped.
                        If Trim(dr("goods_desc").ToString()) = "" Then
                            MsgBox("BL : " & sBLNo & " Goods Description ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(strFile)
                            Exit Sub
                        End If

                        ' Line breaks are removed, CRLF first and then any lone CR or LF, so the
                        ' description cannot split a record across lines.
                        sGoodsDesc = Replace(Trim(dr("goods_desc").ToString()), vbCrLf, "")
                        sGoodsDesc = Replace(sGoodsDesc, vbCr, "")
                        sGoodsDesc = Replace(sGoodsDesc, vbLf, "")
                        Dim sGoodsDesc1 As String
                        sGoodsDesc1 = ""
                        ' The description is written in 280-character H08 lines, at most three.
                        ' For a 600-character text, the lines hold characters 1 to 280, 281 to
                        ' 560, and 561 to 600 padded with spaces. Anything past 840 characters is
                        ' not written.
                        sGoodsDesc1 = gen.FullSpace(Mid(sGoodsDesc, 1, 280), 280)
                        sFieldData = "H08" & sGoodsDesc1

                        If System.IO.File.Exists(strFile) = True Then
                            Wlog.AppendLog(strFile, sFieldData)
                        Else
                            Wlog.WriteLog(strFile, sFieldData)
                        End If

                        If Len(sGoodsDesc) > 280 Then
                            sGoodsDesc1 = gen.FullSpace(Mid(sGoodsDesc, 281, 280), 280)
                            sFieldData = "H08" & sGoodsDesc1

                            If System.IO.File.Exists(strFile) = True Then
                                Wlog.AppendLog(strFile, sFieldData)
                            Else
                                Wlog.WriteLog(strFile, sFieldData)
                            End If

                        End If
                        If Len(sGoodsDesc) > 560 Then
                            sGoodsDesc1 = gen.FullSpace(Mid(sGoodsDesc, 561, 280), 280)
                            sFieldData = "H08" & sGoodsDesc1

                            If System.IO.File.Exists(strFile) = True Then
                                Wlog.AppendLog(strFile, sFieldData)
                            Else
                                Wlog.WriteLog(strFile, sFieldData)
                            End If

                        End If

                        Dim dca As New DataSet
                        Dim tca As New DataTable
                        ' Reads the containers for the same reference and B/L. Each row gives one
                        ' H09 line, and a B/L with no container rows writes no H09 line.
                        strSQL = "Select * from hman_cont_det where reference_no = '" & Replace(txRefno.Text, "'", "''") & "' and bl_no = '" & Replace(sBL, "'", "''") & "'"
                        dca = Conn.SelectDataset(strSQL, "Selcont", SqlConn)
                        tca = dca.Tables("Selcont")

                        ' These defaults are replaced by each row before any H09 line is built, so
                        ' an empty result writes nothing with them.
                        sCont = gen.FullSpace("", 12)
                        sUnNo = gen.FullSpace("", 3)
                        sImoClass = gen.FullSpace("", 4)
                        Dim rowCount As Integer = 0
                        rowCount = tca.Rows.Count
                        For Each cdr In tca.Rows
                            sCont = gen.FullSpace(Mid(Trim(cdr("container_no").ToString()), 1, 12), 12)
                            ' H09 is 3 + 12 + 3 + 4 = 22 characters. The container number is
                            ' trimmed and cut to 12, the IMO class is cut to 3, and the UN number
                            ' is widened to 4.
                            sImoClass = gen.FullSpace(Mid(cdr("imo_class").ToString(), 1, 3), 3)
                            sUnNo = gen.FullSpace(cdr("un_no").ToString(), 4)
                            sFieldData = "H09" & sCont & sImoClass & sUnNo
                            If System.IO.File.Exists(strFile) = True Then
                                Wlog.AppendLog(strFile, sFieldData)
                            Else
                                Wlog.WriteLog(strFile, sFieldData)
                            End If
                        Next

                        ' Empty marks abort the export the same way as an empty goods description,
                        ' after the H08 and H09 lines of this B/L are already in the file.
                        If Trim(dr("marks_no").ToString()) = "" Then
                            MsgBox("BL : " & sBLNo & " Mark No. ไม่บันทึกค่า กรุณาแก้ไข")
                            Kill(strFile)
                            Exit Sub
                        End If

                        ' Line breaks are stripped here in the same order as for the goods
                        ' description.
                        sMarksNo = Replace((Trim(dr("marks_no").ToString())), vbCrLf, "")
                        sMarksNo = Replace(sMarksNo, vbCr, "")
                        sMarksNo = Replace(sMarksNo, vbLf, "")

                        Dim sMarkNo1 As String
                        sMarkNo1 = ""

                        ' Marks are written in 210-character H10 lines, up to three, so 630
                        ' characters at most. The second and third lines depend on the trimmed
                        ' length. For 450 characters, the lines hold 1 to 210, 211 to 420, and 421
                        ' to 450 padded.
                        sMarkNo1 = gen.FullSpace(Mid(sMarksNo, 1, 210), 210)
                        sFieldData = "H10" & sMarkNo1
                        If System.IO.File.Exists(strFile) = True Then
                            Wlog.AppendLog(strFile, sFieldData)
                        Else
                            Wlog.WriteLog(strFile, sFieldData)
                        End If

                        If Len(Trim(sMarksNo)) > 210 Then
                            sMarkNo1 = gen.FullSpace(Mid(sMarksNo, 211, 210), 210)
                            sFieldData = "H10" & sMarkNo1
                            If System.IO.File.Exists(strFile) = True Then
                                Wlog.AppendLog(strFile, sFieldData)
                            Else
                                Wlog.WriteLog(strFile, sFieldData)
                            End If

                        End If
                        If Len(Trim(sMarksNo)) > 420 Then
                            sMarkNo1 = gen.FullSpace(Mid(sMarksNo, 421, 210), 210)
                            sFieldData = "H10" & sMarkNo1
                            If System.IO.File.Exists(strFile) = True Then
                                Wlog.AppendLog(strFile, sFieldData)
                            Else
                                Wlog.WriteLog(strFile, sFieldData)
                            End If

                        End If
                    Next
                End If
            Next

            ' The count and the file path are shown in two separate message boxes, and only when
            ' sXML is False.
            If (sXML = False) Then
                MsgBox("Export File Complete : " & Inc1.ToString() & " B/L(s)")
                MsgBox("Export File To : " & strFile & " Already")
            End If

        Catch ex As Exception
            ' On any error, the message is shown and the partial file is removed. File.Exists
            ' returns False while strFile is still Nothing, which is the case when the failure
            ' comes before the name is set.
            MsgBox(ex.Message)
            If System.IO.File.Exists(strFile) Then Kill(strFile)
        End Try
    End Sub

End Class
